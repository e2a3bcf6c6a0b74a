<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSampleName
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSampleName))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonYes = New System.Windows.Forms.Button()
        Me.TextBoxSampleName = New System.Windows.Forms.TextBox()
        Me.ButtonNo = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "サンプル名称を変更しますか？"
        '
        'ButtonYes
        '
        Me.ButtonYes.Location = New System.Drawing.Point(276, 16)
        Me.ButtonYes.Name = "ButtonYes"
        Me.ButtonYes.Size = New System.Drawing.Size(71, 38)
        Me.ButtonYes.TabIndex = 1
        Me.ButtonYes.Text = "Yes"
        Me.ButtonYes.UseVisualStyleBackColor = True
        '
        'TextBoxSampleName
        '
        Me.TextBoxSampleName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxSampleName.Location = New System.Drawing.Point(12, 108)
        Me.TextBoxSampleName.Name = "TextBoxSampleName"
        Me.TextBoxSampleName.Size = New System.Drawing.Size(335, 26)
        Me.TextBoxSampleName.TabIndex = 2
        '
        'ButtonNo
        '
        Me.ButtonNo.Location = New System.Drawing.Point(276, 60)
        Me.ButtonNo.Name = "ButtonNo"
        Me.ButtonNo.Size = New System.Drawing.Size(71, 38)
        Me.ButtonNo.TabIndex = 3
        Me.ButtonNo.Text = "No"
        Me.ButtonNo.UseVisualStyleBackColor = True
        '
        'FormSampleName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 146)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonNo)
        Me.Controls.Add(Me.TextBoxSampleName)
        Me.Controls.Add(Me.ButtonYes)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(375, 185)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(375, 185)
        Me.Name = "FormSampleName"
        Me.Text = "測定終了"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents ButtonYes As Button
    Friend WithEvents TextBoxSampleName As TextBox
    Friend WithEvents ButtonNo As Button
End Class
