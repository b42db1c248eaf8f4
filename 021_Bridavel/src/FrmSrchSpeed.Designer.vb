<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSrchSpeed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSrchSpeed))
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown9 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.NumUpDown11 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(18, 17)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'NumUpDown1
        '
        Me.NumUpDown1.Location = New System.Drawing.Point(132, 15)
        Me.NumUpDown1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown1.Name = "NumUpDown1"
        Me.NumUpDown1.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown1.TabIndex = 1
        Me.NumUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(18, 53)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'NumUpDown2
        '
        Me.NumUpDown2.Location = New System.Drawing.Point(132, 51)
        Me.NumUpDown2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown2.Name = "NumUpDown2"
        Me.NumUpDown2.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown2.TabIndex = 3
        Me.NumUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(18, 89)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox3.TabIndex = 4
        Me.CheckBox3.Text = "CheckBox3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'NumUpDown3
        '
        Me.NumUpDown3.Location = New System.Drawing.Point(132, 87)
        Me.NumUpDown3.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown3.Name = "NumUpDown3"
        Me.NumUpDown3.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown3.TabIndex = 5
        Me.NumUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(18, 125)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox4.TabIndex = 6
        Me.CheckBox4.Text = "CheckBox4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'NumUpDown4
        '
        Me.NumUpDown4.Location = New System.Drawing.Point(132, 123)
        Me.NumUpDown4.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown4.Name = "NumUpDown4"
        Me.NumUpDown4.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown4.TabIndex = 7
        Me.NumUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(18, 161)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox5.TabIndex = 8
        Me.CheckBox5.Text = "CheckBox5"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'NumUpDown5
        '
        Me.NumUpDown5.Location = New System.Drawing.Point(132, 159)
        Me.NumUpDown5.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown5.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown5.Name = "NumUpDown5"
        Me.NumUpDown5.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown5.TabIndex = 9
        Me.NumUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown5.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(18, 197)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox6.TabIndex = 10
        Me.CheckBox6.Text = "CheckBox6"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'NumUpDown6
        '
        Me.NumUpDown6.Location = New System.Drawing.Point(132, 195)
        Me.NumUpDown6.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown6.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown6.Name = "NumUpDown6"
        Me.NumUpDown6.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown6.TabIndex = 11
        Me.NumUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown6.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(18, 233)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox7.TabIndex = 12
        Me.CheckBox7.Text = "CheckBox7"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'NumUpDown7
        '
        Me.NumUpDown7.Location = New System.Drawing.Point(132, 231)
        Me.NumUpDown7.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown7.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown7.Name = "NumUpDown7"
        Me.NumUpDown7.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown7.TabIndex = 13
        Me.NumUpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown7.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(18, 269)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox8.TabIndex = 14
        Me.CheckBox8.Text = "CheckBox8"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'NumUpDown8
        '
        Me.NumUpDown8.Location = New System.Drawing.Point(132, 267)
        Me.NumUpDown8.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown8.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown8.Name = "NumUpDown8"
        Me.NumUpDown8.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown8.TabIndex = 15
        Me.NumUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown8.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(18, 305)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox9.TabIndex = 16
        Me.CheckBox9.Text = "CheckBox9"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'NumUpDown9
        '
        Me.NumUpDown9.Location = New System.Drawing.Point(132, 303)
        Me.NumUpDown9.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown9.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown9.Name = "NumUpDown9"
        Me.NumUpDown9.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown9.TabIndex = 17
        Me.NumUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown9.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(18, 341)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(88, 16)
        Me.CheckBox11.TabIndex = 20
        Me.CheckBox11.Text = "CheckBox11"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'NumUpDown11
        '
        Me.NumUpDown11.Location = New System.Drawing.Point(132, 339)
        Me.NumUpDown11.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDown11.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown11.Name = "NumUpDown11"
        Me.NumUpDown11.Size = New System.Drawing.Size(70, 19)
        Me.NumUpDown11.TabIndex = 21
        Me.NumUpDown11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumUpDown11.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(208, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "mm/s"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(208, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 12)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "mm/s"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(208, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "mm/s"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(208, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 12)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "mm/s"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(208, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 12)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "mm/s"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(208, 197)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 12)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "mm/s"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(208, 233)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 12)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "mm/s"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(208, 270)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 12)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "mm/s"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(208, 306)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 12)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "mm/s"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(208, 342)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 12)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "mm/s"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(180, 404)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 34)
        Me.Button2.TabIndex = 63
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(68, 404)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 34)
        Me.Button1.TabIndex = 62
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmSrchSpeed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 450)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumUpDown11)
        Me.Controls.Add(Me.CheckBox11)
        Me.Controls.Add(Me.NumUpDown9)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.NumUpDown8)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.NumUpDown7)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.NumUpDown6)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.NumUpDown5)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.NumUpDown4)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.NumUpDown3)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.NumUpDown2)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.NumUpDown1)
        Me.Controls.Add(Me.CheckBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSrchSpeed"
        Me.Text = "FrmSrchSpeed"
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDown11 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
End Class
