Imports HPLC_StdSetting

''' <summary>001 HPLCStdSetting: the standard-list editor.</summary>
Public Class StdSettingTests

    Private Shared ReadOnly ListFile As String = Path.Combine(BinDir, "HPLC_StdList.txt")

    Private Shared Function OpenEditor() As FormMain
        Dim f As FormMain = HPLC_StdSetting.My.MyProject.Forms.FormMain
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub StartShowsTheListReadFromTheFile()
        ResetFiles()
        Dim f As FormMain = OpenEditor()
        Try
            Assert.Equal(7, f.ListBoxStd.Items.Count)
            ' Names sit in the list padded to 20 bytes, hence TrimEnd.
            Assert.Equal("Sample1", f.ListBoxStd.Items(0).ToString.TrimEnd())
            Assert.Equal("予備", f.ListBoxStd.Items(6).ToString.TrimEnd())
            Assert.Equal("読込完了", f.LabelWriteComp.Text)
            Assert.Equal("Sample1.csv", f.TextBoxStdFileName.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MissingOrShortFileShowsTheFailureAndDefaults()
        ' Nothing means the file is deleted; the other case is a file with one short line, and
        ' both must read as a failure.
        For Each content As String In {Nothing, "11Sample1" & vbLf}
            ResetFiles()
            If content Is Nothing Then File.Delete(ListFile) Else File.WriteAllText(ListFile, content)
            Using closer As New DialogCloser
                Dim f As FormMain = OpenEditor()
                Try
                    ' The failure message is a modal window; WaitFor pumps messages until
                    ' DialogCloser has caught and closed it.
                    Assert.True(WaitFor(Function() closer.Texts.Count > 0))
                    Assert.Equal("読込失敗", f.LabelWriteComp.Text)
                    ' The defaults name entry 1 as a spare and give index 6 the file Sample7.csv.
                    Assert.Equal("1. 予備", f.ListBoxStd.Items(0).ToString.TrimEnd())
                    Assert.Equal("Sample7.csv", ModuleStdFile.fStdFileName(6))
                Finally
                    f.Close()
                End Try
            End Using
        Next
    End Sub

    <Fact>
    Public Sub PickingAnEntryShowsItsFields()
        ResetFiles()
        Dim f As FormMain = OpenEditor()
        Try
            f.ListBoxStd.SelectedIndex = 2
            Assert.Equal(3D, f.NumericUpDownNum.Value)
            Assert.Equal(2D, f.NumericUpDownType.Value)
            Assert.Equal("予備", f.TextBoxStdName.Text)
            Assert.Equal("", f.TextBoxStdFileName.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditWriteAndReload()
        ResetFiles()
        Dim f As FormMain = OpenEditor()
        Try
            f.ListBoxStd.SelectedIndex = 1
            f.NumericUpDownType.Value = 1
            ' 11 double-byte characters are 22 Shift_JIS bytes: the box keeps the first 20.
            f.TextBoxStdName.Text = "標準液ＡＢＣＤＥＦＧＨ"
            Assert.Equal("標準液ＡＢＣＤＥＦＧ", f.TextBoxStdName.Text)
            f.TextBoxStdFileName.Text = "Std2.csv"
            ' Focus moves through each edited box with messages pumped in between, so their
            ' focus-change events fire before the write.
            For Each c As Control In {f.NumericUpDownType, f.TextBoxStdName, f.TextBoxStdFileName}
                c.Focus()
                Application.DoEvents()
            Next
            f.ButtonWrite.Focus()
            f.ButtonWrite.PerformClick()
            Assert.Equal("書込完了", f.LabelWriteComp.Text)

            Dim line2 As String = File.ReadAllLines(ListFile)(1)
            ' Entry number 2 (index 1 plus 1), type 1, the 20-byte name with no padding left, the
            ' file name and a closing comma.
            Assert.Equal("21標準液ＡＢＣＤＥＦＧStd2.csv,", line2)

            ' Spoils the value in memory, so the reload can only pass by reading the file again.
            ModuleStdFile.fStdName(1) = "x"
            f.ButtonReload.PerformClick()
            Assert.Equal("標準液ＡＢＣＤＥＦＧ", f.ListBoxStd.Items(1).ToString)
            Assert.Equal("Std2.csv", ModuleStdFile.fStdFileName(1))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShortNameIsPaddedToTwentyBytes()
        ResetFiles()
        Dim f As FormMain = OpenEditor()
        Try
            f.ListBoxStd.SelectedIndex = 3
            f.TextBoxStdName.Focus()
            f.TextBoxStdName.Text = "ＡＢ"
            f.ButtonWrite.Focus()
            Application.DoEvents()
            ' ＡＢ is 4 Shift_JIS bytes; once focus leaves the box, the stored name is padded to 20.
            Assert.Equal(20, Encoding.GetEncoding("Shift_JIS").GetByteCount(ModuleStdFile.fStdName(3)))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' SubstringByte counts start and length in Shift_JIS bytes. Bytes 0 to 3 of aあいう hold a, あ and
    ''' half of い; the half is dropped, giving aあ. From byte 1 of あいう, four bytes cover half of あ,
    ''' all of い and half of う, giving い. A start past the end gives an empty string.
    ''' </summary>
    <Fact>
    Public Sub SubstringByteDropsHalfCharacters()
        ResetFiles()
        ' "aあいう": a is one byte, each kana two.
        Assert.Equal("aあ", ModuleStdFile.SubstringByte("aあいう", 0, 4))
        Assert.Equal("い", ModuleStdFile.SubstringByte("あいう", 1, 4))
        Assert.Equal("", ModuleStdFile.SubstringByte("ab", 5, 2))
    End Sub

    <Fact>
    Public Sub FileDialogPicksTheDataFile()
        ResetFiles()
        Dim f As FormMain = OpenEditor()
        Try
            f.ListBoxStd.SelectedIndex = 1
            ' As a user: type the file name in the dialog (it opens in Data\) and press Open.
            Dim t As New Timer With {.Interval = 200}
            ' ShowDialog blocks PerformClick below, so a timer polls for the modal dialog, stops
            ' itself, fills the empty file-name box and presses Open from inside the dialog's
            ' message loop.
            AddHandler t.Tick, Sub()
                                   Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal)
                                   If dlg Is Nothing Then Exit Sub
                                   t.Stop()
                                   dlg.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "").Text = "Sample1.csv"
                                   dlg.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                               End Sub
            t.Start()
            f.ButtonGetFileName.PerformClick()
            t.Dispose()
            Assert.Equal("Sample1.csv", f.TextBoxStdFileName.Text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
