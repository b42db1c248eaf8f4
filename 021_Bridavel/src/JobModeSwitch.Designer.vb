<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JobModeSwitch
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.lblJobEdit = New System.Windows.Forms.Label()
        Me.lblJobCheck = New System.Windows.Forms.Label()
        Me.ToggleSw = New Bridavel.ToggleButton()
        Me.SuspendLayout()
        '
        'lblJobEdit
        '
        Me.lblJobEdit.AutoSize = True
        Me.lblJobEdit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJobEdit.ForeColor = System.Drawing.Color.Maroon
        Me.lblJobEdit.Location = New System.Drawing.Point(3, 5)
        Me.lblJobEdit.Name = "lblJobEdit"
        Me.lblJobEdit.Size = New System.Drawing.Size(131, 27)
        Me.lblJobEdit.TabIndex = 8
        Me.lblJobEdit.Text = "ジョブ編集"
        '
        'lblJobCheck
        '
        Me.lblJobCheck.AutoSize = True
        Me.lblJobCheck.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJobCheck.ForeColor = System.Drawing.Color.LightGreen
        Me.lblJobCheck.Location = New System.Drawing.Point(236, 5)
        Me.lblJobCheck.Name = "lblJobCheck"
        Me.lblJobCheck.Size = New System.Drawing.Size(120, 27)
        Me.lblJobCheck.TabIndex = 10
        Me.lblJobCheck.Text = "動作確認"
        '
        'ToggleSw
        '
        Me.ToggleSw.ImageOff = My.Resources.Resources.jobEditting
        Me.ToggleSw.ImageOffGray = My.Resources.Resources.jobEdittingGray
        Me.ToggleSw.ImageOn = My.Resources.Resources.emulating
        Me.ToggleSw.ImageOnGray = My.Resources.Resources.emulatingGray
        Me.ToggleSw.Location = New System.Drawing.Point(157, 3)
        Me.ToggleSw.Name = "ToggleSw"
        Me.ToggleSw.Size = New System.Drawing.Size(62, 31)
        Me.ToggleSw.TabIndex = 6
        Me.ToggleSw.Value = Bridavel.ToggleButton.ValueEnum.SwOn
        '
        'JobModeSwitch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblJobCheck)
        Me.Controls.Add(Me.lblJobEdit)
        Me.Controls.Add(Me.ToggleSw)
        Me.Name = "JobModeSwitch"
        Me.Size = New System.Drawing.Size(439, 36)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToggleSw As ToggleButton
    Friend WithEvents lblJobEdit As Label
    Friend WithEvents lblJobCheck As Label
End Class
