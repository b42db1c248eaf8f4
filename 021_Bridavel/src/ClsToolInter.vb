''' <summary>
''' Decodes tool interference blocks from a byte buffer and lists them in a DataGridView. After
''' BlkCnt is set, SetBlock sizes each block's four check flags and four vectors, and SetData fills
''' the blocks in buffer order. SetDataGrid then prints a header row and one row per setting for
''' each block. Each block holds two scaled integers, a tip check byte, four flag bytes, four
''' vectors decoded by ClsVector.SetData2 and a sum byte.
''' </summary>
Public Class ClsToolInter
    '****************************************
    '* Define
    '****************************************
    Private Const DEF_BLKCNT As Integer = 8  'ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数
    ''' <summary>
    ''' Sets the lengths of both InterCheck and Vector, so flag J and vector J describe the same
    ''' zone in SetDataGrid.
    ''' </summary>
    Private Const CHECK_CNT As Integer = 4 '1ブロック内のﾁｪｯｸ項目数

    ''' <summary>
    ''' Must equal what SetData consumes per block: 4 + 4 + 1 + 4 + 1 fixed bytes plus the four
    ''' vectors read by SetData2. GetTotalSize is simply BlkCnt times this, since each block carries
    ''' its own sum byte.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 62 '1ブロックの長さ

    'ツール干渉情報
    Public Structure ST_TOOLINTER
        ''' <summary>
        ''' SetData scales this by 0.01 from a 4-byte integer, so raw 2500 reads as 25.00; Thick is
        ''' handled the same way.
        ''' </summary>
        Public Width As Double
        Public Thick As Double
        ''' <summary>
        ''' Zero shows as disabled and any other value as enabled; the InterCheck bytes follow the
        ''' same rule.
        ''' </summary>
        Public TipCheck As Byte
        Public InterCheck() As Byte
        Public Vector() As ST_VECTOR
        Public Sum As Byte
    End Structure

    Private m_BlkCnt As Integer  'ブロック数
    Private m_ToolInter() As ST_TOOLINTER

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

            GetTotalSize = (m_BlkCnt * (BLOCK_LEN))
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

        ' With BlkCnt 0 this yields an empty array, and SetData and SetDataGrid then loop no
        ' times.
        ReDim m_ToolInter(m_BlkCnt - 1)

        For I = 0 To m_BlkCnt - 1

            ' These arrays sit inside a structure element, so they must be created here or SetData
            ' would index Nothing.
            ReDim m_ToolInter(I).InterCheck(CHECK_CNT - 1)
            ReDim m_ToolInter(I).Vector(CHECK_CNT - 1)

        Next I

    End Sub

    '******************************************************************************
    '処 理 :   データセット
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetData(ByVal Data() As Byte)

        Dim wDataI As Integer = 0
        Dim I, J As Integer
        Dim wVectC As New ClsVector
        Dim Data32 As Integer

        For I = 0 To m_BlkCnt - 1

            ' wDataI is a running offset shared across all blocks, and fields are read in the
            ' exact order of the buffer layout.
            Data32 = System.BitConverter.ToInt32(Data, wDataI)
            m_ToolInter(I).Width = Data32 * 0.01
            wDataI += 4

            Data32 = System.BitConverter.ToInt32(Data, wDataI)
            m_ToolInter(I).Thick = Data32 * 0.01
            wDataI += 4

            m_ToolInter(I).TipCheck = Data(wDataI)
            wDataI += 1

            For J = 0 To m_ToolInter(I).InterCheck.Length - 1

                m_ToolInter(I).InterCheck(J) = Data(wDataI)
                wDataI += 1

            Next J

            For J = 0 To m_ToolInter(I).Vector.Length - 1

                ' Each vector is read with SetData2, and the next offset comes from GetVecPosi, so
                ' ClsVector decides how many bytes a vector takes.
                wVectC.SetData2(Data, wDataI, m_ToolInter(I).Vector(J))
                wDataI = wVectC.GetVecPosi

            Next J

            m_ToolInter(I).Sum = Data(wDataI)
            wDataI += 1

        Next I

    End Sub

    '******************************************************************************
    '処 理 :   データセット(Grid)
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)

        Dim wVectC As New ClsVector

        Dim Index As Integer
        Dim I As Integer
        Dim J As Integer
        Dim wStr As String = ""

        ' Adds a blank spacer row and then the title. Afterwards Index equals the row the next
        ' Rows.Add creates, and each row below is written to that index.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        Index = Dgv.Rows.Count() - 1
        Dgv.Rows(Index).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_32") 'Tool interfare
        Index += 1

        For I = 0 To m_BlkCnt - 1

            wStr = " " & ClsResource.Instance.GetString("CJ_EnvEtcData_32") 'Tool interfare
            wStr &= " " & (I + 1).ToString

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_33") 'Tip value check
            If (m_ToolInter(I).TipCheck = 0) Then
                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_35") 'DIS
            Else
                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_34") 'ENABLE
            End If

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            ' Width and thickness print with two decimals, matching the 0.01 scale applied when
            ' reading.
            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_36") '幅
            wStr &= " " & m_ToolInter(I).Width.ToString("0.00")

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_37") '厚さ
            wStr &= " " & m_ToolInter(I).Thick.ToString("0.00")

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            ' One row per zone, showing its number from 1, its enabled state from InterCheck(J)
            ' and its vector.
            For J = 0 To m_ToolInter(I).InterCheck.Length - 1

                wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_38") 'ｿﾞｰﾝ
                wStr &= " " & (J + 1).ToString
                If (m_ToolInter(I).InterCheck(J) = 0) Then
                    wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_35") 'DIS
                Else
                    wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_34") 'ENABLE
                End If
                wStr &= " " & wVectC.StrFormat(m_ToolInter(I).Vector(J))

                Dgv.Rows.Add()

                Dgv.Rows(Index).Cells(0).Value = wStr
                Index += 1

            Next J

        Next I

    End Sub

End Class
