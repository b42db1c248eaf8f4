' Turns a text-edit grid into a binary job file. Row 0 of the grid holds the header text, which
' ClsRbtHdBin encodes into a 256-byte header. Each later row is one step: CrtBinJob looks up its
' field definitions, DataProc encodes the fields into the shared m_Data buffer, SetJobSize fills
' the record header and adds to the running totals, and TextToBin appends the record to a
' temporary command file. SetAddrSum then writes the totals into the header, and CmdToJob appends
' the command records, padded to a 256-byte boundary, after the header. Size, step count and sum
' totals are reset only in the constructor, so a second conversion on the same instance starts
' from the earlier totals.
Imports System.IO
Imports System.Text

''' <summary>
''' Jobテキスト情報=>Binary
''' </summary>
''' <remarks></remarks>
Public Class ClsToBin
    Dim m_CJobDef As ClsJobDefine               'JOB定義情報
    Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    ''' <summary>
    ''' Holds one step record and is cleared before each row. Bytes 0-3 are filled by SetJobSize,
    ''' and each field's bytes go to its Pos plus the axis OffSet.
    ''' </summary>
    Dim m_Data(255) As Byte
    ''' <summary>
    ''' Reset to INIT_CNTL for each step. AxisData clears an axis's bit when its value is written in
    ''' parentheses, and DataProc writes the result into the CNTL field as little-endian bytes.
    ''' </summary>
    Dim m_Cntl As Integer                       'CNTL
    Dim m_CtrlIndex As Integer                    'CNTL INDEX
    ''' <summary>
    ''' Indexed 0 to 2, so one step can hold at most three multi-point CNTL groups.
    ''' </summary>
    Dim m_MultiPosiCntl(2) As Integer           '多点用CNTL
    Dim m_MultiPosiCtrlIndex(2) As Integer       '多点用CNTLのIndex
    Dim m_MultiPosiCnt As Integer               '多点のCNTL IndexのCNT
    Dim m_MultiPosi As Boolean                  '多点
    Dim m_JobSize As Integer                    'ジョブサイズ
    ''' <summary>
    ''' Size of the previous non-position record, which SetJobSize writes into byte 0 of the next
    ''' record. It is 0 for the first step.
    ''' </summary>
    Dim m_PreSize As Byte                       '１コマンド情報
    Dim m_NowSize As Byte                       '１コマンド情報
    ''' <summary>
    ''' Low byte only is stored at header byte 71 by SetAddrSum.
    ''' </summary>
    Dim m_Sum As Integer                        'LENからSUMまでの合計
    Dim m_PointNow As Integer                   'ポイントデータの１レコードのサイズ+2(Pnn)
    ''' <summary>
    ''' Total bytes of the position records. This is left out of m_JobSize but added in for the end
    ''' address and block counts.
    ''' </summary>
    Dim m_PointSize As Integer                  'ポイント情報を追加するときに使用
    ''' <summary>
    ''' Bit mask read from the header. It is ANDed with an axis bit to choose micrometer axes, and
    ''' it is passed to ExtPosCnt and GetRunCnt.
    ''' </summary>
    Dim m_AxisUm As Integer
    Dim m_PositionSize As Integer
    ''' <summary>
    ''' False when the current step's definitions have no "N_R" field, which makes AxisData shift
    ''' position offsets down by the run-axis count.
    ''' </summary>
    Dim m_RunAxis As Boolean                    '走行軸
    Dim m_Date As String                        'テキスト変換時のJOBの作成日時
    Dim m_StepCnt As Integer                    'ステップ数   
    Dim m_CjobComm As New ClsJobEditCmm

    ''' <summary>
    ''' テキスト変換時のJOBの作成日時
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property GetDate() As String
        Get
            Return m_Date
        End Get
    End Property

    ''' <summary>
    ''' ステップ数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property GetStepCnt() As Integer
        Get
            Return m_StepCnt
        End Get
    End Property

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        m_CJobDef = ClsJobDefine.Instance
        m_JobSize = 0
        m_PreSize = 0
        m_NowSize = 0
        m_Sum = 0
        m_PointSize = 0
        m_StepCnt = 0

    End Sub

    ''' <summary>
    ''' テキスト情報をバイナリに変換
    ''' </summary>
    ''' <param name="File">出力ファイル名</param>
    ''' <param name="Dgv">テキストEDIT用のDataViewGrid</param>
    ''' <returns>True=補正補正OK,False=補正補正NG</returns>
    ''' <remarks></remarks>
    Public Function TextToBin(ByVal File As String, ByVal Dgv As DataGridView) As Boolean
        Dim Head(255) As Byte           'ヘッダ情報のバイナリデータ
        Dim CmdFile As String           'コマンド情報のバイナリファイル
        Dim JobFile As String           'テクストをバイナリ変換後のファイル名
        Dim Ret As Boolean              'リターン値
        Dim HdText As String
        Dim HdCls As ClsRbtHdBin

        '終了コード 00クリア
        Call m_CjobComm.ArrayClear(0, Head)

        HdCls = New ClsRbtHdBin
        ' Cell 1 of row 0 carries the header text, and the step rows start at index 1.
        HdText = Dgv.Rows(0).Cells(1).Value
        ' Fails before any temporary file is created, so nothing needs deleting here.
        Ret = HdCls.CrtHeader(HdText, Head)
        If Not Ret Then
            Return Ret
        End If
        m_Date = HdCls.GetDate              '日付
        m_AxisUm = HdCls.GetAxisUm
        ' A position record is the position size plus 2 bytes. For example, a size of 24 gives 26
        ' bytes added to the sum for each position row.
        m_PointNow = HdCls.GetPosSize + 2
        m_PositionSize = HdCls.GetPosSize   'ポジションサイズ

        '１言スト毎のコマンド情報(バイナリ)作成
        CmdFile = Path.GetTempFileName
        ' Each pass clears m_Data, encodes one step, and appends m_NowSize bytes of it. Any
        ' failure deletes the partial command file.
        For intI As Integer = 1 To Dgv.Rows.Count - 1
            Call m_CjobComm.ArrayClear(0, m_Data)
            Ret = CrtBinJob(intI, Dgv.Rows(intI))
            If Not Ret Then
                m_CjobComm.DelFile(CmdFile)
                Return Ret
            End If
            ' FileNew is False, so the stream is opened with FileMode.Open. This works because
            ' GetTempFileName has already created the empty file.
            Ret = WriteBin(CmdFile, False, m_NowSize, m_Data)
            If Not Ret Then
                m_CjobComm.DelFile(CmdFile)
                Return Ret
            End If
        Next

        '転送アドレス作成
        Call SetAddrSum(Head)
        ' SetAddrSum has run by now, because it reads totals that only exist once every row is
        ' encoded. The header is then written first into its own temporary file.
        JobFile = Path.GetTempFileName()
        Ret = WriteBin(JobFile, False, 256, Head)
        If Not Ret Then
            m_CjobComm.DelFile(CmdFile)
            m_CjobComm.DelFile(JobFile)
            Return Ret
        End If

        ' Appends the command records after the 256-byte header.
        Ret = CmdToJob(CmdFile, JobFile)    'JOB作成
        If Not Ret Then
            m_CjobComm.DelFile(CmdFile)
            m_CjobComm.DelFile(JobFile)
            Return Ret
        End If

        Try
            ' Overwrites an existing target file.
            Call System.IO.File.Copy(JobFile, File, True)
        Catch ex As Exception
            Dim Msg As String = ex.Message & vbNewLine & File
            MessageBox.Show(Msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Ret = False
        Finally
            ' Both temporary files are removed whether or not the copy succeeded.
            m_CjobComm.DelFile(CmdFile)
            m_CjobComm.DelFile(JobFile)
        End Try

        Return Ret
    End Function

    ''' <summary>
    ''' 指定ステップのテキスト情報をバイナリデータ作成
    ''' </summary>
    ''' <param name="StepNo">ステップ情報</param>
    ''' <param name="Rows">データグリッドの行情報</param>
    ''' <returns>True=バイナリデータ作成OK,False=バイナリデータ作成NG</returns>
    ''' <remarks></remarks>
    Private Function CrtBinJob(ByVal StepNo As Integer, ByVal Rows As DataGridViewRow) As Boolean
        Dim Cmd As String           'COMMAND+ TYPE
        Dim Data As String          'JOBデータ
        Dim Sp() As String
        Dim intCmdNo As Byte
        Dim intTypeNo As Byte
        Dim Cmd_Info As ClsJobDefine.CMD_INFO
        Dim Ret As Boolean
        Dim DataSet As ClsDataInfo
        Dim Index As Integer

        ' Cell 0 is "command,type" in decimal. For example, "127,0" gives command &H7F, which
        ' SetJobSize treats as position data.
        Cmd = Rows.Cells(0).Value
        Sp = Split(Cmd, ",")
        intCmdNo = Byte.Parse(Sp(0))
        intTypeNo = Byte.Parse(Sp(1))

        ' Fills m_DataInfo with the field definitions that DataProc walks. An unknown command/type
        ' pair returns False.
        Ret = m_CJobDef.GetDefineSem(intCmdNo, intTypeNo, Cmd_Info, m_DataInfo)
        If Not Ret Then
            Return Ret
        End If

        'コマンド(CMDと軸データ以外)編集用クラス
        DataSet = New ClsDataInfo

        ' Reset per step, since DataProc counts the CNTL groups of this step only.
        m_MultiPosiCnt = 0              '多点のCNTLフィールドCNT

        '多点座標チェック
        m_MultiPosi = DataSet.MultiPosChk(m_DataInfo)
        ' For multi-point steps, SetDataPosition adjusts the field definitions using the header's
        ' position size before encoding.
        If m_MultiPosi Then
            Call DataSet.SetDataPosition(m_PositionSize, m_DataInfo)
        End If

        m_RunAxis = True
        Index = m_DataInfo.FindIndex(Function(n) n.Dtype = "N_R")
        If Index < 0 Then
            m_RunAxis = False
        End If
        ' Cell 4 holds the field values separated by spaces.
        Data = Rows.Cells(4).Value

        m_Cntl = INIT_CNTL                 '基本CNTL値
        m_CtrlIndex = -1
        m_NowSize = 0                   'ジョブの1レコードのサイズ {ステップNO,COMMAND No,統くTYPE No }

        Try
            ' Splitting on a single space means doubled spaces produce empty tokens, which shift
            ' every later field's token index.
            Sp = Data.Split(" ")
            'コマンドコード情報（CMD+Type+データ情報)からバイナリに変換
            Call DataProc(Sp)
        Catch ex As Exception
            Dim Msg As String = "StepNo=" & StepNo.ToString & vbNewLine & ex.Message
            Msg += "(" & m_CjobComm.GetExceptStr(ex.StackTrace) & ")"
            MessageBox.Show(Msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' Runs only after encoding succeeds, so a failed step adds nothing to the totals.
        Call SetJobSize(intCmdNo, intTypeNo)

        Return True
    End Function

    ''' <summary>
    ''' コマンドコード情報（CMD+Type+データ情報)からバイナリに変換
    ''' </summary>
    ''' <param name="Sp">コマンドコード情報（CMD+Type+データ情報)情報</param>
    ''' <remarks></remarks>
    Private Sub DataProc(ByVal Sp() As String)
        Dim Bd(50) As Byte
        Dim HexWk As Integer
        Dim FormStr As String
        Dim FirstCmn As Boolean
        Dim Cnt As Integer
        Dim Ret As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim OffSet As Integer
        Dim ClsTxt As New ClsToText

        FormStr = ""
        FirstCmn = True
        ' Cnt is the token index into Sp. With a first field that has a DisName and two fields A
        ' and B that both have DisData, Cnt becomes 1 for A and 3 for B, so Sp(0) and Sp(2) are
        ' skipped and values come from the odd tokens.
        Cnt = 0
        'ジョブ情報１(テキスト)からPBジョブバイナリデータに変換
        For intI As Integer = 0 To m_DataInfo.Count - 1
            OffSet = 0
            Call m_CjobComm.ArrayClear(0, Bd)
            ' The first field may have no display data. It then takes no token and only adds its
            ' size, unless it is a CNTL field, whose size is added after the loop.
            If FirstCmn Then
                If Not String.IsNullOrEmpty(m_DataInfo(intI).DisName) Then
                    Cnt += 1
                End If
                If String.IsNullOrEmpty(m_DataInfo(intI).DisData) Then
                    If m_DataInfo(intI).Dtype = "UN_CN" Then
                        m_CtrlIndex = intI
                        If m_MultiPosi Then
                            m_MultiPosiCtrlIndex(m_MultiPosiCnt) = intI
                            m_MultiPosiCnt += 1
                        End If
                    End If
                    If Cnt = 0 Then
                        FirstCmn = False
                        If m_DataInfo(intI).Dtype <> "UN_CN" Then
                            m_NowSize += m_DataInfo(intI).Size
                        End If
                        Continue For
                    End If
                End If
                FirstCmn = False
            Else
                Cnt += 1
            End If

            ' A field with no display data takes up one token, keeps the zero bytes left by
            ' clearing m_Data, and still counts toward the record size.
            If String.IsNullOrEmpty(m_DataInfo(intI).DisData) And m_DataInfo(intI).Dtype <> "UN_CN" Then
                m_NowSize += m_DataInfo(intI).Size
                Cnt += 1
                Continue For
            Else
                FormStr = Sp(Cnt)
            End If

            ' Each case fills Bd for one field. The copy below then moves Size bytes of Bd into
            ' m_Data.
            Select Case m_DataInfo(intI).Dtype
                Case "UN", "N", "UN_AX", "N_SPD", "UN_RP"
                    If Not String.IsNullOrEmpty(m_DataInfo(intI).PullDown) Then
                        FormStr = PullDownChg(FormStr, m_DataInfo(intI).PullDown)
                    End If
                    Call GetFormData(FormStr, m_DataInfo(intI).Len, Bd)
                Case "UN_P"
                    Call GetFormData(FormStr, m_DataInfo(intI).Len, Bd)
                ' The CNTL bytes are written after the loop, once every axis has had the chance to
                ' change m_Cntl. In multi-point mode, the CNTL built so far is stored for the
                ' previous group and a fresh one is started.
                Case "UN_CN"
                    m_CtrlIndex = intI
                    Cnt += 1
                    If m_MultiPosi Then
                        If m_MultiPosiCnt > 0 Then
                            m_MultiPosiCntl(m_MultiPosiCnt - 1) = m_Cntl
                        End If
                        m_Cntl = INIT_CNTL
                        m_MultiPosiCtrlIndex(m_MultiPosiCnt) = intI
                        m_MultiPosiCnt += 1
                        OffSet = 0
                    End If
                    Continue For
                Case "UB", "B", "UB_SP"
                    ' A "*" in a UB_SP value leaves the field as zero bytes but counts its size.
                    If m_DataInfo(intI).Dtype = "UB_SP" Then    'パターンの時はマスク数値設定は不要
                        If FormStr.IndexOf("*") >= 0 Then
                            Cnt += 1
                            m_NowSize += m_DataInfo(intI).Size
                            Continue For
                        End If
                    End If
                    ' The text is binary, so "101" becomes 5. It is then passed on as the decimal
                    ' string "5".
                    HexWk = Convert.ToInt32(FormStr, 2)
                    Call ClsRbtHdBin.GetByteData(HexWk.ToString, Bd)
                Case "UH", "H"
                    HexWk = Convert.ToInt32(FormStr, 16)
                    Call ClsRbtHdBin.GetByteData(HexWk.ToString, Bd)
                Case "UC", "C"
                    ' STX characters in the text stand for spaces in the stored string.
                    FormStr = FormStr.Replace(ControlChars.Stx, " ")

                    Call StrForm(m_DataInfo(intI).Size, FormStr, Bd)
                Case "U_PM"
                    Call PatternMask(FormStr, m_DataInfo(intI), Bd)
                Case "UB_REG"
                    Call RegElement(FormStr, m_DataInfo(intI), Bd)
                Case Else
                    '       軸データのJOB(バイナリ)変換
                    Ret = AxisData(FormStr, m_DataInfo(intI), OffSet, Bd)
                    If Not Ret Then
                        Cnt += 1
                        Continue For
                    End If
            End Select

            ' Bd may have been replaced by a 4-byte array in GetFormData, so the copy stops at
            ' Bd's length even when Size is larger.
            For j = 0 To m_DataInfo(intI).Size - 1
                If j >= Bd.Length Then
                    Exit For
                End If
                m_Data(m_DataInfo(intI).Pos + OffSet + j) = Bd(j)
            Next
            m_NowSize += m_DataInfo(intI).Size
            Cnt += 1
        Next
        ' With no CNTL field, m_Cntl is not written at all.
        If m_CtrlIndex = -1 Then            'CNTL情報がない時
            Exit Sub
        End If

        ' In a single-point step, the 4-byte little-endian m_Cntl fills the CNTL field up to its
        ' Size.
        If Not m_MultiPosi Then             'シングル座標の時
            Bd = System.BitConverter.GetBytes(m_Cntl)
            For j = 0 To m_DataInfo(m_CtrlIndex).Size - 1
                m_Data(m_DataInfo(m_CtrlIndex).Pos + j) = Bd(j)
            Next
            m_NowSize += m_DataInfo(m_CtrlIndex).Size
        Else
            '多点座標の時N品目のCNTLをセット
            m_MultiPosiCntl(m_MultiPosiCnt - 1) = m_Cntl
            ' The last group's CNTL is stored just above, and then each group's value is written
            ' at its own field position.
            For i = 0 To m_MultiPosiCnt - 1
                Bd = System.BitConverter.GetBytes(m_MultiPosiCntl(i))
                For j = 0 To m_DataInfo(m_MultiPosiCtrlIndex(i)).Size - 1
                    m_Data(m_DataInfo(m_MultiPosiCtrlIndex(i)).Pos + j) = Bd(j)
                Next
                m_NowSize += m_DataInfo(m_MultiPosiCtrlIndex(i)).Size
            Next
        End If
    End Sub

    ''' <summary>
    ''' プルダウン変換
    ''' </summary>
    ''' <param name="Val">プルダウン内容</param>
    ''' <param name="Pule">プルダウン内容ID</param>
    ''' <returns>プルダウン内容</returns>
    ''' <remarks></remarks>
    Private Function PullDownChg(ByVal Val As String, ByVal Pule As String) As String
        Dim List(,) As String = Nothing
        Dim Ret As String = ""
        Dim ValSv As String = Val
        Dim MaxCnt As Integer
        Dim Index As Integer

        ' Row 0 of List holds the display text and row 1 the stored value, with one column per
        ' entry.
        m_CJobDef.GetPullDownSem(Pule, List)

        MaxCnt = List.GetLength(1)                          'プルダウンの内容数を取得
        For Index = 0 To MaxCnt - 1
            ' The loop does not stop on a match, so the last matching entry wins.
            If List(0, Index) = Val Then
                Ret = List(1, Index)
            End If
        Next

        ' With no match, or an empty mapped value, the original text is used.
        If String.IsNullOrEmpty(Ret) Then
            Ret = ValSv
        End If

        Return Ret

    End Function

    ''' <summary>
    ''' バイナリ変換用フォーマット数値にして返す
    ''' </summary>
    ''' <param name="Data">数値TEXT</param>
    ''' <param name="Len">数値のLEN</param>
    ''' <param name="Val">バイナリ変換用フォーマット数値</param>
    ''' <remarks></remarks>
    Private Sub GetFormData(ByVal Data As String, ByVal Len As String, ByRef Val() As Byte)
        Dim RetByte() As Byte
        Dim DataNum As Double                           '少数点含む数値
        Dim PointNum As Integer                         '少数位置
        Dim Wk As String
        Dim LenSp() As String
        Dim Matc As Double
        Dim HexSu As Integer
        Dim ClsTxt As New ClsToText
        Dim Wk1 As String

        Wk = ClsTxt.DecPoint(Len)
        Wk1 = ""
        LenSp = Split(Wk, ".")
        ' A Len with no decimal part means the text is an integer and is converted as it stands.
        If LenSp.Length = 1 Then
            Call ClsRbtHdBin.GetByteData(Data, Val)         '少数無し
        Else
            ' A decimal Len scales the value to an integer. For example, 2 decimal places turn
            ' "12.34" into 1234, stored as 4 little-endian bytes in a new array that replaces Val.
            DataNum = Double.Parse(Data)                    '少数情報
            PointNum = Integer.Parse(LenSp(1))              '少数の桁数
            Matc = 10 ^ PointNum
            ' CType rounds to the nearest integer, with ties going to the even value.
            HexSu = CType((DataNum * Matc), Integer)        '少数位置移動
            RetByte = BitConverter.GetBytes(HexSu)
            Val = RetByte
        End If

    End Sub

    ''' <summary>
    ''' 文字列から文字コードに変換し、指定サイズにする
    ''' </summary>
    ''' <param name="Size">変換バイナリデータのサイズ</param>
    ''' <param name="Str">文字列</param>
    ''' <param name="Bd">変換バイナリデータ</param>
    ''' <remarks></remarks>
    Private Sub StrForm(ByVal Size As Integer, ByVal Str As String, ByRef Bd() As Byte)

        ' The field is always exactly Size bytes, padded with spaces after the code page 932 bytes
        ' of the text.
        ReDim Bd(Size - 1)
        Call m_CjobComm.ArrayClear(&H20, Bd)
        Dim JisEncoding = System.Text.Encoding.GetEncoding(932)
        Dim bytes As Byte() = JisEncoding.GetBytes(Str)
        Call m_CjobComm.ArraySet(0, bytes.Length, bytes, Bd)

    End Sub

    ''' <summary>
    ''' パターンマスク情報をバイナリデータに変換する
    ''' </summary>
    ''' <param name="Pattern">パターンマスク情報</param>
    ''' <param name="DataInfo">情報</param>
    ''' <param name="Val">バイナリデータ</param>
    ''' <remarks></remarks>
    Private Sub PatternMask(ByVal Pattern As String, ByVal DataInfo As ClsJobDefine.DATA_INFO, ByRef Val() As Byte)
        Dim Uint16Mask As Integer
        Dim Uint16Data As Integer

        Dim Index As Integer
        Dim Temp As String = ""
        Dim Data As String
        Dim Wk As String
        Dim Len As Integer
        Dim RetDataAry() As Byte
        Dim RetMaskAry() As Byte
        Dim RetMaskVal() As Byte
        Dim ErrMsg As String

        Index = 1

        ' The field holds data and mask halves, so Size 2 uses one byte each and Size 4 uses two
        ' bytes each.
        Len = DataInfo.Size / 2
        If Len = 0 Or Len > 2 Then
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            Throw New Exception(ErrMsg)             'データサイズエラー
        End If

        'JOBデータはパターンに対してマスクデータも並べているのでマスク数値を逆に並べた文字列
        Data = m_CjobComm.Reverse(Pattern)              'パターンを逆にして処理しやすくする。
        ' Index 0 of the reversed string is the lowest bit. Every character other than "." sets
        ' its mask bit and keeps its digit, and "." adds a 0. For example, "1.0" reverses to
        ' "0.1", giving mask 5 and Temp "001", which becomes data "100" = 4.
        For j As Integer = 0 To DataInfo.Len - 1
            'コマンドの頭のマスク数値
            '"."以外の位置を１セットする
            Wk = Data.Substring(j, 1)
            If Wk <> "." Then
                Uint16Mask = Uint16Mask Or Index
                Temp += Wk
            Else
                Temp += "0"
            End If
            Index = Index << 1
        Next
        Data = m_CjobComm.Reverse(Temp)         '逆に並べていたJOBデータを元に戻す

        Uint16Data = Convert.ToInt32(Data, 2)           '数値に変換する。

        ReDim RetDataAry(3)
        ReDim RetMaskAry(3)
        ReDim RetMaskVal(3)

        ' With Len 1 and the example above, Val(0)=4 and Val(1)=5: data bytes come first, then
        ' mask bytes.
        RetDataAry = BitConverter.GetBytes(Uint16Data)
        RetMaskVal = BitConverter.GetBytes(Uint16Mask)
        If Len = 1 Then
            Val(0) = RetDataAry(0)
            Val(1) = RetMaskVal(0)
        Else
            Val(0) = RetDataAry(0)
            Val(1) = RetDataAry(1)
            Val(2) = RetMaskVal(0)
            Val(3) = RetMaskVal(1)
        End If

    End Sub

    ''' <summary>
    ''' 軸データの編集
    ''' </summary>
    ''' <param name="Data">データ内容</param>
    ''' <param name="DataInfo">編集設定情報</param>
    ''' <param name="OffSet">データ位置</param>
    ''' <param name="Val">バイナリデータ</param>
    ''' <returns>True=編集成功,False=編集NG</returns>
    ''' <remarks></remarks>
    Private Function AxisData(ByVal Data As String, ByVal DataInfo As ClsJobDefine.DATA_INFO, ByRef OffSet As Integer, ByRef Val() As Byte) As Boolean
        Dim ErrMsg As String
        Dim Wk As String
        Dim [Class] As ClsRbtData
        Dim ExtNo As Integer
        Dim AxisIndex As Integer
        Dim Ret As Boolean

        Wk = ""
        [Class] = New ClsRbtData
        ExtNo = 0
        ' AxisIndex and ExtNo identify the axis. A negative index throws with the field type in
        ' the message.
        AxisIndex = [Class].GetRbtExtIndex(DataInfo.Dtype, ExtNo)
        If AxisIndex < 0 Then
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_01")             'コマンド情報種別取得NG
            ErrMsg += vbNewLine & "(" & DataInfo.Dtype & ")"
            Throw New Exception(ErrMsg)
        End If

        Ret = False
        If (m_AxisUm And ExtNo) Then                    '単位μmの軸
            Ret = True
        End If

        ' "*" returns before CNTL is touched, so the axis keeps its bit.
        If Data.IndexOf("*") >= 0 Then                  '軸データが指定なし
            Return Ret
        End If

        If Data.IndexOf("(") >= 0 Then                  'CNTLの指定為used
            ' A value in parentheses clears this axis's bit. The XOR only runs when the bit is
            ' set, so it never sets the bit back.
            If (m_Cntl And ExtNo) <> 0 Then
                m_Cntl = m_Cntl Xor ExtNo
            End If
        End If
        Data = Data.Replace("(", "")
        Data = Data.Replace(")", "")

        ' "---" returns after the CNTL change, leaving the position bytes empty.
        If Data.IndexOf("---") >= 0 Then                'ポジションが指定なし
            Return Ret
        End If

        Dim RunCnt As Integer = 0

        ' From index 6 upward, the field repeats once per position, and OffSet picks the slot. For
        ' example, PosiCnt 3 with RunCnt 1 and no run axis gives 2, so OffSet is 1 times Size.
        If AxisIndex >= 6 Then                      '座標、速度、加速度、減速度？
            Dim PosiCnt As Integer = [Class].ExtPosCnt(m_AxisUm, ExtNo)       '対象軸のポジション数を取得

            If PosiCnt = 0 Then
                Ret = False
            Else
                RunCnt = [Class].GetRunCnt(m_AxisUm)          '走行軸数を取得
                If Not m_RunAxis Then
                    PosiCnt = PosiCnt - RunCnt
                End If
                OffSet = (PosiCnt - 1) * DataInfo.Size           '走行軸でないときはポジションの位置をずらす
            End If
        Else
            OffSet = 0
        End If

        Call GetFormData(Data, DataInfo.Len, Val)            '数値の場合

        Return Ret

    End Function

    ''' <summary>
    ''' PB300の職人モードを編集
    ''' フォーマットがREG(MP300アドレス)を　0bitは0尾編集かを調べて
    ''' 対象範囲のビットを1にする
    ''' </summary>
    ''' <param name="Reg"></param>
    ''' <param name="DataInfo"></param>
    ''' <param name="Val"></param>
    ''' <remarks></remarks>
    Private Sub RegElement(ByVal Reg As String, ByVal DataInfo As ClsJobDefine.DATA_INFO, ByRef Val() As Byte)
        Dim ErrMsg As String
        Dim RegVal As Integer               'レジスタ値
        Dim Bd() As Byte

        If DataInfo.Size <> 4 Then
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")             'データサイズエラー
            Throw New Exception(ErrMsg)
        End If

        ' The binary text is shifted left one bit. For example, "101" gives 5, shifted to 10, so
        ' Val(0)=10 and Val(1)=0, while bytes 2 and 3 are set to 255.
        RegVal = Convert.ToInt32(Reg, 2)
        RegVal = RegVal << 1
        ReDim Bd(3)
        Bd = System.BitConverter.GetBytes(RegVal)

        'Val()内の"0"にJOBに表示されいる"00FF00CC"の"CC"部にREG値を設定する。
        Val(0) = Bd(0)
        Val(1) = Bd(1)
        Val(2) = 255
        Val(3) = 255

    End Sub


    ''' <summary>
    ''' バイナリジョブの作成
    ''' </summary>
    ''' <param name="CmdNo">コマンド番号</param>
    ''' <param name="TypeNo">タイプ</param>
    ''' <remarks></remarks>
    Private Sub SetJobSize(ByVal CmdNo As Byte, ByVal TypeNo As Byte)

        ' Position rows only add their m_PointNow bytes to the sum and to m_PointSize. They get no
        ' record header, do not change m_PreSize, and do not count as steps.
        If CmdNo = &H7F Then    'ポジションデータの場合
            For intI As Integer = 0 To m_PointNow - 1
                m_Sum += m_Data(intI)
            Next
            m_PointSize += m_PointNow
        Else
            m_Data(0) = m_PreSize
            ' The fixed part is counted here, so 12 field bytes give a record size of 17.
            m_NowSize += 5      'サイズを単純にステップNo,ジョブサイズとコマンドコードと対象分類のサイズも加える。
            m_Data(1) = m_NowSize
            m_Data(2) = CmdNo
            m_Data(3) = TypeNo
            m_PreSize = m_NowSize

            m_JobSize += m_NowSize
            m_StepCnt += 1
            ' The sum covers the whole record, including the four header bytes just set.
            For j As Integer = 0 To m_NowSize - 1
                m_Sum += m_Data(j)
            Next
        End If

    End Sub


    ''' <summary>
    ''' バイナリファイルを作成
    ''' </summary>
    ''' <param name="File">出力ファイル名</param>
    ''' <param name="FileNew">True=新規作成,False=既存へ追加</param>
    ''' <param name="Len">Bd=のサイズ</param>
    ''' <param name="Bd">出力バイナリデータ</param>
    ''' <returns>True=作成成功,False=作成NG</returns>
    ''' <remarks></remarks>
    Private Function WriteBin(ByVal File As String, ByVal FileNew As Boolean, ByVal Len As Integer, _
                              ByVal Bd() As Byte) As Boolean
        Dim RetVal As Boolean
        Dim fm As FileMode

        RetVal = True
        If FileNew Then
            fm = FileMode.Create
        Else
            fm = FileMode.Open
        End If
        Try
            ' With FileMode.Open the file must already exist. Seeking to the end makes every call
            ' an append of the first Len bytes of Bd.
            Using fs As New FileStream(File, fm, FileAccess.Write)
                fs.Seek(0, SeekOrigin.End)          'fsの末尾に移動
                fs.Write(Bd, 0, Len)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetVal = False
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' JOBの開始終了アドレスとチェック情報を作成する。
    ''' </summary>
    ''' <param name="Data">JOBヘッダ情報</param>
    ''' <remarks></remarks>
    Private Sub SetAddrSum(ByRef Data() As Byte)
        Dim Bd(3) As Byte
        Dim Sa As Integer
        Dim Ed As Integer
        Dim Ea As Integer

        '取得したデータをバイナリにて転送
        '始めにアドレスの生成を行う
        Bd = System.BitConverter.GetBytes(m_StepCnt)
        ' Header layout: step count at 10 (2 bytes), job size at 60, end address at 64, low sum
        ' byte at 71, block count at 4 and last-block byte count at 6.
        Call m_CjobComm.ArraySet(10, 2, Bd, Data)   'ステップ数

        Bd = System.BitConverter.GetBytes(m_JobSize)
        Call m_CjobComm.ArraySet(60, 4, Bd, Data)   'ジョブの全サイズ(ポジションサイズは含まず)

        Ed = m_JobSize + m_PointSize - 1            '終了アドレス
        Bd = System.BitConverter.GetBytes(Ed)
        Call m_CjobComm.ArraySet(64, 4, Bd, Data)   'ジョブの末尾のアドレス
        '00H/の(開始から終了までの)加算を指定無しとする
        Bd = System.BitConverter.GetBytes(m_Sum)
        Data(71) = Bd(0)                            '加算データ

        ' Counts 256-byte blocks, rounding up. For example, 560 bytes give Sa 3 and Ea 48; exactly
        ' 512 bytes give Sa 2 and Ea 256.
        Sa = (m_JobSize + m_PointSize) \ 256        '開始アドレス
        Ea = (m_JobSize + m_PointSize) Mod 256      '終了アドレス
        If Ea <> 0 Then
            Sa += 1                                 'jobファイルの総サイズ / C000
        Else
            Ea = 256
        End If

        Bd = System.BitConverter.GetBytes(Sa)
        Call m_CjobComm.ArraySet(4, 2, Bd, Data)    'jobファイルの総サイズ / C000

        Bd = System.BitConverter.GetBytes(Ea)
        Call m_CjobComm.ArraySet(6, 2, Bd, Data)    'jobファイルの総サイズ % C000

    End Sub

    ''' <summary>
    ''' ジョブ情報を作成する。
    ''' </summary>
    ''' <param name="CmdFile">コマンドの情報のファイル</param>
    ''' <param name="JobFile">ジョブ情報のファイル</param>
    ''' <returns>True=作成OK,False作成NG</returns>
    ''' <remarks></remarks>
    Private Function CmdToJob(ByVal CmdFile As String, ByVal JobFile As String) As Boolean
        Dim RetVal As Boolean = True
        Dim DataVal(255) As Byte
        Dim Len As Integer

        Try
            Using fs1 As New FileStream(JobFile, FileMode.Open, FileAccess.Write)
                fs1.Seek(0, SeekOrigin.End)          'fs1の末尾に移動

                Using fs2 As New FileStream(CmdFile, FileMode.Open, FileAccess.Read)
                    Do
                        ' Copies in 256-byte chunks until a short read. A non-zero remainder is
                        ' then padded with zeros up to 256, so 300 bytes of records get 212 pad
                        ' bytes. A length that is an exact multiple of 256 gets none.
                        Len = fs2.Read(DataVal, 0, 256)
                        fs1.Write(DataVal, 0, Len)
                    Loop Until Len < 256
                    If Len Then
                        Len = 256 - Len
                        Call m_CjobComm.ArrayClear(0, DataVal)
                        fs1.Write(DataVal, 0, Len)
                    End If

                End Using

            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & JobFile, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return RetVal

    End Function

End Class
