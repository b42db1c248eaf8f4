<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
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
  Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
  Me.Label1 = New System.Windows.Forms.Label()
  Me.SuspendLayout()
  '
  'ProgressBar1
  '
  Me.ProgressBar1.ForeColor = System.Drawing.Color.LawnGreen
  Me.ProgressBar1.Location = New System.Drawing.Point(12, 38)
  Me.ProgressBar1.Name = "ProgressBar1"
  Me.ProgressBar1.Size = New System.Drawing.Size(303, 23)
  Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
  Me.ProgressBar1.TabIndex = 0
  '
  'Label1
  '
  Me.Label1.AutoSize = True
  Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
  Me.Label1.Location = New System.Drawing.Point(12, 11)
  Me.Label1.Name = "Label1"
  Me.Label1.Size = New System.Drawing.Size(57, 19)
  Me.Label1.TabIndex = 1
  Me.Label1.Text = "Label1"
  '
  'frmProgress
  '
  Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
  Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
  Me.ClientSize = New System.Drawing.Size(327, 73)
  Me.Controls.Add(Me.Label1)
  Me.Controls.Add(Me.ProgressBar1)
  Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
  Me.MaximizeBox = False
  Me.Name = "frmProgress"
  Me.Text = "Waiting..."
  Me.TopMost = True
  Me.ResumeLayout(False)
  Me.PerformLayout()

End Sub

  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
