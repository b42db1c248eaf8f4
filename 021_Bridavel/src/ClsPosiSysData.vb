' Decodes blocks that each hold four axis bytes, three vector-and-matrix pairs and a check byte,
' and lists them in a DataGridView. Set BlkCnt (GetDefBlk offers 6), then call SetBlock to size
' the block, axis and pair arrays, and then call SetData and SetDataGrid. ClsVector and ClsMatrix
' parse the vectors and matrices and report the next offset. GetTotalSize assumes 96 bytes per
' pair, which gives 4 + 3*96 + 1 = 293 bytes per block. CrtTitle and SetAxisConf only format text
' for the grid.
Option Explicit On
Public Class ClsPosiSysData
    Private Const DEF_BLKCNT As Integer = 6
    Private Const AXIS_CNT As Integer = 4
    Private Const CHGDATA_CNT As Integer = 3
    Private Const BLOCK_LEN As Integer = AXIS_CNT + (CHGDATA_CNT * 96) + 1
    Public Structure ST_POSICHG
        Public Vector As ST_VECTOR
        Public Matrix As ST_MATRIX
    End Structure
    Public Structure ST_POSISYS
        Public Axsi() As Byte
        Public ChgData() As ST_POSICHG
        Public Sum As Byte
    End Structure
    Private m_BlkCnt As Integer
    Private m_PosiSys() As ST_POSISYS
    Public Sub New()

    End Sub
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
        Dim i As Integer

        ReDim m_PosiSys(m_BlkCnt - 1)
        For i = 0 To m_BlkCnt - 1
            ReDim m_PosiSys(i).Axsi(AXIS_CNT - 1)
            ' Both inner arrays are created here, and SetData loops over their lengths, so this
            ' must run first.
            ReDim m_PosiSys(i).ChgData(CHGDATA_CNT - 1)
        Next
    End Sub

    Public Sub SetData(ByVal Data() As Byte)
        Dim j As Integer
        Dim i As Integer
        Dim ndx As Integer = 0

        Dim clsVec As New ClsVector
        Dim clsMat As New ClsMatrix

        For j = 0 To m_BlkCnt - 1
            ' Axis bytes are copied raw. SetAxisConf interprets them only when the grid is filled.
            For i = 0 To m_PosiSys(j).Axsi.Length - 1
                m_PosiSys(j).Axsi(i) = Data(ndx)
                ndx += 1
            Next

            ' After each vector or matrix read, ndx is taken from the helper instead of being
            ' advanced by a fixed count.
            For i = 0 To m_PosiSys(j).ChgData.Length - 1
                clsVec.SetData(Data, ndx, m_PosiSys(j).ChgData(i).Vector)
                ndx = clsVec.GetVecPosi

                clsMat.SetData(Data, ndx, m_PosiSys(j).ChgData(i).Matrix)
                ndx = clsMat.GetMatPosi
            Next

            m_PosiSys(j).Sum = Data(ndx)
            ndx += 1
        Next
    End Sub

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Str As String
        Dim RgnOrg As String
        Dim ndx As Integer
        Dim j As Integer

        Dim ClsVec As New ClsVector

        Dgv.Rows.Add()
        Dgv.Rows.Add()
        ndx = Dgv.Rows.Count - 1
        Dgv.Rows(ndx).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_39")
        ndx += 1

        Str = ""
        RgnOrg = ""

        ' Each block gets one heading row with its number and axis configuration, followed by two
        ' rows per pair.
        For j = 0 To m_BlkCnt - 1
            Str = ClsResource.Instance.GetString("CJ_EnvEtcData_40")
            Str = Str & " " & (j + 1).ToString
            Str = Str & " " & SetAxisConf(m_PosiSys(j).Axsi)

            Dgv.Rows.Add()
            Dgv.Rows(ndx).Cells(0).Value = Str
            ndx += 1

            Dim i As Integer
            For i = 0 To m_PosiSys(j).ChgData.Length - 1
                ' Pair titles are built as follows: index 0 gives 1; index 1 gives 1, text 43, 2;
                ' index 2 gives 2, text 43, 3.
                RgnOrg = CrtTitle(i)
                Str = " " & RgnOrg
                Str = Str & " " & ClsResource.Instance.GetString("CJ_EnvEtcData_41")
                Str = Str & " " & ClsVec.StrFormat(m_PosiSys(j).ChgData(i).Vector)

                Dgv.Rows.Add()
                Dgv.Rows(ndx).Cells(0).Value = Str
                ndx += 1

                Str = " " & RgnOrg
                Str = Str & " " & ClsResource.Instance.GetString("CJ_EnvEtcData_42")
                Str = Str & " " & ClsVec.StrFormat(m_PosiSys(j).ChgData(i).Matrix.Mx)
                Str = Str & " " & ClsVec.StrFormat(m_PosiSys(j).ChgData(i).Matrix.My)
                Str = Str & " " & ClsVec.StrFormat(m_PosiSys(j).ChgData(i).Matrix.Mz)

                Dgv.Rows.Add()
                Dgv.Rows(ndx).Cells(0).Value = Str
                ndx += 1
            Next
        Next
    End Sub

    Private Function CrtTitle(ByVal No As Integer) As String
        Dim Str As String = ""

        If (No = 0) Then
            Str = (No + 1).ToString
        Else
            Str = No.ToString
            Str &= ClsResource.Instance.GetString("CJ_EnvEtcData_43")
            Str &= (No + 1).ToString
        End If

        Return (Str)
    End Function

    Private Function SetAxisConf(ByVal Data() As Byte) As String
        Dim Title() As String = {".", "U", "V", "W", "J", "K", "L"}

        Dim Str As String = ""

        ' The bytes are read from last to first, so the string shows them in reverse order.
        For i As Integer = Data.Length - 1 To 0 Step (-1)
            ' Values 1 to 6 map to U, V, W, J, K and L, while 0 and values above 6 show as a dot.
            ' For example, bytes 1, 2, 0, 9 give ..VU.
            If Data(i) < 0 Or Data(i) > Title.Length - 1 Then
                Str += Title(0)
            Else
                Str += Title(Data(i))
            End If
        Next

        Return Str

    End Function

End Class
