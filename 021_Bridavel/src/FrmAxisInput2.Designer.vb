<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmAxisInput2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAxisInput2))
        Me.NumUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.NumUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown9 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown12 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown11 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown10 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown15 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown14 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDown13 = New System.Windows.Forms.NumericUpDown()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSP = New System.Windows.Forms.CheckBox()
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NumUpDown1
        '
        Me.NumUpDown1.DecimalPlaces = 2
        Me.NumUpDown1.Location = New System.Drawing.Point(65, 43)
        Me.NumUpDown1.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown1.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown1.Name = "NumUpDown1"
        Me.NumUpDown1.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown1.TabIndex = 4
        Me.NumUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(131, 227)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(35, 16)
        Me.RadioButton3.TabIndex = 42
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "10"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(80, 227)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(29, 16)
        Me.RadioButton2.TabIndex = 41
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "1"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(21, 227)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton1.TabIndex = 40
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "0.1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(188, 227)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(41, 16)
        Me.RadioButton4.TabIndex = 43
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "100"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(261, 218)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(68, 35)
        Me.Button1.TabIndex = 44
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(360, 218)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 35)
        Me.Button2.TabIndex = 45
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'NumUpDown2
        '
        Me.NumUpDown2.DecimalPlaces = 2
        Me.NumUpDown2.Location = New System.Drawing.Point(201, 43)
        Me.NumUpDown2.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown2.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown2.Name = "NumUpDown2"
        Me.NumUpDown2.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown2.TabIndex = 6
        Me.NumUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown3
        '
        Me.NumUpDown3.DecimalPlaces = 2
        Me.NumUpDown3.Location = New System.Drawing.Point(337, 43)
        Me.NumUpDown3.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown3.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown3.Name = "NumUpDown3"
        Me.NumUpDown3.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown3.TabIndex = 8
        Me.NumUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown6
        '
        Me.NumUpDown6.DecimalPlaces = 2
        Me.NumUpDown6.Location = New System.Drawing.Point(337, 76)
        Me.NumUpDown6.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumUpDown6.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NumUpDown6.Name = "NumUpDown6"
        Me.NumUpDown6.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown6.TabIndex = 14
        Me.NumUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown5
        '
        Me.NumUpDown5.DecimalPlaces = 2
        Me.NumUpDown5.Location = New System.Drawing.Point(201, 76)
        Me.NumUpDown5.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NumUpDown5.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.NumUpDown5.Name = "NumUpDown5"
        Me.NumUpDown5.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown5.TabIndex = 12
        Me.NumUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown4
        '
        Me.NumUpDown4.DecimalPlaces = 2
        Me.NumUpDown4.Location = New System.Drawing.Point(65, 76)
        Me.NumUpDown4.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumUpDown4.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NumUpDown4.Name = "NumUpDown4"
        Me.NumUpDown4.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown4.TabIndex = 10
        Me.NumUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown9
        '
        Me.NumUpDown9.DecimalPlaces = 2
        Me.NumUpDown9.Location = New System.Drawing.Point(337, 109)
        Me.NumUpDown9.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown9.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown9.Name = "NumUpDown9"
        Me.NumUpDown9.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown9.TabIndex = 20
        Me.NumUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown8
        '
        Me.NumUpDown8.DecimalPlaces = 2
        Me.NumUpDown8.Location = New System.Drawing.Point(201, 109)
        Me.NumUpDown8.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown8.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown8.Name = "NumUpDown8"
        Me.NumUpDown8.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown8.TabIndex = 18
        Me.NumUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown7
        '
        Me.NumUpDown7.DecimalPlaces = 2
        Me.NumUpDown7.Location = New System.Drawing.Point(65, 109)
        Me.NumUpDown7.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown7.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown7.Name = "NumUpDown7"
        Me.NumUpDown7.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown7.TabIndex = 16
        Me.NumUpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown12
        '
        Me.NumUpDown12.DecimalPlaces = 2
        Me.NumUpDown12.Location = New System.Drawing.Point(337, 142)
        Me.NumUpDown12.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown12.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown12.Name = "NumUpDown12"
        Me.NumUpDown12.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown12.TabIndex = 26
        Me.NumUpDown12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown11
        '
        Me.NumUpDown11.DecimalPlaces = 2
        Me.NumUpDown11.Location = New System.Drawing.Point(201, 142)
        Me.NumUpDown11.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown11.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown11.Name = "NumUpDown11"
        Me.NumUpDown11.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown11.TabIndex = 24
        Me.NumUpDown11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown10
        '
        Me.NumUpDown10.DecimalPlaces = 2
        Me.NumUpDown10.Location = New System.Drawing.Point(65, 142)
        Me.NumUpDown10.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown10.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown10.Name = "NumUpDown10"
        Me.NumUpDown10.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown10.TabIndex = 22
        Me.NumUpDown10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown15
        '
        Me.NumUpDown15.DecimalPlaces = 2
        Me.NumUpDown15.Location = New System.Drawing.Point(337, 175)
        Me.NumUpDown15.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown15.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown15.Name = "NumUpDown15"
        Me.NumUpDown15.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown15.TabIndex = 32
        Me.NumUpDown15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown14
        '
        Me.NumUpDown14.DecimalPlaces = 2
        Me.NumUpDown14.Location = New System.Drawing.Point(201, 175)
        Me.NumUpDown14.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown14.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown14.Name = "NumUpDown14"
        Me.NumUpDown14.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown14.TabIndex = 30
        Me.NumUpDown14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDown13
        '
        Me.NumUpDown13.DecimalPlaces = 2
        Me.NumUpDown13.Location = New System.Drawing.Point(65, 175)
        Me.NumUpDown13.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown13.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown13.Name = "NumUpDown13"
        Me.NumUpDown13.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown13.TabIndex = 28
        Me.NumUpDown13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(344, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(55, 19)
        Me.TextBox1.TabIndex = 2
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(29, 46)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "X"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(166, 44)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox2.TabIndex = 5
        Me.CheckBox2.Text = "Y"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(302, 46)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox3.TabIndex = 7
        Me.CheckBox3.Text = "Z"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(29, 79)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox4.TabIndex = 9
        Me.CheckBox4.Text = "A"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(166, 77)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox5.TabIndex = 11
        Me.CheckBox5.Text = "B"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(302, 79)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox6.TabIndex = 13
        Me.CheckBox6.Text = "C"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(29, 112)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox7.TabIndex = 15
        Me.CheckBox7.Text = "R"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(166, 110)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox8.TabIndex = 17
        Me.CheckBox8.Text = "S"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(302, 112)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox9.TabIndex = 19
        Me.CheckBox9.Text = "T"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(29, 145)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox10.TabIndex = 21
        Me.CheckBox10.Text = "U"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(166, 143)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox11.TabIndex = 23
        Me.CheckBox11.Text = "V"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(302, 145)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(33, 16)
        Me.CheckBox12.TabIndex = 25
        Me.CheckBox12.Text = "W"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(29, 178)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox13.TabIndex = 27
        Me.CheckBox13.Text = "J"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(166, 178)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox14.TabIndex = 29
        Me.CheckBox14.Text = "K"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(302, 178)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(30, 16)
        Me.CheckBox15.TabIndex = 31
        Me.CheckBox15.Text = "L"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBoxSP
        '
        Me.CheckBoxSP.AutoSize = True
        Me.CheckBoxSP.Location = New System.Drawing.Point(302, 15)
        Me.CheckBoxSP.Name = "CheckBoxSP"
        Me.CheckBoxSP.Size = New System.Drawing.Size(38, 16)
        Me.CheckBoxSP.TabIndex = 1
        Me.CheckBoxSP.Text = "SP"
        Me.CheckBoxSP.UseVisualStyleBackColor = True
        '
        'FrmAxisInput2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 280)
        Me.Controls.Add(Me.CheckBoxSP)
        Me.Controls.Add(Me.CheckBox15)
        Me.Controls.Add(Me.CheckBox14)
        Me.Controls.Add(Me.CheckBox13)
        Me.Controls.Add(Me.CheckBox12)
        Me.Controls.Add(Me.CheckBox11)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.NumUpDown13)
        Me.Controls.Add(Me.NumUpDown14)
        Me.Controls.Add(Me.NumUpDown15)
        Me.Controls.Add(Me.NumUpDown12)
        Me.Controls.Add(Me.NumUpDown11)
        Me.Controls.Add(Me.NumUpDown10)
        Me.Controls.Add(Me.NumUpDown9)
        Me.Controls.Add(Me.NumUpDown8)
        Me.Controls.Add(Me.NumUpDown7)
        Me.Controls.Add(Me.NumUpDown6)
        Me.Controls.Add(Me.NumUpDown5)
        Me.Controls.Add(Me.NumUpDown4)
        Me.Controls.Add(Me.NumUpDown3)
        Me.Controls.Add(Me.NumUpDown2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.NumUpDown1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAxisInput2"
        Me.Text = "FrmSet"
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents NumUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents NumUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown12 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown11 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown10 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown15 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown14 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDown13 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSP As System.Windows.Forms.CheckBox
End Class
