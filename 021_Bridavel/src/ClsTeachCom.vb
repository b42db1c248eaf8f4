' Decodes six communication settings stored as consecutive Int32 values from the start of the
' buffer. It writes them as one text row in a DataGridView, placed after a blank separator row.
' GetTotalSize reports a fixed 32 bytes.
Option Explicit On

Public Class ClsTeachCom
    Private m_BaudRate As Integer
    Private m_DataLen As Integer
    Private m_Parity As Integer
    Private m_Stop As Integer
    Private m_Flow As Integer
    Private m_TimeOut As Integer

    Public ReadOnly Property GetTotalSize() As Integer
        Get
            Return (8 * 4)
        End Get
    End Property

    Public Sub SetData(ByVal Data() As Byte)
        Dim ndx As Integer = 0

        m_BaudRate = BitConverter.ToInt32(Data, ndx)
        ndx += 4
        m_DataLen = BitConverter.ToInt32(Data, ndx)
        ndx += 4
        m_Parity = BitConverter.ToInt32(Data, ndx)
        ndx += 4
        m_Stop = BitConverter.ToInt32(Data, ndx)
        ndx += 4
        m_Flow = BitConverter.ToInt32(Data, ndx)
        ndx += 4
        m_TimeOut = BitConverter.ToInt32(Data, ndx)

    End Sub

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Str As String
        Dim ndx As Integer

        Dgv.Rows.Add()
        Dgv.Rows.Add()
        ndx = Dgv.Rows.Count - 1

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_53")
        Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_54")
        Str &= " " & m_BaudRate.ToString
        Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_55")
        Str &= " " & m_DataLen.ToString
        Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_56")
        ' Parity 0, 1 and 2 select texts 57, 58 and 59. Any other value adds two spaces.
        If m_Parity = 0 Then
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_57")
        ElseIf m_Parity = 1 Then
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_58")
        ElseIf m_Parity = 2 Then
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_59")
        Else
            Str &= "  "
        End If
        Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_61")
        Str &= " " & m_Stop.ToString
        Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_62")
        ' Flow 0 reuses text 57, the same text as parity 0. Any other value shows text 60.
        If m_Flow = 0 Then
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_57")
        Else
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_60")
        End If
        Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_63")
        ' The timeout is stored in tenths, so a raw 30 shows as 3.0.
        Str &= " " & (m_TimeOut * 0.1).ToString("0.0")

        Dgv.Rows(ndx).Cells(0).Value = Str

    End Sub

End Class
