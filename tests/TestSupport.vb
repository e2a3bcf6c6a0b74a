Imports System.Diagnostics
Imports System.IO.Ports
Imports PC = HPLC_PC

' Windows Forms under Mono: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Folders, the message loop, dialogs, and the shipped files the tests start from.
''' </summary>
Public Module TestSupport

    ''' <summary>Folder of the assemblies under test (My.Application.Info.DirectoryPath).</summary>
    Public ReadOnly BinDir As String = Path.GetDirectoryName(GetType(Line).Assembly.Location)
    Public ReadOnly TopDir As String = Path.GetFullPath(Path.Combine(BinDir, "..", ".."))

    ''' <summary>Shift_JIS as the programs register it at their start (My.Application Startup).</summary>
    Sub New()
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
    End Sub

    ''' <summary>Pumps the message loop until cond holds; False after the time is up.</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until cond()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Closes what a test left open, puts back the shipped settings, standard list and data, and
    ''' empties Data\ and Log\.
    ''' </summary>
    Public Sub ResetFiles()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Close()
        Next
        For Each d As String In {"Data", "Log"}
            If Directory.Exists(Path.Combine(BinDir, d)) Then Directory.Delete(Path.Combine(BinDir, d), True)
        Next
        For Each f As String In {"HPLC_SpdTable.txt", "HPLC_ECParameter.txt", "HPLC_SParameter.txt"}
            File.Delete(Path.Combine(BinDir, f))
        Next
        Dim src As String = Path.Combine(TopDir, "003_HPLCPC", "src")
        Directory.CreateDirectory(Path.Combine(BinDir, "Data"))
        For Each f As String In {"HPLC_Settei.txt", "HPLC_StdList.txt", Path.Combine("Data", "Sample1.csv")}
            File.Copy(Path.Combine(src, f), Path.Combine(BinDir, f), True)
        Next
        PC.ModuleFile.s_SetteiRead()
        ' As at a fresh start: no mode, nothing sent yet (FormSerial resends sSendBuf on a NAK).
        PC.ModuleSerial.pmode = 0
        PC.ModuleSerial.sSendBuf = Nothing
    End Sub

    ''' <summary>The shipped settings with another run time (seconds of step 1) and repeat count.</summary>
    Public Sub WriteSettei(ByVal seconds As Integer, Optional ByVal repeat As String = "01")
        PC.ModuleFile.s_SetteiRead()
        PC.ModuleFile.fSokuteiTimeStr = "0000" & Format(seconds, "0000") & New String("0"c, 48)
        PC.ModuleFile.fRepeatNumStr = repeat
        PC.ModuleFile.s_SetteiWrite()
        PC.ModuleFile.s_SetteiRead()
    End Sub

    ''' <summary>Makes the error log (after s_LogErrInit) a ring of three slots.</summary>
    Public Sub ThreeSlotErrorRing()
        Dim fn As Integer = FreeFile()
        FileOpen(fn, Path.Combine(BinDir, "Data", "Err_Data.txt"), OpenMode.Random, , , Len(PC.ModuleFile.errd))
        FileGet(fn, PC.ModuleFile.errh, 1)
        PC.ModuleFile.errh.sEndp = "00003"
        FilePut(fn, PC.ModuleFile.errh, 1)
        FileClose(fn)
    End Sub

End Module

''' <summary>
''' Closes modal windows (MsgBox, FormErrMessage.ShowDialog, the port dialog) as they open and
''' keeps their captions and texts.
''' </summary>
Public Class DialogCloser
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents Timer1 As New Timer With {.Interval = 100, .Enabled = True}

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.Modal Then
                Texts.Add(f.Text & " " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer1.Dispose()
    End Sub
End Class

''' <summary>
''' The serial-line stand-in with the simulator on the analyser's side (serial-line.sh); the
''' PC's side is run/pc/COM1. Ready once the simulator answers IN.
''' </summary>
Public Class Line
    Implements IDisposable

    Private ReadOnly script As Process
    Public Shared ReadOnly PcSide As String = Path.Combine(TopDir, "run", "pc")
    Public Shared ReadOnly SimSide As String = Path.Combine(TopDir, "run", "sim")

    Public Sub New(ByVal mode As Integer, Optional ByVal data As String = Nothing)
        If data Is Nothing Then data = Path.Combine(TopDir, "bin", "Data", "Sample1.csv")
        Dim psi As New ProcessStartInfo("bash", """" & Path.Combine(TopDir, "stubs", "SerialLine", "serial-line.sh") & """ " & mode & " """ & data & """")
        psi.UseShellExecute = False
        script = Process.Start(psi)
        Dim ready As Boolean = False
        Dim limit As DateTime = DateTime.Now.AddSeconds(40)
        Do Until ready OrElse DateTime.Now > limit
            Threading.Thread.Sleep(500)
            If File.Exists(Path.Combine(PcSide, "COM1")) Then
                Using p As New Peer()
                    p.Send("IN")
                    ready = p.Receive(1000) = "NAK"
                End Using
            End If
        Loop
        If Not ready Then Dispose()
        Assert.True(ready, "the simulator did not answer")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("pkill", "-P " & script.Id).WaitForExit()
        script.WaitForExit(5000)
    End Sub
End Class

''' <summary>
''' A plain end of the line for talking to the simulator frame by frame.
''' </summary>
Public Class Peer
    Implements IDisposable

    Private ReadOnly port As SerialPort

    Public Sub New(Optional ByVal side As String = Nothing)
        port = New SerialPort(Path.Combine(If(side, Line.PcSide), "COM1"), 9600)
        port.Open()
    End Sub

    Public Sub Send(ByVal text As String)
        port.Write(Chr(2) & text & Chr(3))
    End Sub

    ''' <summary>ACK, or the reply given (&amp;H15 for NAK).</summary>
    Public Sub Ack(Optional ByVal reply As Byte = 6)
        port.Write({reply}, 0, 1)
    End Sub

    ''' <summary>"ACK", "NAK", a frame's text, or Nothing when nothing came in time.</summary>
    Public Function Receive(Optional ByVal ms As Integer = 3000) As String
        port.ReadTimeout = ms
        Dim text As New StringBuilder
        Try
            Do
                Dim b As Integer = port.ReadByte()
                Select Case b
                    Case 6
                        Return "ACK"
                    Case &H15
                        Return "NAK"
                    Case 2
                        text.Clear()
                    Case 3
                        Return text.ToString()
                    Case Else
                        text.Append(ChrW(b))
                End Select
            Loop
        Catch ex As TimeoutException
            Return Nothing
        End Try
    End Function

    ''' <summary>Receives one frame and acknowledges it as the PC does.</summary>
    Public Function ReceiveFrame(Optional ByVal ms As Integer = 3000) As String
        Dim f As String = Receive(ms)
        If f IsNot Nothing AndAlso f <> "ACK" AndAlso f <> "NAK" Then Ack()
        Return f
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        port.Close()
    End Sub
End Class
