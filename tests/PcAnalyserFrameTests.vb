Imports System.Diagnostics
Imports HPLC_PC

''' <summary>
''' 003 HPLCPC against frames the simulator never sends, played by hand on a bare line: repeat
''' cycles (ER888), the analyser's errors and the scale-over check.
''' </summary>
Public Class PcAnalyserFrameTests

    ''' <summary>
    ''' The analyser's side of a bare line: acknowledges every frame, answers DI with mode 7 and
    ''' echoes AS; the test sends the rest. RefuseNext: it answers the next frame with NAK, then
    ''' falls silent.
    ''' </summary>
    Friend Class HandAnalyser
        Implements IDisposable

        ''' <summary>
        ''' Child process that joins two pseudo-terminals: the program opens the link under PcSide,
        ''' and Peer opens the one under SimSide. Dispose kills it, and the process then removes
        ''' both links.
        ''' </summary>
        Private ReadOnly socat As Process
        Private ReadOnly peer As Peer
        Private ReadOnly reader As Threading.Thread
        ''' <summary>
        ''' Answer checks this before each receive. Receive waits at most 200 ms, so Dispose's Join
        ''' returns soon after this is cleared.
        ''' </summary>
        Private running As Boolean = True
        ''' <summary>
        ''' The test sets this before the frame it wants refused. One frame is refused, and after
        ''' that the instance stays silent until it is disposed.
        ''' </summary>
        Public RefuseNext As Boolean
        ''' <summary>
        ''' Once set, every later frame is dropped, resends included. The PC's retry therefore never
        ''' gets an answer and runs on to its timeout.
        ''' </summary>
        Private silent As Boolean

        Public Sub New()
            ' Both folders are created and old links deleted first. The existence wait below can
            ' then only pass on the links of the process started next.
            For Each side As String In {Line.PcSide, Line.SimSide}
                Directory.CreateDirectory(side)
                File.Delete(Path.Combine(side, "COM1"))
            Next
            ' raw,echo=0 on both ends passes bytes through unchanged and echoes nothing back to
            ' the side that wrote them.
            socat = Process.Start("socat", "pty,link=" & Path.Combine(Line.PcSide, "COM1") & ",raw,echo=0 pty,link=" & Path.Combine(Line.SimSide, "COM1") & ",raw,echo=0")
            ' The links appear some time after the process starts, so the Peer can only be opened
            ' once both files exist.
            Assert.True(WaitFor(Function() File.Exists(Path.Combine(Line.PcSide, "COM1")) AndAlso File.Exists(Path.Combine(Line.SimSide, "COM1"))))
            peer = New Peer(Line.SimSide)
            reader = New Threading.Thread(AddressOf Answer)
            reader.Start()
        End Sub

        ''' <summary>
        ''' Receive gives Nothing on a timeout. ACK and NAK frames are the PC acknowledging the
        ''' test's own sends; answering them would start an endless exchange of acknowledgements.
        ''' </summary>
        Private Sub Answer()
            Do While running
                Dim f As String = peer.Receive(200)
                If f Is Nothing OrElse f = "ACK" OrElse f = "NAK" OrElse silent Then Continue Do
                ' Refusal is checked before the usual Ack, so the refused frame gets only the NAK
                ' byte (&H15) and no reply.
                If RefuseNext Then
                    peer.Ack(&H15)
                    silent = True
                    Continue Do
                End If
                ' Every other frame is acknowledged before any answer is sent. DI is answered with
                ' MN007 (mode 7) and an FB frame that carries a name padded to 20 characters.
                peer.Ack()
                If f = "DI" Then
                    peer.Send("MN007")
                    peer.Send("FB" & "HAND".PadRight(20))
                ElseIf f = "AS" Then
                    peer.Send("AS")
                End If
            Loop
        End Sub

        ''' <summary>
        ''' Waits 5 ms after each frame, so the loops in the tests send successive frames spaced on
        ''' the line rather than back to back.
        ''' </summary>
        Public Sub Send(ByVal text As String)
            peer.Send(text)
            Threading.Thread.Sleep(5)
        End Sub

        ''' <summary>
        ''' The loop is stopped and joined before the peer is disposed, so Answer never touches a
        ''' disposed peer. Only then is the process on the line killed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            running = False
            reader.Join()
            peer.Dispose()
            Process.Start("kill", socat.Id.ToString).WaitForExit()    ' socat removes its links
            socat.WaitForExit(5000)
        End Sub
    End Class

    ''' <summary>
    ''' Builds an AD frame of three right-aligned 9-character fields, with the given value in the
    ''' middle. For example, AD(0.002) gives "AD", "        0", "    0.002" and "    0.001" under a
    ''' culture whose decimal separator is a point.
    ''' </summary>
    Private Shared Function AD(ByVal uv As Double) As String
        Return String.Format("AD{0,9}{1,9}{2,9}", 0, uv, 0.001)
    End Function

    <Fact>
    Public Sub RepeatCyclesThenSingleMode()
        ResetFiles()
        WriteSettei(6, "03")                            ' 3 cycles of 6 s: 18 s, 90 samples
        Using a As New HandAnalyser
            Dim main As FormMainHPLC = PcLinkTests.Connect()
            Try
                main.Button1.PerformClick()
                Assert.True(WaitFor(Function() ModuleSokutei.SokuteiState = 5))
                ' 90 = 3 cycles × 30 samples, which matches the 30 AD frames the loop below sends
                ' in each cycle.
                Assert.Equal(90, ModuleSokutei.DataCntMax)
                Assert.True(main.TextBox22.Enabled)
                Dim messages As New List(Of String)
                For cycle As Integer = 1 To 3
                    For i As Integer = 1 To 30
                        ' Each cycle sends its own value (0.001, 0.002, 0.003), so the three
                        ' cycles' samples can be told apart.
                        a.Send(AD(0.001 * cycle))
                    Next
                    a.Send("ER888")
                    If cycle < 3 Then
                        ' The cycle ends once its data is in (FixDataDelay): the message follows.
                        Dim done As Integer = cycle
                        ' The loop variable is copied so that the lambda sees a fixed number. The
                        ' count must not reach the cycle number within 0.5 s of ER888.
                        Assert.False(WaitFor(Function() ModuleSokutei.SokuteiCnt = done, 0.5))
                    End If
                Next
                ' Only the third ER888 ends the run: the count reaches 3 and TextBox22 is
                ' disabled.
                Assert.True(WaitFor(Function() ModuleSokutei.SokuteiCnt = 3 AndAlso Not main.TextBox22.Enabled))
                Assert.Equal("終了処理中です", main.Label2.Text)
                Assert.Equal("", main.TextBox30.Text)
                Assert.Equal(Drawing.Color.Gainsboro, main.Label34.BackColor)
                ' All 90 samples from the three cycles are kept.
                Assert.Equal(90, ModuleSokutei.DataCnt)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AnalyserErrorsAndScaleOverStopTheRunWithAnErrorState()
        ResetFiles()
        ' A 60-second run, so it cannot end on its own while the frames below are being played.
        WriteSettei(60)
        Using a As New HandAnalyser
            Dim main As FormMainHPLC = PcLinkTests.Connect()
            Try
                main.Button1.PerformClick()
                Assert.True(WaitFor(Function() ModuleSokutei.SokuteiState = 5))
                Dim s As FormSokutei = main.sokutei
                ' ER108 only shows a message on the measuring form; the run goes on.
                a.Send("ER108")
                Assert.True(WaitFor(Function() s.Label4.Visible))
                Assert.Equal("パラメータ計算中", s.Label4.Text)

                ' Twelve readings at 32700 bring ADovercnt to 12. Error 600 is then shown once,
                ' yet state stays 5, so scale-over does not stop the run.
                For i As Integer = 1 To 12
                    a.Send(AD(32700))
                Next
                Assert.True(WaitFor(Function() ModuleSokutei.ADovercnt = 12))
                Assert.Equal("エラー 600 測定値がスケールオーバーしています", main.Label4.Text)
                Assert.Single(Application.OpenForms.OfType(Of FormErrMessage))
                Assert.Equal(5, ModuleSokutei.SokuteiState)

                ' ER206 is an analyser error and moves the run to state 7.
                a.Send("ER206")
                Assert.True(WaitFor(Function() main.Label4.Text.Contains("206")))
                Assert.Equal("エラー 206 検出器エラー（UV）", main.Label4.Text)
                Assert.Equal(7, ModuleSokutei.SokuteiState)
                ' AE brings up the sample form while state stays 7. After ButtonNo, the saved
                ' file's row 14 records the error stop.
                a.Send("AE")
                Assert.True(WaitFor(Function() s.formSample.Visible))
                Assert.Equal(7, ModuleSokutei.SokuteiState)
                s.formSample.ButtonNo.PerformClick()
                Dim rows() As String = File.ReadAllLines(Directory.GetFiles(Path.Combine(BinDir, "Data"), "Data_*.csv").Single())
                Assert.Equal("0,エラー測定停止,UV/可視/EC", rows(14))
            Finally
                main.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RefusedThenUnansweredIsATimeout()
        ResetFiles()
        ' PR refused, and its resend unanswered: the retry timer runs on to 101.
        Using a As New HandAnalyser
            Dim main As FormMainHPLC = PcLinkTests.Connect()
            Try
                ' Set before the run starts, so the first frame the run sends is the one refused.
                a.RefuseNext = True
                main.Button1.PerformClick()
                ' Up to 15 s is allowed for the retry timer to run out and show error 101.
                Assert.True(WaitFor(Function() main.Label4.Visible, 15))
                Assert.Equal("エラー 101 送信タイムアウト", main.Label4.Text)
            Finally
                main.Close()
            End Try
        End Using
    End Sub

End Class
