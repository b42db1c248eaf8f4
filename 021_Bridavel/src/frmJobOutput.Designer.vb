<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmJobOutput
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
        Me.GroupBoxSetting = New System.Windows.Forms.GroupBox()
        Me.CheckBoxLineShift = New System.Windows.Forms.CheckBox()
        Me.PanelWaitTime = New System.Windows.Forms.Panel()
        Me.NumericUpDownWaitTime = New System.Windows.Forms.NumericUpDown()
        Me.ButtonLineShift = New System.Windows.Forms.Button()
        Me.ButtonVLine = New System.Windows.Forms.Button()
        Me.ButtonGrooveCorrection = New System.Windows.Forms.Button()
        Me.CheckBoxWaitTime = New System.Windows.Forms.CheckBox()
        Me.CheckBoxVLine = New System.Windows.Forms.CheckBox()
        Me.CheckBoxGrooveCorrection = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAddLabel = New System.Windows.Forms.CheckBox()
        Me.GroupBoxPattern = New System.Windows.Forms.GroupBox()
        Me.RadioButtonReverse = New System.Windows.Forms.RadioButton()
        Me.RadioButtonNormal = New System.Windows.Forms.RadioButton()
        Me.LabelSec = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxLocus = New System.Windows.Forms.GroupBox()
        Me.DataGridView = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBoxSetting.SuspendLayout()
        Me.PanelWaitTime.SuspendLayout()
        CType(Me.NumericUpDownWaitTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPattern.SuspendLayout()
        Me.GroupBoxLocus.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxSetting
        '
        Me.GroupBoxSetting.Controls.Add(Me.CheckBoxLineShift)
        Me.GroupBoxSetting.Controls.Add(Me.PanelWaitTime)
        Me.GroupBoxSetting.Controls.Add(Me.ButtonLineShift)
        Me.GroupBoxSetting.Controls.Add(Me.ButtonVLine)
        Me.GroupBoxSetting.Controls.Add(Me.ButtonGrooveCorrection)
        Me.GroupBoxSetting.Controls.Add(Me.CheckBoxWaitTime)
        Me.GroupBoxSetting.Controls.Add(Me.CheckBoxVLine)
        Me.GroupBoxSetting.Controls.Add(Me.CheckBoxGrooveCorrection)
        Me.GroupBoxSetting.Controls.Add(Me.CheckBoxAddLabel)
        Me.GroupBoxSetting.Location = New System.Drawing.Point(14, 15)
        Me.GroupBoxSetting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBoxSetting.Name = "GroupBoxSetting"
        Me.GroupBoxSetting.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBoxSetting.Size = New System.Drawing.Size(260, 285)
        Me.GroupBoxSetting.TabIndex = 0
        Me.GroupBoxSetting.TabStop = False
        Me.GroupBoxSetting.Text = "設定"
        '
        'CheckBoxLineShift
        '
        Me.CheckBoxLineShift.AutoSize = True
        Me.CheckBoxLineShift.Location = New System.Drawing.Point(10, 210)
        Me.CheckBoxLineShift.Name = "CheckBoxLineShift"
        Me.CheckBoxLineShift.Size = New System.Drawing.Size(78, 19)
        Me.CheckBoxLineShift.TabIndex = 7
        Me.CheckBoxLineShift.Text = "ラインシフト"
        Me.CheckBoxLineShift.UseVisualStyleBackColor = True
        '
        'PanelWaitTime
        '
        Me.PanelWaitTime.BackColor = System.Drawing.SystemColors.Window
        Me.PanelWaitTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelWaitTime.Controls.Add(Me.NumericUpDownWaitTime)
        Me.PanelWaitTime.Location = New System.Drawing.Point(150, 158)
        Me.PanelWaitTime.Name = "PanelWaitTime"
        Me.PanelWaitTime.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.PanelWaitTime.Size = New System.Drawing.Size(75, 30)
        Me.PanelWaitTime.TabIndex = 6
        '
        'NumericUpDownWaitTime
        '
        Me.NumericUpDownWaitTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownWaitTime.DecimalPlaces = 1
        Me.NumericUpDownWaitTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownWaitTime.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownWaitTime.Location = New System.Drawing.Point(0, 4)
        Me.NumericUpDownWaitTime.Maximum = New Decimal(New Integer() {9999, 0, 0, 65536})
        Me.NumericUpDownWaitTime.Name = "NumericUpDownWaitTime"
        Me.NumericUpDownWaitTime.Size = New System.Drawing.Size(71, 19)
        Me.NumericUpDownWaitTime.TabIndex = 0
        Me.NumericUpDownWaitTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonLineShift
        '
        Me.ButtonLineShift.Enabled = False
        Me.ButtonLineShift.Location = New System.Drawing.Point(150, 203)
        Me.ButtonLineShift.Name = "ButtonLineShift"
        Me.ButtonLineShift.Size = New System.Drawing.Size(75, 30)
        Me.ButtonLineShift.TabIndex = 8
        Me.ButtonLineShift.Text = "開く"
        Me.ButtonLineShift.UseVisualStyleBackColor = True
        '
        'ButtonVLine
        '
        Me.ButtonVLine.Location = New System.Drawing.Point(150, 113)
        Me.ButtonVLine.Name = "ButtonVLine"
        Me.ButtonVLine.Size = New System.Drawing.Size(75, 30)
        Me.ButtonVLine.TabIndex = 4
        Me.ButtonVLine.Text = "開く"
        Me.ButtonVLine.UseVisualStyleBackColor = True
        '
        'ButtonGrooveCorrection
        '
        Me.ButtonGrooveCorrection.Location = New System.Drawing.Point(150, 68)
        Me.ButtonGrooveCorrection.Name = "ButtonGrooveCorrection"
        Me.ButtonGrooveCorrection.Size = New System.Drawing.Size(75, 30)
        Me.ButtonGrooveCorrection.TabIndex = 2
        Me.ButtonGrooveCorrection.Text = "開く"
        Me.ButtonGrooveCorrection.UseVisualStyleBackColor = True
        '
        'CheckBoxWaitTime
        '
        Me.CheckBoxWaitTime.AutoSize = True
        Me.CheckBoxWaitTime.Checked = True
        Me.CheckBoxWaitTime.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxWaitTime.Location = New System.Drawing.Point(10, 165)
        Me.CheckBoxWaitTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBoxWaitTime.Name = "CheckBoxWaitTime"
        Me.CheckBoxWaitTime.Size = New System.Drawing.Size(71, 19)
        Me.CheckBoxWaitTime.TabIndex = 5
        Me.CheckBoxWaitTime.Text = "時間待ち"
        Me.CheckBoxWaitTime.UseVisualStyleBackColor = True
        '
        'CheckBoxVLine
        '
        Me.CheckBoxVLine.AutoSize = True
        Me.CheckBoxVLine.Checked = True
        Me.CheckBoxVLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxVLine.Location = New System.Drawing.Point(10, 120)
        Me.CheckBoxVLine.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBoxVLine.Name = "CheckBoxVLine"
        Me.CheckBoxVLine.Size = New System.Drawing.Size(58, 19)
        Me.CheckBoxVLine.TabIndex = 3
        Me.CheckBoxVLine.Text = "V直線"
        Me.CheckBoxVLine.UseVisualStyleBackColor = True
        '
        'CheckBoxGrooveCorrection
        '
        Me.CheckBoxGrooveCorrection.AutoSize = True
        Me.CheckBoxGrooveCorrection.Checked = True
        Me.CheckBoxGrooveCorrection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxGrooveCorrection.Location = New System.Drawing.Point(10, 75)
        Me.CheckBoxGrooveCorrection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBoxGrooveCorrection.Name = "CheckBoxGrooveCorrection"
        Me.CheckBoxGrooveCorrection.Size = New System.Drawing.Size(74, 19)
        Me.CheckBoxGrooveCorrection.TabIndex = 1
        Me.CheckBoxGrooveCorrection.Text = "開先補正"
        Me.CheckBoxGrooveCorrection.UseVisualStyleBackColor = True
        '
        'CheckBoxAddLabel
        '
        Me.CheckBoxAddLabel.AutoSize = True
        Me.CheckBoxAddLabel.Checked = True
        Me.CheckBoxAddLabel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxAddLabel.Location = New System.Drawing.Point(10, 30)
        Me.CheckBoxAddLabel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBoxAddLabel.Name = "CheckBoxAddLabel"
        Me.CheckBoxAddLabel.Size = New System.Drawing.Size(78, 19)
        Me.CheckBoxAddLabel.TabIndex = 0
        Me.CheckBoxAddLabel.Text = "ラベル追加"
        Me.CheckBoxAddLabel.UseVisualStyleBackColor = True
        '
        'GroupBoxPattern
        '
        Me.GroupBoxPattern.Controls.Add(Me.RadioButtonReverse)
        Me.GroupBoxPattern.Controls.Add(Me.RadioButtonNormal)
        Me.GroupBoxPattern.Location = New System.Drawing.Point(14, 329)
        Me.GroupBoxPattern.Name = "GroupBoxPattern"
        Me.GroupBoxPattern.Size = New System.Drawing.Size(260, 70)
        Me.GroupBoxPattern.TabIndex = 1
        Me.GroupBoxPattern.TabStop = False
        Me.GroupBoxPattern.Text = "パターン"
        '
        'RadioButtonReverse
        '
        Me.RadioButtonReverse.AutoSize = True
        Me.RadioButtonReverse.Checked = True
        Me.RadioButtonReverse.Location = New System.Drawing.Point(130, 30)
        Me.RadioButtonReverse.Name = "RadioButtonReverse"
        Me.RadioButtonReverse.Size = New System.Drawing.Size(49, 19)
        Me.RadioButtonReverse.TabIndex = 1
        Me.RadioButtonReverse.TabStop = True
        Me.RadioButtonReverse.Text = "順逆"
        Me.RadioButtonReverse.UseVisualStyleBackColor = True
        '
        'RadioButtonNormal
        '
        Me.RadioButtonNormal.AutoSize = True
        Me.RadioButtonNormal.Location = New System.Drawing.Point(25, 30)
        Me.RadioButtonNormal.Name = "RadioButtonNormal"
        Me.RadioButtonNormal.Size = New System.Drawing.Size(49, 19)
        Me.RadioButtonNormal.TabIndex = 0
        Me.RadioButtonNormal.Text = "順転"
        Me.RadioButtonNormal.UseVisualStyleBackColor = True
        '
        'LabelSec
        '
        Me.LabelSec.AutoSize = True
        Me.LabelSec.Location = New System.Drawing.Point(241, 179)
        Me.LabelSec.Name = "LabelSec"
        Me.LabelSec.Size = New System.Drawing.Size(19, 15)
        Me.LabelSec.TabIndex = 7
        Me.LabelSec.Text = "秒"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(696, 469)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 30)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(801, 469)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 30)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBoxLocus
        '
        Me.GroupBoxLocus.Controls.Add(Me.DataGridView)
        Me.GroupBoxLocus.Location = New System.Drawing.Point(306, 15)
        Me.GroupBoxLocus.Name = "GroupBoxLocus"
        Me.GroupBoxLocus.Size = New System.Drawing.Size(591, 435)
        Me.GroupBoxLocus.TabIndex = 2
        Me.GroupBoxLocus.TabStop = False
        Me.GroupBoxLocus.Text = "軌跡"
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AllowUserToDeleteRows = False
        Me.DataGridView.AllowUserToResizeColumns = False
        Me.DataGridView.AllowUserToResizeRows = False
        Me.DataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.DataGridView.Location = New System.Drawing.Point(15, 20)
        Me.DataGridView.MultiSelect = False
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.RowHeadersVisible = False
        Me.DataGridView.RowTemplate.Height = 21
        Me.DataGridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView.Size = New System.Drawing.Size(565, 403)
        Me.DataGridView.TabIndex = 11
        '
        'Column1
        '
        Me.Column1.FillWeight = 70.0!
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.FillWeight = 70.0!
        Me.Column2.HeaderText = "命令"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "タイプ"
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.FillWeight = 50.0!
        Me.Column4.HeaderText = "番号"
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.FillWeight = 60.0!
        Me.Column5.HeaderText = "速度"
        Me.Column5.Name = "Column5"
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.FillWeight = 40.0!
        Me.Column6.HeaderText = "パス"
        Me.Column6.Name = "Column6"
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        Me.Column7.FillWeight = 90.0!
        Me.Column7.HeaderText = "溶接区間"
        Me.Column7.Items.AddRange(New Object() {"溶接開始", "溶接終了"})
        Me.Column7.Name = "Column7"
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'frmJobOutput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 562)
        Me.Controls.Add(Me.GroupBoxLocus)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelSec)
        Me.Controls.Add(Me.GroupBoxPattern)
        Me.Controls.Add(Me.GroupBoxSetting)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "frmJobOutput"
        Me.Text = "frmJobOutput"
        Me.GroupBoxSetting.ResumeLayout(False)
        Me.GroupBoxSetting.PerformLayout()
        Me.PanelWaitTime.ResumeLayout(False)
        CType(Me.NumericUpDownWaitTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxPattern.ResumeLayout(False)
        Me.GroupBoxPattern.PerformLayout()
        Me.GroupBoxLocus.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBoxSetting As GroupBox
    Friend WithEvents CheckBoxWaitTime As CheckBox
    Friend WithEvents CheckBoxVLine As CheckBox
    Friend WithEvents CheckBoxGrooveCorrection As CheckBox
    Friend WithEvents CheckBoxAddLabel As CheckBox
    Friend WithEvents GroupBoxPattern As GroupBox
    Friend WithEvents RadioButtonReverse As RadioButton
    Friend WithEvents RadioButtonNormal As RadioButton
    Friend WithEvents ButtonVLine As Button
    Friend WithEvents ButtonGrooveCorrection As Button
    Friend WithEvents PanelWaitTime As Panel
    Friend WithEvents LabelSec As Label
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents GroupBoxLocus As GroupBox
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents NumericUpDownWaitTime As NumericUpDown
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewComboBoxColumn
    Friend WithEvents CheckBoxLineShift As CheckBox
    Friend WithEvents ButtonLineShift As Button
End Class
