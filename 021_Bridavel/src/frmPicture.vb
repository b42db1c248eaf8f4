''' <summary>
''' Preview window of frmMake: shows the snapshot image of an undo-history entry.
''' </summary>
Public Class frmPicture
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmPicture
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' A closed form is disposed, so the next access builds a fresh window instead of returning the
    ''' dead one.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmPicture
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmPicture()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        PictureBox1 = New System.Windows.Forms.PictureBox()
        PictureBox1.Dock = DockStyle.Fill
        ' Dock Fill makes the box follow every resize of the tool window, and Zoom scales the
        ' snapshot to fit while keeping its aspect ratio.
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        Me.Controls.Add(PictureBox1)
        Me.ClientSize = New Size(320, 240)
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        Me.ShowInTaskbar = False
        ' With Manual, the form opens at its Location property instead of being centred.
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = "Preview"
    End Sub
End Class
