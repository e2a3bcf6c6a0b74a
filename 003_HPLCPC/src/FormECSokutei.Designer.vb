<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormECSokutei
    Inherits FormSokutei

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

    ' メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    ' Windows フォーム デザイナーを使用して変更できます。  
    ' コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormECSokutei))
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Text = "戻る"
        '
        'Label2
        '
        Me.Label2.Text = ""
        '
        'Label3
        '
        Me.Label3.Text = "0"
        '
        'Label6
        '
        Me.Label6.Text = "0"
        '
        'Label8
        '
        Me.Label8.Size = New System.Drawing.Size(0, 12)
        Me.Label8.Text = ""
        '
        'LabelDate
        '
        Me.LabelDate.Text = "測定時刻：2021/02/04 18:02:20"
        '
        'Label10
        '
        Me.Label10.Text = ""
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {"1 予備", "2 予備", "3 予備", "4 予備", "5 予備", "6 予備", "7 予備"})
        '
        'Label11
        '
        Me.Label11.Text = "0"
        '
        'Label12
        '
        Me.Label12.Text = "0"
        '
        'Label13
        '
        Me.Label13.Text = "0"
        '
        'Label14
        '
        Me.Label14.Text = "0"
        '
        'Label15
        '
        Me.Label15.Text = "0"
        '
        'Label16
        '
        Me.Label16.Text = "0"
        '
        'Label17
        '
        Me.Label17.Text = "0"
        '
        'Label18
        '
        Me.Label18.Text = "0"
        '
        'Label19
        '
        Me.Label19.Text = "0"
        '
        'Label20
        '
        Me.Label20.Text = "0"
        '
        'Label28
        '
        Me.Label28.Text = "-1"
        '
        'Label36
        '
        Me.Label36.Text = ""
        '
        'Label37
        '
        Me.Label37.Text = "0"
        '
        'Label38
        '
        Me.Label38.Text = "0"
        '
        'Label39
        '
        Me.Label39.Text = "0"
        '
        'Label40
        '
        Me.Label40.Text = "0"
        '
        'Label42
        '
        Me.Label42.Text = "0"
        '
        'Label44
        '
        Me.Label44.Text = "0"
        '
        'Label45
        '
        Me.Label45.Text = "0"
        '
        'Label46
        '
        Me.Label46.Text = "0"
        '
        'Label47
        '
        Me.Label47.Text = "0"
        '
        'Label48
        '
        Me.Label48.Text = "0"
        '
        'Label49
        '
        Me.Label49.Text = "0"
        '
        'Label50
        '
        Me.Label50.Text = "0"
        '
        'Label43
        '
        Me.Label43.Text = ""
        '
        'formSample
        '
        Me.formSample.ClientSize = New System.Drawing.Size(359, 146)
        Me.formSample.Location = New System.Drawing.Point(1000, 1000)
        '
        'FormECSokutei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 701)
        Me.ControlBox = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormECSokutei"
        Me.Text = "FormECSokutei"
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
