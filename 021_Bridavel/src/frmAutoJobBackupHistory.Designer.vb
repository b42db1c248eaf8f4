<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoJobBackupHistory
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridViewHistory = New System.Windows.Forms.DataGridView()
        Me.ColumnBackupDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnRobot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnSourceFolder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnJobCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelRobotFilter = New System.Windows.Forms.Label()
        Me.ComboBoxRobotFilter = New System.Windows.Forms.ComboBox()
        Me.LabelFolderFilter = New System.Windows.Forms.Label()
        Me.TextBoxFolderFilter = New System.Windows.Forms.TextBox()
        Me.LabelDetails = New System.Windows.Forms.Label()
        Me.LabelTotalSize = New System.Windows.Forms.Label()
        Me.ButtonCopy = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ToolTipDetails = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridViewHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewHistory
        '
        Me.DataGridViewHistory.AllowUserToAddRows = False
        Me.DataGridViewHistory.AllowUserToDeleteRows = False
        Me.DataGridViewHistory.AllowUserToResizeRows = False
        Me.DataGridViewHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridViewHistory.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
        Me.DataGridViewHistory.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridViewHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnBackupDate, Me.ColumnRobot, Me.ColumnSourceFolder, Me.ColumnJobCount, Me.ColumnSize})
        Me.DataGridViewHistory.Location = New System.Drawing.Point(12, 45)
        Me.DataGridViewHistory.MultiSelect = False
        Me.DataGridViewHistory.Name = "DataGridViewHistory"
        Me.DataGridViewHistory.ReadOnly = True
        Me.DataGridViewHistory.RowHeadersVisible = False
        Me.DataGridViewHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewHistory.Size = New System.Drawing.Size(860, 353)
        Me.DataGridViewHistory.TabIndex = 0
        '
        'ColumnBackupDate
        '
        Me.ColumnBackupDate.HeaderText = "バックアップ日時_FF_AutoBackup_03"
        Me.ColumnBackupDate.Name = "ColumnBackupDate"
        Me.ColumnBackupDate.ReadOnly = True
        Me.ColumnBackupDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnBackupDate.ValueType = GetType(Date)
        Me.ColumnBackupDate.DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
        Me.ColumnBackupDate.Width = 145
        '
        'ColumnRobot
        '
        Me.ColumnRobot.HeaderText = "ロボット_FF_AutoBackup_04"
        Me.ColumnRobot.Name = "ColumnRobot"
        Me.ColumnRobot.ReadOnly = True
        Me.ColumnRobot.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnRobot.Width = 65
        '
        'ColumnSourceFolder
        '
        Me.ColumnSourceFolder.HeaderText = "元フォルダ_FF_AutoBackup_05"
        Me.ColumnSourceFolder.Name = "ColumnSourceFolder"
        Me.ColumnSourceFolder.ReadOnly = True
        Me.ColumnSourceFolder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnSourceFolder.Width = 390
        '
        'ColumnJobCount
        '
        Me.ColumnJobCount.HeaderText = "ジョブ数_FF_AutoBackup_06"
        Me.ColumnJobCount.Name = "ColumnJobCount"
        Me.ColumnJobCount.ReadOnly = True
        Me.ColumnJobCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnJobCount.ValueType = GetType(Integer)
        Me.ColumnJobCount.DefaultCellStyle.Format = "N0"
        Me.ColumnJobCount.Width = 75
        '
        'ColumnSize
        '
        Me.ColumnSize.HeaderText = "サイズ_FF_AutoBackup_07"
        Me.ColumnSize.Name = "ColumnSize"
        Me.ColumnSize.ReadOnly = True
        Me.ColumnSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnSize.ValueType = GetType(Long)
        Me.ColumnSize.Width = 85
        '
        'LabelRobotFilter
        '
        Me.LabelRobotFilter.AutoSize = True
        Me.LabelRobotFilter.Location = New System.Drawing.Point(12, 17)
        Me.LabelRobotFilter.Name = "LabelRobotFilter"
        Me.LabelRobotFilter.Size = New System.Drawing.Size(39, 12)
        Me.LabelRobotFilter.TabIndex = 4
        Me.LabelRobotFilter.Text = "ロボット:_FF_AutoBackup_19"
        '
        'ComboBoxRobotFilter
        '
        Me.ComboBoxRobotFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRobotFilter.FormattingEnabled = True
        Me.ComboBoxRobotFilter.Location = New System.Drawing.Point(76, 13)
        Me.ComboBoxRobotFilter.Name = "ComboBoxRobotFilter"
        Me.ComboBoxRobotFilter.Size = New System.Drawing.Size(100, 20)
        Me.ComboBoxRobotFilter.TabIndex = 5
        '
        'LabelFolderFilter
        '
        Me.LabelFolderFilter.AutoSize = True
        Me.LabelFolderFilter.Location = New System.Drawing.Point(199, 17)
        Me.LabelFolderFilter.Name = "LabelFolderFilter"
        Me.LabelFolderFilter.Size = New System.Drawing.Size(75, 12)
        Me.LabelFolderFilter.TabIndex = 6
        Me.LabelFolderFilter.Text = "元フォルダ:_FF_AutoBackup_20"
        '
        'TextBoxFolderFilter
        '
        Me.TextBoxFolderFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFolderFilter.Location = New System.Drawing.Point(292, 13)
        Me.TextBoxFolderFilter.Name = "TextBoxFolderFilter"
        Me.TextBoxFolderFilter.Size = New System.Drawing.Size(580, 19)
        Me.TextBoxFolderFilter.TabIndex = 7
        '
        'LabelDetails
        '
        Me.LabelDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDetails.AutoEllipsis = True
        Me.LabelDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelDetails.Location = New System.Drawing.Point(12, 410)
        Me.LabelDetails.Name = "LabelDetails"
        Me.LabelDetails.Padding = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.LabelDetails.Size = New System.Drawing.Size(860, 30)
        Me.LabelDetails.TabIndex = 1
        Me.LabelDetails.Text = "バックアップを選択してください。_FF_AutoBackup_11"
        Me.LabelDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTotalSize
        '
        Me.LabelTotalSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTotalSize.AutoSize = True
        Me.LabelTotalSize.Location = New System.Drawing.Point(12, 460)
        Me.LabelTotalSize.Name = "LabelTotalSize"
        Me.LabelTotalSize.Size = New System.Drawing.Size(257, 12)
        Me.LabelTotalSize.TabIndex = 8
        Me.LabelTotalSize.Text = "バックアップフォルダ全体容量: 0 KB_FF_AutoBackup_22"
        '
        'ButtonCopy
        '
        Me.ButtonCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCopy.Location = New System.Drawing.Point(668, 452)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(98, 28)
        Me.ButtonCopy.TabIndex = 2
        Me.ButtonCopy.Text = "コピー..._FF_AutoBackup_09"
        Me.ButtonCopy.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(774, 452)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(98, 28)
        Me.ButtonClose.TabIndex = 3
        Me.ButtonClose.Text = "閉じる_FF_AutoBackup_10"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'frmAutoJobBackupHistory
        '
        Me.AcceptButton = Me.ButtonCopy
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(884, 492)
        Me.Controls.Add(Me.LabelTotalSize)
        Me.Controls.Add(Me.TextBoxFolderFilter)
        Me.Controls.Add(Me.LabelFolderFilter)
        Me.Controls.Add(Me.ComboBoxRobotFilter)
        Me.Controls.Add(Me.LabelRobotFilter)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonCopy)
        Me.Controls.Add(Me.LabelDetails)
        Me.Controls.Add(Me.DataGridViewHistory)
        Me.MinimumSize = New System.Drawing.Size(720, 400)
        Me.Name = "frmAutoJobBackupHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "自動バックアップ履歴_FF_AutoBackup_02"
        CType(Me.DataGridViewHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridViewHistory As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnBackupDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnRobot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSourceFolder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnJobCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelRobotFilter As System.Windows.Forms.Label
    Friend WithEvents ComboBoxRobotFilter As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFolderFilter As System.Windows.Forms.Label
    Friend WithEvents TextBoxFolderFilter As System.Windows.Forms.TextBox
    Friend WithEvents LabelDetails As System.Windows.Forms.Label
    Friend WithEvents LabelTotalSize As System.Windows.Forms.Label
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ToolTipDetails As System.Windows.Forms.ToolTip
End Class
