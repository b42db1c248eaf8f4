''' <summary>
''' Decodes a byte buffer of function blocks and shows it as text rows in a DataGridView. Callers
''' set BlkCnt, call SetBlock to size the arrays, then call SetData to fill them, and only then call
''' SetDataGrid. SetData writes into the arrays that SetBlock creates, so skipping SetBlock leaves
''' nothing to write into. Each block holds an entry flag, an eight-byte name and 50 key/repeat byte
''' pairs. After all blocks the buffer ends with a four-byte play time and one sum byte, and
''' GetTotalSize and GetBlkSize report byte lengths that match this layout.
''' </summary>
Public Class ClsFuncData
    '****************************************
    '* Define
    '****************************************
    Private Const DEF_BLKCNT As Integer = 10 'ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数
    ''' <summary>
    ''' SetBlock sizes each KeyInfo array with this count. Both SetData and SetDataGrid then loop
    ''' over that array's length, so this also bounds how many key pairs are read and printed per
    ''' block.
    ''' </summary>
    Private Const KEYINFO_CNT As Integer = 50 '1ブロック内の操作キー数
    ''' <summary>
    ''' Matches what SetData reads per block: 4 bytes of EntFlg, 8 bytes of Name and 50 pairs of 2
    ''' bytes each, so 4 + 8 + 100 = 112.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 112 '1ブロックの長さ

    'Function情報
    Public Structure ST_FUNCTION
        ''' <summary>
        ''' Read with BitConverter.ToInt32. SetDataGrid shows zero as not entered and any other
        ''' value as entered.
        ''' </summary>
        Public EntFlg As Integer
        ''' <summary>
        ''' Eight bytes converted by ClsRbtData.Byte2String and shown after the entry state.
        ''' </summary>
        Public Name As String
        Public KeyInfo() As ST_KEY
    End Structure

    '操作キー情報
    Public Structure ST_KEY
        ''' <summary>
        ''' SetDataGrid prints this in hex, paired with repetCnt as "0xKK - 0xRR".
        ''' </summary>
        Public OpeKeys As Byte
        Public repetCnt As Byte
    End Structure

    Private m_BlkCnt As Integer 'ブロック数
    Private m_Func() As ST_FUNCTION
    Private m_PlayTime As Integer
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

            ' The extra 5 bytes are the play time (4) and sum (1) read after the blocks. With the
            ' default 10 blocks the size is 10 * 112 + 5 = 1125.
            GetTotalSize = ((m_BlkCnt * (BLOCK_LEN)) + 4 + 1) 'Playfunction FunctionNumber(startNum/EndNum)をサイズに追加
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
    '処 理 :   Blk設定
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetBlock()

        Dim I As Integer

        ' With BlkCnt 0 this creates an empty array, so the block loops in SetData and SetDataGrid
        ' run no times.
        ReDim m_Func(m_BlkCnt - 1)

        For I = 0 To m_BlkCnt - 1

            ReDim m_Func(I).KeyInfo(KEYINFO_CNT - 1)

        Next I

    End Sub

    '******************************************************************************
    '処 理 :   データセット
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetData(ByVal Data() As Byte)

        Dim wDataC As New ClsRbtData
        Dim wDataI As Integer = 0
        Dim wCode As Object = 0
        Dim wStr As String = ""
        Dim i As Integer
        Dim j As Integer

        For i = 0 To m_BlkCnt - 1

            ' wDataI is a running offset, and each field advances it by its own width. The read
            ' order here must therefore match the buffer layout exactly.
            m_Func(i).EntFlg = System.BitConverter.ToInt32(Data, wDataI)
            wDataI += 4

            m_Func(i).Name = wDataC.Byte2String(Data, wDataI, 8)
            wDataI += 8

            For j = 0 To m_Func(i).KeyInfo.Length - 1

                m_Func(i).KeyInfo(j).OpeKeys = Data(wDataI)
                wDataI += 1

                m_Func(i).KeyInfo(j).repetCnt = Data(wDataI)
                wDataI += 1
            Next j

        Next i

        ' After the loop wDataI is BlkCnt * 112, where the play time starts, and the sum byte
        ' follows at +4. A buffer shorter than GetTotalSize makes a read here or earlier throw.
        m_PlayTime = System.BitConverter.ToInt32(Data, wDataI)
        wDataI += 4

        m_Sum = Data(wDataI)

    End Sub

    '******************************************************************************
    '処 理 :   データセット(Grid)
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)

        Dim Index As Integer
        Dim J As Integer
        Dim I As Integer
        Dim wStr As String = ""
        Dim wData(1) As String

        ' Two rows are added so a blank spacer comes before the title, and Index starts at the
        ' last row. From here on Index equals the row the next Rows.Add will create, so the grid
        ' must not gain rows elsewhere during this call.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        Index = Dgv.Rows.Count() - 1
        Dgv.Rows(Index).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_12") 'Function Info
        Index += 1

        wData(0) = ClsResource.Instance.GetString("CJ_EnvEtcData_13") 'UNENTRY
        wData(1) = ClsResource.Instance.GetString("CJ_EnvEtcData_14") 'ENTRY

        For I = 0 To m_BlkCnt - 1

            ' Header row for each function: " F n" numbered from 1, then the entry state, then the
            ' name.
            wStr = " F " & (I + 1).ToString
            wStr &= " "

            If (m_Func(I).EntFlg = 0) Then

                wStr &= wData(0)

            Else

                wStr &= wData(1)

            End If

            wStr &= " " & m_Func(I).Name
            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1
            ' Key rows are indented by DEF_BLKCNT spaces, which is 10.
            wStr = Space(ClsFuncData.DEF_BLKCNT)

            For J = 0 To m_Func(I).KeyInfo.Length - 1

                ' Flushes a row before every fifth key after the first, so keys 0-4, 5-9 and so on
                ' share a row. With 50 keys this flushes nine times here, plus once more after the
                ' loop, giving 10 rows per function.
                If ((J <> 0) And ((J Mod 5) = 0)) Then
                    Dgv.Rows.Add()

                    Dgv.Rows(Index).Cells(0).Value = wStr
                    Index += 1
                    wStr = Space(ClsFuncData.DEF_BLKCNT)

                End If

                wStr &= " " & "0x" & m_Func(I).KeyInfo(J).OpeKeys.ToString("X2")
                wStr &= " " & "- 0x" & m_Func(I).KeyInfo(J).repetCnt.ToString("X2")

            Next J
            ' Writes the last group; with 50 keys it holds keys 45-49.
            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

        Next I

        'Playtime
        wStr = " " & ClsResource.Instance.GetString("CJ_EnvEtcData_15") 'Playtime
        wStr &= " "

        ' Only whether the play time is zero is shown, not its value.
        If (m_PlayTime = 0) Then

            wStr &= ClsResource.Instance.GetString("CJ_EnvEtcData_16") 'disable
        Else

            wStr &= ClsResource.Instance.GetString("CJ_EnvEtcData_17") 'Enable
        End If
        Dgv.Rows.Add()

        Dgv.Rows(Index).Cells(0).Value = wStr

    End Sub

End Class
