''' <summary>
''' Turns binary robot job command records into display lines. Each record's command and type codes
''' select a list of item definitions from ClsJobDefine, and each item is formatted according to its
''' type into a name field and a value field on one line. Initial must run first to bind the
''' definition source and clear the results, then SetHeader loads the axis word that axis-dependent
''' items need. After that, each BinToText call adds one line to the step list or, for point
''' records, to the point list. The control word read from the record's UN_CN item and the header
''' axis word are shared state that AxisData and SetSpStr consult to mark disabled or excluded axes.
''' </summary>
Public Class ClsToText

    Private m_CJobDef As ClsJobDefine
    Private m_CRbtData As ClsRbtData
    Private m_AxisInfo As Integer
    Private m_CntlFlg As Boolean
    ''' <summary>
    ''' Control word taken from the record's UN_CN item; its KYOUJI_CNTL bits and its per-axis bits
    ''' decide the "*" and bracket marks.
    ''' </summary>
    Private m_CntlData As Integer
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    ''' <summary>
    ''' Item definitions for the current record, replaced by each GetDefineSem call and walked in
    ''' order by DataProc.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    ''' <summary>
    ''' Line being built for the current record: the command and type names, then a name field and a
    ''' data field for each item.
    ''' </summary>
    Private m_CmdCond As String
    Private m_TextList As New List(Of String)
    Private m_PointList As New List(Of String)
    Private m_MultiPosi As Boolean
    ''' <summary>
    ''' False when the current definition has no N_R item; AxisData then subtracts the running-axis
    ''' count from position slots.
    ''' </summary>
    Private m_RunAxis As Boolean
    ''' <summary>
    ''' Largest DisColum seen since Initial; -1 means no item has been processed yet.
    ''' </summary>
    Private m_ColumMax As Integer
    Private m_CjobComm As New ClsJobEditCmm

    Public ReadOnly Property GetSetpCnt() As Integer
        Get
            Return m_TextList.Count
        End Get
    End Property

    Public ReadOnly Property GetPointCnt() As Integer
        Get
            Return m_PointList.Count
        End Get
    End Property

    Public ReadOnly Property GetColumMax() As Integer
        Get
            Return m_ColumMax
        End Get
    End Property

    ''' <summary>
    ''' Must run before SetHeader and BinToText, because both use the definition instance and robot
    ''' data object set here; it also empties both result lists.
    ''' </summary>
    Public Sub Initial()

        m_CJobDef = ClsJobDefine.Instance
        m_CRbtData = New ClsRbtData

        m_TextList.Clear()

        m_PointList.Clear()

        m_ColumMax = -1

    End Sub

    '軸情報設定
    Public Sub SetHeader(ByVal Bd As Byte())

        '軸情報取得処理
        Call m_CRbtData.SetHeader(Bd)

        ' Axis word from the header; AxisData and SetSpStr test single bits of it, and GetRunCnt
        ' and ExtPosCnt derive position slots from it.
        m_AxisInfo = m_CRbtData.GetAxis

    End Sub

    ''' <summary>
    ''' Returns False and adds nothing when no definition exists or when formatting throws; the
    ''' error is shown in a message box. Bytes 2 and 3 of Cmd are the command and type codes, but
    ''' with Point set the fixed definition (&amp;H7F, 0) is used and the line goes to the point
    ''' list.
    ''' </summary>
    Public Function BinToText(ByVal Cmd As Byte(), Optional Point As Boolean = False) As Boolean

        Dim Ret As Boolean

        m_CntlFlg = False

        m_CmdCond = ""

        If Point = False Then
            Ret = m_CJobDef.GetDefineSem(Cmd(2), Cmd(3), m_CmdInfo, m_DataInfo)
        Else
            Ret = m_CJobDef.GetDefineSem(&H7F, 0, m_CmdInfo, m_DataInfo)
        End If

        If Ret = False Then
            Return Ret
        Else
            ' Command &H39 records carry no item data, so only the names are recorded.
            If Point = False AndAlso Cmd(2) = &H39 Then
                m_TextList.Add(m_CmdInfo.CmdName & " " & m_CmdInfo.TypeName)
                Return True
            End If
        End If

        Dim Index As Integer

        ' The control word is read before any item is formatted, because axis items that come
        ' before the UN_CN item in definition order still need it.
        Index = m_DataInfo.FindIndex(Function(n) n.Dtype = "UN_CN")
        If Index >= 0 Then
            m_CntlFlg = True
            m_CntlData = CInt(m_CRbtData.GetValue(Cmd, m_DataInfo.Item(Index)))
        End If

        m_RunAxis = True
        Index = m_DataInfo.FindIndex(Function(n) n.Dtype = "N_R")
        If Index < 0 Then
            m_RunAxis = False
        End If


        Dim CDataInfo As New ClsDataInfo

        m_MultiPosi = CDataInfo.MultiPosChk(m_DataInfo)


        If m_MultiPosi = True Then
            ' When the definition holds several positions, item offsets are recomputed from the
            ' robot's position size before any bytes are read.
            CDataInfo.SetDataPosition(m_CRbtData.GetPosSize, m_DataInfo)
        End If


        Call SetCmdType()

        ' A failure anywhere in item formatting discards the partial line, so a record adds either
        ' a complete line or none.
        Try
            Call DataProc(Cmd)

            If Point = False Then
                m_TextList.Add(m_CmdCond)
            Else
                m_PointList.Add(m_CmdCond)
            End If

        Catch ex As Exception
            Dim Msg As String

            Msg = ex.Message & vbCrLf
            Msg = Msg & "(" & m_CjobComm.GetExceptStr(ex.StackTrace) & ")"

            MessageBox.Show(Msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try

        Return Ret

    End Function

    '指令名称、タイプ名称の設定（指令条件）
    Private Sub SetCmdType()

        ' Starts the line as the command name, one space and the type name; for example "A" and
        ' "B" give "A B".
        Dim Str As String

        m_CmdCond = m_CmdInfo.CmdName & " "

        Str = m_CmdInfo.TypeName
        m_CmdCond &= Str

    End Sub

    '階層構造はバイナリから取り出してくるのにスキップするだけ
    '歩行以降が不要なデータについては不要なPointに割り込まないようにスキップする事ここで対応
    Private Sub DataProc(ByVal Cmd As Byte())

        ' Every item appends exactly two space-prefixed fields, a name and a value, even when
        ' either is empty. For example, "A B" with items (V, 100) and (no name, no data) becomes
        ' "A B V 100" followed by two spaces.
        Dim DisName As String
        Dim Disdata As String
        Dim ErrMsg As String

        DisName = ""
        Disdata = ""
        ErrMsg = ""

        For i = 0 To m_DataInfo.Count - 1

            ' The name is shown only when DisName is non-empty; DisName acts as the switch and
            ' Name supplies the text.
            If String.IsNullOrEmpty(m_DataInfo(i).DisName) = True Then
                DisName = ""
            Else
                DisName = m_DataInfo(i).Name
            End If

            ' A name that fails the character check aborts the whole record through BinToText's
            ' handler.
            If m_CjobComm.ChkUseChar(DisName) = False Then
                ErrMsg = ClsResource.Instance.GetString("CJ_ToText_05")
                ErrMsg &= vbCrLf & "(" & DisName & ")"
                Throw New Exception(ErrMsg)
            End If

            m_CmdCond &= " " & DisName

            If String.IsNullOrEmpty(m_DataInfo(i).DisData) = True Then
                Disdata = ""
            Else

                ' Items with a negative Pos have no bytes in the record and display as an empty
                ' field.
                If m_DataInfo.Item(i).Pos >= 0 Then
                    Disdata = DataForm(Cmd, m_DataInfo.Item(i))
                Else
                    Disdata = ""
                End If

            End If

            ' Updates the control word in definition order, so with several UN_CN items, later
            ' axis items see the most recent one.
            If m_DataInfo.Item(i).Dtype = "UN_CN" Then
                m_CntlData = CInt(m_CRbtData.GetValue(Cmd, m_DataInfo.Item(i)))
            End If

            m_CmdCond = m_CmdCond & " " & Disdata

            If m_DataInfo(i).DisColum > m_ColumMax Then
                m_ColumMax = m_DataInfo(i).DisColum
            End If

        Next

    End Sub

    '定義情報によるデータ編集処理
    Private Function DataForm(ByVal Cmd As Byte(), ByVal DataInfo As ClsJobDefine.DATA_INFO) As String

        ' Formats one item by its Dtype code. CheckLen first rejects a malformed Len so that every
        ' branch can parse it, and unlisted type codes are treated as axis identifiers and sent to
        ' AxisData.
        Dim Data As Object

        Dim DispStr As String

        DispStr = ""

        '桁数チェック
        Call CheckLen(DataInfo.Len)


        Select Case DataInfo.Dtype

            Case "UN", "N", "UN_AX", "N_SPD", "UN_RP"   '数字のみ

                Data = m_CRbtData.GetValue(Cmd, DataInfo)

                ' With a pull-down name, the raw value is replaced by its display label when one
                ' matches.
                If String.IsNullOrEmpty(DataInfo.PullDown) = False Then
                    DispStr = PullDownChg(Data, DataInfo.PullDown)
                Else
                    DispStr = NumFormat(Data, DataInfo.Len)
                End If

            Case "UN_CN", "UN_P" '数字のみ

                Data = m_CRbtData.GetValue(Cmd, DataInfo)

                DispStr = NumFormat(Data, DataInfo.Len)

            Case "UB", "B", "UB_SP"

                Data = m_CRbtData.GetValue(Cmd, DataInfo)

                ' Binary digits, zero-padded or cut to Len's whole digits: value 5 with Len "8"
                ' gives "101", then "00000101".
                DispStr = Convert.ToString(Data, 2)

                DispStr = DegitAlign(DispStr, DataInfo.Len)

                If DataInfo.Dtype = "UB_SP" Then
                    DispStr = SetSpStr(DispStr, DataInfo.Len)
                End If

            Case "UH", "H"

                Data = m_CRbtData.GetValue(Cmd, DataInfo)

                ' Lowercase hex aligned the same way: 255 with Len "4" gives "ff", then "00ff".
                DispStr = Convert.ToString(Data, 16)

                DispStr = DegitAlign(DispStr, DataInfo.Len)

            Case "UC", "C"

                DispStr = m_CRbtData.Byte2String(Cmd, DataInfo.Pos, DataInfo.Size)

                ' Spaces become Chr(2) so that a text value adds no extra field separators to the
                ' space-joined line.
                DispStr = DispStr.Replace(" ", Chr(&H2))

            Case "U_PM"

                DispStr = PatternMask(Cmd, DataInfo)

            Case "UB_REG"

                DispStr = RegElement(Cmd, DataInfo)

            Case Else    'NaN

                DispStr = AxisData(Cmd, DataInfo)

        End Select

        Return DispStr

    End Function

    ''' <summary>
    ''' Accepts Len as "W" or "W.D" with non-negative integers once spaces are removed, and an empty
    ''' Len counts as "0". More than one dot or a part that is not an integer, such as "3.a" or
    ''' "3.", throws with Len in the message.
    ''' </summary>
    Public Sub CheckLen(ByVal Len As String)

        Dim DigPnt As String
        Dim ErrFlg As Boolean
        Dim ErrMsg As String
        Dim IntVal As Integer

        DigPnt = DecPoint(Len)

        ErrFlg = False

        'フォーマットチェック
        Dim Data() As String

        Data = Split(DigPnt, ".")

        If Data.Length >= 3 Then
            ErrFlg = True
        End If

        For i As Integer = 0 To Data.Length - 1

            If Integer.TryParse(Data(i), IntVal) = False Then
                ErrFlg = True
            Else
                If IntVal < 0 Then
                    ErrFlg = True
                End If
            End If

        Next

        If ErrFlg = True Then
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_03")
            'Len文字列編集エラー
            ErrMsg &= vbCrLf & "(" & Len & ")"

            Throw New Exception(ErrMsg)
        End If

    End Sub

    ''' <summary>
    ''' GetRbtExtIndex returns a zero-based index for the type code and sets AxID, which is then
    ''' used as a bit mask against the axis and control words. Index values below 6 are read at the
    ''' item's own offset, while higher ones are position entries. A record without a UN_CN item
    ''' throws.
    ''' </summary>
    Private Function AxisData(ByVal Cmd As Byte(), ByVal DataInfo As ClsJobDefine.DATA_INFO) As String

        Dim DispStr As String
        Dim ChkAxis As Integer
        Dim AxID As Integer
        Dim AxisFlg As Integer
        Dim Ret As Integer
        Dim Data As Object


        DispStr = ""


        AxisFlg = 0

        '軸識別ID　対象軸へ変換
        Ret = m_CRbtData.GetRbtExtIndex(DataInfo.Dtype, AxID)	'軸識別IDの識別ID取得(0始まり)
        If Ret < 0 Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_01")
            ErrMsg &= vbCrLf & "(" & DataInfo.Dtype & ")"

            Throw New Exception(ErrMsg)
        End If

        '制御軸に指定されているかのチェック
        If m_CntlFlg = False Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_02")

            Throw New Exception(ErrMsg)
        End If

        Dim All As Integer

        All = 0

        '位置以外のデータ処理
        If Ret < 6 Then

            Data = m_CRbtData.GetValue(Cmd, DataInfo)

        Else
            '位置データの有効数
            ChkAxis = m_CRbtData.ExtPosCnt(m_AxisInfo, AxID)

            ' A slot count of zero means the axis has no stored position, so it is shown as 0.
            If ChkAxis = 0 Then
                Data = 0
            Else
                '走行軸数取得
                All = m_CRbtData.GetRunCnt(m_AxisInfo)

                '走行軸を含めない場合は、先に走行軸数を差し引く
                If m_RunAxis = False Then
                    ' For example, slot 3 with one running axis and no N_R item becomes slot 2, so
                    ' the read starts Size bytes past the item's Pos.
                    ChkAxis = ChkAxis - All
                End If

                '多点時のデータオフセット設定
                DataInfo.Pos += (ChkAxis - 1) * DataInfo.Size

                Data = m_CRbtData.GetValue(Cmd, DataInfo)

            End If

        End If

        ' The number is formatted first and then overridden: "---" when the header lacks the axis
        ' bit, and "*" when the control word has no KYOUJI_CNTL bits.
        DispStr = NumFormat(Data, DataInfo.Len)

        '軸有効データの識別
        If (m_AxisInfo And AxID) <> 0 Then

            Dim cntlflg As Integer

            cntlflg = m_CntlData And KYOUJI_CNTL

            If cntlflg = 0 Then
                DispStr = "*"
            End If

        Else
            DispStr = "---"
        End If


        '除外されていれば括弧をつける
        If ((m_CntlData And KYOUJI_CNTL) And (((m_CntlData And AxID) = 0))) <> 0 Then
            ' Brackets mark an axis excluded from control, meaning KYOUJI_CNTL bits are set but
            ' the axis bit is clear in the control word. VB's True is -1, so And-ing it with the
            ' masked word keeps those bits.
            DispStr = "(" & DispStr & ")"
        End If

        Return DispStr

    End Function

    ''' <summary>
    ''' Looks up Val's text in the table that GetPullDownSem returns in Data, where row 1 holds
    ''' stored values and row 0 their labels. The last matching column wins, and with no match or an
    ''' empty label the raw text is returned.
    ''' </summary>
    Public Function PullDownChg(ByVal Val As Object, ByVal Pule As String) As String

        Dim Data(,) As String
        Dim Ret As String
        Dim Val2 As String

        Ret = ""

        Val2 = ""

        If TypeOf (Val) Is String Then
            Val2 = CStr(Val)
        Else
            Val2 = Val.ToString
        End If

        m_CJobDef.GetPullDownSem(Pule, Data)

        'データのサイズを得る
        Dim MaxLen As Integer

        MaxLen = Data.GetLength(1)

        For i As Integer = 0 To MaxLen - 1

            If Data(1, i) = Val2 Then
                Ret = Data(0, i)
            End If

        Next

        If String.IsNullOrEmpty(Ret) = True Then
            Ret = Val2
        End If

        Return Ret

    End Function

    ''' <summary>
    ''' Returns Fix repeated to Len's whole-digit count, with a minimum of three: Len "5.2" gives
    ''' five copies and Len "2" gives three.
    ''' </summary>
    Public Function SetFixStr(ByVal Len As String, ByVal Fix As String) As String

        Dim DigPnt As String
        Dim Ret As String
        Dim Col() As String
        Dim BeforePnt As Integer

        DigPnt = DecPoint(Len)

        Ret = ""
        Col = Split(DigPnt, ".")

        BeforePnt = Integer.Parse(Col(0))

        If BeforePnt < 3 Then
            Ret = New String(Fix, 3)
        Else
            Ret = New String(Fix, BeforePnt)
        End If

        Return Ret

    End Function

    ''' <summary>
    ''' Used for UB_SP items and, like AxisData, needs a UN_CN item. It keeps the aligned bits only
    ''' when bit &amp;H200 of the header axis word is set, showing "*" instead if the control word
    ''' has no KYOUJI_CNTL bits; without that header bit it shows "---".
    ''' </summary>
    Private Function SetSpStr(ByVal Str As String, ByVal Len As String) As String

        Dim ChkAxis As Integer
        Dim Ret As String

        Ret = ""

        '制御軸に指定されているかのチェック
        If m_CntlFlg = False Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_02")
            '制御軸に指定されていません

            Throw New Exception(ErrMsg)
        End If

        Ret = Str

        If (m_AxisInfo And &H200) <> 0 Then

            ChkAxis = m_CntlData And KYOUJI_CNTL

            If ChkAxis = 0 Then
                Ret = "*"
            End If

        Else
            Ret = "---"
        End If


        Return Ret

    End Function

    '表示文字列の取得（インデックス：行No）
    Public Function GetJobText(ByVal Index As Integer) As String

        ' An out-of-range index returns an empty string rather than throwing.
        If Index < 0 Or Index >= m_TextList.Count Then
            Return ""
        End If

        Return m_TextList.Item(Index)

    End Function

    Public Function GetPointText(ByVal Index As Integer) As String

        If Index < 0 Or Index >= m_PointList.Count Then
            Return ""
        End If

        Return m_PointList.Item(Index)

    End Function

    ''' <summary>
    ''' Size must be 2 or 4. The first half holds the data and the second half the mask, each one
    ''' byte or one 16-bit word in machine byte order (little-endian on Windows), as ClsToBin writes them.
    ''' </summary>
    Public Function PatternMask(ByVal Cmd As Byte(), ByVal DataInfo As ClsJobDefine.DATA_INFO) As String

        ' Size 2 reads one byte per half and Size 4 one 16-bit word per half; any other Size
        ' throws. Len is converted with CInt, so it must be a plain integer here.
        Dim Count As Integer
        Dim Bd() As Byte
        Dim Mask As UInt32
        Dim DataBit As UInt32

        Count = CInt(DataInfo.Size / 2)

        If (DataInfo.Size Mod 2) <> 0 Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            '文字数エラー
            Throw New Exception(ErrMsg)
        End If

        If Count = 0 Or Count > 2 Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            '文字数エラー
            Throw New Exception(ErrMsg)
        End If

        ReDim Bd(DataInfo.Size - 1)

        Call m_CjobComm.ByteGet(Cmd, DataInfo.Pos, DataInfo.Size, Bd)

        'データ取得
        Mask = 0
        DataBit = 0

        If Count = 1 Then
            Mask = Bd(0)
            DataBit = Bd(1)
        Else
            Mask = BitConverter.ToUInt16(Bd, 0)
            DataBit = BitConverter.ToUInt16(Bd, 2)
        End If


        ' Mask holds the first half (the data) and DataBit the second (the mask), so they go into
        ' CrtPatarn crosswise.
        Return CrtPatarn(DataBit, Mask, CInt(DataInfo.Len))

    End Function

    ''' <summary>
    ''' Builds 32 characters from bit 0 upward: "1" or "0" where the mask bit is set, "." where it
    ''' is clear. It then reverses them so the highest bit comes first and keeps the last Len
    ''' characters; for example, mask &amp;H0F, data &amp;H05 and Len 4 give "0101".
    ''' </summary>
    Private Function CrtPatarn(ByVal Mask As UInt32, ByVal Data As UInt32, ByVal Len As Integer) As String

        Dim Pattarn As String
        Dim DataBit As Int64

        Pattarn = ""

        DataBit = 1

        For i As Integer = 0 To 31

            If (Mask And DataBit) <> 0 Then
                If (Data And DataBit) <> 0 Then
                    Pattarn &= "1"
                Else
                    Pattarn &= "0"
                End If
            Else
                Pattarn &= "."
            End If

            DataBit = DataBit << 1

        Next

        Pattarn = m_CjobComm.Reverse(Pattarn)

        Return Right(Pattarn, Len)

    End Function

    ''' <summary>
    ''' Reads the first byte (Size 2) or first 16-bit word (Size 4), drops bit 0 by shifting right
    ''' once, and shows the rest in binary aligned to Len. For example, byte &amp;H0A with Len "4"
    ''' gives 5, then "101", then "0101".
    ''' </summary>
    Public Function RegElement(ByVal Cmd As Byte(), ByVal DataInfo As ClsJobDefine.DATA_INFO) As String

        Dim Count As Integer
        Dim Bd() As Byte
        Dim ConvData As UInt32
        Dim Ret As String

        Count = CInt(DataInfo.Size / 2)

        If (DataInfo.Size Mod 2) <> 0 Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            '文字数エラー
            Throw New Exception(ErrMsg)
        End If

        If Count = 0 Or Count > 2 Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            '文字数エラー
            Throw New Exception(ErrMsg)
        End If

        ReDim Bd(DataInfo.Size - 1)

        Call m_CjobComm.ByteGet(Cmd, DataInfo.Pos, DataInfo.Size, Bd)

        'データ取得
        ConvData = 0

        If Count = 1 Then
            ConvData = Bd(0)
        Else
            ConvData = BitConverter.ToUInt16(Bd, 0)
        End If

        ConvData = ConvData >> 1

        Ret = Convert.ToString(ConvData, 2)

        Ret = DegitAlign(Ret, DataInfo.Len)

        Return Ret

    End Function

    'データに小数点を適応する
    Public Function NumFormat(ByVal Data As Object, ByVal Len As String) As String

        ' Len "W" returns the value's own text. Len "W.D" divides by 10^D and prints exactly D
        ' decimals, so 1234 with "5.2" gives "12.34"; W does not limit the width, and a Len with
        ' more dots returns an empty string.
        Dim DigPnt As String
        Dim Ret As String
        Dim Col() As String
        Dim BeforePnt As Integer

        DigPnt = DecPoint(Len)

        Ret = ""
        Col = Split(DigPnt, ".")

        BeforePnt = Integer.Parse(Col(0))

        If Col.Length = 1 Then
            If BeforePnt = 0 Then Return Data.ToString
            Ret = Data.ToString
        End If

        If Col.Length = 2 Then
            Dim AfterPnt As Integer
            Dim Diver As Double
            Dim Val As Double
            Dim Dispform As String

            AfterPnt = Integer.Parse(Col(1))
            Diver = 10 ^ AfterPnt
            Val = CDbl(Data / Diver) 'Len.Afterの数分割る

            Dispform = "0."

            For i As Integer = 0 To AfterPnt - 1
                Dispform += "0"
            Next

            Ret = Val.ToString(Dispform)

        End If

        Return Ret

    End Function

    ''' <summary>
    ''' Removes all spaces from Len and turns an empty result into "0", so callers can always split
    ''' it and parse the whole-digit part.
    ''' </summary>
    Public Function DecPoint(ByVal Len As String) As String

        Dim Str As String
        Dim Ret As String

        Str = Len.Replace(" ", "")

        Ret = Str

        If String.IsNullOrEmpty(Str) = True Then
            Ret = "0"
        End If

        Return Ret

    End Function

    'データを所定の長さに足りない場合、0で埋める関数
    Public Function DegitAlign(ByVal Val As String, ByVal Len As String) As String


        ' Fits Val to exactly W characters, where W is Len's whole part. Shorter values get
        ' leading zeros and longer ones keep their rightmost W characters, so "110011" with Len
        ' "4" gives "0011", and a W of 0 gives an empty string.
        Dim DigPnt As String
        Dim Ret As String
        Dim Col() As String
        Dim BeforePnt As Integer

        DigPnt = DecPoint(Len)

        Ret = ""
        Col = Split(DigPnt, ".")

        BeforePnt = Integer.Parse(Col(0))

        If Val.Length < BeforePnt Then

            Ret = Val.PadLeft(BeforePnt)

            Return Ret.Replace(" ", "0")

        Else
            Return Right(Val, BeforePnt)
        End If

    End Function


End Class
