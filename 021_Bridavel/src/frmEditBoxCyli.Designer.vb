<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditBoxCyli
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditBoxCyli))
        Me._txt_BoxX = New System.Windows.Forms.TextBox()
        Me._txt_BoxY = New System.Windows.Forms.TextBox()
        Me._txt_BoxZ = New System.Windows.Forms.TextBox()
        Me._lbl_BoxX = New System.Windows.Forms.Label()
        Me._lbl_BoxY = New System.Windows.Forms.Label()
        Me._lbl_BoxZ = New System.Windows.Forms.Label()
        Me._btn_OK = New System.Windows.Forms.Button()
        Me._btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_txt_BoxX
        '
        Me._txt_BoxX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txt_BoxX.Location = New System.Drawing.Point(126, 10)
        Me._txt_BoxX.Name = "_txt_BoxX"
        Me._txt_BoxX.Size = New System.Drawing.Size(69, 19)
        Me._txt_BoxX.TabIndex = 0
        '
        '_txt_BoxY
        '
        Me._txt_BoxY.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txt_BoxY.Location = New System.Drawing.Point(126, 34)
        Me._txt_BoxY.Name = "_txt_BoxY"
        Me._txt_BoxY.Size = New System.Drawing.Size(69, 19)
        Me._txt_BoxY.TabIndex = 1
        '
        '_txt_BoxZ
        '
        Me._txt_BoxZ.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txt_BoxZ.Location = New System.Drawing.Point(126, 58)
        Me._txt_BoxZ.Name = "_txt_BoxZ"
        Me._txt_BoxZ.Size = New System.Drawing.Size(69, 19)
        Me._txt_BoxZ.TabIndex = 2
        '
        '_lbl_BoxX
        '
        Me._lbl_BoxX.AutoSize = True
        Me._lbl_BoxX.Location = New System.Drawing.Point(40, 12)
        Me._lbl_BoxX.Name = "_lbl_BoxX"
        Me._lbl_BoxX.Size = New System.Drawing.Size(29, 12)
        Me._lbl_BoxX.TabIndex = 1
        Me._lbl_BoxX.Text = "半径"
        '
        '_lbl_BoxY
        '
        Me._lbl_BoxY.AutoSize = True
        Me._lbl_BoxY.Location = New System.Drawing.Point(40, 36)
        Me._lbl_BoxY.Name = "_lbl_BoxY"
        Me._lbl_BoxY.Size = New System.Drawing.Size(25, 12)
        Me._lbl_BoxY.TabIndex = 1
        Me._lbl_BoxY.Text = "高さ"
        '
        '_lbl_BoxZ
        '
        Me._lbl_BoxZ.AutoSize = True
        Me._lbl_BoxZ.Location = New System.Drawing.Point(40, 61)
        Me._lbl_BoxZ.Name = "_lbl_BoxZ"
        Me._lbl_BoxZ.Size = New System.Drawing.Size(12, 12)
        Me._lbl_BoxZ.TabIndex = 1
        Me._lbl_BoxZ.Text = "Z"
        '
        '_btn_OK
        '
        Me._btn_OK.Location = New System.Drawing.Point(81, 88)
        Me._btn_OK.Name = "_btn_OK"
        Me._btn_OK.Size = New System.Drawing.Size(75, 23)
        Me._btn_OK.TabIndex = 3
        Me._btn_OK.Text = "OK"
        Me._btn_OK.UseVisualStyleBackColor = True
        '
        '_btn_Cancel
        '
        Me._btn_Cancel.Location = New System.Drawing.Point(162, 88)
        Me._btn_Cancel.Name = "_btn_Cancel"
        Me._btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me._btn_Cancel.TabIndex = 4
        Me._btn_Cancel.Text = "キャンセル"
        Me._btn_Cancel.UseVisualStyleBackColor = True
        '
        'frmEditBoxCyli
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 120)
        Me.Controls.Add(Me._btn_Cancel)
        Me.Controls.Add(Me._btn_OK)
        Me.Controls.Add(Me._lbl_BoxZ)
        Me.Controls.Add(Me._lbl_BoxY)
        Me.Controls.Add(Me._lbl_BoxX)
        Me.Controls.Add(Me._txt_BoxZ)
        Me.Controls.Add(Me._txt_BoxY)
        Me.Controls.Add(Me._txt_BoxX)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(260, 159)
        Me.MinimumSize = New System.Drawing.Size(260, 159)
        Me.Name = "frmEditBoxCyli"
        Me.Text = "frmEditBoxCyli"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents _txt_BoxX As TextBox
    Friend WithEvents _txt_BoxY As TextBox
    Friend WithEvents _txt_BoxZ As TextBox
    Friend WithEvents _lbl_BoxX As Label
    Friend WithEvents _lbl_BoxY As Label
    Friend WithEvents _lbl_BoxZ As Label
    Friend WithEvents _btn_OK As Button
    Friend WithEvents _btn_Cancel As Button
End Class
