<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWireExt
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWireExt))
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnDefault = New System.Windows.Forms.Button()
        Me.lblWireExt = New System.Windows.Forms.Label()
        Me.numWireExt = New System.Windows.Forms.NumericUpDown()
        CType(Me.numWireExt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(22, 66)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(96, 23)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "適用"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnDefault
        '
        Me.btnDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDefault.Location = New System.Drawing.Point(126, 66)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(96, 23)
        Me.btnDefault.TabIndex = 3
        Me.btnDefault.Text = "標準に戻す"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'lblWireExt
        '
        Me.lblWireExt.Location = New System.Drawing.Point(7, 33)
        Me.lblWireExt.Name = "lblWireExt"
        Me.lblWireExt.Size = New System.Drawing.Size(120, 12)
        Me.lblWireExt.TabIndex = 0
        Me.lblWireExt.Text = "突き出し(mm) :"
        Me.lblWireExt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numWireExt
        '
        Me.numWireExt.Location = New System.Drawing.Point(135, 29)
        Me.numWireExt.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numWireExt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numWireExt.Name = "numWireExt"
        Me.numWireExt.Size = New System.Drawing.Size(80, 19)
        Me.numWireExt.TabIndex = 1
        Me.numWireExt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'frmWireExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 101)
        Me.Controls.Add(Me.numWireExt)
        Me.Controls.Add(Me.lblWireExt)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.btnApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWireExt"
        Me.ShowInTaskbar = False
        Me.Text = "突き出し長さ"
        CType(Me.numWireExt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnApply As Windows.Forms.Button
    Friend WithEvents btnDefault As Windows.Forms.Button
    Friend WithEvents lblWireExt As Windows.Forms.Label
    Friend WithEvents numWireExt As Windows.Forms.NumericUpDown
End Class
