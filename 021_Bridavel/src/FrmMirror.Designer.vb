<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMirror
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMirror))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.NumUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumUpDown9 = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NumUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumUpDown12 = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NumUpDown11 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NumUpDown10 = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxRbt = New System.Windows.Forms.CheckBox()
        Me.RadioBut2 = New System.Windows.Forms.RadioButton()
        Me.RadioBut1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(226, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown1
        '
        Me.NumUpDown1.DecimalPlaces = 2
        Me.NumUpDown1.Location = New System.Drawing.Point(254, 31)
        Me.NumUpDown1.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown1.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown1.Name = "NumUpDown1"
        Me.NumUpDown1.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown1.TabIndex = 13
        Me.NumUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(131, 201)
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
        Me.RadioButton2.Location = New System.Drawing.Point(80, 201)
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
        Me.RadioButton1.Location = New System.Drawing.Point(21, 201)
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
        Me.RadioButton4.Location = New System.Drawing.Point(188, 201)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(41, 16)
        Me.RadioButton4.TabIndex = 43
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "100"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(261, 192)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(68, 35)
        Me.Button1.TabIndex = 44
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(360, 192)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 35)
        Me.Button2.TabIndex = 45
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'NumUpDown2
        '
        Me.NumUpDown2.DecimalPlaces = 2
        Me.NumUpDown2.Location = New System.Drawing.Point(390, 31)
        Me.NumUpDown2.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown2.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown2.Name = "NumUpDown2"
        Me.NumUpDown2.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown2.TabIndex = 14
        Me.NumUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(362, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Y"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown6
        '
        Me.NumUpDown6.DecimalPlaces = 2
        Me.NumUpDown6.Location = New System.Drawing.Point(526, 64)
        Me.NumUpDown6.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown6.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown6.Name = "NumUpDown6"
        Me.NumUpDown6.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown6.TabIndex = 17
        Me.NumUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(498, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 21)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "T"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown5
        '
        Me.NumUpDown5.DecimalPlaces = 2
        Me.NumUpDown5.Location = New System.Drawing.Point(390, 64)
        Me.NumUpDown5.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown5.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown5.Name = "NumUpDown5"
        Me.NumUpDown5.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown5.TabIndex = 16
        Me.NumUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(362, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, 21)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "S"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown4
        '
        Me.NumUpDown4.DecimalPlaces = 2
        Me.NumUpDown4.Location = New System.Drawing.Point(254, 64)
        Me.NumUpDown4.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown4.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown4.Name = "NumUpDown4"
        Me.NumUpDown4.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown4.TabIndex = 15
        Me.NumUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(226, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 21)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "R"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown9
        '
        Me.NumUpDown9.DecimalPlaces = 2
        Me.NumUpDown9.Location = New System.Drawing.Point(526, 97)
        Me.NumUpDown9.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown9.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown9.Name = "NumUpDown9"
        Me.NumUpDown9.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown9.TabIndex = 20
        Me.NumUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(498, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 21)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "W"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown8
        '
        Me.NumUpDown8.DecimalPlaces = 2
        Me.NumUpDown8.Location = New System.Drawing.Point(390, 97)
        Me.NumUpDown8.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown8.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown8.Name = "NumUpDown8"
        Me.NumUpDown8.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown8.TabIndex = 19
        Me.NumUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(362, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 21)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "V"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown7
        '
        Me.NumUpDown7.DecimalPlaces = 2
        Me.NumUpDown7.Location = New System.Drawing.Point(254, 97)
        Me.NumUpDown7.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown7.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown7.Name = "NumUpDown7"
        Me.NumUpDown7.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown7.TabIndex = 18
        Me.NumUpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(226, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 21)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "U"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown12
        '
        Me.NumUpDown12.DecimalPlaces = 2
        Me.NumUpDown12.Location = New System.Drawing.Point(526, 130)
        Me.NumUpDown12.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown12.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown12.Name = "NumUpDown12"
        Me.NumUpDown12.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown12.TabIndex = 23
        Me.NumUpDown12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(498, 130)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 21)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "L"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown11
        '
        Me.NumUpDown11.DecimalPlaces = 2
        Me.NumUpDown11.Location = New System.Drawing.Point(390, 130)
        Me.NumUpDown11.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown11.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown11.Name = "NumUpDown11"
        Me.NumUpDown11.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown11.TabIndex = 22
        Me.NumUpDown11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(362, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 21)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "K"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown10
        '
        Me.NumUpDown10.DecimalPlaces = 2
        Me.NumUpDown10.Location = New System.Drawing.Point(254, 130)
        Me.NumUpDown10.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown10.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown10.Name = "NumUpDown10"
        Me.NumUpDown10.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown10.TabIndex = 21
        Me.NumUpDown10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(226, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 21)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "J"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxRbt)
        Me.GroupBox1.Controls.Add(Me.RadioBut2)
        Me.GroupBox1.Controls.Add(Me.RadioBut1)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(177, 71)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        '
        'CheckBoxRbt
        '
        Me.CheckBoxRbt.AutoSize = True
        Me.CheckBoxRbt.Checked = True
        Me.CheckBoxRbt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRbt.Location = New System.Drawing.Point(19, 18)
        Me.CheckBoxRbt.Name = "CheckBoxRbt"
        Me.CheckBoxRbt.Size = New System.Drawing.Size(54, 16)
        Me.CheckBoxRbt.TabIndex = 1
        Me.CheckBoxRbt.Text = "ﾛﾎﾞｯﾄ"
        Me.CheckBoxRbt.UseVisualStyleBackColor = True
        '
        'RadioBut2
        '
        Me.RadioBut2.AutoSize = True
        Me.RadioBut2.Location = New System.Drawing.Point(120, 40)
        Me.RadioBut2.Name = "RadioBut2"
        Me.RadioBut2.Size = New System.Drawing.Size(42, 16)
        Me.RadioBut2.TabIndex = 3
        Me.RadioBut2.TabStop = True
        Me.RadioBut2.Text = "Y軸"
        Me.RadioBut2.UseVisualStyleBackColor = True
        '
        'RadioBut1
        '
        Me.RadioBut1.AutoSize = True
        Me.RadioBut1.Location = New System.Drawing.Point(65, 40)
        Me.RadioBut1.Name = "RadioBut1"
        Me.RadioBut1.Size = New System.Drawing.Size(42, 16)
        Me.RadioBut1.TabIndex = 2
        Me.RadioBut1.Text = "X軸"
        Me.RadioBut1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox9)
        Me.GroupBox2.Controls.Add(Me.CheckBox6)
        Me.GroupBox2.Controls.Add(Me.CheckBox8)
        Me.GroupBox2.Controls.Add(Me.CheckBox5)
        Me.GroupBox2.Controls.Add(Me.CheckBox7)
        Me.GroupBox2.Controls.Add(Me.CheckBox4)
        Me.GroupBox2.Controls.Add(Me.CheckBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(177, 99)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Location = New System.Drawing.Point(124, 77)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(30, 16)
        Me.CheckBox9.TabIndex = 12
        Me.CheckBox9.Text = "L"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Location = New System.Drawing.Point(124, 46)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(33, 16)
        Me.CheckBox6.TabIndex = 9
        Me.CheckBox6.Text = "W"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.Location = New System.Drawing.Point(71, 77)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox8.TabIndex = 11
        Me.CheckBox8.Text = "K"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.Location = New System.Drawing.Point(71, 46)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox5.TabIndex = 8
        Me.CheckBox5.Text = "V"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.Location = New System.Drawing.Point(18, 77)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox7.TabIndex = 10
        Me.CheckBox7.Text = "J"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Location = New System.Drawing.Point(18, 46)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox4.TabIndex = 7
        Me.CheckBox4.Text = "U"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(124, 17)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox3.TabIndex = 6
        Me.CheckBox3.Text = "T"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(71, 17)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(31, 16)
        Me.CheckBox2.TabIndex = 5
        Me.CheckBox2.Text = "S"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(18, 17)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(32, 16)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "R"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'FrmMirror
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 250)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.NumUpDown12)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.NumUpDown11)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.NumUpDown10)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.NumUpDown9)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.NumUpDown8)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.NumUpDown7)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.NumUpDown6)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NumUpDown5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NumUpDown4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NumUpDown2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.NumUpDown1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmMirror"
        Me.Text = "FrmMirror"
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents NumUpDown1 As NumericUpDown
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents NumUpDown2 As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents NumUpDown6 As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents NumUpDown5 As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents NumUpDown4 As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents NumUpDown9 As NumericUpDown
    Friend WithEvents Label9 As Label
    Friend WithEvents NumUpDown8 As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents NumUpDown7 As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents NumUpDown12 As NumericUpDown
    Friend WithEvents Label12 As Label
    Friend WithEvents NumUpDown11 As NumericUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents NumUpDown10 As NumericUpDown
    Friend WithEvents Label10 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioBut2 As RadioButton
    Friend WithEvents RadioBut1 As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBoxRbt As CheckBox
    Friend WithEvents CheckBox9 As CheckBox
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents CheckBox7 As CheckBox
End Class
