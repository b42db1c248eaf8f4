<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLineShift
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
        Me.GroupBoxWeldStart = New System.Windows.Forms.GroupBox()
        Me.NumericUpDownY1 = New System.Windows.Forms.NumericUpDown()
        Me.LabelY1 = New System.Windows.Forms.Label()
        Me.LabelSkip1 = New System.Windows.Forms.Label()
        Me.LabelLineShift1 = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxWeldEnd = New System.Windows.Forms.GroupBox()
        Me.NumericUpDownY2 = New System.Windows.Forms.NumericUpDown()
        Me.LabelY2 = New System.Windows.Forms.Label()
        Me.LabelSkip2 = New System.Windows.Forms.Label()
        Me.LabelLineShift2 = New System.Windows.Forms.Label()
        Me.GroupBoxWeldStart.SuspendLayout()
        CType(Me.NumericUpDownY1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxWeldEnd.SuspendLayout()
        CType(Me.NumericUpDownY2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxWeldStart
        '
        Me.GroupBoxWeldStart.Controls.Add(Me.NumericUpDownY1)
        Me.GroupBoxWeldStart.Controls.Add(Me.LabelY1)
        Me.GroupBoxWeldStart.Controls.Add(Me.LabelSkip1)
        Me.GroupBoxWeldStart.Controls.Add(Me.LabelLineShift1)
        Me.GroupBoxWeldStart.Location = New System.Drawing.Point(12, 13)
        Me.GroupBoxWeldStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBoxWeldStart.Name = "GroupBoxWeldStart"
        Me.GroupBoxWeldStart.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBoxWeldStart.Size = New System.Drawing.Size(909, 102)
        Me.GroupBoxWeldStart.TabIndex = 0
        Me.GroupBoxWeldStart.TabStop = False
        Me.GroupBoxWeldStart.Text = "溶接開始"
        '
        'NumericUpDownY1
        '
        Me.NumericUpDownY1.DecimalPlaces = 2
        Me.NumericUpDownY1.Location = New System.Drawing.Point(281, 36)
        Me.NumericUpDownY1.Maximum = New Decimal(New Integer() {999999, 0, 0, 131072})
        Me.NumericUpDownY1.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147352576})
        Me.NumericUpDownY1.Name = "NumericUpDownY1"
        Me.NumericUpDownY1.Size = New System.Drawing.Size(90, 23)
        Me.NumericUpDownY1.TabIndex = 3
        '
        'LabelY1
        '
        Me.LabelY1.AutoSize = True
        Me.LabelY1.Location = New System.Drawing.Point(260, 38)
        Me.LabelY1.Name = "LabelY1"
        Me.LabelY1.Size = New System.Drawing.Size(15, 15)
        Me.LabelY1.TabIndex = 2
        Me.LabelY1.Text = "Y"
        '
        'LabelSkip1
        '
        Me.LabelSkip1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSkip1.Location = New System.Drawing.Point(130, 30)
        Me.LabelSkip1.Name = "LabelSkip1"
        Me.LabelSkip1.Size = New System.Drawing.Size(90, 30)
        Me.LabelSkip1.TabIndex = 1
        Me.LabelSkip1.Text = "ｽｷｯﾌﾟ"
        Me.LabelSkip1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLineShift1
        '
        Me.LabelLineShift1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelLineShift1.Location = New System.Drawing.Point(20, 30)
        Me.LabelLineShift1.Name = "LabelLineShift1"
        Me.LabelLineShift1.Size = New System.Drawing.Size(90, 30)
        Me.LabelLineShift1.TabIndex = 0
        Me.LabelLineShift1.Text = "ラインシフト"
        Me.LabelLineShift1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(687, 519)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(87, 29)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(814, 519)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(87, 29)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBoxWeldEnd
        '
        Me.GroupBoxWeldEnd.Controls.Add(Me.NumericUpDownY2)
        Me.GroupBoxWeldEnd.Controls.Add(Me.LabelY2)
        Me.GroupBoxWeldEnd.Controls.Add(Me.LabelSkip2)
        Me.GroupBoxWeldEnd.Controls.Add(Me.LabelLineShift2)
        Me.GroupBoxWeldEnd.Location = New System.Drawing.Point(12, 123)
        Me.GroupBoxWeldEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBoxWeldEnd.Name = "GroupBoxWeldEnd"
        Me.GroupBoxWeldEnd.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBoxWeldEnd.Size = New System.Drawing.Size(909, 100)
        Me.GroupBoxWeldEnd.TabIndex = 1
        Me.GroupBoxWeldEnd.TabStop = False
        Me.GroupBoxWeldEnd.Text = "溶接終了"
        '
        'NumericUpDownY2
        '
        Me.NumericUpDownY2.DecimalPlaces = 2
        Me.NumericUpDownY2.Location = New System.Drawing.Point(281, 36)
        Me.NumericUpDownY2.Maximum = New Decimal(New Integer() {999999, 0, 0, 131072})
        Me.NumericUpDownY2.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147352576})
        Me.NumericUpDownY2.Name = "NumericUpDownY2"
        Me.NumericUpDownY2.Size = New System.Drawing.Size(90, 23)
        Me.NumericUpDownY2.TabIndex = 3
        '
        'LabelY2
        '
        Me.LabelY2.AutoSize = True
        Me.LabelY2.Location = New System.Drawing.Point(260, 38)
        Me.LabelY2.Name = "LabelY2"
        Me.LabelY2.Size = New System.Drawing.Size(15, 15)
        Me.LabelY2.TabIndex = 2
        Me.LabelY2.Text = "Y"
        '
        'LabelSkip2
        '
        Me.LabelSkip2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSkip2.Location = New System.Drawing.Point(130, 30)
        Me.LabelSkip2.Name = "LabelSkip2"
        Me.LabelSkip2.Size = New System.Drawing.Size(90, 30)
        Me.LabelSkip2.TabIndex = 1
        Me.LabelSkip2.Text = "ｽｷｯﾌﾟ"
        Me.LabelSkip2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLineShift2
        '
        Me.LabelLineShift2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelLineShift2.Location = New System.Drawing.Point(20, 30)
        Me.LabelLineShift2.Name = "LabelLineShift2"
        Me.LabelLineShift2.Size = New System.Drawing.Size(90, 30)
        Me.LabelLineShift2.TabIndex = 0
        Me.LabelLineShift2.Text = "ラインシフト"
        Me.LabelLineShift2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmLineShift
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 562)
        Me.Controls.Add(Me.GroupBoxWeldEnd)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBoxWeldStart)
        Me.Controls.Add(Me.ButtonOK)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "frmLineShift"
        Me.Text = "frmLineShift"
        Me.GroupBoxWeldStart.ResumeLayout(False)
        Me.GroupBoxWeldStart.PerformLayout()
        CType(Me.NumericUpDownY1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxWeldEnd.ResumeLayout(False)
        Me.GroupBoxWeldEnd.PerformLayout()
        CType(Me.NumericUpDownY2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxWeldStart As GroupBox
    Friend WithEvents LabelY1 As Label
    Friend WithEvents LabelSkip1 As Label
    Friend WithEvents LabelLineShift1 As Label
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents NumericUpDownY1 As NumericUpDown
    Friend WithEvents GroupBoxWeldEnd As GroupBox
    Friend WithEvents NumericUpDownY2 As NumericUpDown
    Friend WithEvents LabelY2 As Label
    Friend WithEvents LabelSkip2 As Label
    Friend WithEvents LabelLineShift2 As Label
End Class
