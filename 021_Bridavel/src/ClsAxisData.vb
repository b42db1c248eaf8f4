' Holds a configurable number of axis blocks, each made of 15 signed 16-bit axis values and one
' sum byte. It fills them from a raw byte buffer and lists them in a DataGridView as hexadecimal.
' Callers must set BlkCnt, then call SetBlock to allocate, then SetData, and only then
' SetDataGrid, because each step relies on the arrays the previous one sized or filled.
Option Explicit On
Option Strict On
Option Compare Binary

Public Class ClsAxisData

    '2022/04/19 設定移動軸データ STMチェック追加

#Region "宣言"
    Public Structure ST_AXISDATA
        Dim AxisAddr() As Short
        Dim Sum As Byte
    End Structure

    Private Const DEF_BLKCNT As Integer = 0
    Private Const AXIS_CNT As Integer = 15              '移動軸数(15軸)
    ''' <summary>
    ''' One block is 15 axes × 2 bytes + 1 sum byte = 31 bytes. GetTotalSize multiplies this by
    ''' BlkCnt, so 2 blocks need 62 bytes.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 31

    Private m_BlkCnt As Integer

    Private m_AxisData() As ST_AXISDATA

#End Region

#Region "プロパティー"
    ReadOnly Property GetDefBlk As Integer
        Get
            Return DEF_BLKCNT
        End Get
    End Property

    Property BlkCnt As Integer
        Get
            Return m_BlkCnt
        End Get
        Set(ByVal value As Integer)
            m_BlkCnt = value
        End Set
    End Property

    ReadOnly Property GetTotalSize As Integer
        Get
            Return BLOCK_LEN * m_BlkCnt
        End Get
    End Property

    ReadOnly Property GetBlkSize As Integer
        Get
            Return BLOCK_LEN
        End Get
    End Property
#End Region

#Region "publicメソッド"

    ''' <summary>
    ''' Sizes m_AxisData from the current BlkCnt and gives every block a 15-slot axis array. With
    ''' BlkCnt 0 the array is empty and the later loops do nothing.
    ''' </summary>
    Public Sub SetBlock()
        '2022/04/19 STMチェック追加
        ReDim m_AxisData(m_BlkCnt - 1)
        For i As Integer = 0 To m_BlkCnt - 1
            ReDim m_AxisData(i).AxisAddr(AXIS_CNT - 1)
        Next
    End Sub


    ''' <summary>
    ''' Data is read from offset 0 in the platform's byte order. It must hold at least GetTotalSize
    ''' bytes, or BitConverter or the indexer throws.
    ''' </summary>
    Public Sub SetData(ByVal Data() As Byte)
        Dim CRbtData As New ClsRbtData
        Dim Posi As Integer = 0
        Dim StrH As String = ""

        For i As Integer = 0 To m_BlkCnt - 1
            With m_AxisData(i)

                For k As Integer = 0 To .AxisAddr.Length - 1
                    .AxisAddr(k) = BitConverter.ToInt16(Data, Posi)
                    Posi += 2
                Next
                ' The sum byte follows the 15 words, so the next block starts 31 bytes after the
                ' previous one.
                .Sum = Data(Posi)
                Posi += 1
            End With
        Next
    End Sub


    '----------------------------------------------
    'データグリッドに表示
    '----------------------------------------------
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim RowPos As Integer
        Dim IdxStr() As String = New String() {"1", "2", "3", "4", "5", "6", "R", "S", "T", "U", "V", "W", "J", "K", "L"}
        Dim Cell As String = ""

        ' Two rows are added and the title goes into the last of them, leaving the first as a
        ' blank separator. RowPos then points at the row each block's Add creates.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        '1行目 タイトル追加
        RowPos = Dgv.Rows.Count - 1
        Cell = ClsResource.Instance.GetString("CJ_EnvEtcData_72")
        Dgv.Rows(RowPos).Cells(0).Value = Cell
        RowPos += 1

        For i As Integer = 0 To m_BlkCnt - 1
            Cell = ""
            With m_AxisData(i)
                For k As Integer = 0 To .AxisAddr.Length - 1
                    ' Each axis is shown as its label from IdxStr plus a resource suffix, then
                    ' four hex digits. For example, 300 shows as 012C, and -1 shows as FFFF
                    ' because the Short prints in two's complement.
                    Cell = Cell & " " & IdxStr(k) & ClsResource.Instance.GetString("CJ_EnvEtcData_44")
                    Cell &= Space(1)
                    Cell &= .AxisAddr(k).ToString("X4")
                Next
                Dgv.Rows.Add()
                Dgv.Rows(RowPos).Cells(0).Value = Cell

                RowPos += 1
            End With
        Next
    End Sub
#End Region

End Class
