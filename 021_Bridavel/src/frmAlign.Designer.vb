<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlign
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me._fraAlign_0 = New System.Windows.Forms.GroupBox()
        Me._txtTrans_0 = New System.Windows.Forms.TextBox()
        Me._txtTrans_1 = New System.Windows.Forms.TextBox()
        Me._txtTrans_2 = New System.Windows.Forms.TextBox()
        Me._lblTrans_0 = New System.Windows.Forms.Label()
        Me._lblTrans_1 = New System.Windows.Forms.Label()
        Me._lblTrans_2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me._fraAlign_1 = New System.Windows.Forms.GroupBox()
        Me.RotCenterCheck = New System.Windows.Forms.CheckBox()
        Me._cmdMrk_0 = New System.Windows.Forms.Button()
        Me._txtRot_5 = New System.Windows.Forms.TextBox()
        Me._txtRot_4 = New System.Windows.Forms.TextBox()
        Me._txtRot_3 = New System.Windows.Forms.TextBox()
        Me._txtRot_0 = New System.Windows.Forms.TextBox()
        Me._txtRot_1 = New System.Windows.Forms.TextBox()
        Me._txtRot_2 = New System.Windows.Forms.TextBox()
        Me._lblRot_7 = New System.Windows.Forms.Label()
        Me._lblRot_6 = New System.Windows.Forms.Label()
        Me._lblRot_5 = New System.Windows.Forms.Label()
        Me._lblRot_1 = New System.Windows.Forms.Label()
        Me._lblRot_2 = New System.Windows.Forms.Label()
        Me._lblRot_3 = New System.Windows.Forms.Label()
        Me._lblRot_0 = New System.Windows.Forms.Label()
        Me._lblRot_4 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me._fraAlign_0.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me._fraAlign_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(396, 197)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me._fraAlign_0)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(388, 171)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "移動"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        '_fraAlign_0
        '
        Me._fraAlign_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraAlign_0.Controls.Add(Me._txtTrans_0)
        Me._fraAlign_0.Controls.Add(Me._txtTrans_1)
        Me._fraAlign_0.Controls.Add(Me._txtTrans_2)
        Me._fraAlign_0.Controls.Add(Me._lblTrans_0)
        Me._fraAlign_0.Controls.Add(Me._lblTrans_1)
        Me._fraAlign_0.Controls.Add(Me._lblTrans_2)
        Me._fraAlign_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAlign_0.Location = New System.Drawing.Point(6, 6)
        Me._fraAlign_0.Name = "_fraAlign_0"
        Me._fraAlign_0.Padding = New System.Windows.Forms.Padding(0)
        Me._fraAlign_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAlign_0.Size = New System.Drawing.Size(377, 65)
        Me._fraAlign_0.TabIndex = 13
        Me._fraAlign_0.TabStop = False
        Me._fraAlign_0.Text = "移動"
        '
        '_txtTrans_0
        '
        Me._txtTrans_0.AcceptsReturn = True
        Me._txtTrans_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtTrans_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtTrans_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtTrans_0.Location = New System.Drawing.Point(24, 32)
        Me._txtTrans_0.MaxLength = 0
        Me._txtTrans_0.Name = "_txtTrans_0"
        Me._txtTrans_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTrans_0.Size = New System.Drawing.Size(81, 19)
        Me._txtTrans_0.TabIndex = 0
        Me._txtTrans_0.Text = "0"
        Me._txtTrans_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtTrans_1
        '
        Me._txtTrans_1.AcceptsReturn = True
        Me._txtTrans_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtTrans_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtTrans_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtTrans_1.Location = New System.Drawing.Point(128, 32)
        Me._txtTrans_1.MaxLength = 0
        Me._txtTrans_1.Name = "_txtTrans_1"
        Me._txtTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTrans_1.Size = New System.Drawing.Size(81, 19)
        Me._txtTrans_1.TabIndex = 1
        Me._txtTrans_1.Text = "0"
        Me._txtTrans_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtTrans_2
        '
        Me._txtTrans_2.AcceptsReturn = True
        Me._txtTrans_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtTrans_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtTrans_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtTrans_2.Location = New System.Drawing.Point(232, 32)
        Me._txtTrans_2.MaxLength = 0
        Me._txtTrans_2.Name = "_txtTrans_2"
        Me._txtTrans_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTrans_2.Size = New System.Drawing.Size(81, 19)
        Me._txtTrans_2.TabIndex = 2
        Me._txtTrans_2.Text = "0"
        Me._txtTrans_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblTrans_0
        '
        Me._lblTrans_0.AutoSize = True
        Me._lblTrans_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_0.Location = New System.Drawing.Point(8, 34)
        Me._lblTrans_0.Name = "_lblTrans_0"
        Me._lblTrans_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_0.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_0.TabIndex = 18
        Me._lblTrans_0.Text = "X"
        '
        '_lblTrans_1
        '
        Me._lblTrans_1.AutoSize = True
        Me._lblTrans_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_1.Location = New System.Drawing.Point(112, 34)
        Me._lblTrans_1.Name = "_lblTrans_1"
        Me._lblTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_1.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_1.TabIndex = 17
        Me._lblTrans_1.Text = "Y"
        '
        '_lblTrans_2
        '
        Me._lblTrans_2.AutoSize = True
        Me._lblTrans_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_2.Location = New System.Drawing.Point(216, 34)
        Me._lblTrans_2.Name = "_lblTrans_2"
        Me._lblTrans_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_2.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_2.TabIndex = 16
        Me._lblTrans_2.Text = "Z"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(314, 149)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "更新"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me._fraAlign_1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(388, 171)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "回転"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(314, 149)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 43
        Me.Button2.Text = "更新"
        Me.Button2.UseVisualStyleBackColor = True
        '
        '_fraAlign_1
        '
        Me._fraAlign_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraAlign_1.Controls.Add(Me.RotCenterCheck)
        Me._fraAlign_1.Controls.Add(Me._cmdMrk_0)
        Me._fraAlign_1.Controls.Add(Me._txtRot_5)
        Me._fraAlign_1.Controls.Add(Me._txtRot_4)
        Me._fraAlign_1.Controls.Add(Me._txtRot_3)
        Me._fraAlign_1.Controls.Add(Me._txtRot_0)
        Me._fraAlign_1.Controls.Add(Me._txtRot_1)
        Me._fraAlign_1.Controls.Add(Me._txtRot_2)
        Me._fraAlign_1.Controls.Add(Me._lblRot_7)
        Me._fraAlign_1.Controls.Add(Me._lblRot_6)
        Me._fraAlign_1.Controls.Add(Me._lblRot_5)
        Me._fraAlign_1.Controls.Add(Me._lblRot_1)
        Me._fraAlign_1.Controls.Add(Me._lblRot_2)
        Me._fraAlign_1.Controls.Add(Me._lblRot_3)
        Me._fraAlign_1.Controls.Add(Me._lblRot_0)
        Me._fraAlign_1.Controls.Add(Me._lblRot_4)
        Me._fraAlign_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAlign_1.Location = New System.Drawing.Point(11, 8)
        Me._fraAlign_1.Name = "_fraAlign_1"
        Me._fraAlign_1.Padding = New System.Windows.Forms.Padding(0)
        Me._fraAlign_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAlign_1.Size = New System.Drawing.Size(377, 145)
        Me._fraAlign_1.TabIndex = 19
        Me._fraAlign_1.TabStop = False
        Me._fraAlign_1.Text = "回転"
        '
        'RotCenterCheck
        '
        Me.RotCenterCheck.AutoSize = True
        Me.RotCenterCheck.Checked = True
        Me.RotCenterCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RotCenterCheck.Location = New System.Drawing.Point(67, 87)
        Me.RotCenterCheck.Name = "RotCenterCheck"
        Me.RotCenterCheck.Size = New System.Drawing.Size(77, 16)
        Me.RotCenterCheck.TabIndex = 43
        Me.RotCenterCheck.Text = "モデル中心"
        Me.RotCenterCheck.UseVisualStyleBackColor = True
        '
        '_cmdMrk_0
        '
        Me._cmdMrk_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._cmdMrk_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdMrk_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdMrk_0.Location = New System.Drawing.Point(319, 91)
        Me._cmdMrk_0.Name = "_cmdMrk_0"
        Me._cmdMrk_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdMrk_0.Size = New System.Drawing.Size(49, 44)
        Me._cmdMrk_0.TabIndex = 42
        Me._cmdMrk_0.Text = "マウス" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "指定"
        Me._cmdMrk_0.UseVisualStyleBackColor = False
        Me._cmdMrk_0.Visible = False
        '
        '_txtRot_5
        '
        Me._txtRot_5.AcceptsReturn = True
        Me._txtRot_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_5.Enabled = False
        Me._txtRot_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_5.Location = New System.Drawing.Point(232, 112)
        Me._txtRot_5.MaxLength = 0
        Me._txtRot_5.Name = "_txtRot_5"
        Me._txtRot_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_5.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_5.TabIndex = 40
        Me._txtRot_5.Text = "0"
        Me._txtRot_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtRot_4
        '
        Me._txtRot_4.AcceptsReturn = True
        Me._txtRot_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_4.Enabled = False
        Me._txtRot_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_4.Location = New System.Drawing.Point(128, 112)
        Me._txtRot_4.MaxLength = 0
        Me._txtRot_4.Name = "_txtRot_4"
        Me._txtRot_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_4.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_4.TabIndex = 39
        Me._txtRot_4.Text = "0"
        Me._txtRot_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtRot_3
        '
        Me._txtRot_3.AcceptsReturn = True
        Me._txtRot_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_3.Enabled = False
        Me._txtRot_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtRot_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_3.Location = New System.Drawing.Point(24, 112)
        Me._txtRot_3.MaxLength = 0
        Me._txtRot_3.Name = "_txtRot_3"
        Me._txtRot_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_3.Size = New System.Drawing.Size(81, 20)
        Me._txtRot_3.TabIndex = 38
        Me._txtRot_3.Text = "0"
        Me._txtRot_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtRot_0
        '
        Me._txtRot_0.AcceptsReturn = True
        Me._txtRot_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_0.Location = New System.Drawing.Point(24, 48)
        Me._txtRot_0.MaxLength = 0
        Me._txtRot_0.Name = "_txtRot_0"
        Me._txtRot_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_0.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_0.TabIndex = 3
        Me._txtRot_0.Text = "0"
        Me._txtRot_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtRot_1
        '
        Me._txtRot_1.AcceptsReturn = True
        Me._txtRot_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_1.Location = New System.Drawing.Point(128, 48)
        Me._txtRot_1.MaxLength = 0
        Me._txtRot_1.Name = "_txtRot_1"
        Me._txtRot_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_1.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_1.TabIndex = 4
        Me._txtRot_1.Text = "0"
        Me._txtRot_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtRot_2
        '
        Me._txtRot_2.AcceptsReturn = True
        Me._txtRot_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_2.Location = New System.Drawing.Point(232, 48)
        Me._txtRot_2.MaxLength = 0
        Me._txtRot_2.Name = "_txtRot_2"
        Me._txtRot_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_2.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_2.TabIndex = 5
        Me._txtRot_2.Text = "0"
        Me._txtRot_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblRot_7
        '
        Me._lblRot_7.AutoSize = True
        Me._lblRot_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_7.Location = New System.Drawing.Point(216, 115)
        Me._lblRot_7.Name = "_lblRot_7"
        Me._lblRot_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_7.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_7.TabIndex = 13
        Me._lblRot_7.Text = "Z"
        '
        '_lblRot_6
        '
        Me._lblRot_6.AutoSize = True
        Me._lblRot_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_6.Location = New System.Drawing.Point(112, 115)
        Me._lblRot_6.Name = "_lblRot_6"
        Me._lblRot_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_6.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_6.TabIndex = 14
        Me._lblRot_6.Text = "Y"
        '
        '_lblRot_5
        '
        Me._lblRot_5.AutoSize = True
        Me._lblRot_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_5.Location = New System.Drawing.Point(8, 115)
        Me._lblRot_5.Name = "_lblRot_5"
        Me._lblRot_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_5.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_5.TabIndex = 15
        Me._lblRot_5.Text = "X"
        '
        '_lblRot_1
        '
        Me._lblRot_1.AutoSize = True
        Me._lblRot_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_1.Location = New System.Drawing.Point(8, 51)
        Me._lblRot_1.Name = "_lblRot_1"
        Me._lblRot_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_1.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_1.TabIndex = 24
        Me._lblRot_1.Text = "X"
        '
        '_lblRot_2
        '
        Me._lblRot_2.AutoSize = True
        Me._lblRot_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_2.Location = New System.Drawing.Point(112, 51)
        Me._lblRot_2.Name = "_lblRot_2"
        Me._lblRot_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_2.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_2.TabIndex = 23
        Me._lblRot_2.Text = "Y"
        '
        '_lblRot_3
        '
        Me._lblRot_3.AutoSize = True
        Me._lblRot_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_3.Location = New System.Drawing.Point(216, 51)
        Me._lblRot_3.Name = "_lblRot_3"
        Me._lblRot_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_3.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_3.TabIndex = 22
        Me._lblRot_3.Text = "Z"
        '
        '_lblRot_0
        '
        Me._lblRot_0.AutoSize = True
        Me._lblRot_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_0.Location = New System.Drawing.Point(8, 24)
        Me._lblRot_0.Name = "_lblRot_0"
        Me._lblRot_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_0.Size = New System.Drawing.Size(53, 12)
        Me._lblRot_0.TabIndex = 21
        Me._lblRot_0.Text = "回転角度"
        '
        '_lblRot_4
        '
        Me._lblRot_4.AutoSize = True
        Me._lblRot_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_4.Location = New System.Drawing.Point(8, 88)
        Me._lblRot_4.Name = "_lblRot_4"
        Me._lblRot_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_4.Size = New System.Drawing.Size(53, 12)
        Me._lblRot_4.TabIndex = 20
        Me._lblRot_4.Text = "回転中心"
        '
        'frmAlign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 240)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmAlign"
        Me.Text = "Layout"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me._fraAlign_0.ResumeLayout(False)
        Me._fraAlign_0.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me._fraAlign_1.ResumeLayout(False)
        Me._fraAlign_1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents _fraAlign_0 As System.Windows.Forms.GroupBox
    Public WithEvents _txtTrans_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtTrans_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtTrans_2 As System.Windows.Forms.TextBox
    Public WithEvents _lblTrans_0 As System.Windows.Forms.Label
    Public WithEvents _lblTrans_1 As System.Windows.Forms.Label
    Public WithEvents _lblTrans_2 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents _fraAlign_1 As System.Windows.Forms.GroupBox
    Public WithEvents _cmdMrk_0 As System.Windows.Forms.Button
    Public WithEvents _txtRot_5 As System.Windows.Forms.TextBox
    Public WithEvents _txtRot_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtRot_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtRot_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtRot_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtRot_2 As System.Windows.Forms.TextBox
    Public WithEvents _lblRot_7 As System.Windows.Forms.Label
    Public WithEvents _lblRot_6 As System.Windows.Forms.Label
    Public WithEvents _lblRot_5 As System.Windows.Forms.Label
    Public WithEvents _lblRot_1 As System.Windows.Forms.Label
    Public WithEvents _lblRot_2 As System.Windows.Forms.Label
    Public WithEvents _lblRot_3 As System.Windows.Forms.Label
    Public WithEvents _lblRot_0 As System.Windows.Forms.Label
    Public WithEvents _lblRot_4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RotCenterCheck As System.Windows.Forms.CheckBox
End Class
