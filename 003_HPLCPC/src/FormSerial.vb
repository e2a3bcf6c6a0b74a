' Runs a framed serial link to an instrument, with each command wrapped in 0x02…0x03 and answered
' by a single ACK (0x06) or NAK (0x15) byte. SerialPortOpen applies the shared port settings,
' resets the shared send and receive counters, and keeps the port only if a probe gets an answer.
' SerialSend counts attempts in SendFlg under mtxSendFlg and arms Timer1. An ACK clears the count,
' while a NAK or a timeout resends sSendBuf (which SerialSend itself never sets) until the count
' passes 2. The receive handler collects frames byte by byte, answers each one, and queues
' accepted frames in the RecvMsgStr ring before raising SerialRcv.
Imports System.IO.Ports

Public Class FormSerial
    ''' <summary>
    ''' クロマト受信イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Event SerialRcv(sender As Object, e As System.EventArgs)
    ''' <summary>
    ''' クロマト＿タイムアウトイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Event SerialTimeOut(sender As Object, e As System.EventArgs)
    Public Event SerialAckRcv(sender As Object, e As System.EventArgs)
    Public Event SerialNakRcv(sender As Object, e As System.EventArgs)
    ''' <summary>
    ''' Set to 1 by the receive thread on any ACK or NAK, and read by SerialPortOpen's probe to
    ''' decide whether the instrument is present.
    ''' </summary>
    Private Dec_Flg As Integer
    ''' <summary>
    ''' シリアルポートオープン
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SerialPortOpen() As Boolean
        Dim i As Integer

        ' Setting PortName on an open SerialPort throws, so the port is closed first and then
        ' reopened with the current settings.
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If

        SerialPort1.PortName = PortName
        SerialPort1.BaudRate = PortSpeed
        SerialPort1.DataBits = PortDataBits
        SerialPort1.StopBits = PortStopBits
        SerialPort1.Parity = PortParity
        ' A write blocked longer than 500 ms throws, and SerialSend or SerialAckSend catches and
        ' logs it.
        SerialPort1.WriteTimeout = 500

        Try
            SerialPort1.Open()
            SerialPort1.DtrEnable = True
            SerialPort1.RtsEnable = True

            RecvLen = 0
            RecvFlg = 0
            ' SendFlg is also changed by the receive thread and the retry timer, so it is changed
            ' under the mutex.
            mtxSendFlg.WaitOne()
            SendFlg = 0
            mtxSendFlg.ReleaseMutex()

            SendFlg = 0
            RecvRPos = 0
            RecvWPos = 0
        Catch exp As Exception
            ' The error dialog appears only when fComPort is 99 or more; otherwise the failure is
            ' reported by the False result alone.
            If Not (fComPort < 99) Then
                s_LogKado("ポートが開けませんでした", 0)
                Dim frmE As FormErrMessage = New FormErrMessage
                frmE.Label1.Text = "ポートが開けませんでした" & vbCrLf & vbCrLf & "通信ケーブルを確認して" & vbCrLf & vbCrLf & "再度装置側電源を入れ直して下さい"
                frmE.Text = "通信エラー"
                frmE.ShowDialog()
            End If

            Return False
        End Try

        ' This hidden form's handle lets the receive thread hand a resend to the UI thread.
        If Not IsHandleCreated Then CreateHandle()
        Dec_Flg = 0
        i = 0

        ' The port counts as usable only if the instrument answers "IN" with ACK or NAK within 100
        ' × 5 ms = 500 ms. Dec_Flg is set on the receive thread. Either answer will do, so the probe
        ' is not resent: no stored command goes out on its NAK, and the attempt count and the retry
        ' timer are cleared after the wait.
        sSendBuf = ""
        SerialSend("IN")  '20161208no65
        While i < 100
            Threading.Thread.Sleep(5)
            i += 1
        End While
        Timer1.Enabled = False
        SendFlg = 0
        If Dec_Flg = 0 Then
            SerialPortClose()
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Drops DTR and RTS before closing, and does nothing if the port is already closed.
    ''' </summary>
    Public Sub SerialPortClose()
        If SerialPort1.IsOpen Then
            SerialPort1.DtrEnable = False
            SerialPort1.RtsEnable = False
            SerialPort1.Close()
        End If
    End Sub


    ''' <summary>
    ''' Runs on a serial-port worker thread, not the UI thread. Reads up to MAX_LEN bytes per call and
    ''' parses them byte by byte, so one frame may span several calls.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim recvByte As Byte
        Dim recvLength As Integer
        Dim recvStr As String
        Dim i As Integer
        Dim sendBuff As Integer
        Try
            ' Any exception drops the rest of this chunk; it is logged.
            recvLength = SerialPort1.Read(RecvMsg, 0, MAX_LEN)
            ' Byte 0x06 is an ACK, 0x02 starts a frame, 0x03 ends it, and 0x15 is a NAK; any other
            ' byte is kept only while a frame is open, so control bytes never become payload.
            For i = 0 To recvLength - 1
                recvByte = RecvMsg(i)
                If recvByte = &H6 Then
                    ' ACK受信

                    s_LogDataR(recvByte)
                    ' Stops the retry timer so the command just answered is not resent.
                    Timer1.Enabled = False '2015/11/24
                    mtxSendFlg.WaitOne()
                    SendFlg = 0
                    mtxSendFlg.ReleaseMutex()

                    ' In states 12 and 13 this thread waits 250 ms before raising SerialAckRcv,
                    ' which also delays parsing the rest of the chunk.
                    Select Case SokuteiState
                        Case 12, 13
                            Threading.Thread.Sleep(250)
                    End Select
                    ' Raised on the receive thread, so its handlers run there and not on the UI
                    ' thread.
                    RaiseEvent SerialAckRcv(Me, New System.EventArgs())

                    Dec_Flg = 1
                ElseIf recvByte = &H2 Then
                    ' STR開始
                    RecvLen = 0
                    RecvFlg = 1
                    RecvMsgStrWork = ""
                ElseIf recvByte = &H3 Then
                    ' STR終了
                    If RecvFlg = 1 Then
                        s_LogDataR(RecvMsgStrWork)
                        ' Acceptance depends on the two-letter prefix together with RecvLen, the
                        ' count of payload bytes. For example, "AD" with 29, 56 or 137 bytes is
                        ' ACKed, "AD" with 30 bytes gets a NAK, and "DD" is ACKed at any length.
                        recvStr = Mid(RecvMsgStrWork, 1, 2)
                        sendBuff = 21 ' NAK
                        If RecvLen = 2 Then
                            If recvStr = "AS" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "AG" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "AT" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "AI" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "AE" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "RI" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "CI" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "WE" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "SE" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S4" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S3" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S2" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S1" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S5" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S6" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S7" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S8" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "S9" Then
                                sendBuff = 6 ' ACK
                            End If
                        ElseIf RecvLen = 3 Then
                            If recvStr = "S1" Then
                                sendBuff = 6 ' ACK
                            End If
                        ElseIf RecvLen = 29 Then
                            If recvStr = "AD" Then
                                sendBuff = 6 ' ACK
                            End If
                        ElseIf RecvLen = 137 Then
                            If recvStr = "AD" Then
                                sendBuff = 6 ' ACK
                            End If
                        ElseIf RecvLen = 56 Then      'SingleScan,MultiScan
                            If recvStr = "AD" Then
                                sendBuff = 6 ' ACK
                            End If
                        ElseIf RecvLen = 5 Then
                            If recvStr = "ER" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "AS" Then
                                sendBuff = 6 ' ACK
                            ElseIf recvStr = "MN" Then
                                sendBuff = 6 ' ACK
                            End If

                        ElseIf RecvLen = 8 Then
                            If recvStr = "DA" Then
                                sendBuff = 6 ' ACK
                            End If

                        ElseIf RecvLen = 22 Then
                            If recvStr = "FB" Then
                                sendBuff = 6 ' ACK
                            End If
                        End If

                        If recvStr = "DD" Then
                            sendBuff = 6 ' ACK
                        End If

                        ' Every completed frame gets an answer, and only a frame answered with ACK
                        ' is stored.
                        SerialAckSend(sendBuff)
                        RecvFlg = 0
                        If sendBuff = 6 Then
                            ' The ring runs from 0 to RecvEPos, and the write index advances
                            ' before the store, so an equal read and write index means empty and
                            ' one slot is never filled. For example, with RecvWPos = RecvEPos the
                            ' index wraps to 0.
                            RecvWPos += 1
                            If RecvWPos > RecvEPos Then
                                RecvWPos = 0
                            End If
                            If RecvWPos = RecvRPos Then
                                ' A frame that arrives when the ring is full has already been
                                ' ACKed, so it is dropped.
                                s_LogKado("受信バッファフル", 1)
                                ' Steps back, so the frames still queued are not taken for an empty
                                ' buffer.
                                RecvWPos = If(RecvWPos = 0, RecvEPos, RecvWPos - 1)
                            Else
                                RecvMsgStr(RecvWPos) = RecvMsgStrWork
                                RaiseEvent SerialRcv(Me, New System.EventArgs())
                            End If
                        End If
                    End If
                ElseIf recvByte = &H15 Then
                    ' NG受信
                    Dec_Flg = 1

                    s_LogDataR(recvByte)
                    Timer1.Enabled = False '2015/11/24

                    s_LogKado("NAK Recieve " & SendFlg & "回 ", 1)

                    mtxSendFlg.WaitOne()

                    ' SendFlg counts the sends of the current command. A NAK after the third send
                    ' (SendFlg = 3) gives up, and a NAK with SendFlg = 0 is only logged.
                    If SendFlg > 2 Then

                        RaiseEvent SerialNakRcv(Me, New System.EventArgs())
                        s_LogKado("NAK Recieve Error", 0)
                        SendFlg = 0
                    ElseIf SendFlg > 0 Then
                        ' Resent from the UI thread, whose message loop runs the retry timer.
                        BeginInvoke(New Action(Of String)(AddressOf SerialSend), sSendBuf)
                    End If
                    mtxSendFlg.ReleaseMutex()
                Else
                    If RecvFlg = 1 Then
                        RecvMsgStrWork = RecvMsgStrWork + Chr(recvByte)
                        RecvLen += 1
                    End If
                End If
            Next
        Catch exp As Exception
            s_LogKado("受信エラー " & exp.Message, 1)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing for an empty string. The count and timer below always advance together with the
    ''' write.
    ''' </summary>
    Public Sub SerialSend(ByVal buf As String)
        Dim sendBuff As String
        If buf = "" Then
            Exit Sub
        End If

        ' This is re-entered from Timer1_Tick while that method already holds mtxSendFlg, which
        ' works because a Mutex may be reacquired by the thread that owns it.
        mtxSendFlg.WaitOne()
        SendFlg = SendFlg + 1
        mtxSendFlg.ReleaseMutex()

        sendBuff = Chr(&H2) & buf & Chr(&H3)
        Try
            ' A failed write still counts as an attempt and still arms the timer, so the timeout
            ' path retries it.
            SerialPort1.Write(sendBuff)
        Catch exp As Exception
            s_LogKado("送信できませんでした", 1)
        End Try

        s_LogDataS(buf)

        ' Each attempt waits 2 s, so three unanswered sends raise SerialTimeOut after about 6 s.
        Timer1.Interval = 2000
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends one control byte, ACK (6) or NAK (21), and sends nothing for 0. Only the first element
    ''' of the array is written.
    ''' </summary>
    Private Sub SerialAckSend(ByVal buf As Byte)
        Dim bytBuff(2) As Byte
        If buf > 0 Then
            bytBuff(0) = buf
            Try
                SerialPort1.Write(bytBuff, 0, 1)
            Catch exp As Exception
                s_LogKado("送信できませんでした", 1)
            End Try

            s_LogDataS(buf)
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turned off first so each send produces at most one tick; SerialSend re-arms the timer on
        ' a resend.
        Timer1.Enabled = False

        s_LogKado("Timeout " & SendFlg & "回 ", 1)

        mtxSendFlg.WaitOne()
        ' After the third attempt, the tick clears the count and ContinuousFlg and raises
        ' SerialTimeOut. When SendFlg is 0, an answer already came, so nothing is sent.
        If SendFlg > 2 Then
            s_LogKado("Timeout Error", 0)
            SendFlg = 0
            If (ContinuousFlg > 0) Then
                ContinuousFlg = 0
            End If
            RaiseEvent SerialTimeOut(Me, New System.EventArgs())
        ElseIf SendFlg > 0 Then
            SerialSend(sSendBuf)
        End If
        mtxSendFlg.ReleaseMutex()
    End Sub

    Private Sub SerialPort1_ErrorReceived(sender As Object, e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles SerialPort1.ErrorReceived

    End Sub


    Private Sub FormSerial_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub OpenTimer_Tick(sender As Object, e As EventArgs)
        MsgBox("Test")
        End
    End Sub

End Class
