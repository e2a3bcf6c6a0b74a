Imports HPLC_PC

''' <summary>003 HPLCPC: the main window and the measurement screens.</summary>
Public Class PcScreenTests

    ''' <summary>
    ''' Takes the project's default instance from My.Forms, so calls made before it is closed share
    ''' one FormMainHPLC; each test closes it in its Finally, and a later call then gets a new one.
    ''' </summary>
    Friend Shared Function ShowMain() As FormMainHPLC
        Dim main As FormMainHPLC = HPLC_PC.My.MyProject.Forms.FormMainHPLC
        main.Show()
        Return main
    End Function

    ''' <summary>The screen the main window opens for the mode, restarted for a measurement.</summary>
    Private Shared Function OpenScreen(ByVal main As FormMainHPLC, ByVal mode As Integer) As FormSokutei
        ' The mode goes in before the settings are read and the screen is built, so both see it;
        ' ResetFiles leaves it at 0, so the tests must set it here.
        ModuleSerial.pmode = mode
        ModuleFile.s_SetteiRead()
        ' Mode 3 builds the EC screen and mode 7 the UV/Vis/EC screen; any other mode, such as 1,
        ' builds the plain screen, which is why callers cast to FormLECSokutei only for mode 7.
        Dim s As FormSokutei = If(mode = 3, New FormECSokutei, If(mode = 7, New FormLECSokutei, New FormSokutei))
        s.Owner = main
        s.Show()
        s.SokuteiRestart(2)
        Return s
    End Function

    ''' <summary>
    ''' Builds the 27 characters that follow AD in a data frame: three values right-aligned in 9
    ''' columns each, read back below as EC, UV, Vis. AD(0, 0.05, 0.01) gives eight spaces and 0,
    ''' then five spaces and 0.05, then five spaces and 0.01.
    ''' </summary>
    Private Shared Function AD(ByVal a As Double, ByVal b As Double, ByVal c As Double) As String
        Return String.Format("{0,9}{1,9}{2,9}", a, b, c)
    End Function

    <Fact>
    Public Sub StartShowsTheSettings()
        ResetFiles()
        Dim main As FormMainHPLC = ShowMain()
        Try
            Assert.Equal("Sample1", main.TextBox1.Text)
            Assert.Equal("水", main.TextBox3.Text)
            Assert.Equal("120", main.TextBox6.Text)
            Assert.Equal("500", main.TextBox14.Text)
            Assert.Equal("120", main.TextBox21.Text)
            Assert.Equal("01", main.TextBox30.Text)
            Assert.Equal("5", main.ComboBox1.Text)
            Assert.Equal("1 Default", main.ComboBox2.Text)
            Assert.StartsWith("Ver ", main.Label_PCVer.Text)
            Assert.False(main.Button1.Enabled)
            ' ResetFiles deleted Log\ and recreated Data\ holding only Sample1.csv, so the folder
            ' and the error file must come from starting the main window.
            Assert.True(Directory.Exists(Path.Combine(BinDir, "Log")))
            Assert.True(File.Exists(Path.Combine(BinDir, "Data", "Err_Data.txt")))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AveragingCountIsKept()
        ResetFiles()
        Dim main As FormMainHPLC = ShowMain()
        Try
            ' Index 7 is the eighth entry; the fresh read proves the choice reached the settings
            ' file and not only the form, giving the two-digit text 08 and the count 8.
            main.ComboBox1.SelectedIndex = 7
            ModuleFile.s_SetteiRead()
            Assert.Equal("08", ModuleFile.fAveCntStr)
            Assert.Equal(8, ModuleFile.fAveCnt)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ScreensPlotAndWidenTheirAxes()
        ResetFiles()
        Dim main As FormMainHPLC = ShowMain()
        Try
            ' UV/Vis: UV 0.05 passes 0.0275 and doubles the left axis.
            Dim s As FormSokutei = OpenScreen(main, 1)
            s.SokuteiData(AD(0, 0.05, 0.01))
            ' The second UV reading, 0.01, is under the widened axis and leaves it alone; Vis
            ' stays at 0.01, under the right axis, which keeps 0.03.
            s.SokuteiData(AD(0, 0.01, 0.01))
            Assert.Equal(2, s.Chart1.Series(0).Points.Count)
            Assert.Equal(0.055, s.Chart1.ChartAreas(0).AxisY.Maximum, 6)
            Assert.Equal(0.03, s.Chart1.ChartAreas(0).AxisY2.Maximum, 6)
            Assert.False(s.Label42.Visible)
            s.Close()

            ' EC: 0.5 mV passes 0.1.
            s = OpenScreen(main, 3)
            s.SokuteiData(AD(0.5, 25, 0.5))
            Assert.Equal(0.5, ModuleSokutei.ECData(0))
            ' One reading widens the axis once, 0.1 to 0.2, although 0.5 is still above the new
            ' maximum; ECData(0) holds the frame's first field.
            Assert.Equal(0.2, s.Chart1.ChartAreas(0).AxisY.Maximum, 6)
            s.Close()

            ' UV/Vis/EC: three traces, the Vis axis and its label chart double together.
            Dim l As FormLECSokutei = DirectCast(OpenScreen(main, 7), FormLECSokutei)
            l.SokuteiData(AD(1.0, 0.001, 0.05))
            Assert.Equal({1, 1, 1}, {0, 1, 2}.Select(Function(i) l.Chart1.Series(i).Points.Count))
            ' The Vis axis is on the second chart area; ChartY3Y4Axis is a separate chart that
            ' must carry the same maximum.
            Assert.Equal(0.06, l.Chart1.ChartAreas(1).AxisY.Maximum, 6)
            Assert.Equal(0.06, l.ChartY3Y4Axis.ChartAreas(0).AxisY.Maximum, 6)
            l.Close()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FirstReadingsAreAveragedOverWhatCameAndTheCountIsCapped()
        ResetFiles()
        WriteSettei(1)                      ' 1 s: samples 0 to 5 are kept
        Dim main As FormMainHPLC = ShowMain()
        Try
            Dim s As FormSokutei = OpenScreen(main, 1)
            ' The shipped averaging count is 5 (the main window shows 5), so point i averages
            ' readings max(0, i-4) to i: point 2 has only three readings to use, and point 5
            ' averages 0.02 to 0.06, 0.20 over 5.
            For Each uv As Double In {0.01, 0.02, 0.03, 0.04, 0.05, 0.06, 0.07, 0.08}
                s.SokuteiData(AD(0, uv, 0))
            Next
            Assert.Equal(0.02, ModuleSokutei.UVData(2), 6)              ' (0.01 + 0.02 + 0.03) / 3
            Assert.Equal(0.04, ModuleSokutei.UVData(5), 6)              ' the last 5 of 6
            ' DataCntMax is the index of the last kept point, 5 for six points, while DataCnt goes
            ' on counting all eight readings; the chart stops at six.
            Assert.Equal(5, ModuleSokutei.DataCntMax)
            Assert.Equal(8, ModuleSokutei.DataCnt)
            Assert.Equal(6, s.Chart1.Series(0).Points.Count)
            s.Close()

            ' An averaging count of 0 (a settings file with "00") averages over one reading.
            For Each mode As Integer In {1, 3, 7}
                s = OpenScreen(main, mode)
                ' Set after OpenScreen, whose settings read would otherwise bring back the shipped
                ' count.
                ModuleFile.fAveCnt = 0
                s.SokuteiData(AD(0.02, 0.02, 0.02))
                ' The EC screen is checked through ECData and the others through UVData; with a
                ' count of 0 the value must come through unchanged.
                Assert.Equal(0.02, If(mode = 3, ModuleSokutei.ECData(0), ModuleSokutei.UVData(0)), 6)
                s.Close()
            Next
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StandardOverlayWidensTheAxisAndSpareEntriesAreRefused()
        ResetFiles()
        ' A standard with a UV peak of 0.1: the left axis doubles once, 0.0275 to 0.055; its Vis
        ' peak of 0.05 doubles the Vis axis, 0.03 to 0.06.
        Dim lines As List(Of String) = File.ReadAllLines(Path.Combine(BinDir, "Data", "Sample1.csv")).Take(16).ToList()
        ' Only the lines before the readings are kept (readings start at index 16, as the
        ' simulator tests also read them), so the standard has exactly these three rows.
        lines.AddRange({"0,0.001,0.001", "0,0.1,0.05", "0,0.002,0.001"})
        File.WriteAllLines(Path.Combine(BinDir, "Data", "Sample1.csv"), lines)
        Dim main As FormMainHPLC = ShowMain()
        Try
            Dim s As FormSokutei = OpenScreen(main, 1)
            Assert.Equal("1 Sample1", s.ComboBox1.Items(0))
            Assert.Equal("2 予備", s.ComboBox1.Items(1))
            ' The first press only shows the standard list; the second draws the selected standard
            ' as series 2, one point per row.
            s.Button5.PerformClick()
            Assert.True(s.ComboBox1.Visible)
            s.Button5.PerformClick()
            Assert.Equal("標準 UV", s.Chart1.Series(2).Name)
            Assert.Equal(3, s.Chart1.Series(2).Points.Count)
            Assert.Equal(0.055, s.Chart1.ChartAreas(0).AxisY.Maximum, 6)

            s.ComboBox1.SelectedIndex = 1
            ' PerformClick blocks while the message box is modal; DialogCloser's timer still ticks
            ' in the dialog's message loop, records its text and closes it, so the click returns.
            Using closer As New DialogCloser
                s.Button5.PerformClick()
                Assert.Contains(closer.Texts, Function(t) t.Contains("予備の場合は"))
            End Using
            ' Only the two measurement series remain: the spare is refused and the earlier overlay
            ' is gone too.
            Assert.Equal(2, s.Chart1.Series.Count)
            s.Close()

            ' UV/Vis/EC, overlaid on the Vis axis: the label chart of that axis follows it.
            Dim l As FormLECSokutei = DirectCast(OpenScreen(main, 7), FormLECSokutei)
            l.Button5.PerformClick()
            ' After one press, choosing index 1 in the overlay list is expected to draw the
            ' standard into series 4, on the second chart area.
            l.ComboBox_OverwriteItem.SelectedIndex = 1
            Assert.Equal(4, l.Chart1.Series(4).Points.Count)
            Assert.Equal(0.06, l.Chart1.ChartAreas(1).AxisY.Maximum, 6)
            Assert.Equal(0.06, l.ChartY3Y4Axis.ChartAreas(0).AxisY.Maximum, 6)
            l.Close()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub HiddenTracesAreKeptInTheSettings()
        ResetFiles()
        Dim main As FormMainHPLC = ShowMain()
        Try
            Dim l As FormLECSokutei = DirectCast(OpenScreen(main, 7), FormLECSokutei)
            ' A click on the check box (it toggles the box, then runs the Click handlers).
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(l.CheckBox_VisibleVis, {EventArgs.Empty})
            Assert.False(l.CheckBox_VisibleVis.Checked)
            Assert.Equal(Drawing.Color.Transparent, l.Chart1.Series(1).Color)
            Assert.False(l.Chart1.Series(1).IsVisibleInLegend)
            l.Close()
            ' Re-reading after the close shows the hidden state reached the settings file under
            ' the key VisIR.
            ModuleFile.s_SetteiRead()
            Assert.False(ModuleFile.fSeriesVisible("VisIR"))
            l = DirectCast(OpenScreen(main, 7), FormLECSokutei)
            Assert.False(l.CheckBox_VisibleVis.Checked)
            Assert.True(l.CheckBox_VisibleUV.Checked)
            l.Close()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PrintButtonsCallTheHardCopyLibrary()
        ResetFiles()
        Dim main As FormMainHPLC = ShowMain()
        Try
            Dim s As FormSokutei = OpenScreen(main, 1)
            ' Hard copy empties the clipboard, presses Print Screen (user32) and prints only an
            ' image that reached the clipboard; none does here, and the screen goes on.
            Clipboard.SetText("before")
            s.Button_Print.PerformClick()
            Assert.False(Clipboard.ContainsText())
            Assert.True(s.Visible)
            s.Close()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ErrorHistoryListsOldestFirstAndReturnsToTheMainWindow()
        ResetFiles()
        Dim main As FormMainHPLC = ShowMain()
        Try
            ' A ring of three slots after four entries: the last two, oldest first, across the wrap.
            ThreeSlotErrorRing()
            For Each code As String In {"101", "102", "402", "600"}
                ModuleFile.s_LogErrR(code)
            Next
            ' Opening the history hides the main window until the list closes; Single also checks
            ' that only one history form is open.
            main.Button5.PerformClick()
            Dim frm As FormErr = Application.OpenForms.OfType(Of FormErr).Single()
            Assert.False(main.Visible)
            Assert.Equal({"402", "600"}, frm.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(4).Text.Trim()))
            Assert.Equal("測定値がスケールオーバーしています", frm.ListView1.Items(1).SubItems(5).Text.Trim())
            ' A click on the number column's header shows the newest first, the next the oldest first.
            For Each order As String() In {({"600", "402"}), ({"402", "600"})}
                ' OnColumnClick is protected, so reflection calls it to raise the same event a
                ' header click would.
                GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                    Invoke(frm.ListView1, {New ColumnClickEventArgs(1)})
                Assert.Equal(order, frm.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(4).Text.Trim()))
            Next
            frm.Close()
            Assert.True(main.Visible)
        Finally
            main.Close()
        End Try
    End Sub

End Class
