' Simulates an analyzer on a serial line by parsing STX…ETX frames byte by byte and answering each
' with ACK or NAK. The answer depends on the frame's length and its two-letter command. Accepted
' messages go through a ring buffer to the SerialRcv handler, which passes each one to Answer.
' Answer queues reply frames and arms AD streaming or delayed frames. Timer2 sends one queued
' frame at a time, and only while SendFlg is zero. SendFlg counts send attempts under
' mtxSendFlgSim: an ACK clears it, while a NAK or a Timer1 timeout resends sSendBuf until three
' attempts have failed.
Imports System.IO.Ports

Public Class FormSerialSim
    Public Event SerialRcv(sender As Object, e As EventArgs)    '受信メッセージ
    Public Event SerialRcvErr(sender As Object, e As EventArgs)    '受信エラー

    ''' <summary>
    ''' Closes the port first so the shared settings can be applied. It resets the receive state and
    ''' ring positions only after a successful open. On failure it logs, shows a message box and
    ''' returns False.
    ''' </summary>
    Public Function SerialPortOpen() As Boolean
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close() 'COMポートを閉じる
        End If

        SerialPort1.PortName = PortName      'ポート名の設定()
        SerialPort1.BaudRate = PortSpeed    'ボーレートの設定
        SerialPort1.DataBits = PortDataBits    'データビットの設定()
        SerialPort1.StopBits = PortStopBits    'ストップビットの設定()
        SerialPort1.Parity = PortParity      'パリティーの設定()
        SerialPort1.WriteTimeout = 2000      'タイムアウト時間
        Try
            SerialPort1.Open()                            'COMポートを開く
            SerialPort1.DtrEnable = True                        'DTR制御①
            SerialPort1.RtsEnable = True                        'RTS制御②
            ' SendFlg is reset under the mutex because the receive handler and both timers also
            ' change it.
            RecvLen = 0
            RecvFlg = 0
            mtxSendFlgSim.WaitOne()
            SendFlg = 0
            mtxSendFlgSim.ReleaseMutex()
            RecvRPos = 0
            RecvWPos = 0
        Catch ex As Exception
            s_LogKado("ポートが開けませんでした", 1)
            MessageBox.Show("ポートが開けませんでした")
            Return False
        End Try
        Return True
    End Function

    Public Sub SerialPortClose()
        If SerialPort1.IsOpen = True Then
            SerialPort1.DtrEnable = False                       'DTR制御①
            SerialPort1.RtsEnable = False                       'RTS制御②
            SerialPort1.Close()                                 'COMポートを閉じる
        End If
    End Sub

    ''' <summary>
    ''' Reads up to 128 bytes into RecvMsg and runs each byte through a small state machine. ACK
    ''' ends a pending send, STX starts collecting, ETX completes a message, NAK triggers a resend,
    ''' and any other byte is appended only while RecvFlg is 1.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived


        Dim i As Integer
        Dim wLen As Integer
        Dim wStr As String
        Dim wByte As Byte
        Dim WResFlg As Integer
        ' Read returns the byte count, so subtracting one gives the last index; zero bytes give -1
        ' and the loop does not run.
        wLen = SerialPort1.Read(RecvMsg, 0, 128) - 1

        For i = 0 To wLen
            wByte = RecvMsg(i)
            ' Clearing SendFlg lets Timer2 send the next frame, and disabling Timer1 cancels the
            ' timeout resend. An ACK with no pending send is only logged.
            If wByte = &H6 Then
                mtxSendFlgSim.WaitOne()
                If SendFlg <> 0 Then
                    SendFlg = 0
                Else
                    s_LogKado("ACK rcv SendFlg = 0", 1)
                End If
                mtxSendFlgSim.ReleaseMutex()
                s_LogDataR(wByte)
                Timer1.Enabled = False
            ElseIf wByte = &H2 Then 'start
                RecvLen = 0
                RecvFlg = 1
                RecvMsgStrWork = ""
            ElseIf wByte = &H3 Then 'end
                ' An ETX with no STX before it is ignored.
                If RecvFlg = 1 Then
                    s_LogDataR(RecvMsgStrWork)
                    ' With ResFlg 1 the reply is NAK (15h) unless the collected length and first
                    ' two characters match a known pair. For example, "PR" with 12 or 16
                    ' characters gets ACK, but "PR" with 10 gets NAK. Otherwise ResFlg itself is
                    ' the reply byte, and zero sends nothing.
                    If ResFlg = 1 Then
                        wStr = Mid(RecvMsgStrWork, 1, 2)
                        WResFlg = &H15
                        Select Case RecvLen
                            Case 2
                                Select Case wStr
                                    Case "AS"
                                        WResFlg = &H6
                                    Case "AG"
                                        WResFlg = &H6
                                    Case "AI"
                                        WResFlg = &H6
                                    Case "AE"
                                        WResFlg = &H6
                                    Case "RE"
                                        WResFlg = &H6
                                    Case "WR"
                                        WResFlg = &H6
                                    Case "DI"
                                        WResFlg = &H6
                                End Select
                            Case 29
                                Select Case wStr
                                    Case "AD"
                                        WResFlg = &H6
                                End Select
                            Case 5
                                Select Case wStr
                                    Case "ER"
                                        WResFlg = &H6
                                End Select
                            Case 12
                                Select Case wStr
                                    Case "PR"
                                        WResFlg = &H6
                                End Select
                            Case 16
                                Select Case wStr
                                    Case "PR"
                                        WResFlg = &H6
                                End Select
                        End Select
                    Else
                        WResFlg = ResFlg
                    End If
                    ' The reply goes out before storing. Clearing RecvFlg drops the bytes after
                    ' ETX until the next STX.
                    SerialAckSend(WResFlg)
                    RecvFlg = 0
                    ' Only ACKed messages enter the ring buffer; the rest raise SerialRcvErr.
                    If WResFlg = 6 Then
                        ' Advance first, then store; wrapping past RecvEPos returns to slot 0.
                        ' Equal read and write positions mean the new message is not stored,
                        ' and the write position steps back so the queued ones stay unread.
                        RecvWPos = RecvWPos + 1
                        If RecvWPos > RecvEPos Then
                            RecvWPos = 0
                        End If
                        If RecvWPos = RecvRPos Then
                            s_LogKado("受信バッファフル", 1)
                            ' Example with RecvEPos 3, RecvRPos 1 and RecvWPos 0: the write
                            ' position advances to 1, meets the read position, and steps back to
                            ' 0. So at most RecvEPos messages wait unread.
                            RecvWPos = If(RecvWPos = 0, RecvEPos, RecvWPos - 1)
                        Else
                            RecvMsgStr(RecvWPos) = RecvMsgStrWork
                            RaiseEvent SerialRcv(Me, New System.EventArgs())
                        End If
                    Else
                        RaiseEvent SerialRcvErr(Me, New System.EventArgs())
                    End If
                End If
            ElseIf wByte = &H15 Then
                s_LogDataR(wByte)
                Timer1.Enabled = False
                s_LogKado("NAK Recieve " & SendFlg & "回 ", 1)
                mtxSendFlgSim.WaitOne()
                ' Each send adds one to SendFlg, so a NAK arriving at 3 means the third attempt
                ' failed and the send is abandoned.
                If SendFlg > 2 Then
                    s_LogKado("NAK Recieve Error", 1)
                    SendFlg = 0
                ElseIf SendFlg > 0 Then
                    ' Resends the stored sSendBuf, not anything taken from the reply, from the UI
                    ' thread, whose message loop runs the retry timer.
                    BeginInvoke(New Func(Of String, Boolean)(AddressOf SerialSend), sSendBuf)
                End If
                mtxSendFlgSim.ReleaseMutex()
            Else
                ' Bytes outside a frame are discarded.
                If RecvFlg = 1 Then
                    RecvMsgStrWork = RecvMsgStrWork & Chr(wByte)
                    RecvLen = RecvLen + 1
                End If
            End If
        Next i


    End Sub

    ''' <summary>
    ''' SendFlg is raised before writing so that an early ACK or NAK finds a send pending. The text
    ''' is wrapped in STX and ETX, and a 2000 ms Timer1 is started to wait for the reply. An empty
    ''' buf returns False without counting an attempt, and a write failure resets SendFlg to 0.
    ''' </summary>
    Public Function SerialSend(ByVal buf As String) As Boolean
        Dim wData As String

        If buf = "" Then
            Return False
        Else
            mtxSendFlgSim.WaitOne()
            SendFlg = SendFlg + 1
            mtxSendFlgSim.ReleaseMutex()
            wData = Chr(2) & buf & Chr(3)
            Try
                SerialPort1.Write(wData)
            Catch ex As Exception
                s_LogKado("送信出来ませんでした", 1)
                SendFlg = 0
                Return False
            End Try
            s_LogDataS(buf)
            Timer1.Interval = 2000
            Timer1.Enabled = True
            Return True
        End If
    End Function

    Private Sub SerialAckSend(ByVal buf As Byte)
        ' Only the first byte is written; zero means no reply.
        Dim wData(2) As Byte
        If buf > 0 Then
            wData(0) = buf
            Me.SerialPort1.Write(wData, 0, 1)
            s_LogDataS(buf)
        End If
    End Sub

    ''' <summary>
    ''' Fires 2000 ms after a send that got neither ACK nor NAK, with the same three-attempt limit
    ''' as NAK. Giving up also clears ContinuousFlg. The resend calls SerialSend while holding the
    ''' mutex; a Mutex can be re-entered by its owning thread, so the WaitOne inside SerialSend does
    ''' not block.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        s_LogKado("Timeout " & SendFlg & "回 ", 1)
        mtxSendFlgSim.WaitOne()
        If SendFlg > 2 Then
            s_LogKado("Timeout Error", 1)
            SendFlg = 0
            If ContinuousFlg > 0 Then
                ContinuousFlg = 0
            End If
        ElseIf SendFlg > 0 Then
            SerialSend(sSendBuf)
        End If
        mtxSendFlgSim.ReleaseMutex()
    End Sub

    Private Sub SerialPort1_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles SerialPort1.ErrorReceived

    End Sub

    '=====================================================================
    ' 分析機としての応答
    '=====================================================================
    ''' <summary>
    ''' Frames waiting to be sent; Timer2 sends the next one when the last was acknowledged.
    ''' </summary>
    Private ReadOnly sendQueue As New Queue(Of String)
    ''' <summary>
    ''' Counts from 0 after AS or AG.
    ''' </summary>
    Private adCnt As Integer                ' next recorded sample to stream
    Private adMax As Integer                ' samples of a run: PR time × 5, at most the recorded data
    Private streaming As Boolean
    Private nextAD As DateTime
    Private dueFrame As String = ""         ' AI or RI, sent at dueTime
    Private dueTime As DateTime

    ''' <summary>
    ''' Advances the read position before reading, matching the writer, which stores after
    ''' advancing. It stops when the read position catches up with the write position.
    ''' </summary>
    Private Sub FormSerialSim_SerialRcv(sender As Object, e As EventArgs) Handles Me.SerialRcv
        Do While RecvRPos <> RecvWPos
            RecvRPos = RecvRPos + 1
            If RecvRPos > RecvEPos Then
                RecvRPos = 0
            End If
            Answer(RecvMsgStr(RecvRPos))
        Loop
    End Sub

    ''' <summary>
    ''' Holds the sendQueue lock because Timer2 also uses the queue and streaming fields. DI replies
    ''' with MN plus the mode as three digits and FB plus a 20-character padded name; an
    ''' out-of-range mode gets ER501. PR queues nothing and only sets the run length. AS and AG echo
    ''' the command and start streaming now. AI and RE arm a frame for 3 s or 1 s later.
    ''' </summary>
    Private Sub Answer(ByVal msg As String)
        SyncLock sendQueue
            Select Case Mid(msg, 1, 2)
                Case "DI"                   'DIP SW のモードとファームウェア
                    If SimMode >= MODE_SINGLE_L And SimMode <= MODE_DOUBLE_UVIREC Then
                        sendQueue.Enqueue("MN" & Format(SimMode, "000"))
                        sendQueue.Enqueue("FB" & Mid("HPLCSIM " & My.Application.Info.Version.ToString & Space(20), 1, 20))
                    Else
                        sendQueue.Enqueue("ER501")
                    End If
                Case "PR"                   'PR + P1 flow (6) + time (4) + detector (4)
                    ' Characters 9–12 hold the time. For example, "0012" gives 60 samples, or
                    ' SimDataCnt if that is smaller; non-numeric text gives 0, so AE follows at
                    ' once.
                    adMax = Math.Min(CInt(Val(Mid(msg, 9, 4))) * 5, SimDataCnt)
                Case "AS", "AG"
                    sendQueue.Enqueue(Mid(msg, 1, 2))
                    adCnt = 0
                    nextAD = Now
                    streaming = True
                Case "AE"
                    streaming = False
                    ' Drops AD records not yet sent so that AE goes out next.
                    sendQueue.Clear()
                    sendQueue.Enqueue("AE")
                Case "AI"
                    dueFrame = "AI"
                    dueTime = Now.AddSeconds(3)
                Case "RE"
                    dueFrame = "RI"
                    dueTime = Now.AddSeconds(1)
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' Streams one AD record every DataRcvInterval ms (Dark 0, then the recorded UV and Vis,
    ''' each right-aligned in 9 characters) and AE after the last; sends one frame at a time.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        SyncLock sendQueue
            ' nextAD advances from its previous value, not from Now, and at most one record is
            ' queued per tick.
            If streaming AndAlso Now >= nextAD Then
                If adCnt < adMax Then
                    ' Each field is 9 wide, so a frame is "AD" plus 27 characters, or 29 in all.
                    ' That matches the length the receiver expects for AD.
                    sendQueue.Enqueue(String.Format("AD{0,9}{1,9}{2,9}", 0, ADValue(StdUVDataRead(adCnt)), ADValue(StdVisDataRead(adCnt))))
                    adCnt = adCnt + 1
                    nextAD = nextAD.AddMilliseconds(DataRcvInterval)
                Else
                    streaming = False
                    sendQueue.Enqueue("AE")
                End If
            End If
            If dueFrame <> "" AndAlso Now >= dueTime Then
                sendQueue.Enqueue(dueFrame)
                dueFrame = ""
            End If
            ' sSendBuf keeps the frame so that NAK and Timer1 can resend it.
            If SendFlg = 0 AndAlso sendQueue.Count > 0 Then
                sSendBuf = sendQueue.Dequeue()
                SerialSend(sSendBuf)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Invariant culture keeps the decimal point as '.'. The format gives one to five decimals: 2
    ''' becomes "2.0" and 0.1234567 becomes "0.12346".
    ''' </summary>
    Private Shared Function ADValue(ByVal v As Double) As String
        Return v.ToString("0.0####", Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
