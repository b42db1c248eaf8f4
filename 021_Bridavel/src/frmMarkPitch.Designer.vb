<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarkPitch
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _optPitch_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPitch_0 As System.Windows.Forms.RadioButton
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _txtPitch_0 As System.Windows.Forms.TextBox
	Public WithEvents _txtPitch_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtPitch_2 As System.Windows.Forms.TextBox
	Public WithEvents lblPitch As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bridavel.frmMarkPitch))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._optPitch_1 = New System.Windows.Forms.RadioButton
		Me._optPitch_0 = New System.Windows.Forms.RadioButton
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me._txtPitch_0 = New System.Windows.Forms.TextBox
		Me._txtPitch_1 = New System.Windows.Forms.TextBox
		Me._txtPitch_2 = New System.Windows.Forms.TextBox
		Me.lblPitch = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'_optPitch_1
		'
		Me._optPitch_1.AutoSize = True
		Me._optPitch_1.BackColor = System.Drawing.SystemColors.Control
		Me._optPitch_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPitch_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPitch_1.Location = New System.Drawing.Point(208, 50)
		Me._optPitch_1.Name = "_optPitch_1"
		Me._optPitch_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPitch_1.Size = New System.Drawing.Size(119, 16)
		Me._optPitch_1.TabIndex = 7
		Me._optPitch_1.TabStop = True
		Me._optPitch_1.Text = "Number of Welding"
		Me._optPitch_1.UseVisualStyleBackColor = False
		'
		'_optPitch_0
		'
		Me._optPitch_0.AutoSize = True
		Me._optPitch_0.BackColor = System.Drawing.SystemColors.Control
		Me._optPitch_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPitch_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPitch_0.Location = New System.Drawing.Point(208, 18)
		Me._optPitch_0.Name = "_optPitch_0"
		Me._optPitch_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPitch_0.Size = New System.Drawing.Size(61, 16)
		Me._optPitch_0.TabIndex = 6
		Me._optPitch_0.TabStop = True
		Me._optPitch_0.Text = "Interval"
		Me._optPitch_0.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(336, 88)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(89, 25)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(240, 88)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(89, 25)
		Me.cmdOK.TabIndex = 3
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'_txtPitch_0
		'
		Me._txtPitch_0.AcceptsReturn = True
		Me._txtPitch_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtPitch_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtPitch_0.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtPitch_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtPitch_0.Location = New System.Drawing.Point(112, 16)
		Me._txtPitch_0.MaxLength = 0
		Me._txtPitch_0.Name = "_txtPitch_0"
		Me._txtPitch_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtPitch_0.Size = New System.Drawing.Size(81, 20)
		Me._txtPitch_0.TabIndex = 2
		Me._txtPitch_0.Text = "Text1"
		Me._txtPitch_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtPitch_1
		'
		Me._txtPitch_1.AcceptsReturn = True
		Me._txtPitch_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtPitch_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtPitch_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtPitch_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtPitch_1.Location = New System.Drawing.Point(336, 16)
		Me._txtPitch_1.MaxLength = 0
		Me._txtPitch_1.Name = "_txtPitch_1"
		Me._txtPitch_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtPitch_1.Size = New System.Drawing.Size(81, 20)
		Me._txtPitch_1.TabIndex = 1
		Me._txtPitch_1.Text = "Text1"
		Me._txtPitch_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtPitch_2
		'
		Me._txtPitch_2.AcceptsReturn = True
		Me._txtPitch_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtPitch_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtPitch_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtPitch_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtPitch_2.Location = New System.Drawing.Point(336, 48)
		Me._txtPitch_2.MaxLength = 0
		Me._txtPitch_2.Name = "_txtPitch_2"
		Me._txtPitch_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtPitch_2.Size = New System.Drawing.Size(81, 20)
		Me._txtPitch_2.TabIndex = 0
		Me._txtPitch_2.Text = "Text1"
		Me._txtPitch_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblPitch
		'
		Me.lblPitch.AutoSize = True
		Me.lblPitch.BackColor = System.Drawing.SystemColors.Control
		Me.lblPitch.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPitch.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblPitch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPitch.Location = New System.Drawing.Point(16, 19)
		Me.lblPitch.Name = "lblPitch"
		Me.lblPitch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPitch.Size = New System.Drawing.Size(92, 13)
		Me.lblPitch.TabIndex = 5
		Me.lblPitch.Text = "Welding Length"
		'
		'frmMarkPitch
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(435, 122)
		Me.Controls.Add(Me._optPitch_1)
		Me.Controls.Add(Me._optPitch_0)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me._txtPitch_0)
		Me.Controls.Add(Me._txtPitch_1)
		Me.Controls.Add(Me._txtPitch_2)
		Me.Controls.Add(Me.lblPitch)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(184, 250)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMarkPitch"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "ﾀﾞｲｱﾛｸﾞ ｷｬﾌﾟｼｮﾝ"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
