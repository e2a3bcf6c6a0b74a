' Drives a measurement form, built on FormSokutei, that plots UV, visible-or-NIR and
' electrical-conductivity readings against time. The load handler builds Chart1's series: 0 is UV,
' 1 is Vis/NIR, 2 is EC, 3 is a hidden placeholder and 4 is an optional standard curve. It also
' lines up Chart1's two chart areas with the side charts ChartY3Y4Axis and ChartY5Y6Axis, which
' carry the extra axis labels. SokuteiRestart sizes the sample arrays from fMaxSokuteiTime at five
' samples per second and resets the axes; SokuteiData then parses each received string, averages
' it, plots it and widens the Y ranges. Button5 and the two combo boxes overlay a stored standard
' file on the chosen channel, and the visibility check boxes persist their state through
' fSeriesVisible and s_SetteiWrite.
Option Strict On
Option Explicit On

Imports Microsoft.Win32
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Math

Public Class FormLECSokutei

    Inherits FormSokutei

    Private StdDataEC As Double
    '==========================================================================================
    '   定数定義
    '==========================================================================================

    Private Const MAX_UV_DATA_VALUE As Double = 3.52
    ''' <summary>
    ''' These pairs cap the auto-ranging in SokuteiData and Button5_Click. Each pair equals the
    ''' starting bounds from Set_AxisY_Param multiplied by a power of two. UV: 0.0275 × 128 = 3.52
    ''' and -0.005 × 128 = -0.64. Vis: 0.03 × 128 = 3.84 and -0.0025 × 128 = -0.32. EC: 4.6875 ×
    ''' 1024 = 4800 and -5.46875 × 1024 = -5600. So repeated doubling lands exactly on each cap and
    ''' then stops.
    ''' </summary>
    Private Const MIN_UV_DATA_VALUE As Double = -0.64
    Private Const MAX_VIS_DATA_VALUE As Double = 3.84
    Private Const MIN_VIS_DATA_VALUE As Double = -0.32
    Private Const MAX_EC_DATA_VALUE As Integer = 4800
    Private Const MIN_EC_DATA_VALUE As Integer = -5600


    '==========================================================================================
    '   "フォームロード"処理
    '==========================================================================================
    '------------------------------------------------------------------------------
    '   機能：フォームロード処理
    '   引数：sender As Object : 呼び出し元のオブジェクト
    '         e As EventArgs
    '   戻値：なし
    '------------------------------------------------------------------------------

    Protected Overrides Sub FormSokutei_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim i As Integer

        '   初期設定
        fOwner = CType(Me.Owner, FormMainHPLC)
        ' Display-setting changes are routed to SystemEvents_DisplaySettingChanged for as long as
        ' the handler stays attached.
        AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf SystemEvents_DisplaySettingChanged     ' add handler

        ' コントロールボックスを表示
        ControlBox = True
        'システム解像度に対するフォームサイズを設定
        initScreenOrientation = System.Windows.Forms.SystemInformation.ScreenOrientation()

        '   ボタン表示設定
        Button2.Visible = False
        Button3.Enabled = False                          ' 測定開始ボタン
        '   サンプル情報の表示
        UpdateParameterLabelsText()

        ' The measurement count restarts from zero each time the form loads.
        SokuteiCnt = 0                      ' 測定回数クリア

        ' 標準部材種類の設定ボタンの表示
        SetStandardName()
        ' 上書き項目設定
        '
        Call SetOverwriteItem()

        ' Chart1設定 UV, 可視, EC
        '
        Select Case pmode
            ' Only modes 7 and 8 switch the form into single-measurement layout; modes 9 and 10
            ' keep the default layout.
            Case 7, 8
                Call SetSingleSokuteiMode()
        End Select

        '   UV データのプロパティを設定
        Chart1.Series(0).Name = "UV"
        Chart1.Series(0).ChartType = SeriesChartType.FastLine

        '   可視・EC データのプロパティを設定
        If pmode = 7 Or pmode = 9 Then
            ' The second series exists only for pmode 7–10. Every later use of Series(1) in this
            ' class assumes one of these branches has run.
            Chart1.Series.Add("可視")
        ElseIf pmode = 8 Or pmode = 10 Then
            Chart1.Series.Add("NIR")
        End If
        Chart1.Series(1).ChartType = SeriesChartType.FastLine
        Chart1.Series(1).ChartArea = "ChartAreaY3"
        Chart1.Series.Add("電気伝導度")
        Chart1.Series(2).ChartType = SeriesChartType.FastLine
        ' This placeholder holds index 3, so that a standard curve added later always lands at
        ' index 4. DeleteStdDataSeries and SokuteiRestart remove the standard curve by that index.
        Chart1.Series.Add("[unused]")
        Chart1.Series(3).ChartType = SeriesChartType.FastLine
        Chart1.Series(3).ChartArea = "ChartAreaY3"
        Chart1.Series(3).YAxisType = AxisType.Secondary
        Chart1.Series(3).IsVisibleInLegend = False                  '凡例非表示に設定

        ' Chart1 X軸（時間）設定
        Chart1.ChartAreas(0).AxisX.Title = "Sec"    ' X 軸のラベル
        ' The X axis runs in seconds over the whole measurement with twenty label steps. For
        ' example, an fMaxSokuteiTime of 600 gives an interval of 30.
        Chart1.ChartAreas(0).AxisX.Minimum = 0.0
        Chart1.ChartAreas(0).AxisX.Maximum = fMaxSokuteiTime
        Chart1.ChartAreas(0).AxisX.Interval = fMaxSokuteiTime / 20.0     ' XAxis 数値表示間隔

        '  AxisX2にAxisXと同じ設定をコピー
        Chart1.ChartAreas(1).AxisX.Title = Chart1.ChartAreas(0).AxisX.Title
        ' The second area is overlaid on the first, so its time axis must match exactly; its title
        ' is made transparent so it is not drawn twice.
        Chart1.ChartAreas(1).AxisX.TitleForeColor = Color.Transparent 'タイトル非表示
        Chart1.ChartAreas(1).AxisX.Minimum = Chart1.ChartAreas(0).AxisX.Minimum
        Chart1.ChartAreas(1).AxisX.Maximum = Chart1.ChartAreas(0).AxisX.Maximum
        Chart1.ChartAreas(1).AxisX.Interval = Chart1.ChartAreas(0).AxisX.Interval
        'ラベルスタイルをコピー
        Chart1.ChartAreas(1).AxisX.LabelStyle = Chart1.ChartAreas(0).AxisX.LabelStyle

        'Y軸の目盛りの長さ等設定
        For i = 0 To 1
            With Chart1.ChartAreas(i)
                .AxisY.MajorTickMark.Size = 0.5F
                .AxisY2.MajorTickMark.Size = 0.5F

                'Y軸ラベルを自動調整
                .AxisY.IsLabelAutoFit = True 'テストコード
                .AxisY2.IsLabelAutoFit = True 'テストコード
                'グラフ描画エリア(InnerPosition)設定
                .InnerPlotPosition.Auto = False
                ' Both overlaid areas take their plot rectangle from ChartY3Y4Axis. This keeps the
                ' curves aligned with the axis labels that chart draws beside them.
                .InnerPlotPosition.Height = ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.Height
                .InnerPlotPosition.Width = ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.Width
                .InnerPlotPosition.X = ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.X
                .InnerPlotPosition.Y = ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.Y
            End With
        Next

        'Y2軸の設定(Y1軸と同じtモノの利用)
        With Chart1.ChartAreas(1)
            ' These values are copied from area 0 as it stands now. Set_AxisY_Param, called
            ' further down, then overwrites area 1's AxisY range with its own values.
            .AxisY.Minimum = Chart1.ChartAreas(0).AxisY.Minimum
            .AxisY.Maximum = Chart1.ChartAreas(0).AxisY.Maximum
            .AxisY.Interval = Chart1.ChartAreas(0).AxisY.Interval
            .AxisY.TitleFont = Chart1.ChartAreas(0).AxisY.TitleFont
            .AxisY2.Minimum = .AxisY.Minimum
            .AxisY2.Maximum = .AxisY.Maximum
            .AxisY2.Interval = .AxisY.Interval
            .AxisY2.TitleFont = New Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        End With


        '2ndグラフについても設定
        With ChartY5Y6Axis.ChartAreas(0)
            .InnerPlotPosition.Height = ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.Height
            .InnerPlotPosition.Y = ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.Y
            ' InnerPlotPosition values are percentages of each chart's own width, so they are
            ' converted through pixels. This gives ChartY5Y6Axis the same left offset and right
            ' margin in pixels as ChartY3Y4Axis. For example, take ChartY3Y4 at 400 px with X=10%
            ' and Width=80%: that is a 40 px left offset and a 40 px right gap. A 500 px ChartY5Y6
            ' then gets X=8% and Width=(500−40−40)/5=84%.
            .InnerPlotPosition.X = ChartY3Y4Axis.Width * ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.X / ChartY5Y6Axis.Width
            Dim _width As Single = ChartY3Y4Axis.Width - (ChartY3Y4Axis.Width * ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.Width + ChartY3Y4Axis.Width * ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.X) / 100
            Dim _innerPlotPositionX As Single = ChartY5Y6Axis.Width * .InnerPlotPosition.X / 100
            .InnerPlotPosition.Width = CType(((ChartY5Y6Axis.Width - _width - _innerPlotPositionX) / (ChartY5Y6Axis.Width / 100)), Single)
        End With

        ' Chart1凡例設定
        Chart1.Legends(0).Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Chart1.Legends(0).AutoFitMinFontSize = 6


        ' Chart2設定 グラフのタイプ色の設定（この追加と無いと凡例を設定したときにエラー）
        Chart2.Series.Add("1")
        'Chart2凡例の表示非設定
        Chart2.Legends(0).Enabled = False

        '   Y軸タイトルの表示
        If pmode = 7 Or pmode = 9 Then        ' "可視タイプ" の場合
            Chart2.ChartAreas(0).AxisY.Title = "UV / 可視 OD値"
        ElseIf pmode = 8 Or pmode = 10 Then
            Chart2.ChartAreas(0).AxisY.Title = "UV / NIR OD値"
        End If
        Chart2.ChartAreas(0).AxisY.TitleFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        Chart2.ChartAreas(0).AxisY2.Title = "電気伝導度 mV"
        ' This needs Chart2 to have two series, which is what the Series.Add above provides.
        ' Series 1 is plotted against the EC axis on the right.
        Chart2.Series(1).YAxisType = AxisType.Secondary

        Chart2.ChartAreas(0).AxisY2.TitleFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Chart2.ChartAreas(0).AxisY2.TextOrientation = DataVisualization.Charting.TextOrientation.Rotated270                ' タイトルを左回転にする
        'Y軸元設定
        Call Set_AxisY_Param()
        Call Set_AxisY_ParamForStandard()


        ' 2014.11.19 グラフ線幅変更
        Chart1.Series(0).BorderWidth = 2
        ' These colours match the ones the visibility check-box handlers restore, so that
        ' switching a channel back on returns it to its original colour.
        Chart1.Series(1).BorderWidth = 2
        Chart1.Series(2).BorderWidth = 2
        Chart1.Series(0).Color = Color.Blue
        Chart1.Series(1).Color = Color.Red
        Chart1.Series(2).Color = Color.Green

        ' 初期グラフの書き込み
        Chart1.Series(0).Points.AddXY(0.0, 0.0)
        Chart1.Series(1).Points.AddXY(0.0, 0.0)
        Chart1.Series(2).Points.AddXY(0.0, 0.0)

        Call UpdDateLabel()

        ' This restores the saved visibility of each channel and applies it by calling the click
        ' handlers directly. Each call also writes the settings back through s_SetteiWrite.
        CheckBox_VisibleUV.Checked = fSeriesVisible("UV")
        CheckBox_VisibleVis.Checked = fSeriesVisible("VisIR")
        CheckBox_VisibleEC.Checked = fSeriesVisible("EC")
        CheckBox_VisibleUV_Click()
        CheckBox_VisibleVis_Click()
        CheckBox_VisibleEC_Click()

        ' チャートのラベル表示設定
        ' XAxisの数値表示を設定する
        Chart1.ChartAreas(0).AxisX.IsLabelAutoFit = True
        Chart1.ChartAreas(1).AxisX.IsLabelAutoFit = True
        ' 最初非表示設定は解除
        ChartY3Y4Axis.ChartAreas(0).AxisX.IsLabelAutoFit = True
        ChartY5Y6Axis.ChartAreas(0).AxisX.IsLabelAutoFit = True

        ' フォームのサイズ取得成功した場合画面補正処理を実行
        If (FormSizeGet(Me)) Then
            ' フォームのコントロールを補正処理（大きさと位置）
            Call FormControlReSize(Me)

            ' PictureBox1の位置を“補正”
            PictureBox1.Top = Chart2.Top - 1
            ' The picture box is kept one pixel larger than Chart2 on every side, so that it
            ' frames the chart.
            PictureBox1.Left = Chart2.Left - 1
            PictureBox1.Width = Chart2.Width + 2
            PictureBox1.Height = Chart2.Height + 2
        End If

        '凡例左右して移動
        CheckBox_VisibleUV.Left = CInt(Chart1.Left + (Chart1.Width * Chart1.ChartAreas(0).InnerPlotPosition.X / 100) - CheckBox_VisibleUV.Width - 0.5)
        ' The UV and Vis check boxes sit with their right edges on the left edge of their plot
        ' area. The EC check box sits with its left edge on Chart1's plot right edge. The ±0.5
        ' offsets are applied before CInt rounds to whole pixels.
        CheckBox_VisibleVis.Left = CInt(ChartY3Y4Axis.Left + (ChartY3Y4Axis.Width * ChartY3Y4Axis.ChartAreas(0).InnerPlotPosition.X / 100) - CheckBox_VisibleVis.Width - 0.5)
        CheckBox_VisibleEC.Left = CInt(Chart1.Left + (Chart1.Width * Chart1.ChartAreas(0).InnerPlotPosition.X / 100) + (Chart1.Width * Chart1.ChartAreas(0).InnerPlotPosition.Width / 100) + 0.5)

        '標準部材設定フォームに親を設定()
        formSample.Owner = Me

        ' This runs last because it reads Series(1).Name and Chart2's AxisY title font, both of
        ' which are set above.
        DrawChartAxisYTitle()

    End Sub

    ''' <summary>
    ''' グラフのY軸パラメータ設定
    ''' </summary>
    Protected Overrides Sub Set_AxisY_Param()

        ' Chart1 Y左軸（Sampleデータ_UV）の設定
        Chart1.ChartAreas(0).AxisY.Minimum = -0.005
        ' This is the UV axis's starting range. With 13 labels it gets an interval of 0.0325/13 =
        ' 0.0025.
        Chart1.ChartAreas(0).AxisY.Maximum = 0.0275
        Call UpdateAxisYInterval(Chart1.ChartAreas(0).AxisY)
        Chart1.ChartAreas(0).AxisY.TitleFont = New Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        ' Chart1 Y左軸（データ伝導度）の設定
        ' Y2軸の設定（Y2軸が以降の設定は必要か、不明…20170301）
        Chart1.Series(2).YAxisType = AxisType.Secondary
        ' The EC series is on the secondary axis of area 0. Its range of -5.46875 to 4.6875 gets
        ' an interval of 10.15625/13 = 0.78125.
        Chart1.ChartAreas(0).AxisY2.Minimum = -5.46875
        Chart1.ChartAreas(0).AxisY2.Maximum = 4.6875
        Call UpdateAxisYInterval(Chart1.ChartAreas(0).AxisY2)
        Chart1.ChartAreas(0).AxisY2.TitleFont = New Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' Y左軸（データ伝導度）タイトル以下の関係設定
        ' なぜY2は常に横組みなんだろう☆彡
        Chart1.ChartAreas(0).AxisY2.TextOrientation = DataVisualization.Charting.TextOrientation.Rotated270                ' タイトルを左回転にする


        ' Chart1 Y右軸（Sampleデータ_VIS）の設定
        Chart1.ChartAreas(1).AxisY.Minimum = -0.0025
        Chart1.ChartAreas(1).AxisY.Maximum = 0.03
        Call UpdateAxisYInterval(Chart1.ChartAreas(1).AxisY)
        Chart1.ChartAreas(1).AxisY.TitleFont = New Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' Y左軸（UVのタイトル色を設定
        Chart1.ChartAreas(0).AxisY.TitleForeColor = Color.Blue
        ' Y左軸（伝導度のタイトル色を設定
        Chart1.ChartAreas(0).AxisY2.TitleForeColor = Color.Green
        'Y右軸（VISのタイトル色を設定
        Chart1.ChartAreas(1).AxisY.TitleForeColor = Color.Red

        ' Y軸（左データ、右データ）のラベル色を設定
        Chart1.ChartAreas(0).AxisY.LabelStyle.ForeColor = Color.Blue
        Chart1.ChartAreas(0).AxisY2.LabelStyle.ForeColor = Color.Green
        ' Area 1's own Y labels are hidden because ChartY3Y4Axis draws the Vis/NIR labels in red
        ' beside the plot, using the same range.
        Chart1.ChartAreas(1).AxisY.LabelStyle.ForeColor = Color.Transparent

        ' 2ndChart ChartAreaでメインのY値を真似する.
        ChartY3Y4Axis.ChartAreas(0).AxisY.LabelStyle.ForeColor = Color.Red
        ChartY3Y4Axis.ChartAreas(0).AxisY.Minimum = Chart1.ChartAreas(1).AxisY.Minimum
        ChartY3Y4Axis.ChartAreas(0).AxisY.Maximum = Chart1.ChartAreas(1).AxisY.Maximum
        ChartY3Y4Axis.ChartAreas(0).AxisY.LabelStyle.Enabled = True
        ' The side chart's interval comes out the same as area 1's, because both use the same
        ' range and the same divisor.
        Call UpdateAxisYInterval(ChartY3Y4Axis.ChartAreas(0).AxisY)

    End Sub

    ''' <summary>
    ''' 標準部材測定グラフのY軸パラメータ設定
    ''' </summary>
    Protected Overrides Sub Set_AxisY_ParamForStandard()

        ' 2ndグラフY左軸（Sampleデータ_UV）の標準Title色を設定
        Chart2.ChartAreas(0).AxisY.TitleForeColor = Color.White
        'Y右軸（伝導度のタイトル色を設定
        Chart2.ChartAreas(0).AxisY2.TitleForeColor = Chart1.Series(2).Color

        'Y軸（左データ、右データ）共通善の描画設定
        With ChartY5Y6Axis.ChartAreas(0)
            ' The standard chart's axes stay hidden until Button5_Click loads a standard curve and
            ' turns on the axis for the chosen channel.
            .AxisY.LabelStyle.Enabled = False
            .AxisY2.LabelStyle.Enabled = False
            .AxisY.MajorTickMark.Enabled = False
            .AxisY.LineWidth = 0                'Y共通軸を非表示にする 
            .AxisY2.MajorTickMark.Enabled = False
            .AxisY2.LineWidth = 0               'Y2共通軸を非表示にする
        End With

    End Sub

    ''' <summary>
    ''' 測定データ表示処理
    ''' </summary>
    ''' <param name="rDdata">データ取得した文字列</param>
    Public Overrides Sub SokuteiData(ByVal rDdata As String)

        'データ取得カウンタ初期化 Dataをローカルに定義
        Dim i As Integer
        ' ave_cnt is the number of recent samples averaged for the current point.
        Dim ave_cnt As Integer

        Dim t As Single

        Dim fUVSum As Double = 0.0
        Dim fVisSum As Double = 0.0
        Dim fECSum As Double = 0.0

        ' Samples beyond DataCntMax are not stored. DataCnt keeps counting, but only the first
        ' overflow sample (DataCntMax + 1) writes the log line, so the message appears once per
        ' run.
        If DataCnt > DataCntMax Then

            If DataCnt = (DataCntMax + 1) Then

                If (SokuteiState = 4) Then   ' ひとやれモードの場合
                    s_LogKado("最大受信データ数 [" & DataCntMax & "]受信　グラフ表示終了", 2)
                ElseIf (SokuteiState = 5) Then   ' 測定モードの場合
                    s_LogKado("最大受信データ数 [" & DataCntMax & "]受信　測定終了", 2)
                End If
                DataCnt += 1

            Else
                DataCnt += 1
            End If
        Else

            ' The record is read as three fixed 9-character fields: characters 1–9 for EC, 10–18
            ' for UV and 19–27 for Vis. Val reads the leading numeric part of each field and gives
            ' 0 when there is none.
            ECDataRead(DataCnt) = Val(Mid(rDdata, 1, 9))
            UVDataRead(DataCnt) = Val(Mid(rDdata, 10, 9))
            VisDataRead(DataCnt) = Val(Mid(rDdata, 19, 9))

            ' 平均処理(ave_cntは1以上. fAveCntは0もあり得る)
            If DataCnt + 1 < fAveCnt Then
                ' Near the start there are fewer past samples than the averaging width, so only
                ' the available ones are used. For example, with fAveCnt=5 and DataCnt=2,
                ' ave_cnt=3 and indices 2, 1 and 0 are averaged.
                ave_cnt = DataCnt + 1
            ElseIf fAveCnt < 1 Then
                ' An averaging setting below 1 means the raw sample is used on its own.
                ave_cnt = 1
            Else
                ave_cnt = fAveCnt
            End If
            For i = 0 To (ave_cnt - 1)
                ' This is a trailing moving average. For example, at DataCnt=10 with ave_cnt=5,
                ' indices 10 down to 6 are summed and the sums are then divided by 5.
                fECSum += ECDataRead(DataCnt - i)
                fUVSum += UVDataRead(DataCnt - i)
                fVisSum += VisDataRead(DataCnt - i)
            Next

            ECData(DataCnt) = fECSum / ave_cnt
            UVData(DataCnt) = fUVSum / ave_cnt
            VisData(DataCnt) = fVisSum / ave_cnt

            ' Samples arrive at five per second, so the time in seconds is the index divided by 5.
            ' For example, sample 37 is plotted at 7.4 s.
            t = CSng(DataCnt / 5)

            If DataCnt = 0 Then
                ' UV
                Chart1.Series(0).Points.Clear()
                ' Vis
                Chart1.Series(1).Points.Clear()
                ' EC
                Chart1.Series(2).Points.Clear()
            End If
            ' 2017.05.29 縮小設定のクリア
            'chart 折れ線グラフ
            If CheckAddPointTiming() Then
                ' UV
                Chart1.Series(0).Points.AddXY(t, UVData(DataCnt))
                ' Vis
                Chart1.Series(1).Points.AddXY(t, VisData(DataCnt))
                ' EC
                Chart1.Series(2).Points.AddXY(t, ECData(DataCnt))

            End If

            'データがグラフのレンジからはみ出ている場合、レンジを広めに取り直す
            If (Chart1.ChartAreas(0).AxisY.Maximum < UVData(DataCnt) _
                OrElse Chart1.ChartAreas(0).AxisY.Minimum > UVData(DataCnt)) Then
                ' The range grows by at most one doubling per sample, so a value far outside it
                ' takes several samples to come into view. Growth stops once Maximum reaches 3.52,
                ' which is seven doublings from 0.0275.
                If Chart1.ChartAreas(0).AxisY.Maximum < MAX_UV_DATA_VALUE Then
                    Chart1.ChartAreas(0).AxisY.Maximum *= 2.0
                    Chart1.ChartAreas(0).AxisY.Minimum *= 2.0
                    Chart1.ChartAreas(0).AxisY.Interval *= 2.0
                End If
            End If
            If (Chart1.ChartAreas(1).AxisY.Maximum < VisData(DataCnt) _
                OrElse Chart1.ChartAreas(1).AxisY.Minimum > VisData(DataCnt)) Then
                ' The Vis range and the ChartY3Y4Axis label chart are doubled together, so the
                ' labels stay in step with the curve.
                If Chart1.ChartAreas(1).AxisY.Maximum < MAX_VIS_DATA_VALUE Then
                    Chart1.ChartAreas(1).AxisY.Maximum *= 2.0
                    Chart1.ChartAreas(1).AxisY.Minimum *= 2.0
                    Chart1.ChartAreas(1).AxisY.Interval *= 2.0
                    ChartY3Y4Axis.ChartAreas(0).AxisY.Maximum *= 2.0
                    ChartY3Y4Axis.ChartAreas(0).AxisY.Minimum *= 2.0
                    ChartY3Y4Axis.ChartAreas(0).AxisY.Interval *= 2.0
                End If
            End If
            If (Chart1.ChartAreas(0).AxisY2.Maximum < ECData(DataCnt) _
                OrElse Chart1.ChartAreas(0).AxisY2.Minimum > ECData(DataCnt)) Then
                If Chart1.ChartAreas(0).AxisY2.Maximum < MAX_EC_DATA_VALUE Then
                    ' Doubling from 4.6875 reaches exactly 4800 after ten steps. The clamp to the
                    ' fixed EC limits therefore runs only if Maximum has left that doubling chain.
                    If (Chart1.ChartAreas(0).AxisY2.Maximum * 2.0) <= MAX_EC_DATA_VALUE Then
                        Chart1.ChartAreas(0).AxisY2.Maximum *= 2.0
                        Chart1.ChartAreas(0).AxisY2.Minimum *= 2.0
                        Call UpdateAxisYInterval(Chart1.ChartAreas(0).AxisY2)
                    Else
                        Chart1.ChartAreas(0).AxisY2.Maximum = MAX_EC_DATA_VALUE
                        Chart1.ChartAreas(0).AxisY2.Minimum = MIN_EC_DATA_VALUE
                        Call UpdateAxisYInterval(Chart1.ChartAreas(0).AxisY2)
                    End If
                End If
            End If
            ' DataCnt is advanced only after a stored sample, so it always gives the index for the
            ' next record.
            DataCnt += 1
        End If

    End Sub

    ''' <summary>
    ''' サンプル測定を一時停止(Pause)し再開（Restart)する時の処理
    ''' </summary>
    ''' <param name="flg">flg = 1: ひとやれ再開 / flg = 2: 測定再開</param>
    Public Overrides Sub SokuteiRestart(ByVal flg As Integer)

        ' "計算中"ラベル”を非表示に
        If (SokuteiState <> 4) Then     ' "ひとやれ再開処理 以外"
            ' Label4 and Button4 stay as they are only when SokuteiState is 4.
            Label4.Visible = False
            Button4.Visible = False
        End If

        'テキスト表示
        If (flg = 1) Then          ' "ひとやれ再開処理"
            Me.Text = "e-HPLC グラフ表示中"
        ElseIf (flg = 2) Then
            Me.Text = "e-HPLC 測定中"
        Else
            Me.Text = "e-HPLC"
        End If

        Button1.Text = "停止"
        Button3.Enabled = False
        ' Every channel, including the placeholder and the ChartY3Y4Axis series, goes back to a
        ' single (0,0) point so that the charts draw before data arrives.
        Chart1.Series(0).Points.Clear()
        Chart1.Series(1).Points.Clear()
        Chart1.Series(2).Points.Clear()
        Chart1.Series(3).Points.Clear()
        ChartY3Y4Axis.Series(0).Points.Clear()
        ' 2018.08.08 動作を2個目のグラフに対して追加
        ' 初期グラフの書き込み
        Chart1.Series(0).Points.AddXY(0.0, 0.0)
        Chart1.Series(1).Points.AddXY(0.0, 0.0)
        Chart1.Series(2).Points.AddXY(0.0, 0.0)
        Chart1.Series(3).Points.AddXY(0.0, 0.0)
        ChartY3Y4Axis.Series(0).Points.AddXY(0.0, 0.0)

        ' Std 削除処理
        If (Me.Chart1.Series.Count > 4) Then
            ' A loaded standard curve at index 4 is dropped on every restart, so it has to be
            ' loaded again with Button5 afterwards.
            Chart1.Series(4).Points.Clear()
            Chart1.Series(4).Points.AddXY(0.0, 0.0)
            Chart1.Series.RemoveAt(4)
        End If

        ' データ初期化------------------------------------------------------------------------

        DataCnt = 0
        ' The maximum sample index is five per second times the maximum time. For example, 600 s
        ' gives 3000, and each ReDim below then holds indices 0 to 3000.
        DataCntMax = CInt(fMaxSokuteiTime * 5.0)

        s_LogKado("最大受信データ数 [" & DataCntMax & "]", 3)

        ' 2017.06.02 測定データ配列の再設定
        ReDim DarkData(DataCntMax)
        ReDim UVData(DataCntMax)
        ReDim VisData(DataCntMax)
        ReDim ECData(DataCntMax)
        ReDim DarkDataRead(DataCntMax)
        ReDim UVDataRead(DataCntMax)
        ReDim VisDataRead(DataCntMax)
        ReDim ECDataRead(DataCntMax)

        ' This resets the Y ranges that SokuteiData widened during the previous run.
        Set_AxisY_Param()

        '
        ' 2F 標準部材測定グラフデータ初期化（初期データだけ描画)
        '
        Chart2.Series(0).Points.Clear()                             ' UV+Vis
        Chart2.Series(1).Points.Clear()                             ' EC

        ' 初期グラフの書き込み
        Chart2.Series(0).Points.AddXY(0.0, 0.0)
        Chart2.Series(1).Points.AddXY(0.0, 0.0)

        Set_AxisY_ParamForStandard()
        ' The standard chart's labels stay hidden until a standard curve is loaded.
        Chart2.ChartAreas(0).AxisY.LabelStyle.Enabled = False
        Chart2.ChartAreas(0).AxisY2.LabelStyle.Enabled = False

    End Sub

    '==========================================================================================
    '   "標準データ測定" 処理 (test_sokutei_lec.bas)
    '==========================================================================================

    ''' <summary>
    ''' "標準データ" ボタン処理
    ''' </summary>
    ''' <param name="sender">"標準データ" ボタン起動オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Protected Overrides Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim FName As String            '' str(201)
        Dim j As Double
        Dim fMaxDataValue As Double, fMinDataValue As Double
        Dim fpStdDataRead() As Double

        ' 標準データ測定ボタン押し下げで一覧を表示（100327)
        If (Not ComboBox1.Visible) Then

            ' The first click only reveals the standard-file and channel lists. Later clicks,
            ' including those raised by a selection change, load and draw the chosen file.
            ComboBox1.Visible = True
            ComboBox_OverwriteItem.Visible = True

        Else

            ' 標準グラフデータ削除
            Call DeleteStdDataSeries()

            ' 標準データ区分でない場合
            If StdKubunList(ComboBox1.SelectedIndex) <> 1 Then

                '            標準データ未登録エラーメッセージ()
                Dim errMSG As New FormErrMessage
                errMSG.Label1.Text = ("予備の場合は" & vbCrLf _
                                       & vbCrLf & "データファイルはありません" & vbCrLf & vbCrLf & "確認して下さい")
                errMSG.Text = "予備"
                errMSG.ShowDialog()

            Else

                '	標準データがある場合

                ReDim StdECDataRead(DataCntMax)
                ReDim StdUVDataRead(DataCntMax)
                ReDim StdVisDataRead(DataCntMax)

                FName = My.Application.Info.DirectoryPath & "\Data\" & StdFileList(ComboBox1.SelectedIndex)        ' データファイル名の設定

                'データファイルデータ取得
                Call s_DataRead(FName, StdDataCnt)

                ' A count of zero after the read is treated as having no standard file.
                If StdDataCnt = 0 Then

                    ' 標準データ未登録エラーメッセージ()
                    Dim errMSG As New FormErrMessage
                    errMSG.Label1.Text = ("標準サンプル測定ファイルが" & vbCrLf _
                                            & vbCrLf & "ありませんでした" & vbCrLf & vbCrLf & "確認して下さい")
                    errMSG.Text = "データファイルなし"
                    errMSG.ShowDialog()

                Else

                    ' Any earlier standard curve was removed above, so this new series takes index
                    ' 4.
                    Chart1.Series.Add("std series")
                    Chart1.Series(4).ChartType = SeriesChartType.FastLine
                    Chart1.Series(4).BorderWidth = 1
                    Chart1.Series(4).Color = Color.FromArgb(150, 54, 52)
                    Chart1.Series(4).Points.AddXY(0.0, 0.0)

                    Call Set_AxisY_ParamForStandard()
                    ChartY5Y6Axis.ChartAreas(0).AxisY.LabelStyle.Enabled = False
                    ChartY5Y6Axis.ChartAreas(0).AxisY2.LabelStyle.Enabled = False

                    ' 凡例上書き設定
                    Chart1.Series(4).Name = "標準データ"

                    Dim aAxisY5Y6 As New Axis
                    Dim aAxis As New Axis

                    ' The channel index follows the item order set in SetOverwriteItem: 0 is UV, 1
                    ' is Vis/NIR and 2 is EC. For UV, the series stays on its default area and
                    ' primary axis.
                    If ComboBox_OverwriteItem.SelectedIndex = (0) Then
                        aAxis = Chart1.ChartAreas(0).AxisY        ' Y3側データAxis
                        aAxisY5Y6 = ChartY5Y6Axis.ChartAreas(0).AxisY
                        aAxisY5Y6.Minimum = -0.005          'Y5のみmainの座標を設定
                        aAxisY5Y6.Maximum = 0.0275
                        fMaxDataValue = MAX_UV_DATA_VALUE
                        fMinDataValue = MIN_UV_DATA_VALUE
                        ' Clone gives the loop its own copy of the chosen standard array.
                        fpStdDataRead = CType(StdUVDataRead.Clone, Double())
                    ElseIf ComboBox_OverwriteItem.SelectedIndex = (1) Then
                        Chart1.Series(4).ChartArea = "ChartAreaY3"
                        aAxis = Chart1.ChartAreas(1).AxisY      ' Y3側アクティブAxis
                        aAxisY5Y6 = ChartY5Y6Axis.ChartAreas(0).AxisY
                        aAxisY5Y6.Minimum = -0.0025          'Y5のみmainの座標を設定
                        aAxisY5Y6.Maximum = 0.03
                        fMaxDataValue = MAX_VIS_DATA_VALUE
                        fMinDataValue = MIN_VIS_DATA_VALUE
                        fpStdDataRead = CType(StdVisDataRead.Clone, Double())
                    Else
                        ' For EC, the ChartY5Y6Axis secondary axis keeps its existing range; only
                        ' its interval is recomputed below.
                        Chart1.Series(4).YAxisType = AxisType.Secondary
                        aAxis = Chart1.ChartAreas(0).AxisY2      ' Y3側EC用Axis
                        aAxisY5Y6 = ChartY5Y6Axis.ChartAreas(0).AxisY2
                        fMaxDataValue = MAX_EC_DATA_VALUE
                        fMinDataValue = MIN_EC_DATA_VALUE
                        fpStdDataRead = CType(StdECDataRead.Clone, Double())
                    End If


                    ' 標準データ表示用Y軸の目盛間隔を更新
                    Call UpdateAxisYInterval(aAxisY5Y6)

                    aAxisY5Y6.MajorTickMark.Enabled = True                  ' 目盛表示 
                    aAxisY5Y6.LineWidth = 1                                 ' ラインの幅を1にする (240201)
                    aAxisY5Y6.LabelStyle.Enabled = True                     ' 値 表示

                    Dim i As Integer

                    ' Each standard point can double the axis range at most once. Above the top,
                    ' doubling stops once Maximum reaches the channel cap; below the bottom, it
                    ' stops once Minimum reaches the channel floor.
                    For i = 0 To (StdDataCnt - 1)
                        ' チャートのY軸の範囲を超えていたら拡大する
                        If aAxis.Maximum < fpStdDataRead(i) Then
                            If aAxis.Maximum < fMaxDataValue Then
                                aAxis.Maximum *= 2.0
                                aAxis.Minimum *= 2.0
                                Call UpdateAxisYInterval(aAxis)
                            End If
                        ElseIf aAxis.Minimum > fpStdDataRead(i) Then
                            If aAxis.Minimum > fMinDataValue Then
                                aAxis.Maximum *= 2.0
                                aAxis.Minimum *= 2.0
                                Call UpdateAxisYInterval(aAxis)
                            End If
                        End If

                        ' グラフXlabel安定化させる為に↑↓ 20170304
                        j = CDbl(i)
                        ' Standard points use the same five-samples-per-second time scale as live
                        ' data. For example, index 12 is plotted at 2.4 s, and points later than
                        ' fMaxSokuteiTime are skipped.
                        j = j / 5.0

                        ' 全てのX軸データが1つのデータ間隔内に収まっているか確認
                        ' (この点は重要)
                        If j <= fMaxSokuteiTime Then
                            ' データの書き込み
                            Chart1.Series(4).Points.AddXY(j, fpStdDataRead(i))
                        End If
                    Next
                    ' ChartY3Y4Axis draws the Vis/NIR area's labels, so it follows that axis.
                    If ComboBox_OverwriteItem.SelectedIndex = (1) Then
                        ChartY3Y4Axis.ChartAreas(0).AxisY.Minimum = aAxis.Minimum
                        ChartY3Y4Axis.ChartAreas(0).AxisY.Maximum = aAxis.Maximum
                        ChartY3Y4Axis.ChartAreas(0).AxisY.Interval = aAxis.Interval
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Comボックスからに選択された測定項目の設定
    ''' </summary>
    Private Sub SetOverwriteItem()
        ' The item order here (UV, Vis/NIR, EC) is the index order that Button5_Click relies on.
        ' Setting SelectedIndex raises the shared selection handler.
        ComboBox_OverwriteItem.Items.Clear()
        ' UVを追加
        ComboBox_OverwriteItem.Items.Add("UV")        'Add Item

        If pmode = 9 OrElse pmode = 7 Then      ' VISを追加
            ComboBox_OverwriteItem.Items.Add("可視")       'Add Item
        ElseIf pmode = 10 OrElse pmode = 8 Then    ' IRを追加
            ComboBox_OverwriteItem.Items.Add("NIR")       'Add Item
        End If

        ComboBox_OverwriteItem.Items.Add("電気伝導度")       'Add Item
        ComboBox_OverwriteItem.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Y軸に表示するラベル数を調整してY軸の最小間隔を更新
    ''' </summary>
    ''' <param name="axisY">Y軸オブジェクト</param>
    Private Sub UpdateAxisYInterval(ByRef axisY As Axis)
        Dim _numDisplayLabel As Integer = 13
        ' The range is split into 13 steps, and the step is truncated to seven decimal places. For
        ' example, a range of 0.0325 gives 0.0025. A range of zero gives an interval of zero.
        axisY.Interval = Math.Floor((axisY.Maximum - axisY.Minimum) / _numDisplayLabel * 10000000) / 10000000.0
        axisY.LabelStyle.Format = "G4"
    End Sub

    ''' <summary>
    ''' 標準データカーブがChart1に存在する場合は削除する
    ''' </summary>
    Private Sub DeleteStdDataSeries()

        If (Chart1.Series.Count > 4) Then
            ' The standard curve is always at index 4, so any series beyond the fixed four is
            ' treated as the standard curve.
            Chart1.Series.RemoveAt(4)
        End If

    End Sub

    Private Sub OverwriteItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox_OverwriteItem.SelectedIndexChanged

        ' While the lists are visible, changing either selection re-runs Button5's load branch, so
        ' the overlay follows the current file and channel.
        If (ComboBox1.Visible) Then
            Button5.PerformClick()
        End If

    End Sub
    ''' <summary>
    ''' Channel１　UV表示のON/OFFをクリックしたときの処理
    ''' </summary>
    Private Sub CheckBox_VisibleUV_Click() Handles CheckBox_VisibleUV.Click
        With Chart1.Series(0)
            If (CheckBox_VisibleUV.Checked) Then
                .Color = Color.Blue
                .IsVisibleInLegend = True
            Else
                ' Hiding works by making the line transparent and dropping it from the legend. The
                ' points remain in the series, and later samples are still added.
                .Color = Color.Transparent
                .IsVisibleInLegend = False
            End If
        End With
        ' The choice is saved at once, so the load handler can restore it the next time the form
        ' opens.
        fSeriesVisible("UV") = CheckBox_VisibleUV.Checked
        Call s_SetteiWrite()
    End Sub

    ''' <summary>
    ''' Channel２　VIS, NIR表示のON/OFFをクリックしたときの処理
    ''' </summary>
    Private Sub CheckBox_VisibleVis_Click() Handles CheckBox_VisibleVis.Click
        With Chart1.Series(1)
            If (CheckBox_VisibleVis.Checked) Then
                .Color = Color.Red
                .IsVisibleInLegend = True
            Else
                ' This uses the same transparent-colour hiding as the UV channel; Red is restored
                ' when the box is checked again.
                .Color = Color.Transparent
                .IsVisibleInLegend = False
            End If
        End With
        fSeriesVisible("VisIR") = CheckBox_VisibleVis.Checked
        Call s_SetteiWrite()
    End Sub

    ''' <summary>
    ''' Channel３　EC表示のON/OFFをクリックしたときの処理
    ''' </summary>
    Private Sub CheckBox_VisibleEC_Click() Handles CheckBox_VisibleEC.Click
        With Chart1.Series(2)
            If (CheckBox_VisibleEC.Checked) Then
                ' Green here must match the EC colour set at load, because Chart2's EC title
                ' colour is read from this series.
                .Color = Color.Green
                .IsVisibleInLegend = True
            Else
                .Color = Color.Transparent
                .IsVisibleInLegend = False
            End If
        End With
        fSeriesVisible("EC") = CheckBox_VisibleEC.Checked
        Call s_SetteiWrite()
    End Sub

    ''' <summary>
    ''' グラフY軸タイトル（UV | VIS | NIR / EC）描画処理
    ''' </summary>
    Private Sub DrawChartAxisYTitle()

        'Pictureboxに描画する
        Dim bmp As New Bitmap(PictureBox_YLabel.Width, PictureBox_YLabel.Height)
        ' The title is drawn onto a bitmap the size of PictureBox_YLabel and then shown in that
        ' box.
        Dim g As Graphics = Graphics.FromImage(bmp)

        'テキストのアンチエイリアスの設定をする
        g.TextRenderingHint = _
            System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit

        '回転の中心を指定する
        g.TranslateTransform(0, 120)
        '270度回転する
        g.RotateTransform(270)

        ' Get Font information
        Dim font As Drawing.Font = CType(Chart2.ChartAreas(0).AxisY.TitleFont.Clone(), Drawing.Font)

        Dim sAxisYTitle_UV As String = Chart1.Series(0).Name
        Dim sAxisYTitle_VisIR As String = " " & Chart1.Series(1).Name
        Dim sAxisYTitle_OD As String = " OD値"

        ' Set draw area
        Dim layoutRect As New RectangleF(0, 0, 500, 500)
        ' Set character range
        Dim ranges As CharacterRange() = {New CharacterRange(0, sAxisYTitle_UV.Length), _
                                          New CharacterRange(sAxisYTitle_UV.Length, sAxisYTitle_VisIR.Length), _
                                          New CharacterRange(sAxisYTitle_UV.Length + sAxisYTitle_VisIR.Length, sAxisYTitle_OD.Length)}
        'CharacterRange() - 文字の長さと文字の範囲開始(見出しレート/文字行)

        Dim format As New StringFormat()
        format.SetMeasurableCharacterRanges(ranges)
        ' Set Character range to layoutRect
        Dim regions As Region() = g.MeasureCharacterRanges(sAxisYTitle_UV & sAxisYTitle_VisIR & sAxisYTitle_OD, font, layoutRect, format)

        g.DrawString(sAxisYTitle_UV, font, Brushes.Blue, 0, 0)
        g.DrawString(sAxisYTitle_VisIR, font, Brushes.Red, regions(0).GetBounds(g).Width, 0)
        ' The third part starts after the combined widths of the first two measured ranges.
        g.DrawString(sAxisYTitle_OD, font, Brushes.Black, regions(0).GetBounds(g).Width + regions(1).GetBounds(g).Width, 0)

        'リソースを解放
        font.Dispose()
        g.Dispose()
        format.Dispose()

        ' The bitmap is not disposed here because the picture box keeps displaying it.
        PictureBox_YLabel.Image = bmp

    End Sub

End Class
