''' <summary>
''' Part helpers of the model editor: the block chosen in frmMake's tree and the default entity
''' data of a kind.
''' </summary>
Public Class frmPart
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmPart

    Public Shared ReadOnly Property Instance() As frmPart
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmPart()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>Name of the block selected in frmMake's tree; False when none is.</summary>
    Public Function GetSelectBlockName(ByRef name As String) As Boolean
        Dim blk As devDept.Eyeshot.Block = frmMake.Instance.GetSelectBlock()
        If blk Is Nothing Then Return False
        name = blk.Name
        Return True
    End Function

    Public Function IniEntityName(kind As Integer) As String
        Return iniEntitydata(kind)
    End Function
End Class
