<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRobotLib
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRobotLib))
        Me._lbl_Robot = New System.Windows.Forms.Label()
        Me._cbo_robot = New System.Windows.Forms.ComboBox()
        Me._btn_Cancel = New System.Windows.Forms.Button()
        Me._btn_OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_lbl_Robot
        '
        Me._lbl_Robot.AutoSize = True
        Me._lbl_Robot.Location = New System.Drawing.Point(27, 32)
        Me._lbl_Robot.Name = "_lbl_Robot"
        Me._lbl_Robot.Size = New System.Drawing.Size(39, 12)
        Me._lbl_Robot.TabIndex = 6
        Me._lbl_Robot.Text = "ロボット"
        '
        '_cbo_robot
        '
        Me._cbo_robot.FormattingEnabled = True
        Me._cbo_robot.Location = New System.Drawing.Point(74, 29)
        Me._cbo_robot.Name = "_cbo_robot"
        Me._cbo_robot.Size = New System.Drawing.Size(177, 20)
        Me._cbo_robot.TabIndex = 5
        '
        '_btn_Cancel
        '
        Me._btn_Cancel.Location = New System.Drawing.Point(195, 60)
        Me._btn_Cancel.Name = "_btn_Cancel"
        Me._btn_Cancel.Size = New System.Drawing.Size(64, 23)
        Me._btn_Cancel.TabIndex = 8
        Me._btn_Cancel.Text = "キャンセル"
        Me._btn_Cancel.UseVisualStyleBackColor = True
        '
        '_btn_OK
        '
        Me._btn_OK.Location = New System.Drawing.Point(135, 60)
        Me._btn_OK.Name = "_btn_OK"
        Me._btn_OK.Size = New System.Drawing.Size(54, 23)
        Me._btn_OK.TabIndex = 7
        Me._btn_OK.Text = "OK"
        Me._btn_OK.UseVisualStyleBackColor = True
        '
        'frmRobotLib
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(280, 95)
        Me.Controls.Add(Me._lbl_Robot)
        Me.Controls.Add(Me._cbo_robot)
        Me.Controls.Add(Me._btn_Cancel)
        Me.Controls.Add(Me._btn_OK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRobotLib"
        Me.Text = "frmRobotLib"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _lbl_Robot As System.Windows.Forms.Label
    Friend WithEvents _cbo_robot As System.Windows.Forms.ComboBox
    Friend WithEvents _btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents _btn_OK As System.Windows.Forms.Button
End Class
