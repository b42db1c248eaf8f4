<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmParallel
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.NumUpDown13 = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NumUpDown14 = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.NumUpDown15 = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.NumUpDown12 = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NumUpDown11 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NumUpDown10 = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NumUpDown9 = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NumUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.NumUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        CType(Me.NumUpDown13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'NumUpDown13
        '
        Me.NumUpDown13.DecimalPlaces = 2
        Me.NumUpDown13.Location = New System.Drawing.Point(65, 263)
        Me.NumUpDown13.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown13.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown13.Name = "NumUpDown13"
        Me.NumUpDown13.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown13.TabIndex = 29
        Me.NumUpDown13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(37, 263)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 21)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "J"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown14
        '
        Me.NumUpDown14.DecimalPlaces = 2
        Me.NumUpDown14.Location = New System.Drawing.Point(201, 263)
        Me.NumUpDown14.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown14.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown14.Name = "NumUpDown14"
        Me.NumUpDown14.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown14.TabIndex = 31
        Me.NumUpDown14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(173, 263)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(22, 21)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "K"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown15
        '
        Me.NumUpDown15.DecimalPlaces = 2
        Me.NumUpDown15.Location = New System.Drawing.Point(337, 263)
        Me.NumUpDown15.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown15.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown15.Name = "NumUpDown15"
        Me.NumUpDown15.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown15.TabIndex = 33
        Me.NumUpDown15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(309, 263)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(22, 21)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "L"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown12
        '
        Me.NumUpDown12.DecimalPlaces = 2
        Me.NumUpDown12.Location = New System.Drawing.Point(337, 230)
        Me.NumUpDown12.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown12.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown12.Name = "NumUpDown12"
        Me.NumUpDown12.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown12.TabIndex = 27
        Me.NumUpDown12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(309, 230)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 21)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "W"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown11
        '
        Me.NumUpDown11.DecimalPlaces = 2
        Me.NumUpDown11.Location = New System.Drawing.Point(201, 230)
        Me.NumUpDown11.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown11.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown11.Name = "NumUpDown11"
        Me.NumUpDown11.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown11.TabIndex = 25
        Me.NumUpDown11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(173, 230)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 21)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "V"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown10
        '
        Me.NumUpDown10.DecimalPlaces = 2
        Me.NumUpDown10.Location = New System.Drawing.Point(65, 230)
        Me.NumUpDown10.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown10.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown10.Name = "NumUpDown10"
        Me.NumUpDown10.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown10.TabIndex = 23
        Me.NumUpDown10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(37, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 21)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "U"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown9
        '
        Me.NumUpDown9.DecimalPlaces = 2
        Me.NumUpDown9.Location = New System.Drawing.Point(337, 197)
        Me.NumUpDown9.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown9.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown9.Name = "NumUpDown9"
        Me.NumUpDown9.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown9.TabIndex = 21
        Me.NumUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(309, 197)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 21)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "T"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown8
        '
        Me.NumUpDown8.DecimalPlaces = 2
        Me.NumUpDown8.Location = New System.Drawing.Point(201, 197)
        Me.NumUpDown8.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown8.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown8.Name = "NumUpDown8"
        Me.NumUpDown8.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown8.TabIndex = 19
        Me.NumUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(173, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 21)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "S"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown7
        '
        Me.NumUpDown7.DecimalPlaces = 2
        Me.NumUpDown7.Location = New System.Drawing.Point(65, 197)
        Me.NumUpDown7.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown7.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown7.Name = "NumUpDown7"
        Me.NumUpDown7.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown7.TabIndex = 17
        Me.NumUpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(37, 197)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 21)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "R"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown6
        '
        Me.NumUpDown6.DecimalPlaces = 2
        Me.NumUpDown6.Location = New System.Drawing.Point(337, 164)
        Me.NumUpDown6.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumUpDown6.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NumUpDown6.Name = "NumUpDown6"
        Me.NumUpDown6.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown6.TabIndex = 15
        Me.NumUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(309, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 21)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "C"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown5
        '
        Me.NumUpDown5.DecimalPlaces = 2
        Me.NumUpDown5.Location = New System.Drawing.Point(201, 164)
        Me.NumUpDown5.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NumUpDown5.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.NumUpDown5.Name = "NumUpDown5"
        Me.NumUpDown5.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown5.TabIndex = 13
        Me.NumUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(173, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, 21)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "B"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown4
        '
        Me.NumUpDown4.DecimalPlaces = 2
        Me.NumUpDown4.Location = New System.Drawing.Point(65, 164)
        Me.NumUpDown4.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumUpDown4.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NumUpDown4.Name = "NumUpDown4"
        Me.NumUpDown4.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown4.TabIndex = 11
        Me.NumUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(37, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 21)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "A"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown3
        '
        Me.NumUpDown3.DecimalPlaces = 2
        Me.NumUpDown3.Location = New System.Drawing.Point(337, 131)
        Me.NumUpDown3.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown3.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown3.Name = "NumUpDown3"
        Me.NumUpDown3.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown3.TabIndex = 9
        Me.NumUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(309, 131)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 21)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Z"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown2
        '
        Me.NumUpDown2.DecimalPlaces = 2
        Me.NumUpDown2.Location = New System.Drawing.Point(201, 131)
        Me.NumUpDown2.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown2.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown2.Name = "NumUpDown2"
        Me.NumUpDown2.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown2.TabIndex = 7
        Me.NumUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(173, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 21)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Y"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(360, 306)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 35)
        Me.Button2.TabIndex = 39
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(261, 306)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(68, 35)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(188, 315)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(41, 16)
        Me.RadioButton4.TabIndex = 37
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "100"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(131, 315)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(35, 16)
        Me.RadioButton3.TabIndex = 36
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "10"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(80, 315)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(29, 16)
        Me.RadioButton2.TabIndex = 35
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "1"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(21, 315)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton1.TabIndex = 34
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "0.1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'NumUpDown1
        '
        Me.NumUpDown1.DecimalPlaces = 2
        Me.NumUpDown1.Location = New System.Drawing.Point(65, 131)
        Me.NumUpDown1.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown1.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown1.Name = "NumUpDown1"
        Me.NumUpDown1.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown1.TabIndex = 5
        Me.NumUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(37, 131)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 21)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 40)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "座標系"
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(88, 18)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(50, 16)
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "ワーク"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Location = New System.Drawing.Point(18, 18)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(57, 16)
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "ロボット"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 60)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(249, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ツール先端とカレントマーク距離"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(135, 18)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 23)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "RSTにセット"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(27, 18)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "XYZにセット"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(311, 70)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "走行軸固定"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(311, 92)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Text = "ABC固定"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'FrmParallel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 356)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.NumUpDown13)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.NumUpDown14)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.NumUpDown15)
        Me.Controls.Add(Me.Label15)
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
        Me.Controls.Add(Me.NumUpDown3)
        Me.Controls.Add(Me.Label3)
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
        Me.MaximizeBox = False
        Me.Name = "FrmParallel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmParallel"
        CType(Me.NumUpDown13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumUpDown13 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown14 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown15 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown12 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown11 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown10 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents NumUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
End Class
