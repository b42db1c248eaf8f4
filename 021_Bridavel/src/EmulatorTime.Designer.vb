<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmulatorTime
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
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblTotalTime = New System.Windows.Forms.Label()
        Me.lblRobotNo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(116, 2)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus.Size = New System.Drawing.Size(130, 16)
        Me.lblStatus.TabIndex = 13
        Me.lblStatus.Text = "工程間一時停止"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalTime
        '
        Me.lblTotalTime.AutoSize = True
        Me.lblTotalTime.Location = New System.Drawing.Point(37, 2)
        Me.lblTotalTime.Name = "lblTotalTime"
        Me.lblTotalTime.Size = New System.Drawing.Size(61, 12)
        Me.lblTotalTime.TabIndex = 12
        Me.lblTotalTime.Text = "00 : 00 : 00"
        Me.lblTotalTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRobotNo
        '
        Me.lblRobotNo.AutoSize = True
        Me.lblRobotNo.Location = New System.Drawing.Point(2, 2)
        Me.lblRobotNo.Name = "lblRobotNo"
        Me.lblRobotNo.Size = New System.Drawing.Size(19, 12)
        Me.lblRobotNo.TabIndex = 11
        Me.lblRobotNo.Text = "R1"
        Me.lblRobotNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmulatorTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblTotalTime)
        Me.Controls.Add(Me.lblRobotNo)
        Me.Name = "EmulatorTime"
        Me.Size = New System.Drawing.Size(250, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblTotalTime As Label
    Friend WithEvents lblRobotNo As Label

End Class
