''' <summary>
''' Version window (Help menu).
''' </summary>
Public Class frmVersion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one shared window, which is rebuilt once the previous one has been disposed.
    ''' </summary>
    Private Shared _instance As frmVersion

    Public Shared ReadOnly Property Instance() As frmVersion
        Get
            ' Closing a form opened with Show disposes it, so the next Instance call after a close
            ' creates a new window.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmVersion()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        Dim lbl As New Label With {.AutoSize = False, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                   .Text = My.Application.Info.ProductName & vbCrLf & "Version " & My.Application.Info.Version.ToString}
        Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
        ' The explicit Close is needed because DialogResult alone closes only a modal dialog, and
        ' the menu opens this window with Show.
        AddHandler ok.Click, Sub() Me.Close()
        Me.Controls.Add(lbl)
        Me.Controls.Add(ok)
        Me.AcceptButton = ok
        Me.ClientSize = New Size(280, 120)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Version"
    End Sub
End Class
