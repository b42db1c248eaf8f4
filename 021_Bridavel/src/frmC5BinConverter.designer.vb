<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmC5BinConverter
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonOutputFolder = New System.Windows.Forms.Button()
        Me.ButtonInputFile = New System.Windows.Forms.Button()
        Me.TextBoxOutputFolder = New System.Windows.Forms.TextBox()
        Me.TextBoxInputFile = New System.Windows.Forms.TextBox()
        Me.LabelOutputFolder = New System.Windows.Forms.Label()
        Me.LabelInputFile = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonConvert = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonOutputFolder)
        Me.GroupBox1.Controls.Add(Me.ButtonInputFile)
        Me.GroupBox1.Controls.Add(Me.TextBoxOutputFolder)
        Me.GroupBox1.Controls.Add(Me.TextBoxInputFile)
        Me.GroupBox1.Controls.Add(Me.LabelOutputFolder)
        Me.GroupBox1.Controls.Add(Me.LabelInputFile)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(769, 115)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'ButtonOutputFolder
        '
        Me.ButtonOutputFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonOutputFolder.Location = New System.Drawing.Point(715, 73)
        Me.ButtonOutputFolder.Name = "ButtonOutputFolder"
        Me.ButtonOutputFolder.Size = New System.Drawing.Size(31, 19)
        Me.ButtonOutputFolder.TabIndex = 5
        Me.ButtonOutputFolder.Text = "..."
        Me.ButtonOutputFolder.UseVisualStyleBackColor = False
        '
        'ButtonInputFile
        '
        Me.ButtonInputFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonInputFile.Location = New System.Drawing.Point(715, 25)
        Me.ButtonInputFile.Name = "ButtonInputFile"
        Me.ButtonInputFile.Size = New System.Drawing.Size(31, 19)
        Me.ButtonInputFile.TabIndex = 2
        Me.ButtonInputFile.Text = "..."
        Me.ButtonInputFile.UseVisualStyleBackColor = False
        '
        'TextBoxOutputFolder
        '
        Me.TextBoxOutputFolder.Location = New System.Drawing.Point(112, 73)
        Me.TextBoxOutputFolder.Name = "TextBoxOutputFolder"
        Me.TextBoxOutputFolder.Size = New System.Drawing.Size(597, 19)
        Me.TextBoxOutputFolder.TabIndex = 4
        '
        'TextBoxInputFile
        '
        Me.TextBoxInputFile.Location = New System.Drawing.Point(112, 25)
        Me.TextBoxInputFile.Name = "TextBoxInputFile"
        Me.TextBoxInputFile.Size = New System.Drawing.Size(597, 19)
        Me.TextBoxInputFile.TabIndex = 1
        '
        'LabelOutputFolder
        '
        Me.LabelOutputFolder.AutoSize = True
        Me.LabelOutputFolder.Location = New System.Drawing.Point(15, 76)
        Me.LabelOutputFolder.Name = "LabelOutputFolder"
        Me.LabelOutputFolder.Size = New System.Drawing.Size(71, 12)
        Me.LabelOutputFolder.TabIndex = 3
        Me.LabelOutputFolder.Text = "出力フォルダー"
        '
        'LabelInputFile
        '
        Me.LabelInputFile.AutoSize = True
        Me.LabelInputFile.Location = New System.Drawing.Point(15, 28)
        Me.LabelInputFile.Name = "LabelInputFile"
        Me.LabelInputFile.Size = New System.Drawing.Size(67, 12)
        Me.LabelInputFile.TabIndex = 0
        Me.LabelInputFile.Text = "入力ファイル"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCancel.Enabled = False
        Me.ButtonCancel.Location = New System.Drawing.Point(612, 155)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(85, 26)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'ButtonConvert
        '
        Me.ButtonConvert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonConvert.Location = New System.Drawing.Point(703, 155)
        Me.ButtonConvert.Name = "ButtonConvert"
        Me.ButtonConvert.Size = New System.Drawing.Size(85, 26)
        Me.ButtonConvert.TabIndex = 2
        Me.ButtonConvert.Text = "変換"
        Me.ButtonConvert.UseVisualStyleBackColor = False
        '
        'frmC5BinConverter
        '
        Me.AcceptButton = Me.ButtonConvert
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 202)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonConvert)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmC5BinConverter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "C5BINコンバータ"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ButtonOutputFolder As Button
    Friend WithEvents ButtonInputFile As Button
    Friend WithEvents TextBoxOutputFolder As TextBox
    Friend WithEvents TextBoxInputFile As TextBox
    Friend WithEvents LabelOutputFolder As Label
    Friend WithEvents LabelInputFile As Label
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonConvert As Button
End Class
