' Holds one Int32 percentage read from the first four bytes of the buffer. It shows the value as a
' single titled row after a blank separator row, so 80 appears as 80 %.
Option Explicit On

Public Class ClsSpeedRate

    Private m_SpeedRate As Integer

    Public ReadOnly Property GetTotalSize() As Integer
        Get
            Return (4)
        End Get
    End Property

    Public Sub SetData(ByVal Data() As Byte)
        m_SpeedRate = BitConverter.ToInt32(Data, 0)

    End Sub

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Str As String
        Dim ndx As Integer

        Dgv.Rows.Add()
        Dgv.Rows.Add()
        ndx = Dgv.Rows.Count - 1

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_47")
        Str &= " " & m_SpeedRate.ToString & " %"
        Dgv.Rows(ndx).Cells(0).Value = Str

    End Sub

End Class
