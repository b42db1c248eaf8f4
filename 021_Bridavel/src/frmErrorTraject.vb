''' <summary>
''' Window of the remote arc-failure recovery (error trajectory). While it is open the view keeps
''' the remote sub-mode on NoCommunicate and the trajectory window stays closed.
''' </summary>
Public Class frmErrorTraject
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmErrorTraject

    Public Shared ReadOnly Property Instance() As frmErrorTraject
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmErrorTraject()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        Me.ClientSize = New Size(320, 160)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.Text = "Arc failure recovery"
    End Sub
End Class
