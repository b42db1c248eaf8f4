''' <summary>
''' Status lamps of the four robots.
''' </summary>
Public Class frmStatus
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmStatus
    ''' <summary>
    ''' Holds one label per index from 0 to g_MAX_ROBOT_NO, so the array has g_MAX_ROBOT_NO + 1
    ''' lamps.
    ''' </summary>
    Private m_Lamp(g_MAX_ROBOT_NO) As Label

    Public Shared ReadOnly Property Instance() As frmStatus
        Get
            ' A closed form is disposed, so a fresh one is built on the next access.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmStatus()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        For i As Integer = 0 To g_MAX_ROBOT_NO
            ' Each lamp sits 56 pixels right of the previous one. Example: i = 2 gives text "R3"
            ' at x = 120.
            m_Lamp(i) = New Label With {.Text = "R" & (i + 1).ToString, .TextAlign = ContentAlignment.MiddleCenter,
                                        .BorderStyle = BorderStyle.FixedSingle, .Location = New Point(8 + i * 56, 8), .Size = New Size(48, 24)}
            Me.Controls.Add(m_Lamp(i))
        Next
        TurnOffAllLamp()
        ' 8 + 4 * 56 = 232 pixels wide, room for four lamps.
        Me.ClientSize = New Size(8 + 4 * 56, 40)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.Text = "Status"
    End Sub

    Public Sub TurnOffAllLamp()
        For Each lamp As Label In m_Lamp
            lamp.BackColor = Color.DimGray
        Next
    End Sub
End Class
