''' <summary>
''' Decodes blocks of area definitions from a byte buffer and lists them in a DataGridView, using
''' one layout for both kinds named by E_TYPE. The caller sets BlkCnt, calls SetBlock to size each
''' block's Whd and TeachPoint arrays, then calls SetData, then SetDataGrid with the matching
''' E_TYPE. Each block holds three flag bytes, a 3 x 2 table of scaled integers, four teach points,
''' a vector, a matrix and its own sum byte. The points, vector and matrix are decoded by helper
''' classes that report where they stopped reading.
''' </summary>
Public Class ClsIwAreaData
    '****************************************
    '* Define
    '****************************************
    Private Const IF_DEF_BLKCNT As Integer = 4 'ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数(干渉ﾁｪｯｸｴﾘｱ)
    Private Const WK_DEF_BLKCNT As Integer = 4 'ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数(作業ｴﾘｱ)
    ''' <summary>
    ''' SetBlock sizes TeachPoint with this count, and SetData and SetDataGrid loop over that
    ''' length.
    ''' </summary>
    Private Const TEACH_CNT As Integer = 4 '1ブロック内の教示点数

    ''' <summary>
    ''' Byte count per block. GetTotalSize adds no trailing byte because each block carries its own
    ''' sum byte.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 352 '1ブロックの長さ

    '干渉ﾁｪｯｸｴﾘｱ情報
    Public Structure ST_IWAREA
        Public SetFlg As Byte
        Public InOut As Byte
        Public PosNag As Byte
        ''' <summary>
        ''' SetBlock sizes this 3 x 2. In SetDataGrid, row J is labelled W, H or D, and columns 0
        ''' and 1 are printed as the two ends of a range "a - b".
        ''' </summary>
        Public Whd(,) As Double
        Public TeachPoint() As ST_POSITION
        Public Vector As ST_VECTOR
        Public Matrix As ST_MATRIX
        Public Sum As Byte
    End Structure

    Private m_BlkCnt As Integer 'ブロック数
    Private m_IwArea() As ST_IWAREA

    '******************************************************************************
    '処 理 :   ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Default Public ReadOnly Property GetDefBlk(ByVal Type As Integer) As Integer
        Get

            ' Any value other than INTERF_AREA, including values outside E_TYPE, yields the
            ' work-area count. Because this is the Default property, it can be read as
            ' obj(E_TYPE.WK_AREA).
            If (Type = E_TYPE.INTERF_AREA) Then

                Return IF_DEF_BLKCNT
            Else

                Return WK_DEF_BLKCNT
            End If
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

        ReDim m_IwArea(m_BlkCnt - 1)

        For I = 0 To m_BlkCnt - 1

            ' Whd and TeachPoint live inside a structure element, so each block's arrays must be
            ' created here before SetData writes into them.
            ReDim m_IwArea(I).Whd(2, 1)
            ReDim m_IwArea(I).TeachPoint(TEACH_CNT - 1)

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
        Dim I As Integer
        Dim J, K As Integer
        Dim wDataC As New ClsRbtPosi
        Dim wVectC As New ClsVector
        Dim wMatrxC As New ClsMatrix
        Dim Data32 As Integer

        For I = 0 To m_BlkCnt - 1

            m_IwArea(I).SetFlg = Data(wDataI)
            wDataI += 1

            m_IwArea(I).InOut = Data(wDataI)
            wDataI += 1

            m_IwArea(I).PosNag = Data(wDataI)
            wDataI += 1

            For J = 0 To m_IwArea(I).Whd.GetLength(0) - 1

                For K = 0 To m_IwArea(I).Whd.GetLength(1) - 1

                    ' Each Whd value is a 4-byte integer in hundredths, so raw 12345 becomes
                    ' 123.45. Values are read row by row: (0,0), (0,1), (1,0) and so on.
                    Data32 = System.BitConverter.ToInt32(Data, wDataI)
                    m_IwArea(I).Whd(J, K) = Data32 * 0.01
                    wDataI += 4

                Next K
            Next J

            For J = 0 To m_IwArea(I).TeachPoint.Length - 1

                ' The offset after each point comes from GetRbtPosi rather than being advanced by
                ' a constant, so ClsRbtPosi alone decides a point's size. The same holds for the
                ' vector and matrix below.
                wDataC.SetData(Data, wDataI, m_IwArea(I).TeachPoint(J))
                wDataI = wDataC.GetRbtPosi

            Next J

            wVectC.SetData(Data, wDataI, m_IwArea(I).Vector)
            wDataI = wVectC.GetVecPosi

            wMatrxC.SetData(Data, wDataI, m_IwArea(I).Matrix)
            wDataI = wMatrxC.GetMatPosi

            ' Each block ends with its own sum byte, and the next block starts right after it.
            m_IwArea(I).Sum = Data(wDataI)
            wDataI += 1

        Next I

    End Sub

    '******************************************************************************
    '処 理 :   データセット(Grid)
    '引 数 :   
    '戻 り 值: 
    '備 考 :   
    '******************************************************************************
    Public Sub SetDataGrid(ByRef Dgv As DataGridView, ByVal Type As Integer)

        Dim wDataC As New ClsRbtPosi
        Dim wVectC As New ClsVector

        Dim Index As Integer
        Dim I As Integer
        Dim J As Integer
        Dim wStr As String = ""
        Dim wTitle As String
        Dim wWHD() As String = {"W", "H", "D"}

        ' Adds a spacer row and a title row. From here on Index names the row the next Rows.Add
        ' creates, so nothing else may add rows to this grid while this runs.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        Index = Dgv.Rows.Count() - 1

        If (Type = E_TYPE.INTERF_AREA) Then

            Dgv.Rows(Index).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_23") 'Interfare check Area

        Else

            Dgv.Rows(Index).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_73") 'Work Area
        End If

        ' The localized title is read back from the cell and reused as the prefix for each block
        ' header.
        wTitle = Dgv.Rows(Index).Cells(0).Value.ToString
        Index += 1

        For I = 0 To m_BlkCnt - 1

            wStr = " " & wTitle
            wStr = wStr & " " & (I + 1).ToString

            If (m_IwArea(I).SetFlg = 0) Then

                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_13") 'UNENTRY
            Else

                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_14") 'ENTRY
            End If

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_24") 'IN/OUT
            If (m_IwArea(I).InOut = 0) Then
                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_25") 'IN
            Else
                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_26") 'OUT
            End If

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_27") 'POS/NAG
            If (m_IwArea(I).PosNag = 0) Then
                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_28") 'POS
            Else
                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_29") 'NAG
            End If

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            For J = 0 To m_IwArea(I).Whd.GetLength(0) - 1

                wStr = Space(2) & wWHD(J)
                wStr &= " " & m_IwArea(I).Whd(J, 0).ToString("0.00")
                wStr &= " - " & m_IwArea(I).Whd(J, 1).ToString("0.00")

                Dgv.Rows.Add()

                Dgv.Rows(Index).Cells(0).Value = wStr
                Index += 1

            Next J

            For J = 0 To m_IwArea(I).TeachPoint.Length - 1

                wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_19") '教示点
                wStr &= " " & (J + 1).ToString

                ' Teach point rows repeat the block's SetFlg; the data has no flag of its own for
                ' each point.
                If (m_IwArea(I).SetFlg = 0) Then

                    wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_13") 'UNENTRY

                Else

                    wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_14") 'ENTRY
                End If

                wStr &= " " & wDataC.StrFormat(m_IwArea(I).TeachPoint(J))

                Dgv.Rows.Add()

                Dgv.Rows(Index).Cells(0).Value = wStr
                Index += 1

            Next J

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_30") '方位ベクトル
            wStr &= " " & wVectC.StrFormat(m_IwArea(I).Vector)

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_31") '方位マトリックス
            ' The matrix is printed as its three rows Mx, My and Mz, each passed through
            ' ClsVector.StrFormat, the same formatter used for Vector.
            wStr &= " " & wVectC.StrFormat(m_IwArea(I).Matrix.Mx)
            wStr &= " " & wVectC.StrFormat(m_IwArea(I).Matrix.My)
            wStr &= " " & wVectC.StrFormat(m_IwArea(I).Matrix.Mz)

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

        Next I

    End Sub

    'データ種類
    Public Enum E_TYPE

        ''' <summary>
        ''' INTERF_AREA selects the interference title and default count in GetDefBlk and
        ''' SetDataGrid; any other value takes the work-area branch.
        ''' </summary>
        INTERF_AREA = 1
        WK_AREA = 2

    End Enum

End Class
