<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWeldCond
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWeldCond))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RadioBut1_2 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumUpDn2 = New System.Windows.Forms.NumericUpDown()
        Me.RadioBut1_1 = New System.Windows.Forms.RadioButton()
        Me.NumUpDn1 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioBut2_2 = New System.Windows.Forms.RadioButton()
        Me.RadioBut2_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CheckBox1_1 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CheckBox1_2 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox1_3 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBox1_4 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn1_5 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox1_5 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn1_4 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn1_1 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn1_3 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn1_2 = New System.Windows.Forms.NumericUpDown()
        Me.RadioBut1 = New System.Windows.Forms.RadioButton()
        Me.RadioBut2 = New System.Windows.Forms.RadioButton()
        Me.RadioBut3 = New System.Windows.Forms.RadioButton()
        Me.RadioBut4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CheckBox2_1 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBox2_2 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CheckBox2_3 = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBox2_4 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn2_5 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox2_5 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn2_4 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn2_1 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn2_3 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn2_2 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CheckBox3_1 = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CheckBox3_2 = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CheckBox3_3 = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CheckBox3_4 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn3_5 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox3_5 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn3_4 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn3_1 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn3_3 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn3_2 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.CheckBox4_1 = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CheckBox4_2 = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CheckBox4_3 = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CheckBox4_4 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn4_5 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox4_5 = New System.Windows.Forms.CheckBox()
        Me.NumUpDn4_4 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn4_1 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn4_3 = New System.Windows.Forms.NumericUpDown()
        Me.NumUpDn4_2 = New System.Windows.Forms.NumericUpDown()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumUpDn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumUpDn1_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn1_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn1_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn1_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.NumUpDn2_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn2_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn2_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn2_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn2_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumUpDn3_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn3_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn3_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn3_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn3_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumUpDn4_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn4_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn4_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn4_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDn4_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.RadioBut1_2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.NumUpDn2)
        Me.GroupBox1.Controls.Add(Me.RadioBut1_1)
        Me.GroupBox1.Controls.Add(Me.NumUpDn1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(417, 61)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "対象"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(376, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "A"
        '
        'RadioBut1_2
        '
        Me.RadioBut1_2.AutoSize = True
        Me.RadioBut1_2.Checked = True
        Me.RadioBut1_2.Location = New System.Drawing.Point(141, 29)
        Me.RadioBut1_2.Name = "RadioBut1_2"
        Me.RadioBut1_2.Size = New System.Drawing.Size(71, 16)
        Me.RadioBut1_2.TabIndex = 2
        Me.RadioBut1_2.TabStop = True
        Me.RadioBut1_2.Text = "電流範囲"
        Me.RadioBut1_2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(281, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "A -"
        '
        'NumUpDn2
        '
        Me.NumUpDn2.Location = New System.Drawing.Point(314, 28)
        Me.NumUpDn2.Name = "NumUpDn2"
        Me.NumUpDn2.Size = New System.Drawing.Size(56, 19)
        Me.NumUpDn2.TabIndex = 4
        Me.NumUpDn2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioBut1_1
        '
        Me.RadioBut1_1.AutoSize = True
        Me.RadioBut1_1.Location = New System.Drawing.Point(24, 29)
        Me.RadioBut1_1.Name = "RadioBut1_1"
        Me.RadioBut1_1.Size = New System.Drawing.Size(71, 16)
        Me.RadioBut1_1.TabIndex = 1
        Me.RadioBut1_1.Text = "全電流域"
        Me.RadioBut1_1.UseVisualStyleBackColor = True
        '
        'NumUpDn1
        '
        Me.NumUpDn1.Location = New System.Drawing.Point(219, 28)
        Me.NumUpDn1.Name = "NumUpDn1"
        Me.NumUpDn1.Size = New System.Drawing.Size(56, 19)
        Me.NumUpDn1.TabIndex = 3
        Me.NumUpDn1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioBut2_2)
        Me.GroupBox2.Controls.Add(Me.RadioBut2_1)
        Me.GroupBox2.Location = New System.Drawing.Point(447, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(240, 61)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "方法"
        '
        'RadioBut2_2
        '
        Me.RadioBut2_2.AutoSize = True
        Me.RadioBut2_2.Location = New System.Drawing.Point(158, 28)
        Me.RadioBut2_2.Name = "RadioBut2_2"
        Me.RadioBut2_2.Size = New System.Drawing.Size(47, 16)
        Me.RadioBut2_2.TabIndex = 6
        Me.RadioBut2_2.Text = "相対"
        Me.RadioBut2_2.UseVisualStyleBackColor = True
        '
        'RadioBut2_1
        '
        Me.RadioBut2_1.AutoSize = True
        Me.RadioBut2_1.Checked = True
        Me.RadioBut2_1.Location = New System.Drawing.Point(41, 28)
        Me.RadioBut2_1.Name = "RadioBut2_1"
        Me.RadioBut2_1.Size = New System.Drawing.Size(47, 16)
        Me.RadioBut2_1.TabIndex = 5
        Me.RadioBut2_1.TabStop = True
        Me.RadioBut2_1.Text = "絶対"
        Me.RadioBut2_1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.CheckBox1_1)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.CheckBox1_2)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.CheckBox1_3)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.CheckBox1_4)
        Me.GroupBox3.Controls.Add(Me.NumUpDn1_5)
        Me.GroupBox3.Controls.Add(Me.CheckBox1_5)
        Me.GroupBox3.Controls.Add(Me.NumUpDn1_4)
        Me.GroupBox3.Controls.Add(Me.NumUpDn1_1)
        Me.GroupBox3.Controls.Add(Me.NumUpDn1_3)
        Me.GroupBox3.Controls.Add(Me.NumUpDn1_2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 116)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(217, 181)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 118)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 12)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Sec"
        '
        'CheckBox1_1
        '
        Me.CheckBox1_1.AutoSize = True
        Me.CheckBox1_1.Location = New System.Drawing.Point(20, 18)
        Me.CheckBox1_1.Name = "CheckBox1_1"
        Me.CheckBox1_1.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1_1.TabIndex = 20
        Me.CheckBox1_1.Text = "電流"
        Me.CheckBox1_1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(156, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 12)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "mm/Min"
        '
        'CheckBox1_2
        '
        Me.CheckBox1_2.AutoSize = True
        Me.CheckBox1_2.Location = New System.Drawing.Point(20, 50)
        Me.CheckBox1_2.Name = "CheckBox1_2"
        Me.CheckBox1_2.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1_2.TabIndex = 22
        Me.CheckBox1_2.Text = "電圧"
        Me.CheckBox1_2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(156, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 12)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "V"
        '
        'CheckBox1_3
        '
        Me.CheckBox1_3.AutoSize = True
        Me.CheckBox1_3.Location = New System.Drawing.Point(20, 82)
        Me.CheckBox1_3.Name = "CheckBox1_3"
        Me.CheckBox1_3.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1_3.TabIndex = 24
        Me.CheckBox1_3.Text = "速度"
        Me.CheckBox1_3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(156, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "A"
        '
        'CheckBox1_4
        '
        Me.CheckBox1_4.AutoSize = True
        Me.CheckBox1_4.Location = New System.Drawing.Point(20, 114)
        Me.CheckBox1_4.Name = "CheckBox1_4"
        Me.CheckBox1_4.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1_4.TabIndex = 26
        Me.CheckBox1_4.Text = "時間"
        Me.CheckBox1_4.UseVisualStyleBackColor = True
        '
        'NumUpDn1_5
        '
        Me.NumUpDn1_5.Location = New System.Drawing.Point(94, 146)
        Me.NumUpDn1_5.Name = "NumUpDn1_5"
        Me.NumUpDn1_5.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn1_5.TabIndex = 29
        Me.NumUpDn1_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox1_5
        '
        Me.CheckBox1_5.AutoSize = True
        Me.CheckBox1_5.Location = New System.Drawing.Point(20, 146)
        Me.CheckBox1_5.Name = "CheckBox1_5"
        Me.CheckBox1_5.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1_5.TabIndex = 28
        Me.CheckBox1_5.Text = "電源"
        Me.CheckBox1_5.UseVisualStyleBackColor = True
        '
        'NumUpDn1_4
        '
        Me.NumUpDn1_4.Location = New System.Drawing.Point(94, 114)
        Me.NumUpDn1_4.Name = "NumUpDn1_4"
        Me.NumUpDn1_4.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn1_4.TabIndex = 27
        Me.NumUpDn1_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn1_1
        '
        Me.NumUpDn1_1.Location = New System.Drawing.Point(94, 16)
        Me.NumUpDn1_1.Name = "NumUpDn1_1"
        Me.NumUpDn1_1.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn1_1.TabIndex = 21
        Me.NumUpDn1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn1_3
        '
        Me.NumUpDn1_3.Location = New System.Drawing.Point(94, 82)
        Me.NumUpDn1_3.Name = "NumUpDn1_3"
        Me.NumUpDn1_3.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn1_3.TabIndex = 25
        Me.NumUpDn1_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn1_2
        '
        Me.NumUpDn1_2.Location = New System.Drawing.Point(94, 50)
        Me.NumUpDn1_2.Name = "NumUpDn1_2"
        Me.NumUpDn1_2.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn1_2.TabIndex = 23
        Me.NumUpDn1_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioBut1
        '
        Me.RadioBut1.AutoSize = True
        Me.RadioBut1.Location = New System.Drawing.Point(16, 99)
        Me.RadioBut1.Name = "RadioBut1"
        Me.RadioBut1.Size = New System.Drawing.Size(71, 16)
        Me.RadioBut1.TabIndex = 10
        Me.RadioBut1.Text = "溶接条件"
        Me.RadioBut1.UseVisualStyleBackColor = True
        '
        'RadioBut2
        '
        Me.RadioBut2.AutoSize = True
        Me.RadioBut2.Checked = True
        Me.RadioBut2.Location = New System.Drawing.Point(244, 99)
        Me.RadioBut2.Name = "RadioBut2"
        Me.RadioBut2.Size = New System.Drawing.Size(116, 16)
        Me.RadioBut2.TabIndex = 11
        Me.RadioBut2.TabStop = True
        Me.RadioBut2.Text = "溶接スロープ(前半)"
        Me.RadioBut2.UseVisualStyleBackColor = True
        '
        'RadioBut3
        '
        Me.RadioBut3.AutoSize = True
        Me.RadioBut3.Location = New System.Drawing.Point(472, 99)
        Me.RadioBut3.Name = "RadioBut3"
        Me.RadioBut3.Size = New System.Drawing.Size(116, 16)
        Me.RadioBut3.TabIndex = 12
        Me.RadioBut3.Text = "溶接スロープ(後半)"
        Me.RadioBut3.UseVisualStyleBackColor = True
        '
        'RadioBut4
        '
        Me.RadioBut4.AutoSize = True
        Me.RadioBut4.Location = New System.Drawing.Point(702, 99)
        Me.RadioBut4.Name = "RadioBut4"
        Me.RadioBut4.Size = New System.Drawing.Size(71, 16)
        Me.RadioBut4.TabIndex = 13
        Me.RadioBut4.Text = "溶接終了"
        Me.RadioBut4.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.CheckBox2_1)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.CheckBox2_2)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.CheckBox2_3)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.CheckBox2_4)
        Me.GroupBox4.Controls.Add(Me.NumUpDn2_5)
        Me.GroupBox4.Controls.Add(Me.CheckBox2_5)
        Me.GroupBox4.Controls.Add(Me.NumUpDn2_4)
        Me.GroupBox4.Controls.Add(Me.NumUpDn2_1)
        Me.GroupBox4.Controls.Add(Me.NumUpDn2_3)
        Me.GroupBox4.Controls.Add(Me.NumUpDn2_2)
        Me.GroupBox4.Location = New System.Drawing.Point(241, 116)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(217, 181)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(159, 150)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(23, 12)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "mm"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(159, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 12)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "mm"
        '
        'CheckBox2_1
        '
        Me.CheckBox2_1.AutoSize = True
        Me.CheckBox2_1.Location = New System.Drawing.Point(20, 18)
        Me.CheckBox2_1.Name = "CheckBox2_1"
        Me.CheckBox2_1.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox2_1.TabIndex = 30
        Me.CheckBox2_1.Text = "電流"
        Me.CheckBox2_1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(159, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 12)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "mm/Min"
        '
        'CheckBox2_2
        '
        Me.CheckBox2_2.AutoSize = True
        Me.CheckBox2_2.Location = New System.Drawing.Point(20, 50)
        Me.CheckBox2_2.Name = "CheckBox2_2"
        Me.CheckBox2_2.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox2_2.TabIndex = 32
        Me.CheckBox2_2.Text = "電圧"
        Me.CheckBox2_2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(159, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 12)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "V"
        '
        'CheckBox2_3
        '
        Me.CheckBox2_3.AutoSize = True
        Me.CheckBox2_3.Location = New System.Drawing.Point(20, 82)
        Me.CheckBox2_3.Name = "CheckBox2_3"
        Me.CheckBox2_3.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox2_3.TabIndex = 34
        Me.CheckBox2_3.Text = "速度"
        Me.CheckBox2_3.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(159, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 12)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "A"
        '
        'CheckBox2_4
        '
        Me.CheckBox2_4.AutoSize = True
        Me.CheckBox2_4.Location = New System.Drawing.Point(20, 114)
        Me.CheckBox2_4.Name = "CheckBox2_4"
        Me.CheckBox2_4.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox2_4.TabIndex = 36
        Me.CheckBox2_4.Text = "距離"
        Me.CheckBox2_4.UseVisualStyleBackColor = True
        '
        'NumUpDn2_5
        '
        Me.NumUpDn2_5.Location = New System.Drawing.Point(94, 146)
        Me.NumUpDn2_5.Name = "NumUpDn2_5"
        Me.NumUpDn2_5.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn2_5.TabIndex = 39
        Me.NumUpDn2_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox2_5
        '
        Me.CheckBox2_5.AutoSize = True
        Me.CheckBox2_5.Location = New System.Drawing.Point(20, 146)
        Me.CheckBox2_5.Name = "CheckBox2_5"
        Me.CheckBox2_5.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox2_5.TabIndex = 38
        Me.CheckBox2_5.Text = "振幅"
        Me.CheckBox2_5.UseVisualStyleBackColor = True
        '
        'NumUpDn2_4
        '
        Me.NumUpDn2_4.Location = New System.Drawing.Point(94, 114)
        Me.NumUpDn2_4.Name = "NumUpDn2_4"
        Me.NumUpDn2_4.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn2_4.TabIndex = 37
        Me.NumUpDn2_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn2_1
        '
        Me.NumUpDn2_1.Location = New System.Drawing.Point(94, 16)
        Me.NumUpDn2_1.Name = "NumUpDn2_1"
        Me.NumUpDn2_1.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn2_1.TabIndex = 31
        Me.NumUpDn2_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn2_3
        '
        Me.NumUpDn2_3.Location = New System.Drawing.Point(94, 82)
        Me.NumUpDn2_3.Name = "NumUpDn2_3"
        Me.NumUpDn2_3.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn2_3.TabIndex = 35
        Me.NumUpDn2_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn2_2
        '
        Me.NumUpDn2_2.Location = New System.Drawing.Point(94, 50)
        Me.NumUpDn2_2.Name = "NumUpDn2_2"
        Me.NumUpDn2_2.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn2_2.TabIndex = 33
        Me.NumUpDn2_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.CheckBox3_1)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.CheckBox3_2)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.CheckBox3_3)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.CheckBox3_4)
        Me.GroupBox5.Controls.Add(Me.NumUpDn3_5)
        Me.GroupBox5.Controls.Add(Me.CheckBox3_5)
        Me.GroupBox5.Controls.Add(Me.NumUpDn3_4)
        Me.GroupBox5.Controls.Add(Me.NumUpDn3_1)
        Me.GroupBox5.Controls.Add(Me.NumUpDn3_3)
        Me.GroupBox5.Controls.Add(Me.NumUpDn3_2)
        Me.GroupBox5.Location = New System.Drawing.Point(470, 116)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(217, 181)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(162, 150)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 12)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "mm"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(162, 118)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 12)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "mm"
        '
        'CheckBox3_1
        '
        Me.CheckBox3_1.AutoSize = True
        Me.CheckBox3_1.Location = New System.Drawing.Point(20, 18)
        Me.CheckBox3_1.Name = "CheckBox3_1"
        Me.CheckBox3_1.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox3_1.TabIndex = 40
        Me.CheckBox3_1.Text = "電流"
        Me.CheckBox3_1.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(162, 86)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 12)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "mm/Min"
        '
        'CheckBox3_2
        '
        Me.CheckBox3_2.AutoSize = True
        Me.CheckBox3_2.Location = New System.Drawing.Point(20, 50)
        Me.CheckBox3_2.Name = "CheckBox3_2"
        Me.CheckBox3_2.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox3_2.TabIndex = 42
        Me.CheckBox3_2.Text = "電圧"
        Me.CheckBox3_2.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(162, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 12)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "V"
        '
        'CheckBox3_3
        '
        Me.CheckBox3_3.AutoSize = True
        Me.CheckBox3_3.Location = New System.Drawing.Point(20, 82)
        Me.CheckBox3_3.Name = "CheckBox3_3"
        Me.CheckBox3_3.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox3_3.TabIndex = 44
        Me.CheckBox3_3.Text = "速度"
        Me.CheckBox3_3.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(162, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(13, 12)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "A"
        '
        'CheckBox3_4
        '
        Me.CheckBox3_4.AutoSize = True
        Me.CheckBox3_4.Location = New System.Drawing.Point(20, 114)
        Me.CheckBox3_4.Name = "CheckBox3_4"
        Me.CheckBox3_4.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox3_4.TabIndex = 46
        Me.CheckBox3_4.Text = "距離"
        Me.CheckBox3_4.UseVisualStyleBackColor = True
        '
        'NumUpDn3_5
        '
        Me.NumUpDn3_5.Location = New System.Drawing.Point(94, 146)
        Me.NumUpDn3_5.Name = "NumUpDn3_5"
        Me.NumUpDn3_5.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn3_5.TabIndex = 49
        Me.NumUpDn3_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox3_5
        '
        Me.CheckBox3_5.AutoSize = True
        Me.CheckBox3_5.Location = New System.Drawing.Point(20, 146)
        Me.CheckBox3_5.Name = "CheckBox3_5"
        Me.CheckBox3_5.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox3_5.TabIndex = 48
        Me.CheckBox3_5.Text = "振幅"
        Me.CheckBox3_5.UseVisualStyleBackColor = True
        '
        'NumUpDn3_4
        '
        Me.NumUpDn3_4.Location = New System.Drawing.Point(94, 114)
        Me.NumUpDn3_4.Name = "NumUpDn3_4"
        Me.NumUpDn3_4.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn3_4.TabIndex = 47
        Me.NumUpDn3_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn3_1
        '
        Me.NumUpDn3_1.Location = New System.Drawing.Point(94, 16)
        Me.NumUpDn3_1.Name = "NumUpDn3_1"
        Me.NumUpDn3_1.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn3_1.TabIndex = 41
        Me.NumUpDn3_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn3_3
        '
        Me.NumUpDn3_3.Location = New System.Drawing.Point(94, 82)
        Me.NumUpDn3_3.Name = "NumUpDn3_3"
        Me.NumUpDn3_3.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn3_3.TabIndex = 45
        Me.NumUpDn3_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn3_2
        '
        Me.NumUpDn3_2.Location = New System.Drawing.Point(94, 50)
        Me.NumUpDn3_2.Name = "NumUpDn3_2"
        Me.NumUpDn3_2.Size = New System.Drawing.Size(65, 19)
        Me.NumUpDn3_2.TabIndex = 43
        Me.NumUpDn3_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBox4_1)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.CheckBox4_2)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.CheckBox4_3)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.CheckBox4_4)
        Me.GroupBox6.Controls.Add(Me.NumUpDn4_5)
        Me.GroupBox6.Controls.Add(Me.CheckBox4_5)
        Me.GroupBox6.Controls.Add(Me.NumUpDn4_4)
        Me.GroupBox6.Controls.Add(Me.NumUpDn4_1)
        Me.GroupBox6.Controls.Add(Me.NumUpDn4_3)
        Me.GroupBox6.Controls.Add(Me.NumUpDn4_2)
        Me.GroupBox6.Location = New System.Drawing.Point(699, 116)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(192, 181)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.TabStop = False
        '
        'CheckBox4_1
        '
        Me.CheckBox4_1.AutoSize = True
        Me.CheckBox4_1.Location = New System.Drawing.Point(20, 18)
        Me.CheckBox4_1.Name = "CheckBox4_1"
        Me.CheckBox4_1.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox4_1.TabIndex = 50
        Me.CheckBox4_1.Text = "電流"
        Me.CheckBox4_1.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(156, 86)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 12)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "Sec"
        '
        'CheckBox4_2
        '
        Me.CheckBox4_2.AutoSize = True
        Me.CheckBox4_2.Location = New System.Drawing.Point(20, 50)
        Me.CheckBox4_2.Name = "CheckBox4_2"
        Me.CheckBox4_2.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox4_2.TabIndex = 52
        Me.CheckBox4_2.Text = "電圧"
        Me.CheckBox4_2.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(156, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 12)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "V"
        '
        'CheckBox4_3
        '
        Me.CheckBox4_3.AutoSize = True
        Me.CheckBox4_3.Location = New System.Drawing.Point(20, 82)
        Me.CheckBox4_3.Name = "CheckBox4_3"
        Me.CheckBox4_3.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox4_3.TabIndex = 54
        Me.CheckBox4_3.Text = "時間"
        Me.CheckBox4_3.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(156, 21)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(13, 12)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "A"
        '
        'CheckBox4_4
        '
        Me.CheckBox4_4.AutoSize = True
        Me.CheckBox4_4.Location = New System.Drawing.Point(20, 114)
        Me.CheckBox4_4.Name = "CheckBox4_4"
        Me.CheckBox4_4.Size = New System.Drawing.Size(67, 16)
        Me.CheckBox4_4.TabIndex = 56
        Me.CheckBox4_4.Text = "補正ｸﾘｱ"
        Me.CheckBox4_4.UseVisualStyleBackColor = True
        '
        'NumUpDn4_5
        '
        Me.NumUpDn4_5.Location = New System.Drawing.Point(94, 146)
        Me.NumUpDn4_5.Name = "NumUpDn4_5"
        Me.NumUpDn4_5.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn4_5.TabIndex = 59
        Me.NumUpDn4_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox4_5
        '
        Me.CheckBox4_5.AutoSize = True
        Me.CheckBox4_5.Location = New System.Drawing.Point(20, 146)
        Me.CheckBox4_5.Name = "CheckBox4_5"
        Me.CheckBox4_5.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox4_5.TabIndex = 58
        Me.CheckBox4_5.Text = "電源"
        Me.CheckBox4_5.UseVisualStyleBackColor = True
        '
        'NumUpDn4_4
        '
        Me.NumUpDn4_4.Location = New System.Drawing.Point(94, 114)
        Me.NumUpDn4_4.Name = "NumUpDn4_4"
        Me.NumUpDn4_4.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn4_4.TabIndex = 57
        Me.NumUpDn4_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn4_1
        '
        Me.NumUpDn4_1.Location = New System.Drawing.Point(94, 16)
        Me.NumUpDn4_1.Name = "NumUpDn4_1"
        Me.NumUpDn4_1.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn4_1.TabIndex = 51
        Me.NumUpDn4_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn4_3
        '
        Me.NumUpDn4_3.Location = New System.Drawing.Point(94, 82)
        Me.NumUpDn4_3.Name = "NumUpDn4_3"
        Me.NumUpDn4_3.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn4_3.TabIndex = 55
        Me.NumUpDn4_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumUpDn4_2
        '
        Me.NumUpDn4_2.Location = New System.Drawing.Point(94, 50)
        Me.NumUpDn4_2.Name = "NumUpDn4_2"
        Me.NumUpDn4_2.Size = New System.Drawing.Size(60, 19)
        Me.NumUpDn4_2.TabIndex = 53
        Me.NumUpDn4_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(699, 317)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 34)
        Me.Button1.TabIndex = 60
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(811, 317)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 34)
        Me.Button2.TabIndex = 61
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FrmWeldCond
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(909, 363)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.RadioBut4)
        Me.Controls.Add(Me.RadioBut3)
        Me.Controls.Add(Me.RadioBut2)
        Me.Controls.Add(Me.RadioBut1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmWeldCond"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumUpDn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumUpDn1_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn1_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn1_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn1_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.NumUpDn2_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn2_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn2_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn2_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn2_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumUpDn3_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn3_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn3_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn3_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn3_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.NumUpDn4_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn4_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn4_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn4_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDn4_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadioBut1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumUpDn2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioBut1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents NumUpDn1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioBut2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBut2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1_1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1_3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1_4 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn1_5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox1_5 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn1_4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn1_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn1_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn1_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioBut1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBut2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBut3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBut4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2_1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2_3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2_4 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn2_5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox2_5 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn2_4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn2_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn2_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn2_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3_1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3_3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3_4 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn3_5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox3_5 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn3_4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn3_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn3_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn3_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox4_1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4_3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4_4 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn4_5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox4_5 As System.Windows.Forms.CheckBox
    Friend WithEvents NumUpDn4_4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn4_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn4_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDn4_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
