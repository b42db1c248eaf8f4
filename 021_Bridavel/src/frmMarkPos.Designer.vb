<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarkPos
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents chkPos As System.Windows.Forms.CheckBox
	Public WithEvents _optPos_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPos_0 As System.Windows.Forms.RadioButton
	Public WithEvents _txtPos_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtPos_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtPos_0 As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _lblPos_2 As System.Windows.Forms.Label
	Public WithEvents _lblPos_1 As System.Windows.Forms.Label
	Public WithEvents _lblPos_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkPos = New System.Windows.Forms.CheckBox()
        Me._optPos_1 = New System.Windows.Forms.RadioButton()
        Me._optPos_0 = New System.Windows.Forms.RadioButton()
        Me._txtPos_2 = New System.Windows.Forms.TextBox()
        Me._txtPos_1 = New System.Windows.Forms.TextBox()
        Me._txtPos_0 = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me._lblPos_2 = New System.Windows.Forms.Label()
        Me._lblPos_1 = New System.Windows.Forms.Label()
        Me._lblPos_0 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkPos
        '
        Me.chkPos.AutoSize = True
        Me.chkPos.BackColor = System.Drawing.SystemColors.Control
        Me.chkPos.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPos.Location = New System.Drawing.Point(24, 80)
        Me.chkPos.Name = "chkPos"
        Me.chkPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPos.Size = New System.Drawing.Size(163, 17)
        Me.chkPos.TabIndex = 10
        Me.chkPos.Text = "ｶﾚﾝﾄﾏｰｸと同じ種類にする"
        Me.chkPos.UseVisualStyleBackColor = False
        '
        '_optPos_1
        '
        Me._optPos_1.AutoSize = True
        Me._optPos_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPos_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPos_1.Location = New System.Drawing.Point(128, 16)
        Me._optPos_1.Name = "_optPos_1"
        Me._optPos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPos_1.Size = New System.Drawing.Size(90, 17)
        Me._optPos_1.TabIndex = 1
        Me._optPos_1.TabStop = True
        Me._optPos_1.Text = "相対量指定"
        Me._optPos_1.UseVisualStyleBackColor = False
        '
        '_optPos_0
        '
        Me._optPos_0.AutoSize = True
        Me._optPos_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPos_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPos_0.Location = New System.Drawing.Point(24, 16)
        Me._optPos_0.Name = "_optPos_0"
        Me._optPos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPos_0.Size = New System.Drawing.Size(77, 17)
        Me._optPos_0.TabIndex = 0
        Me._optPos_0.TabStop = True
        Me._optPos_0.Text = "座標指定"
        Me._optPos_0.UseVisualStyleBackColor = False
        '
        '_txtPos_2
        '
        Me._txtPos_2.AcceptsReturn = True
        Me._txtPos_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtPos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPos_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPos_2.Location = New System.Drawing.Point(232, 48)
        Me._txtPos_2.MaxLength = 0
        Me._txtPos_2.Name = "_txtPos_2"
        Me._txtPos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPos_2.Size = New System.Drawing.Size(81, 20)
        Me._txtPos_2.TabIndex = 4
        Me._txtPos_2.Text = "Text1"
        Me._txtPos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPos_1
        '
        Me._txtPos_1.AcceptsReturn = True
        Me._txtPos_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtPos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPos_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPos_1.Location = New System.Drawing.Point(128, 48)
        Me._txtPos_1.MaxLength = 0
        Me._txtPos_1.Name = "_txtPos_1"
        Me._txtPos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPos_1.Size = New System.Drawing.Size(81, 20)
        Me._txtPos_1.TabIndex = 3
        Me._txtPos_1.Text = "Text1"
        Me._txtPos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPos_0
        '
        Me._txtPos_0.AcceptsReturn = True
        Me._txtPos_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtPos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPos_0.Location = New System.Drawing.Point(24, 48)
        Me._txtPos_0.MaxLength = 0
        Me._txtPos_0.Name = "_txtPos_0"
        Me._txtPos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPos_0.Size = New System.Drawing.Size(81, 20)
        Me._txtPos_0.TabIndex = 2
        Me._txtPos_0.Text = "Text1"
        Me._txtPos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(128, 112)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(89, 25)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(224, 112)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(89, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        '_lblPos_2
        '
        Me._lblPos_2.AutoSize = True
        Me._lblPos_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblPos_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPos_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPos_2.Location = New System.Drawing.Point(216, 50)
        Me._lblPos_2.Name = "_lblPos_2"
        Me._lblPos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPos_2.Size = New System.Drawing.Size(14, 13)
        Me._lblPos_2.TabIndex = 9
        Me._lblPos_2.Text = "Z"
        '
        '_lblPos_1
        '
        Me._lblPos_1.AutoSize = True
        Me._lblPos_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblPos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPos_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPos_1.Location = New System.Drawing.Point(112, 50)
        Me._lblPos_1.Name = "_lblPos_1"
        Me._lblPos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPos_1.Size = New System.Drawing.Size(15, 13)
        Me._lblPos_1.TabIndex = 8
        Me._lblPos_1.Text = "Y"
        '
        '_lblPos_0
        '
        Me._lblPos_0.AutoSize = True
        Me._lblPos_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblPos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPos_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPos_0.Location = New System.Drawing.Point(8, 50)
        Me._lblPos_0.Name = "_lblPos_0"
        Me._lblPos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPos_0.Size = New System.Drawing.Size(15, 13)
        Me._lblPos_0.TabIndex = 7
        Me._lblPos_0.Text = "X"
        '
        'frmMarkPos
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(328, 148)
        Me.Controls.Add(Me.chkPos)
        Me.Controls.Add(Me._optPos_1)
        Me.Controls.Add(Me._optPos_0)
        Me.Controls.Add(Me._txtPos_2)
        Me.Controls.Add(Me._txtPos_1)
        Me.Controls.Add(Me._txtPos_0)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me._lblPos_2)
        Me.Controls.Add(Me._lblPos_1)
        Me.Controls.Add(Me._lblPos_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMarkPos"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ﾀﾞｲｱﾛｸﾞ ｷｬﾌﾟｼｮﾝ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
