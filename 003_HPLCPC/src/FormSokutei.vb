Imports System.Windows.Forms.DataVisualization.Charting
Imports NonHCopyNet

''' <summary>
''' 測定画面: the screen for the UV/Vis and UV/NIR modes 1, 2, 5 and 6, and the base of
''' FormECSokutei and FormLECSokutei. Chart1 holds the live traces, Chart2 (framed by
''' PictureBox1) lies behind it, and ComboBox1 lists the standards of HPLC_StdList.txt.
''' </summary>
Public Class FormSokutei

    Friend fOwner As FormMainHPLC
    ''' <summary>
    ''' Kind (1: data file, 2: 予備) and data file name of the seven standards, as s_StdListRead
    ''' reads them; StdDataCnt is the number of samples read from the chosen file.
    ''' </summary>
    Friend StdKubunList(6) As Integer
    Friend StdFileList(6) As String
    Friend StdDataCnt As Integer

    ' The vertical axes double until they pass these values, as in FormLECSokutei.
    Private Const MAX_UV_DATA_VALUE As Double = 3.52
    Private Const MAX_VIS_DATA_VALUE As Double = 3.84

    Protected Overridable Sub FormSokutei_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        fOwner = CType(Me.Owner, FormMainHPLC)
        AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf SystemEvents_DisplaySettingChanged

        initScreenOrientation = SystemInformation.ScreenOrientation
        If FormSizeGet(Me) = True Then                              'フォームのサイズ・位置情報を読む
            FormControlReSize(Me)
        End If

        Button2.Visible = False                             '再開ボタンを消す
        Button3.Enabled = False                             '印刷ボタン使用不可
        UpdateParameterLabelsText()
        SokuteiCnt = 0                                      '測定回数
        SetStandardName()                                   '標準 ファイル名リスト設定
        If pmode = 1 Or pmode = 5 Then
            SetSingleSokuteiMode()
        End If

        ' Series 0 is UV on the left axis, series 1 Vis (or NIR) on the right axis; a standard
        ' adds two more after them.
        Chart1.Series(0).Name = "UV"
        Chart1.Series(0).ChartType = SeriesChartType.FastLine
        Chart1.Series.Add(If(pmode = 5 Or pmode = 6, "NIR", "可視"))
        Chart1.Series(1).ChartType = SeriesChartType.FastLine
        Chart1.Series(1).YAxisType = AxisType.Secondary
        Chart1.Series(0).BorderWidth = 2
        Chart1.Series(1).BorderWidth = 2
        Chart1.Series(0).Color = Color.Blue
        Chart1.Series(1).Color = Color.Red

        Chart1.ChartAreas(0).AxisX.Title = "Sec"
        Chart1.ChartAreas(0).AxisX.Minimum = 0
        Chart1.ChartAreas(0).AxisX.Maximum = fMaxSokuteiTime
        Chart1.ChartAreas(0).AxisX.Interval = fMaxSokuteiTime / 20
        Chart1.ChartAreas(0).AxisY.Title = "UV OD値"
        Chart1.ChartAreas(0).AxisY2.Title = Chart1.Series(1).Name & " OD値"
        Chart2.Legends(0).Enabled = False                   '標準グラフの凡例を消す

        Call Set_AxisY_Param()
        Call Set_AxisY_ParamForStandard()

        'ダイナミックに更新されるグラフの為にダミーデータをセットしておく
        Chart1.Series(0).Points.AddXY(0, 0)
        Chart1.Series(1).Points.AddXY(0, 0)

        Call UpdDateLabel()
        formSample.Owner = Me

    End Sub

    Protected Overridable Sub Set_AxisY_Param()
        With Chart1.ChartAreas(0)
            .AxisY.Minimum = -0.005
            .AxisY.Maximum = 0.0275
            .AxisY.Interval = (.AxisY.Maximum - .AxisY.Minimum) / 13
            .AxisY.LabelStyle.Format = "G4"
            .AxisY.TitleForeColor = Color.Blue
            .AxisY.LabelStyle.ForeColor = Color.Blue
            .AxisY2.Minimum = -0.0025
            .AxisY2.Maximum = 0.03
            .AxisY2.Interval = (.AxisY2.Maximum - .AxisY2.Minimum) / 13
            .AxisY2.LabelStyle.Format = "G4"
            .AxisY2.TitleForeColor = Color.Red
            .AxisY2.LabelStyle.ForeColor = Color.Red
        End With
    End Sub

    Protected Overridable Sub Set_AxisY_ParamForStandard()
        Chart2.ChartAreas(0).AxisY.TitleForeColor = Color.Black
        Chart2.ChartAreas(0).AxisY.LabelStyle.Enabled = False
    End Sub

    ''' <summary>
    ''' One AD record: Dark in characters 1-9, UV in 10-18 and Vis/NIR in 19-27. Each is averaged
    ''' over the last fAveCnt readings and plotted at DataCnt / 5 seconds.
    ''' </summary>
    Public Overridable Sub SokuteiData(ByVal rDdata As String)
        Dim i As Integer
        Dim aveCnt As Integer
        Dim fDarkSum As Double = 0.0
        Dim fUVSum As Double = 0.0
        Dim fVisSum As Double = 0.0

        If DataCnt > DataCntMax Then
            If DataCnt = DataCntMax + 1 Then
                If SokuteiState = 4 Then
                    s_LogKado("最大受信データ数 [" & DataCntMax & "]受信　グラフ表示終了", 2)
                ElseIf SokuteiState = 5 Then
                    s_LogKado("最大受信データ数 [" & DataCntMax & "]受信　測定終了", 2)
                End If
            End If
            DataCnt += 1
            Exit Sub
        End If

        DarkDataRead(DataCnt) = Val(Mid(rDdata, 1, 9))
        UVDataRead(DataCnt) = Val(Mid(rDdata, 10, 9))
        VisDataRead(DataCnt) = Val(Mid(rDdata, 19, 9))

        If DataCnt + 1 < fAveCnt Then
            aveCnt = DataCnt + 1
        ElseIf fAveCnt < 1 Then
            aveCnt = 1
        Else
            aveCnt = fAveCnt
        End If
        For i = 0 To aveCnt - 1
            fDarkSum += DarkDataRead(DataCnt - i)
            fUVSum += UVDataRead(DataCnt - i)
            fVisSum += VisDataRead(DataCnt - i)
        Next
        DarkData(DataCnt) = fDarkSum / aveCnt
        UVData(DataCnt) = fUVSum / aveCnt
        VisData(DataCnt) = fVisSum / aveCnt

        If DataCnt = 0 Then                                 '前回のデータをクリア
            Chart1.Series(0).Points.Clear()
            Chart1.Series(1).Points.Clear()
        End If
        If CheckAddPointTiming() Then
            Chart1.Series(0).Points.AddXY(DataCnt / 5, UVData(DataCnt))
            Chart1.Series(1).Points.AddXY(DataCnt / 5, VisData(DataCnt))
        End If
        WidenAxis(Chart1.ChartAreas(0).AxisY, UVData(DataCnt), MAX_UV_DATA_VALUE)
        WidenAxis(Chart1.ChartAreas(0).AxisY2, VisData(DataCnt), MAX_VIS_DATA_VALUE)
        DataCnt += 1
    End Sub

    ''' <summary>
    ''' A value outside the axis doubles both ends and the interval, one step per value, until
    ''' the maximum reaches limit.
    ''' </summary>
    Private Shared Sub WidenAxis(ByVal a As Axis, ByVal v As Double, ByVal limit As Double)
        If (a.Maximum < v OrElse a.Minimum > v) AndAlso a.Maximum < limit Then
            a.Maximum *= 2.0
            a.Minimum *= 2.0
            a.Interval *= 2.0
        End If
    End Sub

    ''' <summary>
    ''' Starts the screen over for a run: flg 1 graph only, 2 measurement.
    ''' </summary>
    Public Overridable Sub SokuteiRestart(ByVal flg As Integer)

        If SokuteiState <> 4 Then
            Label4.Visible = False
            Button4.Visible = False
        End If
        If flg = 1 Then
            Me.Text = "e-HPLC グラフ表示中"
        ElseIf flg = 2 Then
            Me.Text = "e-HPLC 測定中"
        Else
            Me.Text = "e-HPLC"
        End If
        Button1.Text = "停止"
        Button3.Enabled = False

        Do While Chart1.Series.Count > 2                    '標準データを削除
            Chart1.Series.RemoveAt(2)
        Loop
        For i As Integer = 0 To 1
            Chart1.Series(i).Points.Clear()
            Chart1.Series(i).Points.AddXY(0, 0)
        Next

        DataCnt = 0
        DataCntMax = CInt(fMaxSokuteiTime * 5)
        s_LogKado("最大受信データ数 [" & DataCntMax & "]", 3)
        ReDim DarkData(DataCntMax)
        ReDim UVData(DataCntMax)
        ReDim VisData(DataCntMax)
        ReDim DarkDataRead(DataCntMax)
        ReDim UVDataRead(DataCntMax)
        ReDim VisDataRead(DataCntMax)

        Call Set_AxisY_Param()
        Chart2.Series(0).Points.Clear()
        Chart2.Series(0).Points.AddXY(0, 0)
        Call Set_AxisY_ParamForStandard()

    End Sub

    ''' <summary>
    ''' The first click shows the list of standards; later clicks overlay the chosen one, UV on
    ''' the left axis and Vis/NIR on the right.
    ''' </summary>
    Protected Overridable Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        Dim j As Integer

        If Not ComboBox1.Visible Then
            ComboBox1.Visible = True
            Exit Sub
        End If

        Do While Chart1.Series.Count > 2
            Chart1.Series.RemoveAt(2)
        Loop

        If StdKubunList(ComboBox1.SelectedIndex) <> 1 Then
            Dim errForm As New FormErrMessage
            errForm.Label1.Text = "予備の場合は" & vbCrLf & vbCrLf & "データファイルはありません" & vbCrLf & vbCrLf & "確認して下さい"
            errForm.Text = "予備"
            errForm.ShowDialog()
            Exit Sub
        End If

        ReDim StdUVDataRead(DataCntMax)
        ReDim StdVisDataRead(DataCntMax)
        Call s_DataRead(My.Application.Info.DirectoryPath & "\Data\" & StdFileList(ComboBox1.SelectedIndex), StdDataCnt)
        If StdDataCnt = 0 Then
            Dim errForm As New FormErrMessage
            errForm.Label1.Text = "標準サンプル測定ファイルが" & vbCrLf & vbCrLf & "ありませんでした" & vbCrLf & vbCrLf & "確認して下さい"
            errForm.Text = "データファイルなし"
            errForm.ShowDialog()
            Exit Sub
        End If

        Dim stdData()() As Double = {StdUVDataRead, StdVisDataRead}
        Dim limits() As Double = {MAX_UV_DATA_VALUE, MAX_VIS_DATA_VALUE}
        For k As Integer = 0 To 1
            Dim s As Series = Chart1.Series.Add("標準 " & Chart1.Series(k).Name)
            s.ChartType = SeriesChartType.FastLine
            s.BorderWidth = 1
            s.Color = If(k = 0, Color.DeepSkyBlue, Color.Orange)
            s.YAxisType = Chart1.Series(k).YAxisType
            Dim a As Axis = If(k = 0, Chart1.ChartAreas(0).AxisY, Chart1.ChartAreas(0).AxisY2)
            For j = 0 To StdDataCnt - 1
                WidenAxis(a, stdData(k)(j), limits(k))
                If j / 5 <= fMaxSokuteiTime Then
                    s.Points.AddXY(j / 5, stdData(k)(j))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 from HPLC_StdList.txt: "n name" for a standard with data, "n 予備" otherwise.
    ''' </summary>
    Friend Sub SetStandardName()
        Dim noList(6) As Integer
        Dim nameList(6) As String

        s_StdListRead(noList, StdKubunList, nameList, StdFileList)
        ComboBox1.Items.Clear()
        For i As Integer = 0 To 6
            If StdKubunList(i) = 1 Then
                ComboBox1.Items.Add(noList(i) & " " & RTrim(nameList(i)))
            Else
                ComboBox1.Items.Add(noList(i) & " 予備")
            End If
        Next
        ComboBox1.SelectedIndex = 0
    End Sub

    Friend Sub UpdDateLabel()
        LabelDate.Text = "測定時刻：" & Format(Now, "yyyy/MM/dd HH:mm:ss")
    End Sub

    ''' <summary>
    ''' Long runs (fLongTimeFlg 1) plot every second sample only.
    ''' </summary>
    Friend Function CheckAddPointTiming() As Boolean
        Return fLongTimeFlg <> 1 OrElse DataCnt Mod 2 = 0
    End Function

    Friend Sub SystemEvents_DisplaySettingChanged(ByVal sender As Object, ByVal e As EventArgs)
        FormControlReSize2(Me)
    End Sub

    ''' <summary>
    ''' Shows the run's parameters: names, detector, extensions, and the step rows 0 to 7 (times,
    ''' P1 and P2 flows of points 0, 1, 3 … 13, the rows s_DataWrite writes).
    ''' </summary>
    Friend Sub UpdateParameterLabelsText()
        Dim idx() As Integer = {0, 1, 3, 5, 7, 9, 11, 13}
        Dim timeLabels() As Label = {Label3, Label6, Label11, Label12, Label13, Label14, Label15, Label16}
        Dim p1Labels() As Label = {Label17, Label18, Label19, Label20, Label37, Label38, Label39, Label40}
        Dim p2Labels() As Label = {Label42, Label44, Label45, Label46, Label47, Label48, Label49, Label50}

        Label2.Text = RTrim(fSampleName)
        Label8.Text = RTrim(fColumnName)
        Label10.Text = RTrim(fEluentName)
        Label36.Text = RTrim(fEluentNameP2)
        Select Case pmode
            Case 1, 2
                Label43.Text = "UV/Vis"
            Case 5, 6
                Label43.Text = "UV/NIR"
            Case 3, 4
                Label43.Text = "EC"
            Case 7, 9
                Label43.Text = "UV/可視/EC"
            Case 8, 10
                Label43.Text = "UV/NIR/EC"
        End Select
        Label28.Text = (Val(fRepeatNumStr) - 1).ToString
        For k As Integer = 0 To 7
            timeLabels(k).Text = fSokuteiTime(idx(k)).ToString
            p1Labels(k).Text = fFlowCnt(idx(k)).ToString
            p2Labels(k).Text = fFlowCntP2(idx(k)).ToString
        Next
        TextBox_UVDA.Text = fDA0InitValStr
        TextBox_VisDA.Text = fDA1InitValStr
    End Sub

    ''' <summary>
    ''' Single-pump modes have no P2: its eluent and flow column are hidden.
    ''' </summary>
    Friend Sub SetSingleSokuteiMode()
        For Each l As Label In {Label23, Label41, Label36, Label42, Label44, Label45, Label46, Label47, Label48, Label49, Label50}
            l.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' 停止 while a run is on asks the main screen to stop it; 戻る closes the screen.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If SokuteiState >= 2 And SokuteiState <= 5 Then
            fOwner.SokuteiStop()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' formSample refuses the user's close (it is kept for the next run): it goes with this screen.
    ''' </summary>
    Private Sub FormSokutei_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        formSample.Dispose()
    End Sub

    Private Sub Button_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click, Button_Print.Click
        Dim hc As New HardCopyClass
        hc.HardCopy(True)
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Label4.Visible = False
        Button4.Visible = False
    End Sub

End Class
