''' <summary>
''' Technical test window of the view's test menu.
''' </summary>
Public Class FrmTechTest
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This shared field holds the single window that Instance returns.
    ''' </summary>
    Private Shared _instance As FrmTechTest

    Public Shared ReadOnly Property Instance() As FrmTechTest
        Get
            ' A new form is made when none exists yet or when the last one has been disposed after
            ' closing, so Instance never returns a dead form.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New FrmTechTest()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        Me.ClientSize = New Size(320, 160)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.Text = "TechTest"
    End Sub
End Class
