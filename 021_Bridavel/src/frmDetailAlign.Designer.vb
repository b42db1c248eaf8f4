Partial Class frmDetailAlign
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailAlign))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me._page7_chuten = New System.Windows.Forms.TabPage()
        Me._page7_Z3 = New System.Windows.Forms.TextBox()
        Me._page7_Y3 = New System.Windows.Forms.TextBox()
        Me._page7_X3 = New System.Windows.Forms.TextBox()
        Me._page7_Z2 = New System.Windows.Forms.TextBox()
        Me._page7_Y2 = New System.Windows.Forms.TextBox()
        Me._page7_X2 = New System.Windows.Forms.TextBox()
        Me._page7_Z1 = New System.Windows.Forms.TextBox()
        Me._page7_Y1 = New System.Windows.Forms.TextBox()
        Me._page7_X1 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me._page7_btnOK = New System.Windows.Forms.Button()
        Me._page7_btn2 = New System.Windows.Forms.Button()
        Me._page7_btn1 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me._page6_enchushin = New System.Windows.Forms.TabPage()
        Me._page6_btn3 = New System.Windows.Forms.Button()
        Me._page6_Z4 = New System.Windows.Forms.TextBox()
        Me._page6_Z3 = New System.Windows.Forms.TextBox()
        Me._page6_Y4 = New System.Windows.Forms.TextBox()
        Me._page6_Y3 = New System.Windows.Forms.TextBox()
        Me._page6_X4 = New System.Windows.Forms.TextBox()
        Me._page6_X3 = New System.Windows.Forms.TextBox()
        Me._page6_Z2 = New System.Windows.Forms.TextBox()
        Me._page6_Y2 = New System.Windows.Forms.TextBox()
        Me._page6_X2 = New System.Windows.Forms.TextBox()
        Me._page6_Z1 = New System.Windows.Forms.TextBox()
        Me._page6_Y1 = New System.Windows.Forms.TextBox()
        Me._page6_X1 = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me._page6_btnOK = New System.Windows.Forms.Button()
        Me._page6_btn2 = New System.Windows.Forms.Button()
        Me._page6_btn1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me._page5_3tenawase = New System.Windows.Forms.TabPage()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me._page5_btndst3 = New System.Windows.Forms.Button()
        Me._page5_dstZ3 = New System.Windows.Forms.TextBox()
        Me._page5_dstY3 = New System.Windows.Forms.TextBox()
        Me._page5_dstX3 = New System.Windows.Forms.TextBox()
        Me._page5_srcZ3 = New System.Windows.Forms.TextBox()
        Me._page5_srcY3 = New System.Windows.Forms.TextBox()
        Me._page5_srcX3 = New System.Windows.Forms.TextBox()
        Me._page5_dstZ2 = New System.Windows.Forms.TextBox()
        Me._page5_dstY2 = New System.Windows.Forms.TextBox()
        Me._page5_dstX2 = New System.Windows.Forms.TextBox()
        Me._page5_srcZ2 = New System.Windows.Forms.TextBox()
        Me._page5_srcY2 = New System.Windows.Forms.TextBox()
        Me._page5_srcX2 = New System.Windows.Forms.TextBox()
        Me._page5_dstZ1 = New System.Windows.Forms.TextBox()
        Me._page5_dstY1 = New System.Windows.Forms.TextBox()
        Me._page5_dstX1 = New System.Windows.Forms.TextBox()
        Me._page5_srcZ1 = New System.Windows.Forms.TextBox()
        Me._page5_srcY1 = New System.Windows.Forms.TextBox()
        Me._page5_srcX1 = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me._page5_btnsrc3 = New System.Windows.Forms.Button()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me._page5_btndst2 = New System.Windows.Forms.Button()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me._page5_btnsrc2 = New System.Windows.Forms.Button()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me._page5_btnRev = New System.Windows.Forms.Button()
        Me._page5_btnOK = New System.Windows.Forms.Button()
        Me._page5_btndst1 = New System.Windows.Forms.Button()
        Me._page5_btnsrc1 = New System.Windows.Forms.Button()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me._page4_2tenawase = New System.Windows.Forms.TabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me._page4_btndst2 = New System.Windows.Forms.Button()
        Me._page4_dstZ2 = New System.Windows.Forms.TextBox()
        Me._page4_dstY2 = New System.Windows.Forms.TextBox()
        Me._page4_dstX2 = New System.Windows.Forms.TextBox()
        Me._page4_srcZ2 = New System.Windows.Forms.TextBox()
        Me._page4_srcY2 = New System.Windows.Forms.TextBox()
        Me._page4_srcX2 = New System.Windows.Forms.TextBox()
        Me._page4_dstZ1 = New System.Windows.Forms.TextBox()
        Me._page4_dstY1 = New System.Windows.Forms.TextBox()
        Me._page4_dstX1 = New System.Windows.Forms.TextBox()
        Me._page4_srcZ1 = New System.Windows.Forms.TextBox()
        Me._page4_srcY1 = New System.Windows.Forms.TextBox()
        Me._page4_srcX1 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me._page4_btnsrc2 = New System.Windows.Forms.Button()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me._page4_btnRev = New System.Windows.Forms.Button()
        Me._page4_btnOK = New System.Windows.Forms.Button()
        Me._page4_btndst1 = New System.Windows.Forms.Button()
        Me._page4_btnsrc1 = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me._page3_1tenawase = New System.Windows.Forms.TabPage()
        Me._page3_rdo4 = New System.Windows.Forms.RadioButton()
        Me._page3_rdo3 = New System.Windows.Forms.RadioButton()
        Me._page3_rdo2 = New System.Windows.Forms.RadioButton()
        Me._page3_rdo1 = New System.Windows.Forms.RadioButton()
        Me.Label21 = New System.Windows.Forms.Label()
        Me._page3_btnRev = New System.Windows.Forms.Button()
        Me._page3_btnOK = New System.Windows.Forms.Button()
        Me._page3_btndst1 = New System.Windows.Forms.Button()
        Me._page3_btnsrc1 = New System.Windows.Forms.Button()
        Me._page3_dstZ1 = New System.Windows.Forms.TextBox()
        Me._page3_dstY1 = New System.Windows.Forms.TextBox()
        Me._page3_dstX1 = New System.Windows.Forms.TextBox()
        Me._page3_srcZ1 = New System.Windows.Forms.TextBox()
        Me._page3_srcY1 = New System.Windows.Forms.TextBox()
        Me._page3_srcX1 = New System.Windows.Forms.TextBox()
        Me._page3_lbl6 = New System.Windows.Forms.Label()
        Me._page3_lbl5 = New System.Windows.Forms.Label()
        Me._page3_lbl4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._page3_lbl3 = New System.Windows.Forms.Label()
        Me._page3_lbl2 = New System.Windows.Forms.Label()
        Me._page3_lbl1 = New System.Windows.Forms.Label()
        Me._page2_Kaiten = New System.Windows.Forms.TabPage()
        Me._lblRot_0 = New System.Windows.Forms.Label()
        Me._page2_btnRev = New System.Windows.Forms.Button()
        Me._page2_btnOK = New System.Windows.Forms.Button()
        Me._page2_btn2 = New System.Windows.Forms.Button()
        Me._page2_Cx = New System.Windows.Forms.TextBox()
        Me._page2_btn1 = New System.Windows.Forms.Button()
        Me._lblRot_4 = New System.Windows.Forms.Label()
        Me._page2_Cz = New System.Windows.Forms.TextBox()
        Me._lblRot_3 = New System.Windows.Forms.Label()
        Me._page2_Cy = New System.Windows.Forms.TextBox()
        Me._lblRot_2 = New System.Windows.Forms.Label()
        Me._lblRot_1 = New System.Windows.Forms.Label()
        Me._txtRot_0 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me._txtRot_1 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me._txtRot_2 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me._page1_Heikou = New System.Windows.Forms.TabPage()
        Me._page1_fra = New System.Windows.Forms.GroupBox()
        Me._page1_box5 = New System.Windows.Forms.TextBox()
        Me._page1_box3 = New System.Windows.Forms.TextBox()
        Me._page1_box4 = New System.Windows.Forms.TextBox()
        Me._page1_box1 = New System.Windows.Forms.TextBox()
        Me._page1_box2 = New System.Windows.Forms.TextBox()
        Me._page1_box0 = New System.Windows.Forms.TextBox()
        Me._page1_lbl1 = New System.Windows.Forms.Label()
        Me._page1_lbl0 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._txtTrans_0 = New System.Windows.Forms.TextBox()
        Me._txtTrans_1 = New System.Windows.Forms.TextBox()
        Me._page1_btnRev = New System.Windows.Forms.Button()
        Me._page1_btnOK = New System.Windows.Forms.Button()
        Me._txtTrans_2 = New System.Windows.Forms.TextBox()
        Me._lblTrans_0 = New System.Windows.Forms.Label()
        Me._lblTrans_2 = New System.Windows.Forms.Label()
        Me._lblTrans_1 = New System.Windows.Forms.Label()
        Me._Tab = New System.Windows.Forms.TabControl()
        Me._page6_Z5 = New System.Windows.Forms.TextBox()
        Me._page6_Y5 = New System.Windows.Forms.TextBox()
        Me._page6_X5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me._page7_X4 = New System.Windows.Forms.TextBox()
        Me._page7_Y4 = New System.Windows.Forms.TextBox()
        Me._page7_Z4 = New System.Windows.Forms.TextBox()
        Me._page7_chuten.SuspendLayout()
        Me._page6_enchushin.SuspendLayout()
        Me._page5_3tenawase.SuspendLayout()
        Me._page4_2tenawase.SuspendLayout()
        Me._page3_1tenawase.SuspendLayout()
        Me._page2_Kaiten.SuspendLayout()
        Me._page1_Heikou.SuspendLayout()
        Me._page1_fra.SuspendLayout()
        Me._Tab.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        '_page7_chuten
        '
        Me._page7_chuten.Controls.Add(Me._page7_Z4)
        Me._page7_chuten.Controls.Add(Me._page7_Y4)
        Me._page7_chuten.Controls.Add(Me._page7_Z3)
        Me._page7_chuten.Controls.Add(Me._page7_X4)
        Me._page7_chuten.Controls.Add(Me._page7_Y3)
        Me._page7_chuten.Controls.Add(Me._page7_X3)
        Me._page7_chuten.Controls.Add(Me._page7_Z2)
        Me._page7_chuten.Controls.Add(Me._page7_Y2)
        Me._page7_chuten.Controls.Add(Me._page7_X2)
        Me._page7_chuten.Controls.Add(Me._page7_Z1)
        Me._page7_chuten.Controls.Add(Me._page7_Y1)
        Me._page7_chuten.Controls.Add(Me.Label35)
        Me._page7_chuten.Controls.Add(Me._page7_X1)
        Me._page7_chuten.Controls.Add(Me.Label20)
        Me._page7_chuten.Controls.Add(Me.Label38)
        Me._page7_chuten.Controls.Add(Me.Label19)
        Me._page7_chuten.Controls.Add(Me.Label39)
        Me._page7_chuten.Controls.Add(Me.Label18)
        Me._page7_chuten.Controls.Add(Me.Label40)
        Me._page7_chuten.Controls.Add(Me.Label22)
        Me._page7_chuten.Controls.Add(Me._page7_btnOK)
        Me._page7_chuten.Controls.Add(Me._page7_btn2)
        Me._page7_chuten.Controls.Add(Me._page7_btn1)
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
        Me._page7_chuten.Size = New System.Drawing.Size(470, 262)
        Me._page7_chuten.TabIndex = 1
        Me._page7_chuten.Text = "中点"
        Me._page7_chuten.UseVisualStyleBackColor = True
        '
        '_page7_Z3
        '
        Me._page7_Z3.AcceptsReturn = True
        Me._page7_Z3.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Z3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Z3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Z3.Location = New System.Drawing.Point(357, 202)
        Me._page7_Z3.MaxLength = 0
        Me._page7_Z3.Name = "_page7_Z3"
        Me._page7_Z3.ReadOnly = True
        Me._page7_Z3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Z3.Size = New System.Drawing.Size(81, 19)
        Me._page7_Z3.TabIndex = 97
        Me._page7_Z3.Text = "0"
        Me._page7_Z3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_Y3
        '
        Me._page7_Y3.AcceptsReturn = True
        Me._page7_Y3.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Y3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Y3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Y3.Location = New System.Drawing.Point(253, 202)
        Me._page7_Y3.MaxLength = 0
        Me._page7_Y3.Name = "_page7_Y3"
        Me._page7_Y3.ReadOnly = True
        Me._page7_Y3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Y3.Size = New System.Drawing.Size(81, 19)
        Me._page7_Y3.TabIndex = 96
        Me._page7_Y3.Text = "0"
        Me._page7_Y3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_X3
        '
        Me._page7_X3.AcceptsReturn = True
        Me._page7_X3.BackColor = System.Drawing.SystemColors.Window
        Me._page7_X3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_X3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page7_X3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_X3.Location = New System.Drawing.Point(149, 202)
        Me._page7_X3.MaxLength = 0
        Me._page7_X3.Name = "_page7_X3"
        Me._page7_X3.ReadOnly = True
        Me._page7_X3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_X3.Size = New System.Drawing.Size(81, 19)
        Me._page7_X3.TabIndex = 95
        Me._page7_X3.Text = "0"
        Me._page7_X3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_Z2
        '
        Me._page7_Z2.AcceptsReturn = True
        Me._page7_Z2.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Z2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Z2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Z2.Location = New System.Drawing.Point(274, 42)
        Me._page7_Z2.MaxLength = 0
        Me._page7_Z2.Name = "_page7_Z2"
        Me._page7_Z2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Z2.Size = New System.Drawing.Size(81, 19)
        Me._page7_Z2.TabIndex = 79
        Me._page7_Z2.Text = "0"
        Me._page7_Z2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_Y2
        '
        Me._page7_Y2.AcceptsReturn = True
        Me._page7_Y2.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Y2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Y2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Y2.Location = New System.Drawing.Point(170, 42)
        Me._page7_Y2.MaxLength = 0
        Me._page7_Y2.Name = "_page7_Y2"
        Me._page7_Y2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Y2.Size = New System.Drawing.Size(81, 19)
        Me._page7_Y2.TabIndex = 78
        Me._page7_Y2.Text = "0"
        Me._page7_Y2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_X2
        '
        Me._page7_X2.AcceptsReturn = True
        Me._page7_X2.BackColor = System.Drawing.SystemColors.Window
        Me._page7_X2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_X2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page7_X2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_X2.Location = New System.Drawing.Point(66, 42)
        Me._page7_X2.MaxLength = 0
        Me._page7_X2.Name = "_page7_X2"
        Me._page7_X2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_X2.Size = New System.Drawing.Size(81, 19)
        Me._page7_X2.TabIndex = 77
        Me._page7_X2.Text = "0"
        Me._page7_X2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_Z1
        '
        Me._page7_Z1.AcceptsReturn = True
        Me._page7_Z1.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Z1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Z1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Z1.Location = New System.Drawing.Point(274, 15)
        Me._page7_Z1.MaxLength = 0
        Me._page7_Z1.Name = "_page7_Z1"
        Me._page7_Z1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Z1.Size = New System.Drawing.Size(81, 19)
        Me._page7_Z1.TabIndex = 71
        Me._page7_Z1.Text = "0"
        Me._page7_Z1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_Y1
        '
        Me._page7_Y1.AcceptsReturn = True
        Me._page7_Y1.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Y1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Y1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Y1.Location = New System.Drawing.Point(170, 15)
        Me._page7_Y1.MaxLength = 0
        Me._page7_Y1.Name = "_page7_Y1"
        Me._page7_Y1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Y1.Size = New System.Drawing.Size(81, 19)
        Me._page7_Y1.TabIndex = 70
        Me._page7_Y1.Text = "0"
        Me._page7_Y1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_X1
        '
        Me._page7_X1.AcceptsReturn = True
        Me._page7_X1.BackColor = System.Drawing.SystemColors.Window
        Me._page7_X1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_X1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page7_X1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_X1.Location = New System.Drawing.Point(66, 15)
        Me._page7_X1.MaxLength = 0
        Me._page7_X1.Name = "_page7_X1"
        Me._page7_X1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_X1.Size = New System.Drawing.Size(81, 19)
        Me._page7_X1.TabIndex = 69
        Me._page7_X1.Text = "0"
        Me._page7_X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.SystemColors.Control
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(341, 205)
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
        Me.Label39.Location = New System.Drawing.Point(237, 205)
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
        Me.Label40.Location = New System.Drawing.Point(133, 205)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(12, 12)
        Me.Label40.TabIndex = 94
        Me.Label40.Text = "X"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(64, 205)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(29, 12)
        Me.Label22.TabIndex = 83
        Me.Label22.Text = "中点"
        '
        '_page7_btnOK
        '
        Me._page7_btnOK.Location = New System.Drawing.Point(329, 168)
        Me._page7_btnOK.Name = "_page7_btnOK"
        Me._page7_btnOK.Size = New System.Drawing.Size(110, 23)
        Me._page7_btnOK.TabIndex = 82
        Me._page7_btnOK.Text = "マーク作成"
        Me._page7_btnOK.UseVisualStyleBackColor = True
        '
        '_page7_btn2
        '
        Me._page7_btn2.Location = New System.Drawing.Point(363, 40)
        Me._page7_btn2.Name = "_page7_btn2"
        Me._page7_btn2.Size = New System.Drawing.Size(75, 23)
        Me._page7_btn2.TabIndex = 81
        Me._page7_btn2.Text = "*"
        Me._page7_btn2.UseVisualStyleBackColor = True
        '
        '_page7_btn1
        '
        Me._page7_btn1.Location = New System.Drawing.Point(363, 13)
        Me._page7_btn1.Name = "_page7_btn1"
        Me._page7_btn1.Size = New System.Drawing.Size(75, 23)
        Me._page7_btn1.TabIndex = 80
        Me._page7_btn1.Text = "*"
        Me._page7_btn1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(258, 45)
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
        Me.Label11.Location = New System.Drawing.Point(154, 45)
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
        Me.Label12.Location = New System.Drawing.Point(50, 45)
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
        Me.Label13.Location = New System.Drawing.Point(24, 45)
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
        Me.Label14.Location = New System.Drawing.Point(24, 17)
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
        Me.Label15.Location = New System.Drawing.Point(258, 18)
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
        Me.Label16.Location = New System.Drawing.Point(154, 18)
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
        Me.Label17.Location = New System.Drawing.Point(50, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(12, 12)
        Me.Label17.TabIndex = 68
        Me.Label17.Text = "X"
        '
        '_page6_enchushin
        '
        Me._page6_enchushin.Controls.Add(Me._page6_Z5)
        Me._page6_enchushin.Controls.Add(Me._page6_Y5)
        Me._page6_enchushin.Controls.Add(Me._page6_X5)
        Me._page6_enchushin.Controls.Add(Me.Label6)
        Me._page6_enchushin.Controls.Add(Me.Label7)
        Me._page6_enchushin.Controls.Add(Me.Label8)
        Me._page6_enchushin.Controls.Add(Me.Label9)
        Me._page6_enchushin.Controls.Add(Me._page6_btn3)
        Me._page6_enchushin.Controls.Add(Me._page6_Z4)
        Me._page6_enchushin.Controls.Add(Me._page6_Z3)
        Me._page6_enchushin.Controls.Add(Me._page6_Y4)
        Me._page6_enchushin.Controls.Add(Me._page6_Y3)
        Me._page6_enchushin.Controls.Add(Me._page6_X4)
        Me._page6_enchushin.Controls.Add(Me._page6_X3)
        Me._page6_enchushin.Controls.Add(Me._page6_Z2)
        Me._page6_enchushin.Controls.Add(Me._page6_Y2)
        Me._page6_enchushin.Controls.Add(Me._page6_X2)
        Me._page6_enchushin.Controls.Add(Me._page6_Z1)
        Me._page6_enchushin.Controls.Add(Me._page6_Y1)
        Me._page6_enchushin.Controls.Add(Me._page6_X1)
        Me._page6_enchushin.Controls.Add(Me.Label56)
        Me._page6_enchushin.Controls.Add(Me.Label55)
        Me._page6_enchushin.Controls.Add(Me.Label42)
        Me._page6_enchushin.Controls.Add(Me.Label54)
        Me._page6_enchushin.Controls.Add(Me.Label43)
        Me._page6_enchushin.Controls.Add(Me.Label44)
        Me._page6_enchushin.Controls.Add(Me.Label45)
        Me._page6_enchushin.Controls.Add(Me.Label34)
        Me._page6_enchushin.Controls.Add(Me.Label23)
        Me._page6_enchushin.Controls.Add(Me._page6_btnOK)
        Me._page6_enchushin.Controls.Add(Me._page6_btn2)
        Me._page6_enchushin.Controls.Add(Me._page6_btn1)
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
        Me._page6_enchushin.Size = New System.Drawing.Size(470, 262)
        Me._page6_enchushin.TabIndex = 2
        Me._page6_enchushin.Text = "円中心"
        Me._page6_enchushin.UseVisualStyleBackColor = True
        '
        '_page6_btn3
        '
        Me._page6_btn3.Location = New System.Drawing.Point(362, 61)
        Me._page6_btn3.Name = "_page6_btn3"
        Me._page6_btn3.Size = New System.Drawing.Size(75, 23)
        Me._page6_btn3.TabIndex = 11
        Me._page6_btn3.Text = "*"
        Me._page6_btn3.UseVisualStyleBackColor = True
        '
        '_page6_Z4
        '
        Me._page6_Z4.AcceptsReturn = True
        Me._page6_Z4.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Z4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Z4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Z4.Location = New System.Drawing.Point(355, 208)
        Me._page6_Z4.MaxLength = 0
        Me._page6_Z4.Name = "_page6_Z4"
        Me._page6_Z4.ReadOnly = True
        Me._page6_Z4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Z4.Size = New System.Drawing.Size(81, 19)
        Me._page6_Z4.TabIndex = 108
        Me._page6_Z4.Text = "0"
        Me._page6_Z4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Z3
        '
        Me._page6_Z3.AcceptsReturn = True
        Me._page6_Z3.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Z3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Z3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Z3.Location = New System.Drawing.Point(275, 63)
        Me._page6_Z3.MaxLength = 0
        Me._page6_Z3.Name = "_page6_Z3"
        Me._page6_Z3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Z3.Size = New System.Drawing.Size(81, 19)
        Me._page6_Z3.TabIndex = 8
        Me._page6_Z3.Text = "0"
        Me._page6_Z3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Y4
        '
        Me._page6_Y4.AcceptsReturn = True
        Me._page6_Y4.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Y4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Y4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Y4.Location = New System.Drawing.Point(252, 208)
        Me._page6_Y4.MaxLength = 0
        Me._page6_Y4.Name = "_page6_Y4"
        Me._page6_Y4.ReadOnly = True
        Me._page6_Y4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Y4.Size = New System.Drawing.Size(81, 19)
        Me._page6_Y4.TabIndex = 107
        Me._page6_Y4.Text = "0"
        Me._page6_Y4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Y3
        '
        Me._page6_Y3.AcceptsReturn = True
        Me._page6_Y3.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Y3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Y3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Y3.Location = New System.Drawing.Point(171, 63)
        Me._page6_Y3.MaxLength = 0
        Me._page6_Y3.Name = "_page6_Y3"
        Me._page6_Y3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Y3.Size = New System.Drawing.Size(81, 19)
        Me._page6_Y3.TabIndex = 7
        Me._page6_Y3.Text = "0"
        Me._page6_Y3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_X4
        '
        Me._page6_X4.AcceptsReturn = True
        Me._page6_X4.BackColor = System.Drawing.SystemColors.Window
        Me._page6_X4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_X4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page6_X4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_X4.Location = New System.Drawing.Point(147, 208)
        Me._page6_X4.MaxLength = 0
        Me._page6_X4.Name = "_page6_X4"
        Me._page6_X4.ReadOnly = True
        Me._page6_X4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_X4.Size = New System.Drawing.Size(81, 19)
        Me._page6_X4.TabIndex = 106
        Me._page6_X4.Text = "0"
        Me._page6_X4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_X3
        '
        Me._page6_X3.AcceptsReturn = True
        Me._page6_X3.BackColor = System.Drawing.SystemColors.Window
        Me._page6_X3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_X3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page6_X3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_X3.Location = New System.Drawing.Point(67, 63)
        Me._page6_X3.MaxLength = 0
        Me._page6_X3.Name = "_page6_X3"
        Me._page6_X3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_X3.Size = New System.Drawing.Size(81, 19)
        Me._page6_X3.TabIndex = 6
        Me._page6_X3.Text = "0"
        Me._page6_X3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Z2
        '
        Me._page6_Z2.AcceptsReturn = True
        Me._page6_Z2.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Z2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Z2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Z2.Location = New System.Drawing.Point(275, 38)
        Me._page6_Z2.MaxLength = 0
        Me._page6_Z2.Name = "_page6_Z2"
        Me._page6_Z2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Z2.Size = New System.Drawing.Size(81, 19)
        Me._page6_Z2.TabIndex = 5
        Me._page6_Z2.Text = "0"
        Me._page6_Z2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Y2
        '
        Me._page6_Y2.AcceptsReturn = True
        Me._page6_Y2.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Y2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Y2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Y2.Location = New System.Drawing.Point(171, 38)
        Me._page6_Y2.MaxLength = 0
        Me._page6_Y2.Name = "_page6_Y2"
        Me._page6_Y2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Y2.Size = New System.Drawing.Size(81, 19)
        Me._page6_Y2.TabIndex = 4
        Me._page6_Y2.Text = "0"
        Me._page6_Y2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_X2
        '
        Me._page6_X2.AcceptsReturn = True
        Me._page6_X2.BackColor = System.Drawing.SystemColors.Window
        Me._page6_X2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_X2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page6_X2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_X2.Location = New System.Drawing.Point(67, 38)
        Me._page6_X2.MaxLength = 0
        Me._page6_X2.Name = "_page6_X2"
        Me._page6_X2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_X2.Size = New System.Drawing.Size(81, 19)
        Me._page6_X2.TabIndex = 3
        Me._page6_X2.Text = "0"
        Me._page6_X2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Z1
        '
        Me._page6_Z1.AcceptsReturn = True
        Me._page6_Z1.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Z1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Z1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Z1.Location = New System.Drawing.Point(275, 13)
        Me._page6_Z1.MaxLength = 0
        Me._page6_Z1.Name = "_page6_Z1"
        Me._page6_Z1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Z1.Size = New System.Drawing.Size(81, 19)
        Me._page6_Z1.TabIndex = 2
        Me._page6_Z1.Text = "0"
        Me._page6_Z1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Y1
        '
        Me._page6_Y1.AcceptsReturn = True
        Me._page6_Y1.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Y1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Y1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Y1.Location = New System.Drawing.Point(171, 13)
        Me._page6_Y1.MaxLength = 0
        Me._page6_Y1.Name = "_page6_Y1"
        Me._page6_Y1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Y1.Size = New System.Drawing.Size(81, 19)
        Me._page6_Y1.TabIndex = 1
        Me._page6_Y1.Text = "0"
        Me._page6_Y1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_X1
        '
        Me._page6_X1.AcceptsReturn = True
        Me._page6_X1.BackColor = System.Drawing.SystemColors.Window
        Me._page6_X1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_X1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page6_X1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_X1.Location = New System.Drawing.Point(67, 13)
        Me._page6_X1.MaxLength = 0
        Me._page6_X1.Name = "_page6_X1"
        Me._page6_X1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_X1.Size = New System.Drawing.Size(81, 19)
        Me._page6_X1.TabIndex = 0
        Me._page6_X1.Text = "0"
        Me._page6_X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.SystemColors.Control
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(339, 211)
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
        Me.Label55.Location = New System.Drawing.Point(235, 211)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(12, 12)
        Me.Label55.TabIndex = 104
        Me.Label55.Text = "Y"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.SystemColors.Control
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(259, 66)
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
        Me.Label54.Location = New System.Drawing.Point(131, 211)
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
        Me.Label43.Location = New System.Drawing.Point(155, 66)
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
        Me.Label44.Location = New System.Drawing.Point(51, 66)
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
        Me.Label45.Location = New System.Drawing.Point(21, 66)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(18, 12)
        Me.Label45.TabIndex = 102
        Me.Label45.Text = "P3"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(16, 211)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(41, 12)
        Me.Label34.TabIndex = 101
        Me.Label34.Text = "円中心"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(21, 104)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(151, 12)
        Me.Label23.TabIndex = 101
        Me.Label23.Text = "3点から円の中心にマークします"
        '
        '_page6_btnOK
        '
        Me._page6_btnOK.Location = New System.Drawing.Point(315, 179)
        Me._page6_btnOK.Name = "_page6_btnOK"
        Me._page6_btnOK.Size = New System.Drawing.Size(121, 23)
        Me._page6_btnOK.TabIndex = 12
        Me._page6_btnOK.Text = "マーク作成"
        Me._page6_btnOK.UseVisualStyleBackColor = True
        '
        '_page6_btn2
        '
        Me._page6_btn2.Location = New System.Drawing.Point(362, 36)
        Me._page6_btn2.Name = "_page6_btn2"
        Me._page6_btn2.Size = New System.Drawing.Size(75, 23)
        Me._page6_btn2.TabIndex = 10
        Me._page6_btn2.Text = "*"
        Me._page6_btn2.UseVisualStyleBackColor = True
        '
        '_page6_btn1
        '
        Me._page6_btn1.Location = New System.Drawing.Point(362, 11)
        Me._page6_btn1.Name = "_page6_btn1"
        Me._page6_btn1.Size = New System.Drawing.Size(75, 23)
        Me._page6_btn1.TabIndex = 9
        Me._page6_btn1.Text = "*"
        Me._page6_btn1.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(259, 41)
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
        Me.Label25.Location = New System.Drawing.Point(155, 41)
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
        Me.Label26.Location = New System.Drawing.Point(51, 41)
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
        Me.Label27.Location = New System.Drawing.Point(21, 41)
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
        Me.Label28.Location = New System.Drawing.Point(21, 16)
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
        Me.Label29.Location = New System.Drawing.Point(259, 16)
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
        Me.Label30.Location = New System.Drawing.Point(155, 16)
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
        Me.Label31.Location = New System.Drawing.Point(51, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(12, 12)
        Me.Label31.TabIndex = 86
        Me.Label31.Text = "X"
        '
        '_page5_3tenawase
        '
        Me._page5_3tenawase.Controls.Add(Me.Label33)
        Me._page5_3tenawase.Controls.Add(Me.Label97)
        Me._page5_3tenawase.Controls.Add(Me._page5_btndst3)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstZ3)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstY3)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstX3)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcZ3)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcY3)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcX3)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstZ2)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstY2)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstX2)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcZ2)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcY2)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcX2)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstZ1)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstY1)
        Me._page5_3tenawase.Controls.Add(Me._page5_dstX1)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcZ1)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcY1)
        Me._page5_3tenawase.Controls.Add(Me._page5_srcX1)
        Me._page5_3tenawase.Controls.Add(Me.Label98)
        Me._page5_3tenawase.Controls.Add(Me.Label99)
        Me._page5_3tenawase.Controls.Add(Me.Label100)
        Me._page5_3tenawase.Controls.Add(Me._page5_btnsrc3)
        Me._page5_3tenawase.Controls.Add(Me.Label93)
        Me._page5_3tenawase.Controls.Add(Me.Label94)
        Me._page5_3tenawase.Controls.Add(Me.Label95)
        Me._page5_3tenawase.Controls.Add(Me.Label96)
        Me._page5_3tenawase.Controls.Add(Me.Label75)
        Me._page5_3tenawase.Controls.Add(Me.Label76)
        Me._page5_3tenawase.Controls.Add(Me._page5_btndst2)
        Me._page5_3tenawase.Controls.Add(Me.Label77)
        Me._page5_3tenawase.Controls.Add(Me.Label78)
        Me._page5_3tenawase.Controls.Add(Me.Label79)
        Me._page5_3tenawase.Controls.Add(Me._page5_btnsrc2)
        Me._page5_3tenawase.Controls.Add(Me.Label80)
        Me._page5_3tenawase.Controls.Add(Me.Label81)
        Me._page5_3tenawase.Controls.Add(Me.Label82)
        Me._page5_3tenawase.Controls.Add(Me._page5_btnRev)
        Me._page5_3tenawase.Controls.Add(Me._page5_btnOK)
        Me._page5_3tenawase.Controls.Add(Me._page5_btndst1)
        Me._page5_3tenawase.Controls.Add(Me._page5_btnsrc1)
        Me._page5_3tenawase.Controls.Add(Me.Label83)
        Me._page5_3tenawase.Controls.Add(Me.Label84)
        Me._page5_3tenawase.Controls.Add(Me.Label85)
        Me._page5_3tenawase.Controls.Add(Me.Label86)
        Me._page5_3tenawase.Controls.Add(Me.Label87)
        Me._page5_3tenawase.Controls.Add(Me.Label88)
        Me._page5_3tenawase.Controls.Add(Me.Label89)
        Me._page5_3tenawase.Controls.Add(Me.Label90)
        Me._page5_3tenawase.Controls.Add(Me.Label91)
        Me._page5_3tenawase.Controls.Add(Me.Label92)
        Me._page5_3tenawase.Location = New System.Drawing.Point(4, 22)
        Me._page5_3tenawase.Name = "_page5_3tenawase"
        Me._page5_3tenawase.Size = New System.Drawing.Size(470, 262)
        Me._page5_3tenawase.TabIndex = 7
        Me._page5_3tenawase.Text = "3点合わせ"
        Me._page5_3tenawase.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(20, 188)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(135, 12)
        Me.Label33.TabIndex = 151
        Me.Label33.Text = "3点で描く平面を合わせます"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.BackColor = System.Drawing.SystemColors.Control
        Me.Label97.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label97.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label97.Location = New System.Drawing.Point(30, 156)
        Me.Label97.Name = "Label97"
        Me.Label97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label97.Size = New System.Drawing.Size(18, 12)
        Me.Label97.TabIndex = 150
        Me.Label97.Text = "P3"
        '
        '_page5_btndst3
        '
        Me._page5_btndst3.Location = New System.Drawing.Point(381, 151)
        Me._page5_btndst3.Name = "_page5_btndst3"
        Me._page5_btndst3.Size = New System.Drawing.Size(75, 23)
        Me._page5_btndst3.TabIndex = 23
        Me._page5_btndst3.Text = "*"
        Me._page5_btndst3.UseVisualStyleBackColor = True
        '
        '_page5_dstZ3
        '
        Me._page5_dstZ3.AcceptsReturn = True
        Me._page5_dstZ3.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstZ3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstZ3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstZ3.Location = New System.Drawing.Point(294, 153)
        Me._page5_dstZ3.MaxLength = 0
        Me._page5_dstZ3.Name = "_page5_dstZ3"
        Me._page5_dstZ3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstZ3.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstZ3.TabIndex = 17
        Me._page5_dstZ3.Text = "0"
        Me._page5_dstZ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstY3
        '
        Me._page5_dstY3.AcceptsReturn = True
        Me._page5_dstY3.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstY3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstY3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstY3.Location = New System.Drawing.Point(190, 153)
        Me._page5_dstY3.MaxLength = 0
        Me._page5_dstY3.Name = "_page5_dstY3"
        Me._page5_dstY3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstY3.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstY3.TabIndex = 16
        Me._page5_dstY3.Text = "0"
        Me._page5_dstY3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstX3
        '
        Me._page5_dstX3.AcceptsReturn = True
        Me._page5_dstX3.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstX3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstX3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page5_dstX3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstX3.Location = New System.Drawing.Point(86, 153)
        Me._page5_dstX3.MaxLength = 0
        Me._page5_dstX3.Name = "_page5_dstX3"
        Me._page5_dstX3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstX3.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstX3.TabIndex = 15
        Me._page5_dstX3.Text = "0"
        Me._page5_dstX3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcZ3
        '
        Me._page5_srcZ3.AcceptsReturn = True
        Me._page5_srcZ3.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcZ3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcZ3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcZ3.Location = New System.Drawing.Point(295, 67)
        Me._page5_srcZ3.MaxLength = 0
        Me._page5_srcZ3.Name = "_page5_srcZ3"
        Me._page5_srcZ3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcZ3.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcZ3.TabIndex = 8
        Me._page5_srcZ3.Text = "0"
        Me._page5_srcZ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcY3
        '
        Me._page5_srcY3.AcceptsReturn = True
        Me._page5_srcY3.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcY3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcY3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcY3.Location = New System.Drawing.Point(191, 67)
        Me._page5_srcY3.MaxLength = 0
        Me._page5_srcY3.Name = "_page5_srcY3"
        Me._page5_srcY3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcY3.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcY3.TabIndex = 7
        Me._page5_srcY3.Text = "0"
        Me._page5_srcY3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcX3
        '
        Me._page5_srcX3.AcceptsReturn = True
        Me._page5_srcX3.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcX3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcX3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page5_srcX3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcX3.Location = New System.Drawing.Point(87, 67)
        Me._page5_srcX3.MaxLength = 0
        Me._page5_srcX3.Name = "_page5_srcX3"
        Me._page5_srcX3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcX3.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcX3.TabIndex = 6
        Me._page5_srcX3.Text = "0"
        Me._page5_srcX3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstZ2
        '
        Me._page5_dstZ2.AcceptsReturn = True
        Me._page5_dstZ2.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstZ2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstZ2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstZ2.Location = New System.Drawing.Point(294, 131)
        Me._page5_dstZ2.MaxLength = 0
        Me._page5_dstZ2.Name = "_page5_dstZ2"
        Me._page5_dstZ2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstZ2.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstZ2.TabIndex = 14
        Me._page5_dstZ2.Text = "0"
        Me._page5_dstZ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstY2
        '
        Me._page5_dstY2.AcceptsReturn = True
        Me._page5_dstY2.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstY2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstY2.Location = New System.Drawing.Point(190, 131)
        Me._page5_dstY2.MaxLength = 0
        Me._page5_dstY2.Name = "_page5_dstY2"
        Me._page5_dstY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstY2.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstY2.TabIndex = 13
        Me._page5_dstY2.Text = "0"
        Me._page5_dstY2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstX2
        '
        Me._page5_dstX2.AcceptsReturn = True
        Me._page5_dstX2.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstX2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstX2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page5_dstX2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstX2.Location = New System.Drawing.Point(86, 131)
        Me._page5_dstX2.MaxLength = 0
        Me._page5_dstX2.Name = "_page5_dstX2"
        Me._page5_dstX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstX2.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstX2.TabIndex = 12
        Me._page5_dstX2.Text = "0"
        Me._page5_dstX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcZ2
        '
        Me._page5_srcZ2.AcceptsReturn = True
        Me._page5_srcZ2.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcZ2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcZ2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcZ2.Location = New System.Drawing.Point(295, 45)
        Me._page5_srcZ2.MaxLength = 0
        Me._page5_srcZ2.Name = "_page5_srcZ2"
        Me._page5_srcZ2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcZ2.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcZ2.TabIndex = 5
        Me._page5_srcZ2.Text = "0"
        Me._page5_srcZ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcY2
        '
        Me._page5_srcY2.AcceptsReturn = True
        Me._page5_srcY2.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcY2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcY2.Location = New System.Drawing.Point(191, 45)
        Me._page5_srcY2.MaxLength = 0
        Me._page5_srcY2.Name = "_page5_srcY2"
        Me._page5_srcY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcY2.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcY2.TabIndex = 4
        Me._page5_srcY2.Text = "0"
        Me._page5_srcY2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcX2
        '
        Me._page5_srcX2.AcceptsReturn = True
        Me._page5_srcX2.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcX2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcX2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page5_srcX2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcX2.Location = New System.Drawing.Point(87, 45)
        Me._page5_srcX2.MaxLength = 0
        Me._page5_srcX2.Name = "_page5_srcX2"
        Me._page5_srcX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcX2.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcX2.TabIndex = 3
        Me._page5_srcX2.Text = "0"
        Me._page5_srcX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstZ1
        '
        Me._page5_dstZ1.AcceptsReturn = True
        Me._page5_dstZ1.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstZ1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstZ1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstZ1.Location = New System.Drawing.Point(294, 109)
        Me._page5_dstZ1.MaxLength = 0
        Me._page5_dstZ1.Name = "_page5_dstZ1"
        Me._page5_dstZ1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstZ1.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstZ1.TabIndex = 11
        Me._page5_dstZ1.Text = "0"
        Me._page5_dstZ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstY1
        '
        Me._page5_dstY1.AcceptsReturn = True
        Me._page5_dstY1.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstY1.Location = New System.Drawing.Point(190, 109)
        Me._page5_dstY1.MaxLength = 0
        Me._page5_dstY1.Name = "_page5_dstY1"
        Me._page5_dstY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstY1.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstY1.TabIndex = 10
        Me._page5_dstY1.Text = "0"
        Me._page5_dstY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_dstX1
        '
        Me._page5_dstX1.AcceptsReturn = True
        Me._page5_dstX1.BackColor = System.Drawing.SystemColors.Window
        Me._page5_dstX1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_dstX1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page5_dstX1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_dstX1.Location = New System.Drawing.Point(86, 109)
        Me._page5_dstX1.MaxLength = 0
        Me._page5_dstX1.Name = "_page5_dstX1"
        Me._page5_dstX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_dstX1.Size = New System.Drawing.Size(81, 19)
        Me._page5_dstX1.TabIndex = 9
        Me._page5_dstX1.Text = "0"
        Me._page5_dstX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcZ1
        '
        Me._page5_srcZ1.AcceptsReturn = True
        Me._page5_srcZ1.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcZ1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcZ1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcZ1.Location = New System.Drawing.Point(295, 23)
        Me._page5_srcZ1.MaxLength = 0
        Me._page5_srcZ1.Name = "_page5_srcZ1"
        Me._page5_srcZ1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcZ1.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcZ1.TabIndex = 2
        Me._page5_srcZ1.Text = "0"
        Me._page5_srcZ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcY1
        '
        Me._page5_srcY1.AcceptsReturn = True
        Me._page5_srcY1.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcY1.Location = New System.Drawing.Point(191, 23)
        Me._page5_srcY1.MaxLength = 0
        Me._page5_srcY1.Name = "_page5_srcY1"
        Me._page5_srcY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcY1.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcY1.TabIndex = 1
        Me._page5_srcY1.Text = "0"
        Me._page5_srcY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page5_srcX1
        '
        Me._page5_srcX1.AcceptsReturn = True
        Me._page5_srcX1.BackColor = System.Drawing.SystemColors.Window
        Me._page5_srcX1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page5_srcX1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page5_srcX1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page5_srcX1.Location = New System.Drawing.Point(87, 23)
        Me._page5_srcX1.MaxLength = 0
        Me._page5_srcX1.Name = "_page5_srcX1"
        Me._page5_srcX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page5_srcX1.Size = New System.Drawing.Size(81, 19)
        Me._page5_srcX1.TabIndex = 0
        Me._page5_srcX1.Text = "0"
        Me._page5_srcX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.BackColor = System.Drawing.SystemColors.Control
        Me.Label98.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label98.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label98.Location = New System.Drawing.Point(278, 156)
        Me.Label98.Name = "Label98"
        Me.Label98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label98.Size = New System.Drawing.Size(12, 12)
        Me.Label98.TabIndex = 143
        Me.Label98.Text = "Z"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.BackColor = System.Drawing.SystemColors.Control
        Me.Label99.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label99.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label99.Location = New System.Drawing.Point(174, 156)
        Me.Label99.Name = "Label99"
        Me.Label99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label99.Size = New System.Drawing.Size(12, 12)
        Me.Label99.TabIndex = 144
        Me.Label99.Text = "Y"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.BackColor = System.Drawing.SystemColors.Control
        Me.Label100.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label100.Location = New System.Drawing.Point(70, 156)
        Me.Label100.Name = "Label100"
        Me.Label100.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label100.Size = New System.Drawing.Size(12, 12)
        Me.Label100.TabIndex = 145
        Me.Label100.Text = "X"
        '
        '_page5_btnsrc3
        '
        Me._page5_btnsrc3.Location = New System.Drawing.Point(382, 65)
        Me._page5_btnsrc3.Name = "_page5_btnsrc3"
        Me._page5_btnsrc3.Size = New System.Drawing.Size(75, 23)
        Me._page5_btnsrc3.TabIndex = 20
        Me._page5_btnsrc3.Text = "*"
        Me._page5_btnsrc3.UseVisualStyleBackColor = True
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.SystemColors.Control
        Me.Label93.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label93.Location = New System.Drawing.Point(279, 70)
        Me.Label93.Name = "Label93"
        Me.Label93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label93.Size = New System.Drawing.Size(12, 12)
        Me.Label93.TabIndex = 136
        Me.Label93.Text = "Z"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.SystemColors.Control
        Me.Label94.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label94.Location = New System.Drawing.Point(175, 70)
        Me.Label94.Name = "Label94"
        Me.Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label94.Size = New System.Drawing.Size(12, 12)
        Me.Label94.TabIndex = 137
        Me.Label94.Text = "Y"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.BackColor = System.Drawing.SystemColors.Control
        Me.Label95.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label95.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label95.Location = New System.Drawing.Point(71, 70)
        Me.Label95.Name = "Label95"
        Me.Label95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label95.Size = New System.Drawing.Size(12, 12)
        Me.Label95.TabIndex = 138
        Me.Label95.Text = "X"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.BackColor = System.Drawing.SystemColors.Control
        Me.Label96.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label96.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label96.Location = New System.Drawing.Point(30, 70)
        Me.Label96.Name = "Label96"
        Me.Label96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label96.Size = New System.Drawing.Size(18, 12)
        Me.Label96.TabIndex = 135
        Me.Label96.Text = "P3"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.SystemColors.Control
        Me.Label75.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label75.Location = New System.Drawing.Point(30, 134)
        Me.Label75.Name = "Label75"
        Me.Label75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label75.Size = New System.Drawing.Size(18, 12)
        Me.Label75.TabIndex = 133
        Me.Label75.Text = "P2"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.SystemColors.Control
        Me.Label76.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label76.Location = New System.Drawing.Point(30, 112)
        Me.Label76.Name = "Label76"
        Me.Label76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label76.Size = New System.Drawing.Size(18, 12)
        Me.Label76.TabIndex = 134
        Me.Label76.Text = "P1"
        '
        '_page5_btndst2
        '
        Me._page5_btndst2.Location = New System.Drawing.Point(381, 129)
        Me._page5_btndst2.Name = "_page5_btndst2"
        Me._page5_btndst2.Size = New System.Drawing.Size(75, 23)
        Me._page5_btndst2.TabIndex = 22
        Me._page5_btndst2.Text = "*"
        Me._page5_btndst2.UseVisualStyleBackColor = True
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.SystemColors.Control
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(278, 134)
        Me.Label77.Name = "Label77"
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(12, 12)
        Me.Label77.TabIndex = 126
        Me.Label77.Text = "Z"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.SystemColors.Control
        Me.Label78.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label78.Location = New System.Drawing.Point(174, 134)
        Me.Label78.Name = "Label78"
        Me.Label78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label78.Size = New System.Drawing.Size(12, 12)
        Me.Label78.TabIndex = 127
        Me.Label78.Text = "Y"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.SystemColors.Control
        Me.Label79.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(70, 134)
        Me.Label79.Name = "Label79"
        Me.Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label79.Size = New System.Drawing.Size(12, 12)
        Me.Label79.TabIndex = 128
        Me.Label79.Text = "X"
        '
        '_page5_btnsrc2
        '
        Me._page5_btnsrc2.Location = New System.Drawing.Point(382, 43)
        Me._page5_btnsrc2.Name = "_page5_btnsrc2"
        Me._page5_btnsrc2.Size = New System.Drawing.Size(75, 23)
        Me._page5_btnsrc2.TabIndex = 19
        Me._page5_btnsrc2.Text = "*"
        Me._page5_btnsrc2.UseVisualStyleBackColor = True
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.SystemColors.Control
        Me.Label80.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label80.Location = New System.Drawing.Point(279, 48)
        Me.Label80.Name = "Label80"
        Me.Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label80.Size = New System.Drawing.Size(12, 12)
        Me.Label80.TabIndex = 119
        Me.Label80.Text = "Z"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.SystemColors.Control
        Me.Label81.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label81.Location = New System.Drawing.Point(175, 48)
        Me.Label81.Name = "Label81"
        Me.Label81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label81.Size = New System.Drawing.Size(12, 12)
        Me.Label81.TabIndex = 120
        Me.Label81.Text = "Y"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.SystemColors.Control
        Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(71, 48)
        Me.Label82.Name = "Label82"
        Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label82.Size = New System.Drawing.Size(12, 12)
        Me.Label82.TabIndex = 121
        Me.Label82.Text = "X"
        '
        '_page5_btnRev
        '
        Me._page5_btnRev.Location = New System.Drawing.Point(343, 231)
        Me._page5_btnRev.Name = "_page5_btnRev"
        Me._page5_btnRev.Size = New System.Drawing.Size(113, 23)
        Me._page5_btnRev.TabIndex = 25
        Me._page5_btnRev.Text = "反対方向"
        Me._page5_btnRev.UseVisualStyleBackColor = True
        '
        '_page5_btnOK
        '
        Me._page5_btnOK.Location = New System.Drawing.Point(343, 208)
        Me._page5_btnOK.Name = "_page5_btnOK"
        Me._page5_btnOK.Size = New System.Drawing.Size(113, 23)
        Me._page5_btnOK.TabIndex = 24
        Me._page5_btnOK.Text = "実行"
        Me._page5_btnOK.UseVisualStyleBackColor = True
        '
        '_page5_btndst1
        '
        Me._page5_btndst1.Location = New System.Drawing.Point(381, 107)
        Me._page5_btndst1.Name = "_page5_btndst1"
        Me._page5_btndst1.Size = New System.Drawing.Size(75, 23)
        Me._page5_btndst1.TabIndex = 21
        Me._page5_btndst1.Text = "*"
        Me._page5_btndst1.UseVisualStyleBackColor = True
        '
        '_page5_btnsrc1
        '
        Me._page5_btnsrc1.Location = New System.Drawing.Point(382, 21)
        Me._page5_btnsrc1.Name = "_page5_btnsrc1"
        Me._page5_btnsrc1.Size = New System.Drawing.Size(75, 23)
        Me._page5_btnsrc1.TabIndex = 18
        Me._page5_btnsrc1.Text = "*"
        Me._page5_btnsrc1.UseVisualStyleBackColor = True
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.SystemColors.Control
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label83.Location = New System.Drawing.Point(278, 112)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(12, 12)
        Me.Label83.TabIndex = 110
        Me.Label83.Text = "Z"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.SystemColors.Control
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label84.Location = New System.Drawing.Point(174, 112)
        Me.Label84.Name = "Label84"
        Me.Label84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label84.Size = New System.Drawing.Size(12, 12)
        Me.Label84.TabIndex = 111
        Me.Label84.Text = "Y"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.SystemColors.Control
        Me.Label85.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label85.Location = New System.Drawing.Point(70, 112)
        Me.Label85.Name = "Label85"
        Me.Label85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label85.Size = New System.Drawing.Size(12, 12)
        Me.Label85.TabIndex = 112
        Me.Label85.Text = "X"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.SystemColors.Control
        Me.Label86.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label86.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label86.Location = New System.Drawing.Point(7, 94)
        Me.Label86.Name = "Label86"
        Me.Label86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label86.Size = New System.Drawing.Size(41, 12)
        Me.Label86.TabIndex = 109
        Me.Label86.Text = "移動先"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.SystemColors.Control
        Me.Label87.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label87.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label87.Location = New System.Drawing.Point(6, 8)
        Me.Label87.Name = "Label87"
        Me.Label87.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label87.Size = New System.Drawing.Size(41, 12)
        Me.Label87.TabIndex = 108
        Me.Label87.Text = "移動元"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.SystemColors.Control
        Me.Label88.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label88.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label88.Location = New System.Drawing.Point(279, 26)
        Me.Label88.Name = "Label88"
        Me.Label88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label88.Size = New System.Drawing.Size(12, 12)
        Me.Label88.TabIndex = 100
        Me.Label88.Text = "Z"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.SystemColors.Control
        Me.Label89.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label89.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label89.Location = New System.Drawing.Point(175, 26)
        Me.Label89.Name = "Label89"
        Me.Label89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label89.Size = New System.Drawing.Size(12, 12)
        Me.Label89.TabIndex = 101
        Me.Label89.Text = "Y"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.SystemColors.Control
        Me.Label90.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label90.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label90.Location = New System.Drawing.Point(30, 48)
        Me.Label90.Name = "Label90"
        Me.Label90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label90.Size = New System.Drawing.Size(18, 12)
        Me.Label90.TabIndex = 104
        Me.Label90.Text = "P2"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.SystemColors.Control
        Me.Label91.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label91.Location = New System.Drawing.Point(30, 26)
        Me.Label91.Name = "Label91"
        Me.Label91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label91.Size = New System.Drawing.Size(18, 12)
        Me.Label91.TabIndex = 103
        Me.Label91.Text = "P1"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.SystemColors.Control
        Me.Label92.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label92.Location = New System.Drawing.Point(71, 26)
        Me.Label92.Name = "Label92"
        Me.Label92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label92.Size = New System.Drawing.Size(12, 12)
        Me.Label92.TabIndex = 102
        Me.Label92.Text = "X"
        '
        '_page4_2tenawase
        '
        Me._page4_2tenawase.Controls.Add(Me.Label32)
        Me._page4_2tenawase.Controls.Add(Me.Label73)
        Me._page4_2tenawase.Controls.Add(Me.Label74)
        Me._page4_2tenawase.Controls.Add(Me._page4_btndst2)
        Me._page4_2tenawase.Controls.Add(Me._page4_dstZ2)
        Me._page4_2tenawase.Controls.Add(Me._page4_dstY2)
        Me._page4_2tenawase.Controls.Add(Me._page4_dstX2)
        Me._page4_2tenawase.Controls.Add(Me._page4_srcZ2)
        Me._page4_2tenawase.Controls.Add(Me._page4_srcY2)
        Me._page4_2tenawase.Controls.Add(Me._page4_srcX2)
        Me._page4_2tenawase.Controls.Add(Me._page4_dstZ1)
        Me._page4_2tenawase.Controls.Add(Me._page4_dstY1)
        Me._page4_2tenawase.Controls.Add(Me._page4_dstX1)
        Me._page4_2tenawase.Controls.Add(Me._page4_srcZ1)
        Me._page4_2tenawase.Controls.Add(Me._page4_srcY1)
        Me._page4_2tenawase.Controls.Add(Me._page4_srcX1)
        Me._page4_2tenawase.Controls.Add(Me.Label69)
        Me._page4_2tenawase.Controls.Add(Me.Label70)
        Me._page4_2tenawase.Controls.Add(Me.Label71)
        Me._page4_2tenawase.Controls.Add(Me._page4_btnsrc2)
        Me._page4_2tenawase.Controls.Add(Me.Label66)
        Me._page4_2tenawase.Controls.Add(Me.Label67)
        Me._page4_2tenawase.Controls.Add(Me.Label68)
        Me._page4_2tenawase.Controls.Add(Me._page4_btnRev)
        Me._page4_2tenawase.Controls.Add(Me._page4_btnOK)
        Me._page4_2tenawase.Controls.Add(Me._page4_btndst1)
        Me._page4_2tenawase.Controls.Add(Me._page4_btnsrc1)
        Me._page4_2tenawase.Controls.Add(Me.Label58)
        Me._page4_2tenawase.Controls.Add(Me.Label59)
        Me._page4_2tenawase.Controls.Add(Me.Label60)
        Me._page4_2tenawase.Controls.Add(Me.Label61)
        Me._page4_2tenawase.Controls.Add(Me.Label62)
        Me._page4_2tenawase.Controls.Add(Me.Label63)
        Me._page4_2tenawase.Controls.Add(Me.Label64)
        Me._page4_2tenawase.Controls.Add(Me.Label72)
        Me._page4_2tenawase.Controls.Add(Me.Label57)
        Me._page4_2tenawase.Controls.Add(Me.Label65)
        Me._page4_2tenawase.Location = New System.Drawing.Point(4, 22)
        Me._page4_2tenawase.Name = "_page4_2tenawase"
        Me._page4_2tenawase.Size = New System.Drawing.Size(470, 262)
        Me._page4_2tenawase.TabIndex = 6
        Me._page4_2tenawase.Text = "2点合わせ"
        Me._page4_2tenawase.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(25, 160)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(135, 12)
        Me.Label32.TabIndex = 100
        Me.Label32.Text = "2点で描く直線を合わせます"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.SystemColors.Control
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(25, 126)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(18, 12)
        Me.Label73.TabIndex = 98
        Me.Label73.Text = "P2"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.SystemColors.Control
        Me.Label74.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(25, 104)
        Me.Label74.Name = "Label74"
        Me.Label74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label74.Size = New System.Drawing.Size(18, 12)
        Me.Label74.TabIndex = 99
        Me.Label74.Text = "P1"
        '
        '_page4_btndst2
        '
        Me._page4_btndst2.Location = New System.Drawing.Point(376, 121)
        Me._page4_btndst2.Name = "_page4_btndst2"
        Me._page4_btndst2.Size = New System.Drawing.Size(75, 23)
        Me._page4_btndst2.TabIndex = 15
        Me._page4_btndst2.Text = "*"
        Me._page4_btndst2.UseVisualStyleBackColor = True
        '
        '_page4_dstZ2
        '
        Me._page4_dstZ2.AcceptsReturn = True
        Me._page4_dstZ2.BackColor = System.Drawing.SystemColors.Window
        Me._page4_dstZ2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_dstZ2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_dstZ2.Location = New System.Drawing.Point(289, 123)
        Me._page4_dstZ2.MaxLength = 0
        Me._page4_dstZ2.Name = "_page4_dstZ2"
        Me._page4_dstZ2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_dstZ2.Size = New System.Drawing.Size(81, 19)
        Me._page4_dstZ2.TabIndex = 11
        Me._page4_dstZ2.Text = "0"
        Me._page4_dstZ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_dstY2
        '
        Me._page4_dstY2.AcceptsReturn = True
        Me._page4_dstY2.BackColor = System.Drawing.SystemColors.Window
        Me._page4_dstY2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_dstY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_dstY2.Location = New System.Drawing.Point(185, 123)
        Me._page4_dstY2.MaxLength = 0
        Me._page4_dstY2.Name = "_page4_dstY2"
        Me._page4_dstY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_dstY2.Size = New System.Drawing.Size(81, 19)
        Me._page4_dstY2.TabIndex = 10
        Me._page4_dstY2.Text = "0"
        Me._page4_dstY2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_dstX2
        '
        Me._page4_dstX2.AcceptsReturn = True
        Me._page4_dstX2.BackColor = System.Drawing.SystemColors.Window
        Me._page4_dstX2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_dstX2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page4_dstX2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_dstX2.Location = New System.Drawing.Point(81, 123)
        Me._page4_dstX2.MaxLength = 0
        Me._page4_dstX2.Name = "_page4_dstX2"
        Me._page4_dstX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_dstX2.Size = New System.Drawing.Size(81, 19)
        Me._page4_dstX2.TabIndex = 9
        Me._page4_dstX2.Text = "0"
        Me._page4_dstX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_srcZ2
        '
        Me._page4_srcZ2.AcceptsReturn = True
        Me._page4_srcZ2.BackColor = System.Drawing.SystemColors.Window
        Me._page4_srcZ2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_srcZ2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_srcZ2.Location = New System.Drawing.Point(290, 57)
        Me._page4_srcZ2.MaxLength = 0
        Me._page4_srcZ2.Name = "_page4_srcZ2"
        Me._page4_srcZ2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_srcZ2.Size = New System.Drawing.Size(81, 19)
        Me._page4_srcZ2.TabIndex = 5
        Me._page4_srcZ2.Text = "0"
        Me._page4_srcZ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_srcY2
        '
        Me._page4_srcY2.AcceptsReturn = True
        Me._page4_srcY2.BackColor = System.Drawing.SystemColors.Window
        Me._page4_srcY2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_srcY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_srcY2.Location = New System.Drawing.Point(186, 57)
        Me._page4_srcY2.MaxLength = 0
        Me._page4_srcY2.Name = "_page4_srcY2"
        Me._page4_srcY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_srcY2.Size = New System.Drawing.Size(81, 19)
        Me._page4_srcY2.TabIndex = 4
        Me._page4_srcY2.Text = "0"
        Me._page4_srcY2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_srcX2
        '
        Me._page4_srcX2.AcceptsReturn = True
        Me._page4_srcX2.BackColor = System.Drawing.SystemColors.Window
        Me._page4_srcX2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_srcX2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page4_srcX2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_srcX2.Location = New System.Drawing.Point(82, 57)
        Me._page4_srcX2.MaxLength = 0
        Me._page4_srcX2.Name = "_page4_srcX2"
        Me._page4_srcX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_srcX2.Size = New System.Drawing.Size(81, 19)
        Me._page4_srcX2.TabIndex = 3
        Me._page4_srcX2.Text = "0"
        Me._page4_srcX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_dstZ1
        '
        Me._page4_dstZ1.AcceptsReturn = True
        Me._page4_dstZ1.BackColor = System.Drawing.SystemColors.Window
        Me._page4_dstZ1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_dstZ1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_dstZ1.Location = New System.Drawing.Point(289, 101)
        Me._page4_dstZ1.MaxLength = 0
        Me._page4_dstZ1.Name = "_page4_dstZ1"
        Me._page4_dstZ1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_dstZ1.Size = New System.Drawing.Size(81, 19)
        Me._page4_dstZ1.TabIndex = 8
        Me._page4_dstZ1.Text = "0"
        Me._page4_dstZ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_dstY1
        '
        Me._page4_dstY1.AcceptsReturn = True
        Me._page4_dstY1.BackColor = System.Drawing.SystemColors.Window
        Me._page4_dstY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_dstY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_dstY1.Location = New System.Drawing.Point(185, 101)
        Me._page4_dstY1.MaxLength = 0
        Me._page4_dstY1.Name = "_page4_dstY1"
        Me._page4_dstY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_dstY1.Size = New System.Drawing.Size(81, 19)
        Me._page4_dstY1.TabIndex = 7
        Me._page4_dstY1.Text = "0"
        Me._page4_dstY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_dstX1
        '
        Me._page4_dstX1.AcceptsReturn = True
        Me._page4_dstX1.BackColor = System.Drawing.SystemColors.Window
        Me._page4_dstX1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_dstX1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page4_dstX1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_dstX1.Location = New System.Drawing.Point(81, 101)
        Me._page4_dstX1.MaxLength = 0
        Me._page4_dstX1.Name = "_page4_dstX1"
        Me._page4_dstX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_dstX1.Size = New System.Drawing.Size(81, 19)
        Me._page4_dstX1.TabIndex = 6
        Me._page4_dstX1.Text = "0"
        Me._page4_dstX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_srcZ1
        '
        Me._page4_srcZ1.AcceptsReturn = True
        Me._page4_srcZ1.BackColor = System.Drawing.SystemColors.Window
        Me._page4_srcZ1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_srcZ1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_srcZ1.Location = New System.Drawing.Point(290, 35)
        Me._page4_srcZ1.MaxLength = 0
        Me._page4_srcZ1.Name = "_page4_srcZ1"
        Me._page4_srcZ1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_srcZ1.Size = New System.Drawing.Size(81, 19)
        Me._page4_srcZ1.TabIndex = 2
        Me._page4_srcZ1.Text = "0"
        Me._page4_srcZ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_srcY1
        '
        Me._page4_srcY1.AcceptsReturn = True
        Me._page4_srcY1.BackColor = System.Drawing.SystemColors.Window
        Me._page4_srcY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_srcY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_srcY1.Location = New System.Drawing.Point(186, 35)
        Me._page4_srcY1.MaxLength = 0
        Me._page4_srcY1.Name = "_page4_srcY1"
        Me._page4_srcY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_srcY1.Size = New System.Drawing.Size(81, 19)
        Me._page4_srcY1.TabIndex = 1
        Me._page4_srcY1.Text = "0"
        Me._page4_srcY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page4_srcX1
        '
        Me._page4_srcX1.AcceptsReturn = True
        Me._page4_srcX1.BackColor = System.Drawing.SystemColors.Window
        Me._page4_srcX1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page4_srcX1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page4_srcX1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page4_srcX1.Location = New System.Drawing.Point(82, 35)
        Me._page4_srcX1.MaxLength = 0
        Me._page4_srcX1.Name = "_page4_srcX1"
        Me._page4_srcX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page4_srcX1.Size = New System.Drawing.Size(81, 19)
        Me._page4_srcX1.TabIndex = 0
        Me._page4_srcX1.Text = "0"
        Me._page4_srcX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.SystemColors.Control
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(273, 126)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(12, 12)
        Me.Label69.TabIndex = 91
        Me.Label69.Text = "Z"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.SystemColors.Control
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(169, 126)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(12, 12)
        Me.Label70.TabIndex = 92
        Me.Label70.Text = "Y"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.SystemColors.Control
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(65, 126)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(12, 12)
        Me.Label71.TabIndex = 93
        Me.Label71.Text = "X"
        '
        '_page4_btnsrc2
        '
        Me._page4_btnsrc2.Location = New System.Drawing.Point(377, 55)
        Me._page4_btnsrc2.Name = "_page4_btnsrc2"
        Me._page4_btnsrc2.Size = New System.Drawing.Size(75, 23)
        Me._page4_btnsrc2.TabIndex = 13
        Me._page4_btnsrc2.Text = "*"
        Me._page4_btnsrc2.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.SystemColors.Control
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(274, 60)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(12, 12)
        Me.Label66.TabIndex = 84
        Me.Label66.Text = "Z"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.SystemColors.Control
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(170, 60)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(12, 12)
        Me.Label67.TabIndex = 85
        Me.Label67.Text = "Y"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.SystemColors.Control
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(66, 60)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(12, 12)
        Me.Label68.TabIndex = 86
        Me.Label68.Text = "X"
        '
        '_page4_btnRev
        '
        Me._page4_btnRev.Location = New System.Drawing.Point(343, 227)
        Me._page4_btnRev.Name = "_page4_btnRev"
        Me._page4_btnRev.Size = New System.Drawing.Size(108, 23)
        Me._page4_btnRev.TabIndex = 17
        Me._page4_btnRev.Text = "反対方向"
        Me._page4_btnRev.UseVisualStyleBackColor = True
        '
        '_page4_btnOK
        '
        Me._page4_btnOK.Location = New System.Drawing.Point(343, 203)
        Me._page4_btnOK.Name = "_page4_btnOK"
        Me._page4_btnOK.Size = New System.Drawing.Size(108, 23)
        Me._page4_btnOK.TabIndex = 16
        Me._page4_btnOK.Text = "実行"
        Me._page4_btnOK.UseVisualStyleBackColor = True
        '
        '_page4_btndst1
        '
        Me._page4_btndst1.Location = New System.Drawing.Point(376, 99)
        Me._page4_btndst1.Name = "_page4_btndst1"
        Me._page4_btndst1.Size = New System.Drawing.Size(75, 23)
        Me._page4_btndst1.TabIndex = 14
        Me._page4_btndst1.Text = "*"
        Me._page4_btndst1.UseVisualStyleBackColor = True
        '
        '_page4_btnsrc1
        '
        Me._page4_btnsrc1.Location = New System.Drawing.Point(377, 33)
        Me._page4_btnsrc1.Name = "_page4_btnsrc1"
        Me._page4_btnsrc1.Size = New System.Drawing.Size(75, 23)
        Me._page4_btnsrc1.TabIndex = 12
        Me._page4_btnsrc1.Text = "*"
        Me._page4_btnsrc1.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.SystemColors.Control
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(273, 104)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(12, 12)
        Me.Label58.TabIndex = 74
        Me.Label58.Text = "Z"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.SystemColors.Control
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(169, 104)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(12, 12)
        Me.Label59.TabIndex = 75
        Me.Label59.Text = "Y"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.SystemColors.Control
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(65, 104)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(12, 12)
        Me.Label60.TabIndex = 76
        Me.Label60.Text = "X"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.SystemColors.Control
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(8, 86)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(41, 12)
        Me.Label61.TabIndex = 73
        Me.Label61.Text = "移動先"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.SystemColors.Control
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(7, 19)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(41, 12)
        Me.Label62.TabIndex = 72
        Me.Label62.Text = "移動元"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.SystemColors.Control
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(274, 38)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(12, 12)
        Me.Label63.TabIndex = 66
        Me.Label63.Text = "Z"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.SystemColors.Control
        Me.Label64.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(170, 38)
        Me.Label64.Name = "Label64"
        Me.Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label64.Size = New System.Drawing.Size(12, 12)
        Me.Label64.TabIndex = 67
        Me.Label64.Text = "Y"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.SystemColors.Control
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(25, 60)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(18, 12)
        Me.Label72.TabIndex = 68
        Me.Label72.Text = "P2"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.SystemColors.Control
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(25, 38)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(18, 12)
        Me.Label57.TabIndex = 68
        Me.Label57.Text = "P1"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.SystemColors.Control
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(66, 38)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(12, 12)
        Me.Label65.TabIndex = 68
        Me.Label65.Text = "X"
        '
        '_page3_1tenawase
        '
        Me._page3_1tenawase.Controls.Add(Me._page3_rdo4)
        Me._page3_1tenawase.Controls.Add(Me._page3_rdo3)
        Me._page3_1tenawase.Controls.Add(Me._page3_rdo2)
        Me._page3_1tenawase.Controls.Add(Me._page3_rdo1)
        Me._page3_1tenawase.Controls.Add(Me.Label21)
        Me._page3_1tenawase.Controls.Add(Me._page3_btnRev)
        Me._page3_1tenawase.Controls.Add(Me._page3_btnOK)
        Me._page3_1tenawase.Controls.Add(Me._page3_btndst1)
        Me._page3_1tenawase.Controls.Add(Me._page3_btnsrc1)
        Me._page3_1tenawase.Controls.Add(Me._page3_dstZ1)
        Me._page3_1tenawase.Controls.Add(Me._page3_dstY1)
        Me._page3_1tenawase.Controls.Add(Me._page3_dstX1)
        Me._page3_1tenawase.Controls.Add(Me._page3_srcZ1)
        Me._page3_1tenawase.Controls.Add(Me._page3_srcY1)
        Me._page3_1tenawase.Controls.Add(Me._page3_srcX1)
        Me._page3_1tenawase.Controls.Add(Me._page3_lbl6)
        Me._page3_1tenawase.Controls.Add(Me._page3_lbl5)
        Me._page3_1tenawase.Controls.Add(Me._page3_lbl4)
        Me._page3_1tenawase.Controls.Add(Me.Label2)
        Me._page3_1tenawase.Controls.Add(Me.Label1)
        Me._page3_1tenawase.Controls.Add(Me._page3_lbl3)
        Me._page3_1tenawase.Controls.Add(Me._page3_lbl2)
        Me._page3_1tenawase.Controls.Add(Me._page3_lbl1)
        Me._page3_1tenawase.Location = New System.Drawing.Point(4, 22)
        Me._page3_1tenawase.Name = "_page3_1tenawase"
        Me._page3_1tenawase.Padding = New System.Windows.Forms.Padding(3)
        Me._page3_1tenawase.Size = New System.Drawing.Size(470, 262)
        Me._page3_1tenawase.TabIndex = 0
        Me._page3_1tenawase.Text = "1点合わせ"
        Me._page3_1tenawase.UseVisualStyleBackColor = True
        '
        '_page3_rdo4
        '
        Me._page3_rdo4.AutoSize = True
        Me._page3_rdo4.Location = New System.Drawing.Point(289, 231)
        Me._page3_rdo4.Name = "_page3_rdo4"
        Me._page3_rdo4.Size = New System.Drawing.Size(30, 16)
        Me._page3_rdo4.TabIndex = 69
        Me._page3_rdo4.Text = "Z"
        Me._page3_rdo4.UseVisualStyleBackColor = True
        '
        '_page3_rdo3
        '
        Me._page3_rdo3.AutoSize = True
        Me._page3_rdo3.Location = New System.Drawing.Point(289, 214)
        Me._page3_rdo3.Name = "_page3_rdo3"
        Me._page3_rdo3.Size = New System.Drawing.Size(30, 16)
        Me._page3_rdo3.TabIndex = 68
        Me._page3_rdo3.Text = "Y"
        Me._page3_rdo3.UseVisualStyleBackColor = True
        '
        '_page3_rdo2
        '
        Me._page3_rdo2.AutoSize = True
        Me._page3_rdo2.Location = New System.Drawing.Point(289, 197)
        Me._page3_rdo2.Name = "_page3_rdo2"
        Me._page3_rdo2.Size = New System.Drawing.Size(30, 16)
        Me._page3_rdo2.TabIndex = 67
        Me._page3_rdo2.Text = "X"
        Me._page3_rdo2.UseVisualStyleBackColor = True
        '
        '_page3_rdo1
        '
        Me._page3_rdo1.AutoSize = True
        Me._page3_rdo1.Checked = True
        Me._page3_rdo1.Location = New System.Drawing.Point(239, 197)
        Me._page3_rdo1.Name = "_page3_rdo1"
        Me._page3_rdo1.Size = New System.Drawing.Size(44, 16)
        Me._page3_rdo1.TabIndex = 66
        Me._page3_rdo1.TabStop = True
        Me._page3_rdo1.Text = "XYZ"
        Me._page3_rdo1.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(22, 136)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 12)
        Me.Label21.TabIndex = 65
        Me.Label21.Text = "点同士を合わせます"
        '
        '_page3_btnRev
        '
        Me._page3_btnRev.Location = New System.Drawing.Point(333, 223)
        Me._page3_btnRev.Name = "_page3_btnRev"
        Me._page3_btnRev.Size = New System.Drawing.Size(118, 23)
        Me._page3_btnRev.TabIndex = 9
        Me._page3_btnRev.Text = "反対方向"
        Me._page3_btnRev.UseVisualStyleBackColor = True
        '
        '_page3_btnOK
        '
        Me._page3_btnOK.Location = New System.Drawing.Point(333, 197)
        Me._page3_btnOK.Name = "_page3_btnOK"
        Me._page3_btnOK.Size = New System.Drawing.Size(118, 23)
        Me._page3_btnOK.TabIndex = 8
        Me._page3_btnOK.Text = "実行"
        Me._page3_btnOK.UseVisualStyleBackColor = True
        '
        '_page3_btndst1
        '
        Me._page3_btndst1.Location = New System.Drawing.Point(360, 87)
        Me._page3_btndst1.Name = "_page3_btndst1"
        Me._page3_btndst1.Size = New System.Drawing.Size(75, 23)
        Me._page3_btndst1.TabIndex = 7
        Me._page3_btndst1.Text = "*"
        Me._page3_btndst1.UseVisualStyleBackColor = True
        '
        '_page3_btnsrc1
        '
        Me._page3_btnsrc1.Location = New System.Drawing.Point(360, 34)
        Me._page3_btnsrc1.Name = "_page3_btnsrc1"
        Me._page3_btnsrc1.Size = New System.Drawing.Size(75, 23)
        Me._page3_btnsrc1.TabIndex = 6
        Me._page3_btnsrc1.Text = "*"
        Me._page3_btnsrc1.UseVisualStyleBackColor = True
        '
        '_page3_dstZ1
        '
        Me._page3_dstZ1.AcceptsReturn = True
        Me._page3_dstZ1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_dstZ1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_dstZ1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_dstZ1.Location = New System.Drawing.Point(273, 89)
        Me._page3_dstZ1.MaxLength = 0
        Me._page3_dstZ1.Name = "_page3_dstZ1"
        Me._page3_dstZ1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_dstZ1.Size = New System.Drawing.Size(81, 19)
        Me._page3_dstZ1.TabIndex = 5
        Me._page3_dstZ1.Text = "0"
        Me._page3_dstZ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_dstY1
        '
        Me._page3_dstY1.AcceptsReturn = True
        Me._page3_dstY1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_dstY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_dstY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_dstY1.Location = New System.Drawing.Point(169, 89)
        Me._page3_dstY1.MaxLength = 0
        Me._page3_dstY1.Name = "_page3_dstY1"
        Me._page3_dstY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_dstY1.Size = New System.Drawing.Size(81, 19)
        Me._page3_dstY1.TabIndex = 4
        Me._page3_dstY1.Text = "0"
        Me._page3_dstY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_dstX1
        '
        Me._page3_dstX1.AcceptsReturn = True
        Me._page3_dstX1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_dstX1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_dstX1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page3_dstX1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_dstX1.Location = New System.Drawing.Point(65, 89)
        Me._page3_dstX1.MaxLength = 0
        Me._page3_dstX1.Name = "_page3_dstX1"
        Me._page3_dstX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_dstX1.Size = New System.Drawing.Size(81, 19)
        Me._page3_dstX1.TabIndex = 3
        Me._page3_dstX1.Text = "0"
        Me._page3_dstX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_srcZ1
        '
        Me._page3_srcZ1.AcceptsReturn = True
        Me._page3_srcZ1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_srcZ1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_srcZ1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_srcZ1.Location = New System.Drawing.Point(273, 36)
        Me._page3_srcZ1.MaxLength = 0
        Me._page3_srcZ1.Name = "_page3_srcZ1"
        Me._page3_srcZ1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_srcZ1.Size = New System.Drawing.Size(81, 19)
        Me._page3_srcZ1.TabIndex = 2
        Me._page3_srcZ1.Text = "0"
        Me._page3_srcZ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_srcY1
        '
        Me._page3_srcY1.AcceptsReturn = True
        Me._page3_srcY1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_srcY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_srcY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_srcY1.Location = New System.Drawing.Point(169, 36)
        Me._page3_srcY1.MaxLength = 0
        Me._page3_srcY1.Name = "_page3_srcY1"
        Me._page3_srcY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_srcY1.Size = New System.Drawing.Size(81, 19)
        Me._page3_srcY1.TabIndex = 1
        Me._page3_srcY1.Text = "0"
        Me._page3_srcY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_srcX1
        '
        Me._page3_srcX1.AcceptsReturn = True
        Me._page3_srcX1.BackColor = System.Drawing.SystemColors.Window
        Me._page3_srcX1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page3_srcX1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page3_srcX1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page3_srcX1.Location = New System.Drawing.Point(65, 36)
        Me._page3_srcX1.MaxLength = 0
        Me._page3_srcX1.Name = "_page3_srcX1"
        Me._page3_srcX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_srcX1.Size = New System.Drawing.Size(81, 19)
        Me._page3_srcX1.TabIndex = 0
        Me._page3_srcX1.Text = "0"
        Me._page3_srcX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page3_lbl6
        '
        Me._page3_lbl6.AutoSize = True
        Me._page3_lbl6.BackColor = System.Drawing.SystemColors.Control
        Me._page3_lbl6.Cursor = System.Windows.Forms.Cursors.Default
        Me._page3_lbl6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._page3_lbl6.Location = New System.Drawing.Point(257, 92)
        Me._page3_lbl6.Name = "_page3_lbl6"
        Me._page3_lbl6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_lbl6.Size = New System.Drawing.Size(12, 12)
        Me._page3_lbl6.TabIndex = 55
        Me._page3_lbl6.Text = "Z"
        '
        '_page3_lbl5
        '
        Me._page3_lbl5.AutoSize = True
        Me._page3_lbl5.BackColor = System.Drawing.SystemColors.Control
        Me._page3_lbl5.Cursor = System.Windows.Forms.Cursors.Default
        Me._page3_lbl5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._page3_lbl5.Location = New System.Drawing.Point(153, 92)
        Me._page3_lbl5.Name = "_page3_lbl5"
        Me._page3_lbl5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_lbl5.Size = New System.Drawing.Size(12, 12)
        Me._page3_lbl5.TabIndex = 56
        Me._page3_lbl5.Text = "Y"
        '
        '_page3_lbl4
        '
        Me._page3_lbl4.AutoSize = True
        Me._page3_lbl4.BackColor = System.Drawing.SystemColors.Control
        Me._page3_lbl4.Cursor = System.Windows.Forms.Cursors.Default
        Me._page3_lbl4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._page3_lbl4.Location = New System.Drawing.Point(49, 92)
        Me._page3_lbl4.Name = "_page3_lbl4"
        Me._page3_lbl4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_lbl4.Size = New System.Drawing.Size(12, 12)
        Me._page3_lbl4.TabIndex = 57
        Me._page3_lbl4.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(22, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "移動先"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(22, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "移動元"
        '
        '_page3_lbl3
        '
        Me._page3_lbl3.AutoSize = True
        Me._page3_lbl3.BackColor = System.Drawing.SystemColors.Control
        Me._page3_lbl3.Cursor = System.Windows.Forms.Cursors.Default
        Me._page3_lbl3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._page3_lbl3.Location = New System.Drawing.Point(257, 39)
        Me._page3_lbl3.Name = "_page3_lbl3"
        Me._page3_lbl3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_lbl3.Size = New System.Drawing.Size(12, 12)
        Me._page3_lbl3.TabIndex = 47
        Me._page3_lbl3.Text = "Z"
        '
        '_page3_lbl2
        '
        Me._page3_lbl2.AutoSize = True
        Me._page3_lbl2.BackColor = System.Drawing.SystemColors.Control
        Me._page3_lbl2.Cursor = System.Windows.Forms.Cursors.Default
        Me._page3_lbl2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._page3_lbl2.Location = New System.Drawing.Point(153, 39)
        Me._page3_lbl2.Name = "_page3_lbl2"
        Me._page3_lbl2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_lbl2.Size = New System.Drawing.Size(12, 12)
        Me._page3_lbl2.TabIndex = 48
        Me._page3_lbl2.Text = "Y"
        '
        '_page3_lbl1
        '
        Me._page3_lbl1.AutoSize = True
        Me._page3_lbl1.BackColor = System.Drawing.SystemColors.Control
        Me._page3_lbl1.Cursor = System.Windows.Forms.Cursors.Default
        Me._page3_lbl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._page3_lbl1.Location = New System.Drawing.Point(49, 39)
        Me._page3_lbl1.Name = "_page3_lbl1"
        Me._page3_lbl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page3_lbl1.Size = New System.Drawing.Size(12, 12)
        Me._page3_lbl1.TabIndex = 49
        Me._page3_lbl1.Text = "X"
        '
        '_page2_Kaiten
        '
        Me._page2_Kaiten.Controls.Add(Me._lblRot_0)
        Me._page2_Kaiten.Controls.Add(Me._page2_btnRev)
        Me._page2_Kaiten.Controls.Add(Me._page2_btnOK)
        Me._page2_Kaiten.Controls.Add(Me._page2_btn2)
        Me._page2_Kaiten.Controls.Add(Me._page2_Cx)
        Me._page2_Kaiten.Controls.Add(Me._page2_btn1)
        Me._page2_Kaiten.Controls.Add(Me._lblRot_4)
        Me._page2_Kaiten.Controls.Add(Me._page2_Cz)
        Me._page2_Kaiten.Controls.Add(Me._lblRot_3)
        Me._page2_Kaiten.Controls.Add(Me._page2_Cy)
        Me._page2_Kaiten.Controls.Add(Me._lblRot_2)
        Me._page2_Kaiten.Controls.Add(Me._lblRot_1)
        Me._page2_Kaiten.Controls.Add(Me._txtRot_0)
        Me._page2_Kaiten.Controls.Add(Me.Label48)
        Me._page2_Kaiten.Controls.Add(Me._txtRot_1)
        Me._page2_Kaiten.Controls.Add(Me.Label47)
        Me._page2_Kaiten.Controls.Add(Me._txtRot_2)
        Me._page2_Kaiten.Controls.Add(Me.Label46)
        Me._page2_Kaiten.Location = New System.Drawing.Point(4, 22)
        Me._page2_Kaiten.Name = "_page2_Kaiten"
        Me._page2_Kaiten.Size = New System.Drawing.Size(470, 262)
        Me._page2_Kaiten.TabIndex = 4
        Me._page2_Kaiten.Text = "回転"
        Me._page2_Kaiten.UseVisualStyleBackColor = True
        '
        '_lblRot_0
        '
        Me._lblRot_0.AutoSize = True
        Me._lblRot_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_0.Location = New System.Drawing.Point(10, 100)
        Me._lblRot_0.Name = "_lblRot_0"
        Me._lblRot_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_0.Size = New System.Drawing.Size(53, 12)
        Me._lblRot_0.TabIndex = 21
        Me._lblRot_0.Text = "回転角度"
        '
        '_page2_btnRev
        '
        Me._page2_btnRev.Location = New System.Drawing.Point(345, 222)
        Me._page2_btnRev.Name = "_page2_btnRev"
        Me._page2_btnRev.Size = New System.Drawing.Size(111, 23)
        Me._page2_btnRev.TabIndex = 9
        Me._page2_btnRev.Text = "反対方向"
        Me._page2_btnRev.UseVisualStyleBackColor = True
        '
        '_page2_btnOK
        '
        Me._page2_btnOK.Location = New System.Drawing.Point(345, 196)
        Me._page2_btnOK.Name = "_page2_btnOK"
        Me._page2_btnOK.Size = New System.Drawing.Size(111, 23)
        Me._page2_btnOK.TabIndex = 8
        Me._page2_btnOK.Text = "実行"
        Me._page2_btnOK.UseVisualStyleBackColor = True
        '
        '_page2_btn2
        '
        Me._page2_btn2.Location = New System.Drawing.Point(345, 60)
        Me._page2_btn2.Name = "_page2_btn2"
        Me._page2_btn2.Size = New System.Drawing.Size(111, 23)
        Me._page2_btn2.TabIndex = 7
        Me._page2_btn2.Text = "モデル中心"
        Me._page2_btn2.UseVisualStyleBackColor = True
        '
        '_page2_Cx
        '
        Me._page2_Cx.AcceptsReturn = True
        Me._page2_Cx.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Cx.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Cx.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page2_Cx.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Cx.Location = New System.Drawing.Point(41, 36)
        Me._page2_Cx.MaxLength = 0
        Me._page2_Cx.Name = "_page2_Cx"
        Me._page2_Cx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Cx.Size = New System.Drawing.Size(81, 19)
        Me._page2_Cx.TabIndex = 0
        Me._page2_Cx.Text = "0"
        Me._page2_Cx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_btn1
        '
        Me._page2_btn1.Location = New System.Drawing.Point(345, 34)
        Me._page2_btn1.Name = "_page2_btn1"
        Me._page2_btn1.Size = New System.Drawing.Size(112, 23)
        Me._page2_btn1.TabIndex = 6
        Me._page2_btn1.Text = "*"
        Me._page2_btn1.UseVisualStyleBackColor = True
        '
        '_lblRot_4
        '
        Me._lblRot_4.AutoSize = True
        Me._lblRot_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_4.Location = New System.Drawing.Point(11, 16)
        Me._lblRot_4.Name = "_lblRot_4"
        Me._lblRot_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_4.Size = New System.Drawing.Size(53, 12)
        Me._lblRot_4.TabIndex = 20
        Me._lblRot_4.Text = "回転中心"
        '
        '_page2_Cz
        '
        Me._page2_Cz.AcceptsReturn = True
        Me._page2_Cz.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Cz.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Cz.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Cz.Location = New System.Drawing.Point(249, 36)
        Me._page2_Cz.MaxLength = 0
        Me._page2_Cz.Name = "_page2_Cz"
        Me._page2_Cz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Cz.Size = New System.Drawing.Size(81, 19)
        Me._page2_Cz.TabIndex = 2
        Me._page2_Cz.Text = "0"
        Me._page2_Cz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblRot_3
        '
        Me._lblRot_3.AutoSize = True
        Me._lblRot_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_3.Location = New System.Drawing.Point(233, 121)
        Me._lblRot_3.Name = "_lblRot_3"
        Me._lblRot_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_3.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_3.TabIndex = 22
        Me._lblRot_3.Text = "Z"
        '
        '_page2_Cy
        '
        Me._page2_Cy.AcceptsReturn = True
        Me._page2_Cy.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Cy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Cy.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Cy.Location = New System.Drawing.Point(145, 36)
        Me._page2_Cy.MaxLength = 0
        Me._page2_Cy.Name = "_page2_Cy"
        Me._page2_Cy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Cy.Size = New System.Drawing.Size(81, 19)
        Me._page2_Cy.TabIndex = 1
        Me._page2_Cy.Text = "0"
        Me._page2_Cy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblRot_2
        '
        Me._lblRot_2.AutoSize = True
        Me._lblRot_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_2.Location = New System.Drawing.Point(129, 121)
        Me._lblRot_2.Name = "_lblRot_2"
        Me._lblRot_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_2.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_2.TabIndex = 23
        Me._lblRot_2.Text = "Y"
        '
        '_lblRot_1
        '
        Me._lblRot_1.AutoSize = True
        Me._lblRot_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblRot_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblRot_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblRot_1.Location = New System.Drawing.Point(25, 121)
        Me._lblRot_1.Name = "_lblRot_1"
        Me._lblRot_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblRot_1.Size = New System.Drawing.Size(12, 12)
        Me._lblRot_1.TabIndex = 24
        Me._lblRot_1.Text = "X"
        '
        '_txtRot_0
        '
        Me._txtRot_0.AcceptsReturn = True
        Me._txtRot_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_0.Location = New System.Drawing.Point(41, 118)
        Me._txtRot_0.MaxLength = 0
        Me._txtRot_0.Name = "_txtRot_0"
        Me._txtRot_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_0.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_0.TabIndex = 3
        Me._txtRot_0.Text = "0"
        Me._txtRot_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(25, 39)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(12, 12)
        Me.Label48.TabIndex = 15
        Me.Label48.Text = "X"
        '
        '_txtRot_1
        '
        Me._txtRot_1.AcceptsReturn = True
        Me._txtRot_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_1.Location = New System.Drawing.Point(145, 118)
        Me._txtRot_1.MaxLength = 0
        Me._txtRot_1.Name = "_txtRot_1"
        Me._txtRot_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_1.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_1.TabIndex = 4
        Me._txtRot_1.Text = "0"
        Me._txtRot_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.SystemColors.Control
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(129, 39)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(12, 12)
        Me.Label47.TabIndex = 14
        Me.Label47.Text = "Y"
        '
        '_txtRot_2
        '
        Me._txtRot_2.AcceptsReturn = True
        Me._txtRot_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtRot_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtRot_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtRot_2.Location = New System.Drawing.Point(249, 118)
        Me._txtRot_2.MaxLength = 0
        Me._txtRot_2.Name = "_txtRot_2"
        Me._txtRot_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtRot_2.Size = New System.Drawing.Size(81, 19)
        Me._txtRot_2.TabIndex = 5
        Me._txtRot_2.Text = "0"
        Me._txtRot_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(233, 39)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(12, 12)
        Me.Label46.TabIndex = 13
        Me.Label46.Text = "Z"
        '
        '_page1_Heikou
        '
        Me._page1_Heikou.Controls.Add(Me._page1_fra)
        Me._page1_Heikou.Controls.Add(Me._txtTrans_0)
        Me._page1_Heikou.Controls.Add(Me._txtTrans_1)
        Me._page1_Heikou.Controls.Add(Me._page1_btnRev)
        Me._page1_Heikou.Controls.Add(Me._page1_btnOK)
        Me._page1_Heikou.Controls.Add(Me._txtTrans_2)
        Me._page1_Heikou.Controls.Add(Me._lblTrans_0)
        Me._page1_Heikou.Controls.Add(Me._lblTrans_2)
        Me._page1_Heikou.Controls.Add(Me._lblTrans_1)
        Me._page1_Heikou.Location = New System.Drawing.Point(4, 22)
        Me._page1_Heikou.Name = "_page1_Heikou"
        Me._page1_Heikou.Size = New System.Drawing.Size(470, 262)
        Me._page1_Heikou.TabIndex = 3
        Me._page1_Heikou.Text = "平行"
        Me._page1_Heikou.UseVisualStyleBackColor = True
        '
        '_page1_fra
        '
        Me._page1_fra.Controls.Add(Me._page1_box5)
        Me._page1_fra.Controls.Add(Me._page1_box3)
        Me._page1_fra.Controls.Add(Me._page1_box4)
        Me._page1_fra.Controls.Add(Me._page1_box1)
        Me._page1_fra.Controls.Add(Me._page1_box2)
        Me._page1_fra.Controls.Add(Me._page1_box0)
        Me._page1_fra.Controls.Add(Me._page1_lbl1)
        Me._page1_fra.Controls.Add(Me._page1_lbl0)
        Me._page1_fra.Controls.Add(Me.Label5)
        Me._page1_fra.Controls.Add(Me.Label4)
        Me._page1_fra.Controls.Add(Me.Label3)
        Me._page1_fra.Location = New System.Drawing.Point(17, 153)
        Me._page1_fra.Name = "_page1_fra"
        Me._page1_fra.Size = New System.Drawing.Size(351, 94)
        Me._page1_fra.TabIndex = 19
        Me._page1_fra.TabStop = False
        Me._page1_fra.Text = "Select Item Box"
        '
        '_page1_box5
        '
        Me._page1_box5.Location = New System.Drawing.Point(250, 37)
        Me._page1_box5.Name = "_page1_box5"
        Me._page1_box5.ReadOnly = True
        Me._page1_box5.Size = New System.Drawing.Size(81, 19)
        Me._page1_box5.TabIndex = 5
        Me._page1_box5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_box3
        '
        Me._page1_box3.Location = New System.Drawing.Point(163, 37)
        Me._page1_box3.Name = "_page1_box3"
        Me._page1_box3.ReadOnly = True
        Me._page1_box3.Size = New System.Drawing.Size(81, 19)
        Me._page1_box3.TabIndex = 5
        Me._page1_box3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_box4
        '
        Me._page1_box4.Location = New System.Drawing.Point(250, 60)
        Me._page1_box4.Name = "_page1_box4"
        Me._page1_box4.ReadOnly = True
        Me._page1_box4.Size = New System.Drawing.Size(81, 19)
        Me._page1_box4.TabIndex = 5
        Me._page1_box4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_box1
        '
        Me._page1_box1.Location = New System.Drawing.Point(76, 37)
        Me._page1_box1.Name = "_page1_box1"
        Me._page1_box1.ReadOnly = True
        Me._page1_box1.Size = New System.Drawing.Size(81, 19)
        Me._page1_box1.TabIndex = 5
        Me._page1_box1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_box2
        '
        Me._page1_box2.Location = New System.Drawing.Point(163, 60)
        Me._page1_box2.Name = "_page1_box2"
        Me._page1_box2.ReadOnly = True
        Me._page1_box2.Size = New System.Drawing.Size(81, 19)
        Me._page1_box2.TabIndex = 5
        Me._page1_box2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_box0
        '
        Me._page1_box0.Location = New System.Drawing.Point(76, 60)
        Me._page1_box0.Name = "_page1_box0"
        Me._page1_box0.ReadOnly = True
        Me._page1_box0.Size = New System.Drawing.Size(81, 19)
        Me._page1_box0.TabIndex = 5
        Me._page1_box0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_lbl1
        '
        Me._page1_lbl1.AutoSize = True
        Me._page1_lbl1.Location = New System.Drawing.Point(12, 41)
        Me._page1_lbl1.Name = "_page1_lbl1"
        Me._page1_lbl1.Size = New System.Drawing.Size(26, 12)
        Me._page1_lbl1.TabIndex = 4
        Me._page1_lbl1.Text = "Max"
        '
        '_page1_lbl0
        '
        Me._page1_lbl0.AutoSize = True
        Me._page1_lbl0.Location = New System.Drawing.Point(12, 64)
        Me._page1_lbl0.Name = "_page1_lbl0"
        Me._page1_lbl0.Size = New System.Drawing.Size(23, 12)
        Me._page1_lbl0.TabIndex = 3
        Me._page1_lbl0.Text = "Min"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(287, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 12)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Z"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(198, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Y"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(109, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "X"
        '
        '_txtTrans_0
        '
        Me._txtTrans_0.AcceptsReturn = True
        Me._txtTrans_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtTrans_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtTrans_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtTrans_0.Location = New System.Drawing.Point(31, 25)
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
        Me._txtTrans_1.Location = New System.Drawing.Point(135, 25)
        Me._txtTrans_1.MaxLength = 0
        Me._txtTrans_1.Name = "_txtTrans_1"
        Me._txtTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTrans_1.Size = New System.Drawing.Size(81, 19)
        Me._txtTrans_1.TabIndex = 1
        Me._txtTrans_1.Text = "0"
        Me._txtTrans_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_btnRev
        '
        Me._page1_btnRev.Location = New System.Drawing.Point(343, 54)
        Me._page1_btnRev.Name = "_page1_btnRev"
        Me._page1_btnRev.Size = New System.Drawing.Size(106, 23)
        Me._page1_btnRev.TabIndex = 4
        Me._page1_btnRev.Text = "反対方向"
        Me._page1_btnRev.UseVisualStyleBackColor = True
        '
        '_page1_btnOK
        '
        Me._page1_btnOK.Location = New System.Drawing.Point(343, 25)
        Me._page1_btnOK.Name = "_page1_btnOK"
        Me._page1_btnOK.Size = New System.Drawing.Size(106, 23)
        Me._page1_btnOK.TabIndex = 3
        Me._page1_btnOK.Text = "実行"
        Me._page1_btnOK.UseVisualStyleBackColor = True
        '
        '_txtTrans_2
        '
        Me._txtTrans_2.AcceptsReturn = True
        Me._txtTrans_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtTrans_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtTrans_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtTrans_2.Location = New System.Drawing.Point(239, 25)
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
        Me._lblTrans_0.Location = New System.Drawing.Point(15, 28)
        Me._lblTrans_0.Name = "_lblTrans_0"
        Me._lblTrans_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_0.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_0.TabIndex = 18
        Me._lblTrans_0.Text = "X"
        '
        '_lblTrans_2
        '
        Me._lblTrans_2.AutoSize = True
        Me._lblTrans_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_2.Location = New System.Drawing.Point(223, 28)
        Me._lblTrans_2.Name = "_lblTrans_2"
        Me._lblTrans_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_2.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_2.TabIndex = 16
        Me._lblTrans_2.Text = "Z"
        '
        '_lblTrans_1
        '
        Me._lblTrans_1.AutoSize = True
        Me._lblTrans_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_1.Location = New System.Drawing.Point(119, 28)
        Me._lblTrans_1.Name = "_lblTrans_1"
        Me._lblTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_1.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_1.TabIndex = 17
        Me._lblTrans_1.Text = "Y"
        '
        '_Tab
        '
        Me._Tab.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Tab.Controls.Add(Me._page1_Heikou)
        Me._Tab.Controls.Add(Me._page2_Kaiten)
        Me._Tab.Controls.Add(Me._page3_1tenawase)
        Me._Tab.Controls.Add(Me._page4_2tenawase)
        Me._Tab.Controls.Add(Me._page5_3tenawase)
        Me._Tab.Controls.Add(Me._page6_enchushin)
        Me._Tab.Controls.Add(Me._page7_chuten)
        Me._Tab.Location = New System.Drawing.Point(8, 8)
        Me._Tab.Name = "_Tab"
        Me._Tab.SelectedIndex = 0
        Me._Tab.Size = New System.Drawing.Size(478, 288)
        Me._Tab.TabIndex = 0
        '
        '_page6_Z5
        '
        Me._page6_Z5.AcceptsReturn = True
        Me._page6_Z5.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Z5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Z5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Z5.Location = New System.Drawing.Point(355, 229)
        Me._page6_Z5.MaxLength = 0
        Me._page6_Z5.Name = "_page6_Z5"
        Me._page6_Z5.ReadOnly = True
        Me._page6_Z5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Z5.Size = New System.Drawing.Size(81, 19)
        Me._page6_Z5.TabIndex = 115
        Me._page6_Z5.Text = "0"
        Me._page6_Z5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_Y5
        '
        Me._page6_Y5.AcceptsReturn = True
        Me._page6_Y5.BackColor = System.Drawing.SystemColors.Window
        Me._page6_Y5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_Y5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_Y5.Location = New System.Drawing.Point(252, 229)
        Me._page6_Y5.MaxLength = 0
        Me._page6_Y5.Name = "_page6_Y5"
        Me._page6_Y5.ReadOnly = True
        Me._page6_Y5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_Y5.Size = New System.Drawing.Size(81, 19)
        Me._page6_Y5.TabIndex = 114
        Me._page6_Y5.Text = "0"
        Me._page6_Y5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page6_X5
        '
        Me._page6_X5.AcceptsReturn = True
        Me._page6_X5.BackColor = System.Drawing.SystemColors.Window
        Me._page6_X5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page6_X5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page6_X5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page6_X5.Location = New System.Drawing.Point(147, 229)
        Me._page6_X5.MaxLength = 0
        Me._page6_X5.Name = "_page6_X5"
        Me._page6_X5.ReadOnly = True
        Me._page6_X5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page6_X5.Size = New System.Drawing.Size(81, 19)
        Me._page6_X5.TabIndex = 113
        Me._page6_X5.Text = "0"
        Me._page6_X5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(339, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(12, 12)
        Me.Label6.TabIndex = 110
        Me.Label6.Text = "Z"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(235, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(12, 12)
        Me.Label7.TabIndex = 111
        Me.Label7.Text = "Y"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(131, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(12, 12)
        Me.Label8.TabIndex = 112
        Me.Label8.Text = "X"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 109
        Me.Label9.Text = "円法線ベクトル"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(64, 230)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(41, 12)
        Me.Label18.TabIndex = 83
        Me.Label18.Text = "ベクトル"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(133, 230)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(12, 12)
        Me.Label19.TabIndex = 94
        Me.Label19.Text = "X"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(237, 230)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(12, 12)
        Me.Label20.TabIndex = 93
        Me.Label20.Text = "Y"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.SystemColors.Control
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(341, 230)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(12, 12)
        Me.Label35.TabIndex = 92
        Me.Label35.Text = "Z"
        '
        '_page7_X4
        '
        Me._page7_X4.AcceptsReturn = True
        Me._page7_X4.BackColor = System.Drawing.SystemColors.Window
        Me._page7_X4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_X4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me._page7_X4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_X4.Location = New System.Drawing.Point(149, 227)
        Me._page7_X4.MaxLength = 0
        Me._page7_X4.Name = "_page7_X4"
        Me._page7_X4.ReadOnly = True
        Me._page7_X4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_X4.Size = New System.Drawing.Size(81, 19)
        Me._page7_X4.TabIndex = 95
        Me._page7_X4.Text = "0"
        Me._page7_X4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_Y4
        '
        Me._page7_Y4.AcceptsReturn = True
        Me._page7_Y4.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Y4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Y4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Y4.Location = New System.Drawing.Point(253, 227)
        Me._page7_Y4.MaxLength = 0
        Me._page7_Y4.Name = "_page7_Y4"
        Me._page7_Y4.ReadOnly = True
        Me._page7_Y4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Y4.Size = New System.Drawing.Size(81, 19)
        Me._page7_Y4.TabIndex = 96
        Me._page7_Y4.Text = "0"
        Me._page7_Y4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page7_Z4
        '
        Me._page7_Z4.AcceptsReturn = True
        Me._page7_Z4.BackColor = System.Drawing.SystemColors.Window
        Me._page7_Z4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page7_Z4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page7_Z4.Location = New System.Drawing.Point(357, 227)
        Me._page7_Z4.MaxLength = 0
        Me._page7_Z4.Name = "_page7_Z4"
        Me._page7_Z4.ReadOnly = True
        Me._page7_Z4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page7_Z4.Size = New System.Drawing.Size(81, 19)
        Me._page7_Z4.TabIndex = 97
        Me._page7_Z4.Text = "0"
        Me._page7_Z4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmDetailAlign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 307)
        Me.Controls.Add(Me._Tab)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(508, 346)
        Me.MinimumSize = New System.Drawing.Size(508, 346)
        Me.Name = "frmDetailAlign"
        Me.Text = "frmDetailAlign"
        Me._page7_chuten.ResumeLayout(False)
        Me._page7_chuten.PerformLayout()
        Me._page6_enchushin.ResumeLayout(False)
        Me._page6_enchushin.PerformLayout()
        Me._page5_3tenawase.ResumeLayout(False)
        Me._page5_3tenawase.PerformLayout()
        Me._page4_2tenawase.ResumeLayout(False)
        Me._page4_2tenawase.PerformLayout()
        Me._page3_1tenawase.ResumeLayout(False)
        Me._page3_1tenawase.PerformLayout()
        Me._page2_Kaiten.ResumeLayout(False)
        Me._page2_Kaiten.PerformLayout()
        Me._page1_Heikou.ResumeLayout(False)
        Me._page1_Heikou.PerformLayout()
        Me._page1_fra.ResumeLayout(False)
        Me._page1_fra.PerformLayout()
        Me._Tab.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
