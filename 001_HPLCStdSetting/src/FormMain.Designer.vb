<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxStdName = New System.Windows.Forms.TextBox()
        Me.ListBoxStd = New System.Windows.Forms.ListBox()
        Me.TextBoxStdFileName = New System.Windows.Forms.TextBox()
        Me.NumericUpDownNum = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownType = New System.Windows.Forms.NumericUpDown()
        Me.ButtonReload = New System.Windows.Forms.Button()
        Me.ButtonWrite = New System.Windows.Forms.Button()
        Me.LabelReadFile = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelWriteComp = New System.Windows.Forms.Label()
        Me.TextBoxReadFile = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.OFDstd = New System.Windows.Forms.OpenFileDialog()
        Me.ButtonGetFileName = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(313, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "番号："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(313, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 19)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "区分："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(237, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(133, 19)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "標準検体名称："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(278, 171)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 19)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "ファイル名："
        '
        'TextBoxStdName
        '
        Me.TextBoxStdName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxStdName.Location = New System.Drawing.Point(376, 125)
        Me.TextBoxStdName.Name = "TextBoxStdName"
        Me.TextBoxStdName.Size = New System.Drawing.Size(291, 26)
        Me.TextBoxStdName.TabIndex = 9
        '
        'ListBoxStd
        '
        Me.ListBoxStd.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBoxStd.FormattingEnabled = True
        Me.ListBoxStd.ItemHeight = 19
        Me.ListBoxStd.Items.AddRange(New Object() {"1. 予備1", "2. 予備2", "3. 予備3", "4. 予備4", "5. 予備5", "6. 予備6", "7. 予備7"})
        Me.ListBoxStd.Location = New System.Drawing.Point(17, 40)
        Me.ListBoxStd.Name = "ListBoxStd"
        Me.ListBoxStd.Size = New System.Drawing.Size(209, 156)
        Me.ListBoxStd.TabIndex = 10
        '
        'TextBoxStdFileName
        '
        Me.TextBoxStdFileName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxStdFileName.Location = New System.Drawing.Point(376, 168)
        Me.TextBoxStdFileName.Name = "TextBoxStdFileName"
        Me.TextBoxStdFileName.Size = New System.Drawing.Size(253, 26)
        Me.TextBoxStdFileName.TabIndex = 11
        '
        'NumericUpDownNum
        '
        Me.NumericUpDownNum.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownNum.Location = New System.Drawing.Point(376, 40)
        Me.NumericUpDownNum.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.NumericUpDownNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownNum.Name = "NumericUpDownNum"
        Me.NumericUpDownNum.Size = New System.Drawing.Size(52, 26)
        Me.NumericUpDownNum.TabIndex = 12
        Me.NumericUpDownNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownType
        '
        Me.NumericUpDownType.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownType.Location = New System.Drawing.Point(376, 83)
        Me.NumericUpDownType.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDownType.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownType.Name = "NumericUpDownType"
        Me.NumericUpDownType.Size = New System.Drawing.Size(52, 26)
        Me.NumericUpDownType.TabIndex = 13
        Me.NumericUpDownType.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ButtonReload
        '
        Me.ButtonReload.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonReload.Location = New System.Drawing.Point(628, 14)
        Me.ButtonReload.Name = "ButtonReload"
        Me.ButtonReload.Size = New System.Drawing.Size(76, 44)
        Me.ButtonReload.TabIndex = 14
        Me.ButtonReload.Text = "再読込"
        Me.ButtonReload.UseVisualStyleBackColor = True
        '
        'ButtonWrite
        '
        Me.ButtonWrite.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonWrite.Location = New System.Drawing.Point(628, 296)
        Me.ButtonWrite.Name = "ButtonWrite"
        Me.ButtonWrite.Size = New System.Drawing.Size(76, 40)
        Me.ButtonWrite.TabIndex = 15
        Me.ButtonWrite.Text = "書込"
        Me.ButtonWrite.UseVisualStyleBackColor = True
        '
        'LabelReadFile
        '
        Me.LabelReadFile.AutoSize = True
        Me.LabelReadFile.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelReadFile.ForeColor = System.Drawing.Color.Gray
        Me.LabelReadFile.Location = New System.Drawing.Point(12, 307)
        Me.LabelReadFile.Name = "LabelReadFile"
        Me.LabelReadFile.Size = New System.Drawing.Size(369, 19)
        Me.LabelReadFile.TabIndex = 25
        Me.LabelReadFile.Text = "読込ファイル： C:\HPLC_PC\HPLC_StdList.txt"
        Me.LabelReadFile.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonGetFileName)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownType)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownNum)
        Me.GroupBox1.Controls.Add(Me.ListBoxStd)
        Me.GroupBox1.Controls.Add(Me.TextBoxStdFileName)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextBoxStdName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(21, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(684, 223)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "設定項目"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(434, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(183, 19)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "(1:データ有 2:データ無)"
        '
        'LabelWriteComp
        '
        Me.LabelWriteComp.AutoSize = True
        Me.LabelWriteComp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelWriteComp.Location = New System.Drawing.Point(549, 309)
        Me.LabelWriteComp.Name = "LabelWriteComp"
        Me.LabelWriteComp.Size = New System.Drawing.Size(72, 16)
        Me.LabelWriteComp.TabIndex = 27
        Me.LabelWriteComp.Text = "読込完了"
        Me.LabelWriteComp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxReadFile
        '
        Me.TextBoxReadFile.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxReadFile.Location = New System.Drawing.Point(21, 33)
        Me.TextBoxReadFile.Name = "TextBoxReadFile"
        Me.TextBoxReadFile.Size = New System.Drawing.Size(601, 20)
        Me.TextBoxReadFile.TabIndex = 28
        Me.TextBoxReadFile.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 16)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "読込ファイル："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OFDstd
        '
        Me.OFDstd.DefaultExt = "csv"
        Me.OFDstd.RestoreDirectory = True
        '
        'ButtonGetFileName
        '
        Me.ButtonGetFileName.Location = New System.Drawing.Point(635, 168)
        Me.ButtonGetFileName.Name = "ButtonGetFileName"
        Me.ButtonGetFileName.Size = New System.Drawing.Size(32, 28)
        Me.ButtonGetFileName.TabIndex = 15
        Me.ButtonGetFileName.Text = "..."
        Me.ButtonGetFileName.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 345)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBoxReadFile)
        Me.Controls.Add(Me.LabelWriteComp)
        Me.Controls.Add(Me.LabelReadFile)
        Me.Controls.Add(Me.ButtonWrite)
        Me.Controls.Add(Me.ButtonReload)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FormMain"
        Me.Text = "標準検体リスト編集ソフト"
        CType(Me.NumericUpDownNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBoxStdName As TextBox
    Friend WithEvents ListBoxStd As ListBox
    Friend WithEvents TextBoxStdFileName As TextBox
    Friend WithEvents NumericUpDownNum As NumericUpDown
    Friend WithEvents NumericUpDownType As NumericUpDown
    Friend WithEvents ButtonReload As Button
    Friend WithEvents ButtonWrite As Button
    Friend WithEvents LabelReadFile As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents LabelWriteComp As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBoxReadFile As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents ButtonGetFileName As Button
    Friend WithEvents OFDstd As OpenFileDialog
End Class
