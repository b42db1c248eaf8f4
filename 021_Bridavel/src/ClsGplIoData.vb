''' <summary>
''' Holds per-channel I/O settings packed as bit masks and lists them as input and output channels
''' in a DataGridView. BlkCaluc turns a channel count into a count of 16-channel blocks and records
''' the channel count. The caller stores the block count in BlkCnt, SetBlock sizes the array, and
''' SetData fills it from a buffer. Each block carries three 16-bit masks, and bit j of each mask
''' belongs to channel i * 16 + j + 1. InFormGrid and OutFormGrid both walk the blocks bit by bit
''' and stop after m_ChCnt channels, differing in which masks decide each text.
''' </summary>
Public Class ClsGplIoData
    '****************************************
    '* Define
    '****************************************
    Private Const DEF_BLKCNT As Integer = 8 'ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数
    ''' <summary>
    ''' Starting value of m_ChCnt, so a grid drawn without calling BlkCaluc lists up to 120
    ''' channels. 120 channels need 8 blocks, which matches DEF_BLKCNT.
    ''' </summary>
    Private Const DEF_CH_CNT As Integer = 120 'Default点数
    ''' <summary>
    ''' One block per 16 channels, because each mask is a UInt16 with one bit per channel.
    ''' </summary>
    Public Const CH_CNT As Integer = 16  '1ﾌﾞﾛｯｸ点数

    ''' <summary>
    ''' Three UInt16 masks of 2 bytes each per block.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 6 '1ブロックの長さ

    'GPIO情報
    Public Structure ST_GPIO
        Public StopReq As UInt16
        Public CwCCw As UInt16
        Public TestRun As UInt16
    End Structure

    Private m_BlkCnt As Integer 'ブロック数
    ''' <summary>
    ''' Upper bound on the channel numbers the grid methods print; BlkCaluc sets it.
    ''' </summary>
    Public m_ChCnt As Integer = DEF_CH_CNT '点数
    Private m_GpIo() As ST_GPIO
    Private m_Sum As Byte

    '******************************************************************************
    '処 理 :   ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public ReadOnly Property GetDefBlk() As Integer
        Get

            GetDefBlk = DEF_BLKCNT
        End Get
    End Property

    '******************************************************************************
    '処 理 :   ﾌﾞﾛｯｸ数
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Property BlkCnt() As Integer
        Get

            Return m_BlkCnt
        End Get
        Set(ByVal value As Integer)

            m_BlkCnt = value
        End Set
    End Property

    '******************************************************************************
    '処 理 :   合計バイト数を求める
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public ReadOnly Property GetTotalSize() As Integer
        Get

            ' The +1 is the single sum byte that follows all blocks. For 8 blocks this gives 8 * 6
            ' + 1 = 49.
            GetTotalSize = ((m_BlkCnt * (BLOCK_LEN)) + 1)
        End Get
    End Property

    '******************************************************************************
    '処 理 :   1Blk当たりのサイズ
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public ReadOnly Property GetBlkSize() As Integer
        Get

            GetBlkSize = BLOCK_LEN
        End Get
    End Property

    '******************************************************************************
    '処 理 :   ブロック数計算
    '引 数 :   
    '戻 り 值: 
    '備 考 : 
    '******************************************************************************
    Public Function BlkCaluc(ByVal ChCnt As Integer) As Integer

        Dim ListCnt As Integer

        ' Stores the channel count for the grid methods. The block count is only returned, so the
        ' caller must still assign BlkCnt.
        m_ChCnt = ChCnt

        ' Rounds up. For 120, 120 \ 16 = 7 with remainder 8, giving 8 blocks; 32 gives exactly 2,
        ' and 0 gives 0.
        ListCnt = ChCnt \ CH_CNT

        If (ChCnt Mod CH_CNT <> 0) Then

            ListCnt += 1

        End If

        BlkCaluc = ListCnt

    End Function

    '******************************************************************************
    '処 理 :   Blk設定
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetBlock()

        ' No per-block arrays need sizing, since each block is three scalar fields.
        ReDim m_GpIo(m_BlkCnt - 1)

    End Sub

    '******************************************************************************
    '処 理 :   データセット
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetData(ByVal Data() As Byte)

        Dim I As Integer
        Dim wPont As Integer = 0

        'StopReq
        For I = 0 To m_BlkCnt - 1

            ' The buffer is grouped by field, not by block: all StopReq masks come first, then all
            ' CwCCw, then all TestRun. Block i's StopReq is at offset 2 * i, its CwCCw at 2 *
            ' (BlkCnt + i) and its TestRun at 2 * (2 * BlkCnt + i).
            m_GpIo(I).StopReq = System.BitConverter.ToUInt16(Data, wPont)

            wPont += 2

        Next I

        'CwCCw
        For I = 0 To m_BlkCnt - 1

            m_GpIo(I).CwCCw = System.BitConverter.ToUInt16(Data, wPont)

            wPont += 2

        Next I

        'TestRun
        For I = 0 To m_BlkCnt - 1

            m_GpIo(I).TestRun = System.BitConverter.ToUInt16(Data, wPont)

            wPont += 2

        Next I

        'Sum
        m_Sum = Data(wPont)

    End Sub

    '******************************************************************************
    '処 理 :   InFormグリッドデータセット
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub InFormGrid(ByRef Dgv As DataGridView)


        Dim i As Integer
        Dim wChCnt As Integer
        Dim j As Integer
        Dim wStr As String = ""
        Dim wData() As String = New String(1) {}
        Dim wData2() As String = New String(1) {}
        Dim wBit As Integer
        Dim wIo As UShort
        Dim wCwCCw As UShort
        Dim wStopReq As UShort

        ' The title goes into row 0, and each channel row is later addressed as Rows(wChCnt), so
        ' channel n lands in row n. This only lines up when the grid is empty on entry.
        Dgv.Rows.Add()
        Dgv.Rows(0).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_01")

        wChCnt = 0

        wData(0) = ClsResource.Instance.GetString("CJ_EnvEtcData_02") 'Y1
        wData(1) = ClsResource.Instance.GetString("CJ_EnvEtcData_03") 'Y0

        wData2(0) = ClsResource.Instance.GetString("CJ_EnvEtcData_04") 'X0
        wData2(1) = ClsResource.Instance.GetString("CJ_EnvEtcData_05") 'X1

        For i = 0 To m_BlkCnt - 1

            wIo = m_GpIo(i).TestRun
            wCwCCw = m_GpIo(i).CwCCw
            wStopReq = m_GpIo(i).StopReq

            ' wBit walks the 16 bits of this block's masks, starting at bit 0 for the block's
            ' first channel. It is shifted on both paths that print a row, so it stays in step
            ' with j.
            wBit = 1

            For j = 0 To CH_CNT - 1

                wChCnt += 1

                '点数が設定以上になったらEXIT
                If (wChCnt > m_ChCnt) Then

                    ' This leaves only the inner loop, but each later block's first channel is
                    ' already past m_ChCnt, so nothing more is added. With m_ChCnt 20, for
                    ' example, the second block prints channels 17-20.
                    Exit For

                End If

                Dgv.Rows.Add()

                wStr = " No." & (wChCnt).ToString("000")
                wStr &= " "

                ' The TestRun bit picks between the two wData labels. For channel 18 (block 1, j =
                ' 1), wBit is 2.
                If ((wIo And wBit) = 0) Then

                    wStr &= wData(0)

                Else

                    wStr &= wData(1)

                End If

                wStr &= " "

                ' When both the CwCCw and StopReq bits are clear, the row ends with wData(1) and
                ' the rest is skipped. Otherwise the CwCCw bit alone picks the wData2 label and a
                ' fixed suffix is added, so StopReq matters only for this shortcut.
                If (((wCwCCw And wBit) = 0) And (wStopReq And wBit) = 0) Then

                    wStr &= wData(1)

                    Dgv.Rows(wChCnt).Cells(0).Value = wStr

                    wBit = (wBit << 1)

                    Continue For

                End If

                If ((wCwCCw And wBit) = 0) Then

                    wStr &= wData2(0)

                Else

                    wStr &= wData2(1)

                End If

                wStr &= " "

                wStr &= ClsResource.Instance.GetString("CJ_EnvEtcData_06")

                Dgv.Rows(wChCnt).Cells(0).Value = wStr

                wBit = (wBit << 1)

            Next j

        Next i

    End Sub

    '******************************************************************************
    '処 理 :   OutFormグリッドデータセット
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub OutFormGrid(ByRef Dgv As DataGridView)

        Dim Index As Integer
        Dim wChCnt As Integer
        Dim i As Integer
        Dim wStr As String = ""
        Dim wData() As String = New String(1) {}
        Dim wData2() As String = New String(1) {}
        Dim wData3() As String = New String(1) {}

        Dim wBit As Integer
        Dim wIo As UShort
        Dim wCwCCw As UShort
        Dim wStopReq As UShort
        Dim j As Integer

        ' Unlike InFormGrid, this appends after any existing rows: a blank spacer, then the title,
        ' with Index tracking the newest row. This lets it follow InFormGrid in the same grid.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        Index = Dgv.Rows.Count - 1
        Dgv.Rows(Index).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_07")

        wChCnt = 0

        wData(0) = ClsResource.Instance.GetString("CJ_EnvEtcData_02") 'Y1
        wData(1) = ClsResource.Instance.GetString("CJ_EnvEtcData_03") 'Y0

        wData2(0) = ClsResource.Instance.GetString("CJ_EnvEtcData_10") 'AlmStop
        wData2(1) = ClsResource.Instance.GetString("CJ_EnvEtcData_04") 'X0
        wData3(0) = ClsResource.Instance.GetString("CJ_EnvEtcData_10") 'AlmStop
        wData3(1) = ClsResource.Instance.GetString("CJ_EnvEtcData_11") 'X3

        For i = 0 To m_BlkCnt - 1

            wIo = m_GpIo(i).TestRun
            wCwCCw = m_GpIo(i).CwCCw
            wStopReq = m_GpIo(i).StopReq

            wBit = 1

            For j = 0 To CH_CNT - 1

                wChCnt += 1

                '点数が設定以上になったらEXIT
                If (wChCnt > m_ChCnt) Then

                    Exit For

                End If

                Dgv.Rows.Add()
                Index += 1

                wStr = " No." & (wChCnt).ToString("000")
                wStr &= " "

                ' Each output row shows all three masks in turn, each after a fixed label: TestRun
                ' picks from wData, StopReq from wData2 and CwCCw from wData3.
                If ((wIo And wBit) = 0) Then

                    wStr &= wData(0)

                Else

                    wStr &= wData(1)

                End If

                wStr = wStr & " " & ClsResource.Instance.GetString("CJ_EnvEtcData_08")
                wStr &= " "

                If ((wStopReq And wBit) = 0) Then

                    wStr &= wData2(0)

                Else

                    wStr &= wData2(1)

                End If

                wStr = wStr & " " & ClsResource.Instance.GetString("CJ_EnvEtcData_09")
                wStr &= " "

                If ((wCwCCw And wBit) = 0) Then

                    wStr &= wData3(0)

                Else

                    wStr &= wData3(1)

                End If

                Dgv.Rows(Index).Cells(0).Value = wStr

                ' Advanced once per channel so the next j tests the next bit.
                wBit = (wBit << 1)

            Next j

        Next i

    End Sub


End Class
