' Runs an analyser from its main screen. It loads the saved run settings into the form, finds the
' analyser on a COM port, and drives it with two-letter text commands sent through SendCommand;
' replies are read from FormSerial's receive ring buffer. A run goes PR (parameters), then AS or
' AG once the ACK arrives, then AD data records until AE. UpdateSokuteiState records each stage,
' and the current stage decides how errors and stops are handled. The receive handlers run on the
' serial thread and pass screen work to the UI thread with Invoke, BeginInvoke or the thread pool.
' The measurement screen in sokutei must exist before AD, AE or ER108 arrive, because those
' handlers use it without a check.
Imports System.Drawing.Drawing2D ' 7.19追加
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports NonHCopyNet
Imports System.IO.Ports

Partial Public Class FormMainHPLC
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base class always release the form, even if disposing the designer
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose, not when called from
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' TextBox22 to TextBox29 hold the pump-2 flow for the eight step rows, and TextBox30 holds the
    ''' repeat count; SetSingleMode greys and clears them, together with Label32 and Label34.
    ''' </summary>
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents TextBox23 As TextBox
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents TextBox27 As TextBox
    Friend WithEvents TextBox28 As TextBox
    Friend WithEvents TextBox29 As TextBox
    Friend WithEvents TextBox30 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents Label34 As Label

    '--- 分析機との通信 ---
    Private WithEvents FormSerial1 As New FormSerial
    '--- 測定画面 (FormSokutei, FormECSokutei, FormLECSokutei) ---
    Friend sokutei As FormSokutei
    ''' <summary>
    ''' True for a measurement (AS, saved to a file), False for a graph-only run (AG).
    ''' </summary>
    Private fSokuteiMode As Boolean

    Private Sub FormMainHPLC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The log folder and error log are prepared before the settings are read, so that read
        ' failures can be logged.
        s_LogDirChk()
        s_LogErrInit()
        s_SetteiRead()
        s_SpeedTableRead()
        ' Controls are rescaled only when FormSizeGetMain returns True.
        If FormSizeGetMain(Me) Then
            FormControlReSizeMain2(Me)
        End If

        Label_PCVer.Text = "Ver " & My.Application.Info.Version.ToString
        TextBox1.Text = RTrim(fSampleName)
        TextBox2.Text = RTrim(fColumnName)
        TextBox3.Text = RTrim(fEluentName)
        TextBox4.Text = RTrim(fEluentNameP2)
        ' Step rows 0 to 7 show points 0, 1, 3 … 13, the rows s_DataWrite writes.
        Dim idx() As Integer = {0, 1, 3, 5, 7, 9, 11, 13}
        ' The boxes are found by name in the form's own Controls collection, so each TextBoxn must
        ' sit directly on the form: times go to TextBox5 to 12, flows to 13 to 20, pump-2 flows to
        ' 22 to 29.
        For k As Integer = 0 To 7
            Controls("TextBox" & (5 + k)).Text = fSokuteiTime(idx(k)).ToString
            Controls("TextBox" & (13 + k)).Text = fFlowCnt(idx(k)).ToString
            Controls("TextBox" & (22 + k)).Text = fFlowCntP2(idx(k)).ToString
        Next
        TextBox21.Text = fMaxSokuteiTime.ToString
        TextBox30.Text = fRepeatNumStr
        ' An averaging count of 1 to 10 maps to index 0 to 9. Setting SelectedIndex raises
        ' ComboBox1_SelectedIndexChanged, which writes the settings back. A count outside that
        ' range leaves the box unselected.
        If fAveCnt >= 1 And fAveCnt <= 10 Then
            ComboBox1.SelectedIndex = fAveCnt - 1
        End If
        ' Items are numbered from 1, so the item at index i is speed table i + 1; SokuteiStart
        ' relies on this when it reads SelectedIndex + 1.
        For i As Integer = 0 To SPEED_TABLE_TYPE_NUM - 1
            ComboBox2.Items.Add((i + 1) & " " & fSpdTableCommentStr(i))
        Next
        If fSpdTableNo >= 1 And fSpdTableNo <= SPEED_TABLE_TYPE_NUM Then
            ComboBox2.SelectedIndex = fSpdTableNo - 1
        End If
        ' The screen starts in state 0 with the run buttons disabled; they are enabled only after
        ' the FB reply to DI reports a pmode of 1 to 10.
        UpdateSokuteiState(0)
        UpdButton1(False)
    End Sub

    '========================================================================
    ' ボタン
    '========================================================================
    '接続: the first COM port that opens and answers IN is kept, then the mode is asked (DI).
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Every candidate port is tried at 9600 baud, 8 data bits, no parity and one stop bit.
        PortSpeed = 9600
        PortDataBits = 8
        PortStopBits = IO.Ports.StopBits.One
        PortParity = IO.Ports.Parity.None
        ' fComPort is the loop counter, so the port number that worked is left in it when
        ' s_SetteiWrite saves the settings.
        For fComPort = 1 To 99
            PortName = "COM" & fComPort
            If FormSerial1.SerialPortOpen() Then
                s_SetteiWrite()
                UpdateSokuteiState(1)
                SetLabel3Text("接続済")
                ' DI is answered with MN (the mode, stored in pmode) and FB (the firmware version,
                ' which enables the run buttons).
                SendCommand("DI")
                Exit Sub
            End If
        Next
        ' After a full scan fComPort would be 100, so it is restored from the saved string.
        fComPort = Val(fComPortStr)                 'no port: the setting stays as it was
        SetLabel3Text("未接続")
    End Sub

    '測定開始
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SokuteiStart(True)
    End Sub

    'グラフ表示
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SokuteiStart(False)
    End Sub

    'プライミング
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The buttons stay disabled until the AI or RI reply reports that priming has finished.
        UpdButton1(False)
        Label2.Text = "プライミング中です"
        SendCommand("AI")
    End Sub

    '簡易プライミング
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        UpdButton1(False)
        Label2.Text = "簡易プライミング中です"
        SendCommand("RE")
    End Sub

    'エラー確認
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Label4.Visible = False
        Button4.Visible = False
    End Sub

    'エラー履歴: FormErr shows this screen again when it closes.
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Because the main form hides itself, FormErr needs Owner to find it again.
        Dim frm As New FormErr
        frm.Owner = Me
        frm.Show()
        Me.Hide()
    End Sub

    '終了
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' State 9 is set after the port is closed, just before the form closes.
        FormSerial1.SerialPortClose()
        UpdateSokuteiState(9)
        Me.Close()
    End Sub

    '平均化回数
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Index 0 to 9 becomes a count of 1 to 10, saved as two digits, for example 3 → "03".
        fAveCnt = ComboBox1.SelectedIndex + 1
        fAveCntStr = Format(fAveCnt, "00")
        s_SetteiWrite()
    End Sub

    ''' <summary>
    ''' Checks the parameters, opens the measurement screen for pmode and sends PR; its ACK
    ''' starts the run with AS (measurement) or AG (graph only).
    ''' </summary>
    Private Sub SokuteiStart(ByVal measure As Boolean)
        ' The checks run in a fixed order and stop at the first failure: parameters (code from
        ' ParameterErrCode), speed table (406), then EC parameters (409).
        Dim rtn As Integer = CheckParameter()
        If rtn <> 0 Then
            UpdLabel4(ParameterErrCode(rtn))
            Exit Sub
        End If
        If CheckSpdTable() <> 0 Then
            UpdLabel4("406")
            Exit Sub
        End If
        ' Modes 3, 4 and 7 to 10 use the EC detector, so only these read and check EC parameters.
        If pmode = 3 Or pmode = 4 Or (pmode >= 7 And pmode <= 10) Then
            s_ECParameterRead()
            If CheckECParameter() <> 0 Then
                UpdLabel4("409")
                Exit Sub
            End If
        End If
        SetLongTimeFlg()
        s_ParameterWrite()
        ' The speed table is taken from the combo box only after every check has passed.
        fSpdTableNo = ComboBox2.SelectedIndex + 1
        s_SpeedTableWrite()
        ' Both counters start at zero for each run; CheckMAXAD's error 600 therefore fires at most
        ' once per run.
        SokuteiCnt = 0
        ADovercnt = 0
        fSokuteiMode = measure

        ' A measurement screen left over from an earlier run is closed, so that only one receives
        ' AD data.
        If sokutei IsNot Nothing AndAlso Not sokutei.IsDisposed Then
            sokutei.Close()
        End If
        Select Case pmode
            Case 3, 4
                sokutei = New FormECSokutei
            Case 7, 8, 9, 10
                sokutei = New FormLECSokutei
            Case Else
                sokutei = New FormSokutei
        End Select
        sokutei.Owner = Me
        sokutei.Show()
        ' The screen is restarted with 2 for a measurement and 1 for a graph-only run.
        sokutei.SokuteiRestart(If(measure, 2, 1))

        UpdButton1(False)
        UpdateSokuteiState(2)
        SetLabel3Text(If(measure, "測定中", "グラフ表示中"))
        ' The flow is sent as 6 digits and the time as 4 digits, zero padded: flow 1200 and time
        ' 30 give "PR0012000030", followed by the detector limit strings. State 2 makes the ACK
        ' for this command start the run.
        SendCommand("PR" & Format(fFlowCnt(0), "000000") & Format(fMaxSokuteiTime, "0000") & fMaxDetVolStr & fMinDetVolStr)
    End Sub

    ''' <summary>
    ''' CheckParameter's result 1 to 13 as an error code of s_LogErrR (1 → 402, 2 → 401 …).
    ''' </summary>
    Friend Shared Function ParameterErrCode(ByVal rtn As Integer) As String
        ' Index 0 is never used because callers pass only non-zero results. Codes 406 and 409 are
        ' missing here because SokuteiStart reports them for its own checks, so 6 → 407 and 8 →
        ' 410. A result above 13 is outside the array.
        Dim codes() As Integer = {0, 402, 401, 403, 404, 405, 407, 408, 410, 411, 412, 413, 414, 415}
        Return codes(rtn).ToString
    End Function

    ''' <summary>
    ''' Stop asked from the measurement screen: the analyser ends the run with AE.
    ''' </summary>
    Friend Sub SokuteiStop()
        ' State 8 is set before AE is sent. The analyser's AE reply then leaves state 8 unchanged,
        ' because RcvMessage moves only states 4 and 5 to 6, but it still runs SokuteiEnd.
        UpdateSokuteiState(8)
        SendCommand("AE")
    End Sub

    ''' <summary>
    ''' Sends one command; FormSerial resends sSendBuf on NAK or timeout.
    ''' </summary>
    Private Sub SendCommand(ByVal cmd As String)
        ' The buffer is set before sending so that a retry already sees this command if the reply
        ' comes at once.
        sSendBuf = cmd
        FormSerial1.SerialSend(cmd)
    End Sub

    '========================================================================
    ' 受信 (these handlers run on the serial port's thread)
    '========================================================================
    Private Sub FormSerial1_SerialRcv(sender As Object, e As EventArgs) Handles FormSerial1.SerialRcv
        ' The read position is advanced before each read, so it always points at the last slot
        ' handled. It wraps to 0 after RecvEPos: with RecvEPos 15, RecvRPos 15 and RecvWPos 0,
        ' slot 0 is read and the loop stops.
        Do While RecvRPos <> RecvWPos
            RecvRPos += 1
            If RecvRPos > RecvEPos Then
                RecvRPos = 0
            End If
            RcvMessage(RecvMsgStr(RecvRPos))
        Loop
    End Sub

    Private Sub RcvMessage(ByVal msg As String)
        ' A message is a two-letter command followed by its data from the third character: "MN05"
        ' gives command MN and data "05".
        Dim rData As String = Mid(msg, 3)
        Select Case Mid(msg, 1, 2)
            Case "MN"                               'DIP SW のモード
                ' Data that is not numeric gives pmode 0, which keeps the run buttons disabled.
                pmode = CInt(Val(rData))
                Set2PmodePumpFlg()
            Case "FB"                               'ファームウェア
                fAnalyserVer = rData
                DIflg = True
                Invoke(New D_SetLabel3Text(AddressOf SetAnalyserVer), rData)
                Invoke(New D_UpdButton1(AddressOf UpdButton1), pmode >= 1 And pmode <= 10)
            Case "AS"
                UpdateSokuteiState(5)
            Case "AG"
                UpdateSokuteiState(4)
            Case "AD"
                ' Invoke waits for the screen update, so AD records are drawn in the order they
                ' arrived before the next one is read.
                Invoke(New D_UpdDA(AddressOf UpdDA), rData)
            Case "AE"
                ' Only a running run (state 4 or 5) becomes ended; a stop (8) or an error (7)
                ' keeps its state.
                If SokuteiState = 4 Or SokuteiState = 5 Then
                    UpdateSokuteiState(6)
                End If
                Invoke(New MethodInvoker(AddressOf SokuteiEnd))
            Case "AI"
                ' BeginInvoke does not wait, so a dialog opened at the end of priming does not
                ' hold up the serial thread.
                BeginInvoke(New D_ShowPrimingEnd(AddressOf ShowPrimingEnd))
            Case "RI"
                BeginInvoke(New D_ShowShortPrimingEnd(AddressOf ShowShortPrimingEnd))
            Case "ER"
                RcvError(Mid(rData, 1, 3))
        End Select
    End Sub

    Private Sub RcvError(ByVal code As String)
        Select Case code
            Case "108"                              'パラメータ計算中
                Invoke(New D_SetSokuteiLabel4Visible(AddressOf SetSokuteiLabel4Visible), True)
            Case "888"                              '繰返し測定の1回終了
                ' The wait in RepeatEnd sleeps, so it runs on the thread pool; this lets the
                ' receive loop go on handling the AD records it is waiting for.
                Threading.ThreadPool.QueueUserWorkItem(AddressOf RepeatEnd)
            Case Else
                ' An error during states 2 to 5 stops the run (state 7); other errors are only
                ' shown.
                If SokuteiState >= 2 And SokuteiState <= 5 Then
                    UpdateSokuteiState(7)
                End If
                BeginInvoke(New D_UpdLabel4(AddressOf UpdLabel4), code)
        End Select
    End Sub

    ''' <summary>
    ''' ER888 ends one cycle of a repeat run: wait for the cycle's data, show the message, and go
    ''' back to single mode after the last cycle.
    ''' </summary>
    Private Sub RepeatEnd(ByVal state As Object)
        ' The data for this cycle is awaited before the message is shown.
        FixDataDelay()
        Invoke(New D_UpdLabel2(AddressOf UpdLabel2), "888")
        ' When SokuteiCnt reaches the repeat count (for example 3 of "3"), the repeat fields are
        ' greyed out.
        If SokuteiCnt >= Val(fRepeatNumStr) Then
            Invoke(New MethodInvoker(AddressOf SetSingleMode))
        End If
    End Sub

    Private Sub FormSerial1_SerialAckRcv(sender As Object, e As EventArgs) Handles FormSerial1.SerialAckRcv
        ' An ACK is acted on only after PR (state 2); ACKs for other commands are ignored.
        If SokuteiState = 2 Then                    'パラメータ送信済 → 測定開始
            UpdateSokuteiState(3)
            ' The start command is sent from the UI thread, not from the serial thread that raised
            ' the ACK.
            BeginInvoke(New Action(Of String)(AddressOf SendCommand), If(fSokuteiMode, "AS", "AG"))
        End If
    End Sub

    Private Sub FormSerial1_SerialTimeOut(sender As Object, e As EventArgs) Handles FormSerial1.SerialTimeOut
        ' 101 is a timeout; 102 below is a NAK.
        LinkError("101")
    End Sub

    Private Sub FormSerial1_SerialNakRcv(sender As Object, e As EventArgs) Handles FormSerial1.SerialNakRcv
        BeginInvoke(New D_UpdLabel4(AddressOf LinkError), "102")
    End Sub

    Private Sub LinkError(ByVal errcode As String)
        ' As in RcvError, only an error during a run stops it and changes the status text.
        If SokuteiState >= 2 And SokuteiState <= 5 Then
            UpdateSokuteiState(7)
            SetLabel3Text("エラー停止")
        End If
        UpdLabel4(errcode)
        ' The run buttons come back only if the analyser reported a known mode (1 to 10).
        UpdButton1(pmode >= 1 And pmode <= 10)
    End Sub

    '========================================================================
    ' 画面更新 (UI thread)
    '========================================================================
    Private Sub UpdLabel5(ByVal rData As String)
        Label5.Text = rData
    End Sub

    Private Sub UpdLabel2(ByVal errcode As String)
        Label2.Text = s_LogErrR(errcode)
    End Sub

    ''' <summary>
    ''' An error: logged in Data\Err_Data.txt, shown in the red banner with its acknowledge
    ''' button and in a message window.
    ''' </summary>
    Private Sub UpdLabel4(ByVal errcode As String)
        Dim msg As String = s_LogErrR(errcode)
        Label4.Text = "エラー " & errcode & " " & msg
        Label4.Visible = True
        Button4.Visible = True
        ' A new message window opens for each error and is owned by this form.
        Dim frmE As New FormErrMessage
        frmE.Label1.Text = msg
        frmE.Text = "エラー " & errcode
        frmE.Show(Me)
    End Sub

    Private Sub SetLabel3Text(ByVal str As String)
        Label3.Text = str
    End Sub

    Private Sub SetAnalyserVer(ByVal str As String)
        Label_AnalyserVer.Text = str
    End Sub

    '測定・グラフ表示・プライミングのボタン
    Private Sub UpdButton1(ByVal flg As Boolean)
        Button1.Enabled = flg
        Button2.Enabled = flg
        Button3.Enabled = flg
        Button8.Enabled = flg
    End Sub

    Private Sub SetSokuteiLabel4Visible(ByVal stat As Boolean)
        ' The text is always the 108 message; the argument only shows or hides it.
        sokutei.Label4.Text = s_LogErrR("108")
        sokutei.Label4.Visible = stat
    End Sub

    ''' <summary>
    ''' One AD record to the screen, the readout and the scale-over check.
    ''' </summary>
    Private Sub UpdDA(ByVal rData As String)
        sokutei.SokuteiData(rData)
        UpdLabel5(GetLastDataStr())
        CheckMAXAD(rData)
    End Sub

    ''' <summary>
    ''' Counts records with a value at or above MAX_AD_LIMIT_VAL; error 600 once the count
    ''' reaches MAX_AD_LIMIT_CNT.
    ''' </summary>
    Private Sub CheckMAXAD(ByVal rData As String)
        ' A record holds three 9-character fields. A record is counted once even if several of its
        ' fields are too large. Because the test is =, not >=, error 600 is shown only at the
        ' exact count: with a count limit of 3, the third such record raises it and the fourth
        ' does not.
        For i As Integer = 0 To 2
            If Val(Mid(rData, i * 9 + 1, 9)) >= MAX_AD_LIMIT_VAL Then
                ADovercnt += 1
                If ADovercnt = MAX_AD_LIMIT_CNT Then
                    UpdLabel4("600")
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' AE: the run is over. A measurement asks for the sample name; hiding that dialog saves
    ''' the data in Data\.
    ''' </summary>
    Private Sub SokuteiEnd()
        SetLabel3Text("測定終了")
        ' The stop button becomes a back button, and Button3 on the measurement screen is enabled.
        sokutei.Button1.Text = "戻る"
        sokutei.Button3.Enabled = True
        ' Only a measurement asks for the sample name; a graph-only run saves nothing.
        If fSokuteiMode Then
            sokutei.formSample.Show()
        End If
        UpdButton1(True)
    End Sub

    Private Sub ShowPrimingEnd()
        Label2.Text = "プライミングが終了しました"
        UpdButton1(True)
    End Sub

    Private Sub ShowShortPrimingEnd()
        ' State 10 lasts while the modal dialog is open; the state returns to 1 (connected) when
        ' it closes.
        UpdateSokuteiState(10)
        Dim frm As New FormShortPrimingEnd
        frm.ShowModal()
        Label2.Text = "簡易プライミングが終了しました"
        UpdateSokuteiState(1)
        UpdButton1(True)
    End Sub

    'リピート測定で指定された回数分だけリピート測定した時にシングルモードにするための関数
    Private Sub SetSingleMode()
        ' Only the pump-2 column, the repeat count box and their labels change. fRepeatNumStr
        ' itself is not changed here.
        For Each ctl2 As Control In Me.Controls
            Select Case ctl2.Name
                Case "Label32", "Label34"
                    ctl2.BackColor = Color.Gainsboro
                Case "TextBox22", "TextBox23", "TextBox24", "TextBox25", "TextBox26", "TextBox27", "TextBox28", "TextBox29", "TextBox30"
                    ctl2.BackColor = Color.Gainsboro
                    ctl2.Text = ""
                    ctl2.Enabled = False
            End Select
        Next
    End Sub

    Private Sub FixDataDelay()
        'データ解析に間に合わないときに処理
        If DataCnt < DataCntMax - 4 Then
            While DataCnt <= DataCntMax / Val(fRepeatNumStr) * (SokuteiCnt + 1)
                Thread.Sleep(200)
                Button1.Invoke(New D_UpdLabel5(AddressOf UpdLabel5), GetLastDataStr())
            End While
        End If
    End Sub

    Private Function GetLastDataStr() As String
        Dim Last As Long
        ' The index is the newest stored record, capped at DataCntMax: DataCnt 50 gives 49.
        If DataCnt > DataCntMax Then
            Last = DataCntMax
        Else
            Last = DataCnt - 1
        End If

        ' The three values are right-aligned in 9-character columns, the same widths as an AD
        ' record. The mode chooses which values: 1, 2, 5 and 6 give dark, UV and Vis; 3 and 4 give
        ' the EC values; 7 to 10 give EC, UV and Vis; any other mode gives "err".
        If pmode = 1 Or pmode = 2 Or pmode = 5 Then
            Return String.Format("{0,9}{1,9}{2,9}", DarkDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        ElseIf pmode = 6 Then
            Return String.Format("{0,9}{1,9}{2,9}", DarkDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        ElseIf pmode = 3 Or pmode = 4 Then
            Return String.Format("{0,9}{1,9}{2,9}", ECDataRead(Last), ECTempDataRead(Last), ECAbsoluteDataRead(Last))
        ElseIf pmode = 7 Or pmode = 8 Or pmode = 9 Then
            Return String.Format("{0,9}{1,9}{2,9}", ECDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        ElseIf pmode = 10 Then
            Return String.Format("{0,9}{1,9}{2,9}", ECDataRead(Last), UVDataRead(Last), VisDataRead(Last))
        End If
        Return "err"
    End Function

    'ラベルが移動したら消去 = 再描画
    Private Sub Label4_MouseMove(sender As Object, e As MouseEventArgs) Handles Label4.MouseMove
        Label4.Refresh()
    End Sub
    Private Sub FormMainHPLC_MouseMove(sender As Object, e As MouseEventArgs)
        Label4.Refresh()
    End Sub
End Class
