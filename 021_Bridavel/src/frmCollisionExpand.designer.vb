<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCollisionExpand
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
        Me.lblExSize = New System.Windows.Forms.Label()
        Me.numExpandSize = New System.Windows.Forms.NumericUpDown()
        Me.lblExplanatoryText = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        CType(Me.numExpandSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblExSize
        '
        Me.lblExSize.AutoSize = True
        Me.lblExSize.Location = New System.Drawing.Point(12, 12)
        Me.lblExSize.Name = "lblExSize"
        Me.lblExSize.Size = New System.Drawing.Size(103, 12)
        Me.lblExSize.TabIndex = 0
        Me.lblExSize.Text = "干渉予測領域[mm]"
        '
        'numExpandSize
        '
        Me.numExpandSize.Location = New System.Drawing.Point(121, 10)
        Me.numExpandSize.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numExpandSize.Name = "numExpandSize"
        Me.numExpandSize.Size = New System.Drawing.Size(60, 19)
        Me.numExpandSize.TabIndex = 1
        Me.numExpandSize.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lblExplanatoryText
        '
        Me.lblExplanatoryText.AutoSize = True
        Me.lblExplanatoryText.Location = New System.Drawing.Point(12, 40)
        Me.lblExplanatoryText.Name = "lblExplanatoryText"
        Me.lblExplanatoryText.Size = New System.Drawing.Size(164, 12)
        Me.lblExplanatoryText.TabIndex = 2
        Me.lblExplanatoryText.Text = "干渉領域を拡張して保存します。"
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSave.Location = New System.Drawing.Point(65, 68)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'frmCollisionExpand
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(204, 101)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblExplanatoryText)
        Me.Controls.Add(Me.numExpandSize)
        Me.Controls.Add(Me.lblExSize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCollisionExpand"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "干渉領域拡張"
        CType(Me.numExpandSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExSize As Label
    Friend WithEvents numExpandSize As NumericUpDown
    Friend WithEvents lblExplanatoryText As Label
    Friend WithEvents btnSave As Button
End Class
