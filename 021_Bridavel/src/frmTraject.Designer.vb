Partial Class frmTraject
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTraject))
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.send_posi = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Collisionchk = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Msg = New System.Windows.Forms.Label()
        Me.MsgLabel = New System.Windows.Forms.Label()
        Me.minCT = New System.Windows.Forms.Label()
        Me.WorkAngle = New System.Windows.Forms.CheckBox()
        Me.MakeMidPoint = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.nowCT = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TrackBarLAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarKAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarJAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarWAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarVAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarUAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarTAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarSAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBarRAxis = New System.Windows.Forms.TrackBar()
        Me.TrackBar6Axis = New System.Windows.Forms.TrackBar()
        Me.lstPos = New System.Windows.Forms.ListBox()
        Me.imgPos = New System.Windows.Forms.ImageList(Me.components)
        Me._tlbPos_Btn5 = New System.Windows.Forms.Button()
        Me._tlbPos_Btn4 = New System.Windows.Forms.Button()
        Me._tlbPos_Btn3 = New System.Windows.Forms.Button()
        Me._tlbPos_Btn2 = New System.Windows.Forms.Button()
        Me._tlbPos_Btn1 = New System.Windows.Forms.Button()
        Me.ChangeJL = New System.Windows.Forms.Button()
        Me.GroupBoxDisplayMode = New System.Windows.Forms.GroupBox()
        Me.RadioButtonCorrect = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAdd = New System.Windows.Forms.RadioButton()
        Me.MakeMidPoint_ = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckCollision2 = New System.Windows.Forms.Button()
        Me.RealTimeCheck = New System.Windows.Forms.CheckBox()
        Me.GroupBoxMotion = New System.Windows.Forms.GroupBox()
        Me.RadioButtonJMove = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSMove = New System.Windows.Forms.RadioButton()
        Me.VisibleAxis = New System.Windows.Forms.CheckBox()
        Me.LineWeightVal = New System.Windows.Forms.NumericUpDown()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.TrackBarLAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarKAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarJAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarWAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarVAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarUAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarTAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarSAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarRAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar6Axis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxDisplayMode.SuspendLayout()
        Me.GroupBoxMotion.SuspendLayout()
        CType(Me.LineWeightVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrackBar1
        '
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.Location = New System.Drawing.Point(11, 11)
        Me.TrackBar1.Maximum = 0
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(355, 45)
        Me.TrackBar1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(87, 31)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "開始点登録"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(14, 86)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(78, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "軌跡計算"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'send_posi
        '
        Me.send_posi.Location = New System.Drawing.Point(98, 433)
        Me.send_posi.Name = "send_posi"
        Me.send_posi.Size = New System.Drawing.Size(136, 23)
        Me.send_posi.TabIndex = 3
        Me.send_posi.Text = "コントローラに位置送信"
        Me.send_posi.UseVisualStyleBackColor = True
        Me.send_posi.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"各軸", "直線"})
        Me.ComboBox1.Location = New System.Drawing.Point(367, 61)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(54, MIN_HOKAN)
        Me.ComboBox1.TabIndex = 4
        Me.ComboBox1.Visible = False
        '
        'Collisionchk
        '
        Me.Collisionchk.AutoSize = True
        Me.Collisionchk.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Collisionchk.Location = New System.Drawing.Point(6, 40)
        Me.Collisionchk.Name = "Collisionchk"
        Me.Collisionchk.Size = New System.Drawing.Size(127, 17)
        Me.Collisionchk.TabIndex = 5
        Me.Collisionchk.Text = "干渉チェック（試験）"
        Me.Collisionchk.UseVisualStyleBackColor = True
        Me.Collisionchk.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(23, 39)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(330, TR_DIST)
        Me.PictureBox1.TabIndex = 55
        Me.PictureBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(132, 261)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(87, 31)
        Me.Button2.TabIndex = 56
        Me.Button2.Text = "干渉チェック(旧)"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Msg
        '
        Me.Msg.AutoSize = True
        Me.Msg.Location = New System.Drawing.Point(96, 12)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(45, 12)
        Me.Msg.TabIndex = 57
        Me.Msg.Text = "         _"
        '
        'MsgLabel
        '
        Me.MsgLabel.AutoSize = True
        Me.MsgLabel.Location = New System.Drawing.Point(144, 82)
        Me.MsgLabel.Name = "MsgLabel"
        Me.MsgLabel.Size = New System.Drawing.Size(52, 12)
        Me.MsgLabel.TabIndex = 60
        Me.MsgLabel.Text = "SlowAxis"
        '
        'minCT
        '
        Me.minCT.AutoSize = True
        Me.minCT.Location = New System.Drawing.Point(143, 61)
        Me.minCT.Name = "minCT"
        Me.minCT.Size = New System.Drawing.Size(53, 12)
        Me.minCT.TabIndex = 60
        Me.minCT.Text = "最短予測"
        '
        'WorkAngle
        '
        Me.WorkAngle.AutoSize = True
        Me.WorkAngle.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WorkAngle.Location = New System.Drawing.Point(278, 88)
        Me.WorkAngle.Name = "WorkAngle"
        Me.WorkAngle.Size = New System.Drawing.Size(109, 16)
        Me.WorkAngle.TabIndex = 2
        Me.WorkAngle.Text = "ワーク座標で表示"
        Me.WorkAngle.UseVisualStyleBackColor = True
        '
        'MakeMidPoint
        '
        Me.MakeMidPoint.Location = New System.Drawing.Point(132, 35)
        Me.MakeMidPoint.Name = "MakeMidPoint"
        Me.MakeMidPoint.Size = New System.Drawing.Size(75, 23)
        Me.MakeMidPoint.TabIndex = 61
        Me.MakeMidPoint.Text = "中間点作成"
        Me.MakeMidPoint.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(6, 6)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(120, 172)
        Me.ListBox1.TabIndex = 62
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(132, 6)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 63
        Me.Button3.Text = "位置上書き"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(327, 236)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(295, 684)
        Me.TabControl1.TabIndex = 64
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Collisionchk)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.Msg)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(287, 658)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.nowCT)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.TrackBarLAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarKAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarJAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarWAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarVAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarUAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarTAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarSAxis)
        Me.TabPage2.Controls.Add(Me.TrackBarRAxis)
        Me.TabPage2.Controls.Add(Me.TrackBar6Axis)
        Me.TabPage2.Controls.Add(Me.ListBox1)
        Me.TabPage2.Controls.Add(Me.MakeMidPoint)
        Me.TabPage2.Controls.Add(Me.MsgLabel)
        Me.TabPage2.Controls.Add(Me.minCT)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(287, 658)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'nowCT
        '
        Me.nowCT.AutoSize = True
        Me.nowCT.Location = New System.Drawing.Point(144, 111)
        Me.nowCT.Name = "nowCT"
        Me.nowCT.Size = New System.Drawing.Size(29, 12)
        Me.nowCT.TabIndex = 84
        Me.nowCT.Text = "予測"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 447)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 12)
        Me.Label14.TabIndex = 83
        Me.Label14.Text = "W"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 491)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(12, 12)
        Me.Label13.TabIndex = 81
        Me.Label13.Text = "J"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 12)
        Me.Label7.TabIndex = 80
        Me.Label7.Text = "6"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 359)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 12)
        Me.Label12.TabIndex = 79
        Me.Label12.Text = "U"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 315)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 12)
        Me.Label11.TabIndex = 78
        Me.Label11.Text = "T"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 579)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(11, 12)
        Me.Label15.TabIndex = 77
        Me.Label15.Text = "L"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 535)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 76
        Me.Label10.Text = "K"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 227)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 12)
        Me.Label9.TabIndex = 75
        Me.Label9.Text = "R"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 271)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 12)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "S"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 403)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 12)
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "V"
        '
        'TrackBarLAxis
        '
        Me.TrackBarLAxis.Location = New System.Drawing.Point(36, 588)
        Me.TrackBarLAxis.Name = "TrackBarLAxis"
        Me.TrackBarLAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarLAxis.TabIndex = 72
        Me.TrackBarLAxis.TabStop = False
        '
        'TrackBarKAxis
        '
        Me.TrackBarKAxis.Location = New System.Drawing.Point(36, 543)
        Me.TrackBarKAxis.Name = "TrackBarKAxis"
        Me.TrackBarKAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarKAxis.TabIndex = 71
        Me.TrackBarKAxis.TabStop = False
        '
        'TrackBarJAxis
        '
        Me.TrackBarJAxis.Location = New System.Drawing.Point(36, 498)
        Me.TrackBarJAxis.Name = "TrackBarJAxis"
        Me.TrackBarJAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarJAxis.TabIndex = 70
        Me.TrackBarJAxis.TabStop = False
        '
        'TrackBarWAxis
        '
        Me.TrackBarWAxis.Location = New System.Drawing.Point(36, 453)
        Me.TrackBarWAxis.Name = "TrackBarWAxis"
        Me.TrackBarWAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarWAxis.TabIndex = 69
        Me.TrackBarWAxis.TabStop = False
        '
        'TrackBarVAxis
        '
        Me.TrackBarVAxis.Location = New System.Drawing.Point(36, 408)
        Me.TrackBarVAxis.Name = "TrackBarVAxis"
        Me.TrackBarVAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarVAxis.TabIndex = 68
        Me.TrackBarVAxis.TabStop = False
        '
        'TrackBarUAxis
        '
        Me.TrackBarUAxis.Location = New System.Drawing.Point(36, 363)
        Me.TrackBarUAxis.Name = "TrackBarUAxis"
        Me.TrackBarUAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarUAxis.TabIndex = 67
        Me.TrackBarUAxis.TabStop = False
        '
        'TrackBarTAxis
        '
        Me.TrackBarTAxis.Location = New System.Drawing.Point(36, 318)
        Me.TrackBarTAxis.Name = "TrackBarTAxis"
        Me.TrackBarTAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarTAxis.TabIndex = 66
        Me.TrackBarTAxis.TabStop = False
        '
        'TrackBarSAxis
        '
        Me.TrackBarSAxis.Location = New System.Drawing.Point(36, 273)
        Me.TrackBarSAxis.Name = "TrackBarSAxis"
        Me.TrackBarSAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarSAxis.TabIndex = 65
        Me.TrackBarSAxis.TabStop = False
        '
        'TrackBarRAxis
        '
        Me.TrackBarRAxis.Location = New System.Drawing.Point(36, 228)
        Me.TrackBarRAxis.Name = "TrackBarRAxis"
        Me.TrackBarRAxis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarRAxis.TabIndex = 73
        Me.TrackBarRAxis.TabStop = False
        '
        'TrackBar6Axis
        '
        Me.TrackBar6Axis.Location = New System.Drawing.Point(36, 183)
        Me.TrackBar6Axis.Name = "TrackBar6Axis"
        Me.TrackBar6Axis.Size = New System.Drawing.Size(160, 45)
        Me.TrackBar6Axis.TabIndex = 64
        Me.TrackBar6Axis.TabStop = False
        '
        'lstPos
        '
        Me.lstPos.BackColor = System.Drawing.SystemColors.Window
        Me.lstPos.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstPos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPos.Location = New System.Drawing.Point(12, 112)
        Me.lstPos.Name = "lstPos"
        Me.lstPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPos.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPos.Size = New System.Drawing.Size(130, 108)
        Me.lstPos.TabIndex = 65
        '
        'imgPos
        '
        Me.imgPos.ImageStream = CType(resources.GetObject("imgPos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPos.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imgPos.Images.SetKeyName(0, "")
        Me.imgPos.Images.SetKeyName(1, "")
        Me.imgPos.Images.SetKeyName(2, "")
        Me.imgPos.Images.SetKeyName(3, "")
        Me.imgPos.Images.SetKeyName(4, "")
        Me.imgPos.Images.SetKeyName(5, "")
        '
        '_tlbPos_Btn5
        '
        Me._tlbPos_Btn5.ImageIndex = 5
        Me._tlbPos_Btn5.ImageList = Me.imgPos
        Me._tlbPos_Btn5.Location = New System.Drawing.Point(272, 236)
        Me._tlbPos_Btn5.Name = "_tlbPos_Btn5"
        Me._tlbPos_Btn5.Size = New System.Drawing.Size(26, 26)
        Me._tlbPos_Btn5.TabIndex = 70
        Me._tlbPos_Btn5.TabStop = False
        Me._tlbPos_Btn5.UseVisualStyleBackColor = True
        '
        '_tlbPos_Btn4
        '
        Me._tlbPos_Btn4.ImageIndex = 4
        Me._tlbPos_Btn4.ImageList = Me.imgPos
        Me._tlbPos_Btn4.Location = New System.Drawing.Point(246, 236)
        Me._tlbPos_Btn4.Name = "_tlbPos_Btn4"
        Me._tlbPos_Btn4.Size = New System.Drawing.Size(26, 26)
        Me._tlbPos_Btn4.TabIndex = 69
        Me._tlbPos_Btn4.TabStop = False
        Me._tlbPos_Btn4.UseVisualStyleBackColor = True
        '
        '_tlbPos_Btn3
        '
        Me._tlbPos_Btn3.ImageIndex = 3
        Me._tlbPos_Btn3.ImageList = Me.imgPos
        Me._tlbPos_Btn3.Location = New System.Drawing.Point(63, 82)
        Me._tlbPos_Btn3.Name = "_tlbPos_Btn3"
        Me._tlbPos_Btn3.Size = New System.Drawing.Size(26, 26)
        Me._tlbPos_Btn3.TabIndex = 68
        Me._tlbPos_Btn3.TabStop = False
        Me._tlbPos_Btn3.UseVisualStyleBackColor = True
        '
        '_tlbPos_Btn2
        '
        Me._tlbPos_Btn2.ImageIndex = 2
        Me._tlbPos_Btn2.ImageList = Me.imgPos
        Me._tlbPos_Btn2.Location = New System.Drawing.Point(37, 82)
        Me._tlbPos_Btn2.Name = "_tlbPos_Btn2"
        Me._tlbPos_Btn2.Size = New System.Drawing.Size(26, 26)
        Me._tlbPos_Btn2.TabIndex = 67
        Me._tlbPos_Btn2.TabStop = False
        Me._tlbPos_Btn2.UseVisualStyleBackColor = True
        '
        '_tlbPos_Btn1
        '
        Me._tlbPos_Btn1.ImageIndex = 0
        Me._tlbPos_Btn1.ImageList = Me.imgPos
        Me._tlbPos_Btn1.Location = New System.Drawing.Point(11, 82)
        Me._tlbPos_Btn1.Name = "_tlbPos_Btn1"
        Me._tlbPos_Btn1.Size = New System.Drawing.Size(26, 26)
        Me._tlbPos_Btn1.TabIndex = 66
        Me._tlbPos_Btn1.TabStop = False
        Me._tlbPos_Btn1.UseVisualStyleBackColor = True
        '
        'ChangeJL
        '
        Me.ChangeJL.Location = New System.Drawing.Point(90, 82)
        Me.ChangeJL.Name = "ChangeJL"
        Me.ChangeJL.Size = New System.Drawing.Size(38, 26)
        Me.ChangeJL.TabIndex = 71
        Me.ChangeJL.Text = "J⇔L"
        Me.ChangeJL.UseVisualStyleBackColor = True
        '
        'GroupBoxDisplayMode
        '
        Me.GroupBoxDisplayMode.Controls.Add(Me.RadioButtonCorrect)
        Me.GroupBoxDisplayMode.Controls.Add(Me.RadioButtonAdd)
        Me.GroupBoxDisplayMode.Location = New System.Drawing.Point(278, 112)
        Me.GroupBoxDisplayMode.Name = "GroupBoxDisplayMode"
        Me.GroupBoxDisplayMode.Size = New System.Drawing.Size(155, 68)
        Me.GroupBoxDisplayMode.TabIndex = 73
        Me.GroupBoxDisplayMode.TabStop = False
        Me.GroupBoxDisplayMode.Text = "軌跡表示モード"
        '
        'RadioButtonCorrect
        '
        Me.RadioButtonCorrect.AutoSize = True
        Me.RadioButtonCorrect.Checked = True
        Me.RadioButtonCorrect.Location = New System.Drawing.Point(6, 18)
        Me.RadioButtonCorrect.Name = "RadioButtonCorrect"
        Me.RadioButtonCorrect.Size = New System.Drawing.Size(47, 16)
        Me.RadioButtonCorrect.TabIndex = 0
        Me.RadioButtonCorrect.TabStop = True
        Me.RadioButtonCorrect.Text = "訂正"
        Me.RadioButtonCorrect.UseVisualStyleBackColor = True
        '
        'RadioButtonAdd
        '
        Me.RadioButtonAdd.AutoSize = True
        Me.RadioButtonAdd.Location = New System.Drawing.Point(6, 40)
        Me.RadioButtonAdd.Name = "RadioButtonAdd"
        Me.RadioButtonAdd.Size = New System.Drawing.Size(47, 16)
        Me.RadioButtonAdd.TabIndex = 0
        Me.RadioButtonAdd.Text = "追加"
        Me.RadioButtonAdd.UseVisualStyleBackColor = True
        '
        'MakeMidPoint_
        '
        Me.MakeMidPoint_.Location = New System.Drawing.Point(148, 82)
        Me.MakeMidPoint_.Name = "MakeMidPoint_"
        Me.MakeMidPoint_.Size = New System.Drawing.Size(124, 26)
        Me.MakeMidPoint_.TabIndex = 71
        Me.MakeMidPoint_.Text = "中間点作成"
        Me.MakeMidPoint_.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(278, 190)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 74
        Me.Button6.Text = "HELP"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(246, 295)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 75
        Me.Button4.Text = "軌跡計算"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'CheckCollision2
        '
        Me.CheckCollision2.Location = New System.Drawing.Point(148, 190)
        Me.CheckCollision2.Name = "CheckCollision2"
        Me.CheckCollision2.Size = New System.Drawing.Size(124, 23)
        Me.CheckCollision2.TabIndex = 76
        Me.CheckCollision2.Text = "干渉チェック"
        Me.CheckCollision2.UseVisualStyleBackColor = True
        '
        'RealTimeCheck
        '
        Me.RealTimeCheck.AutoSize = True
        Me.RealTimeCheck.Checked = True
        Me.RealTimeCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RealTimeCheck.Location = New System.Drawing.Point(11, 65)
        Me.RealTimeCheck.Name = "RealTimeCheck"
        Me.RealTimeCheck.Size = New System.Drawing.Size(101, 16)
        Me.RealTimeCheck.TabIndex = 77
        Me.RealTimeCheck.Text = "リアルタイム軌跡"
        Me.RealTimeCheck.UseVisualStyleBackColor = True
        '
        'GroupBoxMotion
        '
        Me.GroupBoxMotion.Controls.Add(Me.RadioButtonJMove)
        Me.GroupBoxMotion.Controls.Add(Me.RadioButtonSMove)
        Me.GroupBoxMotion.Location = New System.Drawing.Point(148, 112)
        Me.GroupBoxMotion.Name = "GroupBoxMotion"
        Me.GroupBoxMotion.Size = New System.Drawing.Size(124, 68)
        Me.GroupBoxMotion.TabIndex = 74
        Me.GroupBoxMotion.TabStop = False
        Me.GroupBoxMotion.Text = "動作種類"
        '
        'RadioButtonJMove
        '
        Me.RadioButtonJMove.AutoSize = True
        Me.RadioButtonJMove.Checked = True
        Me.RadioButtonJMove.Location = New System.Drawing.Point(6, 18)
        Me.RadioButtonJMove.Name = "RadioButtonJMove"
        Me.RadioButtonJMove.Size = New System.Drawing.Size(47, 16)
        Me.RadioButtonJMove.TabIndex = 0
        Me.RadioButtonJMove.TabStop = True
        Me.RadioButtonJMove.Text = "各軸"
        Me.RadioButtonJMove.UseVisualStyleBackColor = True
        '
        'RadioButtonSMove
        '
        Me.RadioButtonSMove.AutoSize = True
        Me.RadioButtonSMove.Location = New System.Drawing.Point(6, 40)
        Me.RadioButtonSMove.Name = "RadioButtonSMove"
        Me.RadioButtonSMove.Size = New System.Drawing.Size(47, 16)
        Me.RadioButtonSMove.TabIndex = 0
        Me.RadioButtonSMove.Text = "直線"
        Me.RadioButtonSMove.UseVisualStyleBackColor = True
        '
        'VisibleAxis
        '
        Me.VisibleAxis.AutoSize = True
        Me.VisibleAxis.Location = New System.Drawing.Point(148, 65)
        Me.VisibleAxis.Name = "VisibleAxis"
        Me.VisibleAxis.Size = New System.Drawing.Size(111, 16)
        Me.VisibleAxis.TabIndex = 78
        Me.VisibleAxis.Text = "アーム軌跡の表示"
        Me.VisibleAxis.UseVisualStyleBackColor = True
        '
        'LineWeightVal
        '
        Me.LineWeightVal.Location = New System.Drawing.Point(295, 64)
        Me.LineWeightVal.Name = "LineWeightVal"
        Me.LineWeightVal.Size = New System.Drawing.Size(53, 19)
        Me.LineWeightVal.TabIndex = 79
        Me.LineWeightVal.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'frmTraject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(445, 229)
        Me.Controls.Add(Me.LineWeightVal)
        Me.Controls.Add(Me.VisibleAxis)
        Me.Controls.Add(Me.WorkAngle)
        Me.Controls.Add(Me.GroupBoxMotion)
        Me.Controls.Add(Me.RealTimeCheck)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.CheckCollision2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.GroupBoxDisplayMode)
        Me.Controls.Add(Me.MakeMidPoint_)
        Me.Controls.Add(Me.ChangeJL)
        Me.Controls.Add(Me._tlbPos_Btn5)
        Me.Controls.Add(Me._tlbPos_Btn4)
        Me.Controls.Add(Me._tlbPos_Btn3)
        Me.Controls.Add(Me._tlbPos_Btn2)
        Me.Controls.Add(Me._tlbPos_Btn1)
        Me.Controls.Add(Me.lstPos)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.send_posi)
        Me.Controls.Add(Me.TrackBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(461, 1000)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "frmTraject"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "frmTraject"
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.TrackBarLAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarKAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarJAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarWAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarVAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarUAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarTAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarSAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarRAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar6Axis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxDisplayMode.ResumeLayout(False)
        Me.GroupBoxDisplayMode.PerformLayout()
        Me.GroupBoxMotion.ResumeLayout(False)
        Me.GroupBoxMotion.PerformLayout()
        CType(Me.LineWeightVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
