Partial Friend Class frmInfo
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfo))
		Me._fraInfo_0.Controls.Add(Me._txtAxis_5)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnR_5)
		Me._fraInfo_0.Controls.Add(Me._txtAxis_3)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnL_5)
		Me._fraInfo_0.Controls.Add(Me._txtAxis_2)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnR_4)
		Me._fraInfo_0.Controls.Add(Me._txtAxis_4)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnL_4)
		Me._fraInfo_0.Controls.Add(Me._txtAxis_1)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnR_3)
		Me._fraInfo_0.Controls.Add(Me._txtAxis_0)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnL_3)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnR_2)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnL_2)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnR_1)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnL_1)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnR_0)
		Me._fraInfo_0.Controls.Add(Me._txtAxisBtnL_0)
		Me._fraInfo_0.Controls.Add(Me._optRAxis_1)
		Me._fraInfo_0.Controls.Add(Me._optRAxis_0)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_6)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_7)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_8)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_9)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_10)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_11)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_12)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_13)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_14)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_5)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_4)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_3)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_2)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_1)
		Me._fraInfo_0.Controls.Add(Me._lblAxis_0)
		Me._fraInfo_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraInfo_0.Location = New System.Drawing.Point(0, 0)
		Me._fraInfo_0.Name = "_fraInfo_0"
		Me._fraInfo_0.Padding = New System.Windows.Forms.Padding(0)
		Me._fraInfo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraInfo_0.Size = New System.Drawing.Size(161, 393)
		Me._fraInfo_0.TabIndex = 0
		Me._fraInfo_0.TabStop = False
		Me._fraInfo_0.Text = "ﾛﾎﾞｯﾄ"
		'
		'_optRAxis_3
		'
		Me._optRAxis_3.AutoSize = True
		Me._optRAxis_3.BackColor = System.Drawing.SystemColors.Control
		Me._optRAxis_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._optRAxis_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optRAxis_3.Location = New System.Drawing.Point(96, 44)
		Me._optRAxis_3.Name = "_optRAxis_3"
		Me._optRAxis_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optRAxis_3.Size = New System.Drawing.Size(48, 17)
		Me._optRAxis_3.TabIndex = 63
		Me._optRAxis_3.TabStop = True
		Me._optRAxis_3.Text = "RB4"
		Me._optRAxis_3.UseVisualStyleBackColor = False
		'
		'_optRAxis_2
		'
		Me._optRAxis_2.AutoSize = True
		Me._optRAxis_2.BackColor = System.Drawing.SystemColors.Control
		Me._optRAxis_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optRAxis_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optRAxis_2.Location = New System.Drawing.Point(40, 44)
		Me._optRAxis_2.Name = "_optRAxis_2"
		Me._optRAxis_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optRAxis_2.Size = New System.Drawing.Size(48, 17)
		Me._optRAxis_2.TabIndex = 62
		Me._optRAxis_2.TabStop = True
		Me._optRAxis_2.Text = "RB3"
		Me._optRAxis_2.UseVisualStyleBackColor = False
		'
		'_txtAxisBtnR_14
		'
		Me._txtAxisBtnR_14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_14.ImageIndex = 1
		Me._txtAxisBtnR_14.ImageList = Me.ImageList
		Me._txtAxisBtnR_14.Location = New System.Drawing.Point(140, 360)
		Me._txtAxisBtnR_14.Name = "_txtAxisBtnR_14"
		Me._txtAxisBtnR_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_14.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_14.TabIndex = 61
		Me._txtAxisBtnR_14.TabStop = False
		Me._txtAxisBtnR_14.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnL_14
		'
		Me._txtAxisBtnL_14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_14.ImageIndex = 0
		Me._txtAxisBtnL_14.ImageList = Me.ImageList
		Me._txtAxisBtnL_14.Location = New System.Drawing.Point(121, 360)
		Me._txtAxisBtnL_14.Name = "_txtAxisBtnL_14"
		Me._txtAxisBtnL_14.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_14.TabIndex = 60
		Me._txtAxisBtnL_14.TabStop = False
		Me._txtAxisBtnL_14.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnR_13
		'
		Me._txtAxisBtnR_13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_13.ImageIndex = 1
		Me._txtAxisBtnR_13.ImageList = Me.ImageList
		Me._txtAxisBtnR_13.Location = New System.Drawing.Point(140, 340)
		Me._txtAxisBtnR_13.Name = "_txtAxisBtnR_13"
		Me._txtAxisBtnR_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_13.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_13.TabIndex = 57
		Me._txtAxisBtnR_13.TabStop = False
		Me._txtAxisBtnR_13.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnL_13
		'
		Me._txtAxisBtnL_13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_13.ImageIndex = 0
		Me._txtAxisBtnL_13.ImageList = Me.ImageList
		Me._txtAxisBtnL_13.Location = New System.Drawing.Point(121, 340)
		Me._txtAxisBtnL_13.Name = "_txtAxisBtnL_13"
		Me._txtAxisBtnL_13.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_13.TabIndex = 56
		Me._txtAxisBtnL_13.TabStop = False
		Me._txtAxisBtnL_13.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnR_12
		'
		Me._txtAxisBtnR_12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_12.ImageIndex = 1
		Me._txtAxisBtnR_12.ImageList = Me.ImageList
		Me._txtAxisBtnR_12.Location = New System.Drawing.Point(140, 320)
		Me._txtAxisBtnR_12.Name = "_txtAxisBtnR_12"
		Me._txtAxisBtnR_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_12.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_12.TabIndex = 53
		Me._txtAxisBtnR_12.TabStop = False
		Me._txtAxisBtnR_12.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnL_12
		'
		Me._txtAxisBtnL_12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_12.ImageIndex = 0
		Me._txtAxisBtnL_12.ImageList = Me.ImageList
		Me._txtAxisBtnL_12.Location = New System.Drawing.Point(121, 320)
		Me._txtAxisBtnL_12.Name = "_txtAxisBtnL_12"
		Me._txtAxisBtnL_12.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_12.TabIndex = 52
		Me._txtAxisBtnL_12.TabStop = False
		Me._txtAxisBtnL_12.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnR_11
		'
		Me._txtAxisBtnR_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_11.ImageIndex = 1
		Me._txtAxisBtnR_11.ImageList = Me.ImageList
		Me._txtAxisBtnR_11.Location = New System.Drawing.Point(140, 300)
		Me._txtAxisBtnR_11.Name = "_txtAxisBtnR_11"
		Me._txtAxisBtnR_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_11.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_11.TabIndex = 49
		Me._txtAxisBtnR_11.TabStop = False
		Me._txtAxisBtnR_11.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnL_11
		'
		Me._txtAxisBtnL_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_11.ImageIndex = 0
		Me._txtAxisBtnL_11.ImageList = Me.ImageList
		Me._txtAxisBtnL_11.Location = New System.Drawing.Point(121, 300)
		Me._txtAxisBtnL_11.Name = "_txtAxisBtnL_11"
		Me._txtAxisBtnL_11.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_11.TabIndex = 48
		Me._txtAxisBtnL_11.TabStop = False
		Me._txtAxisBtnL_11.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnR_10
		'
		Me._txtAxisBtnR_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_10.ImageIndex = 1
		Me._txtAxisBtnR_10.ImageList = Me.ImageList
		Me._txtAxisBtnR_10.Location = New System.Drawing.Point(140, 280)
		Me._txtAxisBtnR_10.Name = "_txtAxisBtnR_10"
		Me._txtAxisBtnR_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_10.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_10.TabIndex = 45
		Me._txtAxisBtnR_10.TabStop = False
		Me._txtAxisBtnR_10.UseVisualStyleBackColor = True
		'
		'_txtAxis_6
		'
		Me._txtAxis_6.AcceptsReturn = True
		Me._txtAxis_6.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_6.Location = New System.Drawing.Point(40, 195)
		Me._txtAxis_6.MaxLength = 0
		Me._txtAxis_6.Name = "_txtAxis_6"
		Me._txtAxis_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_6.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_6.TabIndex = 27
		Me._txtAxis_6.TabStop = False
		Me._txtAxis_6.Text = "0"
		Me._txtAxis_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_10
		'
		Me._txtAxisBtnL_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_10.ImageIndex = 0
		Me._txtAxisBtnL_10.ImageList = Me.ImageList
		Me._txtAxisBtnL_10.Location = New System.Drawing.Point(121, 280)
		Me._txtAxisBtnL_10.Name = "_txtAxisBtnL_10"
		Me._txtAxisBtnL_10.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_10.TabIndex = 44
		Me._txtAxisBtnL_10.TabStop = False
		Me._txtAxisBtnL_10.UseVisualStyleBackColor = True
		'
		'_txtAxis_7
		'
		Me._txtAxis_7.AcceptsReturn = True
		Me._txtAxis_7.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_7.Location = New System.Drawing.Point(40, 215)
		Me._txtAxis_7.MaxLength = 0
		Me._txtAxis_7.Name = "_txtAxis_7"
		Me._txtAxis_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_7.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_7.TabIndex = 31
		Me._txtAxis_7.TabStop = False
		Me._txtAxis_7.Text = "0"
		Me._txtAxis_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnR_9
		'
		Me._txtAxisBtnR_9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_9.ImageIndex = 1
		Me._txtAxisBtnR_9.ImageList = Me.ImageList
		Me._txtAxisBtnR_9.Location = New System.Drawing.Point(140, 260)
		Me._txtAxisBtnR_9.Name = "_txtAxisBtnR_9"
		Me._txtAxisBtnR_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_9.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_9.TabIndex = 41
		Me._txtAxisBtnR_9.TabStop = False
		Me._txtAxisBtnR_9.UseVisualStyleBackColor = True
		'
		'_txtAxis_8
		'
		Me._txtAxis_8.AcceptsReturn = True
		Me._txtAxis_8.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_8.Location = New System.Drawing.Point(40, 235)
		Me._txtAxis_8.MaxLength = 0
		Me._txtAxis_8.Name = "_txtAxis_8"
		Me._txtAxis_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_8.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_8.TabIndex = 35
		Me._txtAxis_8.TabStop = False
		Me._txtAxis_8.Text = "0"
		Me._txtAxis_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_9
		'
		Me._txtAxisBtnL_9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_9.ImageIndex = 0
		Me._txtAxisBtnL_9.ImageList = Me.ImageList
		Me._txtAxisBtnL_9.Location = New System.Drawing.Point(121, 260)
		Me._txtAxisBtnL_9.Name = "_txtAxisBtnL_9"
		Me._txtAxisBtnL_9.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_9.TabIndex = 40
		Me._txtAxisBtnL_9.TabStop = False
		Me._txtAxisBtnL_9.UseVisualStyleBackColor = True
		'
		'_txtAxis_9
		'
		Me._txtAxis_9.AcceptsReturn = True
		Me._txtAxis_9.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_9.Location = New System.Drawing.Point(40, 260)
		Me._txtAxis_9.MaxLength = 0
		Me._txtAxis_9.Name = "_txtAxis_9"
		Me._txtAxis_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_9.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_9.TabIndex = 39
		Me._txtAxis_9.TabStop = False
		Me._txtAxis_9.Text = "0"
		Me._txtAxis_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnR_8
		'
		Me._txtAxisBtnR_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_8.ImageIndex = 1
		Me._txtAxisBtnR_8.ImageList = Me.ImageList
		Me._txtAxisBtnR_8.Location = New System.Drawing.Point(140, 235)
		Me._txtAxisBtnR_8.Name = "_txtAxisBtnR_8"
		Me._txtAxisBtnR_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_8.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_8.TabIndex = 37
		Me._txtAxisBtnR_8.TabStop = False
		Me._txtAxisBtnR_8.UseVisualStyleBackColor = True
		'
		'_txtAxis_10
		'
		Me._txtAxis_10.AcceptsReturn = True
		Me._txtAxis_10.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_10.Location = New System.Drawing.Point(40, 280)
		Me._txtAxis_10.MaxLength = 0
		Me._txtAxis_10.Name = "_txtAxis_10"
		Me._txtAxis_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_10.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_10.TabIndex = 43
		Me._txtAxis_10.TabStop = False
		Me._txtAxis_10.Text = "0"
		Me._txtAxis_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_8
		'
		Me._txtAxisBtnL_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_8.ImageIndex = 0
		Me._txtAxisBtnL_8.ImageList = Me.ImageList
		Me._txtAxisBtnL_8.Location = New System.Drawing.Point(121, 235)
		Me._txtAxisBtnL_8.Name = "_txtAxisBtnL_8"
		Me._txtAxisBtnL_8.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_8.TabIndex = 36
		Me._txtAxisBtnL_8.TabStop = False
		Me._txtAxisBtnL_8.UseVisualStyleBackColor = True
		'
		'_txtAxis_11
		'
		Me._txtAxis_11.AcceptsReturn = True
		Me._txtAxis_11.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_11.Location = New System.Drawing.Point(40, 300)
		Me._txtAxis_11.MaxLength = 0
		Me._txtAxis_11.Name = "_txtAxis_11"
		Me._txtAxis_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_11.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_11.TabIndex = 47
		Me._txtAxis_11.TabStop = False
		Me._txtAxis_11.Text = "0"
		Me._txtAxis_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnR_7
		'
		Me._txtAxisBtnR_7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_7.ImageIndex = 1
		Me._txtAxisBtnR_7.ImageList = Me.ImageList
		Me._txtAxisBtnR_7.Location = New System.Drawing.Point(140, 215)
		Me._txtAxisBtnR_7.Name = "_txtAxisBtnR_7"
		Me._txtAxisBtnR_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_7.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_7.TabIndex = 33
		Me._txtAxisBtnR_7.TabStop = False
		Me._txtAxisBtnR_7.UseVisualStyleBackColor = True
		'
		'_txtAxis_12
		'
		Me._txtAxis_12.AcceptsReturn = True
		Me._txtAxis_12.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_12.Location = New System.Drawing.Point(40, 320)
		Me._txtAxis_12.MaxLength = 0
		Me._txtAxis_12.Name = "_txtAxis_12"
		Me._txtAxis_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_12.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_12.TabIndex = 51
		Me._txtAxis_12.TabStop = False
		Me._txtAxis_12.Text = "0"
		Me._txtAxis_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_7
		'
		Me._txtAxisBtnL_7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_7.ImageIndex = 0
		Me._txtAxisBtnL_7.ImageList = Me.ImageList
		Me._txtAxisBtnL_7.Location = New System.Drawing.Point(121, 215)
		Me._txtAxisBtnL_7.Name = "_txtAxisBtnL_7"
		Me._txtAxisBtnL_7.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_7.TabIndex = 32
		Me._txtAxisBtnL_7.TabStop = False
		Me._txtAxisBtnL_7.UseVisualStyleBackColor = True
		'
		'_txtAxis_13
		'
		Me._txtAxis_13.AcceptsReturn = True
		Me._txtAxis_13.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_13.Location = New System.Drawing.Point(40, 340)
		Me._txtAxis_13.MaxLength = 0
		Me._txtAxis_13.Name = "_txtAxis_13"
		Me._txtAxis_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_13.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_13.TabIndex = 55
		Me._txtAxis_13.TabStop = False
		Me._txtAxis_13.Text = "0"
		Me._txtAxis_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnR_6
		'
		Me._txtAxisBtnR_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_6.ImageIndex = 1
		Me._txtAxisBtnR_6.ImageList = Me.ImageList
		Me._txtAxisBtnR_6.Location = New System.Drawing.Point(140, 195)
		Me._txtAxisBtnR_6.Name = "_txtAxisBtnR_6"
		Me._txtAxisBtnR_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_6.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_6.TabIndex = 29
		Me._txtAxisBtnR_6.TabStop = False
		Me._txtAxisBtnR_6.UseVisualStyleBackColor = True
		'
		'_txtAxis_14
		'
		Me._txtAxis_14.AcceptsReturn = True
		Me._txtAxis_14.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_14.Location = New System.Drawing.Point(40, 360)
		Me._txtAxis_14.MaxLength = 0
		Me._txtAxis_14.Name = "_txtAxis_14"
		Me._txtAxis_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_14.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_14.TabIndex = 59
		Me._txtAxis_14.TabStop = False
		Me._txtAxis_14.Text = "0"
		Me._txtAxis_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_6
		'
		Me._txtAxisBtnL_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_6.ImageIndex = 0
		Me._txtAxisBtnL_6.ImageList = Me.ImageList
		Me._txtAxisBtnL_6.Location = New System.Drawing.Point(121, 195)
		Me._txtAxisBtnL_6.Name = "_txtAxisBtnL_6"
		Me._txtAxisBtnL_6.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_6.TabIndex = 28
		Me._txtAxisBtnL_6.TabStop = False
		Me._txtAxisBtnL_6.UseVisualStyleBackColor = True
		'
		'_txtAxis_5
		'
		Me._txtAxis_5.AcceptsReturn = True
		Me._txtAxis_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_5.Location = New System.Drawing.Point(40, 170)
		Me._txtAxis_5.MaxLength = 0
		Me._txtAxis_5.Name = "_txtAxis_5"
		Me._txtAxis_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_5.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_5.TabIndex = 23
		Me._txtAxis_5.TabStop = False
		Me._txtAxis_5.Text = "0"
		Me._txtAxis_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnR_5
		'
		Me._txtAxisBtnR_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_5.ImageIndex = 1
		Me._txtAxisBtnR_5.ImageList = Me.ImageList
		Me._txtAxisBtnR_5.Location = New System.Drawing.Point(140, 170)
		Me._txtAxisBtnR_5.Name = "_txtAxisBtnR_5"
		Me._txtAxisBtnR_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_5.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_5.TabIndex = 25
		Me._txtAxisBtnR_5.TabStop = False
		Me._txtAxisBtnR_5.UseVisualStyleBackColor = True
		'
		'_txtAxis_3
		'
		Me._txtAxis_3.AcceptsReturn = True
		Me._txtAxis_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_3.Location = New System.Drawing.Point(40, 130)
		Me._txtAxis_3.MaxLength = 0
		Me._txtAxis_3.Name = "_txtAxis_3"
		Me._txtAxis_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_3.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_3.TabIndex = 15
		Me._txtAxis_3.TabStop = False
		Me._txtAxis_3.Text = "0"
		Me._txtAxis_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_5
		'
		Me._txtAxisBtnL_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_5.ImageIndex = 0
		Me._txtAxisBtnL_5.ImageList = Me.ImageList
		Me._txtAxisBtnL_5.Location = New System.Drawing.Point(121, 170)
		Me._txtAxisBtnL_5.Name = "_txtAxisBtnL_5"
		Me._txtAxisBtnL_5.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_5.TabIndex = 24
		Me._txtAxisBtnL_5.TabStop = False
		Me._txtAxisBtnL_5.UseVisualStyleBackColor = True
		'
		'_txtAxis_2
		'
		Me._txtAxis_2.AcceptsReturn = True
		Me._txtAxis_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_2.Location = New System.Drawing.Point(40, 110)
		Me._txtAxis_2.MaxLength = 0
		Me._txtAxis_2.Name = "_txtAxis_2"
		Me._txtAxis_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_2.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_2.TabIndex = 11
		Me._txtAxis_2.TabStop = False
		Me._txtAxis_2.Text = "0"
		Me._txtAxis_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnR_4
		'
		Me._txtAxisBtnR_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_4.ImageIndex = 1
		Me._txtAxisBtnR_4.ImageList = Me.ImageList
		Me._txtAxisBtnR_4.Location = New System.Drawing.Point(140, 150)
		Me._txtAxisBtnR_4.Name = "_txtAxisBtnR_4"
		Me._txtAxisBtnR_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_4.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_4.TabIndex = 21
		Me._txtAxisBtnR_4.TabStop = False
		Me._txtAxisBtnR_4.UseVisualStyleBackColor = True
		'
		'_txtAxis_4
		'
		Me._txtAxis_4.AcceptsReturn = True
		Me._txtAxis_4.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_4.Location = New System.Drawing.Point(40, 150)
		Me._txtAxis_4.MaxLength = 0
		Me._txtAxis_4.Name = "_txtAxis_4"
		Me._txtAxis_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_4.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_4.TabIndex = 19
		Me._txtAxis_4.TabStop = False
		Me._txtAxis_4.Text = "0"
		Me._txtAxis_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_4
		'
		Me._txtAxisBtnL_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_4.ImageIndex = 0
		Me._txtAxisBtnL_4.ImageList = Me.ImageList
		Me._txtAxisBtnL_4.Location = New System.Drawing.Point(121, 150)
		Me._txtAxisBtnL_4.Name = "_txtAxisBtnL_4"
		Me._txtAxisBtnL_4.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_4.TabIndex = 20
		Me._txtAxisBtnL_4.TabStop = False
		Me._txtAxisBtnL_4.UseVisualStyleBackColor = True
		'
		'_txtAxis_1
		'
		Me._txtAxis_1.AcceptsReturn = True
		Me._txtAxis_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_1.Location = New System.Drawing.Point(40, 90)
		Me._txtAxis_1.MaxLength = 0
		Me._txtAxis_1.Name = "_txtAxis_1"
		Me._txtAxis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_1.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_1.TabIndex = 7
		Me._txtAxis_1.TabStop = False
		Me._txtAxis_1.Text = "0"
		Me._txtAxis_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnR_3
		'
		Me._txtAxisBtnR_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_3.ImageIndex = 1
		Me._txtAxisBtnR_3.ImageList = Me.ImageList
		Me._txtAxisBtnR_3.Location = New System.Drawing.Point(140, 130)
		Me._txtAxisBtnR_3.Name = "_txtAxisBtnR_3"
		Me._txtAxisBtnR_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_3.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_3.TabIndex = 17
		Me._txtAxisBtnR_3.TabStop = False
		Me._txtAxisBtnR_3.UseVisualStyleBackColor = True
		'
		'_txtAxis_0
		'
		Me._txtAxis_0.AcceptsReturn = True
		Me._txtAxis_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtAxis_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtAxis_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtAxis_0.Location = New System.Drawing.Point(40, 70)
		Me._txtAxis_0.MaxLength = 0
		Me._txtAxis_0.Name = "_txtAxis_0"
		Me._txtAxis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxis_0.Size = New System.Drawing.Size(81, 20)
		Me._txtAxis_0.TabIndex = 3
		Me._txtAxis_0.TabStop = False
		Me._txtAxis_0.Text = "0"
		Me._txtAxis_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtAxisBtnL_3
		'
		Me._txtAxisBtnL_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_3.ImageIndex = 0
		Me._txtAxisBtnL_3.ImageList = Me.ImageList
		Me._txtAxisBtnL_3.Location = New System.Drawing.Point(121, 130)
		Me._txtAxisBtnL_3.Name = "_txtAxisBtnL_3"
		Me._txtAxisBtnL_3.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_3.TabIndex = 16
		Me._txtAxisBtnL_3.TabStop = False
		Me._txtAxisBtnL_3.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnR_2
		'
		Me._txtAxisBtnR_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_2.ImageIndex = 1
		Me._txtAxisBtnR_2.ImageList = Me.ImageList
		Me._txtAxisBtnR_2.Location = New System.Drawing.Point(140, 110)
		Me._txtAxisBtnR_2.Name = "_txtAxisBtnR_2"
		Me._txtAxisBtnR_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_2.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_2.TabIndex = 13
		Me._txtAxisBtnR_2.TabStop = False
		Me._txtAxisBtnR_2.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnL_2
		'
		Me._txtAxisBtnL_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_2.ImageIndex = 0
		Me._txtAxisBtnL_2.ImageList = Me.ImageList
		Me._txtAxisBtnL_2.Location = New System.Drawing.Point(121, 110)
		Me._txtAxisBtnL_2.Name = "_txtAxisBtnL_2"
		Me._txtAxisBtnL_2.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_2.TabIndex = 12
		Me._txtAxisBtnL_2.TabStop = False
		Me._txtAxisBtnL_2.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnR_1
		'
		Me._txtAxisBtnR_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_1.ImageIndex = 1
		Me._txtAxisBtnR_1.ImageList = Me.ImageList
		Me._txtAxisBtnR_1.Location = New System.Drawing.Point(140, 90)
		Me._txtAxisBtnR_1.Name = "_txtAxisBtnR_1"
		Me._txtAxisBtnR_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_1.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_1.TabIndex = 9
		Me._txtAxisBtnR_1.TabStop = False
		Me._txtAxisBtnR_1.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnL_1
		'
		Me._txtAxisBtnL_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_1.ImageIndex = 0
		Me._txtAxisBtnL_1.ImageList = Me.ImageList
		Me._txtAxisBtnL_1.Location = New System.Drawing.Point(121, 90)
		Me._txtAxisBtnL_1.Name = "_txtAxisBtnL_1"
		Me._txtAxisBtnL_1.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_1.TabIndex = 8
		Me._txtAxisBtnL_1.TabStop = False
		Me._txtAxisBtnL_1.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnR_0
		'
		Me._txtAxisBtnR_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnR_0.ImageIndex = 1
		Me._txtAxisBtnR_0.ImageList = Me.ImageList
		Me._txtAxisBtnR_0.Location = New System.Drawing.Point(140, 70)
		Me._txtAxisBtnR_0.Name = "_txtAxisBtnR_0"
		Me._txtAxisBtnR_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtAxisBtnR_0.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnR_0.TabIndex = 5
		Me._txtAxisBtnR_0.TabStop = False
		Me._txtAxisBtnR_0.UseVisualStyleBackColor = True
		'
		'_txtAxisBtnL_0
		'
		Me._txtAxisBtnL_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me._txtAxisBtnL_0.ImageIndex = 0
		Me._txtAxisBtnL_0.ImageList = Me.ImageList
		Me._txtAxisBtnL_0.Location = New System.Drawing.Point(121, 70)
		Me._txtAxisBtnL_0.Name = "_txtAxisBtnL_0"
		Me._txtAxisBtnL_0.Size = New System.Drawing.Size(20, 20)
		Me._txtAxisBtnL_0.TabIndex = 4
		Me._txtAxisBtnL_0.TabStop = False
		Me._txtAxisBtnL_0.UseVisualStyleBackColor = True
		'
		'_optRAxis_1
		'
		Me._optRAxis_1.AutoSize = True
		Me._optRAxis_1.BackColor = System.Drawing.SystemColors.Control
		Me._optRAxis_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optRAxis_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optRAxis_1.Location = New System.Drawing.Point(96, 19)
		Me._optRAxis_1.Name = "_optRAxis_1"
		Me._optRAxis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optRAxis_1.Size = New System.Drawing.Size(48, 17)
		Me._optRAxis_1.TabIndex = 1
		Me._optRAxis_1.TabStop = True
		Me._optRAxis_1.Text = "RB2"
		Me._optRAxis_1.UseVisualStyleBackColor = False
		'
		'_optRAxis_0
		'
		Me._optRAxis_0.AutoSize = True
		Me._optRAxis_0.BackColor = System.Drawing.SystemColors.Control
		Me._optRAxis_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optRAxis_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optRAxis_0.Location = New System.Drawing.Point(40, 19)
		Me._optRAxis_0.Name = "_optRAxis_0"
		Me._optRAxis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optRAxis_0.Size = New System.Drawing.Size(48, 17)
		Me._optRAxis_0.TabIndex = 0
		Me._optRAxis_0.TabStop = True
		Me._optRAxis_0.Text = "RB1"
		Me._optRAxis_0.UseVisualStyleBackColor = False
		'
		'_lblAxis_6
		'
		Me._lblAxis_6.AutoSize = True
		Me._lblAxis_6.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_6.Location = New System.Drawing.Point(16, 198)
		Me._lblAxis_6.Name = "_lblAxis_6"
		Me._lblAxis_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_6.Size = New System.Drawing.Size(15, 13)
		Me._lblAxis_6.TabIndex = 26
		Me._lblAxis_6.Text = "R"
		Me._lblAxis_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_7
		'
		Me._lblAxis_7.AutoSize = True
		Me._lblAxis_7.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_7.Location = New System.Drawing.Point(16, 218)
		Me._lblAxis_7.Name = "_lblAxis_7"
		Me._lblAxis_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_7.Size = New System.Drawing.Size(15, 13)
		Me._lblAxis_7.TabIndex = 30
		Me._lblAxis_7.Text = "S"
		Me._lblAxis_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_8
		'
		Me._lblAxis_8.AutoSize = True
		Me._lblAxis_8.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_8.Location = New System.Drawing.Point(16, 238)
		Me._lblAxis_8.Name = "_lblAxis_8"
		Me._lblAxis_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_8.Size = New System.Drawing.Size(15, 13)
		Me._lblAxis_8.TabIndex = 34
		Me._lblAxis_8.Text = "T"
		Me._lblAxis_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_9
		'
		Me._lblAxis_9.AutoSize = True
		Me._lblAxis_9.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_9.Location = New System.Drawing.Point(16, 263)
		Me._lblAxis_9.Name = "_lblAxis_9"
		Me._lblAxis_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_9.Size = New System.Drawing.Size(15, 13)
		Me._lblAxis_9.TabIndex = 38
		Me._lblAxis_9.Text = "U"
		Me._lblAxis_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_10
		'
		Me._lblAxis_10.AutoSize = True
		Me._lblAxis_10.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_10.Location = New System.Drawing.Point(16, 284)
		Me._lblAxis_10.Name = "_lblAxis_10"
		Me._lblAxis_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_10.Size = New System.Drawing.Size(15, 13)
		Me._lblAxis_10.TabIndex = 42
		Me._lblAxis_10.Text = "V"
		Me._lblAxis_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_11
		'
		Me._lblAxis_11.AutoSize = True
		Me._lblAxis_11.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_11.Location = New System.Drawing.Point(15, 304)
		Me._lblAxis_11.Name = "_lblAxis_11"
		Me._lblAxis_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_11.Size = New System.Drawing.Size(17, 13)
		Me._lblAxis_11.TabIndex = 46
		Me._lblAxis_11.Text = "W"
		Me._lblAxis_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_12
		'
		Me._lblAxis_12.AutoSize = True
		Me._lblAxis_12.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_12.Location = New System.Drawing.Point(16, 324)
		Me._lblAxis_12.Name = "_lblAxis_12"
		Me._lblAxis_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_12.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_12.TabIndex = 50
		Me._lblAxis_12.Text = "J"
		Me._lblAxis_12.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_13
		'
		Me._lblAxis_13.AutoSize = True
		Me._lblAxis_13.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_13.Location = New System.Drawing.Point(16, 344)
		Me._lblAxis_13.Name = "_lblAxis_13"
		Me._lblAxis_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_13.Size = New System.Drawing.Size(15, 13)
		Me._lblAxis_13.TabIndex = 54
		Me._lblAxis_13.Text = "K"
		Me._lblAxis_13.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_14
		'
		Me._lblAxis_14.AutoSize = True
		Me._lblAxis_14.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_14.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_14.Location = New System.Drawing.Point(17, 364)
		Me._lblAxis_14.Name = "_lblAxis_14"
		Me._lblAxis_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_14.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_14.TabIndex = 58
		Me._lblAxis_14.Text = "L"
		Me._lblAxis_14.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_5
		'
		Me._lblAxis_5.AutoSize = True
		Me._lblAxis_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_5.Location = New System.Drawing.Point(16, 174)
		Me._lblAxis_5.Name = "_lblAxis_5"
		Me._lblAxis_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_5.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_5.TabIndex = 22
		Me._lblAxis_5.Text = "6"
		Me._lblAxis_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_4
		'
		Me._lblAxis_4.AutoSize = True
		Me._lblAxis_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_4.Location = New System.Drawing.Point(16, 154)
		Me._lblAxis_4.Name = "_lblAxis_4"
		Me._lblAxis_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_4.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_4.TabIndex = 18
		Me._lblAxis_4.Text = "5"
		Me._lblAxis_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_3
		'
		Me._lblAxis_3.AutoSize = True
		Me._lblAxis_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_3.Location = New System.Drawing.Point(16, 134)
		Me._lblAxis_3.Name = "_lblAxis_3"
		Me._lblAxis_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_3.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_3.TabIndex = 14
		Me._lblAxis_3.Text = "4"
		Me._lblAxis_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_2
		'
		Me._lblAxis_2.AutoSize = True
		Me._lblAxis_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_2.Location = New System.Drawing.Point(16, 114)
		Me._lblAxis_2.Name = "_lblAxis_2"
		Me._lblAxis_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_2.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_2.TabIndex = 10
		Me._lblAxis_2.Text = "3"
		Me._lblAxis_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_1
		'
		Me._lblAxis_1.AutoSize = True
		Me._lblAxis_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_1.Location = New System.Drawing.Point(16, 94)
		Me._lblAxis_1.Name = "_lblAxis_1"
		Me._lblAxis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_1.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_1.TabIndex = 6
		Me._lblAxis_1.Text = "2"
		Me._lblAxis_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblAxis_0
		'
		Me._lblAxis_0.AutoSize = True
		Me._lblAxis_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblAxis_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblAxis_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblAxis_0.Location = New System.Drawing.Point(16, 75)
		Me._lblAxis_0.Name = "_lblAxis_0"
		Me._lblAxis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblAxis_0.Size = New System.Drawing.Size(14, 13)
		Me._lblAxis_0.TabIndex = 2
		Me._lblAxis_0.Text = "1"
		Me._lblAxis_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'TimerForButton
		'
		Me.TimerForButton.Enabled = True
		'
		'tabInfo
		'
		Me.tabInfo.Controls.Add(Me.TabPage1)
		Me.tabInfo.Controls.Add(Me.TabPage2)
		Me.tabInfo.Controls.Add(Me.TabPage3)
		Me.tabInfo.Controls.Add(Me.TabPage4)
		Me.tabInfo.Controls.Add(Me.TabPage5)
		Me.tabInfo.ItemSize = New System.Drawing.Size(49, 20)
		Me.tabInfo.Location = New System.Drawing.Point(0, 24)
		Me.tabInfo.Name = "tabInfo"
		Me.tabInfo.Padding = New System.Drawing.Point(1, 3)
		Me.tabInfo.SelectedIndex = 0
		Me.tabInfo.Size = New System.Drawing.Size(177, 830)
		Me.tabInfo.TabIndex = 1
		'
		'TabPage1
		'
		Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me.TabPage1.Controls.Add(Me._fraTab_0)
		Me.TabPage1.Location = New System.Drawing.Point(4, 24)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage1.Size = New System.Drawing.Size(169, 802)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "ﾂｰﾙ"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me._fraTab_1)
		Me.TabPage2.Location = New System.Drawing.Point(4, 24)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage2.Size = New System.Drawing.Size(169, 802)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "測定"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'TabPage3
		'
		Me.TabPage3.Controls.Add(Me._fraTab_2)
		Me.TabPage3.Location = New System.Drawing.Point(4, 24)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Size = New System.Drawing.Size(169, 802)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Text = "XY"
		Me.TabPage3.UseVisualStyleBackColor = True
		'
		'TabPage4
		'
		Me.TabPage4.Controls.Add(Me._fraTab_3)
		Me.TabPage4.Location = New System.Drawing.Point(4, 24)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Size = New System.Drawing.Size(169, 802)
		Me.TabPage4.TabIndex = 3
		Me.TabPage4.Text = "軸"
		Me.TabPage4.UseVisualStyleBackColor = True
		'
		'TabPage5
		'
		Me.TabPage5.Controls.Add(Me._fraTab_4)
		Me.TabPage5.Location = New System.Drawing.Point(4, 24)
		Me.TabPage5.Name = "TabPage5"
		Me.TabPage5.Size = New System.Drawing.Size(169, 802)
		Me.TabPage5.TabIndex = 4
		Me.TabPage5.Text = "装置"
		Me.TabPage5.UseVisualStyleBackColor = True
		'
		'frmInfo
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(177, 847)
		Me.Controls.Add(Me.tabInfo)
		Me.Controls.Add(Me._MainMenu)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(8, 66)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmInfo"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "Form1"
		Me._MainMenu.ResumeLayout(False)
		Me._MainMenu.PerformLayout()
		Me._fraTab_4.ResumeLayout(False)
		Me.fraSpeed3.ResumeLayout(False)
		Me.fraSpeed3.PerformLayout()
		Me._fraInfo_5.ResumeLayout(False)
		Me._fraInfo_5.PerformLayout()
		Me._fraTab_2.ResumeLayout(False)
		Me._fraInfo_10.ResumeLayout(False)
		Me._fraInfo_10.PerformLayout()
		Me.fraSpeed2.ResumeLayout(False)
		Me.fraSpeed2.PerformLayout()
		Me._fraInfo_8.ResumeLayout(False)
		Me._fraInfo_8.PerformLayout()
		Me._fraTab_0.ResumeLayout(False)
		Me._fraInfo_11.ResumeLayout(False)
		Me._fraInfo_11.PerformLayout()
		Me.fraSpeed4.ResumeLayout(False)
		Me.fraSpeed4.PerformLayout()
		Me._fraInfo_9.ResumeLayout(False)
		Me._fraInfo_9.PerformLayout()
		Me._fraInfo_7.ResumeLayout(False)
		Me._fraInfo_7.PerformLayout()
		Me._fraInfo_6.ResumeLayout(False)
		Me._fraInfo_6.PerformLayout()
		Me._fraTab_1.ResumeLayout(False)
		Me._fraInfo_4.ResumeLayout(False)
		Me._fraInfo_4.PerformLayout()
		Me._fraInfo_3.ResumeLayout(False)
		Me._fraInfo_3.PerformLayout()
		Me._fraInfo_1.ResumeLayout(False)
		Me._fraInfo_1.PerformLayout()
		Me._fraInfo_2.ResumeLayout(False)
		Me._fraInfo_2.PerformLayout()
		Me._fraTab_3.ResumeLayout(False)
		Me.fraSpeed1.ResumeLayout(False)
		Me.fraSpeed1.PerformLayout()
		Me._fraInfo_0.ResumeLayout(False)
		Me._fraInfo_0.PerformLayout()
		Me.tabInfo.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage3.ResumeLayout(False)
		Me.TabPage4.ResumeLayout(False)
		Me.TabPage5.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
