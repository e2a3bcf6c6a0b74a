Imports HPLC_PC

''' <summary>
''' 003 HPLCPC against the simulator over the serial-line stand-in.
''' </summary>
Public Class PcLinkTests

    ''' <summary>
    ''' Start begins a new background thread that never ends. Starting it only once keeps the event
    ''' from being raised twice per port.
    ''' </summary>
    Private Shared pumping As Boolean

    ''' <summary>The main window on the PC's side of the line, after 接続.</summary>
    Friend Shared Function Connect() As FormMainHPLC
        ' Tests run in the test runner's own domain rather than under the launcher, so the pump is
        ' started here.
        If Not pumping Then
            SerialLauncher.SerialPump.Start()
            pumping = True
        End If
        ' The PC side's folder holds the COM1 link, so the program runs from there.
        Environment.CurrentDirectory = Line.PcSide
        Dim main As FormMainHPLC = PcScreenTests.ShowMain()
        ' Button7 connects. The wait ends on either success or an error label and is not asserted,
        ' so each caller checks which one happened.
        main.Button7.PerformClick()
        WaitFor(Function() main.Button1.Enabled OrElse main.Label4.Visible)
        Return main
    End Function

    Private Shared Function DataFiles() As String()
        ' Each run that saves writes one Data_*.csv, which the tests find by this pattern.
        Return Directory.GetFiles(Path.Combine(BinDir, "Data"), "Data_*.csv")
    End Function

    <Fact>
    Public Sub ConnectLearnsTheModeAndExitClosesThePort()
        ResetFiles()
        Using New Line(7)
            Dim main As FormMainHPLC = Connect()
            Assert.True(main.Button1.Enabled)
            Assert.Equal(7, ModuleSerial.pmode)
            Assert.True(ModuleSokutei.DIflg)
            Assert.Equal("接続済", main.Label3.Text)
            Assert.StartsWith("HPLCSIM", main.Label_AnalyserVer.Text)
            Assert.True(main.Button2.Enabled)
            ' The serial form is held in a private field, so it is read by reflection to check
            ' that the port opens and closes.
            Dim serial As FormSerial = DirectCast(GetType(FormMainHPLC).GetField("_FormSerial1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(main), FormSerial)
            Assert.True(serial.SerialPort1.IsOpen)
            main.Button6.PerformClick()
            Assert.False(serial.SerialPort1.IsOpen)
            Assert.True(main.IsDisposed)
            ' Button6 closes the port, disposes the main window, and ends in state 9.
            Assert.Equal(9, ModuleSokutei.SokuteiState)
        End Using
    End Sub

    <Fact>
    Public Sub MeasurementSavesTheStreamedValues()
        ResetFiles()
        WriteSettei(6)                                  ' 6 s at 500 μL/min (50 μL, the least): 30 samples
        Using New Line(7)
            Dim main As FormMainHPLC = Connect()
            Try
                main.ComboBox1.SelectedIndex = 0        ' no averaging: the file holds the recorded values
                main.ComboBox2.SelectedIndex = 2        ' speed table 3, kept when the run starts
                main.Button1.PerformClick()
                ' Speed table index 2 is stored as 03.
                Assert.Equal("03,", File.ReadAllLines(Path.Combine(BinDir, "HPLC_SpdTable.txt"))(0))
                Dim s As FormSokutei = main.sokutei
                ' A measuring run (Button1) gets the LEC form; a graph-only run (Button2) gets the
                ' plain FormSokutei.
                Assert.IsType(Of FormLECSokutei)(s)
                ' The run lasts 6 s, and up to 20 s is allowed for it and the sample form.
                Assert.True(WaitFor(Function() s.formSample.Visible, 20))
                Assert.Equal(6, ModuleSokutei.SokuteiState)
                Assert.Equal(30, ModuleSokutei.DataCnt)
                Assert.Equal(30, s.Chart1.Series(0).Points.Count)
                Assert.Equal("戻る", s.Button1.Text)
                Assert.Equal(27, main.Label5.Text.Length)

                s.formSample.TextBoxSampleName.Text = "試料2"
                s.formSample.ButtonYes.PerformClick()
                Assert.Equal("試料2", main.TextBox1.Text)
                Dim rows() As String = File.ReadAllLines(DataFiles().Single())
                ' The simulator's recording, which the streamed values are checked against.
                Dim rec() As String = File.ReadAllLines(Path.Combine(TopDir, "bin", "Data", "Sample1.csv"))
                Assert.Equal("サンプル名称,試料2", rows(0))
                Assert.Equal("0,測定終了,UV/可視/EC", rows(14))
                ' 16 header rows plus 30 samples.
                Assert.Equal(46, rows.Length)
                For i As Integer = 16 To 45
                    For c As Integer = 1 To 2
                        ' Both values are rounded to 5 decimals before comparing, so differences
                        ' from text formatting do not fail the test.
                        Assert.Equal(Val(rec(i).Split(","c)(c)), Val(rows(i).Split(","c)(c)), 5)
                    Next
                Next
                s.Button1.PerformClick()
                Assert.True(s.IsDisposed)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GraphOnlyRunSavesNothing()
        ResetFiles()
        WriteSettei(6)
        Using New Line(1)
            Dim main As FormMainHPLC = Connect()
            Try
                main.Button2.PerformClick()
                Dim s As FormSokutei = main.sokutei
                Assert.IsType(Of FormSokutei)(s)
                Assert.True(WaitFor(Function() s.Button1.Text = "戻る", 20))
                Assert.Equal(30, ModuleSokutei.DataCnt)
                Assert.Equal(6, ModuleSokutei.SokuteiState)
                Assert.False(s.formSample.Visible)
                ' A graph-only run writes no data file and never shows the sample form.
                Assert.Empty(DataFiles())
                Assert.True(main.Button1.Enabled)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StopFromTheScreen()
        ResetFiles()
        WriteSettei(60)
        Using New Line(7)
            Dim main As FormMainHPLC = Connect()
            Try
                main.Button1.PerformClick()
                Dim s As FormSokutei = main.sokutei
                ' Waits for at least 3 samples, so the stopped file has data rows.
                Assert.True(WaitFor(Function() ModuleSokutei.DataCnt >= 3, 20))
                s.Button1.PerformClick()
                ' The stop takes effect at once, before the sample form appears.
                Assert.Equal(8, ModuleSokutei.SokuteiState)
                Assert.True(WaitFor(Function() s.formSample.Visible, 10))
                Assert.Equal(8, ModuleSokutei.SokuteiState)
                s.formSample.ButtonNo.PerformClick()
                Dim rows() As String = File.ReadAllLines(DataFiles().Single())
                Assert.Equal("0,測定停止,UV/可視/EC", rows(14))
                ' 16 header rows plus the samples taken before the stop; the upper bound is loose
                ' because the sample count depends on timing.
                Assert.InRange(rows.Length, 19, 100)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ParameterErrorStopsTheRunBeforeItStarts()
        ResetFiles()
        ' A zero time makes CheckParameter return 3, which is shown as 403.
        WriteSettei(0)                                  ' no time: CheckParameter 3
        Using New Line(7)
            Dim main As FormMainHPLC = Connect()
            Try
                main.Button1.PerformClick()
                ' The check fails before any measuring form is made, and state stays 1.
                Assert.Null(main.sokutei)
                Assert.Equal(1, ModuleSokutei.SokuteiState)
                Assert.Equal("エラー 403 測定時間を正しく設定してください", main.Label4.Text)
                Dim msg As FormErrMessage = Application.OpenForms.OfType(Of FormErrMessage).Last()
                Assert.Equal("測定時間を正しく設定してください", msg.Label1.Text)
                msg.Close()
                Dim log() As Byte = File.ReadAllBytes(Path.Combine(BinDir, "Data", "Err_Data.txt"))
                ' After a reset, the first entry goes to the slot at offset 64.
                Assert.Equal("403", Encoding.ASCII.GetString(log, 64 + 20, 3))
                ' Button4 clears the error label.
                main.Button4.PerformClick()
                Assert.False(main.Label4.Visible)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AnalyserInAnUnknownModeAnswers501()
        ResetFiles()
        ' The simulator answers DI with mode 12; pmode becomes 100 and error 501 blocks measuring.
        Using New Line(12)
            Dim main As FormMainHPLC = Connect()
            Try
                Assert.True(WaitFor(Function() main.Label4.Visible))
                Assert.Equal(100, ModuleSerial.pmode)
                Assert.Equal("エラー 501 DIP SW 設定エラー", main.Label4.Text)
                Assert.False(main.Button1.Enabled)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub NoAnalyserOnTheLine()
        ResetFiles()
        ' The COM1 link is removed but its folder kept, so opening the port fails and the error
        ' dialog appears.
        File.Delete(Path.Combine(Line.PcSide, "COM1"))
        Directory.CreateDirectory(Line.PcSide)
        ' DialogCloser gathers the texts of the dialogs it closes, so the message can be checked.
        Using closer As New DialogCloser
            Dim main As FormMainHPLC = Connect()
            Try
                Assert.Contains(closer.Texts, Function(t) t.Contains("ポートが開けませんでした"))
                Assert.Equal("未接続", main.Label3.Text)
                Assert.False(main.Button1.Enabled)
                ' The port setting is left as it was, whatever port was tried last.
                Assert.Equal(1, ModuleFile.fComPort)            ' the setting, not the last port tried
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub NoAnswerIsATimeout()
        ResetFiles()
        Dim main As FormMainHPLC
        Using New Line(7)
            main = Connect()
        End Using
        Try
            main.Button1.PerformClick()
            Assert.True(WaitFor(Function() main.Label4.Visible, 15))
            Assert.Equal("エラー 101 送信タイムアウト", main.Label4.Text)
            ' The timeout moves the run to state 7, shown as error stop.
            Assert.Equal(7, ModuleSokutei.SokuteiState)
            Assert.Equal("エラー停止", main.Label3.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PrimingAndShortPriming()
        ResetFiles()
        Using New Line(7)
            Dim main As FormMainHPLC = Connect()
            Try
                ' Button3 starts priming; measuring stays disabled until it ends.
                main.Button3.PerformClick()
                Assert.Equal("プライミング中です", main.Label2.Text)
                Assert.False(main.Button1.Enabled)
                Assert.True(WaitFor(Function() main.Label2.Text = "プライミングが終了しました", 10))
                Assert.True(main.Button1.Enabled)
                Using closer As New DialogCloser
                    ' Short priming reports through a dialog, and measuring is enabled again when
                    ' it ends.
                    main.Button8.PerformClick()
                    Assert.True(WaitFor(Function() closer.Texts.Count > 0 AndAlso main.Button1.Enabled, 10))
                    Assert.Contains("簡易プライミング", closer.Texts(0))
                End Using
                Assert.Equal("簡易プライミングが終了しました", main.Label2.Text)
                Assert.Equal(1, ModuleSokutei.SokuteiState)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

End Class
