' Decodes a run of fixed-size network settings blocks from a byte buffer and shows them as text
' rows in a DataGridView. The caller sets BlkCnt (GetDefBlk offers 7), calls SetBlock to size the
' array, and then calls SetData to fill it and SetDataGrid to display it. If SetBlock is skipped,
' the array is never sized and SetData fails on it. Each block takes 48 bytes, and one more byte
' after the last block is kept as m_Sum. With 7 blocks, GetTotalSize is therefore 48*7+1 = 337.
Option Explicit On

Public Class ClsEtherData
    Private Const DEF_BLKCNT As Integer = 7
    ''' <summary>
    ''' Each block has two 16-byte text fields and four Int32 fields: 16+16+4*4 = 48 bytes.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 16 + 16 + 4 + 4 + 4 + 4 '48
    Public Structure ST_INTERDATA
        Public IpAddr As String
        Public IpAddr2 As String
        Public PortNo As Integer
        Public Retry As Integer
        Public TimeOut As Integer
        Public Conect As Integer
    End Structure

    Private m_BlkCnt As Integer
    Private m_EtherData() As ST_INTERDATA
    Private m_Sum As Byte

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
            ' The +1 covers the single trailing byte that SetData reads into m_Sum after the last
            ' block.
            Return BLOCK_LEN * m_BlkCnt + 1
        End Get
    End Property

    Public ReadOnly Property GetBlkSize() As Integer
        Get
            Return BLOCK_LEN
        End Get
    End Property

    Public Sub SetBlock()
        ' ReDim throws away any earlier contents. With BlkCnt 0 the upper bound is -1, so the
        ' array is empty.
        ReDim m_EtherData(m_BlkCnt - 1)
    End Sub

    Public Sub SetData(ByVal Data() As Byte)
        Dim ClsR As New ClsRbtData
        Dim ndx As Integer = 0
        Dim j As Integer
        Dim Str As String = ""

        ' ndx moves forward 48 bytes per block. Data must hold at least GetTotalSize bytes, or the
        ' final read throws. BitConverter decodes the integers in host byte order.
        For j = 0 To m_BlkCnt - 1
            m_EtherData(j).IpAddr = ClsR.Byte2String(Data, ndx, 16)
            ndx += 16
            m_EtherData(j).IpAddr2 = ClsR.Byte2String(Data, ndx, 16)
            ndx += 16
            m_EtherData(j).PortNo = BitConverter.ToInt32(Data, ndx)
            ndx += 4
            m_EtherData(j).Retry = BitConverter.ToInt32(Data, ndx)
            ndx += 4
            m_EtherData(j).TimeOut = BitConverter.ToInt32(Data, ndx)
            ndx += 4
            m_EtherData(j).Conect = BitConverter.ToInt32(Data, ndx)
            ndx += 4
        Next

        ' After the loop ndx equals 48*BlkCnt, which is the last byte of a buffer of GetTotalSize
        ' length.
        m_Sum = Data(ndx)
    End Sub

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Str As String
        Dim ndx As Integer

        ' Two rows are added and the title goes into the second one, so a blank row separates this
        ' section from earlier rows.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        ndx = Dgv.Rows.Count - 1

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_64")
        Dgv.Rows(ndx).Cells(0).Value = Str
        ndx += 1

        Dim clsDef As ClsJobDefine = ClsJobDefine.Instance
        Dim ProcCom As New List(Of String)
        Call clsDef.GetComSem(ProcCom)

        Dim clsEtherCmm As New ClsJobEditCmm
        Dim Maxlen As Integer
        Dim Len As Integer
        Dim j As Integer

        Maxlen = 0
        ' Finds the widest name in bytes so the fields after it line up. For example, with names
        ' of 3 and 5 bytes, the shorter one is padded with 2 spaces.
        For cnt As Integer = 0 To ProcCom.Count - 1
            Len = clsEtherCmm.GetByteCount(ProcCom(cnt))
            If (Len > Maxlen) Then
                Maxlen = Len
            End If
        Next

        For j = 0 To m_BlkCnt - 1
            ' A block is shown only if ProcCom has an entry at the same index. Other blocks are
            ' skipped and add no row.
            If j <= ProcCom.Count - 1 Then
                Len = clsEtherCmm.GetByteCount(ProcCom(j))
                Str = " " & ProcCom(j)
                Str &= Space(Maxlen - Len)
            Else
                Continue For
            End If

            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_65")
            Str &= " [ " & m_EtherData(j).IpAddr & " ]"
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_66")
            Str &= " [ " & m_EtherData(j).IpAddr2 & " ]"
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_67")
            Str &= " " & m_EtherData(j).PortNo.ToString
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_68")
            Str &= " " & m_EtherData(j).Retry.ToString
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_69")
            ' TimeOut is stored in tenths, so a raw 25 shows as 2.5.
            Str &= " " & (m_EtherData(j).TimeOut * 0.1).ToString("0.0")
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_71")
            ' Conect 0 selects text 70, and any other value selects text 71.
            If m_EtherData(j).Conect = 0 Then
                Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_70")
            Else
                Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_71")
            End If

            ' Each Add appends one row, so ndx stays equal to the index of the row just added.
            Dgv.Rows.Add()
            Dgv.Rows(ndx).Cells(0).Value = Str
            ndx += 1
        Next

    End Sub
End Class
