<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFeatureAccessSetting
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
        Me.lblInstruction = New System.Windows.Forms.Label()
        Me.grpAdditional = New System.Windows.Forms.GroupBox()
        Me.dgvAdditionalFeatures = New System.Windows.Forms.DataGridView()
        Me.colAdditionalEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAdditionalName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAdditionalDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpRestricted = New System.Windows.Forms.GroupBox()
        Me.dgvRestrictedFeatures = New System.Windows.Forms.DataGridView()
        Me.colRestrictedEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colRestrictedName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRestrictedDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpAdditional.SuspendLayout()
        CType(Me.dgvAdditionalFeatures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRestricted.SuspendLayout()
        CType(Me.dgvRestrictedFeatures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblInstruction
        '
        Me.lblInstruction.Location = New System.Drawing.Point(20, 18)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(580, 24)
        Me.lblInstruction.TabIndex = 0
        Me.lblInstruction.Text = "使用する機能を選択してください。"
        '
        'grpAdditional
        '
        Me.grpAdditional.Controls.Add(Me.dgvAdditionalFeatures)
        Me.grpAdditional.Location = New System.Drawing.Point(20, 50)
        Me.grpAdditional.Name = "grpAdditional"
        Me.grpAdditional.Size = New System.Drawing.Size(580, 180)
        Me.grpAdditional.TabIndex = 1
        Me.grpAdditional.TabStop = False
        Me.grpAdditional.Text = "追加機能"
        '
        'dgvAdditionalFeatures
        '
        Me.dgvAdditionalFeatures.AllowUserToAddRows = False
        Me.dgvAdditionalFeatures.AllowUserToDeleteRows = False
        Me.dgvAdditionalFeatures.AllowUserToResizeRows = False
        Me.dgvAdditionalFeatures.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvAdditionalFeatures.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvAdditionalFeatures.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAdditionalFeatures.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAdditionalEnabled, Me.colAdditionalName, Me.colAdditionalDescription})
        Me.dgvAdditionalFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAdditionalFeatures.Location = New System.Drawing.Point(3, 15)
        Me.dgvAdditionalFeatures.MultiSelect = False
        Me.dgvAdditionalFeatures.Name = "dgvAdditionalFeatures"
        Me.dgvAdditionalFeatures.RowHeadersVisible = False
        Me.dgvAdditionalFeatures.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvAdditionalFeatures.Size = New System.Drawing.Size(574, 162)
        Me.dgvAdditionalFeatures.TabIndex = 0
        '
        'colAdditionalEnabled
        '
        Me.colAdditionalEnabled.HeaderText = "使用"
        Me.colAdditionalEnabled.Name = "colAdditionalEnabled"
        Me.colAdditionalEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAdditionalEnabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAdditionalEnabled.Width = 50
        '
        'colAdditionalName
        '
        Me.colAdditionalName.HeaderText = "機能名"
        Me.colAdditionalName.Name = "colAdditionalName"
        Me.colAdditionalName.ReadOnly = True
        Me.colAdditionalName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAdditionalName.Width = 145
        '
        'colAdditionalDescription
        '
        Me.colAdditionalDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAdditionalDescription.DefaultCellStyle = New System.Windows.Forms.DataGridViewCellStyle() With {.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]}
        Me.colAdditionalDescription.HeaderText = "説明"
        Me.colAdditionalDescription.Name = "colAdditionalDescription"
        Me.colAdditionalDescription.ReadOnly = True
        Me.colAdditionalDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grpRestricted
        '
        Me.grpRestricted.Controls.Add(Me.dgvRestrictedFeatures)
        Me.grpRestricted.Location = New System.Drawing.Point(20, 240)
        Me.grpRestricted.Name = "grpRestricted"
        Me.grpRestricted.Size = New System.Drawing.Size(580, 150)
        Me.grpRestricted.TabIndex = 2
        Me.grpRestricted.TabStop = False
        Me.grpRestricted.Text = "制限機能"
        '
        'dgvRestrictedFeatures
        '
        Me.dgvRestrictedFeatures.AllowUserToAddRows = False
        Me.dgvRestrictedFeatures.AllowUserToDeleteRows = False
        Me.dgvRestrictedFeatures.AllowUserToResizeRows = False
        Me.dgvRestrictedFeatures.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvRestrictedFeatures.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvRestrictedFeatures.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRestrictedFeatures.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRestrictedEnabled, Me.colRestrictedName, Me.colRestrictedDescription})
        Me.dgvRestrictedFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRestrictedFeatures.Location = New System.Drawing.Point(3, 15)
        Me.dgvRestrictedFeatures.MultiSelect = False
        Me.dgvRestrictedFeatures.Name = "dgvRestrictedFeatures"
        Me.dgvRestrictedFeatures.RowHeadersVisible = False
        Me.dgvRestrictedFeatures.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvRestrictedFeatures.Size = New System.Drawing.Size(574, 132)
        Me.dgvRestrictedFeatures.TabIndex = 0
        '
        'colRestrictedEnabled
        '
        Me.colRestrictedEnabled.HeaderText = "使用"
        Me.colRestrictedEnabled.Name = "colRestrictedEnabled"
        Me.colRestrictedEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRestrictedEnabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRestrictedEnabled.Width = 50
        '
        'colRestrictedName
        '
        Me.colRestrictedName.HeaderText = "機能名"
        Me.colRestrictedName.Name = "colRestrictedName"
        Me.colRestrictedName.ReadOnly = True
        Me.colRestrictedName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRestrictedName.Width = 145
        '
        'colRestrictedDescription
        '
        Me.colRestrictedDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colRestrictedDescription.DefaultCellStyle = New System.Windows.Forms.DataGridViewCellStyle() With {.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]}
        Me.colRestrictedDescription.HeaderText = "説明"
        Me.colRestrictedDescription.Name = "colRestrictedDescription"
        Me.colRestrictedDescription.ReadOnly = True
        Me.colRestrictedDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblNotice
        '
        Me.lblNotice.Location = New System.Drawing.Point(20, 405)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(580, 24)
        Me.lblNotice.TabIndex = 3
        Me.lblNotice.Text = "※ 変更内容は次回起動時から反映されます。"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(420, 445)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(85, 28)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(515, 445)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 28)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmFeatureAccessSetting
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(620, 490)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblNotice)
        Me.Controls.Add(Me.grpRestricted)
        Me.Controls.Add(Me.grpAdditional)
        Me.Controls.Add(Me.lblInstruction)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFeatureAccessSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "利用機能設定"
        Me.grpAdditional.ResumeLayout(False)
        CType(Me.dgvAdditionalFeatures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRestricted.ResumeLayout(False)
        CType(Me.dgvRestrictedFeatures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblInstruction As Label
    Friend WithEvents grpAdditional As GroupBox
    Friend WithEvents dgvAdditionalFeatures As DataGridView
    Friend WithEvents colAdditionalEnabled As DataGridViewCheckBoxColumn
    Friend WithEvents colAdditionalName As DataGridViewTextBoxColumn
    Friend WithEvents colAdditionalDescription As DataGridViewTextBoxColumn
    Friend WithEvents grpRestricted As GroupBox
    Friend WithEvents dgvRestrictedFeatures As DataGridView
    Friend WithEvents colRestrictedEnabled As DataGridViewCheckBoxColumn
    Friend WithEvents colRestrictedName As DataGridViewTextBoxColumn
    Friend WithEvents colRestrictedDescription As DataGridViewTextBoxColumn
    Friend WithEvents lblNotice As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
