<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstantCalc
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
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.ButtonExcute = New System.Windows.Forms.Button()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.GroupBox = New System.Windows.Forms.GroupBox()
        Me.ButtonOutput = New System.Windows.Forms.Button()
        Me.ListBox = New System.Windows.Forms.ListBox()
        Me.LabelR4WeldTime = New System.Windows.Forms.Label()
        Me.LabelR4SumTime = New System.Windows.Forms.Label()
        Me.LabelR3WeldTime = New System.Windows.Forms.Label()
        Me.LabelR3SumTime = New System.Windows.Forms.Label()
        Me.LabelR2WeldTime = New System.Windows.Forms.Label()
        Me.LabelR2SumTime = New System.Windows.Forms.Label()
        Me.LabelR1WeldTime = New System.Windows.Forms.Label()
        Me.LabelR1SumTime = New System.Windows.Forms.Label()
        Me.LabelR4 = New System.Windows.Forms.Label()
        Me.LabelR3 = New System.Windows.Forms.Label()
        Me.LabelR2 = New System.Windows.Forms.Label()
        Me.LabelR1 = New System.Windows.Forms.Label()
        Me.LabelWeldTime = New System.Windows.Forms.Label()
        Me.LabelSumTime = New System.Windows.Forms.Label()
        Me.LabelCalcName = New System.Windows.Forms.Label()
        Me.GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(18, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(38, 16)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "R1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(63, 16)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(38, 16)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "R2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(107, 16)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(38, 16)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "R3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(151, 16)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(38, 16)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "R4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'ButtonExcute
        '
        Me.ButtonExcute.Location = New System.Drawing.Point(76, 38)
        Me.ButtonExcute.Name = "ButtonExcute"
        Me.ButtonExcute.Size = New System.Drawing.Size(69, 23)
        Me.ButtonExcute.TabIndex = 4
        Me.ButtonExcute.Text = "実行"
        Me.ButtonExcute.UseVisualStyleBackColor = True
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(150, 38)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(69, 23)
        Me.ButtonClear.TabIndex = 5
        Me.ButtonClear.Text = "クリア"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.ButtonOutput)
        Me.GroupBox.Controls.Add(Me.ListBox)
        Me.GroupBox.Controls.Add(Me.LabelR4WeldTime)
        Me.GroupBox.Controls.Add(Me.LabelR4SumTime)
        Me.GroupBox.Controls.Add(Me.LabelR3WeldTime)
        Me.GroupBox.Controls.Add(Me.LabelR3SumTime)
        Me.GroupBox.Controls.Add(Me.LabelR2WeldTime)
        Me.GroupBox.Controls.Add(Me.LabelR2SumTime)
        Me.GroupBox.Controls.Add(Me.LabelR1WeldTime)
        Me.GroupBox.Controls.Add(Me.LabelR1SumTime)
        Me.GroupBox.Controls.Add(Me.LabelR4)
        Me.GroupBox.Controls.Add(Me.LabelR3)
        Me.GroupBox.Controls.Add(Me.LabelR2)
        Me.GroupBox.Controls.Add(Me.LabelR1)
        Me.GroupBox.Controls.Add(Me.LabelWeldTime)
        Me.GroupBox.Controls.Add(Me.LabelSumTime)
        Me.GroupBox.Controls.Add(Me.LabelCalcName)
        Me.GroupBox.Location = New System.Drawing.Point(12, 67)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(206, 283)
        Me.GroupBox.TabIndex = 6
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "サイクルタイム"
        '
        'ButtonOutput
        '
        Me.ButtonOutput.Location = New System.Drawing.Point(123, 250)
        Me.ButtonOutput.Name = "ButtonOutput"
        Me.ButtonOutput.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOutput.TabIndex = 22
        Me.ButtonOutput.Text = "詳細出力"
        Me.ButtonOutput.UseVisualStyleBackColor = True
        '
        'ListBox
        '
        Me.ListBox.FormattingEnabled = True
        Me.ListBox.ItemHeight = 12
        Me.ListBox.Location = New System.Drawing.Point(12, 155)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.Size = New System.Drawing.Size(180, 88)
        Me.ListBox.TabIndex = 21
        '
        'LabelR4WeldTime
        '
        Me.LabelR4WeldTime.Location = New System.Drawing.Point(141, 130)
        Me.LabelR4WeldTime.Name = "LabelR4WeldTime"
        Me.LabelR4WeldTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR4WeldTime.TabIndex = 20
        Me.LabelR4WeldTime.Text = "00:00:00"
        Me.LabelR4WeldTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR4SumTime
        '
        Me.LabelR4SumTime.Location = New System.Drawing.Point(79, 130)
        Me.LabelR4SumTime.Name = "LabelR4SumTime"
        Me.LabelR4SumTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR4SumTime.TabIndex = 19
        Me.LabelR4SumTime.Text = "00:00:00"
        Me.LabelR4SumTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR3WeldTime
        '
        Me.LabelR3WeldTime.Location = New System.Drawing.Point(141, 110)
        Me.LabelR3WeldTime.Name = "LabelR3WeldTime"
        Me.LabelR3WeldTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR3WeldTime.TabIndex = 18
        Me.LabelR3WeldTime.Text = "00:00:00"
        Me.LabelR3WeldTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR3SumTime
        '
        Me.LabelR3SumTime.Location = New System.Drawing.Point(79, 110)
        Me.LabelR3SumTime.Name = "LabelR3SumTime"
        Me.LabelR3SumTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR3SumTime.TabIndex = 17
        Me.LabelR3SumTime.Text = "00:00:00"
        Me.LabelR3SumTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR2WeldTime
        '
        Me.LabelR2WeldTime.Location = New System.Drawing.Point(141, 90)
        Me.LabelR2WeldTime.Name = "LabelR2WeldTime"
        Me.LabelR2WeldTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR2WeldTime.TabIndex = 16
        Me.LabelR2WeldTime.Text = "00:00:00"
        Me.LabelR2WeldTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR2SumTime
        '
        Me.LabelR2SumTime.Location = New System.Drawing.Point(79, 90)
        Me.LabelR2SumTime.Name = "LabelR2SumTime"
        Me.LabelR2SumTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR2SumTime.TabIndex = 15
        Me.LabelR2SumTime.Text = "00:00:00"
        Me.LabelR2SumTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR1WeldTime
        '
        Me.LabelR1WeldTime.Location = New System.Drawing.Point(141, 70)
        Me.LabelR1WeldTime.Name = "LabelR1WeldTime"
        Me.LabelR1WeldTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR1WeldTime.TabIndex = 14
        Me.LabelR1WeldTime.Text = "00:00:00"
        Me.LabelR1WeldTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR1SumTime
        '
        Me.LabelR1SumTime.Location = New System.Drawing.Point(79, 70)
        Me.LabelR1SumTime.Name = "LabelR1SumTime"
        Me.LabelR1SumTime.Size = New System.Drawing.Size(47, 12)
        Me.LabelR1SumTime.TabIndex = 7
        Me.LabelR1SumTime.Text = "00:00:00"
        Me.LabelR1SumTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelR4
        '
        Me.LabelR4.AutoSize = True
        Me.LabelR4.Location = New System.Drawing.Point(17, 130)
        Me.LabelR4.Name = "LabelR4"
        Me.LabelR4.Size = New System.Drawing.Size(19, 12)
        Me.LabelR4.TabIndex = 13
        Me.LabelR4.Text = "R4"
        '
        'LabelR3
        '
        Me.LabelR3.AutoSize = True
        Me.LabelR3.Location = New System.Drawing.Point(17, 110)
        Me.LabelR3.Name = "LabelR3"
        Me.LabelR3.Size = New System.Drawing.Size(19, 12)
        Me.LabelR3.TabIndex = 12
        Me.LabelR3.Text = "R3"
        '
        'LabelR2
        '
        Me.LabelR2.AutoSize = True
        Me.LabelR2.Location = New System.Drawing.Point(17, 90)
        Me.LabelR2.Name = "LabelR2"
        Me.LabelR2.Size = New System.Drawing.Size(19, 12)
        Me.LabelR2.TabIndex = 11
        Me.LabelR2.Text = "R2"
        '
        'LabelR1
        '
        Me.LabelR1.AutoSize = True
        Me.LabelR1.Location = New System.Drawing.Point(17, 70)
        Me.LabelR1.Name = "LabelR1"
        Me.LabelR1.Size = New System.Drawing.Size(19, 12)
        Me.LabelR1.TabIndex = 10
        Me.LabelR1.Text = "R1"
        '
        'LabelWeldTime
        '
        Me.LabelWeldTime.Location = New System.Drawing.Point(133, 48)
        Me.LabelWeldTime.Name = "LabelWeldTime"
        Me.LabelWeldTime.Size = New System.Drawing.Size(62, 12)
        Me.LabelWeldTime.TabIndex = 9
        Me.LabelWeldTime.Text = "溶接時間"
        Me.LabelWeldTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSumTime
        '
        Me.LabelSumTime.Location = New System.Drawing.Point(70, 48)
        Me.LabelSumTime.Name = "LabelSumTime"
        Me.LabelSumTime.Size = New System.Drawing.Size(65, 12)
        Me.LabelSumTime.TabIndex = 8
        Me.LabelSumTime.Text = "積算時間"
        Me.LabelSumTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCalcName
        '
        Me.LabelCalcName.Location = New System.Drawing.Point(17, 25)
        Me.LabelCalcName.Name = "LabelCalcName"
        Me.LabelCalcName.Size = New System.Drawing.Size(171, 12)
        Me.LabelCalcName.TabIndex = 7
        Me.LabelCalcName.Text = "-"
        '
        'frmInstantCalc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(234, 359)
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.ButtonClear)
        Me.Controls.Add(Me.ButtonExcute)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInstantCalc"
        Me.Text = "サイクルタイム即時算出"
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents ButtonExcute As Button
    Friend WithEvents ButtonClear As Button
    Friend WithEvents GroupBox As GroupBox
    Friend WithEvents ButtonOutput As Button
    Friend WithEvents ListBox As ListBox
    Friend WithEvents LabelR4WeldTime As Label
    Friend WithEvents LabelR4SumTime As Label
    Friend WithEvents LabelR3WeldTime As Label
    Friend WithEvents LabelR3SumTime As Label
    Friend WithEvents LabelR2WeldTime As Label
    Friend WithEvents LabelR2SumTime As Label
    Friend WithEvents LabelR1WeldTime As Label
    Friend WithEvents LabelR1SumTime As Label
    Friend WithEvents LabelR4 As Label
    Friend WithEvents LabelR3 As Label
    Friend WithEvents LabelR2 As Label
    Friend WithEvents LabelR1 As Label
    Friend WithEvents LabelWeldTime As Label
    Friend WithEvents LabelSumTime As Label
    Friend WithEvents LabelCalcName As Label
End Class
