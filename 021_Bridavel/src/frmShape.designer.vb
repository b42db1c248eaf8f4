<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShape
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShape))
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me._page2_btnOK = New System.Windows.Forms.Button()
        Me._page2_btn = New System.Windows.Forms.Button()
        Me._page2_R = New System.Windows.Forms.TextBox()
        Me._page2_X = New System.Windows.Forms.TextBox()
        Me._page2_H = New System.Windows.Forms.TextBox()
        Me._page2_Y = New System.Windows.Forms.TextBox()
        Me._page2_Z = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._page1_btnOK = New System.Windows.Forms.Button()
        Me._page1_btn = New System.Windows.Forms.Button()
        Me._page1_X2 = New System.Windows.Forms.TextBox()
        Me._page1_X = New System.Windows.Forms.TextBox()
        Me._page1_Y2 = New System.Windows.Forms.TextBox()
        Me._page1_Z2 = New System.Windows.Forms.TextBox()
        Me._page1_Y = New System.Windows.Forms.TextBox()
        Me._page1_Z = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._lblTrans_0 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._lblTrans_1 = New System.Windows.Forms.Label()
        Me._lblTrans_2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me._page2_btnOK)
        Me.TabPage2.Controls.Add(Me._page2_btn)
        Me.TabPage2.Controls.Add(Me._page2_R)
        Me.TabPage2.Controls.Add(Me._page2_X)
        Me.TabPage2.Controls.Add(Me._page2_H)
        Me.TabPage2.Controls.Add(Me._page2_Y)
        Me.TabPage2.Controls.Add(Me._page2_Z)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(449, 113)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "シリンダ"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(12, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(34, 12)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "サイズ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 83
        Me.Label7.Text = "位置"
        '
        '_page2_btnOK
        '
        Me._page2_btnOK.Location = New System.Drawing.Point(347, 75)
        Me._page2_btnOK.Name = "_page2_btnOK"
        Me._page2_btnOK.Size = New System.Drawing.Size(75, 23)
        Me._page2_btnOK.TabIndex = 75
        Me._page2_btnOK.Text = "作成"
        Me._page2_btnOK.UseVisualStyleBackColor = True
        '
        '_page2_btn
        '
        Me._page2_btn.Location = New System.Drawing.Point(347, 28)
        Me._page2_btn.Name = "_page2_btn"
        Me._page2_btn.Size = New System.Drawing.Size(75, 23)
        Me._page2_btn.TabIndex = 72
        Me._page2_btn.Text = "*"
        Me._page2_btn.UseVisualStyleBackColor = True
        '
        '_page2_R
        '
        Me._page2_R.AcceptsReturn = True
        Me._page2_R.BackColor = System.Drawing.SystemColors.Window
        Me._page2_R.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_R.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_R.Location = New System.Drawing.Point(74, 77)
        Me._page2_R.MaxLength = 0
        Me._page2_R.Name = "_page2_R"
        Me._page2_R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_R.Size = New System.Drawing.Size(81, 19)
        Me._page2_R.TabIndex = 73
        Me._page2_R.Text = "100"
        Me._page2_R.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_X
        '
        Me._page2_X.AcceptsReturn = True
        Me._page2_X.BackColor = System.Drawing.SystemColors.Window
        Me._page2_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_X.Location = New System.Drawing.Point(38, 30)
        Me._page2_X.MaxLength = 0
        Me._page2_X.Name = "_page2_X"
        Me._page2_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_X.Size = New System.Drawing.Size(81, 19)
        Me._page2_X.TabIndex = 69
        Me._page2_X.Text = "0"
        Me._page2_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_H
        '
        Me._page2_H.AcceptsReturn = True
        Me._page2_H.BackColor = System.Drawing.SystemColors.Window
        Me._page2_H.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_H.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_H.Location = New System.Drawing.Point(222, 77)
        Me._page2_H.MaxLength = 0
        Me._page2_H.Name = "_page2_H"
        Me._page2_H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_H.Size = New System.Drawing.Size(81, 19)
        Me._page2_H.TabIndex = 74
        Me._page2_H.Text = "100"
        Me._page2_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Y
        '
        Me._page2_Y.AcceptsReturn = True
        Me._page2_Y.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Y.Location = New System.Drawing.Point(142, 30)
        Me._page2_Y.MaxLength = 0
        Me._page2_Y.Name = "_page2_Y"
        Me._page2_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Y.Size = New System.Drawing.Size(81, 19)
        Me._page2_Y.TabIndex = 70
        Me._page2_Y.Text = "0"
        Me._page2_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page2_Z
        '
        Me._page2_Z.AcceptsReturn = True
        Me._page2_Z.BackColor = System.Drawing.SystemColors.Window
        Me._page2_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page2_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page2_Z.Location = New System.Drawing.Point(246, 30)
        Me._page2_Z.MaxLength = 0
        Me._page2_Z.Name = "_page2_Z"
        Me._page2_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page2_Z.Size = New System.Drawing.Size(81, 19)
        Me._page2_Z.TabIndex = 71
        Me._page2_Z.Text = "0"
        Me._page2_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(19, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 78
        Me.Label8.Text = "半径"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(177, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(25, 12)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "高さ"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(22, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 79
        Me.Label10.Text = "X"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(126, 33)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(12, 12)
        Me.Label12.TabIndex = 77
        Me.Label12.Text = "Y"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(230, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(12, 12)
        Me.Label13.TabIndex = 75
        Me.Label13.Text = "Z"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me._page1_btnOK)
        Me.TabPage1.Controls.Add(Me._page1_btn)
        Me.TabPage1.Controls.Add(Me._page1_X2)
        Me.TabPage1.Controls.Add(Me._page1_X)
        Me.TabPage1.Controls.Add(Me._page1_Y2)
        Me.TabPage1.Controls.Add(Me._page1_Z2)
        Me.TabPage1.Controls.Add(Me._page1_Y)
        Me.TabPage1.Controls.Add(Me._page1_Z)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me._lblTrans_0)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me._lblTrans_1)
        Me.TabPage1.Controls.Add(Me._lblTrans_2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(449, 113)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ボックス"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(34, 12)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "サイズ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "位置"
        '
        '_page1_btnOK
        '
        Me._page1_btnOK.Location = New System.Drawing.Point(347, 73)
        Me._page1_btnOK.Name = "_page1_btnOK"
        Me._page1_btnOK.Size = New System.Drawing.Size(75, 23)
        Me._page1_btnOK.TabIndex = 26
        Me._page1_btnOK.Text = "作成"
        Me._page1_btnOK.UseVisualStyleBackColor = True
        '
        '_page1_btn
        '
        Me._page1_btn.Location = New System.Drawing.Point(347, 28)
        Me._page1_btn.Name = "_page1_btn"
        Me._page1_btn.Size = New System.Drawing.Size(75, 23)
        Me._page1_btn.TabIndex = 22
        Me._page1_btn.Text = "*"
        Me._page1_btn.UseVisualStyleBackColor = True
        '
        '_page1_X2
        '
        Me._page1_X2.AcceptsReturn = True
        Me._page1_X2.BackColor = System.Drawing.SystemColors.Window
        Me._page1_X2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_X2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_X2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_X2.Location = New System.Drawing.Point(38, 75)
        Me._page1_X2.MaxLength = 0
        Me._page1_X2.Name = "_page1_X2"
        Me._page1_X2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_X2.Size = New System.Drawing.Size(81, 19)
        Me._page1_X2.TabIndex = 23
        Me._page1_X2.Text = "100"
        Me._page1_X2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_X
        '
        Me._page1_X.AcceptsReturn = True
        Me._page1_X.BackColor = System.Drawing.SystemColors.Window
        Me._page1_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_X.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_X.Location = New System.Drawing.Point(38, 30)
        Me._page1_X.MaxLength = 0
        Me._page1_X.Name = "_page1_X"
        Me._page1_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_X.Size = New System.Drawing.Size(81, 19)
        Me._page1_X.TabIndex = 19
        Me._page1_X.Text = "0"
        Me._page1_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_Y2
        '
        Me._page1_Y2.AcceptsReturn = True
        Me._page1_Y2.BackColor = System.Drawing.SystemColors.Window
        Me._page1_Y2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_Y2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_Y2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_Y2.Location = New System.Drawing.Point(142, 75)
        Me._page1_Y2.MaxLength = 0
        Me._page1_Y2.Name = "_page1_Y2"
        Me._page1_Y2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_Y2.Size = New System.Drawing.Size(81, 19)
        Me._page1_Y2.TabIndex = 24
        Me._page1_Y2.Text = "100"
        Me._page1_Y2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_Z2
        '
        Me._page1_Z2.AcceptsReturn = True
        Me._page1_Z2.BackColor = System.Drawing.SystemColors.Window
        Me._page1_Z2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_Z2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_Z2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_Z2.Location = New System.Drawing.Point(246, 75)
        Me._page1_Z2.MaxLength = 0
        Me._page1_Z2.Name = "_page1_Z2"
        Me._page1_Z2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_Z2.Size = New System.Drawing.Size(81, 19)
        Me._page1_Z2.TabIndex = 25
        Me._page1_Z2.Text = "100"
        Me._page1_Z2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_Y
        '
        Me._page1_Y.AcceptsReturn = True
        Me._page1_Y.BackColor = System.Drawing.SystemColors.Window
        Me._page1_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_Y.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_Y.Location = New System.Drawing.Point(142, 30)
        Me._page1_Y.MaxLength = 0
        Me._page1_Y.Name = "_page1_Y"
        Me._page1_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_Y.Size = New System.Drawing.Size(81, 19)
        Me._page1_Y.TabIndex = 20
        Me._page1_Y.Text = "0"
        Me._page1_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_page1_Z
        '
        Me._page1_Z.AcceptsReturn = True
        Me._page1_Z.BackColor = System.Drawing.SystemColors.Window
        Me._page1_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._page1_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me._page1_Z.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._page1_Z.Location = New System.Drawing.Point(246, 30)
        Me._page1_Z.MaxLength = 0
        Me._page1_Z.Name = "_page1_Z"
        Me._page1_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._page1_Z.Size = New System.Drawing.Size(81, 19)
        Me._page1_Z.TabIndex = 21
        Me._page1_Z.Text = "0"
        Me._page1_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(22, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(12, 12)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(126, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(12, 12)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Y"
        '
        '_lblTrans_0
        '
        Me._lblTrans_0.AutoSize = True
        Me._lblTrans_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_0.Location = New System.Drawing.Point(22, 33)
        Me._lblTrans_0.Name = "_lblTrans_0"
        Me._lblTrans_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_0.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_0.TabIndex = 24
        Me._lblTrans_0.Text = "X"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(230, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(12, 12)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Z"
        '
        '_lblTrans_1
        '
        Me._lblTrans_1.AutoSize = True
        Me._lblTrans_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_1.Location = New System.Drawing.Point(126, 33)
        Me._lblTrans_1.Name = "_lblTrans_1"
        Me._lblTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_1.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_1.TabIndex = 23
        Me._lblTrans_1.Text = "Y"
        '
        '_lblTrans_2
        '
        Me._lblTrans_2.AutoSize = True
        Me._lblTrans_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_2.Location = New System.Drawing.Point(230, 33)
        Me._lblTrans_2.Name = "_lblTrans_2"
        Me._lblTrans_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_2.Size = New System.Drawing.Size(12, 12)
        Me._lblTrans_2.TabIndex = 22
        Me._lblTrans_2.Text = "Z"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(2, 1)
        Me.TabControl1.MaximumSize = New System.Drawing.Size(457, 139)
        Me.TabControl1.MinimumSize = New System.Drawing.Size(457, 139)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(457, 139)
        Me.TabControl1.TabIndex = 0
        '
        'frmShape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 143)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmShape"
        Me.Text = "frmShape"
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents _page2_btnOK As System.Windows.Forms.Button
    Friend WithEvents _page2_btn As System.Windows.Forms.Button
    Public WithEvents _page2_R As System.Windows.Forms.TextBox
    Public WithEvents _page2_X As System.Windows.Forms.TextBox
    Public WithEvents _page2_H As System.Windows.Forms.TextBox
    Public WithEvents _page2_Y As System.Windows.Forms.TextBox
    Public WithEvents _page2_Z As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents _page1_btnOK As System.Windows.Forms.Button
    Friend WithEvents _page1_btn As System.Windows.Forms.Button
    Public WithEvents _page1_X2 As System.Windows.Forms.TextBox
    Public WithEvents _page1_X As System.Windows.Forms.TextBox
    Public WithEvents _page1_Y2 As System.Windows.Forms.TextBox
    Public WithEvents _page1_Z2 As System.Windows.Forms.TextBox
    Public WithEvents _page1_Y As System.Windows.Forms.TextBox
    Public WithEvents _page1_Z As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _lblTrans_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _lblTrans_1 As System.Windows.Forms.Label
    Public WithEvents _lblTrans_2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

End Class
