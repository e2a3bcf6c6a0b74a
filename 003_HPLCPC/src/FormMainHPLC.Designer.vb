<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMainHPLC
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label_PCVer = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label_AnalyserVer = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.DummyTextBox = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 12)
        Me.Label1.Text = "e-HPLC"
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Name = "Label1"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(20, 50)
        Me.Label33.Text = "測定制御"
        Me.Label33.Name = "Label33"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(200, 20)
        Me.Label26.Text = "状態："
        Me.Label26.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Name = "Label26"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(260, 20)
        Me.Label3.Text = "未接続"
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Name = "Label3"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(200, 50)
        Me.Label27.Text = "メッセージ："
        Me.Label27.Name = "Label27"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(290, 50)
        Me.Label2.Text = ""
        Me.Label2.Name = "Label2"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(700, 12)
        Me.Label28.Text = "PC："
        Me.Label28.Name = "Label28"
        '
        'Label_PCVer
        '
        Me.Label_PCVer.AutoSize = True
        Me.Label_PCVer.Location = New System.Drawing.Point(770, 12)
        Me.Label_PCVer.Text = ""
        Me.Label_PCVer.Name = "Label_PCVer"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(700, 32)
        Me.Label29.Text = "分析機："
        Me.Label29.Name = "Label29"
        '
        'Label_AnalyserVer
        '
        Me.Label_AnalyserVer.AutoSize = True
        Me.Label_AnalyserVer.Location = New System.Drawing.Point(770, 32)
        Me.Label_AnalyserVer.Text = ""
        Me.Label_AnalyserVer.Name = "Label_AnalyserVer"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 84)
        Me.Label6.Text = "サンプル名称"
        Me.Label6.Name = "Label6"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(130, 81)
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(300, 19)
        Me.TextBox1.Name = "TextBox1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 110)
        Me.Label7.Text = "カラム名称"
        Me.Label7.Name = "Label7"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(130, 107)
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(300, 19)
        Me.TextBox2.Name = "TextBox2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 136)
        Me.Label8.Text = "溶離液(P1)"
        Me.Label8.Name = "Label8"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(130, 133)
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(300, 19)
        Me.TextBox3.Name = "TextBox3"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 162)
        Me.Label9.Text = "溶離液(P2)"
        Me.Label9.Name = "Label9"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(130, 159)
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(300, 19)
        Me.TextBox4.Name = "TextBox4"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(25, 202)
        Me.Label10.Text = "ステップ"
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(110, 202)
        Me.Label11.Text = "時間(Sec)"
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(230, 202)
        Me.Label12.Text = "P1流量(μL/min)"
        Me.Label12.Name = "Label12"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(380, 202)
        Me.Label32.Text = "P2流量(μL/min)"
        Me.Label32.Name = "Label32"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(45, 225)
        Me.Label13.Text = "0"
        Me.Label13.Name = "Label13"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(110, 222)
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(100, 19)
        Me.TextBox5.Name = "TextBox5"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(230, 222)
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Size = New System.Drawing.Size(100, 19)
        Me.TextBox13.Name = "TextBox13"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(380, 222)
        Me.TextBox22.ReadOnly = True
        Me.TextBox22.Size = New System.Drawing.Size(100, 19)
        Me.TextBox22.Name = "TextBox22"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(45, 249)
        Me.Label14.Text = "1"
        Me.Label14.Name = "Label14"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(110, 246)
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(100, 19)
        Me.TextBox6.Name = "TextBox6"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(230, 246)
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Size = New System.Drawing.Size(100, 19)
        Me.TextBox14.Name = "TextBox14"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(380, 246)
        Me.TextBox23.ReadOnly = True
        Me.TextBox23.Size = New System.Drawing.Size(100, 19)
        Me.TextBox23.Name = "TextBox23"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(45, 273)
        Me.Label15.Text = "2"
        Me.Label15.Name = "Label15"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(110, 270)
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(100, 19)
        Me.TextBox7.Name = "TextBox7"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(230, 270)
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.Size = New System.Drawing.Size(100, 19)
        Me.TextBox15.Name = "TextBox15"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(380, 270)
        Me.TextBox24.ReadOnly = True
        Me.TextBox24.Size = New System.Drawing.Size(100, 19)
        Me.TextBox24.Name = "TextBox24"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(45, 297)
        Me.Label16.Text = "3"
        Me.Label16.Name = "Label16"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(110, 294)
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(100, 19)
        Me.TextBox8.Name = "TextBox8"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(230, 294)
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.Size = New System.Drawing.Size(100, 19)
        Me.TextBox16.Name = "TextBox16"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(380, 294)
        Me.TextBox25.ReadOnly = True
        Me.TextBox25.Size = New System.Drawing.Size(100, 19)
        Me.TextBox25.Name = "TextBox25"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(45, 321)
        Me.Label17.Text = "4"
        Me.Label17.Name = "Label17"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(110, 318)
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(100, 19)
        Me.TextBox9.Name = "TextBox9"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(230, 318)
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.Size = New System.Drawing.Size(100, 19)
        Me.TextBox17.Name = "TextBox17"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(380, 318)
        Me.TextBox26.ReadOnly = True
        Me.TextBox26.Size = New System.Drawing.Size(100, 19)
        Me.TextBox26.Name = "TextBox26"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(45, 345)
        Me.Label18.Text = "5"
        Me.Label18.Name = "Label18"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(110, 342)
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(100, 19)
        Me.TextBox10.Name = "TextBox10"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(230, 342)
        Me.TextBox18.ReadOnly = True
        Me.TextBox18.Size = New System.Drawing.Size(100, 19)
        Me.TextBox18.Name = "TextBox18"
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(380, 342)
        Me.TextBox27.ReadOnly = True
        Me.TextBox27.Size = New System.Drawing.Size(100, 19)
        Me.TextBox27.Name = "TextBox27"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(45, 369)
        Me.Label19.Text = "6"
        Me.Label19.Name = "Label19"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(110, 366)
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(100, 19)
        Me.TextBox11.Name = "TextBox11"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(230, 366)
        Me.TextBox19.ReadOnly = True
        Me.TextBox19.Size = New System.Drawing.Size(100, 19)
        Me.TextBox19.Name = "TextBox19"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(380, 366)
        Me.TextBox28.ReadOnly = True
        Me.TextBox28.Size = New System.Drawing.Size(100, 19)
        Me.TextBox28.Name = "TextBox28"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(45, 393)
        Me.Label20.Text = "7"
        Me.Label20.Name = "Label20"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(110, 390)
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(100, 19)
        Me.TextBox12.Name = "TextBox12"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(230, 390)
        Me.TextBox20.ReadOnly = True
        Me.TextBox20.Size = New System.Drawing.Size(100, 19)
        Me.TextBox20.Name = "TextBox20"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(380, 390)
        Me.TextBox29.ReadOnly = True
        Me.TextBox29.Size = New System.Drawing.Size(100, 19)
        Me.TextBox29.Name = "TextBox29"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(20, 428)
        Me.Label21.Text = "合計時間"
        Me.Label21.Name = "Label21"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(100, 425)
        Me.TextBox21.ReadOnly = True
        Me.TextBox21.Size = New System.Drawing.Size(80, 19)
        Me.TextBox21.Name = "TextBox21"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(185, 428)
        Me.Label24.Text = "Sec"
        Me.Label24.Name = "Label24"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(240, 428)
        Me.Label34.Text = "繰返し回数"
        Me.Label34.Name = "Label34"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(330, 425)
        Me.TextBox30.ReadOnly = True
        Me.TextBox30.Size = New System.Drawing.Size(50, 19)
        Me.TextBox30.Name = "TextBox30"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(385, 428)
        Me.Label30.Text = "回"
        Me.Label30.Name = "Label30"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(600, 84)
        Me.Label22.Text = "平均化回数"
        Me.Label22.Name = "Label22"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBox1.Location = New System.Drawing.Point(720, 81)
        Me.ComboBox1.Size = New System.Drawing.Size(80, 20)
        Me.ComboBox1.Name = "ComboBox1"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(805, 84)
        Me.Label31.Text = "回"
        Me.Label31.Name = "Label31"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(600, 112)
        Me.Label23.Text = "スピードテーブル"
        Me.Label23.Name = "Label23"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(720, 109)
        Me.ComboBox2.Size = New System.Drawing.Size(240, 20)
        Me.ComboBox2.Name = "ComboBox2"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(600, 142)
        Me.Label25.Text = "測定データ"
        Me.Label25.Name = "Label25"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.Label5.Location = New System.Drawing.Point(700, 142)
        Me.Label5.Size = New System.Drawing.Size(260, 16)
        Me.Label5.Name = "Label5"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(600, 175)
        Me.Button7.Size = New System.Drawing.Size(170, 40)
        Me.Button7.Text = "接続"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Name = "Button7"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(790, 175)
        Me.Button1.Size = New System.Drawing.Size(170, 40)
        Me.Button1.Text = "測定開始"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Name = "Button1"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(600, 225)
        Me.Button2.Size = New System.Drawing.Size(170, 40)
        Me.Button2.Text = "グラフ表示"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Name = "Button2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(790, 225)
        Me.Button3.Size = New System.Drawing.Size(170, 40)
        Me.Button3.Text = "プライミング"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Name = "Button3"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(600, 275)
        Me.Button8.Size = New System.Drawing.Size(170, 40)
        Me.Button8.Text = "簡易プライミング"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Name = "Button8"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(790, 275)
        Me.Button5.Size = New System.Drawing.Size(170, 40)
        Me.Button5.Text = "エラー履歴"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Name = "Button5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Red
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(600, 330)
        Me.Label4.Size = New System.Drawing.Size(360, 30)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        Me.Label4.Name = "Label4"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(600, 370)
        Me.Button4.Size = New System.Drawing.Size(170, 40)
        Me.Button4.Text = "エラー確認"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        Me.Button4.Name = "Button4"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(790, 410)
        Me.Button6.Size = New System.Drawing.Size(170, 40)
        Me.Button6.Text = "終了"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Name = "Button6"
        '
        'DummyTextBox
        '
        Me.DummyTextBox.Location = New System.Drawing.Point(-100, -100)
        Me.DummyTextBox.Size = New System.Drawing.Size(10, 19)
        Me.DummyTextBox.TabIndex = 0
        Me.DummyTextBox.Name = "DummyTextBox"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(15, 195)
        Me.Panel1.Size = New System.Drawing.Size(560, 220)
        Me.Panel1.Name = "Panel1"
        '
        'FormMainHPLC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(971, 464)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label_PCVer)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label_AnalyserVer)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.DummyTextBox)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FormMainHPLC"
        Me.Text = "e-HPLC"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents DummyTextBox As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Label24 As Label

End Class
