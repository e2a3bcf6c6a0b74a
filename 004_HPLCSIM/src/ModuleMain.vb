''' <summary>
''' 起動: HPLCSIM.exe mode datafile. Plays the analyser in the given DIP switch mode (1-10; any
''' other answers DI with ER501), streaming the UV and Vis columns of a recorded data file, on
''' the COM port of HPLC_Settei.txt.
''' </summary>
Module ModuleMain

    Public SimMode As Integer
    Public SimDataCnt As Integer

    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        SimMode = CInt(Val(args(0)))
        s_SetteiRead()
        s_LogDirChk()
        s_LDataRead(args(1), SimDataCnt)
        ResFlg = 1

        PortSpeed = 9600
        PortDataBits = 8
        PortStopBits = IO.Ports.StopBits.One
        PortParity = IO.Ports.Parity.None
        PortName = "COM" & fComPort
        Dim frm As New FormSerialSim
        frm.Text = "HPLCSIM mode " & SimMode & " " & IO.Path.GetFileName(args(1))
        If frm.SerialPortOpen() Then
            Application.Run(frm)
        End If
    End Sub

End Module
