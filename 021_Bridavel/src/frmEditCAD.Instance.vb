Imports devDept.Eyeshot

''' <summary>
''' Single window of the CAD editor and its undo snapshots.
''' </summary>
Partial Public Class frmEditCAD
    Inherits System.Windows.Forms.Form

    Public Shared ReadOnly Property Instance() As frmEditCAD
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmEditCAD()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        back_up = New List(Of BlockKeyedCollection)
    End Sub

    ''' <summary>Keeps the model as the newest undo step (undo can be pressed); the grid shows the selection as it is now.</summary>
    Private Sub back_upmodel()
        CadTools.KeepStep(Model1, back_up, back_up_index, Return_button, Foward_button)
        ChangeFlg = True
        Model1_SelectionChanged(Model1, EventArgs.Empty)
    End Sub
End Class
