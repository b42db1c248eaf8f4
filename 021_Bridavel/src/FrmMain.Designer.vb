Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_1_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_1_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_1_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_1_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_1_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_1_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_1_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_1_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_1_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_2_15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_1_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_1_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_1_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_1_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_1_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_1_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_2_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_3_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_3_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_4_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_3_4_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_2_19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_2_13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(840, 329)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(832, 303)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(826, 297)
        Me.DataGridView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_1_1, Me.ToolStripMenuItem_1_2, Me.ToolStripMenuItem_1_3, Me.ToolStripMenuItem_1_4, Me.ToolStripSeparator1, Me.ToolStripMenuItem_1_5, Me.ToolStripMenuItem_1_6, Me.ToolStripSeparator2, Me.ToolStripMenuItem_1_7, Me.ToolStripSeparator3, Me.ToolStripMenuItem_1_8, Me.ToolStripSeparator10, Me.ToolStripMenuItem_1_9})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(210, 262)
        '
        'ToolStripMenuItem_1_1
        '
        Me.ToolStripMenuItem_1_1.Image = CType(resources.GetObject("ToolStripMenuItem_1_1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_1_1.Name = "ToolStripMenuItem_1_1"
        Me.ToolStripMenuItem_1_1.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_1.Text = "新規作成"
        '
        'ToolStripMenuItem_1_2
        '
        Me.ToolStripMenuItem_1_2.Image = CType(resources.GetObject("ToolStripMenuItem_1_2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_1_2.Name = "ToolStripMenuItem_1_2"
        Me.ToolStripMenuItem_1_2.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_2.Text = "コピー"
        '
        'ToolStripMenuItem_1_3
        '
        Me.ToolStripMenuItem_1_3.Name = "ToolStripMenuItem_1_3"
        Me.ToolStripMenuItem_1_3.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_3.Text = "名前変更"
        '
        'ToolStripMenuItem_1_4
        '
        Me.ToolStripMenuItem_1_4.Image = CType(resources.GetObject("ToolStripMenuItem_1_4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_1_4.Name = "ToolStripMenuItem_1_4"
        Me.ToolStripMenuItem_1_4.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_4.Text = "削除"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem_1_5
        '
        Me.ToolStripMenuItem_1_5.Name = "ToolStripMenuItem_1_5"
        Me.ToolStripMenuItem_1_5.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_5.Text = "ジョブ受信"
        '
        'ToolStripMenuItem_1_6
        '
        Me.ToolStripMenuItem_1_6.Name = "ToolStripMenuItem_1_6"
        Me.ToolStripMenuItem_1_6.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_6.Text = "ジョブ送信"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem_1_7
        '
        Me.ToolStripMenuItem_1_7.Name = "ToolStripMenuItem_1_7"
        Me.ToolStripMenuItem_1_7.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_7.Text = "ジョブ一覧"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem_1_8
        '
        Me.ToolStripMenuItem_1_8.Name = "ToolStripMenuItem_1_8"
        Me.ToolStripMenuItem_1_8.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_8.Text = "通信設定"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem_1_9
        '
        Me.ToolStripMenuItem_1_9.Name = "ToolStripMenuItem_1_9"
        Me.ToolStripMenuItem_1_9.Size = New System.Drawing.Size(209, 26)
        Me.ToolStripMenuItem_1_9.Text = "KOM-MICS命令自動挿入"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_2_15, Me.ToolStripMenuItem_2_16, Me.ToolStripMenuItem_2_17, Me.ToolStripSeparator8, Me.ToolStripMenuItem_2_1, Me.ToolStripSeparator9, Me.ToolStripMenuItem_2_2, Me.ToolStripMenuItem_2_3, Me.ToolStripMenuItem_2_4, Me.ToolStripMenuItem_2_5, Me.ToolStripMenuItem_2_6, Me.ToolStripSeparator4, Me.ToolStripMenuItem_2_7, Me.ToolStripMenuItem_2_8, Me.ToolStripSeparator5, Me.ToolStripMenuItem_2_9, Me.ToolStripMenuItem_2_10, Me.ToolStripMenuItem_2_11, Me.ToolStripMenuItem_2_12, Me.ToolStripSeparator6, Me.ToolStripMenuItem_2_18, Me.ToolStripMenuItem_2_19, Me.ToolStripSeparator11, Me.ToolStripMenuItem_2_14, Me.ToolStripSeparator7, Me.ToolStripMenuItem_2_20, Me.ToolStripSeparator12, Me.ToolStripMenuItem_2_21, Me.ToolStripSeparator13, Me.ToolStripMenuItem_2_22, Me.ToolStripSeparator14, Me.ToolStripMenuItem_2_13})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(185, 658)
        '
        'ToolStripMenuItem_2_15
        '
        Me.ToolStripMenuItem_2_15.Image = CType(resources.GetObject("ToolStripMenuItem_2_15.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_15.Name = "ToolStripMenuItem_2_15"
        Me.ToolStripMenuItem_2_15.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_15.Text = "命令追加"
        '
        'ToolStripMenuItem_2_16
        '
        Me.ToolStripMenuItem_2_16.Image = CType(resources.GetObject("ToolStripMenuItem_2_16.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_16.Name = "ToolStripMenuItem_2_16"
        Me.ToolStripMenuItem_2_16.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_16.Text = "命令訂正"
        '
        'ToolStripMenuItem_2_17
        '
        Me.ToolStripMenuItem_2_17.Image = CType(resources.GetObject("ToolStripMenuItem_2_17.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_17.Name = "ToolStripMenuItem_2_17"
        Me.ToolStripMenuItem_2_17.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_17.Text = "位置記憶"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_1
        '
        Me.ToolStripMenuItem_2_1.Image = CType(resources.GetObject("ToolStripMenuItem_2_1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_1.Name = "ToolStripMenuItem_2_1"
        Me.ToolStripMenuItem_2_1.ShortcutKeyDisplayString = "Ctrl+S"
        Me.ToolStripMenuItem_2_1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_2_1.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_1.Text = "保存"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_2
        '
        Me.ToolStripMenuItem_2_2.Image = CType(resources.GetObject("ToolStripMenuItem_2_2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_2.Name = "ToolStripMenuItem_2_2"
        Me.ToolStripMenuItem_2_2.ShortcutKeyDisplayString = "Ctrl+C"
        Me.ToolStripMenuItem_2_2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_2_2.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_2.Text = "コピー"
        '
        'ToolStripMenuItem_2_3
        '
        Me.ToolStripMenuItem_2_3.Image = CType(resources.GetObject("ToolStripMenuItem_2_3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_3.Name = "ToolStripMenuItem_2_3"
        Me.ToolStripMenuItem_2_3.ShortcutKeyDisplayString = "Ctrl+X"
        Me.ToolStripMenuItem_2_3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_2_3.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_3.Text = "切り取り"
        '
        'ToolStripMenuItem_2_4
        '
        Me.ToolStripMenuItem_2_4.Image = CType(resources.GetObject("ToolStripMenuItem_2_4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_4.Name = "ToolStripMenuItem_2_4"
        Me.ToolStripMenuItem_2_4.ShortcutKeyDisplayString = "Ctrl+V"
        Me.ToolStripMenuItem_2_4.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_2_4.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_4.Text = "貼り付け"
        '
        'ToolStripMenuItem_2_5
        '
        Me.ToolStripMenuItem_2_5.Name = "ToolStripMenuItem_2_5"
        Me.ToolStripMenuItem_2_5.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_5.Text = "逆転貼り付け"
        '
        'ToolStripMenuItem_2_6
        '
        Me.ToolStripMenuItem_2_6.Image = CType(resources.GetObject("ToolStripMenuItem_2_6.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_6.Name = "ToolStripMenuItem_2_6"
        Me.ToolStripMenuItem_2_6.ShortcutKeyDisplayString = "Del      "
        Me.ToolStripMenuItem_2_6.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ToolStripMenuItem_2_6.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_6.Text = "削除"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_7
        '
        Me.ToolStripMenuItem_2_7.Image = CType(resources.GetObject("ToolStripMenuItem_2_7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_7.Name = "ToolStripMenuItem_2_7"
        Me.ToolStripMenuItem_2_7.ShortcutKeyDisplayString = "Ctrl+Z"
        Me.ToolStripMenuItem_2_7.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_2_7.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_7.Text = "元に戻す"
        '
        'ToolStripMenuItem_2_8
        '
        Me.ToolStripMenuItem_2_8.Image = CType(resources.GetObject("ToolStripMenuItem_2_8.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_8.Name = "ToolStripMenuItem_2_8"
        Me.ToolStripMenuItem_2_8.ShortcutKeyDisplayString = "Ctrl+Y"
        Me.ToolStripMenuItem_2_8.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_2_8.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_8.Text = "やり直し"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_9
        '
        Me.ToolStripMenuItem_2_9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_3_1_1, Me.ToolStripMenuItem_3_1_2, Me.ToolStripMenuItem_3_1_3, Me.ToolStripMenuItem_3_1_4, Me.ToolStripMenuItem_3_1_5, Me.ToolStripMenuItem_3_1_6})
        Me.ToolStripMenuItem_2_9.Name = "ToolStripMenuItem_2_9"
        Me.ToolStripMenuItem_2_9.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_9.Text = "教示点編集"
        '
        'ToolStripMenuItem_3_1_1
        '
        Me.ToolStripMenuItem_3_1_1.Name = "ToolStripMenuItem_3_1_1"
        Me.ToolStripMenuItem_3_1_1.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem_3_1_1.Text = "平行シフト"
        '
        'ToolStripMenuItem_3_1_2
        '
        Me.ToolStripMenuItem_3_1_2.Name = "ToolStripMenuItem_3_1_2"
        Me.ToolStripMenuItem_3_1_2.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem_3_1_2.Text = "ミラーシフト"
        '
        'ToolStripMenuItem_3_1_3
        '
        Me.ToolStripMenuItem_3_1_3.Name = "ToolStripMenuItem_3_1_3"
        Me.ToolStripMenuItem_3_1_3.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem_3_1_3.Text = "ﾂｰﾙ方向シフト"
        '
        'ToolStripMenuItem_3_1_4
        '
        Me.ToolStripMenuItem_3_1_4.Name = "ToolStripMenuItem_3_1_4"
        Me.ToolStripMenuItem_3_1_4.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem_3_1_4.Text = "指定値に変更"
        '
        'ToolStripMenuItem_3_1_5
        '
        Me.ToolStripMenuItem_3_1_5.Name = "ToolStripMenuItem_3_1_5"
        Me.ToolStripMenuItem_3_1_5.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem_3_1_5.Text = "外部軸入替"
        '
        'ToolStripMenuItem_3_1_6
        '
        Me.ToolStripMenuItem_3_1_6.Name = "ToolStripMenuItem_3_1_6"
        Me.ToolStripMenuItem_3_1_6.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem_3_1_6.Text = "乗算"
        '
        'ToolStripMenuItem_2_10
        '
        Me.ToolStripMenuItem_2_10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_3_2_1})
        Me.ToolStripMenuItem_2_10.Name = "ToolStripMenuItem_2_10"
        Me.ToolStripMenuItem_2_10.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_10.Text = "溶接条件編集"
        '
        'ToolStripMenuItem_3_2_1
        '
        Me.ToolStripMenuItem_3_2_1.Name = "ToolStripMenuItem_3_2_1"
        Me.ToolStripMenuItem_3_2_1.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem_3_2_1.Text = "溶接条件変更"
        '
        'ToolStripMenuItem_2_11
        '
        Me.ToolStripMenuItem_2_11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_3_3_1, Me.ToolStripMenuItem_3_3_2})
        Me.ToolStripMenuItem_2_11.Name = "ToolStripMenuItem_2_11"
        Me.ToolStripMenuItem_2_11.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_11.Text = "チェック機能"
        '
        'ToolStripMenuItem_3_3_1
        '
        Me.ToolStripMenuItem_3_3_1.Name = "ToolStripMenuItem_3_3_1"
        Me.ToolStripMenuItem_3_3_1.Size = New System.Drawing.Size(155, 22)
        Me.ToolStripMenuItem_3_3_1.Text = "リミットチェック"
        '
        'ToolStripMenuItem_3_3_2
        '
        Me.ToolStripMenuItem_3_3_2.Name = "ToolStripMenuItem_3_3_2"
        Me.ToolStripMenuItem_3_3_2.Size = New System.Drawing.Size(155, 22)
        Me.ToolStripMenuItem_3_3_2.Text = "溶接速度チェック"
        '
        'ToolStripMenuItem_2_12
        '
        Me.ToolStripMenuItem_2_12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_3_4_1, Me.ToolStripMenuItem_3_4_2})
        Me.ToolStripMenuItem_2_12.Name = "ToolStripMenuItem_2_12"
        Me.ToolStripMenuItem_2_12.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_12.Text = "改善機能"
        '
        'ToolStripMenuItem_3_4_1
        '
        Me.ToolStripMenuItem_3_4_1.Name = "ToolStripMenuItem_3_4_1"
        Me.ToolStripMenuItem_3_4_1.Size = New System.Drawing.Size(149, 22)
        Me.ToolStripMenuItem_3_4_1.Text = "速度F4化"
        '
        'ToolStripMenuItem_3_4_2
        '
        Me.ToolStripMenuItem_3_4_2.Name = "ToolStripMenuItem_3_4_2"
        Me.ToolStripMenuItem_3_4_2.Size = New System.Drawing.Size(149, 22)
        Me.ToolStripMenuItem_3_4_2.Text = "サーチ速度変更"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_18
        '
        Me.ToolStripMenuItem_2_18.Image = CType(resources.GetObject("ToolStripMenuItem_2_18.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_2_18.Name = "ToolStripMenuItem_2_18"
        Me.ToolStripMenuItem_2_18.ShortcutKeyDisplayString = "Ctrl+F"
        Me.ToolStripMenuItem_2_18.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_2_18.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_18.Text = "ラベル検索"
        '
        'ToolStripMenuItem_2_19
        '
        Me.ToolStripMenuItem_2_19.Name = "ToolStripMenuItem_2_19"
        Me.ToolStripMenuItem_2_19.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_19.Text = "命令フィルタ"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_14
        '
        Me.ToolStripMenuItem_2_14.Name = "ToolStripMenuItem_2_14"
        Me.ToolStripMenuItem_2_14.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_14.Text = "命令カラー設定"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_20
        '
        Me.ToolStripMenuItem_2_20.Name = "ToolStripMenuItem_2_20"
        Me.ToolStripMenuItem_2_20.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_20.Text = "ヘッダ編集"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_21
        '
        Me.ToolStripMenuItem_2_21.Name = "ToolStripMenuItem_2_21"
        Me.ToolStripMenuItem_2_21.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_21.Text = "エクセル出力"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_22
        '
        Me.ToolStripMenuItem_2_22.Name = "ToolStripMenuItem_2_22"
        Me.ToolStripMenuItem_2_22.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_22.Text = "溶接条件自動生成"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_2_13
        '
        Me.ToolStripMenuItem_2_13.Name = "ToolStripMenuItem_2_13"
        Me.ToolStripMenuItem_2_13.Size = New System.Drawing.Size(184, 26)
        Me.ToolStripMenuItem_2_13.Text = "タブを閉じる"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 411)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmMain"
        Me.Text = "Form1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
End Class
