<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLECSokutei
    Inherits HPLC_PC.FormSokutei

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint2 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0R, 0R)
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint3 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0R, 0R)
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint4 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0R, 0R)
        Dim Series6 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint5 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0R, 0R)
        Me.ChartY3Y4Axis = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ComboBox_OverwriteItem = New System.Windows.Forms.ComboBox()
        Me.CheckBox_VisibleUV = New System.Windows.Forms.CheckBox()
        Me.CheckBox_VisibleVis = New System.Windows.Forms.CheckBox()
        Me.CheckBox_VisibleEC = New System.Windows.Forms.CheckBox()
        Me.ChartY5Y6Axis = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.PictureBox_YLabel = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartY3Y4Axis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartY5Y6Axis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_YLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Font = New System.Drawing.Font("MS UI Gothic", 8.433382!)
        Me.PictureBox1.Location = New System.Drawing.Point(34, 10)
        Me.PictureBox1.Size = New System.Drawing.Size(1202, 561)
        '
        'Chart2
        '
        Me.Chart2.Location = New System.Drawing.Point(35, 16)
        Me.Chart2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chart2.Size = New System.Drawing.Size(1200, 554)
        '
        'Chart1
        '
        Me.Chart1.Location = New System.Drawing.Point(128, 16)
        Me.Chart1.Margin = New System.Windows.Forms.Padding(0)
        Me.Chart1.Size = New System.Drawing.Size(1067, 554)
        '
        'LabelDate
        '
        Me.LabelDate.Font = New System.Drawing.Font("MS UI Gothic", 13.35286!, System.Drawing.FontStyle.Underline)
        Me.LabelDate.Text = "測定時刻：2021/02/19 19:03:56"
        '
        'Button_Print
        '
        Me.Button_Print.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_Print.Location = New System.Drawing.Point(1160, 535)
        Me.Button_Print.Size = New System.Drawing.Size(69, 29)
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("MS UI Gothic", 11.24451!, System.Drawing.FontStyle.Bold)
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.24451!)
        Me.ComboBox1.Items.AddRange(New Object() {"1 予備", "2 予備", "3 予備", "4 予備", "5 予備", "6 予備", "7 予備"})
        Me.ComboBox1.Location = New System.Drawing.Point(414, 500)
        Me.ComboBox1.Size = New System.Drawing.Size(186, 23)
        '
        'formSample
        '
        Me.formSample.ClientSize = New System.Drawing.Size(359, 146)
        Me.formSample.Location = New System.Drawing.Point(912, 806)
        '
        'ChartY3Y4Axis
        '
        Me.ChartY3Y4Axis.BorderlineColor = System.Drawing.Color.Black
        Me.ChartY3Y4Axis.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.ChartY3Y4Axis.BorderlineWidth = 0
        ChartArea2.AlignmentStyle = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentStyles.AxesView
        ChartArea2.AxisX.IsLabelAutoFit = False
        ChartArea2.AxisX.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea2.AxisX.LabelStyle.ForeColor = System.Drawing.Color.Transparent
        ChartArea2.AxisX.LineWidth = 0
        ChartArea2.AxisX.MajorGrid.LineColor = System.Drawing.Color.Transparent
        ChartArea2.AxisX.MajorTickMark.LineColor = System.Drawing.Color.Transparent
        ChartArea2.AxisX.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea2.AxisX2.MajorGrid.Enabled = False
        ChartArea2.AxisX2.MajorTickMark.Enabled = False
        ChartArea2.AxisY.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea2.AxisY.Interval = 0.0025R
        ChartArea2.AxisY.LabelAutoFitStyle = CType((((System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.StaggeredLabels) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.WordWrap), System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles)
        ChartArea2.AxisY.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea2.AxisY.LabelStyle.ForeColor = System.Drawing.Color.Red
        ChartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.Transparent
        ChartArea2.AxisY.MajorTickMark.Size = 0.5!
        ChartArea2.AxisY.Maximum = 0.03R
        ChartArea2.AxisY.Minimum = -0.0025R
        ChartArea2.AxisY.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea2.AxisY2.Interval = 333.333333R
        ChartArea2.AxisY2.LabelAutoFitStyle = CType((((System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.StaggeredLabels) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.WordWrap), System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles)
        ChartArea2.AxisY2.MajorGrid.LineColor = System.Drawing.Color.Transparent
        ChartArea2.AxisY2.MajorTickMark.LineColor = System.Drawing.Color.Transparent
        ChartArea2.AxisY2.Maximum = 2000.0R
        ChartArea2.AxisY2.Minimum = -2000.0R
        ChartArea2.AxisY2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea2.BackColor = System.Drawing.Color.Transparent
        ChartArea2.InnerPlotPosition.Auto = False
        ChartArea2.InnerPlotPosition.Height = 92.0!
        ChartArea2.InnerPlotPosition.Width = 87.5!
        ChartArea2.InnerPlotPosition.X = 6.0!
        ChartArea2.InnerPlotPosition.Y = 2.0!
        ChartArea2.Name = "ChartAreaY3Y4Axis"
        ChartArea2.Position.Auto = False
        ChartArea2.Position.Height = 85.0!
        ChartArea2.Position.Width = 100.0!
        ChartArea2.Position.Y = 3.0!
        Me.ChartY3Y4Axis.ChartAreas.Add(ChartArea2)
        Legend2.Alignment = System.Drawing.StringAlignment.Far
        Legend2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Legend2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend2.IsTextAutoFit = False
        Legend2.ItemColumnSpacing = 10
        Legend2.Name = "Legend1"
        Legend2.TitleAlignment = System.Drawing.StringAlignment.Far
        Me.ChartY3Y4Axis.Legends.Add(Legend2)
        Me.ChartY3Y4Axis.Location = New System.Drawing.Point(66, 16)
        Me.ChartY3Y4Axis.Margin = New System.Windows.Forms.Padding(0)
        Me.ChartY3Y4Axis.Name = "ChartY3Y4Axis"
        Series3.ChartArea = "ChartAreaY3Y4Axis"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series3.Legend = "Legend1"
        Series3.Name = "Series1"
        Series3.Points.Add(DataPoint2)
        Series4.ChartArea = "ChartAreaY3Y4Axis"
        Series4.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series4.Legend = "Legend1"
        Series4.Name = "Series2"
        Series4.Points.Add(DataPoint3)
        Series4.YAxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary
        Me.ChartY3Y4Axis.Series.Add(Series3)
        Me.ChartY3Y4Axis.Series.Add(Series4)
        Me.ChartY3Y4Axis.Size = New System.Drawing.Size(1006, 554)
        Me.ChartY3Y4Axis.TabIndex = 93
        Me.ChartY3Y4Axis.Text = "ChartY3Y4Axis"
        '
        'ComboBox_OverwriteItem
        '
        Me.ComboBox_OverwriteItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_OverwriteItem.DropDownWidth = 90
        Me.ComboBox_OverwriteItem.Font = New System.Drawing.Font("MS UI Gothic", 11.24451!)
        Me.ComboBox_OverwriteItem.FormattingEnabled = True
        Me.ComboBox_OverwriteItem.ItemHeight = 15
        Me.ComboBox_OverwriteItem.Items.AddRange(New Object() {"UV"})
        Me.ComboBox_OverwriteItem.Location = New System.Drawing.Point(307, 500)
        Me.ComboBox_OverwriteItem.MaxDropDownItems = 3
        Me.ComboBox_OverwriteItem.MinimumSize = New System.Drawing.Size(106, 0)
        Me.ComboBox_OverwriteItem.Name = "ComboBox_OverwriteItem"
        Me.ComboBox_OverwriteItem.Size = New System.Drawing.Size(106, 23)
        Me.ComboBox_OverwriteItem.TabIndex = 94
        Me.ComboBox_OverwriteItem.Visible = False
        '
        'CheckBox_VisibleUV
        '
        Me.CheckBox_VisibleUV.Checked = True
        Me.CheckBox_VisibleUV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_VisibleUV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox_VisibleUV.Font = New System.Drawing.Font("MS UI Gothic", 8.433382!)
        Me.CheckBox_VisibleUV.Location = New System.Drawing.Point(231, 16)
        Me.CheckBox_VisibleUV.Name = "CheckBox_VisibleUV"
        Me.CheckBox_VisibleUV.Size = New System.Drawing.Size(13, 13)
        Me.CheckBox_VisibleUV.TabIndex = 95
        Me.CheckBox_VisibleUV.UseVisualStyleBackColor = True
        '
        'CheckBox_VisibleVis
        '
        Me.CheckBox_VisibleVis.Checked = True
        Me.CheckBox_VisibleVis.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_VisibleVis.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox_VisibleVis.Font = New System.Drawing.Font("MS UI Gothic", 8.433382!)
        Me.CheckBox_VisibleVis.Location = New System.Drawing.Point(169, 16)
        Me.CheckBox_VisibleVis.Name = "CheckBox_VisibleVis"
        Me.CheckBox_VisibleVis.Size = New System.Drawing.Size(13, 13)
        Me.CheckBox_VisibleVis.TabIndex = 96
        Me.CheckBox_VisibleVis.UseVisualStyleBackColor = True
        '
        'CheckBox_VisibleEC
        '
        Me.CheckBox_VisibleEC.Checked = True
        Me.CheckBox_VisibleEC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_VisibleEC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox_VisibleEC.Font = New System.Drawing.Font("MS UI Gothic", 8.433382!)
        Me.CheckBox_VisibleEC.Location = New System.Drawing.Point(1083, 16)
        Me.CheckBox_VisibleEC.Name = "CheckBox_VisibleEC"
        Me.CheckBox_VisibleEC.Size = New System.Drawing.Size(13, 13)
        Me.CheckBox_VisibleEC.TabIndex = 97
        Me.CheckBox_VisibleEC.UseVisualStyleBackColor = True
        '
        'ChartY5Y6Axis
        '
        Me.ChartY5Y6Axis.BorderlineColor = System.Drawing.Color.Black
        Me.ChartY5Y6Axis.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.ChartY5Y6Axis.BorderlineWidth = 0
        ChartArea3.AlignmentStyle = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentStyles.AxesView
        ChartArea3.AxisX.IsLabelAutoFit = False
        ChartArea3.AxisX.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisX.LabelStyle.ForeColor = System.Drawing.Color.Transparent
        ChartArea3.AxisX.LineWidth = 0
        ChartArea3.AxisX.MajorGrid.LineColor = System.Drawing.Color.Transparent
        ChartArea3.AxisX.MajorTickMark.LineColor = System.Drawing.Color.Transparent
        ChartArea3.AxisX.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisX2.MajorGrid.Enabled = False
        ChartArea3.AxisX2.MajorTickMark.Enabled = False
        ChartArea3.AxisY.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea3.AxisY.Interval = 0.0025R
        ChartArea3.AxisY.LabelAutoFitStyle = CType((((System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.StaggeredLabels) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.WordWrap), System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles)
        ChartArea3.AxisY.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisY.LabelStyle.ForeColor = System.Drawing.Color.Firebrick
        ChartArea3.AxisY.LabelStyle.Format = "G4"
        ChartArea3.AxisY.MajorGrid.LineColor = System.Drawing.Color.Transparent
        ChartArea3.AxisY.MajorTickMark.Size = 0.5!
        ChartArea3.AxisY.Maximum = 0.0275R
        ChartArea3.AxisY.Minimum = -0.005R
        ChartArea3.AxisY.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisY2.Interval = 0.78125R
        ChartArea3.AxisY2.LabelAutoFitStyle = CType((((System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.StaggeredLabels) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.WordWrap), System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles)
        ChartArea3.AxisY2.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisY2.LabelStyle.ForeColor = System.Drawing.Color.Firebrick
        ChartArea3.AxisY2.LabelStyle.Format = "G4"
        ChartArea3.AxisY2.MajorGrid.LineColor = System.Drawing.Color.Transparent
        ChartArea3.AxisY2.MajorTickMark.Size = 0.5!
        ChartArea3.AxisY2.Maximum = 4.6875R
        ChartArea3.AxisY2.Minimum = -5.46875R
        ChartArea3.AxisY2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.BackColor = System.Drawing.Color.Transparent
        ChartArea3.InnerPlotPosition.Auto = False
        ChartArea3.InnerPlotPosition.Height = 92.0!
        ChartArea3.InnerPlotPosition.Width = 89.51506!
        ChartArea3.InnerPlotPosition.X = 5.032773!
        ChartArea3.InnerPlotPosition.Y = 2.0!
        ChartArea3.IsSameFontSizeForAllAxes = True
        ChartArea3.Name = "ChartAreaY5Y6Axis"
        ChartArea3.Position.Auto = False
        ChartArea3.Position.Height = 85.0!
        ChartArea3.Position.Width = 100.0!
        ChartArea3.Position.Y = 3.0!
        Me.ChartY5Y6Axis.ChartAreas.Add(ChartArea3)
        Legend3.Alignment = System.Drawing.StringAlignment.Far
        Legend3.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Legend3.Enabled = False
        Legend3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend3.IsTextAutoFit = False
        Legend3.ItemColumnSpacing = 10
        Legend3.Name = "Legend1"
        Legend3.TitleAlignment = System.Drawing.StringAlignment.Far
        Me.ChartY5Y6Axis.Legends.Add(Legend3)
        Me.ChartY5Y6Axis.Location = New System.Drawing.Point(66, 16)
        Me.ChartY5Y6Axis.Margin = New System.Windows.Forms.Padding(0)
        Me.ChartY5Y6Axis.Name = "ChartY5Y6Axis"
        Series5.ChartArea = "ChartAreaY5Y6Axis"
        Series5.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series5.Legend = "Legend1"
        Series5.Name = "Series1"
        Series5.Points.Add(DataPoint4)
        Series6.ChartArea = "ChartAreaY5Y6Axis"
        Series6.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series6.Legend = "Legend1"
        Series6.Name = "Series2"
        Series6.Points.Add(DataPoint5)
        Series6.YAxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary
        Me.ChartY5Y6Axis.Series.Add(Series5)
        Me.ChartY5Y6Axis.Series.Add(Series6)
        Me.ChartY5Y6Axis.Size = New System.Drawing.Size(1129, 554)
        Me.ChartY5Y6Axis.TabIndex = 98
        Me.ChartY5Y6Axis.Text = "ChartY5Y6Axis"
        Me.ChartY5Y6Axis.Visible = False
        '
        'PictureBox_YLabel
        '
        Me.PictureBox_YLabel.BackColor = System.Drawing.Color.White
        Me.PictureBox_YLabel.Location = New System.Drawing.Point(43, 185)
        Me.PictureBox_YLabel.Name = "PictureBox_YLabel"
        Me.PictureBox_YLabel.Size = New System.Drawing.Size(30, 162)
        Me.PictureBox_YLabel.TabIndex = 99
        Me.PictureBox_YLabel.TabStop = False
        '
        'FormLECSokutei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.ClientSize = New System.Drawing.Size(1264, 701)
        Me.ControlBox = True
        Me.Controls.Add(Me.PictureBox_YLabel)
        Me.Controls.Add(Me.CheckBox_VisibleEC)
        Me.Controls.Add(Me.CheckBox_VisibleVis)
        Me.Controls.Add(Me.CheckBox_VisibleUV)
        Me.Controls.Add(Me.ComboBox_OverwriteItem)
        Me.Controls.Add(Me.ChartY3Y4Axis)
        Me.Controls.Add(Me.ChartY5Y6Axis)
        Me.Name = "FormLECSokutei"
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Chart2, 0)
        Me.Controls.SetChildIndex(Me.ChartY5Y6Axis, 0)
        Me.Controls.SetChildIndex(Me.ChartY3Y4Axis, 0)
        Me.Controls.SetChildIndex(Me.Chart1, 0)
        Me.Controls.SetChildIndex(Me.LabelDate, 0)
        Me.Controls.SetChildIndex(Me.Button_Print, 0)
        Me.Controls.SetChildIndex(Me.Button5, 0)
        Me.Controls.SetChildIndex(Me.ComboBox1, 0)
        Me.Controls.SetChildIndex(Me.TextBox_UVDA, 0)
        Me.Controls.SetChildIndex(Me.Label_UVDA, 0)
        Me.Controls.SetChildIndex(Me.TextBox_VisDA, 0)
        Me.Controls.SetChildIndex(Me.Label52, 0)
        Me.Controls.SetChildIndex(Me.ComboBox_OverwriteItem, 0)
        Me.Controls.SetChildIndex(Me.CheckBox_VisibleUV, 0)
        Me.Controls.SetChildIndex(Me.CheckBox_VisibleVis, 0)
        Me.Controls.SetChildIndex(Me.CheckBox_VisibleEC, 0)
        Me.Controls.SetChildIndex(Me.PictureBox_YLabel, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartY3Y4Axis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartY5Y6Axis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_YLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected Friend WithEvents ChartY3Y4Axis As DataVisualization.Charting.Chart
    Protected Friend WithEvents ComboBox_OverwriteItem As ComboBox
    Friend WithEvents CheckBox_VisibleUV As CheckBox
    Friend WithEvents CheckBox_VisibleVis As CheckBox
    Friend WithEvents CheckBox_VisibleEC As CheckBox
    Protected Friend WithEvents ChartY5Y6Axis As DataVisualization.Charting.Chart
    Friend WithEvents PictureBox_YLabel As PictureBox
End Class
