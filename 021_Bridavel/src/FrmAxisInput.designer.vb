<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAxisInput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAxisInput))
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
        Me.NumUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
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
        Me.NumUpDown15 = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.NumUpDown14 = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.NumUpDown13 = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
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
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(37, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown1
        '
        Me.NumUpDown1.DecimalPlaces = 2
        Me.NumUpDown1.Location = New System.Drawing.Point(65, 31)
        Me.NumUpDown1.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown1.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown1.Name = "NumUpDown1"
        Me.NumUpDown1.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown1.TabIndex = 1
        Me.NumUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(131, 215)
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
        Me.RadioButton2.Location = New System.Drawing.Point(80, 215)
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
        Me.RadioButton1.Location = New System.Drawing.Point(21, 215)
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
        Me.RadioButton4.Location = New System.Drawing.Point(188, 215)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(41, 16)
        Me.RadioButton4.TabIndex = 43
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "100"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(261, 206)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(68, 35)
        Me.Button1.TabIndex = 44
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(360, 206)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 35)
        Me.Button2.TabIndex = 45
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'NumUpDown2
        '
        Me.NumUpDown2.DecimalPlaces = 2
        Me.NumUpDown2.Location = New System.Drawing.Point(201, 31)
        Me.NumUpDown2.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown2.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown2.Name = "NumUpDown2"
        Me.NumUpDown2.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown2.TabIndex = 3
        Me.NumUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(173, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Y"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown3
        '
        Me.NumUpDown3.DecimalPlaces = 2
        Me.NumUpDown3.Location = New System.Drawing.Point(337, 31)
        Me.NumUpDown3.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown3.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown3.Name = "NumUpDown3"
        Me.NumUpDown3.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown3.TabIndex = 5
        Me.NumUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(309, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 21)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Z"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown6
        '
        Me.NumUpDown6.DecimalPlaces = 2
        Me.NumUpDown6.Location = New System.Drawing.Point(337, 64)
        Me.NumUpDown6.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumUpDown6.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NumUpDown6.Name = "NumUpDown6"
        Me.NumUpDown6.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown6.TabIndex = 11
        Me.NumUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(309, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 21)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "C"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown5
        '
        Me.NumUpDown5.DecimalPlaces = 2
        Me.NumUpDown5.Location = New System.Drawing.Point(201, 64)
        Me.NumUpDown5.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NumUpDown5.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.NumUpDown5.Name = "NumUpDown5"
        Me.NumUpDown5.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown5.TabIndex = 9
        Me.NumUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(173, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, 21)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "B"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown4
        '
        Me.NumUpDown4.DecimalPlaces = 2
        Me.NumUpDown4.Location = New System.Drawing.Point(65, 64)
        Me.NumUpDown4.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumUpDown4.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NumUpDown4.Name = "NumUpDown4"
        Me.NumUpDown4.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown4.TabIndex = 7
        Me.NumUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(37, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 21)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "A"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown9
        '
        Me.NumUpDown9.DecimalPlaces = 2
        Me.NumUpDown9.Location = New System.Drawing.Point(337, 97)
        Me.NumUpDown9.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown9.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown9.Name = "NumUpDown9"
        Me.NumUpDown9.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown9.TabIndex = 17
        Me.NumUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(309, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 21)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "T"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown8
        '
        Me.NumUpDown8.DecimalPlaces = 2
        Me.NumUpDown8.Location = New System.Drawing.Point(201, 97)
        Me.NumUpDown8.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown8.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown8.Name = "NumUpDown8"
        Me.NumUpDown8.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown8.TabIndex = 15
        Me.NumUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(173, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 21)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "S"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown7
        '
        Me.NumUpDown7.DecimalPlaces = 2
        Me.NumUpDown7.Location = New System.Drawing.Point(65, 97)
        Me.NumUpDown7.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown7.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown7.Name = "NumUpDown7"
        Me.NumUpDown7.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown7.TabIndex = 13
        Me.NumUpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(37, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 21)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "R"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown12
        '
        Me.NumUpDown12.DecimalPlaces = 2
        Me.NumUpDown12.Location = New System.Drawing.Point(337, 130)
        Me.NumUpDown12.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown12.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown12.Name = "NumUpDown12"
        Me.NumUpDown12.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown12.TabIndex = 23
        Me.NumUpDown12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(309, 130)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 21)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "W"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown11
        '
        Me.NumUpDown11.DecimalPlaces = 2
        Me.NumUpDown11.Location = New System.Drawing.Point(201, 130)
        Me.NumUpDown11.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown11.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown11.Name = "NumUpDown11"
        Me.NumUpDown11.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown11.TabIndex = 21
        Me.NumUpDown11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(173, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 21)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "V"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown10
        '
        Me.NumUpDown10.DecimalPlaces = 2
        Me.NumUpDown10.Location = New System.Drawing.Point(65, 130)
        Me.NumUpDown10.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown10.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown10.Name = "NumUpDown10"
        Me.NumUpDown10.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown10.TabIndex = 19
        Me.NumUpDown10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(37, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 21)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "U"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown15
        '
        Me.NumUpDown15.DecimalPlaces = 2
        Me.NumUpDown15.Location = New System.Drawing.Point(337, 163)
        Me.NumUpDown15.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown15.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown15.Name = "NumUpDown15"
        Me.NumUpDown15.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown15.TabIndex = 29
        Me.NumUpDown15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(309, 163)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(22, 21)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "L"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown14
        '
        Me.NumUpDown14.DecimalPlaces = 2
        Me.NumUpDown14.Location = New System.Drawing.Point(201, 163)
        Me.NumUpDown14.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown14.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown14.Name = "NumUpDown14"
        Me.NumUpDown14.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown14.TabIndex = 27
        Me.NumUpDown14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(173, 163)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(22, 21)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "K"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDown13
        '
        Me.NumUpDown13.DecimalPlaces = 2
        Me.NumUpDown13.Location = New System.Drawing.Point(65, 163)
        Me.NumUpDown13.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NumUpDown13.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147352576})
        Me.NumUpDown13.Name = "NumUpDown13"
        Me.NumUpDown13.Size = New System.Drawing.Size(85, 19)
        Me.NumUpDown13.TabIndex = 25
        Me.NumUpDown13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(37, 163)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 21)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "J"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmAxisInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 256)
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
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAxisInput"
        Me.Text = "FrmShift"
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents NumUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown12 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown11 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown10 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown15 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown14 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents NumUpDown13 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
