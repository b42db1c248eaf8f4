' Reports a fixed size of 32 bytes and adds nothing to the grid. It reads no data.
Option Explicit On

Public Class ClsUnused

    Public ReadOnly Property GetTotalSize() As Integer
        Get
            Return 32
        End Get
    End Property

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        'Nothing is done.
    End Sub
End Class
