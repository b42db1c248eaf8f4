<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolPara
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は Dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _lblToolElm_12 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_12 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_13 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_13 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_14 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_14 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_15 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_15 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_16 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_16 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_17 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_17 As System.Windows.Forms.Label
	Public WithEvents _fraTool_2 As System.Windows.Forms.GroupBox
	Public WithEvents _lblToolElm_6 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_6 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_7 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_7 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_8 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_8 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_9 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_9 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_10 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_10 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_11 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_11 As System.Windows.Forms.Label
	Public WithEvents _fraTool_1 As System.Windows.Forms.GroupBox
	Public WithEvents _lblToolPara_5 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_5 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_4 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_4 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_3 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_3 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_2 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_2 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_1 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_0 As System.Windows.Forms.Label
	Public WithEvents _lblToolPara_0 As System.Windows.Forms.Label
	Public WithEvents _lblToolElm_1 As System.Windows.Forms.Label
	Public WithEvents _fraTool_0 As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolPara))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._fraTool_2 = New System.Windows.Forms.GroupBox()
		Me._lblToolElm_12 = New System.Windows.Forms.Label()
		Me._lblToolPara_12 = New System.Windows.Forms.Label()
		Me._lblToolElm_13 = New System.Windows.Forms.Label()
		Me._lblToolPara_13 = New System.Windows.Forms.Label()
		Me._lblToolElm_14 = New System.Windows.Forms.Label()
		Me._lblToolPara_14 = New System.Windows.Forms.Label()
		Me._lblToolElm_15 = New System.Windows.Forms.Label()
		Me._lblToolPara_15 = New System.Windows.Forms.Label()
		Me._lblToolElm_16 = New System.Windows.Forms.Label()
		Me._lblToolPara_16 = New System.Windows.Forms.Label()
		Me._lblToolElm_17 = New System.Windows.Forms.Label()
		Me._lblToolPara_17 = New System.Windows.Forms.Label()
		Me._fraTool_1 = New System.Windows.Forms.GroupBox()
		Me._lblToolElm_6 = New System.Windows.Forms.Label()
		Me._lblToolPara_6 = New System.Windows.Forms.Label()
		Me._lblToolElm_7 = New System.Windows.Forms.Label()
		Me._lblToolPara_7 = New System.Windows.Forms.Label()
		Me._lblToolElm_8 = New System.Windows.Forms.Label()
		Me._lblToolPara_8 = New System.Windows.Forms.Label()
		Me._lblToolElm_9 = New System.Windows.Forms.Label()
		Me._lblToolPara_9 = New System.Windows.Forms.Label()
		Me._lblToolElm_10 = New System.Windows.Forms.Label()
		Me._lblToolPara_10 = New System.Windows.Forms.Label()
		Me._lblToolElm_11 = New System.Windows.Forms.Label()
		Me._lblToolPara_11 = New System.Windows.Forms.Label()
		Me._fraTool_0 = New System.Windows.Forms.GroupBox()
		Me._lblToolPara_5 = New System.Windows.Forms.Label()
		Me._lblToolElm_5 = New System.Windows.Forms.Label()
		Me._lblToolPara_4 = New System.Windows.Forms.Label()
		Me._lblToolElm_4 = New System.Windows.Forms.Label()
		Me._lblToolPara_3 = New System.Windows.Forms.Label()
		Me._lblToolElm_3 = New System.Windows.Forms.Label()
		Me._lblToolPara_2 = New System.Windows.Forms.Label()
		Me._lblToolElm_2 = New System.Windows.Forms.Label()
		Me._lblToolPara_1 = New System.Windows.Forms.Label()
		Me._lblToolElm_0 = New System.Windows.Forms.Label()
		Me._lblToolPara_0 = New System.Windows.Forms.Label()
		Me._lblToolElm_1 = New System.Windows.Forms.Label()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me._fraTool_8 = New System.Windows.Forms.GroupBox()
		Me._optRobot_0 = New System.Windows.Forms.RadioButton()
		Me._optRobot_1 = New System.Windows.Forms.RadioButton()
		Me._optRobot_2 = New System.Windows.Forms.RadioButton()
		Me._optRobot_3 = New System.Windows.Forms.RadioButton()
		Me._fraTool_2.SuspendLayout()
		Me._fraTool_1.SuspendLayout()
		Me._fraTool_0.SuspendLayout()
		Me._fraTool_8.SuspendLayout()
		Me.SuspendLayout()
		'
		'_fraTool_2
		'
		Me._fraTool_2.BackColor = System.Drawing.SystemColors.Control
		Me._fraTool_2.Controls.Add(Me._lblToolElm_12)
		Me._fraTool_2.Controls.Add(Me._lblToolPara_12)
		Me._fraTool_2.Controls.Add(Me._lblToolElm_13)
		Me._fraTool_2.Controls.Add(Me._lblToolPara_13)
		Me._fraTool_2.Controls.Add(Me._lblToolElm_14)
		Me._fraTool_2.Controls.Add(Me._lblToolPara_14)
		Me._fraTool_2.Controls.Add(Me._lblToolElm_15)
		Me._fraTool_2.Controls.Add(Me._lblToolPara_15)
		Me._fraTool_2.Controls.Add(Me._lblToolElm_16)
		Me._fraTool_2.Controls.Add(Me._lblToolPara_16)
		Me._fraTool_2.Controls.Add(Me._lblToolElm_17)
		Me._fraTool_2.Controls.Add(Me._lblToolPara_17)
		Me._fraTool_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraTool_2.Location = New System.Drawing.Point(296, 52)
		Me._fraTool_2.Name = "_fraTool_2"
		Me._fraTool_2.Padding = New System.Windows.Forms.Padding(0)
		Me._fraTool_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraTool_2.Size = New System.Drawing.Size(129, 169)
		Me._fraTool_2.TabIndex = 27
		Me._fraTool_2.TabStop = False
		Me._fraTool_2.Text = "fraTool"
		'
		'_lblToolElm_12
		'
		Me._lblToolElm_12.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_12.Location = New System.Drawing.Point(8, 24)
		Me._lblToolElm_12.Name = "_lblToolElm_12"
		Me._lblToolElm_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_12.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_12.TabIndex = 39
		Me._lblToolElm_12.Text = "TX"
		'
		'_lblToolPara_12
		'
		Me._lblToolPara_12.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_12.Location = New System.Drawing.Point(40, 24)
		Me._lblToolPara_12.Name = "_lblToolPara_12"
		Me._lblToolPara_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_12.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_12.TabIndex = 38
		Me._lblToolPara_12.Text = "-"
		Me._lblToolPara_12.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_13
		'
		Me._lblToolElm_13.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_13.Location = New System.Drawing.Point(8, 48)
		Me._lblToolElm_13.Name = "_lblToolElm_13"
		Me._lblToolElm_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_13.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_13.TabIndex = 37
		Me._lblToolElm_13.Text = "TY"
		'
		'_lblToolPara_13
		'
		Me._lblToolPara_13.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_13.Location = New System.Drawing.Point(40, 48)
		Me._lblToolPara_13.Name = "_lblToolPara_13"
		Me._lblToolPara_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_13.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_13.TabIndex = 36
		Me._lblToolPara_13.Text = "-"
		Me._lblToolPara_13.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_14
		'
		Me._lblToolElm_14.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_14.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_14.Location = New System.Drawing.Point(8, 72)
		Me._lblToolElm_14.Name = "_lblToolElm_14"
		Me._lblToolElm_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_14.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_14.TabIndex = 35
		Me._lblToolElm_14.Text = "TZ"
		'
		'_lblToolPara_14
		'
		Me._lblToolPara_14.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_14.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_14.Location = New System.Drawing.Point(40, 72)
		Me._lblToolPara_14.Name = "_lblToolPara_14"
		Me._lblToolPara_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_14.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_14.TabIndex = 34
		Me._lblToolPara_14.Text = "-"
		Me._lblToolPara_14.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_15
		'
		Me._lblToolElm_15.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_15.Location = New System.Drawing.Point(8, 96)
		Me._lblToolElm_15.Name = "_lblToolElm_15"
		Me._lblToolElm_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_15.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_15.TabIndex = 33
		Me._lblToolElm_15.Text = "TA"
		'
		'_lblToolPara_15
		'
		Me._lblToolPara_15.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_15.Location = New System.Drawing.Point(40, 96)
		Me._lblToolPara_15.Name = "_lblToolPara_15"
		Me._lblToolPara_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_15.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_15.TabIndex = 32
		Me._lblToolPara_15.Text = "-"
		Me._lblToolPara_15.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_16
		'
		Me._lblToolElm_16.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_16.Location = New System.Drawing.Point(8, 120)
		Me._lblToolElm_16.Name = "_lblToolElm_16"
		Me._lblToolElm_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_16.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_16.TabIndex = 31
		Me._lblToolElm_16.Text = "TB"
		'
		'_lblToolPara_16
		'
		Me._lblToolPara_16.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_16.Location = New System.Drawing.Point(40, 120)
		Me._lblToolPara_16.Name = "_lblToolPara_16"
		Me._lblToolPara_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_16.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_16.TabIndex = 30
		Me._lblToolPara_16.Text = "-"
		Me._lblToolPara_16.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_17
		'
		Me._lblToolElm_17.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_17.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_17.Location = New System.Drawing.Point(8, 144)
		Me._lblToolElm_17.Name = "_lblToolElm_17"
		Me._lblToolElm_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_17.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_17.TabIndex = 29
		Me._lblToolElm_17.Text = "TC"
		'
		'_lblToolPara_17
		'
		Me._lblToolPara_17.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_17.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_17.Location = New System.Drawing.Point(40, 144)
		Me._lblToolPara_17.Name = "_lblToolPara_17"
		Me._lblToolPara_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_17.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_17.TabIndex = 28
		Me._lblToolPara_17.Text = "-"
		Me._lblToolPara_17.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_fraTool_1
		'
		Me._fraTool_1.BackColor = System.Drawing.SystemColors.Control
		Me._fraTool_1.Controls.Add(Me._lblToolElm_6)
		Me._fraTool_1.Controls.Add(Me._lblToolPara_6)
		Me._fraTool_1.Controls.Add(Me._lblToolElm_7)
		Me._fraTool_1.Controls.Add(Me._lblToolPara_7)
		Me._fraTool_1.Controls.Add(Me._lblToolElm_8)
		Me._fraTool_1.Controls.Add(Me._lblToolPara_8)
		Me._fraTool_1.Controls.Add(Me._lblToolElm_9)
		Me._fraTool_1.Controls.Add(Me._lblToolPara_9)
		Me._fraTool_1.Controls.Add(Me._lblToolElm_10)
		Me._fraTool_1.Controls.Add(Me._lblToolPara_10)
		Me._fraTool_1.Controls.Add(Me._lblToolElm_11)
		Me._fraTool_1.Controls.Add(Me._lblToolPara_11)
		Me._fraTool_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraTool_1.Location = New System.Drawing.Point(152, 52)
		Me._fraTool_1.Name = "_fraTool_1"
		Me._fraTool_1.Padding = New System.Windows.Forms.Padding(0)
		Me._fraTool_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraTool_1.Size = New System.Drawing.Size(129, 169)
		Me._fraTool_1.TabIndex = 14
		Me._fraTool_1.TabStop = False
		Me._fraTool_1.Text = "fraTool"
		'
		'_lblToolElm_6
		'
		Me._lblToolElm_6.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_6.Location = New System.Drawing.Point(8, 24)
		Me._lblToolElm_6.Name = "_lblToolElm_6"
		Me._lblToolElm_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_6.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_6.TabIndex = 26
		Me._lblToolElm_6.Text = "TX"
		'
		'_lblToolPara_6
		'
		Me._lblToolPara_6.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_6.Location = New System.Drawing.Point(40, 24)
		Me._lblToolPara_6.Name = "_lblToolPara_6"
		Me._lblToolPara_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_6.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_6.TabIndex = 25
		Me._lblToolPara_6.Text = "-"
		Me._lblToolPara_6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_7
		'
		Me._lblToolElm_7.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_7.Location = New System.Drawing.Point(8, 48)
		Me._lblToolElm_7.Name = "_lblToolElm_7"
		Me._lblToolElm_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_7.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_7.TabIndex = 24
		Me._lblToolElm_7.Text = "TY"
		'
		'_lblToolPara_7
		'
		Me._lblToolPara_7.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_7.Location = New System.Drawing.Point(40, 48)
		Me._lblToolPara_7.Name = "_lblToolPara_7"
		Me._lblToolPara_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_7.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_7.TabIndex = 23
		Me._lblToolPara_7.Text = "-"
		Me._lblToolPara_7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_8
		'
		Me._lblToolElm_8.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_8.Location = New System.Drawing.Point(8, 72)
		Me._lblToolElm_8.Name = "_lblToolElm_8"
		Me._lblToolElm_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_8.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_8.TabIndex = 22
		Me._lblToolElm_8.Text = "TZ"
		'
		'_lblToolPara_8
		'
		Me._lblToolPara_8.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_8.Location = New System.Drawing.Point(40, 72)
		Me._lblToolPara_8.Name = "_lblToolPara_8"
		Me._lblToolPara_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_8.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_8.TabIndex = 21
		Me._lblToolPara_8.Text = "-"
		Me._lblToolPara_8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_9
		'
		Me._lblToolElm_9.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_9.Location = New System.Drawing.Point(8, 96)
		Me._lblToolElm_9.Name = "_lblToolElm_9"
		Me._lblToolElm_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_9.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_9.TabIndex = 20
		Me._lblToolElm_9.Text = "TA"
		'
		'_lblToolPara_9
		'
		Me._lblToolPara_9.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_9.Location = New System.Drawing.Point(40, 96)
		Me._lblToolPara_9.Name = "_lblToolPara_9"
		Me._lblToolPara_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_9.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_9.TabIndex = 19
		Me._lblToolPara_9.Text = "-"
		Me._lblToolPara_9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_10
		'
		Me._lblToolElm_10.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_10.Location = New System.Drawing.Point(8, 120)
		Me._lblToolElm_10.Name = "_lblToolElm_10"
		Me._lblToolElm_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_10.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_10.TabIndex = 18
		Me._lblToolElm_10.Text = "TB"
		'
		'_lblToolPara_10
		'
		Me._lblToolPara_10.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_10.Location = New System.Drawing.Point(40, 120)
		Me._lblToolPara_10.Name = "_lblToolPara_10"
		Me._lblToolPara_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_10.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_10.TabIndex = 17
		Me._lblToolPara_10.Text = "-"
		Me._lblToolPara_10.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_11
		'
		Me._lblToolElm_11.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_11.Location = New System.Drawing.Point(8, 144)
		Me._lblToolElm_11.Name = "_lblToolElm_11"
		Me._lblToolElm_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_11.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_11.TabIndex = 16
		Me._lblToolElm_11.Text = "TC"
		'
		'_lblToolPara_11
		'
		Me._lblToolPara_11.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_11.Location = New System.Drawing.Point(40, 144)
		Me._lblToolPara_11.Name = "_lblToolPara_11"
		Me._lblToolPara_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_11.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_11.TabIndex = 15
		Me._lblToolPara_11.Text = "-"
		Me._lblToolPara_11.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_fraTool_0
		'
		Me._fraTool_0.BackColor = System.Drawing.SystemColors.Control
		Me._fraTool_0.Controls.Add(Me._lblToolPara_5)
		Me._fraTool_0.Controls.Add(Me._lblToolElm_5)
		Me._fraTool_0.Controls.Add(Me._lblToolPara_4)
		Me._fraTool_0.Controls.Add(Me._lblToolElm_4)
		Me._fraTool_0.Controls.Add(Me._lblToolPara_3)
		Me._fraTool_0.Controls.Add(Me._lblToolElm_3)
		Me._fraTool_0.Controls.Add(Me._lblToolPara_2)
		Me._fraTool_0.Controls.Add(Me._lblToolElm_2)
		Me._fraTool_0.Controls.Add(Me._lblToolPara_1)
		Me._fraTool_0.Controls.Add(Me._lblToolElm_0)
		Me._fraTool_0.Controls.Add(Me._lblToolPara_0)
		Me._fraTool_0.Controls.Add(Me._lblToolElm_1)
		Me._fraTool_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraTool_0.Location = New System.Drawing.Point(8, 52)
		Me._fraTool_0.Name = "_fraTool_0"
		Me._fraTool_0.Padding = New System.Windows.Forms.Padding(0)
		Me._fraTool_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraTool_0.Size = New System.Drawing.Size(129, 169)
		Me._fraTool_0.TabIndex = 1
		Me._fraTool_0.TabStop = False
		'
		'_lblToolPara_5
		'
		Me._lblToolPara_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_5.Location = New System.Drawing.Point(40, 144)
		Me._lblToolPara_5.Name = "_lblToolPara_5"
		Me._lblToolPara_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_5.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_5.TabIndex = 13
		Me._lblToolPara_5.Text = "-"
		Me._lblToolPara_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_5
		'
		Me._lblToolElm_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_5.Location = New System.Drawing.Point(8, 144)
		Me._lblToolElm_5.Name = "_lblToolElm_5"
		Me._lblToolElm_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_5.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_5.TabIndex = 12
		Me._lblToolElm_5.Text = "TC"
		'
		'_lblToolPara_4
		'
		Me._lblToolPara_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_4.Location = New System.Drawing.Point(40, 120)
		Me._lblToolPara_4.Name = "_lblToolPara_4"
		Me._lblToolPara_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_4.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_4.TabIndex = 11
		Me._lblToolPara_4.Text = "-"
		Me._lblToolPara_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_4
		'
		Me._lblToolElm_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_4.Location = New System.Drawing.Point(8, 120)
		Me._lblToolElm_4.Name = "_lblToolElm_4"
		Me._lblToolElm_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_4.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_4.TabIndex = 10
		Me._lblToolElm_4.Text = "TB"
		'
		'_lblToolPara_3
		'
		Me._lblToolPara_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_3.Location = New System.Drawing.Point(40, 96)
		Me._lblToolPara_3.Name = "_lblToolPara_3"
		Me._lblToolPara_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_3.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_3.TabIndex = 9
		Me._lblToolPara_3.Text = "-"
		Me._lblToolPara_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_3
		'
		Me._lblToolElm_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_3.Location = New System.Drawing.Point(8, 96)
		Me._lblToolElm_3.Name = "_lblToolElm_3"
		Me._lblToolElm_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_3.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_3.TabIndex = 8
		Me._lblToolElm_3.Text = "TA"
		'
		'_lblToolPara_2
		'
		Me._lblToolPara_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_2.Location = New System.Drawing.Point(40, 72)
		Me._lblToolPara_2.Name = "_lblToolPara_2"
		Me._lblToolPara_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_2.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_2.TabIndex = 7
		Me._lblToolPara_2.Text = "-"
		Me._lblToolPara_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_2
		'
		Me._lblToolElm_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_2.Location = New System.Drawing.Point(8, 72)
		Me._lblToolElm_2.Name = "_lblToolElm_2"
		Me._lblToolElm_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_2.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_2.TabIndex = 6
		Me._lblToolElm_2.Text = "TZ"
		'
		'_lblToolPara_1
		'
		Me._lblToolPara_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_1.Location = New System.Drawing.Point(40, 48)
		Me._lblToolPara_1.Name = "_lblToolPara_1"
		Me._lblToolPara_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_1.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_1.TabIndex = 5
		Me._lblToolPara_1.Text = "-"
		Me._lblToolPara_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_0
		'
		Me._lblToolElm_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_0.Location = New System.Drawing.Point(8, 48)
		Me._lblToolElm_0.Name = "_lblToolElm_0"
		Me._lblToolElm_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_0.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_0.TabIndex = 4
		Me._lblToolElm_0.Text = "TY"
		'
		'_lblToolPara_0
		'
		Me._lblToolPara_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolPara_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolPara_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolPara_0.Location = New System.Drawing.Point(40, 24)
		Me._lblToolPara_0.Name = "_lblToolPara_0"
		Me._lblToolPara_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolPara_0.Size = New System.Drawing.Size(73, 17)
		Me._lblToolPara_0.TabIndex = 3
		Me._lblToolPara_0.Text = "-"
		Me._lblToolPara_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblToolElm_1
		'
		Me._lblToolElm_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblToolElm_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblToolElm_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblToolElm_1.Location = New System.Drawing.Point(8, 24)
		Me._lblToolElm_1.Name = "_lblToolElm_1"
		Me._lblToolElm_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblToolElm_1.Size = New System.Drawing.Size(25, 17)
		Me._lblToolElm_1.TabIndex = 2
		Me._lblToolElm_1.Text = "TX"
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(336, 228)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(89, 25)
		Me.cmdOK.TabIndex = 0
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'_fraTool_8
		'
		Me._fraTool_8.Controls.Add(Me._optRobot_3)
		Me._fraTool_8.Controls.Add(Me._optRobot_2)
		Me._fraTool_8.Controls.Add(Me._optRobot_1)
		Me._fraTool_8.Controls.Add(Me._optRobot_0)
		Me._fraTool_8.Location = New System.Drawing.Point(8, 7)
		Me._fraTool_8.Name = "_fraTool_8"
		Me._fraTool_8.Size = New System.Drawing.Size(228, 38)
		Me._fraTool_8.TabIndex = 28
		Me._fraTool_8.TabStop = False
		Me._fraTool_8.Text = "_fraTool_8"
		'
		'_optRobot_0
		'
		Me._optRobot_0.AutoSize = True
		Me._optRobot_0.Location = New System.Drawing.Point(12, 16)
		Me._optRobot_0.Name = "_optRobot_0"
		Me._optRobot_0.Size = New System.Drawing.Size(45, 16)
		Me._optRobot_0.TabIndex = 0
		Me._optRobot_0.TabStop = True
		Me._optRobot_0.Text = "RB1"
		Me._optRobot_0.UseVisualStyleBackColor = True
		'
		'_optRobot_1
		'
		Me._optRobot_1.AutoSize = True
		Me._optRobot_1.Location = New System.Drawing.Point(62, 16)
		Me._optRobot_1.Name = "_optRobot_1"
		Me._optRobot_1.Size = New System.Drawing.Size(45, 16)
		Me._optRobot_1.TabIndex = 0
		Me._optRobot_1.TabStop = True
		Me._optRobot_1.Text = "RB2"
		Me._optRobot_1.UseVisualStyleBackColor = True
		'
		'_optRobot_2
		'
		Me._optRobot_2.AutoSize = True
		Me._optRobot_2.Location = New System.Drawing.Point(112, 16)
		Me._optRobot_2.Name = "_optRobot_2"
		Me._optRobot_2.Size = New System.Drawing.Size(45, 16)
		Me._optRobot_2.TabIndex = 0
		Me._optRobot_2.TabStop = True
		Me._optRobot_2.Text = "RB3"
		Me._optRobot_2.UseVisualStyleBackColor = True
		'
		'_optRobot_3
		'
		Me._optRobot_3.AutoSize = True
		Me._optRobot_3.Location = New System.Drawing.Point(162, 16)
		Me._optRobot_3.Name = "_optRobot_3"
		Me._optRobot_3.Size = New System.Drawing.Size(45, 16)
		Me._optRobot_3.TabIndex = 0
		Me._optRobot_3.TabStop = True
		Me._optRobot_3.Text = "RB4"
		Me._optRobot_3.UseVisualStyleBackColor = True
		'
		'frmToolPara
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(433, 261)
		Me.Controls.Add(Me._fraTool_8)
		Me.Controls.Add(Me._fraTool_2)
		Me.Controls.Add(Me._fraTool_1)
		Me.Controls.Add(Me._fraTool_0)
		Me.Controls.Add(Me.cmdOK)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(184, 250)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmToolPara"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "ﾀﾞｲｱﾛｸﾞ ｷｬﾌﾟｼｮﾝ"
		Me._fraTool_2.ResumeLayout(False)
		Me._fraTool_1.ResumeLayout(False)
		Me._fraTool_0.ResumeLayout(False)
		Me._fraTool_8.ResumeLayout(False)
		Me._fraTool_8.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents _fraTool_8 As System.Windows.Forms.GroupBox
	Friend WithEvents _optRobot_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _optRobot_3 As System.Windows.Forms.RadioButton
	Friend WithEvents _optRobot_2 As System.Windows.Forms.RadioButton
	Friend WithEvents _optRobot_1 As System.Windows.Forms.RadioButton
#End Region 
End Class
