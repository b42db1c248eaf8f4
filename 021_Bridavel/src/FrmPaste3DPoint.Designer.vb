<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPaste3DPoint
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaste3DPoint))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me._page6_enchushin = New System.Windows.Forms.TabPage()
        Me._page3_X5 = New System.Windows.Forms.TextBox()
        Me._page3_Z5 = New System.Windows.Forms.TextBox()
        Me._page3_Y5 = New System.Windows.Forms.TextBox()
        Me._page3_Mark3 = New System.Windows.Forms.Button()
        Me._page3_Z4 = New System.Windows.Forms.TextBox()
        Me._page3_Z3 = New System.Windows.Forms.TextBox()
        Me._page3_Y4 = New System.Windows.Forms.TextBox()
        Me._page3_Y3 = New System.Windows.Forms.TextBox()
        Me._page3_X4 = New System.Windows.Forms.TextBox()
        Me._page3_X3 = New System.Windows.Forms.TextBox()
        Me._page3_Z2 = New System.Windows.Forms.TextBox()
        Me._page3_Y2 = New System.Windows.Forms.TextBox()
        Me._page3_X2 = New System.Windows.Forms.TextBox()
        Me._page3_Z1 = New System.Windows.Forms.TextBox()
        Me._page3_Y1 = New System.Windows.Forms.TextBox()
        Me._page3_X1 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me._page3_btnOK = New System.Windows.Forms.Button()
        Me._page3_Mark2 = New System.Windows.Forms.Button()
        Me._page3_Mark1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me._page7_chuten = New System.Windows.Forms.TabPage()
        Me._page2_Z3 = New System.Windows.Forms.TextBox()
        Me._page2_Y3 = New System.Windows.Forms.TextBox()
        Me._page2_X3 = New System.Windows.Forms.TextBox()
        Me._page2_Z2 = New System.Windows.Forms.TextBox()
        Me._page2_Y2 = New System.Windows.Forms.TextBox()
        Me._page2_X2 = New System.Windows.Forms.TextBox()
        Me._page2_Z1 = New System.Windows.Forms.TextBox()
        Me._page2_Y1 = New System.Windows.Forms.TextBox()
        Me._page2_X1 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me._page2_btnOK = New System.Windows.Forms.Button()
        Me._page2_Mark2 = New System.Windows.Forms.Button()
        Me._page2_Mark1 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me._page1_kuchu = New System.Windows.Forms.TabPage()
        Me._page1_Mark = New System.Windows.Forms.Button()
        Me._page1_T = New System.Windows.Forms.TextBox()
        Me._page1_S = New System.Windows.Forms.TextBox()
        Me._page1_Z = New System.Windows.Forms.TextBox()
        Me._page1_R = New System.Windows.Forms.TextBox()
        Me._page1_Y = New System.Windows.Forms.TextBox()
        Me._page1_X = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._page1_btnOK = New System.Windows.Forms.Button()
        Me._Tab = New System.Windows.Forms.TabControl()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me._page2_X4 = New System.Windows.Forms.TextBox()
        Me._page2_Y4 = New System.Windows.Forms.TextBox()
        Me._page2_Z4 = New System.Windows.Forms.TextBox()
        Me._page6_enchushin.SuspendLayout()
        Me._page7_chuten.SuspendLayout()
        Me._page1_kuchu.SuspendLayout()
        Me._Tab.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10
        '
        '_page6_enchushin
        '
        Me._page6_enchushin.Controls.Add(Me._page3_X5)
        Me._page6_enchushin.Controls.Add(Me._page3_Z5)
        Me._page6_enchushin.Controls.Add(Me._page3_Y5)
        Me._page6_enchushin.Controls.Add(Me._page3_Mark3)
        Me._page6_enchushin.Controls.Add(Me._page3_Z4)
        Me._page6_enchushin.Controls.Add(Me._page3_Z3)
        Me._page6_enchushin.Controls.Add(Me._page3_Y4)
        Me._page6_enchushin.Controls.Add(Me._page3_Y3)
        Me._page6_enchushin.Controls.Add(Me._page3_X4)
        Me._page6_enchushin.Controls.Add(Me._page3_X3)
        Me._page6_enchushin.Controls.Add(Me._page3_Z2)
        Me._page6_enchushin.Controls.Add(Me._page3_Y2)
        Me._page6_enchushin.Controls.Add(Me._page3_X2)
        Me._page6_enchushin.Controls.Add(Me._page3_Z1)
        Me._page6_enchushin.Controls.Add(Me._page3_Y1)
        Me._page6_enchushin.Controls.Add(Me._page3_X1)
        Me._page6_enchushin.Controls.Add(Me.Label9)
        Me._page6_enchushin.Controls.Add(Me.Label8)
        Me._page6_enchushin.Controls.Add(Me.Label56)
        Me._page6_enchushin.Controls.Add(Me.Label55)
        Me._page6_enchushin.Controls.Add(Me.Label7)
        Me._page6_enchushin.Controls.Add(Me.Label42)
        Me._page6_enchushin.Controls.Add(Me.Label54)
        Me._page6_enchushin.Controls.Add(Me.Label43)
        Me._page6_enchushin.Controls.Add(Me.Label44)
        Me._page6_enchushin.Controls.Add(Me.Label45)
        Me._page6_enchushin.Controls.Add(Me.Label18)
        Me._page6_enchushin.Controls.Add(Me.Label34)
        Me._page6_enchushin.Controls.Add(Me._page3_btnOK)
        Me._page6_enchushin.Controls.Add(Me._page3_Mark2)
        Me._page6_enchushin.Controls.Add(Me._page3_Mark1)
        Me._page6_enchushin.Controls.Add(Me.Label24)
        Me._page6_enchushin.Controls.Add(Me.Label25)
        Me._page6_enchushin.Controls.Add(Me.Label26)
        Me._page6_enchushin.Controls.Add(Me.Label27)
        Me._page6_enchushin.Controls.Add(Me.Label28)
        Me._page6_enchushin.Controls.Add(Me.Label29)
        Me._page6_enchushin.Controls.Add(Me.Label30)
        Me._page6_enchushin.Controls.Add(Me.Label31)
        Me._page6_enchushin.Location = New System.Drawing.Point(4, 22)
        Me._page6_enchushin.Name = "_page6_enchushin"
        Me._page6_enchushin.Size = New System.Drawing.Size(437, 171)
        Me._page6_enchushin.TabIndex = 2
        Me._page6_enchushin.Text = "円中心"
        Me._page6_enchushin.UseVisualStyleBackColor = True
        '
        '_page3_X5
        '
        Me._page3_X5.Location = New System.Drawing.Point(132, 146)
        Me._page3_X5.Name = "_page3_X5"
        Me._page3_X5.Size = New System.Drawing.Size(81, 19)
        Me._page3_X5.TabIndex = 110
        Me._page3_X5.Text = "0.00"
        Me._page3_X5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Z5
        '
        Me._page3_Z5.Location = New System.Drawing.Point(340, 146)
        Me._page3_Z5.Name = "_page3_Z5"
        Me._page3_Z5.Size = New System.Drawing.Size(81, 19)
        Me._page3_Z5.TabIndex = 110
        Me._page3_Z5.Text = "0.00"
        Me._page3_Z5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Y5
        '
        Me._page3_Y5.Location = New System.Drawing.Point(237, 146)
        Me._page3_Y5.Name = "_page3_Y5"
        Me._page3_Y5.Size = New System.Drawing.Size(81, 19)
        Me._page3_Y5.TabIndex = 110
        Me._page3_Y5.Text = "0.00"
        Me._page3_Y5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Mark3
        '
        Me._page3_Mark3.Location = New System.Drawing.Point(346, 69)
        Me._page3_Mark3.Name = "_page3_Mark3"
        Me._page3_Mark3.Size = New System.Drawing.Size(75, 23)
        Me._page3_Mark3.TabIndex = 109
        Me._page3_Mark3.Text = "*"
        Me._page3_Mark3.UseVisualStyleBackColor = True
        '
        '_page3_Z4
        '
        Me._page3_Z4.AcceptsReturn = True
        Me._page3_Z4.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Z4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Z4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Z4.Location = New System.Drawing.Point(340, 124)
        Me._page3_Z4.MaxLength = 0
        Me._page3_Z4.Name = "_page3_Z4"
        Me._page3_Z4.ReadOnly = True
        Me._page3_Z4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Z4.Size = New System.Drawing.Size(81, 19)
        Me._page3_Z4.TabIndex = 108
        Me._page3_Z4.Text = "0.00"
        Me._page3_Z4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Z3
        '
        Me._page3_Z3.AcceptsReturn = True
        Me._page3_Z3.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Z3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Z3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Z3.Location = New System.Drawing.Point(259, 71)
        Me._page3_Z3.MaxLength = 0
        Me._page3_Z3.Name = "_page3_Z3"
        Me._page3_Z3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Z3.Size = New System.Drawing.Size(81, 19)
        Me._page3_Z3.TabIndex = 108
        Me._page3_Z3.Text = "0.00"
        Me._page3_Z3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Y4
        '
        Me._page3_Y4.AcceptsReturn = True
        Me._page3_Y4.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Y4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Y4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Y4.Location = New System.Drawing.Point(237, 124)
        Me._page3_Y4.MaxLength = 0
        Me._page3_Y4.Name = "_page3_Y4"
        Me._page3_Y4.ReadOnly = True
        Me._page3_Y4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Y4.Size = New System.Drawing.Size(81, 19)
        Me._page3_Y4.TabIndex = 107
        Me._page3_Y4.Text = "0.00"
        Me._page3_Y4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Y3
        '
        Me._page3_Y3.AcceptsReturn = True
        Me._page3_Y3.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Y3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Y3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Y3.Location = New System.Drawing.Point(155, 71)
        Me._page3_Y3.MaxLength = 0
        Me._page3_Y3.Name = "_page3_Y3"
        Me._page3_Y3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Y3.Size = New System.Drawing.Size(81, 19)
        Me._page3_Y3.TabIndex = 107
        Me._page3_Y3.Text = "0.00"
        Me._page3_Y3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_X4
        '
        Me._page3_X4.AcceptsReturn = True
        Me._page3_X4.BackColor = System.Drawing.SystemColors.Window
        Me._page3_X4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_X4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page3_X4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_X4.Location = New System.Drawing.Point(132, 124)
        Me._page3_X4.MaxLength = 0
        Me._page3_X4.Name = "_page3_X4"
        Me._page3_X4.ReadOnly = True
        Me._page3_X4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_X4.Size = New System.Drawing.Size(81, 19)
        Me._page3_X4.TabIndex = 106
        Me._page3_X4.Text = "0.00"
        Me._page3_X4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_X3
        '
        Me._page3_X3.AcceptsReturn = True
        Me._page3_X3.BackColor = System.Drawing.SystemColors.Window
        Me._page3_X3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_X3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page3_X3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_X3.Location = New System.Drawing.Point(51, 71)
        Me._page3_X3.MaxLength = 0
        Me._page3_X3.Name = "_page3_X3"
        Me._page3_X3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_X3.Size = New System.Drawing.Size(81, 19)
        Me._page3_X3.TabIndex = 106
        Me._page3_X3.Text = "0.00"
        Me._page3_X3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Z2
        '
        Me._page3_Z2.AcceptsReturn = True
        Me._page3_Z2.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Z2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Z2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Z2.Location = New System.Drawing.Point(259, 44)
        Me._page3_Z2.MaxLength = 0
        Me._page3_Z2.Name = "_page3_Z2"
        Me._page3_Z2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Z2.Size = New System.Drawing.Size(81, 19)
        Me._page3_Z2.TabIndex = 97
        Me._page3_Z2.Text = "0.00"
        Me._page3_Z2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Y2
        '
        Me._page3_Y2.AcceptsReturn = True
        Me._page3_Y2.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Y2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Y2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Y2.Location = New System.Drawing.Point(155, 44)
        Me._page3_Y2.MaxLength = 0
        Me._page3_Y2.Name = "_page3_Y2"
        Me._page3_Y2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Y2.Size = New System.Drawing.Size(81, 19)
        Me._page3_Y2.TabIndex = 96
        Me._page3_Y2.Text = "0.00"
        Me._page3_Y2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_X2
        '
        Me._page3_X2.AcceptsReturn = True
        Me._page3_X2.BackColor = System.Drawing.SystemColors.Window
        Me._page3_X2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_X2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page3_X2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_X2.Location = New System.Drawing.Point(51, 44)
        Me._page3_X2.MaxLength = 0
        Me._page3_X2.Name = "_page3_X2"
        Me._page3_X2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_X2.Size = New System.Drawing.Size(81, 19)
        Me._page3_X2.TabIndex = 95
        Me._page3_X2.Text = "0.00"
        Me._page3_X2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Z1
        '
        Me._page3_Z1.AcceptsReturn = True
        Me._page3_Z1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Z1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Z1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Z1.Location = New System.Drawing.Point(259, 16)
        Me._page3_Z1.MaxLength = 0
        Me._page3_Z1.Name = "_page3_Z1"
        Me._page3_Z1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Z1.Size = New System.Drawing.Size(81, 19)
        Me._page3_Z1.TabIndex = 89
        Me._page3_Z1.Text = "0.00"
        Me._page3_Z1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_Y1
        '
        Me._page3_Y1.AcceptsReturn = True
        Me._page3_Y1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_Y1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_Y1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_Y1.Location = New System.Drawing.Point(155, 16)
        Me._page3_Y1.MaxLength = 0
        Me._page3_Y1.Name = "_page3_Y1"
        Me._page3_Y1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_Y1.Size = New System.Drawing.Size(81, 19)
        Me._page3_Y1.TabIndex = 88
        Me._page3_Y1.Text = "0.00"
        Me._page3_Y1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_X1
        '
        Me._page3_X1.AcceptsReturn = True
        Me._page3_X1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_X1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_X1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page3_X1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_X1.Location = New System.Drawing.Point(51, 16)
        Me._page3_X1.MaxLength = 0
        Me._page3_X1.Name = "_page3_X1"
        Me._page3_X1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_X1.Size = New System.Drawing.Size(81, 19)
        Me._page3_X1.TabIndex = 87
        Me._page3_X1.Text = "0.00"
        Me._page3_X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(324, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(12, 12)
        Me.Label9.TabIndex = 103
        Me.Label9.Text = "Z"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(220, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(12, 12)
        Me.Label8.TabIndex = 104
        Me.Label8.Text = "Y"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.SystemColors.Control
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(324, 127)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(12, 12)
        Me.Label56.TabIndex = 103
        Me.Label56.Text = "Z"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.SystemColors.Control
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(220, 127)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(12, 12)
        Me.Label55.TabIndex = 104
        Me.Label55.Text = "Y"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(114, 149)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(12, 12)
        Me.Label7.TabIndex = 105
        Me.Label7.Text = "X"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.SystemColors.Control
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(243, 74)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(12, 12)
        Me.Label42.TabIndex = 103
        Me.Label42.Text = "Z"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.SystemColors.Control
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(114, 127)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(12, 12)
        Me.Label54.TabIndex = 105
        Me.Label54.Text = "X"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.SystemColors.Control
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(139, 74)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(12, 12)
        Me.Label43.TabIndex = 104
        Me.Label43.Text = "Y"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(35, 74)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(12, 12)
        Me.Label44.TabIndex = 105
        Me.Label44.Text = "X"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.SystemColors.Control
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(12, 74)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(18, 12)
        Me.Label45.TabIndex = 102
        Me.Label45.Text = "P3"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 149)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 12)
        Me.Label18.TabIndex = 101
        Me.Label18.Text = "円法線ベクトル"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(8, 127)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(41, 12)
        Me.Label34.TabIndex = 101
        Me.Label34.Text = "円中心"
        '
        '_page3_btnOK
        '
        Me._page3_btnOK.Location = New System.Drawing.Point(304, 96)
        Me._page3_btnOK.Name = "_page3_btnOK"
        Me._page3_btnOK.Size = New System.Drawing.Size(117, 23)
        Me._page3_btnOK.TabIndex = 100
        Me._page3_btnOK.Text = "マーク作成"
        Me._page3_btnOK.UseVisualStyleBackColor = True
        '
        '_page3_Mark2
        '
        Me._page3_Mark2.Location = New System.Drawing.Point(346, 42)
        Me._page3_Mark2.Name = "_page3_Mark2"
        Me._page3_Mark2.Size = New System.Drawing.Size(75, 23)
        Me._page3_Mark2.TabIndex = 99
        Me._page3_Mark2.Text = "*"
        Me._page3_Mark2.UseVisualStyleBackColor = True
        '
        '_page3_Mark1
        '
        Me._page3_Mark1.Location = New System.Drawing.Point(346, 14)
        Me._page3_Mark1.Name = "_page3_Mark1"
        Me._page3_Mark1.Size = New System.Drawing.Size(75, 23)
        Me._page3_Mark1.TabIndex = 98
        Me._page3_Mark1.Text = "*"
        Me._page3_Mark1.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(243, 47)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(12, 12)
        Me.Label24.TabIndex = 92
        Me.Label24.Text = "Z"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(139, 47)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(12, 12)
        Me.Label25.TabIndex = 93
        Me.Label25.Text = "Y"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(35, 47)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(12, 12)
        Me.Label26.TabIndex = 94
        Me.Label26.Text = "X"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(12, 47)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(18, 12)
        Me.Label27.TabIndex = 91
        Me.Label27.Text = "P2"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(12, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(18, 12)
        Me.Label28.TabIndex = 90
        Me.Label28.Text = "P1"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(243, 19)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(12, 12)
        Me.Label29.TabIndex = 84
        Me.Label29.Text = "Z"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(139, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(12, 12)
        Me.Label30.TabIndex = 85
        Me.Label30.Text = "Y"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(35, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(12, 12)
        Me.Label31.TabIndex = 86
        Me.Label31.Text = "X"
        '
        '_page7_chuten
        '
        Me._page7_chuten.Controls.Add(Me._page2_Z4)
        Me._page7_chuten.Controls.Add(Me._page2_Y4)
        Me._page7_chuten.Controls.Add(Me._page2_Z3)
        Me._page7_chuten.Controls.Add(Me._page2_X4)
        Me._page7_chuten.Controls.Add(Me._page2_Y3)
        Me._page7_chuten.Controls.Add(Me._page2_X3)
        Me._page7_chuten.Controls.Add(Me._page2_Z2)
        Me._page7_chuten.Controls.Add(Me._page2_Y2)
        Me._page7_chuten.Controls.Add(Me._page2_X2)
        Me._page7_chuten.Controls.Add(Me._page2_Z1)
        Me._page7_chuten.Controls.Add(Me._page2_Y1)
        Me._page7_chuten.Controls.Add(Me.Label23)
        Me._page7_chuten.Controls.Add(Me._page2_X1)
        Me._page7_chuten.Controls.Add(Me.Label21)
        Me._page7_chuten.Controls.Add(Me.Label38)
        Me._page7_chuten.Controls.Add(Me.Label20)
        Me._page7_chuten.Controls.Add(Me.Label39)
        Me._page7_chuten.Controls.Add(Me.Label19)
        Me._page7_chuten.Controls.Add(Me.Label40)
        Me._page7_chuten.Controls.Add(Me.Label22)
        Me._page7_chuten.Controls.Add(Me._page2_btnOK)
        Me._page7_chuten.Controls.Add(Me._page2_Mark2)
        Me._page7_chuten.Controls.Add(Me._page2_Mark1)
        Me._page7_chuten.Controls.Add(Me.Label10)
        Me._page7_chuten.Controls.Add(Me.Label11)
        Me._page7_chuten.Controls.Add(Me.Label12)
        Me._page7_chuten.Controls.Add(Me.Label13)
        Me._page7_chuten.Controls.Add(Me.Label14)
        Me._page7_chuten.Controls.Add(Me.Label15)
        Me._page7_chuten.Controls.Add(Me.Label16)
        Me._page7_chuten.Controls.Add(Me.Label17)
        Me._page7_chuten.Location = New System.Drawing.Point(4, 22)
        Me._page7_chuten.Name = "_page7_chuten"
        Me._page7_chuten.Padding = New System.Windows.Forms.Padding(3)
        Me._page7_chuten.Size = New System.Drawing.Size(437, 171)
        Me._page7_chuten.TabIndex = 1
        Me._page7_chuten.Text = "中点"
        Me._page7_chuten.UseVisualStyleBackColor = True
        '
        '_page2_Z3
        '
        Me._page2_Z3.AcceptsReturn = True
        Me._page2_Z3.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Z3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Z3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Z3.Location = New System.Drawing.Point(341, 124)
        Me._page2_Z3.MaxLength = 0
        Me._page2_Z3.Name = "_page2_Z3"
        Me._page2_Z3.ReadOnly = True
        Me._page2_Z3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Z3.Size = New System.Drawing.Size(81, 19)
        Me._page2_Z3.TabIndex = 97
        Me._page2_Z3.Text = "0.00"
        Me._page2_Z3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Y3
        '
        Me._page2_Y3.AcceptsReturn = True
        Me._page2_Y3.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Y3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Y3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Y3.Location = New System.Drawing.Point(237, 124)
        Me._page2_Y3.MaxLength = 0
        Me._page2_Y3.Name = "_page2_Y3"
        Me._page2_Y3.ReadOnly = True
        Me._page2_Y3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Y3.Size = New System.Drawing.Size(81, 19)
        Me._page2_Y3.TabIndex = 96
        Me._page2_Y3.Text = "0.00"
        Me._page2_Y3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_X3
        '
        Me._page2_X3.AcceptsReturn = True
        Me._page2_X3.BackColor = System.Drawing.SystemColors.Window
        Me._page2_X3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_X3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page2_X3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_X3.Location = New System.Drawing.Point(133, 124)
        Me._page2_X3.MaxLength = 0
        Me._page2_X3.Name = "_page2_X3"
        Me._page2_X3.ReadOnly = True
        Me._page2_X3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_X3.Size = New System.Drawing.Size(81, 19)
        Me._page2_X3.TabIndex = 95
        Me._page2_X3.Text = "0.00"
        Me._page2_X3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Z2
        '
        Me._page2_Z2.AcceptsReturn = True
        Me._page2_Z2.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Z2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Z2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Z2.Location = New System.Drawing.Point(259, 44)
        Me._page2_Z2.MaxLength = 0
        Me._page2_Z2.Name = "_page2_Z2"
        Me._page2_Z2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Z2.Size = New System.Drawing.Size(81, 19)
        Me._page2_Z2.TabIndex = 79
        Me._page2_Z2.Text = "0.00"
        Me._page2_Z2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Y2
        '
        Me._page2_Y2.AcceptsReturn = True
        Me._page2_Y2.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Y2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Y2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Y2.Location = New System.Drawing.Point(155, 44)
        Me._page2_Y2.MaxLength = 0
        Me._page2_Y2.Name = "_page2_Y2"
        Me._page2_Y2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Y2.Size = New System.Drawing.Size(81, 19)
        Me._page2_Y2.TabIndex = 78
        Me._page2_Y2.Text = "0.00"
        Me._page2_Y2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_X2
        '
        Me._page2_X2.AcceptsReturn = True
        Me._page2_X2.BackColor = System.Drawing.SystemColors.Window
        Me._page2_X2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_X2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page2_X2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_X2.Location = New System.Drawing.Point(51, 44)
        Me._page2_X2.MaxLength = 0
        Me._page2_X2.Name = "_page2_X2"
        Me._page2_X2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_X2.Size = New System.Drawing.Size(81, 19)
        Me._page2_X2.TabIndex = 77
        Me._page2_X2.Text = "0.00"
        Me._page2_X2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Z1
        '
        Me._page2_Z1.AcceptsReturn = True
        Me._page2_Z1.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Z1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Z1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Z1.Location = New System.Drawing.Point(259, 17)
        Me._page2_Z1.MaxLength = 0
        Me._page2_Z1.Name = "_page2_Z1"
        Me._page2_Z1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Z1.Size = New System.Drawing.Size(81, 19)
        Me._page2_Z1.TabIndex = 71
        Me._page2_Z1.Text = "0.00"
        Me._page2_Z1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Y1
        '
        Me._page2_Y1.AcceptsReturn = True
        Me._page2_Y1.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Y1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Y1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Y1.Location = New System.Drawing.Point(155, 17)
        Me._page2_Y1.MaxLength = 0
        Me._page2_Y1.Name = "_page2_Y1"
        Me._page2_Y1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Y1.Size = New System.Drawing.Size(81, 19)
        Me._page2_Y1.TabIndex = 70
        Me._page2_Y1.Text = "0.00"
        Me._page2_Y1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_X1
        '
        Me._page2_X1.AcceptsReturn = True
        Me._page2_X1.BackColor = System.Drawing.SystemColors.Window
        Me._page2_X1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_X1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page2_X1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_X1.Location = New System.Drawing.Point(51, 17)
        Me._page2_X1.MaxLength = 0
        Me._page2_X1.Name = "_page2_X1"
        Me._page2_X1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_X1.Size = New System.Drawing.Size(81, 19)
        Me._page2_X1.TabIndex = 69
        Me._page2_X1.Text = "0.00"
        Me._page2_X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.SystemColors.Control
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(325, 127)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(12, 12)
        Me.Label38.TabIndex = 92
        Me.Label38.Text = "Z"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.SystemColors.Control
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(221, 127)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(12, 12)
        Me.Label39.TabIndex = 93
        Me.Label39.Text = "Y"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(117, 127)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(12, 12)
        Me.Label40.TabIndex = 94
        Me.Label40.Text = "X"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 127)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(29, 12)
        Me.Label22.TabIndex = 83
        Me.Label22.Text = "中点"
        '
        '_page2_btnOK
        '
        Me._page2_btnOK.Location = New System.Drawing.Point(305, 72)
        Me._page2_btnOK.Name = "_page2_btnOK"
        Me._page2_btnOK.Size = New System.Drawing.Size(118, 23)
        Me._page2_btnOK.TabIndex = 82
        Me._page2_btnOK.Text = "マーク作成"
        Me._page2_btnOK.UseVisualStyleBackColor = True
        '
        '_page2_Mark2
        '
        Me._page2_Mark2.Location = New System.Drawing.Point(348, 42)
        Me._page2_Mark2.Name = "_page2_Mark2"
        Me._page2_Mark2.Size = New System.Drawing.Size(75, 23)
        Me._page2_Mark2.TabIndex = 81
        Me._page2_Mark2.Text = "*"
        Me._page2_Mark2.UseVisualStyleBackColor = True
        '
        '_page2_Mark1
        '
        Me._page2_Mark1.Location = New System.Drawing.Point(348, 15)
        Me._page2_Mark1.Name = "_page2_Mark1"
        Me._page2_Mark1.Size = New System.Drawing.Size(75, 23)
        Me._page2_Mark1.TabIndex = 80
        Me._page2_Mark1.Text = "*"
        Me._page2_Mark1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(243, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "Z"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(139, 47)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(12, 12)
        Me.Label11.TabIndex = 75
        Me.Label11.Text = "Y"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(35, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(12, 12)
        Me.Label12.TabIndex = 76
        Me.Label12.Text = "X"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(12, 47)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(18, 12)
        Me.Label13.TabIndex = 73
        Me.Label13.Text = "P2"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(12, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(18, 12)
        Me.Label14.TabIndex = 72
        Me.Label14.Text = "P1"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(243, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(12, 12)
        Me.Label15.TabIndex = 66
        Me.Label15.Text = "Z"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(139, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(12, 12)
        Me.Label16.TabIndex = 67
        Me.Label16.Text = "Y"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(35, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(12, 12)
        Me.Label17.TabIndex = 68
        Me.Label17.Text = "X"
        '
        '_page1_kuchu
        '
        Me._page1_kuchu.Controls.Add(Me._page1_Mark)
        Me._page1_kuchu.Controls.Add(Me._page1_T)
        Me._page1_kuchu.Controls.Add(Me._page1_S)
        Me._page1_kuchu.Controls.Add(Me._page1_Z)
        Me._page1_kuchu.Controls.Add(Me._page1_R)
        Me._page1_kuchu.Controls.Add(Me._page1_Y)
        Me._page1_kuchu.Controls.Add(Me._page1_X)
        Me._page1_kuchu.Controls.Add(Me.Label6)
        Me._page1_kuchu.Controls.Add(Me.Label5)
        Me._page1_kuchu.Controls.Add(Me.Label1)
        Me._page1_kuchu.Controls.Add(Me.Label4)
        Me._page1_kuchu.Controls.Add(Me.Label2)
        Me._page1_kuchu.Controls.Add(Me.Label3)
        Me._page1_kuchu.Controls.Add(Me._page1_btnOK)
        Me._page1_kuchu.Location = New System.Drawing.Point(4, 22)
        Me._page1_kuchu.Name = "_page1_kuchu"
        Me._page1_kuchu.Size = New System.Drawing.Size(437, 171)
        Me._page1_kuchu.TabIndex = 8
        Me._page1_kuchu.Text = "座標指定"
        Me._page1_kuchu.UseVisualStyleBackColor = True
        '
        '_page1_Mark
        '
        Me._page1_Mark.Location = New System.Drawing.Point(349, 22)
        Me._page1_Mark.Name = "_page1_Mark"
        Me._page1_Mark.Size = New System.Drawing.Size(75, 23)
        Me._page1_Mark.TabIndex = 134
        Me._page1_Mark.Text = "*"
        Me._page1_Mark.UseVisualStyleBackColor = True
        '
        '_page1_T
        '
        Me._page1_T.AcceptsReturn = True
        Me._page1_T.BackColor = System.Drawing.SystemColors.Window
        Me._page1_T.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_T.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_T.Location = New System.Drawing.Point(246, 51)
        Me._page1_T.MaxLength = 0
        Me._page1_T.Name = "_page1_T"
        Me._page1_T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_T.Size = New System.Drawing.Size(81, 19)
        Me._page1_T.TabIndex = 133
        Me._page1_T.Text = "0.00"
        Me._page1_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_S
        '
        Me._page1_S.AcceptsReturn = True
        Me._page1_S.BackColor = System.Drawing.SystemColors.Window
        Me._page1_S.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_S.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_S.Location = New System.Drawing.Point(142, 51)
        Me._page1_S.MaxLength = 0
        Me._page1_S.Name = "_page1_S"
        Me._page1_S.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_S.Size = New System.Drawing.Size(81, 19)
        Me._page1_S.TabIndex = 132
        Me._page1_S.Text = "0.00"
        Me._page1_S.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_Z
        '
        Me._page1_Z.AcceptsReturn = True
        Me._page1_Z.BackColor = System.Drawing.SystemColors.Window
        Me._page1_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_Z.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_Z.Location = New System.Drawing.Point(246, 23)
        Me._page1_Z.MaxLength = 0
        Me._page1_Z.Name = "_page1_Z"
        Me._page1_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_Z.Size = New System.Drawing.Size(81, 19)
        Me._page1_Z.TabIndex = 133
        Me._page1_Z.Text = "0.00"
        Me._page1_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_R
        '
        Me._page1_R.AcceptsReturn = True
        Me._page1_R.BackColor = System.Drawing.SystemColors.Window
        Me._page1_R.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_R.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page1_R.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_R.Location = New System.Drawing.Point(38, 51)
        Me._page1_R.MaxLength = 0
        Me._page1_R.Name = "_page1_R"
        Me._page1_R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_R.Size = New System.Drawing.Size(81, 19)
        Me._page1_R.TabIndex = 131
        Me._page1_R.Text = "0.00"
        Me._page1_R.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_Y
        '
        Me._page1_Y.AcceptsReturn = True
        Me._page1_Y.BackColor = System.Drawing.SystemColors.Window
        Me._page1_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_Y.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_Y.Location = New System.Drawing.Point(142, 23)
        Me._page1_Y.MaxLength = 0
        Me._page1_Y.Name = "_page1_Y"
        Me._page1_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_Y.Size = New System.Drawing.Size(81, 19)
        Me._page1_Y.TabIndex = 132
        Me._page1_Y.Text = "0.00"
        Me._page1_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_X
        '
        Me._page1_X.AcceptsReturn = True
        Me._page1_X.BackColor = System.Drawing.SystemColors.Window
        Me._page1_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_X.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page1_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_X.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_X.Location = New System.Drawing.Point(38, 23)
        Me._page1_X.MaxLength = 0
        Me._page1_X.Name = "_page1_X"
        Me._page1_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_X.Size = New System.Drawing.Size(81, 19)
        Me._page1_X.TabIndex = 131
        Me._page1_X.Text = "0.00"
        Me._page1_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(230, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(12, 12)
        Me.Label6.TabIndex = 128
        Me.Label6.Text = "T"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(126, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(12, 12)
        Me.Label5.TabIndex = 129
        Me.Label5.Text = "S"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(230, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(12, 12)
        Me.Label1.TabIndex = 128
        Me.Label1.Text = "Z"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(22, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(13, 12)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "R"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(126, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(12, 12)
        Me.Label2.TabIndex = 129
        Me.Label2.Text = "Y"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(22, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(12, 12)
        Me.Label3.TabIndex = 130
        Me.Label3.Text = "X"
        '
        '_page1_btnOK
        '
        Me._page1_btnOK.Location = New System.Drawing.Point(307, 92)
        Me._page1_btnOK.Name = "_page1_btnOK"
        Me._page1_btnOK.Size = New System.Drawing.Size(117, 23)
        Me._page1_btnOK.TabIndex = 127
        Me._page1_btnOK.Text = "マーク作成"
        Me._page1_btnOK.UseVisualStyleBackColor = True
        '
        '_Tab
        '
        Me._Tab.Controls.Add(Me._page1_kuchu)
        Me._Tab.Controls.Add(Me._page7_chuten)
        Me._Tab.Controls.Add(Me._page6_enchushin)
        Me._Tab.Dock = System.Windows.Forms.DockStyle.Top
        Me._Tab.Location = New System.Drawing.Point(0, 0)
        Me._Tab.Name = "_Tab"
        Me._Tab.SelectedIndex = 0
        Me._Tab.Size = New System.Drawing.Size(445, 197)
        Me._Tab.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 147)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 12)
        Me.Label19.TabIndex = 83
        Me.Label19.Text = "ベクトル"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(117, 147)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(12, 12)
        Me.Label20.TabIndex = 94
        Me.Label20.Text = "X"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(221, 147)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(12, 12)
        Me.Label21.TabIndex = 93
        Me.Label21.Text = "Y"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(325, 147)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(12, 12)
        Me.Label23.TabIndex = 92
        Me.Label23.Text = "Z"
        '
        '_page2_X4
        '
        Me._page2_X4.AcceptsReturn = True
        Me._page2_X4.BackColor = System.Drawing.SystemColors.Window
        Me._page2_X4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_X4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page2_X4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_X4.Location = New System.Drawing.Point(133, 144)
        Me._page2_X4.MaxLength = 0
        Me._page2_X4.Name = "_page2_X4"
        Me._page2_X4.ReadOnly = True
        Me._page2_X4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_X4.Size = New System.Drawing.Size(81, 19)
        Me._page2_X4.TabIndex = 95
        Me._page2_X4.Text = "0.00"
        Me._page2_X4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Y4
        '
        Me._page2_Y4.AcceptsReturn = True
        Me._page2_Y4.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Y4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Y4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Y4.Location = New System.Drawing.Point(237, 144)
        Me._page2_Y4.MaxLength = 0
        Me._page2_Y4.Name = "_page2_Y4"
        Me._page2_Y4.ReadOnly = True
        Me._page2_Y4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Y4.Size = New System.Drawing.Size(81, 19)
        Me._page2_Y4.TabIndex = 96
        Me._page2_Y4.Text = "0.00"
        Me._page2_Y4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Z4
        '
        Me._page2_Z4.AcceptsReturn = True
        Me._page2_Z4.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Z4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Z4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Z4.Location = New System.Drawing.Point(341, 144)
        Me._page2_Z4.MaxLength = 0
        Me._page2_Z4.Name = "_page2_Z4"
        Me._page2_Z4.ReadOnly = True
        Me._page2_Z4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Z4.Size = New System.Drawing.Size(81, 19)
        Me._page2_Z4.TabIndex = 97
        Me._page2_Z4.Text = "0.00"
        Me._page2_Z4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmPaste3DPoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 196)
        Me.Controls.Add(Me._Tab)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(461, 235)
        Me.MinimumSize = New System.Drawing.Size(461, 235)
        Me.Name = "frmPaste3DPoint"
        Me.Text = "マークエディタ"
        Me._page6_enchushin.ResumeLayout(False)
        Me._page6_enchushin.PerformLayout()
        Me._page7_chuten.ResumeLayout(False)
        Me._page7_chuten.PerformLayout()
        Me._page1_kuchu.ResumeLayout(False)
        Me._page1_kuchu.PerformLayout()
        Me._Tab.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As Timer
    Friend WithEvents _page6_enchushin As TabPage
    Friend WithEvents _page3_Mark3 As Button
    Public WithEvents _page3_Z4 As TextBox
    Public WithEvents _page3_Z3 As TextBox
    Public WithEvents _page3_Y4 As TextBox
    Public WithEvents _page3_Y3 As TextBox
    Public WithEvents _page3_X4 As TextBox
    Public WithEvents _page3_X3 As TextBox
    Public WithEvents _page3_Z2 As TextBox
    Public WithEvents _page3_Y2 As TextBox
    Public WithEvents _page3_X2 As TextBox
    Public WithEvents _page3_Z1 As TextBox
    Public WithEvents _page3_Y1 As TextBox
    Public WithEvents _page3_X1 As TextBox
    Public WithEvents Label56 As Label
    Public WithEvents Label55 As Label
    Public WithEvents Label42 As Label
    Public WithEvents Label54 As Label
    Public WithEvents Label43 As Label
    Public WithEvents Label44 As Label
    Public WithEvents Label45 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents _page3_Mark2 As Button
    Friend WithEvents _page3_Mark1 As Button
    Public WithEvents Label24 As Label
    Public WithEvents Label25 As Label
    Public WithEvents Label26 As Label
    Public WithEvents Label27 As Label
    Public WithEvents Label28 As Label
    Public WithEvents Label29 As Label
    Public WithEvents Label30 As Label
    Public WithEvents Label31 As Label
    Friend WithEvents _page7_chuten As TabPage
    Public WithEvents _page2_Z3 As TextBox
    Public WithEvents _page2_Y3 As TextBox
    Public WithEvents _page2_X3 As TextBox
    Public WithEvents _page2_Z2 As TextBox
    Public WithEvents _page2_Y2 As TextBox
    Public WithEvents _page2_X2 As TextBox
    Public WithEvents _page2_Z1 As TextBox
    Public WithEvents _page2_Y1 As TextBox
    Public WithEvents _page2_X1 As TextBox
    Public WithEvents Label38 As Label
    Public WithEvents Label39 As Label
    Public WithEvents Label40 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents _page2_btnOK As Button
    Friend WithEvents _page2_Mark2 As Button
    Friend WithEvents _page2_Mark1 As Button
    Public WithEvents Label10 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label14 As Label
    Public WithEvents Label15 As Label
    Public WithEvents Label16 As Label
    Public WithEvents Label17 As Label
    Friend WithEvents _page1_kuchu As TabPage
    Friend WithEvents _page1_Mark As Button
    Public WithEvents _page1_T As TextBox
    Public WithEvents _page1_S As TextBox
    Public WithEvents _page1_Z As TextBox
    Public WithEvents _page1_R As TextBox
    Public WithEvents _page1_Y As TextBox
    Public WithEvents _page1_X As TextBox
    Public WithEvents Label6 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label3 As Label
    Friend WithEvents _page1_btnOK As Button
    Friend WithEvents _Tab As TabControl
    Friend WithEvents _page3_btnOK As Button
    Friend WithEvents _page3_X5 As TextBox
    Friend WithEvents _page3_Z5 As TextBox
    Friend WithEvents _page3_Y5 As TextBox
    Public WithEvents Label9 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Label7 As Label
    Friend WithEvents Label18 As Label
    Public WithEvents _page2_Z4 As TextBox
    Public WithEvents _page2_Y4 As TextBox
    Public WithEvents _page2_X4 As TextBox
    Public WithEvents Label23 As Label
    Public WithEvents Label21 As Label
    Public WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
End Class
