<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTreeView2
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
        Me.AssemblyTreeViewEx1 = New devDept.CustomControls.AssemblyTreeViewEx()
        Me.SuspendLayout()
        '
        'AssemblyTreeViewEx1
        '
        Me.AssemblyTreeViewEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AssemblyTreeViewEx1.Location = New System.Drawing.Point(12, -43)
        Me.AssemblyTreeViewEx1.Name = "AssemblyTreeViewEx1"
        Me.AssemblyTreeViewEx1.Size = New System.Drawing.Size(366, 592)
        Me.AssemblyTreeViewEx1.TabIndex = 0
        '
        'frmTreeView2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 561)
        Me.Controls.Add(Me.AssemblyTreeViewEx1)
        Me.Name = "frmTreeView2"
        Me.Text = "frmTreeView2"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AssemblyTreeViewEx1 As devDept.CustomControls.AssemblyTreeViewEx
End Class
