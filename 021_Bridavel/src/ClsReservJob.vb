' Decodes a table of 4-byte entries, each an Int16 job number and an Int16 repeat count, and lists
' them in a DataGridView. Set BlkCnt (GetDefBlk offers 8), call SetBlock, and then call SetData.
' Eight entries need 32 bytes, with no trailing check byte.
Option Explicit On

Public Class ClsReservJob
    Private Const DEF_BLKCNT As Integer = 8
    Private Const BLOCK_LEN As Integer = 4
    Public Structure ST_RESERVJOB
        Public JobNo As Int16
        Public RepCnt As Int16
    End Structure

    Private m_BlkCnt As Integer
    Private m_ReservJob() As ST_RESERVJOB


    Public ReadOnly Property GetDefBlk() As Integer
        Get
            Return (DEF_BLKCNT)
        End Get
    End Property

    Public Property BlkCnt() As Integer
        Get
            Return m_BlkCnt
        End Get
        Set(ByVal value As Integer)
            m_BlkCnt = value
        End Set
    End Property

    Public ReadOnly Property GetTotalSize() As Integer
        Get
            Return BLOCK_LEN * m_BlkCnt
        End Get
    End Property

    Public ReadOnly Property GetBlkSize() As Integer
        Get
            Return BLOCK_LEN
        End Get
    End Property

    Public Sub SetBlock()
        ' Must follow setting BlkCnt. Any earlier entries are thrown away.
        ReDim m_ReservJob(m_BlkCnt - 1)
    End Sub

    Public Sub SetData(ByVal Data() As Byte)
        Dim ndx As Integer = 0
        Dim j As Integer

        For j = 0 To m_BlkCnt - 1
            m_ReservJob(j).JobNo = BitConverter.ToInt16(Data, ndx)
            ndx += 2
            m_ReservJob(j).RepCnt = BitConverter.ToInt16(Data, ndx)
            ndx += 2
        Next


    End Sub

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Str As String
        Dim ndx As Integer
        Dim j As Integer


        Dgv.Rows.Add()
        Dgv.Rows.Add()
        ndx = Dgv.Rows.Count - 1

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_48")
        Dgv.Rows(ndx).Cells(0).Value = Str
        ndx += 1

        For j = 0 To m_BlkCnt - 1
            Str = " " & ClsResource.Instance.GetString("CJ_EnvEtcData_49")
            Str &= " " & (j + 1).ToString
            ' For example, entry 1 with JobNo 5 and RepCnt 3 gives a row of label, 1, 5 - 3.
            Str &= " " & m_ReservJob(j).JobNo.ToString
            Str &= " - " & m_ReservJob(j).RepCnt.ToString

            Dgv.Rows.Add()
            Dgv.Rows(ndx).Cells(0).Value = Str
            ndx += 1

        Next

    End Sub

End Class
