''' <summary>
''' Decodes blocks of work position data from a byte buffer and lists them in a DataGridView. Set
''' BlkCnt, call SetBlock to size each block's three teach points, then call SetData and
''' SetDataGrid. Each block holds a flag byte, three teach points, a work vector, a work matrix, a
''' run vector and its own sum byte. Points, vectors and matrices are read by helper classes whose
''' reported end positions drive the running offset.
''' </summary>
Public Class ClsWkPosiData
    '****************************************
    '* Define
    '****************************************
    Private Const DEF_BLKCNT As Integer = 8 'ﾃﾞｨﾌｫﾙﾄのﾌﾞﾛｯｸ数
    ''' <summary>
    ''' SetBlock sizes TeachPoint with this count, and SetData and SetDataGrid follow that array's
    ''' length.
    ''' </summary>
    Private Const TEACH_CNT As Integer = 3 '1ブロック内の教示点数

    ''' <summary>
    ''' Byte count per block. GetTotalSize is BlkCnt times this with no trailing byte, because the
    ''' sum byte is read inside each block; eight default blocks give 8 * 293 = 2344.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 293 '1ブロックの長さ

    '作業位置情報
    Public Structure ST_WKPOSI
        ''' <summary>
        ''' Zero shows as not entered, and the same state is repeated on each teach point row.
        ''' </summary>
        Public SetFlg As Byte
        Public TeachPoint() As ST_POSITION
        Public WkVector As ST_VECTOR
        ''' <summary>
        ''' Read by ClsMatrix but printed as three rows, Mx, My and Mz, through the vector
        ''' formatter.
        ''' </summary>
        Public WkMatrix As ST_MATRIX
        Public RunVector As ST_VECTOR
        Public Sum As Byte
    End Structure

    Private m_BlkCnt As Integer 'ブロック数
    Private m_WkPosi() As ST_WKPOSI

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

        ReDim m_WkPosi(m_BlkCnt - 1)

        For I = 0 To m_BlkCnt - 1

            ' The array is inside a structure element, so each block's array must be created here
            ' before SetData fills it.
            ReDim m_WkPosi(I).TeachPoint(TEACH_CNT - 1)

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
        Dim wDataC As New ClsRbtPosi
        Dim wVectC As New ClsVector
        Dim wMatrxC As New ClsMatrix

        For I = 0 To m_BlkCnt - 1

            m_WkPosi(I).SetFlg = Data(wDataI)
            wDataI += 1

            For J = 0 To m_WkPosi(I).TeachPoint.Length - 1

                ' After each helper call, the offset is replaced with the helper's reported
                ' position instead of being advanced by a constant. The sizes of points, vectors
                ' and matrices therefore come from those classes.
                wDataC.SetData(Data, wDataI, m_WkPosi(I).TeachPoint(J))
                wDataI = wDataC.GetRbtPosi

            Next J

            wVectC.SetData(Data, wDataI, m_WkPosi(I).WkVector)
            wDataI = wVectC.GetVecPosi

            wMatrxC.SetData(Data, wDataI, m_WkPosi(I).WkMatrix)
            wDataI = wMatrxC.GetMatPosi

            ' The same ClsVector instance reads both vectors. This works because its position is
            ' read back right after each call, before the instance is reused.
            wVectC.SetData(Data, wDataI, m_WkPosi(I).RunVector)
            wDataI = wVectC.GetVecPosi

            ' Each block ends with its own sum byte, after which the next block begins.
            m_WkPosi(I).Sum = Data(wDataI)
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
        Dim wDataC As New ClsRbtPosi
        Dim wVectC As New ClsVector


        Dim Index As Integer
        Dim I, J As Integer
        Dim wStr As String = ""

        ' Adds a blank spacer row and then the title. From here on Index names the row the next
        ' Rows.Add creates, so the grid must not gain rows elsewhere during this call.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        Index = Dgv.Rows.Count() - 1
        Dgv.Rows(Index).Cells(0).Value = ClsResource.Instance.GetString("CJ_EnvEtcData_18") '作業基本位置
        Index += 1

        For I = 0 To m_BlkCnt - 1

            wStr = " " & ClsResource.Instance.GetString("CJ_EnvEtcData_18") '作業基本位置
            wStr &= " " & (I + 1).ToString
            If (m_WkPosi(I).SetFlg = 0) Then

                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_13") 'UNENTRY

            Else

                wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_14") 'ENTRY
            End If

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            For J = 0 To m_WkPosi(I).TeachPoint.Length - 1

                wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_19") '教示点
                wStr &= " " & (J + 1).ToString

                ' Teach point rows reuse the block's SetFlg, so all three show the same state.
                If (m_WkPosi(I).SetFlg = 0) Then

                    wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_13") 'UNENTRY

                Else

                    wStr &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_14") 'ENTRY
                End If
                wStr &= " " & wDataC.StrFormat(m_WkPosi(I).TeachPoint(J))

                Dgv.Rows.Add()

                Dgv.Rows(Index).Cells(0).Value = wStr
                Index += 1

            Next J

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_20") '作業点
            wStr &= " " & wVectC.StrFormat(m_WkPosi(I).WkVector)

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_21") '作業マトリックス
            wStr &= " " & wVectC.StrFormat(m_WkPosi(I).WkMatrix.Mx)
            wStr &= " " & wVectC.StrFormat(m_WkPosi(I).WkMatrix.My)
            wStr &= " " & wVectC.StrFormat(m_WkPosi(I).WkMatrix.Mz)

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1
            ' The run vector row comes last in each block, after the work point and matrix rows,
            ' so each block takes 1 + 3 + 3 = 7 rows.
            wStr = Space(2) & ClsResource.Instance.GetString("CJ_EnvEtcData_22") '実行時ベクトル
            wStr &= " " & wVectC.StrFormat(m_WkPosi(I).RunVector)

            Dgv.Rows.Add()

            Dgv.Rows(Index).Cells(0).Value = wStr
            Index += 1

        Next I

    End Sub

End Class
