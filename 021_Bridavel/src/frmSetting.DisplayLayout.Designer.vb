Partial Class frmSetting
	Inherits System.Windows.Forms.Form
	
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart3()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
		Me.lblIntValNum.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
		Me.lblIntValNum.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
		Me.lblIntValNum.Name = "lblIntValNum"
		Me.lblIntValNum.ReadOnly = True
		Me.lblIntValNum.Value = New Decimal(New Integer() {100, 0, 0, 0})
		resources.ApplyResources(Me._chkGrid_5, "_chkGrid_5")
		Me._chkGrid_5.BackColor = System.Drawing.SystemColors.Control
		Me._chkGrid_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkGrid_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkGrid_5.Name = "_chkGrid_5"
		Me._chkGrid_5.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkGrid_4, "_chkGrid_4")
		Me._chkGrid_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkGrid_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkGrid_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkGrid_4.Name = "_chkGrid_4"
		Me._chkGrid_4.UseVisualStyleBackColor = False
		Me._cmdColor_1.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_1.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_1, "_cmdColor_1")
		Me._cmdColor_1.Name = "_cmdColor_1"
		Me._cmdColor_1.UseVisualStyleBackColor = False
		Me._cmdColor_2.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_2.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_2, "_cmdColor_2")
		Me._cmdColor_2.Name = "_cmdColor_2"
		Me._cmdColor_2.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkGrid_2, "_chkGrid_2")
		Me._chkGrid_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkGrid_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkGrid_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkGrid_2.Name = "_chkGrid_2"
		Me._chkGrid_2.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkGrid_1, "_chkGrid_1")
		Me._chkGrid_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkGrid_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkGrid_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkGrid_1.Name = "_chkGrid_1"
		Me._chkGrid_1.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkGrid_0, "_chkGrid_0")
		Me._chkGrid_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkGrid_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkGrid_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkGrid_0.Name = "_chkGrid_0"
		Me._chkGrid_0.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkGrid_3, "_chkGrid_3")
		Me._chkGrid_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkGrid_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkGrid_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkGrid_3.Name = "_chkGrid_3"
		Me._chkGrid_3.UseVisualStyleBackColor = False
		resources.ApplyResources(Me.lblInt, "lblInt")
		Me.lblInt.BackColor = System.Drawing.SystemColors.Control
		Me.lblInt.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInt.Name = "lblInt"
		resources.ApplyResources(Me._lblColor_1, "_lblColor_1")
		Me._lblColor_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_1.Name = "_lblColor_1"
		resources.ApplyResources(Me._lblColor_2, "_lblColor_2")
		Me._lblColor_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_2.Name = "_lblColor_2"
		Me._cmdInit_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._cmdInit_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdInit_2.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdInit_2, "_cmdInit_2")
		Me._cmdInit_2.Name = "_cmdInit_2"
		Me._cmdInit_2.UseVisualStyleBackColor = False
		Me.fraColor.BackColor = System.Drawing.SystemColors.Control
		Me.fraColor.Controls.Add(Me.chkDispCable)
		Me.fraColor.Controls.Add(Me.chkDispArc)
		Me.fraColor.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.fraColor, "fraColor")
		Me.fraColor.Name = "fraColor"
		Me.fraColor.TabStop = False
		resources.ApplyResources(Me.chkDispCable, "chkDispCable")
		Me.chkDispCable.BackColor = System.Drawing.SystemColors.Control
		Me.chkDispCable.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDispCable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDispCable.Name = "chkDispCable"
		Me.chkDispCable.UseVisualStyleBackColor = False
		resources.ApplyResources(Me.chkDispArc, "chkDispArc")
		Me.chkDispArc.BackColor = System.Drawing.SystemColors.Control
		Me.chkDispArc.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDispArc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDispArc.Name = "chkDispArc"
		Me.chkDispArc.UseVisualStyleBackColor = False
		Me._fraTab_0.BackColor = System.Drawing.SystemColors.Control
		Me._fraTab_0.Controls.Add(Me.fraTouch)
		Me._fraTab_0.Controls.Add(Me.fraTCP)
		Me._fraTab_0.Controls.Add(Me.fraJMrk)
		Me._fraTab_0.Controls.Add(Me._cmdInit_1)
		Me._fraTab_0.Controls.Add(Me.fraMExt)
		Me._fraTab_0.Controls.Add(Me.fraMrk)
		Me._fraTab_0.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._fraTab_0, "_fraTab_0")
		Me._fraTab_0.Name = "_fraTab_0"
		Me._fraTab_0.TabStop = False
		Me.fraTouch.BackColor = System.Drawing.SystemColors.Control
		Me.fraTouch.Controls.Add(Me._lblTouchValNum_1)
		Me.fraTouch.Controls.Add(Me._lblTouchValNum_0)
		Me.fraTouch.Controls.Add(Me._cmdColor_9)
		Me.fraTouch.Controls.Add(Me._cmdColor_10)
		Me.fraTouch.Controls.Add(Me._lblTouch_0)
		Me.fraTouch.Controls.Add(Me._lblColor_9)
		Me.fraTouch.Controls.Add(Me._lblColor_10)
		Me.fraTouch.Controls.Add(Me._lblTouch_1)
		resources.ApplyResources(Me.fraTouch, "fraTouch")
		Me.fraTouch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraTouch.Name = "fraTouch"
		Me.fraTouch.TabStop = False
		resources.ApplyResources(Me._lblTouchValNum_1, "_lblTouchValNum_1")
		Me._lblTouchValNum_1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me._lblTouchValNum_1.Name = "_lblTouchValNum_1"
		Me._lblTouchValNum_1.ReadOnly = True
		Me._lblTouchValNum_1.Value = New Decimal(New Integer() {1, 0, 0, 0})
		resources.ApplyResources(Me._lblTouchValNum_0, "_lblTouchValNum_0")
		Me._lblTouchValNum_0.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me._lblTouchValNum_0.Name = "_lblTouchValNum_0"
		Me._lblTouchValNum_0.ReadOnly = True
		Me._lblTouchValNum_0.Value = New Decimal(New Integer() {1, 0, 0, 0})
		Me._cmdColor_9.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_9.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_9, "_cmdColor_9")
		Me._cmdColor_9.Name = "_cmdColor_9"
		Me._cmdColor_9.UseVisualStyleBackColor = False
		Me._cmdColor_10.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_10.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_10, "_cmdColor_10")
		Me._cmdColor_10.Name = "_cmdColor_10"
		Me._cmdColor_10.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._lblTouch_0, "_lblTouch_0")
		Me._lblTouch_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblTouch_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTouch_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTouch_0.Name = "_lblTouch_0"
		resources.ApplyResources(Me._lblColor_9, "_lblColor_9")
		Me._lblColor_9.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_9.Name = "_lblColor_9"
		resources.ApplyResources(Me._lblColor_10, "_lblColor_10")
		Me._lblColor_10.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_10.Name = "_lblColor_10"
		resources.ApplyResources(Me._lblTouch_1, "_lblTouch_1")
		Me._lblTouch_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblTouch_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTouch_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTouch_1.Name = "_lblTouch_1"
		Me.fraTCP.BackColor = System.Drawing.SystemColors.Control
		Me.fraTCP.Controls.Add(Me._lblTCPValNum_2)
		Me.fraTCP.Controls.Add(Me._lblTCPValNum_1)
		Me.fraTCP.Controls.Add(Me._lblTCPValNum_0)
		Me.fraTCP.Controls.Add(Me._cmdColor_5)
		Me.fraTCP.Controls.Add(Me._lblTCP_2)
		Me.fraTCP.Controls.Add(Me._lblTCP_1)
		Me.fraTCP.Controls.Add(Me._lblTCP_0)
		Me.fraTCP.Controls.Add(Me._lblColor_5)
		Me.fraTCP.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.fraTCP, "fraTCP")
		Me.fraTCP.Name = "fraTCP"
		Me.fraTCP.TabStop = False
		resources.ApplyResources(Me._lblTCPValNum_2, "_lblTCPValNum_2")
		Me._lblTCPValNum_2.Increment = New Decimal(New Integer() {5, 0, 0, 0})
		Me._lblTCPValNum_2.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
		Me._lblTCPValNum_2.Name = "_lblTCPValNum_2"
		Me._lblTCPValNum_2.ReadOnly = True
		Me._lblTCPValNum_2.Value = New Decimal(New Integer() {1, 0, 0, 0})
		resources.ApplyResources(Me._lblTCPValNum_1, "_lblTCPValNum_1")
		Me._lblTCPValNum_1.Increment = New Decimal(New Integer() {5, 0, 0, 0})
		Me._lblTCPValNum_1.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
		Me._lblTCPValNum_1.Name = "_lblTCPValNum_1"
		Me._lblTCPValNum_1.ReadOnly = True
		Me._lblTCPValNum_1.Value = New Decimal(New Integer() {1, 0, 0, 0})
		resources.ApplyResources(Me._lblTCPValNum_0, "_lblTCPValNum_0")
		Me._lblTCPValNum_0.Increment = New Decimal(New Integer() {5, 0, 0, 0})
		Me._lblTCPValNum_0.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
		Me._lblTCPValNum_0.Name = "_lblTCPValNum_0"
		Me._lblTCPValNum_0.ReadOnly = True
		Me._lblTCPValNum_0.Value = New Decimal(New Integer() {1, 0, 0, 0})
		Me._cmdColor_5.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_5.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_5, "_cmdColor_5")
		Me._cmdColor_5.Name = "_cmdColor_5"
		Me._cmdColor_5.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._lblTCP_2, "_lblTCP_2")
		Me._lblTCP_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblTCP_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTCP_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTCP_2.Name = "_lblTCP_2"
		resources.ApplyResources(Me._lblTCP_1, "_lblTCP_1")
		Me._lblTCP_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblTCP_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTCP_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTCP_1.Name = "_lblTCP_1"
		resources.ApplyResources(Me._lblTCP_0, "_lblTCP_0")
		Me._lblTCP_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblTCP_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTCP_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTCP_0.Name = "_lblTCP_0"
		resources.ApplyResources(Me._lblColor_5, "_lblColor_5")
		Me._lblColor_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_5.Name = "_lblColor_5"
		Me.fraJMrk.BackColor = System.Drawing.SystemColors.Control
		Me.fraJMrk.Controls.Add(Me._lblJMrkValNum_0)
		Me.fraJMrk.Controls.Add(Me._cmdColor_16)
		Me.fraJMrk.Controls.Add(Me._cmdColor_15)
		Me.fraJMrk.Controls.Add(Me._lblColor_16)
		Me.fraJMrk.Controls.Add(Me._lblJMrk_0)
		Me.fraJMrk.Controls.Add(Me._lblColor_15)
		Me.fraJMrk.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.fraJMrk, "fraJMrk")
		Me.fraJMrk.Name = "fraJMrk"
		Me.fraJMrk.TabStop = False
		resources.ApplyResources(Me._lblJMrkValNum_0, "_lblJMrkValNum_0")
		Me._lblJMrkValNum_0.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me._lblJMrkValNum_0.Name = "_lblJMrkValNum_0"
		Me._lblJMrkValNum_0.ReadOnly = True
		Me._lblJMrkValNum_0.Value = New Decimal(New Integer() {1, 0, 0, 0})
		Me._cmdColor_16.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_16.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_16, "_cmdColor_16")
		Me._cmdColor_16.Name = "_cmdColor_16"
		Me._cmdColor_16.UseVisualStyleBackColor = False
		Me._cmdColor_15.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_15.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_15, "_cmdColor_15")
		Me._cmdColor_15.Name = "_cmdColor_15"
		Me._cmdColor_15.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._lblColor_16, "_lblColor_16")
		Me._lblColor_16.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_16.Name = "_lblColor_16"
		resources.ApplyResources(Me._lblJMrk_0, "_lblJMrk_0")
		Me._lblJMrk_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblJMrk_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblJMrk_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblJMrk_0.Name = "_lblJMrk_0"
		resources.ApplyResources(Me._lblColor_15, "_lblColor_15")
		Me._lblColor_15.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_15.Name = "_lblColor_15"
		Me._cmdInit_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._cmdInit_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdInit_1.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdInit_1, "_cmdInit_1")
		Me._cmdInit_1.Name = "_cmdInit_1"
		Me._cmdInit_1.UseVisualStyleBackColor = False
		Me.fraMExt.BackColor = System.Drawing.SystemColors.Control
		Me.fraMExt.Controls.Add(Me._chkMExt_3)
		Me.fraMExt.Controls.Add(Me._chkMExt_2)
		Me.fraMExt.Controls.Add(Me._chkMExt_1)
		Me.fraMExt.Controls.Add(Me._chkMExt_0)
		Me.fraMExt.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.fraMExt, "fraMExt")
		Me.fraMExt.Name = "fraMExt"
		Me.fraMExt.TabStop = False
		resources.ApplyResources(Me._chkMExt_3, "_chkMExt_3")
		Me._chkMExt_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkMExt_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkMExt_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkMExt_3.Name = "_chkMExt_3"
		Me._chkMExt_3.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkMExt_2, "_chkMExt_2")
		Me._chkMExt_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkMExt_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkMExt_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkMExt_2.Name = "_chkMExt_2"
		Me._chkMExt_2.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkMExt_1, "_chkMExt_1")
		Me._chkMExt_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkMExt_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkMExt_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkMExt_1.Name = "_chkMExt_1"
		Me._chkMExt_1.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._chkMExt_0, "_chkMExt_0")
		Me._chkMExt_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkMExt_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkMExt_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkMExt_0.Name = "_chkMExt_0"
		Me._chkMExt_0.UseVisualStyleBackColor = False
		Me.fraMrk.BackColor = System.Drawing.SystemColors.Control
		Me.fraMrk.Controls.Add(Me._chkMrk_0)
		Me.fraMrk.Controls.Add(Me.lblMrkValNum)
		Me.fraMrk.Controls.Add(Me._cmdColor_6)
		Me.fraMrk.Controls.Add(Me._cmdColor_7)
		Me.fraMrk.Controls.Add(Me._lblColor_7)
		Me.fraMrk.Controls.Add(Me._lblColor_6)
		Me.fraMrk.Controls.Add(Me.lblMrk)
		Me.fraMrk.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.fraMrk, "fraMrk")
		Me.fraMrk.Name = "fraMrk"
		Me.fraMrk.TabStop = False
		resources.ApplyResources(Me._chkMrk_0, "_chkMrk_0")
		Me._chkMrk_0.Name = "_chkMrk_0"
		Me._chkMrk_0.UseVisualStyleBackColor = True
		resources.ApplyResources(Me.lblMrkValNum, "lblMrkValNum")
		Me.lblMrkValNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.lblMrkValNum.Name = "lblMrkValNum"
		Me.lblMrkValNum.ReadOnly = True
		Me.lblMrkValNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
		Me._cmdColor_6.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_6.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_6, "_cmdColor_6")
		Me._cmdColor_6.Name = "_cmdColor_6"
		Me._cmdColor_6.UseVisualStyleBackColor = False
		Me._cmdColor_7.BackColor = System.Drawing.SystemColors.Control
		Me._cmdColor_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdColor_7.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdColor_7, "_cmdColor_7")
		Me._cmdColor_7.Name = "_cmdColor_7"
		Me._cmdColor_7.UseVisualStyleBackColor = False
		resources.ApplyResources(Me._lblColor_7, "_lblColor_7")
		Me._lblColor_7.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_7.Name = "_lblColor_7"
		resources.ApplyResources(Me._lblColor_6, "_lblColor_6")
		Me._lblColor_6.BackColor = System.Drawing.SystemColors.Control
		Me._lblColor_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblColor_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblColor_6.Name = "_lblColor_6"
		resources.ApplyResources(Me.lblMrk, "lblMrk")
		Me.lblMrk.BackColor = System.Drawing.SystemColors.Control
		Me.lblMrk.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMrk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMrk.Name = "lblMrk"
		Me._cmdInit_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._cmdInit_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdInit_0.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdInit_0, "_cmdInit_0")
		Me._cmdInit_0.Name = "_cmdInit_0"
		Me._cmdInit_0.UseVisualStyleBackColor = False
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.cmdCancel, "cmdCancel")
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.cmdOK, "cmdOK")
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me._cmdInit_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._cmdInit_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdInit_7.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._cmdInit_7, "_cmdInit_7")
		Me._cmdInit_7.Name = "_cmdInit_7"
		Me._cmdInit_7.UseVisualStyleBackColor = False
		Me.tabSetting.Controls.Add(Me.TabPage1)
		Me.tabSetting.Controls.Add(Me.TabPage2)
		Me.tabSetting.Controls.Add(Me.TabPage3)
		Me.tabSetting.Controls.Add(Me.TabPage5)
		Me.tabSetting.Controls.Add(Me.TabPage6)
		Me.tabSetting.Controls.Add(Me.TabPage8)
		Me.tabSetting.Controls.Add(Me.TabPage7)
		resources.ApplyResources(Me.tabSetting, "tabSetting")
		Me.tabSetting.Name = "tabSetting"
		Me.tabSetting.SelectedIndex = 0
		Me.TabPage1.Controls.Add(Me._fraTab_0)
		resources.ApplyResources(Me.TabPage1, "TabPage1")
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.UseVisualStyleBackColor = True
		Me.TabPage2.Controls.Add(Me._fraTab_1)
		resources.ApplyResources(Me.TabPage2, "TabPage2")
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.UseVisualStyleBackColor = True
		Me.TabPage3.Controls.Add(Me._fraTab_2)
		resources.ApplyResources(Me.TabPage3, "TabPage3")
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.UseVisualStyleBackColor = True
		Me.TabPage5.Controls.Add(Me._fraTab_4)
		resources.ApplyResources(Me.TabPage5, "TabPage5")
		Me.TabPage5.Name = "TabPage5"
		Me.TabPage5.UseVisualStyleBackColor = True
		Me.TabPage6.Controls.Add(Me._fraTab_5)
		resources.ApplyResources(Me.TabPage6, "TabPage6")
		Me.TabPage6.Name = "TabPage6"
		Me.TabPage6.UseVisualStyleBackColor = True
		Me.TabPage8.Controls.Add(Me._fraTab_7)
		resources.ApplyResources(Me.TabPage8, "TabPage8")
		Me.TabPage8.Name = "TabPage8"
		Me.TabPage8.UseVisualStyleBackColor = True
		Me._fraTab_7.BackColor = System.Drawing.SystemColors.Control
		Me._fraTab_7.Controls.Add(Me.ConnectSettings4)
		Me._fraTab_7.Controls.Add(Me.ConnectSettings3)
		Me._fraTab_7.Controls.Add(Me.fraBit2)
		Me._fraTab_7.Controls.Add(Me._cmdInit2_6)
		Me._fraTab_7.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._fraTab_7, "_fraTab_7")
		Me._fraTab_7.Name = "_fraTab_7"
		Me._fraTab_7.TabStop = False
		Me.ConnectSettings4.CommMethod = Bridavel.RobotRecvCommTypeEnum.UDP
		Me.ConnectSettings4.ComPort = Nothing
		Me.ConnectSettings4.ControlStatus = Bridavel.ConnectSettings.Status.Starting
		Me.ConnectSettings4.IpAddress = "..."
		Me.ConnectSettings4.IsError = False
		resources.ApplyResources(Me.ConnectSettings4, "ConnectSettings4")
		Me.ConnectSettings4.Name = "ConnectSettings4"
		Me.ConnectSettings4.RecvCheck = True
		Me.ConnectSettings4.RobotNo = 4
		Me.ConnectSettings4.RobotPortNo = ""
		Me.ConnectSettings4.SendCheck = True
		Me.ConnectSettings4.UdpPortNo = ""
		Me.ConnectSettings3.CommMethod = Bridavel.RobotRecvCommTypeEnum.UDP
		Me.ConnectSettings3.ComPort = Nothing
		Me.ConnectSettings3.ControlStatus = Bridavel.ConnectSettings.Status.Starting
		Me.ConnectSettings3.IpAddress = "..."
		Me.ConnectSettings3.IsError = False
		resources.ApplyResources(Me.ConnectSettings3, "ConnectSettings3")
		Me.ConnectSettings3.Name = "ConnectSettings3"
		Me.ConnectSettings3.RecvCheck = True
		Me.ConnectSettings3.RobotNo = 3
		Me.ConnectSettings3.RobotPortNo = ""
		Me.ConnectSettings3.SendCheck = True
		Me.ConnectSettings3.UdpPortNo = ""
		Me.fraBit2.BackColor = System.Drawing.SystemColors.Control
		Me.fraBit2.Controls.Add(Me.chkBit2)
		Me.fraBit2.Controls.Add(Me._cboBit2_29)
		Me.fraBit2.Controls.Add(Me._cboBit2_28)
		Me.fraBit2.Controls.Add(Me._cboBit2_27)
		Me.fraBit2.Controls.Add(Me._cboBit2_26)
		Me.fraBit2.Controls.Add(Me._cboBit2_25)
		Me.fraBit2.Controls.Add(Me._cboBit2_24)
		Me.fraBit2.Controls.Add(Me._cboBit2_23)
		Me.fraBit2.Controls.Add(Me._cboBit2_22)
		Me.fraBit2.Controls.Add(Me._cboBit2_21)
		Me.fraBit2.Controls.Add(Me._cboBit2_20)
		Me.fraBit2.Controls.Add(Me._cboBit2_19)
		Me.fraBit2.Controls.Add(Me._cboBit2_18)
		Me.fraBit2.Controls.Add(Me._cboBit2_15)
		Me.fraBit2.Controls.Add(Me._cboBit2_16)
		Me.fraBit2.Controls.Add(Me._cboBit2_17)
		Me.fraBit2.Controls.Add(Me._cboBit2_14)
		Me.fraBit2.Controls.Add(Me._cboBit2_13)
		Me.fraBit2.Controls.Add(Me._cboBit2_12)
		Me.fraBit2.Controls.Add(Me._cboBit2_11)
		Me.fraBit2.Controls.Add(Me._cboBit2_10)
		Me.fraBit2.Controls.Add(Me._cboBit2_9)
		Me.fraBit2.Controls.Add(Me._cboBit2_8)
		Me.fraBit2.Controls.Add(Me._cboBit2_7)
		Me.fraBit2.Controls.Add(Me._cboBit2_6)
		Me.fraBit2.Controls.Add(Me._cboBit2_5)
		Me.fraBit2.Controls.Add(Me._cboBit2_4)
		Me.fraBit2.Controls.Add(Me._cboBit2_3)
		Me.fraBit2.Controls.Add(Me._cboBit2_2)
		Me.fraBit2.Controls.Add(Me._cboBit2_1)
		Me.fraBit2.Controls.Add(Me._cboBit2_0)
		Me.fraBit2.Controls.Add(Me._lblBitId2_1)
		Me.fraBit2.Controls.Add(Me._lblBit2_29)
		Me.fraBit2.Controls.Add(Me._lblBit2_28)
		Me.fraBit2.Controls.Add(Me._lblBit2_27)
		Me.fraBit2.Controls.Add(Me._lblBit2_26)
		Me.fraBit2.Controls.Add(Me._lblBit2_25)
		Me.fraBit2.Controls.Add(Me._lblBit2_24)
		Me.fraBit2.Controls.Add(Me._lblBit2_23)
		Me.fraBit2.Controls.Add(Me._lblBit2_22)
		Me.fraBit2.Controls.Add(Me._lblBit2_21)
		Me.fraBit2.Controls.Add(Me._lblBit2_20)
		Me.fraBit2.Controls.Add(Me._lblBit2_19)
		Me.fraBit2.Controls.Add(Me._lblBit2_18)
		Me.fraBit2.Controls.Add(Me._lblBit2_17)
		Me.fraBit2.Controls.Add(Me._lblBit2_16)
		Me.fraBit2.Controls.Add(Me._lblBit2_15)
		Me.fraBit2.Controls.Add(Me._lblBitId2_0)
		Me.fraBit2.Controls.Add(Me._lblBit2_0)
		Me.fraBit2.Controls.Add(Me._lblBit2_1)
		Me.fraBit2.Controls.Add(Me._lblBit2_2)
		Me.fraBit2.Controls.Add(Me._lblBit2_3)
		Me.fraBit2.Controls.Add(Me._lblBit2_4)
		Me.fraBit2.Controls.Add(Me._lblBit2_5)
		Me.fraBit2.Controls.Add(Me._lblBit2_6)
		Me.fraBit2.Controls.Add(Me._lblBit2_7)
		Me.fraBit2.Controls.Add(Me._lblBit2_8)
		Me.fraBit2.Controls.Add(Me._lblBit2_9)
		Me.fraBit2.Controls.Add(Me._lblBit2_10)
		Me.fraBit2.Controls.Add(Me._lblBit2_11)
		Me.fraBit2.Controls.Add(Me._lblBit2_12)
		Me.fraBit2.Controls.Add(Me._lblBit2_13)
		Me.fraBit2.Controls.Add(Me._lblBit2_14)
		Me.fraBit2.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.fraBit2, "fraBit2")
		Me.fraBit2.Name = "fraBit2"
		Me.fraBit2.TabStop = False
		resources.ApplyResources(Me.chkBit2, "chkBit2")
		Me.chkBit2.BackColor = System.Drawing.SystemColors.Control
		Me.chkBit2.Checked = True
		Me.chkBit2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBit2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBit2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBit2.Name = "chkBit2"
		Me.chkBit2.UseVisualStyleBackColor = False
		Me._cboBit2_29.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_29.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_29.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_29.Items.AddRange(New Object() {resources.GetString("_cboBit2_29.Items"), resources.GetString("_cboBit2_29.Items1"), resources.GetString("_cboBit2_29.Items2"), resources.GetString("_cboBit2_29.Items3"), resources.GetString("_cboBit2_29.Items4"), resources.GetString("_cboBit2_29.Items5"), resources.GetString("_cboBit2_29.Items6"), resources.GetString("_cboBit2_29.Items7"), resources.GetString("_cboBit2_29.Items8"), resources.GetString("_cboBit2_29.Items9"), resources.GetString("_cboBit2_29.Items10"), resources.GetString("_cboBit2_29.Items11"), resources.GetString("_cboBit2_29.Items12"), resources.GetString("_cboBit2_29.Items13"), resources.GetString("_cboBit2_29.Items14"), resources.GetString("_cboBit2_29.Items15")})
		resources.ApplyResources(Me._cboBit2_29, "_cboBit2_29")
		Me._cboBit2_29.Name = "_cboBit2_29"
		Me._cboBit2_28.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_28.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_28.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_28.Items.AddRange(New Object() {resources.GetString("_cboBit2_28.Items"), resources.GetString("_cboBit2_28.Items1"), resources.GetString("_cboBit2_28.Items2"), resources.GetString("_cboBit2_28.Items3"), resources.GetString("_cboBit2_28.Items4"), resources.GetString("_cboBit2_28.Items5"), resources.GetString("_cboBit2_28.Items6"), resources.GetString("_cboBit2_28.Items7"), resources.GetString("_cboBit2_28.Items8"), resources.GetString("_cboBit2_28.Items9"), resources.GetString("_cboBit2_28.Items10"), resources.GetString("_cboBit2_28.Items11"), resources.GetString("_cboBit2_28.Items12"), resources.GetString("_cboBit2_28.Items13"), resources.GetString("_cboBit2_28.Items14"), resources.GetString("_cboBit2_28.Items15")})
		resources.ApplyResources(Me._cboBit2_28, "_cboBit2_28")
		Me._cboBit2_28.Name = "_cboBit2_28"
		Me._cboBit2_27.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_27.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_27.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_27.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_27.Items.AddRange(New Object() {resources.GetString("_cboBit2_27.Items"), resources.GetString("_cboBit2_27.Items1"), resources.GetString("_cboBit2_27.Items2"), resources.GetString("_cboBit2_27.Items3"), resources.GetString("_cboBit2_27.Items4"), resources.GetString("_cboBit2_27.Items5"), resources.GetString("_cboBit2_27.Items6"), resources.GetString("_cboBit2_27.Items7"), resources.GetString("_cboBit2_27.Items8"), resources.GetString("_cboBit2_27.Items9"), resources.GetString("_cboBit2_27.Items10"), resources.GetString("_cboBit2_27.Items11"), resources.GetString("_cboBit2_27.Items12"), resources.GetString("_cboBit2_27.Items13"), resources.GetString("_cboBit2_27.Items14"), resources.GetString("_cboBit2_27.Items15")})
		resources.ApplyResources(Me._cboBit2_27, "_cboBit2_27")
		Me._cboBit2_27.Name = "_cboBit2_27"
		Me._cboBit2_26.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_26.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_26.Items.AddRange(New Object() {resources.GetString("_cboBit2_26.Items"), resources.GetString("_cboBit2_26.Items1"), resources.GetString("_cboBit2_26.Items2"), resources.GetString("_cboBit2_26.Items3"), resources.GetString("_cboBit2_26.Items4"), resources.GetString("_cboBit2_26.Items5"), resources.GetString("_cboBit2_26.Items6"), resources.GetString("_cboBit2_26.Items7"), resources.GetString("_cboBit2_26.Items8"), resources.GetString("_cboBit2_26.Items9"), resources.GetString("_cboBit2_26.Items10"), resources.GetString("_cboBit2_26.Items11"), resources.GetString("_cboBit2_26.Items12"), resources.GetString("_cboBit2_26.Items13"), resources.GetString("_cboBit2_26.Items14"), resources.GetString("_cboBit2_26.Items15")})
		resources.ApplyResources(Me._cboBit2_26, "_cboBit2_26")
		Me._cboBit2_26.Name = "_cboBit2_26"
		Me._cboBit2_25.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_25.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_25.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_25.Items.AddRange(New Object() {resources.GetString("_cboBit2_25.Items"), resources.GetString("_cboBit2_25.Items1"), resources.GetString("_cboBit2_25.Items2"), resources.GetString("_cboBit2_25.Items3"), resources.GetString("_cboBit2_25.Items4"), resources.GetString("_cboBit2_25.Items5"), resources.GetString("_cboBit2_25.Items6"), resources.GetString("_cboBit2_25.Items7"), resources.GetString("_cboBit2_25.Items8"), resources.GetString("_cboBit2_25.Items9"), resources.GetString("_cboBit2_25.Items10"), resources.GetString("_cboBit2_25.Items11"), resources.GetString("_cboBit2_25.Items12"), resources.GetString("_cboBit2_25.Items13"), resources.GetString("_cboBit2_25.Items14"), resources.GetString("_cboBit2_25.Items15")})
		resources.ApplyResources(Me._cboBit2_25, "_cboBit2_25")
		Me._cboBit2_25.Name = "_cboBit2_25"
		Me._cboBit2_24.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_24.Items.AddRange(New Object() {resources.GetString("_cboBit2_24.Items"), resources.GetString("_cboBit2_24.Items1"), resources.GetString("_cboBit2_24.Items2"), resources.GetString("_cboBit2_24.Items3"), resources.GetString("_cboBit2_24.Items4"), resources.GetString("_cboBit2_24.Items5"), resources.GetString("_cboBit2_24.Items6"), resources.GetString("_cboBit2_24.Items7"), resources.GetString("_cboBit2_24.Items8"), resources.GetString("_cboBit2_24.Items9"), resources.GetString("_cboBit2_24.Items10"), resources.GetString("_cboBit2_24.Items11"), resources.GetString("_cboBit2_24.Items12"), resources.GetString("_cboBit2_24.Items13"), resources.GetString("_cboBit2_24.Items14"), resources.GetString("_cboBit2_24.Items15")})
		resources.ApplyResources(Me._cboBit2_24, "_cboBit2_24")
		Me._cboBit2_24.Name = "_cboBit2_24"
		Me._cboBit2_23.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_23.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_23.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_23.Items.AddRange(New Object() {resources.GetString("_cboBit2_23.Items"), resources.GetString("_cboBit2_23.Items1"), resources.GetString("_cboBit2_23.Items2"), resources.GetString("_cboBit2_23.Items3"), resources.GetString("_cboBit2_23.Items4"), resources.GetString("_cboBit2_23.Items5"), resources.GetString("_cboBit2_23.Items6"), resources.GetString("_cboBit2_23.Items7"), resources.GetString("_cboBit2_23.Items8"), resources.GetString("_cboBit2_23.Items9"), resources.GetString("_cboBit2_23.Items10"), resources.GetString("_cboBit2_23.Items11"), resources.GetString("_cboBit2_23.Items12"), resources.GetString("_cboBit2_23.Items13"), resources.GetString("_cboBit2_23.Items14"), resources.GetString("_cboBit2_23.Items15")})
		resources.ApplyResources(Me._cboBit2_23, "_cboBit2_23")
		Me._cboBit2_23.Name = "_cboBit2_23"
		Me._cboBit2_22.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_22.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_22.Items.AddRange(New Object() {resources.GetString("_cboBit2_22.Items"), resources.GetString("_cboBit2_22.Items1"), resources.GetString("_cboBit2_22.Items2"), resources.GetString("_cboBit2_22.Items3"), resources.GetString("_cboBit2_22.Items4"), resources.GetString("_cboBit2_22.Items5"), resources.GetString("_cboBit2_22.Items6"), resources.GetString("_cboBit2_22.Items7"), resources.GetString("_cboBit2_22.Items8"), resources.GetString("_cboBit2_22.Items9"), resources.GetString("_cboBit2_22.Items10"), resources.GetString("_cboBit2_22.Items11"), resources.GetString("_cboBit2_22.Items12"), resources.GetString("_cboBit2_22.Items13"), resources.GetString("_cboBit2_22.Items14"), resources.GetString("_cboBit2_22.Items15")})
		resources.ApplyResources(Me._cboBit2_22, "_cboBit2_22")
		Me._cboBit2_22.Name = "_cboBit2_22"
		Me._cboBit2_21.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_21.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_21.Items.AddRange(New Object() {resources.GetString("_cboBit2_21.Items"), resources.GetString("_cboBit2_21.Items1"), resources.GetString("_cboBit2_21.Items2"), resources.GetString("_cboBit2_21.Items3"), resources.GetString("_cboBit2_21.Items4"), resources.GetString("_cboBit2_21.Items5"), resources.GetString("_cboBit2_21.Items6"), resources.GetString("_cboBit2_21.Items7"), resources.GetString("_cboBit2_21.Items8"), resources.GetString("_cboBit2_21.Items9"), resources.GetString("_cboBit2_21.Items10"), resources.GetString("_cboBit2_21.Items11"), resources.GetString("_cboBit2_21.Items12"), resources.GetString("_cboBit2_21.Items13"), resources.GetString("_cboBit2_21.Items14"), resources.GetString("_cboBit2_21.Items15")})
		resources.ApplyResources(Me._cboBit2_21, "_cboBit2_21")
		Me._cboBit2_21.Name = "_cboBit2_21"
		Me._cboBit2_20.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_20.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_20.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_20.Items.AddRange(New Object() {resources.GetString("_cboBit2_20.Items"), resources.GetString("_cboBit2_20.Items1"), resources.GetString("_cboBit2_20.Items2"), resources.GetString("_cboBit2_20.Items3"), resources.GetString("_cboBit2_20.Items4"), resources.GetString("_cboBit2_20.Items5"), resources.GetString("_cboBit2_20.Items6"), resources.GetString("_cboBit2_20.Items7"), resources.GetString("_cboBit2_20.Items8"), resources.GetString("_cboBit2_20.Items9"), resources.GetString("_cboBit2_20.Items10"), resources.GetString("_cboBit2_20.Items11"), resources.GetString("_cboBit2_20.Items12"), resources.GetString("_cboBit2_20.Items13"), resources.GetString("_cboBit2_20.Items14"), resources.GetString("_cboBit2_20.Items15")})
		resources.ApplyResources(Me._cboBit2_20, "_cboBit2_20")
		Me._cboBit2_20.Name = "_cboBit2_20"
		Me._cboBit2_19.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_19.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_19.Items.AddRange(New Object() {resources.GetString("_cboBit2_19.Items"), resources.GetString("_cboBit2_19.Items1"), resources.GetString("_cboBit2_19.Items2"), resources.GetString("_cboBit2_19.Items3"), resources.GetString("_cboBit2_19.Items4"), resources.GetString("_cboBit2_19.Items5"), resources.GetString("_cboBit2_19.Items6"), resources.GetString("_cboBit2_19.Items7"), resources.GetString("_cboBit2_19.Items8"), resources.GetString("_cboBit2_19.Items9"), resources.GetString("_cboBit2_19.Items10"), resources.GetString("_cboBit2_19.Items11"), resources.GetString("_cboBit2_19.Items12"), resources.GetString("_cboBit2_19.Items13"), resources.GetString("_cboBit2_19.Items14"), resources.GetString("_cboBit2_19.Items15")})
		resources.ApplyResources(Me._cboBit2_19, "_cboBit2_19")
		Me._cboBit2_19.Name = "_cboBit2_19"
		Me._cboBit2_18.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_18.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_18.Items.AddRange(New Object() {resources.GetString("_cboBit2_18.Items"), resources.GetString("_cboBit2_18.Items1"), resources.GetString("_cboBit2_18.Items2"), resources.GetString("_cboBit2_18.Items3"), resources.GetString("_cboBit2_18.Items4"), resources.GetString("_cboBit2_18.Items5"), resources.GetString("_cboBit2_18.Items6"), resources.GetString("_cboBit2_18.Items7"), resources.GetString("_cboBit2_18.Items8"), resources.GetString("_cboBit2_18.Items9"), resources.GetString("_cboBit2_18.Items10"), resources.GetString("_cboBit2_18.Items11"), resources.GetString("_cboBit2_18.Items12"), resources.GetString("_cboBit2_18.Items13"), resources.GetString("_cboBit2_18.Items14"), resources.GetString("_cboBit2_18.Items15")})
		resources.ApplyResources(Me._cboBit2_18, "_cboBit2_18")
		Me._cboBit2_18.Name = "_cboBit2_18"
		Me._cboBit2_15.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_15.Items.AddRange(New Object() {resources.GetString("_cboBit2_15.Items"), resources.GetString("_cboBit2_15.Items1"), resources.GetString("_cboBit2_15.Items2"), resources.GetString("_cboBit2_15.Items3"), resources.GetString("_cboBit2_15.Items4"), resources.GetString("_cboBit2_15.Items5"), resources.GetString("_cboBit2_15.Items6"), resources.GetString("_cboBit2_15.Items7"), resources.GetString("_cboBit2_15.Items8"), resources.GetString("_cboBit2_15.Items9"), resources.GetString("_cboBit2_15.Items10"), resources.GetString("_cboBit2_15.Items11"), resources.GetString("_cboBit2_15.Items12"), resources.GetString("_cboBit2_15.Items13"), resources.GetString("_cboBit2_15.Items14"), resources.GetString("_cboBit2_15.Items15")})
		resources.ApplyResources(Me._cboBit2_15, "_cboBit2_15")
		Me._cboBit2_15.Name = "_cboBit2_15"
		Me._cboBit2_16.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_16.Items.AddRange(New Object() {resources.GetString("_cboBit2_16.Items"), resources.GetString("_cboBit2_16.Items1"), resources.GetString("_cboBit2_16.Items2"), resources.GetString("_cboBit2_16.Items3"), resources.GetString("_cboBit2_16.Items4"), resources.GetString("_cboBit2_16.Items5"), resources.GetString("_cboBit2_16.Items6"), resources.GetString("_cboBit2_16.Items7"), resources.GetString("_cboBit2_16.Items8"), resources.GetString("_cboBit2_16.Items9"), resources.GetString("_cboBit2_16.Items10"), resources.GetString("_cboBit2_16.Items11"), resources.GetString("_cboBit2_16.Items12"), resources.GetString("_cboBit2_16.Items13"), resources.GetString("_cboBit2_16.Items14"), resources.GetString("_cboBit2_16.Items15")})
		resources.ApplyResources(Me._cboBit2_16, "_cboBit2_16")
		Me._cboBit2_16.Name = "_cboBit2_16"
		Me._cboBit2_17.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_17.Items.AddRange(New Object() {resources.GetString("_cboBit2_17.Items"), resources.GetString("_cboBit2_17.Items1"), resources.GetString("_cboBit2_17.Items2"), resources.GetString("_cboBit2_17.Items3"), resources.GetString("_cboBit2_17.Items4"), resources.GetString("_cboBit2_17.Items5"), resources.GetString("_cboBit2_17.Items6"), resources.GetString("_cboBit2_17.Items7"), resources.GetString("_cboBit2_17.Items8"), resources.GetString("_cboBit2_17.Items9"), resources.GetString("_cboBit2_17.Items10"), resources.GetString("_cboBit2_17.Items11"), resources.GetString("_cboBit2_17.Items12"), resources.GetString("_cboBit2_17.Items13"), resources.GetString("_cboBit2_17.Items14"), resources.GetString("_cboBit2_17.Items15")})
		resources.ApplyResources(Me._cboBit2_17, "_cboBit2_17")
		Me._cboBit2_17.Name = "_cboBit2_17"
		Me._cboBit2_14.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_14.Items.AddRange(New Object() {resources.GetString("_cboBit2_14.Items"), resources.GetString("_cboBit2_14.Items1"), resources.GetString("_cboBit2_14.Items2"), resources.GetString("_cboBit2_14.Items3"), resources.GetString("_cboBit2_14.Items4"), resources.GetString("_cboBit2_14.Items5"), resources.GetString("_cboBit2_14.Items6"), resources.GetString("_cboBit2_14.Items7"), resources.GetString("_cboBit2_14.Items8"), resources.GetString("_cboBit2_14.Items9"), resources.GetString("_cboBit2_14.Items10"), resources.GetString("_cboBit2_14.Items11"), resources.GetString("_cboBit2_14.Items12"), resources.GetString("_cboBit2_14.Items13"), resources.GetString("_cboBit2_14.Items14"), resources.GetString("_cboBit2_14.Items15")})
		resources.ApplyResources(Me._cboBit2_14, "_cboBit2_14")
		Me._cboBit2_14.Name = "_cboBit2_14"
		Me._cboBit2_13.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_13.Items.AddRange(New Object() {resources.GetString("_cboBit2_13.Items"), resources.GetString("_cboBit2_13.Items1"), resources.GetString("_cboBit2_13.Items2"), resources.GetString("_cboBit2_13.Items3"), resources.GetString("_cboBit2_13.Items4"), resources.GetString("_cboBit2_13.Items5"), resources.GetString("_cboBit2_13.Items6"), resources.GetString("_cboBit2_13.Items7"), resources.GetString("_cboBit2_13.Items8"), resources.GetString("_cboBit2_13.Items9"), resources.GetString("_cboBit2_13.Items10"), resources.GetString("_cboBit2_13.Items11"), resources.GetString("_cboBit2_13.Items12"), resources.GetString("_cboBit2_13.Items13"), resources.GetString("_cboBit2_13.Items14"), resources.GetString("_cboBit2_13.Items15")})
		resources.ApplyResources(Me._cboBit2_13, "_cboBit2_13")
		Me._cboBit2_13.Name = "_cboBit2_13"
		Me._cboBit2_12.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_12.Items.AddRange(New Object() {resources.GetString("_cboBit2_12.Items"), resources.GetString("_cboBit2_12.Items1"), resources.GetString("_cboBit2_12.Items2"), resources.GetString("_cboBit2_12.Items3"), resources.GetString("_cboBit2_12.Items4"), resources.GetString("_cboBit2_12.Items5"), resources.GetString("_cboBit2_12.Items6"), resources.GetString("_cboBit2_12.Items7"), resources.GetString("_cboBit2_12.Items8"), resources.GetString("_cboBit2_12.Items9"), resources.GetString("_cboBit2_12.Items10"), resources.GetString("_cboBit2_12.Items11"), resources.GetString("_cboBit2_12.Items12"), resources.GetString("_cboBit2_12.Items13"), resources.GetString("_cboBit2_12.Items14"), resources.GetString("_cboBit2_12.Items15")})
		resources.ApplyResources(Me._cboBit2_12, "_cboBit2_12")
		Me._cboBit2_12.Name = "_cboBit2_12"
		Me._cboBit2_11.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_11.Items.AddRange(New Object() {resources.GetString("_cboBit2_11.Items"), resources.GetString("_cboBit2_11.Items1"), resources.GetString("_cboBit2_11.Items2"), resources.GetString("_cboBit2_11.Items3"), resources.GetString("_cboBit2_11.Items4"), resources.GetString("_cboBit2_11.Items5"), resources.GetString("_cboBit2_11.Items6"), resources.GetString("_cboBit2_11.Items7"), resources.GetString("_cboBit2_11.Items8"), resources.GetString("_cboBit2_11.Items9"), resources.GetString("_cboBit2_11.Items10"), resources.GetString("_cboBit2_11.Items11"), resources.GetString("_cboBit2_11.Items12"), resources.GetString("_cboBit2_11.Items13"), resources.GetString("_cboBit2_11.Items14"), resources.GetString("_cboBit2_11.Items15")})
		resources.ApplyResources(Me._cboBit2_11, "_cboBit2_11")
		Me._cboBit2_11.Name = "_cboBit2_11"
		Me._cboBit2_10.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_10.Items.AddRange(New Object() {resources.GetString("_cboBit2_10.Items"), resources.GetString("_cboBit2_10.Items1"), resources.GetString("_cboBit2_10.Items2"), resources.GetString("_cboBit2_10.Items3"), resources.GetString("_cboBit2_10.Items4"), resources.GetString("_cboBit2_10.Items5"), resources.GetString("_cboBit2_10.Items6"), resources.GetString("_cboBit2_10.Items7"), resources.GetString("_cboBit2_10.Items8"), resources.GetString("_cboBit2_10.Items9"), resources.GetString("_cboBit2_10.Items10"), resources.GetString("_cboBit2_10.Items11"), resources.GetString("_cboBit2_10.Items12"), resources.GetString("_cboBit2_10.Items13"), resources.GetString("_cboBit2_10.Items14"), resources.GetString("_cboBit2_10.Items15")})
		resources.ApplyResources(Me._cboBit2_10, "_cboBit2_10")
		Me._cboBit2_10.Name = "_cboBit2_10"
		Me._cboBit2_9.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_9.Items.AddRange(New Object() {resources.GetString("_cboBit2_9.Items"), resources.GetString("_cboBit2_9.Items1"), resources.GetString("_cboBit2_9.Items2"), resources.GetString("_cboBit2_9.Items3"), resources.GetString("_cboBit2_9.Items4"), resources.GetString("_cboBit2_9.Items5"), resources.GetString("_cboBit2_9.Items6"), resources.GetString("_cboBit2_9.Items7"), resources.GetString("_cboBit2_9.Items8"), resources.GetString("_cboBit2_9.Items9"), resources.GetString("_cboBit2_9.Items10"), resources.GetString("_cboBit2_9.Items11"), resources.GetString("_cboBit2_9.Items12"), resources.GetString("_cboBit2_9.Items13"), resources.GetString("_cboBit2_9.Items14"), resources.GetString("_cboBit2_9.Items15")})
		resources.ApplyResources(Me._cboBit2_9, "_cboBit2_9")
		Me._cboBit2_9.Name = "_cboBit2_9"
		Me._cboBit2_8.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_8.Items.AddRange(New Object() {resources.GetString("_cboBit2_8.Items"), resources.GetString("_cboBit2_8.Items1"), resources.GetString("_cboBit2_8.Items2"), resources.GetString("_cboBit2_8.Items3"), resources.GetString("_cboBit2_8.Items4"), resources.GetString("_cboBit2_8.Items5"), resources.GetString("_cboBit2_8.Items6"), resources.GetString("_cboBit2_8.Items7"), resources.GetString("_cboBit2_8.Items8"), resources.GetString("_cboBit2_8.Items9"), resources.GetString("_cboBit2_8.Items10"), resources.GetString("_cboBit2_8.Items11"), resources.GetString("_cboBit2_8.Items12"), resources.GetString("_cboBit2_8.Items13"), resources.GetString("_cboBit2_8.Items14"), resources.GetString("_cboBit2_8.Items15")})
		resources.ApplyResources(Me._cboBit2_8, "_cboBit2_8")
		Me._cboBit2_8.Name = "_cboBit2_8"
		Me._cboBit2_7.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboBit2_7.Items.AddRange(New Object() {resources.GetString("_cboBit2_7.Items"), resources.GetString("_cboBit2_7.Items1"), resources.GetString("_cboBit2_7.Items2"), resources.GetString("_cboBit2_7.Items3"), resources.GetString("_cboBit2_7.Items4"), resources.GetString("_cboBit2_7.Items5"), resources.GetString("_cboBit2_7.Items6"), resources.GetString("_cboBit2_7.Items7"), resources.GetString("_cboBit2_7.Items8"), resources.GetString("_cboBit2_7.Items9"), resources.GetString("_cboBit2_7.Items10"), resources.GetString("_cboBit2_7.Items11"), resources.GetString("_cboBit2_7.Items12"), resources.GetString("_cboBit2_7.Items13"), resources.GetString("_cboBit2_7.Items14"), resources.GetString("_cboBit2_7.Items15")})
		resources.ApplyResources(Me._cboBit2_7, "_cboBit2_7")
		Me._cboBit2_7.Name = "_cboBit2_7"
		Me._cboBit2_6.BackColor = System.Drawing.SystemColors.Window
		Me._cboBit2_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboBit2_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboBit2_6.ForeColor = System.Drawing.SystemColors.WindowText
	End Sub
End Class
