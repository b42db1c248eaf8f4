Partial Class frmInfo
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで必要です。"
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
    '_fraInfo_6
    _fraInfo_6.BackColor = System.Drawing.SystemColors.Control
    _fraInfo_6.Controls.Add(pos_reverse)
    _fraInfo_6.Controls.Add(cmdAngle)
    _fraInfo_6.Controls.Add(_chkPosture_0)
    _fraInfo_6.Controls.Add(_txtPosture_2)
    _fraInfo_6.Controls.Add(_chkPosture_2)
    _fraInfo_6.Controls.Add(_chkPosture_1)
    _fraInfo_6.Controls.Add(cmdPosture)
    _fraInfo_6.Controls.Add(_txtPosture_1)
    _fraInfo_6.Controls.Add(_txtPosture_0)
    _fraInfo_6.Controls.Add(cmdDelJMark)
    _fraInfo_6.Controls.Add(_txtPostureVal_3)
    _fraInfo_6.Controls.Add(_txtPostureVal_2)
    _fraInfo_6.Controls.Add(_txtPostureVal_1)
    _fraInfo_6.Controls.Add(_txtPostureVal_0)
    _fraInfo_6.Controls.Add(_lblPosture_4)
    _fraInfo_6.Controls.Add(_lblPosture_5)
    _fraInfo_6.Controls.Add(_lblPosture_3)
    _fraInfo_6.Controls.Add(_lblPosture_2)
    _fraInfo_6.Controls.Add(_lblPosture_1)
    _fraInfo_6.Controls.Add(_lblPosture_0)
    _fraInfo_6.Controls.Add(_lblPosture_6)
    _fraInfo_6.ForeColor = System.Drawing.SystemColors.ControlText
    _fraInfo_6.Location = New System.Drawing.Point(0, 0)
    _fraInfo_6.Name = "_fraInfo_6"
    _fraInfo_6.Padding = New System.Windows.Forms.Padding(0)
    _fraInfo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    _fraInfo_6.Size = New System.Drawing.Size(161, 217)
    _fraInfo_6.TabIndex = 0
    _fraInfo_6.TabStop = False
    _fraInfo_6.Text = "継手角度"
    'pos_reverse
    pos_reverse.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    pos_reverse.Cursor = System.Windows.Forms.Cursors.Default
    pos_reverse.ForeColor = System.Drawing.SystemColors.ControlText
    pos_reverse.Location = New System.Drawing.Point(137, 192)
    pos_reverse.Name = "pos_reverse"
    pos_reverse.RightToLeft = System.Windows.Forms.RightToLeft.No
    pos_reverse.Size = New System.Drawing.Size(25, 22)
    pos_reverse.TabIndex = 20
    pos_reverse.TabStop = False
    pos_reverse.Text = "!UV"
    pos_reverse.UseVisualStyleBackColor = False
    pos_reverse.Visible = False
    'cmdAngle
    cmdAngle.BackColor = System.Drawing.SystemColors.Control
    cmdAngle.Cursor = System.Windows.Forms.Cursors.Default
    cmdAngle.ForeColor = System.Drawing.SystemColors.ControlText
    cmdAngle.Location = New System.Drawing.Point(31, 144)
    cmdAngle.Name = "cmdAngle"
    cmdAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
    cmdAngle.Size = New System.Drawing.Size(100, 22)
    cmdAngle.TabIndex = 15
    cmdAngle.TabStop = False
    cmdAngle.Text = "Command1"
    cmdAngle.UseVisualStyleBackColor = False
    '_chkPosture_0
    _chkPosture_0.BackColor = System.Drawing.SystemColors.Control
    _chkPosture_0.Cursor = System.Windows.Forms.Cursors.Default
    _chkPosture_0.ForeColor = System.Drawing.SystemColors.ControlText
    _chkPosture_0.Location = New System.Drawing.Point(142, 106)
    _chkPosture_0.Name = "_chkPosture_0"
    _chkPosture_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _chkPosture_0.Size = New System.Drawing.Size(17, 17)
    _chkPosture_0.TabIndex = 11
    _chkPosture_0.TabStop = False
    _chkPosture_0.Text = "Check1"
    _chkPosture_0.UseVisualStyleBackColor = False
    _chkPosture_0.Visible = False
    '_txtPosture_2
    _txtPosture_2.AcceptsReturn = True
    _txtPosture_2.BackColor = System.Drawing.SystemColors.Window
    _txtPosture_2.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtPosture_2.ForeColor = System.Drawing.SystemColors.WindowText
    _txtPosture_2.Location = New System.Drawing.Point(78, 168)
    _txtPosture_2.MaxLength = 0
    _txtPosture_2.Name = "_txtPosture_2"
    _txtPosture_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtPosture_2.Size = New System.Drawing.Size(57, 20)
    _txtPosture_2.TabIndex = 17
    _txtPosture_2.TabStop = False
    _txtPosture_2.Text = "0"
    _txtPosture_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_chkPosture_2
    _chkPosture_2.BackColor = System.Drawing.SystemColors.Control
    _chkPosture_2.Cursor = System.Windows.Forms.Cursors.Default
    _chkPosture_2.ForeColor = System.Drawing.SystemColors.ControlText
    _chkPosture_2.Location = New System.Drawing.Point(142, 170)
    _chkPosture_2.Name = "_chkPosture_2"
    _chkPosture_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _chkPosture_2.Size = New System.Drawing.Size(17, 17)
    _chkPosture_2.TabIndex = 18
    _chkPosture_2.TabStop = False
    _chkPosture_2.Text = "Check1"
    _chkPosture_2.UseVisualStyleBackColor = False
    '_chkPosture_1
    _chkPosture_1.BackColor = System.Drawing.SystemColors.Control
    _chkPosture_1.Cursor = System.Windows.Forms.Cursors.Default
    _chkPosture_1.ForeColor = System.Drawing.SystemColors.ControlText
    _chkPosture_1.Location = New System.Drawing.Point(142, 126)
    _chkPosture_1.Name = "_chkPosture_1"
    _chkPosture_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _chkPosture_1.Size = New System.Drawing.Size(17, 17)
    _chkPosture_1.TabIndex = 14
    _chkPosture_1.TabStop = False
    _chkPosture_1.Text = "Check1"
    _chkPosture_1.UseVisualStyleBackColor = False
    'cmdPosture
    cmdPosture.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    cmdPosture.Cursor = System.Windows.Forms.Cursors.Default
    cmdPosture.ForeColor = System.Drawing.SystemColors.ControlText
    cmdPosture.Location = New System.Drawing.Point(31, 192)
    cmdPosture.Name = "cmdPosture"
    cmdPosture.RightToLeft = System.Windows.Forms.RightToLeft.No
    cmdPosture.Size = New System.Drawing.Size(100, 22)
    cmdPosture.TabIndex = 19
    cmdPosture.TabStop = False
    cmdPosture.Text = "姿勢変更"
    cmdPosture.UseVisualStyleBackColor = False
    '_txtPosture_1
    _txtPosture_1.AcceptsReturn = True
    _txtPosture_1.BackColor = System.Drawing.SystemColors.Window
    _txtPosture_1.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtPosture_1.ForeColor = System.Drawing.SystemColors.WindowText
    _txtPosture_1.Location = New System.Drawing.Point(78, 124)
    _txtPosture_1.MaxLength = 0
    _txtPosture_1.Name = "_txtPosture_1"
    _txtPosture_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtPosture_1.Size = New System.Drawing.Size(57, 20)
    _txtPosture_1.TabIndex = 13
    _txtPosture_1.TabStop = False
    _txtPosture_1.Text = "0"
    _txtPosture_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtPosture_0
    _txtPosture_0.AcceptsReturn = True
    _txtPosture_0.BackColor = System.Drawing.SystemColors.Window
    _txtPosture_0.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtPosture_0.ForeColor = System.Drawing.SystemColors.WindowText
    _txtPosture_0.Location = New System.Drawing.Point(78, 104)
    _txtPosture_0.MaxLength = 0
    _txtPosture_0.Name = "_txtPosture_0"
    _txtPosture_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtPosture_0.Size = New System.Drawing.Size(57, 20)
    _txtPosture_0.TabIndex = 10
    _txtPosture_0.TabStop = False
    _txtPosture_0.Text = "0"
    _txtPosture_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    'cmdDelJMark
    cmdDelJMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    cmdDelJMark.Cursor = System.Windows.Forms.Cursors.Default
    cmdDelJMark.ForeColor = System.Drawing.SystemColors.ControlText
    cmdDelJMark.Location = New System.Drawing.Point(31, 80)
    cmdDelJMark.Name = "cmdDelJMark"
    cmdDelJMark.RightToLeft = System.Windows.Forms.RightToLeft.No
    cmdDelJMark.Size = New System.Drawing.Size(100, 22)
    cmdDelJMark.TabIndex = 8
    cmdDelJMark.TabStop = False
    cmdDelJMark.Text = "DelJointMark"
    cmdDelJMark.UseVisualStyleBackColor = False
    '_txtPostureVal_3
    _txtPostureVal_3.AcceptsReturn = True
    _txtPostureVal_3.BackColor = System.Drawing.SystemColors.Control
    _txtPostureVal_3.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtPostureVal_3.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtPostureVal_3.ForeColor = System.Drawing.SystemColors.WindowText
    _txtPostureVal_3.Location = New System.Drawing.Point(64, 64)
    _txtPostureVal_3.MaxLength = 0
    _txtPostureVal_3.Name = "_txtPostureVal_3"
    _txtPostureVal_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtPostureVal_3.Size = New System.Drawing.Size(57, 13)
    _txtPostureVal_3.TabIndex = 7
    _txtPostureVal_3.TabStop = False
    _txtPostureVal_3.Text = "0"
    _txtPostureVal_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtPostureVal_2
    _txtPostureVal_2.AcceptsReturn = True
    _txtPostureVal_2.BackColor = System.Drawing.SystemColors.Control
    _txtPostureVal_2.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtPostureVal_2.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtPostureVal_2.ForeColor = System.Drawing.SystemColors.WindowText
    _txtPostureVal_2.Location = New System.Drawing.Point(64, 48)
    _txtPostureVal_2.MaxLength = 0
    _txtPostureVal_2.Name = "_txtPostureVal_2"
    _txtPostureVal_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtPostureVal_2.Size = New System.Drawing.Size(57, 13)
    _txtPostureVal_2.TabIndex = 5
    _txtPostureVal_2.TabStop = False
    _txtPostureVal_2.Text = "0"
    _txtPostureVal_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtPostureVal_1
    _txtPostureVal_1.AcceptsReturn = True
    _txtPostureVal_1.BackColor = System.Drawing.SystemColors.Control
    _txtPostureVal_1.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtPostureVal_1.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtPostureVal_1.ForeColor = System.Drawing.SystemColors.WindowText
    _txtPostureVal_1.Location = New System.Drawing.Point(64, 32)
    _txtPostureVal_1.MaxLength = 0
    _txtPostureVal_1.Name = "_txtPostureVal_1"
    _txtPostureVal_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtPostureVal_1.Size = New System.Drawing.Size(57, 13)
    _txtPostureVal_1.TabIndex = 3
    _txtPostureVal_1.TabStop = False
    _txtPostureVal_1.Text = "0"
    _txtPostureVal_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtPostureVal_0
    _txtPostureVal_0.AcceptsReturn = True
    _txtPostureVal_0.BackColor = System.Drawing.SystemColors.Control
    _txtPostureVal_0.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtPostureVal_0.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtPostureVal_0.ForeColor = System.Drawing.SystemColors.WindowText
    _txtPostureVal_0.Location = New System.Drawing.Point(64, 16)
    _txtPostureVal_0.MaxLength = 0
    _txtPostureVal_0.Name = "_txtPostureVal_0"
    _txtPostureVal_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtPostureVal_0.Size = New System.Drawing.Size(57, 13)
    _txtPostureVal_0.TabIndex = 1
    _txtPostureVal_0.TabStop = False
    _txtPostureVal_0.Text = "-9999.99"
    _txtPostureVal_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_lblPosture_4
    _lblPosture_4.AutoSize = True
    _lblPosture_4.BackColor = System.Drawing.SystemColors.Control
    _lblPosture_4.Cursor = System.Windows.Forms.Cursors.Default
    _lblPosture_4.ForeColor = System.Drawing.SystemColors.ControlText
    _lblPosture_4.Location = New System.Drawing.Point(4, 104)
    _lblPosture_4.Name = "_lblPosture_4"
    _lblPosture_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblPosture_4.Size = New System.Drawing.Size(56, 13)
    _lblPosture_4.TabIndex = 9
    _lblPosture_4.Text = "BaseWall"
    _lblPosture_4.TextAlign = System.Drawing.ContentAlignment.TopRight
    '_lblPosture_5
    _lblPosture_5.AutoSize = True
    _lblPosture_5.BackColor = System.Drawing.SystemColors.Control
    _lblPosture_5.Cursor = System.Windows.Forms.Cursors.Default
    _lblPosture_5.ForeColor = System.Drawing.SystemColors.ControlText
    _lblPosture_5.Location = New System.Drawing.Point(4, 127)
    _lblPosture_5.Name = "_lblPosture_5"
    _lblPosture_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblPosture_5.Size = New System.Drawing.Size(67, 13)
    _lblPosture_5.TabIndex = 12
    _lblPosture_5.Text = "JointAngle"
    _lblPosture_5.TextAlign = System.Drawing.ContentAlignment.TopRight
    '_lblPosture_3
    _lblPosture_3.AutoSize = True
    _lblPosture_3.BackColor = System.Drawing.SystemColors.Control
    _lblPosture_3.Cursor = System.Windows.Forms.Cursors.Default
    _lblPosture_3.ForeColor = System.Drawing.SystemColors.ControlText
    _lblPosture_3.Location = New System.Drawing.Point(4, 64)
    _lblPosture_3.Name = "_lblPosture_3"
    _lblPosture_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblPosture_3.Size = New System.Drawing.Size(33, 13)
    _lblPosture_3.TabIndex = 6
    _lblPosture_3.Text = "開先"
    _lblPosture_3.TextAlign = System.Drawing.ContentAlignment.TopRight
    '_lblPosture_2
    _lblPosture_2.AutoSize = True
    _lblPosture_2.BackColor = System.Drawing.SystemColors.Control
    _lblPosture_2.Cursor = System.Windows.Forms.Cursors.Default
    _lblPosture_2.ForeColor = System.Drawing.SystemColors.ControlText
    _lblPosture_2.Location = New System.Drawing.Point(4, 48)
    _lblPosture_2.Name = "_lblPosture_2"
    _lblPosture_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblPosture_2.Size = New System.Drawing.Size(46, 13)
    _lblPosture_2.TabIndex = 4
    _lblPosture_2.Text = "溶接線"
    _lblPosture_2.TextAlign = System.Drawing.ContentAlignment.TopRight
    '_lblPosture_1
    _lblPosture_1.AutoSize = True
    _lblPosture_1.BackColor = System.Drawing.SystemColors.Control
    _lblPosture_1.Cursor = System.Windows.Forms.Cursors.Default
    _lblPosture_1.ForeColor = System.Drawing.SystemColors.ControlText
    _lblPosture_1.Location = New System.Drawing.Point(4, 32)
    _lblPosture_1.Name = "_lblPosture_1"
    _lblPosture_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblPosture_1.Size = New System.Drawing.Size(30, 13)
    _lblPosture_1.TabIndex = 2
    _lblPosture_1.Text = "傾き"
    _lblPosture_1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '_lblPosture_0
    _lblPosture_0.AutoSize = True
    _lblPosture_0.BackColor = System.Drawing.SystemColors.Control
    _lblPosture_0.Cursor = System.Windows.Forms.Cursors.Default
    _lblPosture_0.ForeColor = System.Drawing.SystemColors.ControlText
    _lblPosture_0.Location = New System.Drawing.Point(4, 16)
    _lblPosture_0.Name = "_lblPosture_0"
    _lblPosture_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblPosture_0.Size = New System.Drawing.Size(56, 13)
    _lblPosture_0.TabIndex = 0
    _lblPosture_0.Text = "BaseWall"
    _lblPosture_0.TextAlign = System.Drawing.ContentAlignment.TopRight
    '_lblPosture_6
    _lblPosture_6.AutoSize = True
    _lblPosture_6.BackColor = System.Drawing.SystemColors.Control
    _lblPosture_6.Cursor = System.Windows.Forms.Cursors.Default
    _lblPosture_6.ForeColor = System.Drawing.SystemColors.ControlText
    _lblPosture_6.Location = New System.Drawing.Point(3, 168)
    _lblPosture_6.Name = "_lblPosture_6"
    _lblPosture_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblPosture_6.Size = New System.Drawing.Size(39, 13)
    _lblPosture_6.TabIndex = 16
    _lblPosture_6.Text = "ｳｨｰﾌﾞ"
    _lblPosture_6.TextAlign = System.Drawing.ContentAlignment.TopRight
    '_fraTab_1
    _fraTab_1.BackColor = System.Drawing.SystemColors.Control
    _fraTab_1.Controls.Add(_fraInfo_4)
    _fraTab_1.Controls.Add(_fraInfo_3)
    _fraTab_1.Controls.Add(_fraInfo_1)
    _fraTab_1.Controls.Add(_fraInfo_2)
    _fraTab_1.ForeColor = System.Drawing.SystemColors.ControlText
    _fraTab_1.Location = New System.Drawing.Point(3, 8)
    _fraTab_1.Name = "_fraTab_1"
    _fraTab_1.Padding = New System.Windows.Forms.Padding(0)
    _fraTab_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _fraTab_1.Size = New System.Drawing.Size(161, 409)
    _fraTab_1.TabIndex = 1
    _fraTab_1.TabStop = False
    '_fraInfo_4
    _fraInfo_4.BackColor = System.Drawing.SystemColors.Control
    _fraInfo_4.Controls.Add(_txtCursor_11)
    _fraInfo_4.Controls.Add(_txtCursor_8)
    _fraInfo_4.Controls.Add(_txtCursor_7)
    _fraInfo_4.Controls.Add(_txtCursor_6)
    _fraInfo_4.Controls.Add(_txtCursor_9)
    _fraInfo_4.Controls.Add(_txtCursor_10)
    _fraInfo_4.Controls.Add(_lblCursor_11)
    _fraInfo_4.Controls.Add(_lblCursor_8)
    _fraInfo_4.Controls.Add(_lblCursor_7)
    _fraInfo_4.Controls.Add(_lblCursor_6)
    _fraInfo_4.Controls.Add(_lblCursor_9)
    _fraInfo_4.Controls.Add(_lblCursor_10)
    _fraInfo_4.ForeColor = System.Drawing.SystemColors.ControlText
    _fraInfo_4.Location = New System.Drawing.Point(0, 288)
    _fraInfo_4.Name = "_fraInfo_4"
    _fraInfo_4.Padding = New System.Windows.Forms.Padding(0)
    _fraInfo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    _fraInfo_4.Size = New System.Drawing.Size(161, 121)
    _fraInfo_4.TabIndex = 3
    _fraInfo_4.TabStop = False
    _fraInfo_4.Text = "ﾏｰｸとの距離"
    '_txtCursor_11
    _txtCursor_11.AcceptsReturn = True
    _txtCursor_11.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_11.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_11.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_11.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_11.Location = New System.Drawing.Point(64, 96)
    _txtCursor_11.MaxLength = 0
    _txtCursor_11.Name = "_txtCursor_11"
    _txtCursor_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_11.Size = New System.Drawing.Size(65, 13)
    _txtCursor_11.TabIndex = 11
    _txtCursor_11.TabStop = False
    _txtCursor_11.Text = "0"
    _txtCursor_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_8
    _txtCursor_8.AcceptsReturn = True
    _txtCursor_8.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_8.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_8.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_8.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_8.Location = New System.Drawing.Point(64, 48)
    _txtCursor_8.MaxLength = 0
    _txtCursor_8.Name = "_txtCursor_8"
    _txtCursor_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_8.Size = New System.Drawing.Size(65, 13)
    _txtCursor_8.TabIndex = 5
    _txtCursor_8.TabStop = False
    _txtCursor_8.Text = "0"
    _txtCursor_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_7
    _txtCursor_7.AcceptsReturn = True
    _txtCursor_7.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_7.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_7.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_7.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_7.Location = New System.Drawing.Point(64, 32)
    _txtCursor_7.MaxLength = 0
    _txtCursor_7.Name = "_txtCursor_7"
    _txtCursor_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_7.Size = New System.Drawing.Size(65, 13)
    _txtCursor_7.TabIndex = 3
    _txtCursor_7.TabStop = False
    _txtCursor_7.Text = "0"
    _txtCursor_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_6
    _txtCursor_6.AcceptsReturn = True
    _txtCursor_6.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_6.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_6.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_6.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_6.Location = New System.Drawing.Point(64, 16)
    _txtCursor_6.MaxLength = 0
    _txtCursor_6.Name = "_txtCursor_6"
    _txtCursor_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_6.Size = New System.Drawing.Size(65, 13)
    _txtCursor_6.TabIndex = 1
    _txtCursor_6.TabStop = False
    _txtCursor_6.Text = "0"
    _txtCursor_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_9
    _txtCursor_9.AcceptsReturn = True
    _txtCursor_9.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_9.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_9.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_9.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_9.Location = New System.Drawing.Point(64, 64)
    _txtCursor_9.MaxLength = 0
    _txtCursor_9.Name = "_txtCursor_9"
    _txtCursor_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_9.Size = New System.Drawing.Size(65, 13)
    _txtCursor_9.TabIndex = 7
    _txtCursor_9.TabStop = False
    _txtCursor_9.Text = "0"
    _txtCursor_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_10
    _txtCursor_10.AcceptsReturn = True
    _txtCursor_10.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_10.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_10.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_10.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_10.Location = New System.Drawing.Point(64, 80)
    _txtCursor_10.MaxLength = 0
    _txtCursor_10.Name = "_txtCursor_10"
    _txtCursor_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_10.Size = New System.Drawing.Size(65, 13)
    _txtCursor_10.TabIndex = 9
    _txtCursor_10.TabStop = False
    _txtCursor_10.Text = "0"
    _txtCursor_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_lblCursor_11
    _lblCursor_11.AutoSize = True
    _lblCursor_11.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_11.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_11.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_11.Location = New System.Drawing.Point(16, 48)
    _lblCursor_11.Name = "_lblCursor_11"
    _lblCursor_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_11.Size = New System.Drawing.Size(38, 13)
    _lblCursor_11.TabIndex = 4
    _lblCursor_11.Text = "Angle"
    _lblCursor_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_8
    _lblCursor_8.AutoSize = True
    _lblCursor_8.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_8.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_8.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_8.Location = New System.Drawing.Point(32, 96)
    _lblCursor_8.Name = "_lblCursor_8"
    _lblCursor_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_8.Size = New System.Drawing.Size(14, 13)
    _lblCursor_8.TabIndex = 10
    _lblCursor_8.Text = "Z"
    _lblCursor_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_7
    _lblCursor_7.AutoSize = True
    _lblCursor_7.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_7.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_7.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_7.Location = New System.Drawing.Point(32, 80)
    _lblCursor_7.Name = "_lblCursor_7"
    _lblCursor_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_7.Size = New System.Drawing.Size(15, 13)
    _lblCursor_7.TabIndex = 8
    _lblCursor_7.Text = "Y"
    _lblCursor_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_6
    _lblCursor_6.AutoSize = True
    _lblCursor_6.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_6.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_6.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_6.Location = New System.Drawing.Point(32, 64)
    _lblCursor_6.Name = "_lblCursor_6"
    _lblCursor_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_6.Size = New System.Drawing.Size(15, 13)
    _lblCursor_6.TabIndex = 6
    _lblCursor_6.Text = "X"
    _lblCursor_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_9
    _lblCursor_9.AutoSize = True
    _lblCursor_9.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_9.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_9.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_9.Location = New System.Drawing.Point(32, 16)
    _lblCursor_9.Name = "_lblCursor_9"
    _lblCursor_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_9.Size = New System.Drawing.Size(14, 13)
    _lblCursor_9.TabIndex = 0
    _lblCursor_9.Text = "L"
    _lblCursor_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_10
    _lblCursor_10.AutoSize = True
    _lblCursor_10.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_10.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_10.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_10.Location = New System.Drawing.Point(32, 32)
    _lblCursor_10.Name = "_lblCursor_10"
    _lblCursor_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_10.Size = New System.Drawing.Size(26, 13)
    _lblCursor_10.TabIndex = 2
    _lblCursor_10.Text = "Lxy"
    _lblCursor_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_fraInfo_3
    _fraInfo_3.BackColor = System.Drawing.SystemColors.Control
    _fraInfo_3.Controls.Add(_txtCursor_5)
    _fraInfo_3.Controls.Add(_txtCursor_3)
    _fraInfo_3.Controls.Add(_txtCursor_0)
    _fraInfo_3.Controls.Add(_txtCursor_1)
    _fraInfo_3.Controls.Add(_txtCursor_2)
    _fraInfo_3.Controls.Add(_txtCursor_4)
    _fraInfo_3.Controls.Add(_lblCursor_3)
    _fraInfo_3.Controls.Add(_lblCursor_0)
    _fraInfo_3.Controls.Add(_lblCursor_1)
    _fraInfo_3.Controls.Add(_lblCursor_2)
    _fraInfo_3.Controls.Add(_lblCursor_5)
    _fraInfo_3.Controls.Add(_lblCursor_4)
    _fraInfo_3.ForeColor = System.Drawing.SystemColors.ControlText
    _fraInfo_3.Location = New System.Drawing.Point(0, 160)
    _fraInfo_3.Name = "_fraInfo_3"
    _fraInfo_3.Padding = New System.Windows.Forms.Padding(0)
    _fraInfo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _fraInfo_3.Size = New System.Drawing.Size(161, 121)
    _fraInfo_3.TabIndex = 2
    _fraInfo_3.TabStop = False
    _fraInfo_3.Text = "ﾂｰﾙ先端との距離"
    '_txtCursor_5
    _txtCursor_5.AcceptsReturn = True
    _txtCursor_5.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_5.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_5.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_5.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_5.Location = New System.Drawing.Point(64, 96)
    _txtCursor_5.MaxLength = 0
    _txtCursor_5.Name = "_txtCursor_5"
    _txtCursor_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_5.Size = New System.Drawing.Size(65, 13)
    _txtCursor_5.TabIndex = 11
    _txtCursor_5.TabStop = False
    _txtCursor_5.Text = "0"
    _txtCursor_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_3
    _txtCursor_3.AcceptsReturn = True
    _txtCursor_3.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_3.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_3.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_3.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_3.Location = New System.Drawing.Point(64, 64)
    _txtCursor_3.MaxLength = 0
    _txtCursor_3.Name = "_txtCursor_3"
    _txtCursor_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_3.Size = New System.Drawing.Size(65, 13)
    _txtCursor_3.TabIndex = 7
    _txtCursor_3.TabStop = False
    _txtCursor_3.Text = "0"
    _txtCursor_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_0
    _txtCursor_0.AcceptsReturn = True
    _txtCursor_0.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_0.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_0.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_0.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_0.Location = New System.Drawing.Point(64, 16)
    _txtCursor_0.MaxLength = 0
    _txtCursor_0.Name = "_txtCursor_0"
    _txtCursor_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_0.Size = New System.Drawing.Size(65, 13)
    _txtCursor_0.TabIndex = 1
    _txtCursor_0.TabStop = False
    _txtCursor_0.Text = "0"
    _txtCursor_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_1
    _txtCursor_1.AcceptsReturn = True
    _txtCursor_1.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_1.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_1.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_1.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_1.Location = New System.Drawing.Point(64, 32)
    _txtCursor_1.MaxLength = 0
    _txtCursor_1.Name = "_txtCursor_1"
    _txtCursor_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_1.Size = New System.Drawing.Size(65, 13)
    _txtCursor_1.TabIndex = 3
    _txtCursor_1.TabStop = False
    _txtCursor_1.Text = "0"
    _txtCursor_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_2
    _txtCursor_2.AcceptsReturn = True
    _txtCursor_2.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_2.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_2.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_2.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_2.Location = New System.Drawing.Point(64, 48)
    _txtCursor_2.MaxLength = 0
    _txtCursor_2.Name = "_txtCursor_2"
    _txtCursor_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_2.Size = New System.Drawing.Size(65, 13)
    _txtCursor_2.TabIndex = 5
    _txtCursor_2.TabStop = False
    _txtCursor_2.Text = "0"
    _txtCursor_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtCursor_4
    _txtCursor_4.AcceptsReturn = True
    _txtCursor_4.BackColor = System.Drawing.SystemColors.Control
    _txtCursor_4.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtCursor_4.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtCursor_4.ForeColor = System.Drawing.SystemColors.WindowText
    _txtCursor_4.Location = New System.Drawing.Point(64, 80)
    _txtCursor_4.MaxLength = 0
    _txtCursor_4.Name = "_txtCursor_4"
    _txtCursor_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtCursor_4.Size = New System.Drawing.Size(65, 13)
    _txtCursor_4.TabIndex = 9
    _txtCursor_4.TabStop = False
    _txtCursor_4.Text = "0"
    _txtCursor_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_lblCursor_3
    _lblCursor_3.AutoSize = True
    _lblCursor_3.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_3.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_3.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_3.Location = New System.Drawing.Point(32, 16)
    _lblCursor_3.Name = "_lblCursor_3"
    _lblCursor_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_3.Size = New System.Drawing.Size(14, 13)
    _lblCursor_3.TabIndex = 0
    _lblCursor_3.Text = "L"
    _lblCursor_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_0
    _lblCursor_0.AutoSize = True
    _lblCursor_0.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_0.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_0.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_0.Location = New System.Drawing.Point(32, 64)
    _lblCursor_0.Name = "_lblCursor_0"
    _lblCursor_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_0.Size = New System.Drawing.Size(15, 13)
    _lblCursor_0.TabIndex = 6
    _lblCursor_0.Text = "X"
    _lblCursor_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_1
    _lblCursor_1.AutoSize = True
    _lblCursor_1.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_1.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_1.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_1.Location = New System.Drawing.Point(32, 80)
    _lblCursor_1.Name = "_lblCursor_1"
    _lblCursor_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_1.Size = New System.Drawing.Size(15, 13)
    _lblCursor_1.TabIndex = 8
    _lblCursor_1.Text = "Y"
    _lblCursor_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_2
    _lblCursor_2.AutoSize = True
    _lblCursor_2.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_2.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_2.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_2.Location = New System.Drawing.Point(32, 96)
    _lblCursor_2.Name = "_lblCursor_2"
    _lblCursor_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_2.Size = New System.Drawing.Size(14, 13)
    _lblCursor_2.TabIndex = 10
    _lblCursor_2.Text = "Z"
    _lblCursor_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_5
    _lblCursor_5.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_5.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_5.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_5.Location = New System.Drawing.Point(16, 48)
    _lblCursor_5.Name = "_lblCursor_5"
    _lblCursor_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_5.Size = New System.Drawing.Size(41, 17)
    _lblCursor_5.TabIndex = 4
    _lblCursor_5.Text = "Angle"
    _lblCursor_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblCursor_4
    _lblCursor_4.AutoSize = True
    _lblCursor_4.BackColor = System.Drawing.SystemColors.Control
    _lblCursor_4.Cursor = System.Windows.Forms.Cursors.Default
    _lblCursor_4.ForeColor = System.Drawing.SystemColors.ControlText
    _lblCursor_4.Location = New System.Drawing.Point(32, 32)
    _lblCursor_4.Name = "_lblCursor_4"
    _lblCursor_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblCursor_4.Size = New System.Drawing.Size(26, 13)
    _lblCursor_4.TabIndex = 2
    _lblCursor_4.Text = "Lxy"
    _lblCursor_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_fraInfo_1
    _fraInfo_1.BackColor = System.Drawing.SystemColors.Control
    _fraInfo_1.Controls.Add(_txtMouse_0)
    _fraInfo_1.Controls.Add(_txtMouse_1)
    _fraInfo_1.Controls.Add(_txtMouse_2)
    _fraInfo_1.Controls.Add(_lblMouse_0)
    _fraInfo_1.Controls.Add(_lblMouse_1)
    _fraInfo_1.Controls.Add(_lblMouse_2)
    _fraInfo_1.ForeColor = System.Drawing.SystemColors.ControlText
    _fraInfo_1.Location = New System.Drawing.Point(0, 0)
    _fraInfo_1.Name = "_fraInfo_1"
    _fraInfo_1.Padding = New System.Windows.Forms.Padding(0)
    _fraInfo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _fraInfo_1.Size = New System.Drawing.Size(161, 73)
    _fraInfo_1.TabIndex = 0
    _fraInfo_1.TabStop = False
    _fraInfo_1.Text = "ﾏｳｽｶｰｿﾙ位置"
    '_txtMouse_0
    _txtMouse_0.AcceptsReturn = True
    _txtMouse_0.BackColor = System.Drawing.SystemColors.Control
    _txtMouse_0.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtMouse_0.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtMouse_0.ForeColor = System.Drawing.SystemColors.WindowText
    _txtMouse_0.Location = New System.Drawing.Point(64, 16)
    _txtMouse_0.MaxLength = 0
    _txtMouse_0.Name = "_txtMouse_0"
    _txtMouse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtMouse_0.Size = New System.Drawing.Size(65, 13)
    _txtMouse_0.TabIndex = 1
    _txtMouse_0.TabStop = False
    _txtMouse_0.Text = "0"
    _txtMouse_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtMouse_1
    _txtMouse_1.AcceptsReturn = True
    _txtMouse_1.BackColor = System.Drawing.SystemColors.Control
    _txtMouse_1.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtMouse_1.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtMouse_1.ForeColor = System.Drawing.SystemColors.WindowText
    _txtMouse_1.Location = New System.Drawing.Point(64, 32)
    _txtMouse_1.MaxLength = 0
    _txtMouse_1.Name = "_txtMouse_1"
    _txtMouse_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtMouse_1.Size = New System.Drawing.Size(65, 13)
    _txtMouse_1.TabIndex = 3
    _txtMouse_1.TabStop = False
    _txtMouse_1.Text = "0"
    _txtMouse_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtMouse_2
    _txtMouse_2.AcceptsReturn = True
    _txtMouse_2.BackColor = System.Drawing.SystemColors.Control
    _txtMouse_2.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtMouse_2.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtMouse_2.ForeColor = System.Drawing.SystemColors.WindowText
    _txtMouse_2.Location = New System.Drawing.Point(64, 48)
    _txtMouse_2.MaxLength = 0
    _txtMouse_2.Name = "_txtMouse_2"
    _txtMouse_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtMouse_2.Size = New System.Drawing.Size(65, 13)
    _txtMouse_2.TabIndex = 5
    _txtMouse_2.TabStop = False
    _txtMouse_2.Text = "0"
    _txtMouse_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_lblMouse_0
    _lblMouse_0.AutoSize = True
    _lblMouse_0.BackColor = System.Drawing.SystemColors.Control
    _lblMouse_0.Cursor = System.Windows.Forms.Cursors.Default
    _lblMouse_0.ForeColor = System.Drawing.SystemColors.ControlText
    _lblMouse_0.Location = New System.Drawing.Point(32, 16)
    _lblMouse_0.Name = "_lblMouse_0"
    _lblMouse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblMouse_0.Size = New System.Drawing.Size(15, 13)
    _lblMouse_0.TabIndex = 0
    _lblMouse_0.Text = "X"
    _lblMouse_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblMouse_1
    _lblMouse_1.AutoSize = True
    _lblMouse_1.BackColor = System.Drawing.SystemColors.Control
    _lblMouse_1.Cursor = System.Windows.Forms.Cursors.Default
    _lblMouse_1.ForeColor = System.Drawing.SystemColors.ControlText
    _lblMouse_1.Location = New System.Drawing.Point(32, 32)
    _lblMouse_1.Name = "_lblMouse_1"
    _lblMouse_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblMouse_1.Size = New System.Drawing.Size(15, 13)
    _lblMouse_1.TabIndex = 2
    _lblMouse_1.Text = "Y"
    _lblMouse_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblMouse_2
    _lblMouse_2.AutoSize = True
    _lblMouse_2.BackColor = System.Drawing.SystemColors.Control
    _lblMouse_2.Cursor = System.Windows.Forms.Cursors.Default
    _lblMouse_2.ForeColor = System.Drawing.SystemColors.ControlText
    _lblMouse_2.Location = New System.Drawing.Point(32, 48)
    _lblMouse_2.Name = "_lblMouse_2"
    _lblMouse_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblMouse_2.Size = New System.Drawing.Size(14, 13)
    _lblMouse_2.TabIndex = 4
    _lblMouse_2.Text = "Z"
    _lblMouse_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_fraInfo_2
    _fraInfo_2.BackColor = System.Drawing.SystemColors.Control
    _fraInfo_2.Controls.Add(_txtMouse_3)
    _fraInfo_2.Controls.Add(_txtMouse_4)
    _fraInfo_2.Controls.Add(_txtMouse_5)
    _fraInfo_2.Controls.Add(_lblMouse_3)
    _fraInfo_2.Controls.Add(_lblMouse_4)
    _fraInfo_2.Controls.Add(_lblMouse_5)
    _fraInfo_2.ForeColor = System.Drawing.SystemColors.ControlText
    _fraInfo_2.Location = New System.Drawing.Point(0, 80)
    _fraInfo_2.Name = "_fraInfo_2"
    _fraInfo_2.Padding = New System.Windows.Forms.Padding(0)
    _fraInfo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _fraInfo_2.Size = New System.Drawing.Size(161, 73)
    _fraInfo_2.TabIndex = 1
    _fraInfo_2.TabStop = False
    _fraInfo_2.Text = "ﾛﾎﾞｯﾄ座標"
    '_txtMouse_3
    _txtMouse_3.AcceptsReturn = True
    _txtMouse_3.BackColor = System.Drawing.SystemColors.Control
    _txtMouse_3.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtMouse_3.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtMouse_3.ForeColor = System.Drawing.SystemColors.WindowText
    _txtMouse_3.Location = New System.Drawing.Point(64, 16)
    _txtMouse_3.MaxLength = 0
    _txtMouse_3.Name = "_txtMouse_3"
    _txtMouse_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtMouse_3.Size = New System.Drawing.Size(65, 13)
    _txtMouse_3.TabIndex = 1
    _txtMouse_3.TabStop = False
    _txtMouse_3.Text = "0"
    _txtMouse_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtMouse_4
    _txtMouse_4.AcceptsReturn = True
    _txtMouse_4.BackColor = System.Drawing.SystemColors.Control
    _txtMouse_4.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtMouse_4.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtMouse_4.ForeColor = System.Drawing.SystemColors.WindowText
    _txtMouse_4.Location = New System.Drawing.Point(64, 32)
    _txtMouse_4.MaxLength = 0
    _txtMouse_4.Name = "_txtMouse_4"
    _txtMouse_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtMouse_4.Size = New System.Drawing.Size(65, 13)
    _txtMouse_4.TabIndex = 3
    _txtMouse_4.TabStop = False
    _txtMouse_4.Text = "0"
    _txtMouse_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_txtMouse_5
    _txtMouse_5.AcceptsReturn = True
    _txtMouse_5.BackColor = System.Drawing.SystemColors.Control
    _txtMouse_5.BorderStyle = System.Windows.Forms.BorderStyle.None
    _txtMouse_5.Cursor = System.Windows.Forms.Cursors.IBeam
    _txtMouse_5.ForeColor = System.Drawing.SystemColors.WindowText
    _txtMouse_5.Location = New System.Drawing.Point(64, 48)
    _txtMouse_5.MaxLength = 0
    _txtMouse_5.Name = "_txtMouse_5"
    _txtMouse_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    _txtMouse_5.Size = New System.Drawing.Size(65, 13)
    _txtMouse_5.TabIndex = 5
    _txtMouse_5.TabStop = False
    _txtMouse_5.Text = "0"
    _txtMouse_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '_lblMouse_3
    _lblMouse_3.AutoSize = True
    _lblMouse_3.BackColor = System.Drawing.SystemColors.Control
    _lblMouse_3.Cursor = System.Windows.Forms.Cursors.Default
    _lblMouse_3.ForeColor = System.Drawing.SystemColors.ControlText
    _lblMouse_3.Location = New System.Drawing.Point(32, 48)
    _lblMouse_3.Name = "_lblMouse_3"
    _lblMouse_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblMouse_3.Size = New System.Drawing.Size(14, 13)
    _lblMouse_3.TabIndex = 4
    _lblMouse_3.Text = "Z"
    _lblMouse_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblMouse_4
    _lblMouse_4.AutoSize = True
    _lblMouse_4.BackColor = System.Drawing.SystemColors.Control
    _lblMouse_4.Cursor = System.Windows.Forms.Cursors.Default
    _lblMouse_4.ForeColor = System.Drawing.SystemColors.ControlText
    _lblMouse_4.Location = New System.Drawing.Point(32, 32)
    _lblMouse_4.Name = "_lblMouse_4"
    _lblMouse_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblMouse_4.Size = New System.Drawing.Size(15, 13)
    _lblMouse_4.TabIndex = 2
    _lblMouse_4.Text = "Y"
    _lblMouse_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_lblMouse_5
    _lblMouse_5.AutoSize = True
    _lblMouse_5.BackColor = System.Drawing.SystemColors.Control
    _lblMouse_5.Cursor = System.Windows.Forms.Cursors.Default
    _lblMouse_5.ForeColor = System.Drawing.SystemColors.ControlText
    _lblMouse_5.Location = New System.Drawing.Point(32, 16)
    _lblMouse_5.Name = "_lblMouse_5"
    _lblMouse_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    _lblMouse_5.Size = New System.Drawing.Size(15, 13)
    _lblMouse_5.TabIndex = 0
    _lblMouse_5.Text = "X"
    _lblMouse_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '_fraTab_3
    _fraTab_3.BackColor = System.Drawing.SystemColors.Control
    _fraTab_3.Controls.Add(fraSpeed1)
    _fraTab_3.Controls.Add(_fraInfo_0)
    _fraTab_3.ForeColor = System.Drawing.SystemColors.ControlText
    _fraTab_3.Location = New System.Drawing.Point(3, 8)
    _fraTab_3.Name = "_fraTab_3"
    _fraTab_3.Padding = New System.Windows.Forms.Padding(0)
    _fraTab_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    _fraTab_3.Size = New System.Drawing.Size(161, 441)
    _fraTab_3.TabIndex = 3
    _fraTab_3.TabStop = False
    'fraSpeed1
    fraSpeed1.BackColor = System.Drawing.SystemColors.Control
    fraSpeed1.Controls.Add(_optSpeed1_2)
    fraSpeed1.Controls.Add(_optSpeed1_1)
    fraSpeed1.Controls.Add(_optSpeed1_0)
    fraSpeed1.ForeColor = System.Drawing.SystemColors.ControlText
    fraSpeed1.Location = New System.Drawing.Point(0, 400)
    fraSpeed1.Name = "fraSpeed1"
    fraSpeed1.Padding = New System.Windows.Forms.Padding(0)
    fraSpeed1.RightToLeft = System.Windows.Forms.RightToLeft.No
    fraSpeed1.Size = New System.Drawing.Size(161, 41)
    fraSpeed1.TabIndex = 1
    fraSpeed1.TabStop = False
    fraSpeed1.Text = "操作量"
    '_optSpeed1_2
    _optSpeed1_2.AutoSize = True
    _optSpeed1_2.BackColor = System.Drawing.SystemColors.Control
    _optSpeed1_2.Cursor = System.Windows.Forms.Cursors.Default
    _optSpeed1_2.ForeColor = System.Drawing.SystemColors.ControlText
    _optSpeed1_2.Location = New System.Drawing.Point(112, 16)
    _optSpeed1_2.Name = "_optSpeed1_2"
    _optSpeed1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    _optSpeed1_2.Size = New System.Drawing.Size(36, 17)
    _optSpeed1_2.TabIndex = 2
    _optSpeed1_2.Text = "Hi"
    _optSpeed1_2.UseVisualStyleBackColor = False
    '_optSpeed1_1
    _optSpeed1_1.AutoSize = True
    _optSpeed1_1.BackColor = System.Drawing.SystemColors.Control
    _optSpeed1_1.Cursor = System.Windows.Forms.Cursors.Default
    _optSpeed1_1.ForeColor = System.Drawing.SystemColors.ControlText
    _optSpeed1_1.Location = New System.Drawing.Point(64, 16)
    _optSpeed1_1.Name = "_optSpeed1_1"
    _optSpeed1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    _optSpeed1_1.Size = New System.Drawing.Size(44, 17)
    _optSpeed1_1.TabIndex = 1
    _optSpeed1_1.Text = "Std"
    _optSpeed1_1.UseVisualStyleBackColor = False
    '_optSpeed1_0
    _optSpeed1_0.AutoSize = True
    _optSpeed1_0.BackColor = System.Drawing.SystemColors.Control
    _optSpeed1_0.Cursor = System.Windows.Forms.Cursors.Default
    _optSpeed1_0.ForeColor = System.Drawing.SystemColors.ControlText
    _optSpeed1_0.Location = New System.Drawing.Point(16, 16)
    _optSpeed1_0.Name = "_optSpeed1_0"
    _optSpeed1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    _optSpeed1_0.Size = New System.Drawing.Size(47, 17)
    _optSpeed1_0.TabIndex = 0
    _optSpeed1_0.Text = "Low"
    _optSpeed1_0.UseVisualStyleBackColor = False
    '_fraInfo_0
    _fraInfo_0.BackColor = System.Drawing.SystemColors.Control
    _fraInfo_0.Controls.Add(_optRAxis_3)
    _fraInfo_0.Controls.Add(_optRAxis_2)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_14)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_14)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_13)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_13)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_12)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_12)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_11)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_11)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_10)
    _fraInfo_0.Controls.Add(_txtAxis_6)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_10)
    _fraInfo_0.Controls.Add(_txtAxis_7)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_9)
    _fraInfo_0.Controls.Add(_txtAxis_8)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_9)
    _fraInfo_0.Controls.Add(_txtAxis_9)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_8)
    _fraInfo_0.Controls.Add(_txtAxis_10)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_8)
    _fraInfo_0.Controls.Add(_txtAxis_11)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_7)
    _fraInfo_0.Controls.Add(_txtAxis_12)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_7)
    _fraInfo_0.Controls.Add(_txtAxis_13)
    _fraInfo_0.Controls.Add(_txtAxisBtnR_6)
    _fraInfo_0.Controls.Add(_txtAxis_14)
    _fraInfo_0.Controls.Add(_txtAxisBtnL_6)

  End Sub
#End Region
End Class
