<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLabelSrch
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLabelSrch))
        Me.RadioBut1 = New System.Windows.Forms.RadioButton()
        Me.RadioBut2 = New System.Windows.Forms.RadioButton()
        Me.NumUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioBut1
        '
        Me.RadioBut1.AutoSize = True
        Me.RadioBut1.Location = New System.Drawing.Point(22, 29)
        Me.RadioBut1.Name = "RadioBut1"
        Me.RadioBut1.Size = New System.Drawing.Size(63, 16)
        Me.RadioBut1.TabIndex = 0
        Me.RadioBut1.Text = "ラベル名"
        Me.RadioBut1.UseVisualStyleBackColor = True
        '
        'RadioBut2
        '
        Me.RadioBut2.AutoSize = True
        Me.RadioBut2.Checked = True
        Me.RadioBut2.Location = New System.Drawing.Point(22, 70)
        Me.RadioBut2.Name = "RadioBut2"
        Me.RadioBut2.Size = New System.Drawing.Size(75, 16)
        Me.RadioBut2.TabIndex = 1
        Me.RadioBut2.TabStop = True
        Me.RadioBut2.Text = "ラベル番号"
        Me.RadioBut2.UseVisualStyleBackColor = True
        '
        'NumUpDown1
        '
        Me.NumUpDown1.Location = New System.Drawing.Point(119, 70)
        Me.NumUpDown1.Name = "NumUpDown1"
        Me.NumUpDown1.Size = New System.Drawing.Size(80, 19)
        Me.NumUpDown1.TabIndex = 2
        Me.NumUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(119, 29)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(193, 20)
        Me.ComboBox1.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(333, 26)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 31)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "上検索"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(333, 70)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 31)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "下検索"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FrmLabelSrch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 117)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.NumUpDown1)
        Me.Controls.Add(Me.RadioBut2)
        Me.Controls.Add(Me.RadioBut1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLabelSrch"
        Me.Text = "FrmLabelSrch"
        CType(Me.NumUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadioBut1 As RadioButton
    Friend WithEvents RadioBut2 As RadioButton
    Friend WithEvents NumUpDown1 As NumericUpDown
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
