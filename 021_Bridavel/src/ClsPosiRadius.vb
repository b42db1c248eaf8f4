' Decodes blocks of six axis values and an 8-by-6 grid of radius values, all stored as Int32
' hundredths, and shows them in a DataGridView. GetDefBlk offers 0 blocks, so a caller must set
' BlkCnt itself and then call SetBlock and SetData. Each block is 6*4 + 8*6*4 + 1 = 217 bytes. The
' last byte is a check byte stored per block.
Option Explicit On
Public Class ClsPosiRadius
    Private Const DEF_BLKCNT As Integer = 0
    Private Const AXIS_CNT As Integer = 6
    Private Const BLOCK_LEN As Integer = (AXIS_CNT * 4) + (AXIS_CNT * 8 * 4) + 1
    Public Structure ST_RADIUS
        Public Axis() As Double
        Public Radius(,) As Double
        Public Sum As Byte
    End Structure

    Private m_BlkCnt As Integer
    Private m_PosRadius() As ST_RADIUS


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
        ReDim m_PosRadius(m_BlkCnt - 1)

        For j = 0 To m_BlkCnt - 1
            ReDim m_PosRadius(j).Axis(AXIS_CNT - 1)

            ' The first dimension holds the 8 rows and the second holds the 6 axes.
            ReDim m_PosRadius(j).Radius(8 - 1, AXIS_CNT - 1)

        Next

    End Sub

    Public Sub SetData(ByVal Data() As Byte)
        Dim ndx As Integer = 0
        Dim j As Integer
        Dim i As Integer
        Dim szValue As Integer

        For j = 0 To m_BlkCnt - 1
            For i = 0 To m_PosRadius(j).Axis.Length - 1
                szValue = BitConverter.ToInt32(Data, ndx)
                ' Raw integers are scaled by 0.01, so 12345 becomes 123.45.
                m_PosRadius(j).Axis(i) = szValue * 0.01
                ndx += 4
            Next

            ' The buffer is read axis by axis: all 8 values for the first axis come before any
            ' value for the second. That is why the outer loop runs over the second dimension.
            For i = 0 To m_PosRadius(j).Radius.GetLength(1) - 1
                For z As Integer = 0 To m_PosRadius(j).Radius.GetLength(0) - 1
                    szValue = BitConverter.ToInt32(Data, ndx)
                    m_PosRadius(j).Radius(z, i) = szValue * 0.01
                    ndx += 4
                Next

            Next

            m_PosRadius(j).Sum = Data(ndx)
            ndx += 1
        Next

    End Sub

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dgv.Rows.Add()
        ' Ndx is the index the next added row will take, leaving the row added above blank.
        Dim ndx As Integer = Dgv.Rows.Count
        Dim Str As String = ""

        Dim ListAxis() As String = {"U", "V", "W", "J", "K", "L"}
        Dim j As Integer
        Dim i As Integer

        For j = 0 To m_BlkCnt - 1

            Str = ClsResource.Instance.GetString("CJ_EnvEtcData_45")
            For i = 0 To m_PosRadius(j).Axis.Length - 1
                Str = Str & " " & ListAxis(i)
                Str = Str & " " & m_PosRadius(j).Axis(i).ToString("0.00")
            Next

            Dgv.Rows.Add()
            Dgv.Rows(ndx).Cells(0).Value = Str
            ndx += 1

            ' Display runs the other way, with one row per first index showing all six axes. Each
            ' row therefore gathers values that were 32 bytes apart in the buffer.
            For i = 0 To m_PosRadius(j).Radius.GetLength(0) - 1
                Str = ClsResource.Instance.GetString("CJ_EnvEtcData_46")
                Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_40")
                Str &= " " & (i + 1).ToString
                For z As Integer = 0 To m_PosRadius(j).Radius.GetLength(1) - 1
                    Str = Str & " " & ListAxis(z)
                    Str = Str & " " & m_PosRadius(j).Radius(i, z).ToString("0.00")
                Next

                Dgv.Rows.Add()
                Dgv.Rows(ndx).Cells(0).Value = Str
                ndx += 1

            Next
        Next


    End Sub

End Class
