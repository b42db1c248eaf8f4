''' <summary>
''' Turns a job's list of definition entries into one space-separated parameter string, which is
''' read afterwards through GetParam. DefToText first reads the job header through ClsRbtHdBin to
''' get the axis mask that AxisData needs, then DataProc appends a name token and a data token for
''' each entry, in list order. DataForm chooses the formatting from the entry's Dtype string, and
''' SetData and SetCmdData turn the entry's Def text into a number or into command bytes. Any Dtype
''' not listed is looked up as an axis through ClsRbtData. Errors inside DataProc are raised as
''' exceptions and reported by DefToText as a False result.
''' </summary>
Public Class ClsDefToText
    Private m_CRbtData As ClsRbtData
    Private m_Ctext As ClsToText
    Private m_DataInfo As List(Of ClsJobDefine.DATA_INFO) = New List(Of ClsJobDefine.DATA_INFO)
    Private m_AxisUm As Integer 'Data target
    ''' <summary>
    ''' Equals m_AxisUm Or KYOUJI_CNTL, so the KYOUJI_CNTL bits are always set; AxisData tests each
    ''' axis bit against it.
    ''' </summary>
    Private m_CntlData As Integer
    ''' <summary>
    ''' Built by DataProc; holds a partial string if an exception stopped it.
    ''' </summary>
    Private m_CmdParam As String
    Private m_CjobComm As New ClsJobEditCmm
    ''' <summary>取得</summary>
    ''' <remarks>Get m_CmdParam</remarks>
    Public ReadOnly Property GetParam As String
        Get
            Return m_CmdParam
        End Get
    End Property
    ''' <summary>取得</summary>
    ''' <remarks>Get m_AxisUm</remarks>
    Public ReadOnly Property GetAxisInfo As Integer
        Get
            Return m_AxisUm
        End Get
    End Property
    ''' <summary>定義文字列作成</summary>
    ''' <param name="Header">ヘッダファイルパス(Job Header)</param>
    ''' <param name="DataInfo">JOB定義(ClsJobDefine)</param>
    ''' <returns>True-成功</returns>
    Public Function DefToText(ByVal Header As String, ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Boolean
        ' New helper objects are made on every call, so no formatting state carries over from one
        ' job to the next.
        m_CRbtData = New ClsRbtData
        m_Ctext = New ClsToText
        m_Ctext.Initial()
        'Axis info.
        Dim bRet As Boolean = GetAxisUm(Header)
        If Not bRet Then
            Return bRet
        End If
        m_DataInfo = DataInfo
        '定義名取得(ヘッダ、パラメータ)
        m_CmdParam = ""
        ' Any exception from DataProc, including its own for a bad name or an unknown axis, is
        ' shown with text from GetExceptStr and gives False.
        Try
            DataProc()
        Catch ex As Exception
            Dim Message As String = ex.Message + vbCrLf
            Message = Message + "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>軸情報取得</summary>
    ''' <param name="Header">ヘッダーファイル(Job Header)</param>
    ''' <returns>True-成功</returns>
    Public Function GetAxisUm(ByVal Header As String) As Boolean
        Dim Buff(255) As Byte
        m_CjobComm.ArrayClear(0, Buff)
        Dim oHd As New ClsRbtHdBin
        Dim bRet As Boolean = oHd.CrtHeader(Header, Buff)
        If Not bRet Then
            Return bRet
        End If
        m_AxisUm = oHd.GetAxisUm
        m_CntlData = (m_AxisUm Or KYOUJI_CNTL)
        Return True
    End Function
    ''' <summary>定義名からテキスト作成</summary>
    Private Sub DataProc()
        Dim Prm As String = ""
        Dim msg As String = ""

        ' Each entry adds two tokens, each after a space, and empty tokens are kept, so double
        ' spaces inside mark empty fields; only the ends are trimmed. Example: entry A with data
        ' 5, then entry B without DisData, gives " A 5 B " and finally "A 5 B".
        For i As Integer = 0 To m_DataInfo.Count - 1
            '定義名
            If String.IsNullOrEmpty(m_DataInfo(i).DisName) Then
                Prm = ""
            Else
                Prm = m_DataInfo(i).Name
            End If
            ' Checked for every token, including an empty one.
            If Not m_CjobComm.ChkUseChar(Prm) Then
                msg = ClsResource.Instance.GetString("CJ_ToText_05")
                msg = msg + vbCrLf + "(" + Prm + ")"
                Throw New Exception(msg)
            End If
            m_CmdParam += " " + Prm
            'パラメータ
            If String.IsNullOrEmpty(m_DataInfo(i).DisData) Then
                Prm = ""
            Else
                If m_DataInfo(i).Pos < 0 Then '全角,User Frame
                    Prm = ""
                Else
                    Prm = DataForm(m_DataInfo(i))
                End If
            End If
            m_CmdParam += " " + Prm
        Next
        '前後にスペース
        m_CmdParam = m_CmdParam.Trim()
    End Sub
    ''' <summary>データ加工</summary>
    ''' <param name="DataInfo">表示データ情報</param>
    ''' <returns>文字列</returns>
    Private Function DataForm(ByVal DataInfo As ClsJobDefine.DATA_INFO) As String
        Dim iData As Object = Nothing
        Dim Str As String = ""
        Dim Cmd(255) As Byte
        m_CjobComm.ArrayClear(0, Cmd)
        m_Ctext.CheckLen(DataInfo.Len)
        'データタイプ別処理
        Select Case DataInfo.Dtype
            ' Numeric types go through SetData. When a PullDown list is given, it maps the value
            ' to its entry text instead of a number.
            Case "UN", "N", "UN_AX", "N_SPD", "UN_RP"
                SetData(DataInfo, iData)
                If Not String.IsNullOrEmpty(DataInfo.PullDown) Then
                    Str = m_Ctext.PullDownChg(iData, DataInfo.PullDown)
                Else
                    Str = m_CjobComm.FormatVal(DataInfo.Len, iData)
                End If
            Case "UN_CN", "UN_P"
                SetData(DataInfo, iData)
                Str = m_Ctext.NumFormat(iData, DataInfo.Len)
            Case "UB", "B", "UB_SP"
                SetData(DataInfo, iData)
                ' Base-2 text of the value from SetData, e.g. 5 gives "101", which is then aligned
                ' to Len by DegitAlign. The hex case below works the same way, e.g. 255 gives
                ' "ff".
                Str = Convert.ToString(iData, 2)
                Str = m_Ctext.DegitAlign(Str, DataInfo.Len)
            Case "UH", "H"
                SetData(DataInfo, iData)
                Str = Convert.ToString(iData, 16)
                Str = m_Ctext.DegitAlign(Str, DataInfo.Len)
            Case "UC", "C" '現在情報
                Str = ""
            ' These two types work on the 256-byte command image instead, which SetCmdData fills
            ' at the entry's Pos.
            Case "U_PM"
                SetCmdData(DataInfo, Cmd)
                Str = m_Ctext.PatternMask(Cmd, DataInfo)
            Case "UB_REG"
                SetCmdData(DataInfo, Cmd)
                Str = m_Ctext.RegElement(Cmd, DataInfo)
            ' Any other Dtype is treated as an axis name; an unknown one makes AxisData throw.
            Case Else '軸情報
                Str = AxisData(DataInfo)
        End Select
        Return Str
    End Function
    ''' <summary>計算</summary>
    ''' <param name="DataInfo">表示データー情報</param>
    ''' <param name="Val">計算値</param>
    Private Sub SetData(ByVal DataInfo As ClsJobDefine.DATA_INFO, ByRef Val As Object)
        Dim Tmp As String = DataInfo.Def
        ' An empty Def counts as 0. Whether Len contains a dot decides the type: "4" parses Def as
        ' Int32 and "4.1" as Double. A Len with more than one dot leaves Val Nothing, and text
        ' that cannot be parsed throws.
        If String.IsNullOrEmpty(Tmp) Then
            Tmp = "0"
        End If
        Dim Ar() As String = Split(DataInfo.Len, ".")
        If Ar.Length = 1 Then
            Val = Int32.Parse(Tmp)
        ElseIf Ar.Length = 2 Then
            Val = [Double].Parse(Tmp)
        End If
    End Sub
    ''' <summary>計算</summary>
    ''' <param name="DataInfo">表示データー情報</param>
    ''' <param name="Cmd">計算値</param>
    Private Sub SetCmdData(ByVal DataInfo As ClsJobDefine.DATA_INFO, ByRef Cmd() As Byte)
        Dim Val As String = DataInfo.Def
        If String.IsNullOrEmpty(Val) Then
            Val = "0"
        End If
        ' Size 2 stores Def as one byte plus a zero byte. Size 4 stores it as an Int16 in
        ' BitConverter order plus two zero bytes, e.g. "300" at Pos 10 fills bytes 10 and 11 with
        ' its two bytes and sets bytes 12 and 13 to zero. Other sizes leave Cmd all zero, and
        ' values out of range for Byte or Int16 throw.
        If DataInfo.Size = 2 Then
            Cmd(DataInfo.Pos) = Byte.Parse(Val)
            Cmd(DataInfo.Pos + 1) = 0
        ElseIf DataInfo.Size = 4 Then
            Dim Ret = Int16.Parse(Val)
            Dim Num() As Byte = BitConverter.GetBytes(Ret)
            Cmd(DataInfo.Pos) = Num(0)
            Cmd(DataInfo.Pos + 1) = Num(1)
            Cmd(DataInfo.Pos + 2) = 0
            Cmd(DataInfo.Pos + 3) = 0
        End If
    End Sub
    Private Function AxisData(ByVal DataInfo As ClsJobDefine.DATA_INFO) As String
        Dim iVal As Integer = 0
        Dim iIdx = m_CRbtData.GetRbtExtIndex(DataInfo.Dtype, iVal)
        ' A negative index means ClsRbtData does not know the Dtype as an axis; the exception
        ' carries the resource text and the type name.
        If iIdx < 0 Then
            Dim Msg = ClsResource.Instance.GetString("CJ_ToText_01")
            Msg = Msg + vbCrLf + "(" + DataInfo.Dtype + ")"
            Throw New Exception(Msg)
        End If
        Dim iData As Object = Nothing
        SetData(DataInfo, iData)
        Dim Str As String = m_CjobComm.FormatVal(DataInfo.Len, iData)
        ' An axis whose bit iVal is not set in m_CntlData is shown as "---" instead of its value.
        If (m_CntlData And iVal) = 0 Then
            Str = "---"
        End If
        ' The = comparison binds tighter than And, so this applies only when the axis bit was
        ' absent and KYOUJI_CNTL has a set bit, which gives "(---)".
        If (m_CntlData And KYOUJI_CNTL And (m_CntlData And iVal) = 0) Then
            Str = "(" + Str + ")"
        End If
        Return Str
    End Function
End Class
