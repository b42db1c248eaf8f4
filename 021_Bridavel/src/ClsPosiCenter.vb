' Decodes blocks that each hold a set flag, six teach positions, a vector, a matrix and a check
' byte, and lists them in a DataGridView. m_BlkCnt starts at the default of 6, but SetBlock must
' still run before SetData. SetBlock sizes both the block array and each block's TeachPoint array.
' ClsRbtPosi, ClsVector and ClsMatrix parse the positions, vectors and matrices. After each read,
' their position properties give the next offset, so ndx follows however many bytes they consume.
' GetTotalSize assumes 440 bytes per block.
Option Explicit On

Public Class ClsPosiCenter
    Private Const DEF_BLKCNT As Integer = 6
    Private Const TEACH_CNT As Integer = 6
    Private Const BLOCK_LEN As Integer = 440
    Public Structure ST_POSICENTER
        Public SetFlg As Byte
        Public TeachPoint() As ST_POSITION
        Public Vector As ST_VECTOR
        Public Matrix As ST_MATRIX
        Public Sum As Byte
    End Structure
    Private m_BlkCnt As Integer = (DEF_BLKCNT)
    Private m_PosiCenter() As ST_POSICENTER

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
        Dim j As Integer

        ReDim m_PosiCenter(m_BlkCnt - 1)
        For j = 0 To m_BlkCnt - 1
            ' Each block's TeachPoint array is created separately here, and SetData loops over its
            ' length.
            ReDim m_PosiCenter(j).TeachPoint(TEACH_CNT - 1)
        Next

    End Sub

    Public Sub SetData(ByVal Data() As Byte)
        Dim ndx As Integer = 0
        Dim j As Integer
        Dim i As Integer

        Dim ClsTch As New ClsRbtPosi
        Dim clsVec As New ClsVector
        Dim clsMat As New ClsMatrix

        For j = 0 To m_BlkCnt - 1
            m_PosiCenter(j).SetFlg = Data(ndx)
            ndx += 1

            ' After each helper read, ndx is replaced with the helper's reported next offset
            ' instead of being advanced by a fixed count.
            For i = 0 To m_PosiCenter(j).TeachPoint.Length - 1
                ClsTch.SetData(Data, ndx, m_PosiCenter(j).TeachPoint(i))
                ndx = ClsTch.GetRbtPosi
            Next

            clsVec.SetData(Data, ndx, m_PosiCenter(j).Vector)
            ndx = clsVec.GetVecPosi

            clsMat.SetData(Data, ndx, m_PosiCenter(j).Matrix)
            ndx = clsMat.GetMatPosi

            ' The check byte ends each block and is stored per block, not once per buffer.
            m_PosiCenter(j).Sum = Data(ndx)
            ndx += 1
        Next

    End Sub

    Public Sub SetDataGrid(ByRef Dgv As Windows.Forms.DataGridView)
        Dim Str As String
        Dim i As Integer
        Dim j As Integer

        Dim ClsTch As New ClsRbtPosi
        Dim clsVec As New ClsVector

        Dgv.Rows.Add()
        ' Ndx is the index the next added row will take. The one row added above stays blank as a
        ' separator.
        Dim Ndx As Integer = Dgv.Rows.Count
        Str = ""

        ' Labels are indexed by block number, so a BlkCnt above 6 would run past this array.
        Dim Title() As String = {"U", "V", "W", "J", "K", "L"}

        For j = 0 To m_BlkCnt - 1
            Str = Title(j)
            Str = Str & " " & ClsResource.Instance.GetString("CJ_EnvEtcData_44")
            ' The flag chooses between texts 13 and 14. The same per-block flag is repeated on
            ' every teach point row below.
            If m_PosiCenter(j).SetFlg = 0 Then
                Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_13")
            Else
                Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_14")
            End If

            Dgv.Rows.Add()
            Dgv.Rows(Ndx).Cells(0).Value = Str
            Ndx += 1

            For i = 0 To m_PosiCenter(j).TeachPoint.Length - 1
                Str = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_19")
                Str &= " " & (i + 1).ToString
                If m_PosiCenter(j).SetFlg = 0 Then
                    Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_13")
                Else
                    Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_14")
                End If
                Str &= " " & ClsTch.StrFormat(m_PosiCenter(j).TeachPoint(i))

                Dgv.Rows.Add()
                Dgv.Rows(Ndx).Cells(0).Value = Str
                Ndx += 1
            Next

            Str = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_30")
            Str &= " " & clsVec.StrFormat(m_PosiCenter(j).Vector)

            Dgv.Rows.Add()
            Dgv.Rows(Ndx).Cells(0).Value = Str
            Ndx += 1

            Str = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_31")
            ' The matrix is printed as its three component vectors, Mx, My and Mz, on one row.
            Str &= " " & clsVec.StrFormat(m_PosiCenter(j).Matrix.Mx)
            Str &= " " & clsVec.StrFormat(m_PosiCenter(j).Matrix.My)
            Str &= " " & clsVec.StrFormat(m_PosiCenter(j).Matrix.Mz)

            Dgv.Rows.Add()
            Dgv.Rows(Ndx).Cells(0).Value = Str
            Ndx += 1

        Next

    End Sub


End Class
