<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInput))
        Me._btn_OK = New System.Windows.Forms.Button()
        Me._btn_Cancel = New System.Windows.Forms.Button()
        Me._txt_Tag = New System.Windows.Forms.TextBox()
        Me._cbo_layer = New System.Windows.Forms.ComboBox()
        Me._lbl_layer = New System.Windows.Forms.Label()
        Me._lbl_Tag = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        '_btn_OK
        '
        Me._btn_OK.Location = New System.Drawing.Point(169, 72)
        Me._btn_OK.Name = "_btn_OK"
        Me._btn_OK.Size = New System.Drawing.Size(54, 23)
        Me._btn_OK.TabIndex = 3
        Me._btn_OK.Text = "OK"
        Me._btn_OK.UseVisualStyleBackColor = True
        '
        '_btn_Cancel
        '
        Me._btn_Cancel.Location = New System.Drawing.Point(229, 72)
        Me._btn_Cancel.Name = "_btn_Cancel"
        Me._btn_Cancel.Size = New System.Drawing.Size(64, 23)
        Me._btn_Cancel.TabIndex = 4
        Me._btn_Cancel.Text = "キャンセル"
        Me._btn_Cancel.UseVisualStyleBackColor = True
        '
        '_txt_Tag
        '
        Me._txt_Tag.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me._txt_Tag.Location = New System.Drawing.Point(104, 23)
        Me._txt_Tag.Name = "_txt_Tag"
        Me._txt_Tag.Size = New System.Drawing.Size(189, 19)
        Me._txt_Tag.TabIndex = 0
        '
        '_cbo_layer
        '
        Me._cbo_layer.FormattingEnabled = True
        Me._cbo_layer.Location = New System.Drawing.Point(104, 48)
        Me._cbo_layer.Name = "_cbo_layer"
        Me._cbo_layer.Size = New System.Drawing.Size(189, 20)
        Me._cbo_layer.TabIndex = 1
        '
        '_lbl_layer
        '
        Me._lbl_layer.AutoSize = True
        Me._lbl_layer.Location = New System.Drawing.Point(19, 52)
        Me._lbl_layer.Name = "_lbl_layer"
        Me._lbl_layer.Size = New System.Drawing.Size(27, 12)
        Me._lbl_layer.TabIndex = 3
        Me._lbl_layer.Text = "ﾚｲﾔ"
        '
        '_lbl_Tag
        '
        Me._lbl_Tag.AutoSize = True
        Me._lbl_Tag.Location = New System.Drawing.Point(18, 27)
        Me._lbl_Tag.Name = "_lbl_Tag"
        Me._lbl_Tag.Size = New System.Drawing.Size(76, 12)
        Me._lbl_Tag.TabIndex = 3
        Me._lbl_Tag.Text = "ﾀｸﾞ(自由入力)"
        '
        'frmInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(308, 107)
        Me.Controls.Add(Me._lbl_Tag)
        Me.Controls.Add(Me._lbl_layer)
        Me.Controls.Add(Me._cbo_layer)
        Me.Controls.Add(Me._txt_Tag)
        Me.Controls.Add(Me._btn_Cancel)
        Me.Controls.Add(Me._btn_OK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(324, 146)
        Me.MinimumSize = New System.Drawing.Size(324, 146)
        Me.Name = "frmInput"
        Me.Text = "frmInput"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _btn_OK As System.Windows.Forms.Button
    Friend WithEvents _btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents _txt_Tag As System.Windows.Forms.TextBox
    Friend WithEvents _cbo_layer As System.Windows.Forms.ComboBox
    Friend WithEvents _lbl_layer As System.Windows.Forms.Label
    Friend WithEvents _lbl_Tag As System.Windows.Forms.Label
End Class
