<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEdit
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEdit))
        Me.SplitCon1 = New System.Windows.Forms.SplitContainer()
        Me.LabelType = New System.Windows.Forms.Label()
        Me.LabelCmd = New System.Windows.Forms.Label()
        Me.LabelStep = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ButDir2 = New System.Windows.Forms.Button()
        Me.ButAddDown = New System.Windows.Forms.Button()
        Me.ButAddUp = New System.Windows.Forms.Button()
        Me.ButDown = New System.Windows.Forms.Button()
        Me.ButUp = New System.Windows.Forms.Button()
        Me.LabStep = New System.Windows.Forms.Label()
        Me.ButSearch = New System.Windows.Forms.Button()
        Me.ButDir = New System.Windows.Forms.Button()
        Me.ButPos3 = New System.Windows.Forms.Button()
        Me.ButPos2 = New System.Windows.Forms.Button()
        Me.ButPos1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitCon1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitCon1.Panel1.SuspendLayout()
        Me.SplitCon1.Panel2.SuspendLayout()
        Me.SplitCon1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitCon1
        '
        Me.SplitCon1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitCon1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitCon1.Location = New System.Drawing.Point(0, 0)
        Me.SplitCon1.Name = "SplitCon1"
        Me.SplitCon1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitCon1.Panel1
        '
        Me.SplitCon1.Panel1.AutoScroll = True
        Me.SplitCon1.Panel1.Controls.Add(Me.LabelType)
        Me.SplitCon1.Panel1.Controls.Add(Me.LabelCmd)
        Me.SplitCon1.Panel1.Controls.Add(Me.LabelStep)
        '
        'SplitCon1.Panel2
        '
        Me.SplitCon1.Panel2.Controls.Add(Me.ListBox1)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButDir2)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButAddDown)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButAddUp)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButDown)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButUp)
        Me.SplitCon1.Panel2.Controls.Add(Me.LabStep)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButSearch)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButDir)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButPos3)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButPos2)
        Me.SplitCon1.Panel2.Controls.Add(Me.ButPos1)
        Me.SplitCon1.Panel2.Controls.Add(Me.Button3)
        Me.SplitCon1.Panel2.Controls.Add(Me.Button2)
        Me.SplitCon1.Panel2.Controls.Add(Me.Button1)
        Me.SplitCon1.Panel2.Controls.Add(Me.RadioButton3)
        Me.SplitCon1.Panel2.Controls.Add(Me.RadioButton2)
        Me.SplitCon1.Panel2.Controls.Add(Me.RadioButton1)
        Me.SplitCon1.Panel2.Controls.Add(Me.Label1)
        Me.SplitCon1.Size = New System.Drawing.Size(800, 429)
        Me.SplitCon1.SplitterDistance = 269
        Me.SplitCon1.SplitterWidth = 2
        Me.SplitCon1.TabIndex = 0
        Me.SplitCon1.TabStop = False
        '
        'LabelType
        '
        Me.LabelType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelType.Location = New System.Drawing.Point(150, 33)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.Size = New System.Drawing.Size(38, 12)
        Me.LabelType.TabIndex = 0
        Me.LabelType.Text = "タイプ"
        Me.LabelType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCmd
        '
        Me.LabelCmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelCmd.Location = New System.Drawing.Point(83, 33)
        Me.LabelCmd.Name = "LabelCmd"
        Me.LabelCmd.Size = New System.Drawing.Size(38, 12)
        Me.LabelCmd.TabIndex = 0
        Me.LabelCmd.Text = "命令"
        Me.LabelCmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelStep
        '
        Me.LabelStep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelStep.Location = New System.Drawing.Point(12, 33)
        Me.LabelStep.Name = "LabelStep"
        Me.LabelStep.Size = New System.Drawing.Size(44, 14)
        Me.LabelStep.TabIndex = 0
        Me.LabelStep.Text = "StepNo"
        Me.LabelStep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(31, 19)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(231, 124)
        Me.ListBox1.TabIndex = 200
        '
        'ButDir2
        '
        Me.ButDir2.Location = New System.Drawing.Point(597, 62)
        Me.ButDir2.Name = "ButDir2"
        Me.ButDir2.Size = New System.Drawing.Size(100, 23)
        Me.ButDir2.TabIndex = 212
        Me.ButDir2.Text = "ﾂｰﾙ->ﾏｰｸ方向"
        Me.ButDir2.UseVisualStyleBackColor = True
        '
        'ButAddDown
        '
        Me.ButAddDown.Location = New System.Drawing.Point(391, 105)
        Me.ButAddDown.Name = "ButAddDown"
        Me.ButAddDown.Size = New System.Drawing.Size(85, 31)
        Me.ButAddDown.TabIndex = 204
        Me.ButAddDown.Text = "下に追加"
        Me.ButAddDown.UseVisualStyleBackColor = True
        '
        'ButAddUp
        '
        Me.ButAddUp.Location = New System.Drawing.Point(289, 105)
        Me.ButAddUp.Name = "ButAddUp"
        Me.ButAddUp.Size = New System.Drawing.Size(85, 31)
        Me.ButAddUp.TabIndex = 203
        Me.ButAddUp.Text = "上に追加"
        Me.ButAddUp.UseVisualStyleBackColor = True
        '
        'ButDown
        '
        Me.ButDown.Image = CType(resources.GetObject("ButDown.Image"), System.Drawing.Image)
        Me.ButDown.Location = New System.Drawing.Point(171, 105)
        Me.ButDown.Name = "ButDown"
        Me.ButDown.Size = New System.Drawing.Size(36, 30)
        Me.ButDown.TabIndex = 202
        Me.ButDown.UseVisualStyleBackColor = True
        '
        'ButUp
        '
        Me.ButUp.Image = CType(resources.GetObject("ButUp.Image"), System.Drawing.Image)
        Me.ButUp.Location = New System.Drawing.Point(120, 105)
        Me.ButUp.Name = "ButUp"
        Me.ButUp.Size = New System.Drawing.Size(36, 30)
        Me.ButUp.TabIndex = 201
        Me.ButUp.UseVisualStyleBackColor = True
        '
        'LabStep
        '
        Me.LabStep.AutoSize = True
        Me.LabStep.Location = New System.Drawing.Point(34, 114)
        Me.LabStep.Name = "LabStep"
        Me.LabStep.Size = New System.Drawing.Size(63, 12)
        Me.LabStep.TabIndex = 0
        Me.LabStep.Text = "ステップ操作"
        '
        'ButSearch
        '
        Me.ButSearch.Location = New System.Drawing.Point(703, 45)
        Me.ButSearch.Name = "ButSearch"
        Me.ButSearch.Size = New System.Drawing.Size(74, 31)
        Me.ButSearch.TabIndex = 213
        Me.ButSearch.Text = "復帰サーチ"
        Me.ButSearch.UseVisualStyleBackColor = True
        '
        'ButDir
        '
        Me.ButDir.Location = New System.Drawing.Point(597, 38)
        Me.ButDir.Name = "ButDir"
        Me.ButDir.Size = New System.Drawing.Size(100, 24)
        Me.ButDir.TabIndex = 211
        Me.ButDir.Text = "矢印方向"
        Me.ButDir.UseVisualStyleBackColor = True
        '
        'ButPos3
        '
        Me.ButPos3.Location = New System.Drawing.Point(506, 105)
        Me.ButPos3.Name = "ButPos3"
        Me.ButPos3.Size = New System.Drawing.Size(85, 31)
        Me.ButPos3.TabIndex = 210
        Me.ButPos3.Text = "位置取得3"
        Me.ButPos3.UseVisualStyleBackColor = True
        '
        'ButPos2
        '
        Me.ButPos2.Location = New System.Drawing.Point(506, 64)
        Me.ButPos2.Name = "ButPos2"
        Me.ButPos2.Size = New System.Drawing.Size(85, 31)
        Me.ButPos2.TabIndex = 209
        Me.ButPos2.Text = "位置取得2"
        Me.ButPos2.UseVisualStyleBackColor = True
        '
        'ButPos1
        '
        Me.ButPos1.Location = New System.Drawing.Point(506, 23)
        Me.ButPos1.Name = "ButPos1"
        Me.ButPos1.Size = New System.Drawing.Size(85, 31)
        Me.ButPos1.TabIndex = 208
        Me.ButPos1.Text = "位置取得1"
        Me.ButPos1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(703, 89)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(74, 31)
        Me.Button3.TabIndex = 215
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(611, 89)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(74, 31)
        Me.Button2.TabIndex = 214
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(703, 126)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 31)
        Me.Button1.TabIndex = 216
        Me.Button1.Text = "命令パレット"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(727, 18)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(35, 16)
        Me.RadioButton3.TabIndex = 207
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "10"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(674, 18)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(29, 16)
        Me.RadioButton2.TabIndex = 206
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "1"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(613, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton1.TabIndex = 205
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "0.1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "履歴"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(99, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(98, 22)
        Me.ToolStripMenuItem1.Text = "有効"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(98, 22)
        Me.ToolStripMenuItem2.Text = "無効"
        '
        'FrmEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 429)
        Me.Controls.Add(Me.SplitCon1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmEdit"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "FrmEdit"
        Me.SplitCon1.Panel1.ResumeLayout(False)
        Me.SplitCon1.Panel2.ResumeLayout(False)
        Me.SplitCon1.Panel2.PerformLayout()
        CType(Me.SplitCon1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCon1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitCon1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LabelCmd As System.Windows.Forms.Label
    Friend WithEvents LabelStep As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As Button
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents LabelType As Label
    Friend WithEvents ButSearch As Button
    Friend WithEvents ButDir As Button
    Friend WithEvents ButPos3 As Button
    Friend WithEvents ButPos2 As Button
    Friend WithEvents ButPos1 As Button
    Friend WithEvents ButAddDown As Button
    Friend WithEvents ButAddUp As Button
    Friend WithEvents ButDown As Button
    Friend WithEvents ButUp As Button
    Friend WithEvents LabStep As Label
    Friend WithEvents ButDir2 As Button
    Friend WithEvents ListBox1 As ListBox
End Class
