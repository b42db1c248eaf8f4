' Keeps one live frmTreeView2: Instance returns the existing form, creating one only when none
' exists or it was disposed.
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry


Public Class frmTreeView2

    Private Shared _instance As frmTreeView2

    Public Shared ReadOnly Property Instance() As frmTreeView2
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTreeView2()
            End If
            Return _instance
        End Get
    End Property

End Class
