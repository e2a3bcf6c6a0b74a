''' <summary>
''' 004 HPLCSIM, started by serial-line.sh, answering a peer on the PC's side.
''' </summary>
Public Class SimulatorTests

    ''' <summary>
    ''' The same file Line hands the simulator when no data file is given, so frames can be checked
    ''' against its rows, which start at index 16.
    ''' </summary>
    Private Shared ReadOnly Recording() As String = File.ReadAllLines(Path.Combine(TopDir, "bin", "Data", "Sample1.csv"))

    ''' <summary>PR with a P1 flow of 500 μL/min, the run time and the detector limits 32/00.</summary>
    Private Shared Function PR(ByVal seconds As Integer) As String
        ' PR(2) gives PR00050000023200: the code, six digits of flow, four of seconds and the two
        ' limits.
        Return "PR000500" & Format(seconds, "0000") & "3200"
    End Function

    <Fact>
    Public Sub AnswersAsTheAnalyserAndStreamsTheRecording()
        Using l As New Line(7), p As New Peer
            p.Send("DI")
            Assert.Equal("ACK", p.Receive())
            ' ReceiveFrame acknowledges each frame; without that the simulator sends the frame
            ' again, as the next test shows.
            Assert.Equal("MN007", p.ReceiveFrame())
            Assert.StartsWith("FBHPLCSIM", p.ReceiveFrame())
            p.Send(PR(2))
            Assert.Equal("ACK", p.Receive())
            p.Send("AS")
            Assert.Equal("ACK", p.Receive())
            Assert.Equal("AS", p.ReceiveFrame())
            ' Two seconds of run time give ten data frames here, each the AD code plus three
            ' 9-column fields: the first is 0, the other two match the recording's second and
            ' third columns.
            For i As Integer = 0 To 9
                Dim f As String = p.ReceiveFrame()
                Assert.Equal(29, f.Length)
                Assert.Equal("AD        0", f.Substring(0, 11))
                Dim rec() As String = Recording(16 + i).Split(","c)
                Assert.Equal(Val(rec(1)), Val(f.Substring(11, 9)), 5)
                Assert.Equal(Val(rec(2)), Val(f.Substring(20, 9)), 5)
            Next
            Assert.Equal("AE", p.ReceiveFrame())
            Assert.Null(p.Receive(500))
        End Using
    End Sub

    <Fact>
    Public Sub AcknowledgesByLengthAndCode()
        Using l As New Line(7), p As New Peer
            For Each f As String In {"IN", "PR0005", "XX", "ASX"}
                p.Send(f)
                Assert.Equal("NAK", p.Receive())
            Next
            ' AD is expected to be taken at 29 characters, the code plus 27, so 27 spaces pass.
            For Each f As String In {"AD" & New String(" "c, 27), "ER101", "RE"}
                p.Send(f)
                Assert.Equal("ACK", p.Receive())
            Next
            ' A refused frame goes again at once, and again when that one goes unanswered.
            p.Send("DI")
            Assert.Equal("ACK", p.Receive())
            Assert.Equal("MN007", p.Receive())
            ' Receive left MN007 unanswered; after this NAK it comes again within a second, and
            ' with no answer to that, once more within three.
            p.Ack(&H15)
            Assert.Equal("MN007", p.Receive(1000))
            Assert.Equal("MN007", p.Receive(3000))
        End Using
    End Sub

    <Fact>
    Public Sub StreamEndsWithTheRecordingOrOnAE()
        Dim name As String = Path.Combine(BinDir, "Short.csv")
        ' The 16 lines before the readings plus three rows; the stream ends after these three
        ' although PR asks for 10 seconds.
        File.WriteAllLines(name, Recording.Take(19))             ' three samples
        Using l As New Line(1, name), p As New Peer
            p.Send(PR(10))
            p.Receive()
            p.Send("AG")
            Assert.Equal("ACK", p.Receive())
            Assert.Equal("AG", p.ReceiveFrame())
            Assert.Equal({"AD", "AD", "AD", "AE"}, Enumerable.Range(0, 4).Select(Function(i) p.ReceiveFrame().Substring(0, 2)))
        End Using
        Using l As New Line(7), p As New Peer
            p.Send(PR(60))
            p.Receive()
            p.Send("AS")
            p.Receive()
            p.ReceiveFrame()
            p.ReceiveFrame()
            ' AE from the peer stops the stream mid-run; any data frames before the simulator's
            ' own AE are read past.
            p.Send("AE")
            Dim f As String
            Do
                f = p.ReceiveFrame()
            Loop While f IsNot Nothing AndAlso f <> "AE"
            Assert.Equal("AE", f)
            Assert.Null(p.Receive(600))
        End Using
    End Sub

    <Fact>
    Public Sub PrimingAnswersAfterItsTimeAndAWrongModeGives501()
        Using l As New Line(7), p As New Peer
            p.Send("RE")
            Assert.Equal("ACK", p.Receive())
            ' No answer for half a second, then RI within the next 1.5 seconds; AI stays silent
            ' longer.
            Assert.Null(p.Receive(500))
            Assert.Equal("RI", p.ReceiveFrame(1500))
            p.Send("AI")
            Assert.Equal("ACK", p.Receive())
            Assert.Null(p.Receive(1500))
            Assert.Equal("AI", p.ReceiveFrame(3000))
        End Using
        Using l As New Line(12), p As New Peer
            p.Send("DI")
            Assert.Equal("ACK", p.Receive())
            ' Mode 12 answers DI with ER501 instead of a model frame.
            Assert.Equal("ER501", p.ReceiveFrame())
        End Using
    End Sub

End Class
