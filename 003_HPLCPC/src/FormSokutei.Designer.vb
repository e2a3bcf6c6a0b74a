<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSokutei
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button_Print = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TextBox_UVDA = New System.Windows.Forms.TextBox()
        Me.TextBox_VisDA = New System.Windows.Forms.TextBox()
        Me.LabelDate = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label_UVDA = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.formSample = New HPLC_PC.FormSampleName()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(34, 15)
        Me.PictureBox1.Size = New System.Drawing.Size(1202, 556)
        Me.PictureBox1.Name = "PictureBox1"
        '
        'Chart2
        '
        ChartArea3.Name = "ChartArea1"
        Me.Chart2.ChartAreas.Add(ChartArea3)
        Legend2.Name = "Legend1"
        Me.Chart2.Legends.Add(Legend2)
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.Chart2.Series.Add(Series2)
        Me.Chart2.Location = New System.Drawing.Point(35, 16)
        Me.Chart2.Name = "Chart2"
        Me.Chart2.Size = New System.Drawing.Size(1200, 554)
        '
        'Chart1
        '
        ChartArea1.Name = "ChartArea1"
        ChartArea1.Position.Auto = False
        ChartArea1.Position.Height = 85.0!
        ChartArea1.Position.Width = 100.0!
        ChartArea1.Position.Y = 3.0!
        Me.Chart1.ChartAreas.Add(ChartArea1)
        ChartArea2.Name = "ChartAreaY3"
        ChartArea2.Position.Auto = False
        ChartArea2.Position.Height = 85.0!
        ChartArea2.Position.Width = 100.0!
        ChartArea2.Position.Y = 3.0!
        Me.Chart1.ChartAreas.Add(ChartArea2)
        ChartArea2.AxisX.MajorGrid.Enabled = False
        ChartArea2.AxisY.MajorGrid.Enabled = False
        ChartArea2.AxisY2.LabelStyle.Enabled = False
        ChartArea2.BackColor = System.Drawing.Color.Transparent
        Legend1.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Location = New System.Drawing.Point(128, 16)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(1067, 554)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1130, 650)
        Me.Button1.Size = New System.Drawing.Size(110, 36)
        Me.Button1.Text = "停止"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Name = "Button1"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(900, 650)
        Me.Button2.Size = New System.Drawing.Size(90, 36)
        Me.Button2.Text = "再開"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        Me.Button2.Name = "Button2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1000, 650)
        Me.Button3.Size = New System.Drawing.Size(110, 36)
        Me.Button3.Text = "印刷"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Name = "Button3"
        '
        'Button_Print
        '
        Me.Button_Print.Location = New System.Drawing.Point(1160, 535)
        Me.Button_Print.Size = New System.Drawing.Size(69, 36)
        Me.Button_Print.Text = "印刷"
        Me.Button_Print.UseVisualStyleBackColor = True
        Me.Button_Print.Name = "Button_Print"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(800, 650)
        Me.Button4.Size = New System.Drawing.Size(90, 36)
        Me.Button4.Text = "確認"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        Me.Button4.Name = "Button4"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Red
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(430, 652)
        Me.Label4.Size = New System.Drawing.Size(360, 30)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        Me.Label4.Name = "Label4"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(230, 497)
        Me.Button5.Size = New System.Drawing.Size(70, 36)
        Me.Button5.Text = "標準"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Name = "Button5"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(307, 500)
        Me.ComboBox1.Size = New System.Drawing.Size(186, 20)
        Me.ComboBox1.Visible = False
        Me.ComboBox1.Name = "ComboBox1"
        '
        'TextBox_UVDA
        '
        Me.TextBox_UVDA.Location = New System.Drawing.Point(1060, 578)
        Me.TextBox_UVDA.ReadOnly = True
        Me.TextBox_UVDA.Size = New System.Drawing.Size(50, 19)
        Me.TextBox_UVDA.Name = "TextBox_UVDA"
        '
        'TextBox_VisDA
        '
        Me.TextBox_VisDA.Location = New System.Drawing.Point(1180, 578)
        Me.TextBox_VisDA.ReadOnly = True
        Me.TextBox_VisDA.Size = New System.Drawing.Size(50, 19)
        Me.TextBox_VisDA.Name = "TextBox_VisDA"
        '
        'LabelDate
        '
        Me.LabelDate.Location = New System.Drawing.Point(40, 580)
        Me.LabelDate.AutoSize = True
        Me.LabelDate.Text = "測定時刻："
        Me.LabelDate.Name = "LabelDate"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 602)
        Me.Label1.AutoSize = True
        Me.Label1.Text = "サンプル名称："
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(140, 602)
        Me.Label2.AutoSize = True
        Me.Label2.Text = ""
        Me.Label2.Name = "Label2"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(40, 622)
        Me.Label7.AutoSize = True
        Me.Label7.Text = "カラム名称："
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(140, 622)
        Me.Label8.AutoSize = True
        Me.Label8.Text = ""
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(40, 642)
        Me.Label9.AutoSize = True
        Me.Label9.Text = "溶離液(P1)："
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(140, 642)
        Me.Label10.AutoSize = True
        Me.Label10.Text = ""
        Me.Label10.Name = "Label10"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(40, 662)
        Me.Label41.AutoSize = True
        Me.Label41.Text = "溶離液(P2)："
        Me.Label41.Name = "Label41"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(140, 662)
        Me.Label36.AutoSize = True
        Me.Label36.Text = ""
        Me.Label36.Name = "Label36"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(40, 682)
        Me.Label51.AutoSize = True
        Me.Label51.Text = "検出器："
        Me.Label51.Name = "Label51"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(140, 682)
        Me.Label43.AutoSize = True
        Me.Label43.Text = ""
        Me.Label43.Name = "Label43"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(290, 682)
        Me.Label27.AutoSize = True
        Me.Label27.Text = "延長回数："
        Me.Label27.Name = "Label27"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(370, 682)
        Me.Label28.AutoSize = True
        Me.Label28.Text = "0"
        Me.Label28.Name = "Label28"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(420, 580)
        Me.Label24.AutoSize = True
        Me.Label24.Text = "ステップ"
        Me.Label24.Name = "Label24"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(420, 600)
        Me.Label21.AutoSize = True
        Me.Label21.Text = "時間(Sec)"
        Me.Label21.Name = "Label21"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(420, 620)
        Me.Label22.AutoSize = True
        Me.Label22.Text = "P1(μL/min)"
        Me.Label22.Name = "Label22"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(420, 640)
        Me.Label23.AutoSize = True
        Me.Label23.Text = "P2(μL/min)"
        Me.Label23.Name = "Label23"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(520, 580)
        Me.Label25.Size = New System.Drawing.Size(55, 16)
        Me.Label25.Text = "0"
        Me.Label25.Name = "Label25"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(578, 580)
        Me.Label26.Size = New System.Drawing.Size(55, 16)
        Me.Label26.Text = "1"
        Me.Label26.Name = "Label26"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(636, 580)
        Me.Label29.Size = New System.Drawing.Size(55, 16)
        Me.Label29.Text = "2"
        Me.Label29.Name = "Label29"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(694, 580)
        Me.Label30.Size = New System.Drawing.Size(55, 16)
        Me.Label30.Text = "3"
        Me.Label30.Name = "Label30"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(752, 580)
        Me.Label31.Size = New System.Drawing.Size(55, 16)
        Me.Label31.Text = "4"
        Me.Label31.Name = "Label31"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(810, 580)
        Me.Label32.Size = New System.Drawing.Size(55, 16)
        Me.Label32.Text = "5"
        Me.Label32.Name = "Label32"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(868, 580)
        Me.Label33.Size = New System.Drawing.Size(55, 16)
        Me.Label33.Text = "6"
        Me.Label33.Name = "Label33"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(926, 580)
        Me.Label34.Size = New System.Drawing.Size(55, 16)
        Me.Label34.Text = "7"
        Me.Label34.Name = "Label34"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(520, 600)
        Me.Label3.Size = New System.Drawing.Size(55, 16)
        Me.Label3.Text = "0"
        Me.Label3.Name = "Label3"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(578, 600)
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.Text = "0"
        Me.Label6.Name = "Label6"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(636, 600)
        Me.Label11.Size = New System.Drawing.Size(55, 16)
        Me.Label11.Text = "0"
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(694, 600)
        Me.Label12.Size = New System.Drawing.Size(55, 16)
        Me.Label12.Text = "0"
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(752, 600)
        Me.Label13.Size = New System.Drawing.Size(55, 16)
        Me.Label13.Text = "0"
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(810, 600)
        Me.Label14.Size = New System.Drawing.Size(55, 16)
        Me.Label14.Text = "0"
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(868, 600)
        Me.Label15.Size = New System.Drawing.Size(55, 16)
        Me.Label15.Text = "0"
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(926, 600)
        Me.Label16.Size = New System.Drawing.Size(55, 16)
        Me.Label16.Text = "0"
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(520, 620)
        Me.Label17.Size = New System.Drawing.Size(55, 16)
        Me.Label17.Text = "0"
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(578, 620)
        Me.Label18.Size = New System.Drawing.Size(55, 16)
        Me.Label18.Text = "0"
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(636, 620)
        Me.Label19.Size = New System.Drawing.Size(55, 16)
        Me.Label19.Text = "0"
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(694, 620)
        Me.Label20.Size = New System.Drawing.Size(55, 16)
        Me.Label20.Text = "0"
        Me.Label20.Name = "Label20"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(752, 620)
        Me.Label37.Size = New System.Drawing.Size(55, 16)
        Me.Label37.Text = "0"
        Me.Label37.Name = "Label37"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(810, 620)
        Me.Label38.Size = New System.Drawing.Size(55, 16)
        Me.Label38.Text = "0"
        Me.Label38.Name = "Label38"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(868, 620)
        Me.Label39.Size = New System.Drawing.Size(55, 16)
        Me.Label39.Text = "0"
        Me.Label39.Name = "Label39"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(926, 620)
        Me.Label40.Size = New System.Drawing.Size(55, 16)
        Me.Label40.Text = "0"
        Me.Label40.Name = "Label40"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(520, 640)
        Me.Label42.Size = New System.Drawing.Size(55, 16)
        Me.Label42.Text = "0"
        Me.Label42.Name = "Label42"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(578, 640)
        Me.Label44.Size = New System.Drawing.Size(55, 16)
        Me.Label44.Text = "0"
        Me.Label44.Name = "Label44"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(636, 640)
        Me.Label45.Size = New System.Drawing.Size(55, 16)
        Me.Label45.Text = "0"
        Me.Label45.Name = "Label45"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(694, 640)
        Me.Label46.Size = New System.Drawing.Size(55, 16)
        Me.Label46.Text = "0"
        Me.Label46.Name = "Label46"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(752, 640)
        Me.Label47.Size = New System.Drawing.Size(55, 16)
        Me.Label47.Text = "0"
        Me.Label47.Name = "Label47"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(810, 640)
        Me.Label48.Size = New System.Drawing.Size(55, 16)
        Me.Label48.Text = "0"
        Me.Label48.Name = "Label48"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(868, 640)
        Me.Label49.Size = New System.Drawing.Size(55, 16)
        Me.Label49.Text = "0"
        Me.Label49.Name = "Label49"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(926, 640)
        Me.Label50.Size = New System.Drawing.Size(55, 16)
        Me.Label50.Text = "0"
        Me.Label50.Name = "Label50"
        '
        'Label_UVDA
        '
        Me.Label_UVDA.Location = New System.Drawing.Point(1000, 582)
        Me.Label_UVDA.AutoSize = True
        Me.Label_UVDA.Text = "UV DA"
        Me.Label_UVDA.Name = "Label_UVDA"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(1120, 582)
        Me.Label52.AutoSize = True
        Me.Label52.Text = "Vis DA"
        Me.Label52.Name = "Label52"
        '
        'FormSokutei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 701)
        Me.Controls.Add(Me.Button_Print)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TextBox_UVDA)
        Me.Controls.Add(Me.TextBox_VisDA)
        Me.Controls.Add(Me.LabelDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label_UVDA)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.Chart2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "FormSokutei"
        Me.Text = "e-HPLC"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Chart2 As DataVisualization.Charting.Chart
    Friend WithEvents Chart1 As DataVisualization.Charting.Chart
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button_Print As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Button5 As Button
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents TextBox_UVDA As TextBox
    Friend WithEvents TextBox_VisDA As TextBox
    Friend WithEvents LabelDate As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents Label_UVDA As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents formSample As FormSampleName
End Class
