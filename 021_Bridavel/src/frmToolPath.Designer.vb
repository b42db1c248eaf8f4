Partial Class frmToolPath
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolPath))
        Me._group3 = New System.Windows.Forms.GroupBox()
        Me._Cfix = New System.Windows.Forms.CheckBox()
        Me._ABCfix = New System.Windows.Forms.CheckBox()
        Me._Rfix = New System.Windows.Forms.CheckBox()
        Me._Sfix = New System.Windows.Forms.CheckBox()
        Me._Tfix = New System.Windows.Forms.CheckBox()
        Me.Lab_5 = New System.Windows.Forms.Label()
        Me.Lab_4 = New System.Windows.Forms.Label()
        Me.Lab_Msg = New System.Windows.Forms.Label()
        Me._Numeric_TorchKatamuki = New System.Windows.Forms.NumericUpDown()
        Me._Numeric_TorchZenshinkaku = New System.Windows.Forms.NumericUpDown()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me._Numeric_PosiJokashin = New System.Windows.Forms.NumericUpDown()
        Me._Numeric_PosiKatamuki = New System.Windows.Forms.NumericUpDown()
        Me.Lab7 = New System.Windows.Forms.Label()
        Me.Lab6 = New System.Windows.Forms.Label()
        Me._btn_UVreverse = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me._btn_Remove = New System.Windows.Forms.Button()
        Me._ListBox_Edge = New System.Windows.Forms.ListBox()
        Me._CenterP = New System.Windows.Forms.Button()
        Me._StartP = New System.Windows.Forms.Button()
        Me._EndP = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Numeric_Leg2 = New System.Windows.Forms.NumericUpDown()
        Me._Numeric_Leg1 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me._group4 = New System.Windows.Forms.GroupBox()
        Me._Numeric_SftZ = New System.Windows.Forms.NumericUpDown()
        Me._Numeric_SftY = New System.Windows.Forms.NumericUpDown()
        Me._Numeric_SftX = New System.Windows.Forms.NumericUpDown()
        Me._lblSft2 = New System.Windows.Forms.Label()
        Me._lblSft1 = New System.Windows.Forms.Label()
        Me._group2 = New System.Windows.Forms.GroupBox()
        Me._RadioKotei = New System.Windows.Forms.RadioButton()
        Me._RadioShita = New System.Windows.Forms.RadioButton()
        Me._RadioSuihei = New System.Windows.Forms.RadioButton()
        Me._NumericUpDownPercent = New System.Windows.Forms.NumericUpDown()
        Me._lblPercent = New System.Windows.Forms.Label()
        Me._NumericUpDownCount = New System.Windows.Forms.NumericUpDown()
        Me._lblCount = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me._group1 = New System.Windows.Forms.GroupBox()
        Me.grpCollCheckSetting = New System.Windows.Forms.GroupBox()
        Me.numWeaveWidth = New System.Windows.Forms.NumericUpDown()
        Me.numWireLength = New System.Windows.Forms.NumericUpDown()
        Me.lblWeaveWidth = New System.Windows.Forms.Label()
        Me.lblWeaveWidthUint = New System.Windows.Forms.Label()
        Me.lblWireLengthUnit = New System.Windows.Forms.Label()
        Me.lblWireLength = New System.Windows.Forms.Label()
        Me._btn_Collision = New System.Windows.Forms.Button()
        Me._btn_Basic = New System.Windows.Forms.Button()
        Me._btn_Stop = New System.Windows.Forms.Button()
        Me.lblWeldLineList = New System.Windows.Forms.Label()
        Me._btn_WeldLineSearch = New System.Windows.Forms.Button()
        Me.grpUsedCollCheckedSetting = New System.Windows.Forms.GroupBox()
        Me.lblUsedForwardAngleValue = New System.Windows.Forms.Label()
        Me.lblUsedTargetAngleValue = New System.Windows.Forms.Label()
        Me.lblUsedWeaveWidthValue = New System.Windows.Forms.Label()
        Me.lblUsedWireLengthValue = New System.Windows.Forms.Label()
        Me.grpOffset = New System.Windows.Forms.GroupBox()
        Me.lblOffsetXYZ = New System.Windows.Forms.Label()
        Me.txtUsedOffsetValueX = New System.Windows.Forms.TextBox()
        Me.txtUsedOffsetValueY = New System.Windows.Forms.TextBox()
        Me.txtUsedOffsetValueZ = New System.Windows.Forms.TextBox()
        Me.lblUsedWireLength = New System.Windows.Forms.Label()
        Me.lblUsedWeaveWidth = New System.Windows.Forms.Label()
        Me.lblUsedTargetAngle = New System.Windows.Forms.Label()
        Me.lblUsedForwardAngle = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpCutSurface = New System.Windows.Forms.GroupBox()
        Me.radioNonDispCutSurface = New System.Windows.Forms.RadioButton()
        Me.radioDispCutSurface = New System.Windows.Forms.RadioButton()
        Me.grpDeadHead = New System.Windows.Forms.GroupBox()
        Me.radioNonDispDeadHead = New System.Windows.Forms.RadioButton()
        Me.radioDispDeadHead = New System.Windows.Forms.RadioButton()
        Me._quarterP = New System.Windows.Forms.Button()
        Me._threeQuarterP = New System.Windows.Forms.Button()
        Me._btn_Up = New System.Windows.Forms.Button()
        Me._btn_Down = New System.Windows.Forms.Button()
        Me._btn_Split = New System.Windows.Forms.Button()
        Me._group3.SuspendLayout()
        CType(Me._Numeric_TorchKatamuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Numeric_TorchZenshinkaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Numeric_PosiJokashin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Numeric_PosiKatamuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Numeric_Leg2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Numeric_Leg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._group4.SuspendLayout()
        CType(Me._Numeric_SftZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Numeric_SftY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Numeric_SftX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._group2.SuspendLayout()
        CType(Me._NumericUpDownPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._NumericUpDownCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._group1.SuspendLayout()
        Me.grpCollCheckSetting.SuspendLayout()
        CType(Me.numWeaveWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWireLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUsedCollCheckedSetting.SuspendLayout()
        Me.grpOffset.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.grpCutSurface.SuspendLayout()
        Me.grpDeadHead.SuspendLayout()
        Me.SuspendLayout()
        '
        '_group3
        '
        Me._group3.Controls.Add(Me._Cfix)
        Me._group3.Controls.Add(Me._ABCfix)
        Me._group3.Controls.Add(Me._Rfix)
        Me._group3.Controls.Add(Me._Sfix)
        Me._group3.Controls.Add(Me._Tfix)
        Me._group3.Location = New System.Drawing.Point(222, 218)
        Me._group3.Name = "_group3"
        Me._group3.Size = New System.Drawing.Size(107, 118)
        Me._group3.TabIndex = 18
        Me._group3.TabStop = False
        Me._group3.Text = "軸固定"
        '
        '_Cfix
        '
        Me._Cfix.AutoSize = True
        Me._Cfix.Location = New System.Drawing.Point(18, 91)
        Me._Cfix.Name = "_Cfix"
        Me._Cfix.Size = New System.Drawing.Size(44, 16)
        Me._Cfix.TabIndex = 4
        Me._Cfix.Text = "C角"
        Me._Cfix.UseVisualStyleBackColor = True
        '
        '_ABCfix
        '
        Me._ABCfix.AutoSize = True
        Me._ABCfix.Location = New System.Drawing.Point(18, 73)
        Me._ABCfix.Name = "_ABCfix"
        Me._ABCfix.Size = New System.Drawing.Size(64, 16)
        Me._ABCfix.TabIndex = 3
        Me._ABCfix.Text = "A,B,C角"
        Me._ABCfix.UseVisualStyleBackColor = True
        '
        '_Rfix
        '
        Me._Rfix.AutoSize = True
        Me._Rfix.Location = New System.Drawing.Point(18, 21)
        Me._Rfix.Name = "_Rfix"
        Me._Rfix.Size = New System.Drawing.Size(44, 16)
        Me._Rfix.TabIndex = 0
        Me._Rfix.Text = "R軸"
        Me._Rfix.UseVisualStyleBackColor = True
        '
        '_Sfix
        '
        Me._Sfix.AutoSize = True
        Me._Sfix.Location = New System.Drawing.Point(18, 38)
        Me._Sfix.Name = "_Sfix"
        Me._Sfix.Size = New System.Drawing.Size(43, 16)
        Me._Sfix.TabIndex = 1
        Me._Sfix.Text = "S軸"
        Me._Sfix.UseVisualStyleBackColor = True
        '
        '_Tfix
        '
        Me._Tfix.AutoSize = True
        Me._Tfix.Location = New System.Drawing.Point(18, 56)
        Me._Tfix.Name = "_Tfix"
        Me._Tfix.Size = New System.Drawing.Size(43, 16)
        Me._Tfix.TabIndex = 2
        Me._Tfix.Text = "T軸"
        Me._Tfix.UseVisualStyleBackColor = True
        '
        'Lab_5
        '
        Me.Lab_5.AutoSize = True
        Me.Lab_5.Location = New System.Drawing.Point(14, 44)
        Me.Lab_5.Name = "Lab_5"
        Me.Lab_5.Size = New System.Drawing.Size(41, 12)
        Me.Lab_5.TabIndex = 2
        Me.Lab_5.Text = "前進角"
        '
        'Lab_4
        '
        Me.Lab_4.AutoSize = True
        Me.Lab_4.Location = New System.Drawing.Point(14, 25)
        Me.Lab_4.Name = "Lab_4"
        Me.Lab_4.Size = New System.Drawing.Size(27, 12)
        Me.Lab_4.TabIndex = 0
        Me.Lab_4.Text = "狙い"
        '
        'Lab_Msg
        '
        Me.Lab_Msg.AutoSize = True
        Me.Lab_Msg.ForeColor = System.Drawing.Color.Red
        Me.Lab_Msg.Location = New System.Drawing.Point(34, 99)
        Me.Lab_Msg.Name = "Lab_Msg"
        Me.Lab_Msg.Size = New System.Drawing.Size(212, 12)
        Me.Lab_Msg.TabIndex = 15
        Me.Lab_Msg.Text = "移動できないときの理由を表示（基本空白）"
        '
        '_Numeric_TorchKatamuki
        '
        Me._Numeric_TorchKatamuki.DecimalPlaces = 1
        Me._Numeric_TorchKatamuki.Location = New System.Drawing.Point(120, 20)
        Me._Numeric_TorchKatamuki.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me._Numeric_TorchKatamuki.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me._Numeric_TorchKatamuki.Name = "_Numeric_TorchKatamuki"
        Me._Numeric_TorchKatamuki.Size = New System.Drawing.Size(50, 19)
        Me._Numeric_TorchKatamuki.TabIndex = 1
        Me._Numeric_TorchKatamuki.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Numeric_TorchZenshinkaku
        '
        Me._Numeric_TorchZenshinkaku.DecimalPlaces = 1
        Me._Numeric_TorchZenshinkaku.Location = New System.Drawing.Point(120, 42)
        Me._Numeric_TorchZenshinkaku.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me._Numeric_TorchZenshinkaku.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me._Numeric_TorchZenshinkaku.Name = "_Numeric_TorchZenshinkaku"
        Me._Numeric_TorchZenshinkaku.Size = New System.Drawing.Size(50, 19)
        Me._Numeric_TorchZenshinkaku.TabIndex = 3
        Me._Numeric_TorchZenshinkaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        '_Numeric_PosiJokashin
        '
        Me._Numeric_PosiJokashin.DecimalPlaces = 1
        Me._Numeric_PosiJokashin.Location = New System.Drawing.Point(106, 87)
        Me._Numeric_PosiJokashin.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me._Numeric_PosiJokashin.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me._Numeric_PosiJokashin.Name = "_Numeric_PosiJokashin"
        Me._Numeric_PosiJokashin.Size = New System.Drawing.Size(59, 19)
        Me._Numeric_PosiJokashin.TabIndex = 7
        Me._Numeric_PosiJokashin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Numeric_PosiKatamuki
        '
        Me._Numeric_PosiKatamuki.DecimalPlaces = 1
        Me._Numeric_PosiKatamuki.Location = New System.Drawing.Point(106, 22)
        Me._Numeric_PosiKatamuki.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me._Numeric_PosiKatamuki.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me._Numeric_PosiKatamuki.Name = "_Numeric_PosiKatamuki"
        Me._Numeric_PosiKatamuki.Size = New System.Drawing.Size(59, 19)
        Me._Numeric_PosiKatamuki.TabIndex = 1
        Me._Numeric_PosiKatamuki.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lab7
        '
        Me.Lab7.AutoSize = True
        Me.Lab7.Location = New System.Drawing.Point(20, 91)
        Me.Lab7.Name = "Lab7"
        Me.Lab7.Size = New System.Drawing.Size(85, 12)
        Me.Lab7.TabIndex = 6
        Me.Lab7.Text = "溶接線(上下進)"
        '
        'Lab6
        '
        Me.Lab6.AutoSize = True
        Me.Lab6.Location = New System.Drawing.Point(20, 25)
        Me.Lab6.Name = "Lab6"
        Me.Lab6.Size = New System.Drawing.Size(74, 12)
        Me.Lab6.TabIndex = 0
        Me.Lab6.Text = "傾き (不等脚)"
        '
        '_btn_UVreverse
        '
        Me._btn_UVreverse.Location = New System.Drawing.Point(193, 58)
        Me._btn_UVreverse.Margin = New System.Windows.Forms.Padding(2)
        Me._btn_UVreverse.Name = "_btn_UVreverse"
        Me._btn_UVreverse.Size = New System.Drawing.Size(93, 20)
        Me._btn_UVreverse.TabIndex = 3
        Me._btn_UVreverse.Text = "UV反転"
        Me._btn_UVreverse.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(29, 83)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(222, 10)
        Me.PictureBox1.TabIndex = 54
        Me.PictureBox1.TabStop = False
        '
        '_btn_Remove
        '
        Me._btn_Remove.Location = New System.Drawing.Point(480, 184)
        Me._btn_Remove.Name = "_btn_Remove"
        Me._btn_Remove.Size = New System.Drawing.Size(51, 21)
        Me._btn_Remove.TabIndex = 13
        Me._btn_Remove.Text = "削除"
        Me._btn_Remove.UseVisualStyleBackColor = True
        '
        '_ListBox_Edge
        '
        Me._ListBox_Edge.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me._ListBox_Edge.FormattingEnabled = True
        Me._ListBox_Edge.HorizontalScrollbar = True
        Me._ListBox_Edge.ItemHeight = 12
        Me._ListBox_Edge.Items.AddRange(New Object() {"All"})
        Me._ListBox_Edge.Location = New System.Drawing.Point(376, 50)
        Me._ListBox_Edge.Name = "_ListBox_Edge"
        Me._ListBox_Edge.Size = New System.Drawing.Size(155, 124)
        Me._ListBox_Edge.TabIndex = 11
        '
        '_CenterP
        '
        Me._CenterP.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CenterP.Location = New System.Drawing.Point(116, 32)
        Me._CenterP.Name = "_CenterP"
        Me._CenterP.Size = New System.Drawing.Size(45, 20)
        Me._CenterP.TabIndex = 2
        Me._CenterP.Text = "中点"
        Me._CenterP.UseVisualStyleBackColor = True
        '
        '_StartP
        '
        Me._StartP.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._StartP.Location = New System.Drawing.Point(26, 32)
        Me._StartP.Name = "_StartP"
        Me._StartP.Size = New System.Drawing.Size(45, 20)
        Me._StartP.TabIndex = 1
        Me._StartP.Text = "始点"
        Me._StartP.UseVisualStyleBackColor = True
        '
        '_EndP
        '
        Me._EndP.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._EndP.Location = New System.Drawing.Point(206, 32)
        Me._EndP.Name = "_EndP"
        Me._EndP.Size = New System.Drawing.Size(45, 20)
        Me._EndP.TabIndex = 3
        Me._EndP.Text = "終点"
        Me._EndP.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 1
        Me.ToolTip1.ReshowDelay = 0
        Me.ToolTip1.ShowAlways = True
        '
        '_Numeric_Leg2
        '
        Me._Numeric_Leg2.Location = New System.Drawing.Point(124, 64)
        Me._Numeric_Leg2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me._Numeric_Leg2.Name = "_Numeric_Leg2"
        Me._Numeric_Leg2.Size = New System.Drawing.Size(41, 19)
        Me._Numeric_Leg2.TabIndex = 5
        Me._Numeric_Leg2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._Numeric_Leg2.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        '_Numeric_Leg1
        '
        Me._Numeric_Leg1.Location = New System.Drawing.Point(124, 44)
        Me._Numeric_Leg1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me._Numeric_Leg1.Name = "_Numeric_Leg1"
        Me._Numeric_Leg1.Size = New System.Drawing.Size(41, 19)
        Me._Numeric_Leg1.TabIndex = 3
        Me._Numeric_Leg1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._Numeric_Leg1.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(86, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 12)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "脚長1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(86, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 12)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "脚長2"
        '
        '_group4
        '
        Me._group4.Controls.Add(Me._Numeric_SftZ)
        Me._group4.Controls.Add(Me._Numeric_SftY)
        Me._group4.Controls.Add(Me._Numeric_SftX)
        Me._group4.Controls.Add(Me._lblSft2)
        Me._group4.Controls.Add(Me._lblSft1)
        Me._group4.Controls.Add(Me.Lab_4)
        Me._group4.Controls.Add(Me.Lab_5)
        Me._group4.Controls.Add(Me._Numeric_TorchKatamuki)
        Me._group4.Controls.Add(Me._Numeric_TorchZenshinkaku)
        Me._group4.Location = New System.Drawing.Point(349, 218)
        Me._group4.Name = "_group4"
        Me._group4.Size = New System.Drawing.Size(182, 118)
        Me._group4.TabIndex = 19
        Me._group4.TabStop = False
        Me._group4.Text = "ツール角度"
        '
        '_Numeric_SftZ
        '
        Me._Numeric_SftZ.DecimalPlaces = 1
        Me._Numeric_SftZ.Location = New System.Drawing.Point(138, 91)
        Me._Numeric_SftZ.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me._Numeric_SftZ.Minimum = New Decimal(New Integer() {999, 0, 0, -2147483648})
        Me._Numeric_SftZ.Name = "_Numeric_SftZ"
        Me._Numeric_SftZ.Size = New System.Drawing.Size(41, 19)
        Me._Numeric_SftZ.TabIndex = 69
        Me._Numeric_SftZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Numeric_SftY
        '
        Me._Numeric_SftY.DecimalPlaces = 1
        Me._Numeric_SftY.Location = New System.Drawing.Point(95, 91)
        Me._Numeric_SftY.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me._Numeric_SftY.Minimum = New Decimal(New Integer() {999, 0, 0, -2147483648})
        Me._Numeric_SftY.Name = "_Numeric_SftY"
        Me._Numeric_SftY.Size = New System.Drawing.Size(41, 19)
        Me._Numeric_SftY.TabIndex = 68
        Me._Numeric_SftY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Numeric_SftX
        '
        Me._Numeric_SftX.DecimalPlaces = 1
        Me._Numeric_SftX.Location = New System.Drawing.Point(52, 91)
        Me._Numeric_SftX.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me._Numeric_SftX.Minimum = New Decimal(New Integer() {999, 0, 0, -2147483648})
        Me._Numeric_SftX.Name = "_Numeric_SftX"
        Me._Numeric_SftX.Size = New System.Drawing.Size(41, 19)
        Me._Numeric_SftX.TabIndex = 67
        Me._Numeric_SftX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblSft2
        '
        Me._lblSft2.AutoSize = True
        Me._lblSft2.Location = New System.Drawing.Point(13, 94)
        Me._lblSft2.Name = "_lblSft2"
        Me._lblSft2.Size = New System.Drawing.Size(40, 12)
        Me._lblSft2.TabIndex = 5
        Me._lblSft2.Text = "X,Y,Z ="
        '
        '_lblSft1
        '
        Me._lblSft1.AutoSize = True
        Me._lblSft1.Location = New System.Drawing.Point(6, 74)
        Me._lblSft1.Name = "_lblSft1"
        Me._lblSft1.Size = New System.Drawing.Size(103, 12)
        Me._lblSft1.TabIndex = 4
        Me._lblSft1.Text = "オフセット(投影座標)"
        '
        '_group2
        '
        Me._group2.Controls.Add(Me.Lab6)
        Me._group2.Controls.Add(Me.Label7)
        Me._group2.Controls.Add(Me.Lab7)
        Me._group2.Controls.Add(Me.Label6)
        Me._group2.Controls.Add(Me._Numeric_PosiKatamuki)
        Me._group2.Controls.Add(Me._Numeric_Leg1)
        Me._group2.Controls.Add(Me._Numeric_PosiJokashin)
        Me._group2.Controls.Add(Me._Numeric_Leg2)
        Me._group2.Location = New System.Drawing.Point(29, 218)
        Me._group2.Name = "_group2"
        Me._group2.Size = New System.Drawing.Size(175, 116)
        Me._group2.TabIndex = 17
        Me._group2.TabStop = False
        Me._group2.Text = "ポジショナ角度"
        '
        '_RadioKotei
        '
        Me._RadioKotei.AutoSize = True
        Me._RadioKotei.Checked = True
        Me._RadioKotei.Location = New System.Drawing.Point(22, 22)
        Me._RadioKotei.Name = "_RadioKotei"
        Me._RadioKotei.Size = New System.Drawing.Size(47, 16)
        Me._RadioKotei.TabIndex = 0
        Me._RadioKotei.TabStop = True
        Me._RadioKotei.Text = "固定"
        Me._RadioKotei.UseVisualStyleBackColor = True
        '
        '_RadioShita
        '
        Me._RadioShita.AutoSize = True
        Me._RadioShita.Location = New System.Drawing.Point(22, 40)
        Me._RadioShita.Name = "_RadioShita"
        Me._RadioShita.Size = New System.Drawing.Size(47, 16)
        Me._RadioShita.TabIndex = 1
        Me._RadioShita.Text = "下向"
        Me._RadioShita.UseVisualStyleBackColor = True
        '
        '_RadioSuihei
        '
        Me._RadioSuihei.AutoSize = True
        Me._RadioSuihei.Location = New System.Drawing.Point(22, 58)
        Me._RadioSuihei.Name = "_RadioSuihei"
        Me._RadioSuihei.Size = New System.Drawing.Size(47, 16)
        Me._RadioSuihei.TabIndex = 2
        Me._RadioSuihei.Text = "水平"
        Me._RadioSuihei.UseVisualStyleBackColor = True
        '
        '_NumericUpDownPercent
        '
        Me._NumericUpDownPercent.DecimalPlaces = 1
        Me._NumericUpDownPercent.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._NumericUpDownPercent.Location = New System.Drawing.Point(266, 75)
        Me._NumericUpDownPercent.Name = "_NumericUpDownPercent"
        Me._NumericUpDownPercent.Size = New System.Drawing.Size(63, 20)
        Me._NumericUpDownPercent.TabIndex = 7
        Me._NumericUpDownPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblPercent
        '
        Me._lblPercent.AutoSize = True
        Me._lblPercent.Location = New System.Drawing.Point(333, 80)
        Me._lblPercent.Name = "_lblPercent"
        Me._lblPercent.Size = New System.Drawing.Size(11, 12)
        Me._lblPercent.TabIndex = 9
        Me._lblPercent.Text = "%"
        '
        '_NumericUpDownCount
        '
        Me._NumericUpDownCount.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._NumericUpDownCount.Location = New System.Drawing.Point(266, 56)
        Me._NumericUpDownCount.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._NumericUpDownCount.Name = "_NumericUpDownCount"
        Me._NumericUpDownCount.Size = New System.Drawing.Size(63, 20)
        Me._NumericUpDownCount.TabIndex = 6
        Me._NumericUpDownCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblCount
        '
        Me._lblCount.AutoSize = True
        Me._lblCount.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblCount.Location = New System.Drawing.Point(330, 60)
        Me._lblCount.Name = "_lblCount"
        Me._lblCount.Size = New System.Drawing.Size(23, 12)
        Me._lblCount.TabIndex = 8
        Me._lblCount.Text = "mm"
        '
        'TrackBar1
        '
        Me.TrackBar1.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBar1.Location = New System.Drawing.Point(16, 54)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(246, 45)
        Me.TrackBar1.TabIndex = 5
        '
        '_group1
        '
        Me._group1.Controls.Add(Me._RadioKotei)
        Me._group1.Controls.Add(Me._btn_UVreverse)
        Me._group1.Controls.Add(Me._RadioShita)
        Me._group1.Controls.Add(Me._RadioSuihei)
        Me._group1.Location = New System.Drawing.Point(29, 122)
        Me._group1.Name = "_group1"
        Me._group1.Size = New System.Drawing.Size(300, 83)
        Me._group1.TabIndex = 16
        Me._group1.TabStop = False
        Me._group1.Text = "ポジショナ姿勢"
        '
        'grpCollCheckSetting
        '
        Me.grpCollCheckSetting.Controls.Add(Me.numWeaveWidth)
        Me.grpCollCheckSetting.Controls.Add(Me.numWireLength)
        Me.grpCollCheckSetting.Controls.Add(Me.lblWeaveWidth)
        Me.grpCollCheckSetting.Controls.Add(Me.lblWeaveWidthUint)
        Me.grpCollCheckSetting.Controls.Add(Me.lblWireLengthUnit)
        Me.grpCollCheckSetting.Controls.Add(Me.lblWireLength)
        Me.grpCollCheckSetting.Location = New System.Drawing.Point(537, 50)
        Me.grpCollCheckSetting.Name = "grpCollCheckSetting"
        Me.grpCollCheckSetting.Size = New System.Drawing.Size(182, 83)
        Me.grpCollCheckSetting.TabIndex = 14
        Me.grpCollCheckSetting.TabStop = False
        Me.grpCollCheckSetting.Text = "干渉チェック設定"
        '
        'numWeaveWidth
        '
        Me.numWeaveWidth.DecimalPlaces = 1
        Me.numWeaveWidth.Location = New System.Drawing.Point(88, 47)
        Me.numWeaveWidth.Name = "numWeaveWidth"
        Me.numWeaveWidth.Size = New System.Drawing.Size(50, 19)
        Me.numWeaveWidth.TabIndex = 4
        Me.numWeaveWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numWireLength
        '
        Me.numWireLength.DecimalPlaces = 1
        Me.numWireLength.Location = New System.Drawing.Point(88, 22)
        Me.numWireLength.Maximum = New Decimal(New Integer() {9999, 0, 0, 65536})
        Me.numWireLength.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numWireLength.Name = "numWireLength"
        Me.numWireLength.Size = New System.Drawing.Size(50, 19)
        Me.numWireLength.TabIndex = 1
        Me.numWireLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numWireLength.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'lblWeaveWidth
        '
        Me.lblWeaveWidth.AutoSize = True
        Me.lblWeaveWidth.Location = New System.Drawing.Point(25, 49)
        Me.lblWeaveWidth.Name = "lblWeaveWidth"
        Me.lblWeaveWidth.Size = New System.Drawing.Size(57, 12)
        Me.lblWeaveWidth.TabIndex = 3
        Me.lblWeaveWidth.Text = "ウィービング"
        '
        'lblWeaveWidthUint
        '
        Me.lblWeaveWidthUint.AutoSize = True
        Me.lblWeaveWidthUint.Location = New System.Drawing.Point(144, 49)
        Me.lblWeaveWidthUint.Name = "lblWeaveWidthUint"
        Me.lblWeaveWidthUint.Size = New System.Drawing.Size(23, 12)
        Me.lblWeaveWidthUint.TabIndex = 5
        Me.lblWeaveWidthUint.Text = "mm"
        '
        'lblWireLengthUnit
        '
        Me.lblWireLengthUnit.AutoSize = True
        Me.lblWireLengthUnit.Location = New System.Drawing.Point(144, 24)
        Me.lblWireLengthUnit.Name = "lblWireLengthUnit"
        Me.lblWireLengthUnit.Size = New System.Drawing.Size(23, 12)
        Me.lblWireLengthUnit.TabIndex = 2
        Me.lblWireLengthUnit.Text = "mm"
        '
        'lblWireLength
        '
        Me.lblWireLength.AutoSize = True
        Me.lblWireLength.Location = New System.Drawing.Point(25, 25)
        Me.lblWireLength.Name = "lblWireLength"
        Me.lblWireLength.Size = New System.Drawing.Size(41, 12)
        Me.lblWireLength.TabIndex = 0
        Me.lblWireLength.Text = "突出長"
        '
        '_btn_Collision
        '
        Me._btn_Collision.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._btn_Collision.Location = New System.Drawing.Point(504, 352)
        Me._btn_Collision.Name = "_btn_Collision"
        Me._btn_Collision.Size = New System.Drawing.Size(115, 23)
        Me._btn_Collision.TabIndex = 22
        Me._btn_Collision.Text = "干渉チェック"
        Me._btn_Collision.UseVisualStyleBackColor = True
        '
        '_btn_Basic
        '
        Me._btn_Basic.Location = New System.Drawing.Point(266, 32)
        Me._btn_Basic.Name = "_btn_Basic"
        Me._btn_Basic.Size = New System.Drawing.Size(87, 20)
        Me._btn_Basic.TabIndex = 4
        Me._btn_Basic.Text = "基本姿勢"
        Me._btn_Basic.UseVisualStyleBackColor = True
        '
        '_btn_Stop
        '
        Me._btn_Stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._btn_Stop.Enabled = False
        Me._btn_Stop.Location = New System.Drawing.Point(625, 352)
        Me._btn_Stop.Name = "_btn_Stop"
        Me._btn_Stop.Size = New System.Drawing.Size(96, 23)
        Me._btn_Stop.TabIndex = 23
        Me._btn_Stop.Text = "キャンセル"
        Me._btn_Stop.UseVisualStyleBackColor = True
        '
        'lblWeldLineList
        '
        Me.lblWeldLineList.AutoSize = True
        Me.lblWeldLineList.Location = New System.Drawing.Point(371, 33)
        Me.lblWeldLineList.Name = "lblWeldLineList"
        Me.lblWeldLineList.Size = New System.Drawing.Size(65, 12)
        Me.lblWeldLineList.TabIndex = 10
        Me.lblWeldLineList.Text = "溶接線リスト"
        '
        '_btn_WeldLineSearch
        '
        Me._btn_WeldLineSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._btn_WeldLineSearch.Location = New System.Drawing.Point(401, 352)
        Me._btn_WeldLineSearch.Name = "_btn_WeldLineSearch"
        Me._btn_WeldLineSearch.Size = New System.Drawing.Size(97, 23)
        Me._btn_WeldLineSearch.TabIndex = 21
        Me._btn_WeldLineSearch.Text = "溶接線検索"
        Me._btn_WeldLineSearch.UseVisualStyleBackColor = True
        '
        'grpUsedCollCheckedSetting
        '
        Me.grpUsedCollCheckedSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedForwardAngleValue)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedTargetAngleValue)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedWeaveWidthValue)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedWireLengthValue)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.grpOffset)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedWireLength)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedWeaveWidth)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedTargetAngle)
        Me.grpUsedCollCheckedSetting.Controls.Add(Me.lblUsedForwardAngle)
        Me.grpUsedCollCheckedSetting.Location = New System.Drawing.Point(538, 214)
        Me.grpUsedCollCheckedSetting.Name = "grpUsedCollCheckedSetting"
        Me.grpUsedCollCheckedSetting.Size = New System.Drawing.Size(182, 137)
        Me.grpUsedCollCheckedSetting.TabIndex = 20
        Me.grpUsedCollCheckedSetting.TabStop = False
        Me.grpUsedCollCheckedSetting.Text = "干渉チェック時設定"
        '
        'lblUsedForwardAngleValue
        '
        Me.lblUsedForwardAngleValue.Location = New System.Drawing.Point(88, 72)
        Me.lblUsedForwardAngleValue.Name = "lblUsedForwardAngleValue"
        Me.lblUsedForwardAngleValue.Size = New System.Drawing.Size(36, 12)
        Me.lblUsedForwardAngleValue.TabIndex = 7
        Me.lblUsedForwardAngleValue.Text = "0.0"
        Me.lblUsedForwardAngleValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUsedTargetAngleValue
        '
        Me.lblUsedTargetAngleValue.Location = New System.Drawing.Point(88, 53)
        Me.lblUsedTargetAngleValue.Name = "lblUsedTargetAngleValue"
        Me.lblUsedTargetAngleValue.Size = New System.Drawing.Size(36, 12)
        Me.lblUsedTargetAngleValue.TabIndex = 5
        Me.lblUsedTargetAngleValue.Text = "0.0"
        Me.lblUsedTargetAngleValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUsedWeaveWidthValue
        '
        Me.lblUsedWeaveWidthValue.Location = New System.Drawing.Point(88, 34)
        Me.lblUsedWeaveWidthValue.Name = "lblUsedWeaveWidthValue"
        Me.lblUsedWeaveWidthValue.Size = New System.Drawing.Size(36, 12)
        Me.lblUsedWeaveWidthValue.TabIndex = 3
        Me.lblUsedWeaveWidthValue.Text = "0.0"
        Me.lblUsedWeaveWidthValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUsedWireLengthValue
        '
        Me.lblUsedWireLengthValue.Location = New System.Drawing.Point(88, 15)
        Me.lblUsedWireLengthValue.Name = "lblUsedWireLengthValue"
        Me.lblUsedWireLengthValue.Size = New System.Drawing.Size(36, 12)
        Me.lblUsedWireLengthValue.TabIndex = 1
        Me.lblUsedWireLengthValue.Text = "0.0"
        Me.lblUsedWireLengthValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpOffset
        '
        Me.grpOffset.Controls.Add(Me.lblOffsetXYZ)
        Me.grpOffset.Controls.Add(Me.txtUsedOffsetValueX)
        Me.grpOffset.Controls.Add(Me.txtUsedOffsetValueY)
        Me.grpOffset.Controls.Add(Me.txtUsedOffsetValueZ)
        Me.grpOffset.Location = New System.Drawing.Point(6, 88)
        Me.grpOffset.Name = "grpOffset"
        Me.grpOffset.Size = New System.Drawing.Size(170, 43)
        Me.grpOffset.TabIndex = 8
        Me.grpOffset.TabStop = False
        Me.grpOffset.Text = "オフセット(投影座標)"
        '
        'lblOffsetXYZ
        '
        Me.lblOffsetXYZ.AutoSize = True
        Me.lblOffsetXYZ.Location = New System.Drawing.Point(6, 19)
        Me.lblOffsetXYZ.Name = "lblOffsetXYZ"
        Me.lblOffsetXYZ.Size = New System.Drawing.Size(40, 12)
        Me.lblOffsetXYZ.TabIndex = 0
        Me.lblOffsetXYZ.Text = "X,Y,Z ="
        '
        'txtUsedOffsetValueX
        '
        Me.txtUsedOffsetValueX.Location = New System.Drawing.Point(52, 16)
        Me.txtUsedOffsetValueX.Name = "txtUsedOffsetValueX"
        Me.txtUsedOffsetValueX.ReadOnly = True
        Me.txtUsedOffsetValueX.Size = New System.Drawing.Size(35, 19)
        Me.txtUsedOffsetValueX.TabIndex = 1
        Me.txtUsedOffsetValueX.Text = "0"
        Me.txtUsedOffsetValueX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUsedOffsetValueY
        '
        Me.txtUsedOffsetValueY.Location = New System.Drawing.Point(89, 16)
        Me.txtUsedOffsetValueY.Name = "txtUsedOffsetValueY"
        Me.txtUsedOffsetValueY.ReadOnly = True
        Me.txtUsedOffsetValueY.Size = New System.Drawing.Size(35, 19)
        Me.txtUsedOffsetValueY.TabIndex = 2
        Me.txtUsedOffsetValueY.Text = "0"
        Me.txtUsedOffsetValueY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUsedOffsetValueZ
        '
        Me.txtUsedOffsetValueZ.Location = New System.Drawing.Point(126, 16)
        Me.txtUsedOffsetValueZ.Name = "txtUsedOffsetValueZ"
        Me.txtUsedOffsetValueZ.ReadOnly = True
        Me.txtUsedOffsetValueZ.Size = New System.Drawing.Size(35, 19)
        Me.txtUsedOffsetValueZ.TabIndex = 3
        Me.txtUsedOffsetValueZ.Text = "0"
        Me.txtUsedOffsetValueZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUsedWireLength
        '
        Me.lblUsedWireLength.Location = New System.Drawing.Point(12, 15)
        Me.lblUsedWireLength.Name = "lblUsedWireLength"
        Me.lblUsedWireLength.Size = New System.Drawing.Size(70, 12)
        Me.lblUsedWireLength.TabIndex = 0
        Me.lblUsedWireLength.Text = "突出長 :"
        Me.lblUsedWireLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUsedWeaveWidth
        '
        Me.lblUsedWeaveWidth.Location = New System.Drawing.Point(12, 34)
        Me.lblUsedWeaveWidth.Name = "lblUsedWeaveWidth"
        Me.lblUsedWeaveWidth.Size = New System.Drawing.Size(70, 12)
        Me.lblUsedWeaveWidth.TabIndex = 2
        Me.lblUsedWeaveWidth.Text = "ウィービング :"
        Me.lblUsedWeaveWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUsedTargetAngle
        '
        Me.lblUsedTargetAngle.Location = New System.Drawing.Point(12, 53)
        Me.lblUsedTargetAngle.Name = "lblUsedTargetAngle"
        Me.lblUsedTargetAngle.Size = New System.Drawing.Size(70, 12)
        Me.lblUsedTargetAngle.TabIndex = 4
        Me.lblUsedTargetAngle.Text = "狙い :"
        Me.lblUsedTargetAngle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUsedForwardAngle
        '
        Me.lblUsedForwardAngle.Location = New System.Drawing.Point(12, 72)
        Me.lblUsedForwardAngle.Name = "lblUsedForwardAngle"
        Me.lblUsedForwardAngle.Size = New System.Drawing.Size(70, 12)
        Me.lblUsedForwardAngle.TabIndex = 6
        Me.lblUsedForwardAngle.Text = "前進角 :"
        Me.lblUsedForwardAngle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFile})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(730, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnFile
        '
        Me.mnFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFileOpen, Me.mnFileSave})
        Me.mnFile.Name = "mnFile"
        Me.mnFile.Size = New System.Drawing.Size(53, 20)
        Me.mnFile.Text = "ファイル"
        '
        'mnFileOpen
        '
        Me.mnFileOpen.Name = "mnFileOpen"
        Me.mnFileOpen.Size = New System.Drawing.Size(98, 22)
        Me.mnFileOpen.Text = "開く"
        '
        'mnFileSave
        '
        Me.mnFileSave.Name = "mnFileSave"
        Me.mnFileSave.Size = New System.Drawing.Size(98, 22)
        Me.mnFileSave.Text = "保存"
        '
        'grpCutSurface
        '
        Me.grpCutSurface.Controls.Add(Me.radioNonDispCutSurface)
        Me.grpCutSurface.Controls.Add(Me.radioDispCutSurface)
        Me.grpCutSurface.Location = New System.Drawing.Point(538, 172)
        Me.grpCutSurface.Name = "grpCutSurface"
        Me.grpCutSurface.Size = New System.Drawing.Size(181, 39)
        Me.grpCutSurface.TabIndex = 61
        Me.grpCutSurface.TabStop = False
        Me.grpCutSurface.Text = "切断面"
        '
        'radioNonDispCutSurface
        '
        Me.radioNonDispCutSurface.AutoSize = True
        Me.radioNonDispCutSurface.Location = New System.Drawing.Point(103, 18)
        Me.radioNonDispCutSurface.Name = "radioNonDispCutSurface"
        Me.radioNonDispCutSurface.Size = New System.Drawing.Size(59, 16)
        Me.radioNonDispCutSurface.TabIndex = 1
        Me.radioNonDispCutSurface.Text = "非表示"
        Me.radioNonDispCutSurface.UseVisualStyleBackColor = True
        '
        'radioDispCutSurface
        '
        Me.radioDispCutSurface.AutoSize = True
        Me.radioDispCutSurface.Checked = True
        Me.radioDispCutSurface.Location = New System.Drawing.Point(38, 18)
        Me.radioDispCutSurface.Name = "radioDispCutSurface"
        Me.radioDispCutSurface.Size = New System.Drawing.Size(47, 16)
        Me.radioDispCutSurface.TabIndex = 0
        Me.radioDispCutSurface.TabStop = True
        Me.radioDispCutSurface.Text = "表示"
        Me.radioDispCutSurface.UseVisualStyleBackColor = True
        '
        'grpDeadHead
        '
        Me.grpDeadHead.Controls.Add(Me.radioNonDispDeadHead)
        Me.grpDeadHead.Controls.Add(Me.radioDispDeadHead)
        Me.grpDeadHead.Location = New System.Drawing.Point(538, 132)
        Me.grpDeadHead.Name = "grpDeadHead"
        Me.grpDeadHead.Size = New System.Drawing.Size(181, 39)
        Me.grpDeadHead.TabIndex = 60
        Me.grpDeadHead.TabStop = False
        Me.grpDeadHead.Text = "押湯"
        '
        'radioNonDispDeadHead
        '
        Me.radioNonDispDeadHead.AutoSize = True
        Me.radioNonDispDeadHead.Location = New System.Drawing.Point(103, 18)
        Me.radioNonDispDeadHead.Name = "radioNonDispDeadHead"
        Me.radioNonDispDeadHead.Size = New System.Drawing.Size(59, 16)
        Me.radioNonDispDeadHead.TabIndex = 1
        Me.radioNonDispDeadHead.Text = "非表示"
        Me.radioNonDispDeadHead.UseVisualStyleBackColor = True
        '
        'radioDispDeadHead
        '
        Me.radioDispDeadHead.AutoSize = True
        Me.radioDispDeadHead.Checked = True
        Me.radioDispDeadHead.Location = New System.Drawing.Point(38, 18)
        Me.radioDispDeadHead.Name = "radioDispDeadHead"
        Me.radioDispDeadHead.Size = New System.Drawing.Size(47, 16)
        Me.radioDispDeadHead.TabIndex = 0
        Me.radioDispDeadHead.TabStop = True
        Me.radioDispDeadHead.Text = "表示"
        Me.radioDispDeadHead.UseVisualStyleBackColor = True
        '
        '_quarterP
        '
        Me._quarterP.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._quarterP.Location = New System.Drawing.Point(72, 32)
        Me._quarterP.Name = "_quarterP"
        Me._quarterP.Size = New System.Drawing.Size(45, 20)
        Me._quarterP.TabIndex = 62
        Me._quarterP.Text = "1/4"
        Me._quarterP.UseVisualStyleBackColor = True
        '
        '_threeQuarterP
        '
        Me._threeQuarterP.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._threeQuarterP.Location = New System.Drawing.Point(161, 32)
        Me._threeQuarterP.Name = "_threeQuarterP"
        Me._threeQuarterP.Size = New System.Drawing.Size(45, 20)
        Me._threeQuarterP.TabIndex = 63
        Me._threeQuarterP.Text = "3/4"
        Me._threeQuarterP.UseVisualStyleBackColor = True
        '
        '_btn_Up
        '
        Me._btn_Up.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._btn_Up.Location = New System.Drawing.Point(385, 184)
        Me._btn_Up.Name = "_btn_Up"
        Me._btn_Up.Size = New System.Drawing.Size(23, 21)
        Me._btn_Up.TabIndex = 64
        Me._btn_Up.Text = "↑"
        Me._btn_Up.UseVisualStyleBackColor = True
        '
        '_btn_Down
        '
        Me._btn_Down.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._btn_Down.Location = New System.Drawing.Point(408, 184)
        Me._btn_Down.Name = "_btn_Down"
        Me._btn_Down.Size = New System.Drawing.Size(23, 21)
        Me._btn_Down.TabIndex = 65
        Me._btn_Down.Text = "↓"
        Me._btn_Down.UseVisualStyleBackColor = True
        '
        '_btn_Split
        '
        Me._btn_Split.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._btn_Split.Location = New System.Drawing.Point(434, 184)
        Me._btn_Split.Name = "_btn_Split"
        Me._btn_Split.Size = New System.Drawing.Size(46, 21)
        Me._btn_Split.TabIndex = 66
        Me._btn_Split.Text = "分割"
        Me._btn_Split.UseVisualStyleBackColor = True
        '
        'frmToolPath
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 380)
        Me.Controls.Add(Me._btn_Split)
        Me.Controls.Add(Me._btn_Down)
        Me.Controls.Add(Me._btn_Up)
        Me.Controls.Add(Me._threeQuarterP)
        Me.Controls.Add(Me._quarterP)
        Me.Controls.Add(Me.grpCutSurface)
        Me.Controls.Add(Me.grpDeadHead)
        Me.Controls.Add(Me.grpUsedCollCheckedSetting)
        Me.Controls.Add(Me.grpCollCheckSetting)
        Me.Controls.Add(Me._btn_WeldLineSearch)
        Me.Controls.Add(Me.lblWeldLineList)
        Me.Controls.Add(Me._btn_Basic)
        Me.Controls.Add(Me._group1)
        Me.Controls.Add(Me._lblCount)
        Me.Controls.Add(Me._NumericUpDownCount)
        Me.Controls.Add(Me._lblPercent)
        Me.Controls.Add(Me._NumericUpDownPercent)
        Me.Controls.Add(Me._group2)
        Me.Controls.Add(Me._group4)
        Me.Controls.Add(Me._EndP)
        Me.Controls.Add(Me._StartP)
        Me.Controls.Add(Me._CenterP)
        Me.Controls.Add(Me._ListBox_Edge)
        Me.Controls.Add(Me._btn_Remove)
        Me.Controls.Add(Me._btn_Stop)
        Me.Controls.Add(Me._btn_Collision)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me._group3)
        Me.Controls.Add(Me.Lab_Msg)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(747, 425)
        Me.MinimumSize = New System.Drawing.Size(558, 266)
        Me.Name = "frmToolPath"
        Me.Text = "ツールパス"
        Me._group3.ResumeLayout(False)
        Me._group3.PerformLayout()
        CType(Me._Numeric_TorchKatamuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Numeric_TorchZenshinkaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Numeric_PosiJokashin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Numeric_PosiKatamuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Numeric_Leg2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Numeric_Leg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._group4.ResumeLayout(False)
        Me._group4.PerformLayout()
        CType(Me._Numeric_SftZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Numeric_SftY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Numeric_SftX, System.ComponentModel.ISupportInitialize).EndInit()
        Me._group2.ResumeLayout(False)
        Me._group2.PerformLayout()
        CType(Me._NumericUpDownPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._NumericUpDownCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._group1.ResumeLayout(False)
        Me._group1.PerformLayout()
        Me.grpCollCheckSetting.ResumeLayout(False)
        Me.grpCollCheckSetting.PerformLayout()
        CType(Me.numWeaveWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWireLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUsedCollCheckedSetting.ResumeLayout(False)
        Me.grpOffset.ResumeLayout(False)
        Me.grpOffset.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.grpCutSurface.ResumeLayout(False)
        Me.grpCutSurface.PerformLayout()
        Me.grpDeadHead.ResumeLayout(False)
        Me.grpDeadHead.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
