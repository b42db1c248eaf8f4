<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMachineDataConfirm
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
        Me.LabelMessage = New System.Windows.Forms.Label()
        Me.DgvChanges = New System.Windows.Forms.DataGridView()
        Me.ColumnDataNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDataName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnBefore = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnAfter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        CType(Me.DgvChanges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelMessage
        '
        Me.LabelMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMessage.Location = New System.Drawing.Point(12, 12)
        Me.LabelMessage.Name = "LabelMessage"
        Me.LabelMessage.Size = New System.Drawing.Size(700, 58)
        Me.LabelMessage.TabIndex = 0
        Me.LabelMessage.Text = "LabelMessage"
        '
        'DgvChanges
        '
        Me.DgvChanges.AllowUserToAddRows = False
        Me.DgvChanges.AllowUserToDeleteRows = False
        Me.DgvChanges.AllowUserToResizeRows = False
        Me.DgvChanges.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvChanges.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvChanges.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnDataNo, Me.ColumnDataName, Me.ColumnBefore, Me.ColumnAfter})
        Me.DgvChanges.Location = New System.Drawing.Point(12, 73)
        Me.DgvChanges.MultiSelect = False
        Me.DgvChanges.Name = "DgvChanges"
        Me.DgvChanges.ReadOnly = True
        Me.DgvChanges.RowHeadersVisible = False
        Me.DgvChanges.RowTemplate.Height = 21
        Me.DgvChanges.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvChanges.Size = New System.Drawing.Size(700, 300)
        Me.DgvChanges.TabIndex = 1
        '
        'ColumnDataNo
        '
        Me.ColumnDataNo.HeaderText = "No."
        Me.ColumnDataNo.Name = "ColumnDataNo"
        Me.ColumnDataNo.ReadOnly = True
        Me.ColumnDataNo.Width = 90
        '
        'ColumnDataName
        '
        Me.ColumnDataName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnDataName.HeaderText = "Name"
        Me.ColumnDataName.Name = "ColumnDataName"
        Me.ColumnDataName.ReadOnly = True
        '
        'ColumnBefore
        '
        Me.ColumnBefore.HeaderText = "Before"
        Me.ColumnBefore.Name = "ColumnBefore"
        Me.ColumnBefore.ReadOnly = True
        Me.ColumnBefore.Width = 120
        '
        'ColumnAfter
        '
        Me.ColumnAfter.HeaderText = "After"
        Me.ColumnAfter.Name = "ColumnAfter"
        Me.ColumnAfter.ReadOnly = True
        Me.ColumnAfter.Width = 120
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(506, 386)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(100, 30)
        Me.ButtonSave.TabIndex = 2
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(612, 386)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FrmMachineDataConfirm
        '
        Me.AcceptButton = Me.ButtonSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(724, 428)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.DgvChanges)
        Me.Controls.Add(Me.LabelMessage)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(620, 360)
        Me.Name = "FrmMachineDataConfirm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmMachineDataConfirm"
        CType(Me.DgvChanges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelMessage As System.Windows.Forms.Label
    Friend WithEvents DgvChanges As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnDataNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDataName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnBefore As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnAfter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
