''' <summary>
''' Runs an electrical-conductivity measurement screen that parses incoming text records, smooths
''' them and plots them live on Chart1, with an optional standard-sample curve overlaid on the
''' secondary Y axis. SokuteiRestart must run before SokuteiData, because it sizes the six EC arrays
''' to DataCntMax + 1 from fMaxSokuteiTime and resets DataCnt to 0. SokuteiData then fills one array
''' slot per call and widens the primary Y axis as values arrive. Button5_Click reads a standard
''' file into StdECDataRead and scales AxisY2 to it. Throughout, X is sample count divided by 5 and
''' treated as seconds.
''' </summary>
Public Class FormECSokutei
    Inherits FormSokutei

    Private StdDataEC As Double
    ''' <summary>
    ''' Upper and lower limits for axis auto-scaling; once doubling would pass 10000, the axis snaps
    ''' to 10000 / -4000 and grows no further.
    ''' </summary>
    Const MAX_DATA_VALUE As Double = 10000
    Const MIN_DATA_VALUE As Double = -4000

    Protected Overrides Sub FormSokutei_Load(sender As Object, e As EventArgs)

        Me.fOwner = CType(Me.Owner, FormMainHPLC)

        AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged,
            AddressOf SystemEvents_DisplaySettingChanged

        Me.ControlBox = True

        initScreenOrientation = SystemInformation.ScreenOrientation
        ' Controls are resized only when FormSizeGet returns True.
        If FormSizeGet(Me) = True Then                              'フォームのサイズ・位置情報を読む
            FormControlReSize(Me)
        End If

        Me.Button2.Visible = False                          '再開ボタンを消す

        Me.Button3.Enabled = False '印刷ボタン使用不可

        Call UpdateParameterLabelsText() '吸光度差、流速、ポンプ、送液時間設定表示

        SokuteiCnt = 0 '測定回数

        SetStandardName()                                    '標準 ファイル名リスト設定

        ' Only mode 3 changes anything here; mode 2 and all other values leave the default layout.
        Select Case pmode
            Case 3               '全流体置換ペリシャル
                Call SetSingleSokuteiMode()

            Case 2               '全流体置換手動

            Case Else            '装置初期動作

        End Select

        '通常グラフ
        ''Set Detail for Data Series
        '1st データー系列の凡例と名前を設定
        Me.Chart1.Series(0).LegendText = "電気伝導度"
        ' タイプを設定する
        Me.Chart1.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
        ' X 座標軸の属性を設定する
        Me.Chart1.ChartAreas(0).AxisX.Title = "Sec"

        Me.Chart1.ChartAreas(0).AxisX.Minimum = 0

        ' The X axis spans the whole measurement time in 20 gridline steps; for example, 600
        ' seconds gives a 30-second interval.
        Me.Chart1.ChartAreas(0).AxisX.Maximum = fMaxSokuteiTime
        Me.Chart1.ChartAreas(0).AxisX.Interval = fMaxSokuteiTime / 20

        ''標準グラフ
        Me.Chart2.Series(0).LegendText = ""
        ' タイプを設定する
        Me.Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        Me.Chart2.Legends(0).Enabled = False '標準グラフの凡例を消す

        ' Sets the starting ranges for both Y axes before the first sample arrives.
        Call Set_AxisY_Param() '外観
        Call Set_AxisY_ParamForStandard() '標準の外観


        '電気伝導度
        '1st データー系列の線幅、色を設定
        Me.Chart1.Series(0).BorderWidth = 2          '線幅
        Me.Chart1.Series(0).Color = Color.Blue       ' 色
        'ダイナミックに更新されるグラフの為にダミーデータをセットしておく
        Me.Chart1.Series(0).Points.AddXY(0, 0)

        ' Shows the measurement date and time label.
        Call UpdDateLabel() '測定日時 ラベル表示

        'モーダルでないformを呼ぶ時
        '１回目呼び出し
        Me.formSample.Owner = Me

    End Sub

    ''' <summary>
    ''' Restores the primary Y axis to -0.04..0.1 with a 0.01 interval, undoing any auto-scaling
    ''' from an earlier run; called on load and on every restart.
    ''' </summary>
    Protected Overrides Sub Set_AxisY_Param()

        Me.Chart1.ChartAreas(0).AxisY.Minimum = -0.04
        Me.Chart1.ChartAreas(0).AxisY.Maximum = 0.1
        Me.Chart1.ChartAreas(0).AxisY.Interval = Me.Chart1.ChartAreas(0).AxisY.Maximum / 10
        Me.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "F3"
        Me.Chart1.ChartAreas(0).AxisY.TitleForeColor = Color.Blue
        Me.Chart1.ChartAreas(0).AxisY.LabelStyle.ForeColor = Color.Blue

    End Sub

    ''' <summary>
    ''' Styles the Chart2 Y axis and also resets Chart1's secondary axis to the same default range
    ''' as the primary, so each standard-file load rescales from a fresh start.
    ''' </summary>
    Protected Overrides Sub Set_AxisY_ParamForStandard()

        Me.Chart2.ChartAreas(0).AxisY.Title = "mV"
        Me.Chart2.ChartAreas(0).AxisY.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Regular, GraphicsUnit.Point, 0)


        Me.Chart1.ChartAreas(0).AxisY2.Minimum = -0.04
        Me.Chart1.ChartAreas(0).AxisY2.Maximum = +0.1
        Me.Chart1.ChartAreas(0).AxisY2.Interval = Me.Chart1.ChartAreas(0).AxisY2.Maximum / 10
        Me.Chart1.ChartAreas(0).AxisY2.LabelStyle.Format = "F3"
        Me.Chart2.ChartAreas(0).AxisY.TitleForeColor = Color.Black
        Me.Chart2.ChartAreas(0).AxisY.LabelStyle.ForeColor = Color.Green
        Me.Chart2.ChartAreas(0).AxisY.LabelStyle.Enabled = False

    End Sub

    ''' <summary>
    ''' データ処理
    ''' </summary>
    ''' <param name="rDdata"></param>
    Public Overrides Sub SokuteiData(rDdata As String)

        Dim vTime1 As Single
        Dim ji As Integer
        Dim aveCnt As Integer
        Dim fECSum As Double = 0
        Dim fTempSum As Double = 0
        Dim fAbsoluteSum As Double = 0

        ' Slots run from 0 to DataCntMax, matching the ReDim in SokuteiRestart; samples past that
        ' are counted but not stored.
        If Not (DataCnt > DataCntMax) Then

            ' Each record holds three fixed-width 9-character fields at columns 1, 10 and 19; Val
            ' turns a non-numeric field into 0.
            ECDataRead(DataCnt) = Val(Mid(rDdata, 1, 9)) '電気伝導度(EC)取り出し
            ECTempDataRead(DataCnt) = Val(Mid(rDdata, 10, 9)) '温度取り出し
            ECAbsoluteDataRead(DataCnt) = Val(Mid(rDdata, 19, 9)) '電気伝導度(EC)取り出し
            'データを平均化

            If DataCnt + 1 < fAveCnt Then
                ' The averaging window is min(DataCnt + 1, fAveCnt), and never less than 1. For
                ' example, with fAveCnt = 5, sample 2 averages slots 2..0 and sample 10 averages
                ' slots 10..6.
                aveCnt = DataCnt + 1
            ElseIf fAveCnt < 1 Then
                aveCnt = 1
            Else
                aveCnt = fAveCnt
            End If

            For ji = 0 To aveCnt - 1 Step 1
                fECSum = fECSum + ECDataRead(DataCnt - ji)
                fTempSum = fTempSum + ECTempDataRead(DataCnt - ji)
                fAbsoluteSum = fAbsoluteSum + ECAbsoluteDataRead(DataCnt - ji)
            Next

            ECData(DataCnt) = fECSum / aveCnt           'データを代入
            ECTempData(DataCnt) = fTempSum / aveCnt       'データを代入
            ECAbsoluteData(DataCnt) = fAbsoluteSum / aveCnt   'データを代入

            ' Samples arrive at 5 per second, so sample 12 is plotted at 2.4 s.
            vTime1 = DataCnt / 5

            ' The first sample removes the dummy point added at load or restart.
            If (DataCnt = 0) Then Me.Chart1.Series(0).Points.Clear() '前回のデータをクリア

            Me.Chart1.Series(0).Points.AddXY(vTime1, ECData(DataCnt)) 'データをプロット
            'チャートの電気伝導度 上限、下限を修正
            If Me.Chart1.ChartAreas(0).AxisY.Maximum < ECData(DataCnt) _
                OrElse Me.Chart1.ChartAreas(0).AxisY.Minimum > ECData(DataCnt) Then
                ' An out-of-range value doubles both limits only once per sample, so a large jump
                ' may take several samples to fit. Starting from 0.1, the maximum reaches 6553.6
                ' after 16 doublings, and the next step snaps to 10000.
                If Me.Chart1.ChartAreas(0).AxisY.Maximum < MAX_DATA_VALUE Then
                    '最大・最小値が共に正数の場合は拡大率が2になるようにする。
                    If Me.Chart1.ChartAreas(0).AxisY.Maximum * 2 <= MAX_DATA_VALUE Then
                        Me.Chart1.ChartAreas(0).AxisY.Maximum *= 2
                        Me.Chart1.ChartAreas(0).AxisY.Minimum *= 2
                    Else
                        Me.Chart1.ChartAreas(0).AxisY.Maximum = MAX_DATA_VALUE
                        Me.Chart1.ChartAreas(0).AxisY.Minimum = MIN_DATA_VALUE
                    End If
                    Me.Chart1.ChartAreas(0).AxisY.Interval = Me.Chart1.ChartAreas(0).AxisY.Maximum / 10
                End If
            End If
            DataCnt = DataCnt + 1

            '最大受信データ数 ログ出力
            '受信データ数が最大受信データ数になった瞬間で１度だけログ出力

        ElseIf DataCnt = DataCntMax + 1 Then
            Dim TmpStr As String

            If SokuteiState = 4 Then                '測定中であれば
                'グラフ表示のみ中止
                TmpStr = "最大受信データ数 [" & DataCntMax & "]受信　グラフ表示終了"


                'Log出力を行う
                Call s_LogKado(TmpStr, 2)
            ElseIf SokuteiState = 5 Then           '測定終了要求中であれば
                TmpStr = "最大受信データ数 [" & DataCntMax & "]受信　測定終了"

                'Log出力を行う
                Call s_LogKado(TmpStr, 2)

            End If

            ' Moving past DataCntMax + 1 sends every later sample to the plain counting branch.
            DataCnt = DataCnt + 1
        Else
            DataCnt = DataCnt + 1
        End If

    End Sub

    Public Overrides Sub SokuteiRestart(flg As Integer)

        Dim str As String

        ' Label4 and Button4 stay visible only while SokuteiState is 4.
        If (SokuteiState <> 4) Then
            Me.Label4.Visible = False
            Me.Button4.Visible = False
        End If

        ' flg 1 and 2 choose the window title; any other value gives the plain title.
        If (flg = 1) Then
            'Glaph表示のみ中止
            Me.Text = "e-HPLC グラフ表示中"
        ElseIf (flg = 2) Then
            'Text表示
            Me.Text = "e-HPLC 測定中"
        Else
            Me.Text = "e-HPLC"
        End If

        Me.Button1.Text = "停止"

        Me.Button3.Enabled = False

        '電気伝導度
        'ダイナミックに更新されるグラフの為にダミーデータをクリア
        Me.Chart1.Series(0).Points.Clear()
        'ダイナミックに更新されるグラフの為にダミーデータをセットしておく
        Me.Chart1.Series(0).Points.AddXY(0, 0)
        '二つめ以降は削除
        If Me.Chart1.Series.Count > 1 Then
            ' Removes the standard overlay series, so Button5_Click has to add it again for the
            ' next comparison.
            Me.Chart1.Series(1).Points.Clear()
            'ダイナミックに更新されるグラフの為にダミーデータをセットしておく
            Me.Chart1.Series(1).Points.AddXY(0, 0)
            Me.Chart1.Series.RemoveAt(1)
        End If

        DataCnt = 0

        ' There are five samples per second, so 600 seconds gives DataCntMax = 3000 and arrays of
        ' 3001 slots; CInt rounds fractional products.
        DataCntMax = CInt(fMaxSokuteiTime * 5)

        str = "最大受信データ数 [" & DataCntMax & "]"

        'Log出力を行う
        s_LogKado(str, 3)

        ' ReDim without Preserve discards the previous run's data.
        ReDim ECData(DataCntMax)
        ReDim ECDataRead(DataCntMax)
        ReDim ECTempData(DataCntMax)
        ReDim ECTempDataRead(DataCntMax)
        ReDim ECAbsoluteData(DataCntMax)
        ReDim ECAbsoluteDataRead(DataCntMax)

        ' Restores the primary axis after auto-scaling in the previous run.
        Call Set_AxisY_Param() '外観

        '標準グラフ
        'ダイナミックに更新されるグラフの為にダミーデータをクリア
        Me.Chart2.Series(0).Points.Clear()
        'ダイナミックに更新されるグラフの為にダミーデータをセットしておく
        Me.Chart2.Series(0).Points.AddXY(0, 0)

        Call Set_AxisY_ParamForStandard()

        Me.Chart2.ChartAreas(0).AxisY.LabelStyle.Enabled = False



    End Sub


    '標準
    '標準サンプル測定ファイル読み込み
    Protected Overrides Sub Button5_Click(sender As Object, e As EventArgs)
        Dim j As Integer
        Dim filePath As String
        Dim tm As Double
        Dim ratio As Double


        ' The first click only reveals the standard-file list; a second click loads the file
        ' selected in it.
        If Not Me.ComboBox1.Visible Then              '標準ファイル名コンボボックス
            Me.ComboBox1.Visible = True
            Exit Sub
        End If

        ' The overlay series is created only when it is missing, for example after load or after
        ' SokuteiRestart removed it.
        If Chart1.Series.Count < 2 Then ' グラフの下側データが2個未満

            Me.Chart1.Series.Add("標準 電気伝導度")
            'チャートの変更プロパティ
            ' タイプに線グラフを設定する
            Me.Chart1.Series(1).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
            'チャートの変更プロパティ
            Me.Chart1.Series(1).BorderWidth = 1 'グラフのラインのサイズ
            ' 色を付ける
            Me.Chart1.Series(1).Color = Color.Green

            Me.Chart1.ChartAreas(0).AxisY2.LabelStyle.ForeColor = Color.Green '目盛の文字の色を緑色にする

            '2nd データー系列を追加
            ' ダイナミックに更新されるグラフの為にダミーデータをセットしておく
            Me.Chart1.Series(1).Points.AddXY(0, 0)
            ' Plots the standard curve against AxisY2, so its scale is independent of the live
            ' data.
            Me.Chart1.Series(1).YAxisType = DataVisualization.Charting.AxisType.Secondary


        End If

        ' Resets AxisY2 to the default range before it is rescaled to the new file.
        Call Set_AxisY_ParamForStandard()


        'ダイナミックに更新されるグラフの為にダミーデータをクリア
        Me.Chart1.Series(1).Points.Clear()
        'ダイナミックに更新されるグラフの為にダミーデータをセットしておく
        Me.Chart1.Series(1).Points.AddXY(0, 0)

        ' A list entry whose kind is not 1 is treated as a reserve slot with no data file; a
        ' message is shown and nothing is plotted.
        If StdKubunList(Me.ComboBox1.SelectedIndex) <> 1 Then
            Dim errForm = New FormErrMessage
            errForm.Label1.Text =
            "予備の場合は" & vbCrLf & vbCrLf &
            "データファイルはありません" & vbCrLf & vbCrLf &
            "確認して下さい"
            errForm.Text = "予備"
            errForm.ShowDialog()
            Exit Sub
        End If
        ' The buffer is sized from the current DataCntMax, so a restart with a new measurement
        ' time changes its length.
        ReDim StdECDataRead(DataCntMax)
        ' Standard files are looked up in the Data folder under the application directory.
        filePath = My.Application.Info.DirectoryPath & "\Data\" & StdFileList(Me.ComboBox1.SelectedIndex)
        Call s_DataRead(filePath, StdDataCnt)
        ' A count of zero after the read is reported as a missing standard file.
        If StdDataCnt = 0 Then      'ファイルのデータ件数が0件のとき
            Dim errForm = New FormErrMessage
            errForm.Label1.Text =
            "標準サンプル測定ファイルが" & vbCrLf & vbCrLf &
            "ありませんでした" & vbCrLf & vbCrLf &
            "確認して下さい"
            errForm.Text = "データファイルなし"
            errForm.ShowDialog()
            Exit Sub
        End If
        Me.Chart1.ChartAreas(0).AxisY2.LabelStyle.Enabled = True '右目盛を復活
        'チャートの上下限を修正する
        For j = 0 To StdDataCnt - 1
            ' Only the upper limit is checked for the standard curve; AxisY2 uses the same
            ' doubling-and-snap rule as the live data.
            If Me.Chart1.ChartAreas(0).AxisY2.Maximum < StdECDataRead(j) Then
                If Me.Chart1.ChartAreas(0).AxisY2.Maximum < MAX_DATA_VALUE Then
                    '最大・最小値が共に正数の場合は拡大率が2になるようにする。
                    If Me.Chart1.ChartAreas(0).AxisY2.Maximum * 2 <= MAX_DATA_VALUE Then
                        Me.Chart1.ChartAreas(0).AxisY2.Maximum *= 2
                        Me.Chart1.ChartAreas(0).AxisY2.Minimum *= 2
                    Else
                        Me.Chart1.ChartAreas(0).AxisY2.Maximum = MAX_DATA_VALUE
                        Me.Chart1.ChartAreas(0).AxisY2.Minimum = MIN_DATA_VALUE
                    End If
                    Me.Chart1.ChartAreas(0).AxisY2.Interval = Me.Chart1.ChartAreas(0).AxisY2.Maximum / 10
                End If

            End If
        Next
        ratio = Me.Chart1.ChartAreas(0).AxisY2.Maximum / Me.Chart1.ChartAreas(0).AxisY.Maximum
        ' If the standard's maximum is below the live maximum, AxisY2 copies the primary range so
        ' that both curves share one scale.
        If (ratio < 1) Then 'ratio < 1を回避する
            Me.Chart1.ChartAreas(0).AxisY2.Maximum = Me.Chart1.ChartAreas(0).AxisY.Maximum
            Me.Chart1.ChartAreas(0).AxisY2.Minimum = Me.Chart1.ChartAreas(0).AxisY.Minimum
            Me.Chart1.ChartAreas(0).AxisY2.Interval = Me.Chart1.ChartAreas(0).AxisY2.Maximum / 10
            ratio = 1
        End If

        ' The standard samples are also 5 per second; with a 600-second measurement, sample 3005
        ' falls at 601 s and is skipped.
        For j = 0 To StdDataCnt - 1
            tm = j
            tm = tm / 5
            If (tm <= fMaxSokuteiTime) Then
                Me.Chart1.Series(1).Points.AddXY(tm, StdECDataRead(j))
            End If
        Next
    End Sub

End Class
