Imports devDept.Eyeshot

''' <summary>
''' Single window of the CAD tool and its undo snapshots.
''' </summary>
Partial Public Class frmCAD
    Inherits System.Windows.Forms.Form

    Public Shared ReadOnly Property Instance() As frmCAD
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmCAD()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        back_up = New List(Of BlockKeyedCollection)
    End Sub

    ''' <summary>Keeps a copy of the model's blocks as the newest undo step (later steps are dropped).</summary>
    Private Sub back_upmodel()
        If back_up_index < back_up.Count Then back_up.RemoveRange(back_up_index, back_up.Count - back_up_index)
        back_up.Add(CadTools.Snapshot(Model1))
        back_up_index = back_up.Count
        ChangeFlg = True
    End Sub
End Class
