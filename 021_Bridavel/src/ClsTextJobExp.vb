' Converts a binary robot job file into a comma-separated text file. CnvAndExpJob checks the paths
' and calls TextProc, which reads the first 256-byte block as the header. CmdProc then reads
' variable-length command records until the &H39 end record, and after that the fixed-size
' teaching-point records. BinToText looks up each record's field layout in ClsJobDefine, and
' DataProc and DataForm format the fields into one line that goes to m_TextList or m_PointList.
' JobExport then writes the header line, the command lines and the point lines. m_TextList and
' m_PointList are emptied only in the constructor, so each conversion needs a new instance.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text

Public Class ClsTextJobExp
    ''' <summary>
    ''' Lookup table from the robot type number in the header to the text written in the header
    ''' line; the constructor replaces every Name by index with a resource string, so the order of
    ''' entries matters.
    ''' </summary>
    Private m_RbtName() As ST_RBTNAME = {
        New ST_RBTNAME With {.No = 11, .Name = "地上"},
        New ST_RBTNAME With {.No = 12, .Name = "天吊"},
        New ST_RBTNAME With {.No = 13, .Name = "壁掛"},
        New ST_RBTNAME With {.No = 21, .Name = "地上内蔵"},
        New ST_RBTNAME With {.No = 22, .Name = "天吊内蔵"},
        New ST_RBTNAME With {.No = 23, .Name = "壁掛内臓"},
        New ST_RBTNAME With {.No = 31, .Name = "地上内蔵2"},
        New ST_RBTNAME With {.No = 32, .Name = "天吊内蔵2"},
        New ST_RBTNAME With {.No = 33, .Name = "壁掛内臓2"}
    }
    Private ReadOnly Property RbtName As ST_RBTNAME()
        Get
            Return m_RbtName
        End Get
    End Property
    ''' <summary>
    ''' One No/Name pair of the table that GetRbtName searches.
    ''' </summary>
    Private Structure ST_RBTNAME
        Public No As Integer
        Public Name As String
    End Structure
    ''' <summary>
    ''' Set by CrtRbtHeader while TextProc runs, so it stays empty until a conversion has read a
    ''' header.
    ''' </summary>
    Private m_ExpFileName As String
    Private m_CjobComm As New ClsJobEditCmm
    Public ReadOnly Property GetExpFileName As String
        Get
            Return m_ExpFileName
        End Get
    End Property
    Private m_CJobDef As ClsJobDefine
    ''' <summary>
    ''' Field layout of the record currently being converted, refilled by GetDefineSem for every
    ''' record.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    ''' <summary>
    ''' True when the current record has a "UN_CN" field; AxisData and SetSpStr throw when it is
    ''' False.
    ''' </summary>
    Private m_CntlFlg As Boolean
    ''' <summary>
    ''' Text line being built for the current record: command name, type name, then a name/data pair
    ''' per field.
    ''' </summary>
    Private m_CmdCond As String
    Private m_HeaderInfo As String
    Private m_TextList As New List(Of String)
    Private m_PointList As New List(Of String)
    ''' <summary>
    ''' Value of the current record's "UN_CN" field, tested against KYOUJI_CNTL and against the axis
    ''' bit masks when axis values are displayed.
    ''' </summary>
    Private m_CntlData As Integer
    ''' <summary>
    ''' False when the current record has no "N_R" field; AxisData then subtracts the run axis count
    ''' before choosing an extended-axis position.
    ''' </summary>
    Private m_RunAxis As Boolean
    Private m_MultiPosi As Boolean
    Private m_CRbtData As ClsRbtData
    ''' <summary>
    ''' Axis bit mask from the header, with bit &amp;H200 first and bit &amp;H1 last, as GetAxisUm
    ''' reads it.
    ''' </summary>
    Private m_AxisInfo As Integer
    Private m_Enc As System.Text.Encoding
    ''' <summary>
    ''' ダイアログクラス
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_FrmConfirm As FrmComFirm

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="Enc">エンコード</param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByRef FrmConfirm As FrmComFirm = Nothing, Optional ByVal Enc As Encoding = Nothing)
        ' With FrmConfirm left as Nothing, CnvAndExpJob overwrites an existing output file without
        ' asking.
        m_FrmConfirm = FrmConfirm
        If Enc IsNot Nothing Then
            '指定あれば
            m_Enc = Enc
        Else
            'デフォルトはBOMなしUTF-8
            m_Enc = New System.Text.UTF8Encoding(False)
        End If

        ' Resource keys _10 to _18 go to indexes 0 to 8, so they pair with type numbers 11, 12,
        ' 13, 21 ... 33 in the order the array declares them.
        Me.m_RbtName(0).Name = ClsResource.Instance.GetString("CJ_RbtHdText_10")
        Me.m_RbtName(1).Name = ClsResource.Instance.GetString("CJ_RbtHdText_11")
        Me.m_RbtName(2).Name = ClsResource.Instance.GetString("CJ_RbtHdText_12")
        Me.m_RbtName(3).Name = ClsResource.Instance.GetString("CJ_RbtHdText_13")
        Me.m_RbtName(4).Name = ClsResource.Instance.GetString("CJ_RbtHdText_14")
        Me.m_RbtName(5).Name = ClsResource.Instance.GetString("CJ_RbtHdText_15")
        Me.m_RbtName(6).Name = ClsResource.Instance.GetString("CJ_RbtHdText_16")
        Me.m_RbtName(7).Name = ClsResource.Instance.GetString("CJ_RbtHdText_17")
        Me.m_RbtName(8).Name = ClsResource.Instance.GetString("CJ_RbtHdText_18")

        m_CJobDef = ClsJobDefine.Instance
        m_CRbtData = New ClsRbtData
        m_TextList.Clear()
        m_PointList.Clear()
    End Sub
    ''' <summary>
    ''' CNVファイルをCSVにする
    ''' </summary>
    ''' <param name="CnvFilePath">対象ジョブのCNVファイルフィルパス</param>
    ''' <param name="ExpFolder">CSV出力フォルダパス</param>
    ''' <returns>True:成功</returns>
    ''' <remarks></remarks>
    Public Function CnvAndExpJob(ByVal CnvFilePath As String, ByVal ExpFolder As String) As Boolean

        ' Returns False when the source file or the folder is missing, when conversion fails, when
        ' the user declines to overwrite, or when writing fails.
        Dim strExpFilePath As String

        '戻り値を失敗にする
        CnvAndExpJob = False

        'パスのチェック
        If System.IO.File.Exists(CnvFilePath) = False Then
            Exit Function
        End If

        If System.IO.Directory.Exists(ExpFolder) = False Then
            Exit Function
        End If

        'テキスト系変換
        If TextProc(CnvFilePath) = False Then
            Exit Function
        End If

        ' m_ExpFileName is filled during TextProc, so this step must come after the conversion.
        Dim ExpFileName As String = ToFullWidthForFileName(m_ExpFileName)

        strExpFilePath = ExpFolder + "\" + ExpFileName

        ' ファイル存在チェック
        If m_FrmConfirm IsNot Nothing AndAlso System.IO.File.Exists(strExpFilePath) AndAlso Not (m_FrmConfirm.DialogResult = DialogResult.Ignore) Then
            '上書き確認ダイアログ表示
            Dim msg As String = ClsResource.Instance.GetString("FJ_CsvCnvMessage_02") + ExpFileName + ClsResource.Instance.GetString("FJ_CsvCnvMessage_03")
            ' The prompt appears only when a dialog was given, the target exists, and the form's
            ' last DialogResult is not Ignore; once the user answers Ignore, a shared form
            ' suppresses the prompts for later files.
            m_FrmConfirm.SetMsg = msg
            Dim dlgRet As DialogResult = m_FrmConfirm.ShowDialog
            ' Any answer other than No or Cancel goes on to overwrite the file.
            If dlgRet = DialogResult.No OrElse dlgRet = DialogResult.Cancel Then
                'NO,CANCELボタン
                Return False
            End If
        End If

        'CSV出力
        If JobExport(strExpFilePath) = False Then
            Exit Function
        End If

        CnvAndExpJob = True
    End Function

    ''' <summary>
    ''' CSVファイルに書き出し
    ''' </summary>
    ''' <param name="ExpFileFullPath">CSVのフルパス</param>
    ''' <returns>True:成功</returns>
    ''' <remarks></remarks>
    Private Function JobExport(ByVal ExpFileFullPath As String) As Boolean
        Dim wOut As System.IO.StreamWriter

        '戻り値設定
        JobExport = False

        ' Append is False, so an existing file is replaced. The encoding is the constructor's,
        ' UTF-8 without a BOM by default.
        wOut = New System.IO.StreamWriter(ExpFileFullPath, False, m_Enc)
        Try
            '共通部分
            wOut.Write(m_HeaderInfo + vbCrLf)

            '命令の内容
            For Each rec As String In m_TextList
                wOut.Write(rec + vbCrLf)
            Next
            '教示点の内容
            For Each rec As String In m_PointList
                wOut.Write(rec + vbCrLf)
            Next

        Catch ex As Exception
            ' A write error is shown and the function leaves with False; Finally still closes the
            ' writer.
            MsgBox(ex.Message)
            Exit Function
        Finally
            wOut.Close()
        End Try

        '戻り値設定
        JobExport = True
    End Function


    ''' <summary>
    ''' Builds the header line from 12 comment fields and 5 further fields. As a side effect it sets
    ''' m_ExpFileName, which CnvAndExpJob needs.
    ''' </summary>
    Private Function CrtRbtHeader(ByVal RobotData As ClsRbtData) As String
        Dim CommentText(11) As String
        Dim KintouText(4) As String
        Dim BdTxt As String

        CommentText(0) = ClsResource.Instance.GetString("CJ_RbtHdText_01")
        CommentText(1) = RobotData.GetJobNo.ToString
        Dim JobName As String
        JobName = RobotData.GetJobName
        ' For example, job number 5 and job name "ABC" give "5_ABC" followed by
        ' CSV_JOBFILE_EXTENSION.
        m_ExpFileName = CommentText(1) + "_" + JobName + JobModule.CSV_JOBFILE_EXTENSION
        'ジョブ名の組み立て
        BdTxt = JobName
        ' The name is bracketed, and it is quoted when it holds a comma, so "A,B" becomes "[A,B]"
        ' in quotes and stays one CSV column.
        BdTxt = "[" + BdTxt + "]"
        If BdTxt.Contains(",") = True Then
            BdTxt = """" + BdTxt + """"
        End If
        CommentText(2) = BdTxt

        CommentText(3) = ClsResource.Instance.GetString("CJ_RbtHdText_02")
        CommentText(4) = RobotData.GetSagyoNo.ToString
        CommentText(5) = ClsResource.Instance.GetString("CJ_RbtHdText_03")
        CommentText(6) = RobotData.GetToolNo.ToString
        CommentText(7) = ClsResource.Instance.GetString("CJ_RbtHdText_04")
        CommentText(8) = RobotData.GetKansho.ToString
        CommentText(9) = ClsResource.Instance.GetString("CJ_RbtHdText_05")
        CommentText(10) = RobotData.GetStepCnt.ToString

        Dim DateString As String = RobotData.CreateUpDate()
        ' Turning spaces into commas splits the date and time text into separate columns, so the
        ' header can have more than 17 columns.
        DateString = DateString.Replace(" ", ",")
        CommentText(11) = DateString

        '共通部分作成
        KintouText(0) = ClsResource.Instance.GetString("CJ_RbtHdText_06")
        KintouText(1) = GetAxisUm(RobotData.GetAxis)
        KintouText(2) = ClsResource.Instance.GetString("CJ_RbtHdText_07")
        KintouText(3) = ClsResource.Instance.GetString("CJ_RbtHdText_08")
        KintouText(4) = GetRbtName(RobotData.GetRobotType)

        '文字列として結合
        Dim JoinTxt As String
        JoinTxt = String.Join(",", CommentText)
        JoinTxt = JoinTxt + ","
        JoinTxt = JoinTxt + String.Join(",", KintouText)
        Return JoinTxt
    End Function

    ''' <summary>
    ''' Walks bits &amp;H200 down to &amp;H1, writing the matching letter for a set bit and "-" for
    ''' a clear one. For example, Axis = &amp;H3F0 sets bits 9 to 4 and gives "MRSTUV----".
    ''' </summary>
    Private Function GetAxisUm(ByVal Axis As Integer) As String
        Dim str() As String = {"M", "R", "S", "T", "U", "V", "W", "J", "K", "L"}
        Dim Patarn As Integer
        Dim axisName As String

        Patarn = &H200
        axisName = ""
        For i = 0 To str.Length - 1
            If (Patarn And Axis) <> 0 Then
                axisName = axisName + str(i)
            Else
                axisName = axisName + "-"
            End If
            Patarn = Patarn >> 1
        Next

        Return axisName
    End Function
    ''' <summary>
    ''' Linear search of m_RbtName; an unknown type number gives an empty string in the header.
    ''' </summary>
    Private Function GetRbtName(ByVal RbtType As Integer) As String
        For i = 0 To UBound(m_RbtName)
            If m_RbtName(i).No = RbtType Then
                Return m_RbtName(i).Name
            End If
        Next i
        Return ""
    End Function

    ''' <summary>
    ''' Opens the file read-only and reads the first 256 bytes as the header. It then passes the
    ''' stream, now positioned at 256, to CmdProc. An open or read error is shown with the file path
    ''' and makes the result False.
    ''' </summary>
    Private Function TextProc(ByVal File As String) As Boolean
        Dim memory(255) As Byte
        Dim ex As Exception
        Dim Ret As Boolean

        Ret = True

        Try
            Using fs As New System.IO.FileStream(File, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                fs.Read(memory, 0, 256)
                Ret = CmdProc(fs, memory)
            End Using
        Catch ex
            MessageBox.Show(ex.Message + vbCrLf + File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Ret = False
        End Try

        TextProc = Ret
    End Function
    ''' <summary>
    ''' Parses the header, then the command records, then the point records from the same stream.
    ''' Any failed read or conversion returns False at once.
    ''' </summary>
    Private Function CmdProc(ByVal fs As System.IO.FileStream, ByVal Bd() As Byte) As Boolean
        Dim Data(255) As Byte
        Dim CmdBd(255) As Byte
        Dim CmdSize As Integer
        Dim ByteCnt As Integer = 0
        Dim Length As Integer
        Dim Ret As Boolean = False

        'ヘッダ処理
        m_CRbtData.SetHeader(Bd, False)
        ' The axis mask must be stored before any record is converted, because AxisData and
        ' SetSpStr test it.
        m_AxisInfo = m_CRbtData.GetAxis
        m_HeaderInfo = CrtRbtHeader(m_CRbtData)
        ' Loads the first 256-byte block after the header. ByteCnt is the read position inside
        ' Data, and a new block is read whenever it reaches 256.
        fs.Read(Data, 0, 256)
        Dim cls As New ClsJobEditCmm
        'メインラインの命令部の処理
        While 1
            ' Zeroing the buffer keeps a shorter record from carrying bytes of the record before
            ' it.
            cls.ArrayClear(&H0, CmdBd)
            CmdSize = 0
            ' The first 5 bytes are read before the length is known: byte 1 holds the whole record
            ' length, and bytes 2 and 3 are the keys passed to GetDefineSem.
            For CmdSize = 0 To 4
                If ByteCnt >= 256 Then
                    If fs.Read(Data, 0, 256) <= 0 Then
                        ' The stream ending before the &H39 end record makes the whole conversion
                        ' fail.
                        Return False
                    End If
                    ByteCnt = 0
                End If
                CmdBd(CmdSize) = Data(ByteCnt)
                ByteCnt += 1
            Next

            'コマンドデータの長さ取得
            Length = CmdBd(1)
            ' Reads the remaining bytes 5 to Length-1; for example, Length 12 reads 7 more. When
            ' Length is 5 or less, nothing more is read.
            For CmdSize = 5 To Length - 1
                If ByteCnt >= 256 Then
                    If fs.Read(Data, 0, 256) <= 0 Then
                        Return False
                    End If
                    ByteCnt = 0
                End If
                CmdBd(CmdSize) = Data(ByteCnt)
                ByteCnt += 1
            Next

            Ret = BinToText(CmdBd)
            If Ret = False Then
                Return Ret
            End If

            '終了コマンドの処理
            If CmdBd(2) = &H39 Then
                Exit While
            End If
        End While

        '教示点処理 -----------------------
        Dim PointCnt As Integer
        Dim PointSize As Integer
        Dim Addr As Integer

        PointCnt = m_CRbtData.GetPointCnt
        If PointCnt = 0 Then
            Return True
        End If

        PointSize = m_CRbtData.GetPointSize
        ' The point address counts from the end of the 256-byte header, hence the +256; an address
        ' of &H400 seeks to &H500.
        Addr = m_CRbtData.GetPointAddr + 256
        fs.Seek(Addr, System.IO.SeekOrigin.Begin)
        For CmdSize = 0 To PointCnt - 1
            fs.Read(CmdBd, 0, PointSize)
            Ret = BinToText(CmdBd, True)
            If Ret = False Then
                Return Ret
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Converts one record into a line in m_TextList or m_PointList. It returns False when the
    ''' layout lookup fails or when formatting throws.
    ''' </summary>
    Private Function BinToText(ByVal Cmd() As Byte, Optional ByVal Point As Boolean = False) As Boolean
        ' Cleared per record so that a control field or a line of the previous record cannot leak
        ' into this one.
        m_CntlFlg = False
        m_CmdCond = ""
        Dim Ret As Boolean

        If Point = False Then
            Ret = m_CJobDef.GetDefineSem(Cmd(2), Cmd(3), m_CmdInfo, m_DataInfo, True)
        Else
            ' Point records have no command code of their own; they all use the fixed layout key
            ' &H7F, 0.
            Ret = m_CJobDef.GetDefineSem(&H7F, 0, m_CmdInfo, m_DataInfo, False)
        End If

        If Ret = False Then
            Return Ret
        End If

        ' The end record is written as its command and type name only, with no field columns.
        If Point = False AndAlso Cmd(2) = &H39 Then
            m_TextList.Add(m_CmdInfo.CmdName + "," + m_CmdInfo.TypeName)
            Return True
        End If

        ' The control value is read before any field is formatted, because axis fields may come
        ' before the "UN_CN" field in the layout and their display depends on it.
        Dim ind As Integer = m_DataInfo.FindIndex(Function(n As ClsJobDefine.DATA_INFO) (n.Dtype = "UN_CN"))
        If ind >= 0 Then
            m_CntlFlg = True
            m_CntlData = CType(m_CRbtData.GetValue(Cmd, m_DataInfo(ind)), Integer)
        End If
        m_RunAxis = True
        ind = m_DataInfo.FindIndex(Function(n As ClsJobDefine.DATA_INFO) (n.Dtype = "N_R"))
        If ind < 0 Then
            m_RunAxis = False
        End If

        Dim cls As New ClsDataInfo
        ' When MultiPosChk reports multiple positions, SetDataPosition adjusts the layout using
        ' the position size from the header before the fields are read.
        m_MultiPosi = cls.MultiPosChk(m_DataInfo)
        If (m_MultiPosi = True) Then
            cls.SetDataPosition(m_CRbtData.GetPosSize, m_DataInfo)
        End If

        ' DataProc appends to m_CmdCond, so the command and type prefix must be set first.
        Me.SetCmdType()
        Try
            Me.DataProc(Cmd)

            If Point = False Then
                m_TextList.Add(m_CmdCond)
            Else
                m_PointList.Add(m_CmdCond)
            End If
        Catch ex As Exception
            ' The message adds the text GetExceptStr takes from the stack trace. Returning False
            ' stops CmdProc and leaves this record's line unwritten.
            Dim msg As String = ex.Message + vbCrLf
            msg += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return Ret
    End Function
    Private Sub SetCmdType()
        m_CmdCond = m_CmdInfo.CmdName + ","
        m_CmdCond += m_CmdInfo.TypeName
    End Sub
    ''' <summary>
    ''' Appends a ",name,data" pair for every field of the layout, so each field adds two columns
    ''' even when both are blank.
    ''' </summary>
    Private Sub DataProc(ByVal Cmd() As Byte)
        Dim DisName As String
        Dim DisData As String
        Dim ErrMsg As String
        DisName = ""
        DisData = ""
        For i = 0 To (m_DataInfo.Count - 1)
            ' The name column is blank when DisName is empty; otherwise the field's Name is
            ' written, and it must pass ChkUseChar.
            If String.IsNullOrEmpty(m_DataInfo(i).DisName) Then
                DisName = ""
            Else
                DisName = m_DataInfo(i).Name
            End If
            If m_CjobComm.ChkUseChar(DisName) = False Then
                ErrMsg = ClsResource.Instance.GetString("CJ_ToText_05")
                ErrMsg += vbCrLf + "(" + DisName + ")"
                Throw New Exception(ErrMsg)
            End If

            m_CmdCond += "," + DisName

            ' The data column is blank when DisData is empty or the field has a negative position.
            If String.IsNullOrEmpty(m_DataInfo(i).DisData) Then
                DisData = ""
            Else
                If m_DataInfo(i).Pos < 0 Then
                    DisData = ""
                Else
                    DisData = DataForm(Cmd, m_DataInfo(i))
                End If
            End If

            ' Re-reading the control value keeps m_CntlData current for the axis fields that
            ' follow in the same record.
            If m_DataInfo(i).Dtype = "UN_CN" Then
                m_CntlData = CType(Me.m_CRbtData.GetValue(Cmd, m_DataInfo(i)), Integer)
            End If

            m_CmdCond += "," + DisData
        Next
    End Sub

    '**************************************************
    '処理　：　表示データ整形
    '引数　：　Cmd　- 対象命令
    '　　　：　DataInfo - 対象データ
    '戻り値：　整形データ
    '日付　：　2016/05/12
    '**************************************************
    Private Function DataForm(ByVal Cmd() As Byte, ByVal DataInfo As ClsJobDefine.DATA_INFO) As String
        Dim Data As Object
        Dim Disp As String = ""

        ' A malformed Len throws here before any formatting; DataProc's caller turns it into a
        ' False result.
        CheckLen(DataInfo.Len)

        Select Case DataInfo.Dtype
            Case "UN", "N" _
                , "UN_AX", "N_SPD", "UN_RP"
                ' Numeric types show the pull-down label for the value when the field has a
                ' pull-down definition, and the scaled number otherwise.
                Data = Me.m_CRbtData.GetValue(Cmd, DataInfo)
                If String.IsNullOrEmpty(DataInfo.PullDown) = False Then
                    Disp = PullDownChg(Data, DataInfo.PullDown)
                Else
                    Disp = NumFormat(Data, DataInfo.Len)
                End If
            Case "UN_CN", "UN_P"
                Data = Me.m_CRbtData.GetValue(Cmd, DataInfo)
                Disp = NumFormat(Data, DataInfo.Len)
            Case "UB", "B" _
                , "UB_SP"
                Data = Me.m_CRbtData.GetValue(Cmd, DataInfo)
                ' Binary digits are fitted to the whole-number part of Len by DegitAlign; for
                ' "UB_SP" the text may then be replaced by SetSpStr.
                Disp = Convert.ToString(Data, 2)
                Disp = DegitAlign(Disp, DataInfo.Len)
                If DataInfo.Dtype = "UB_SP" Then
                    Disp = SetSpStr(Disp, DataInfo.Len)
                End If
            Case "UH", "H"
                Data = Me.m_CRbtData.GetValue(Cmd, DataInfo)
                Disp = Convert.ToString(Data, 16)
                Disp = DegitAlign(Disp, DataInfo.Len)
            Case "UC", "C"
                ' Text fields are quoted when they hold a comma, so the CSV column count stays
                ' fixed.
                Disp = m_CRbtData.Byte2String(Cmd, DataInfo.Pos, DataInfo.Size)
                If Disp.Contains(",") Then
                    '”で囲う事で一つの項目と判断するのでここで追加する
                    Disp = """" + Disp + """"
                End If
            Case "U_PM"
                Disp = PatternMask(Cmd, DataInfo)
            Case "UB_REG"
                Disp = RegElement(Cmd, DataInfo)
            Case Else
                ' Every Dtype not listed above is treated as axis data; AxisData throws when
                ' GetRbtExtIndex does not recognise it.
                Disp = AxisData(Cmd, DataInfo)
        End Select

        Return Disp

    End Function

    ''' <summary>
    ''' Accepts Len as "n" or "n.m" with non-negative integers once spaces are removed, and treats
    ''' empty as "0". For example, "5.2" passes, while "1.2.3", "a" and "-1" throw.
    ''' </summary>
    Private Sub CheckLen(ByVal Len As String)
        Dim Decial As String
        Decial = DecPoint(Len)
        Dim bErr As Boolean = False
        Dim icnt As Integer
        Dim WrkLen() As String
        WrkLen = Split(Decial, ".")
        If WrkLen.Length >= 3 Then
            bErr = True
        End If

        For i = 0 To WrkLen.Length - 1
            If Integer.TryParse(WrkLen(i), icnt) = False Then
                bErr = True
            ElseIf icnt < 0 Then
                bErr = True
            End If
        Next

        If bErr = True Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_ToText_03")
            ErrMsg += vbCrLf + "(" + Len + ")"
            Throw New Exception(ErrMsg)
        End If
    End Sub
    Private Function AxisData(ByVal Cmd() As Byte, ByVal DataInfo As ClsJobDefine.DATA_INFO) As String
        Dim Disp As String = ""
        Dim Pattarn As Integer = 0
        ' Pattarn is passed into GetRbtExtIndex and is later used as this field's axis bit when
        ' the value is displayed.
        Dim Kind As Integer = m_CRbtData.GetRbtExtIndex(DataInfo.Dtype, Pattarn)
        Dim Data As Object
        Dim Count As Integer
        Dim RunCmt As Integer

        If Kind < 0 Then
            Dim sErrMsg As String
            sErrMsg = ClsResource.Instance.GetString("CJ_ToText_01")
            sErrMsg += vbCrLf + "(" + DataInfo.Dtype + ")"
            Throw New Exception(sErrMsg)
        End If

        If m_CntlFlg = False Then
            Dim sErrMsg As String
            sErrMsg = ClsResource.Instance.GetString("CJ_ToText_02")
            Throw New Exception(sErrMsg)
        End If

        RunCmt = 0
        ' Kinds below 6 read the value at the field's own position. Higher kinds pick one of
        ' several stored positions using the axis mask.
        If (Kind < 6) Then
            Data = Me.m_CRbtData.GetValue(Cmd, DataInfo)
        Else
            Count = m_CRbtData.ExtPosCnt(m_AxisInfo, Pattarn)
            If Count = 0 Then
                Data = 0
            Else
                RunCmt = m_CRbtData.GetRunCnt(m_AxisInfo)
                If m_RunAxis = False Then		'運転軸か？
                    Count = Count - RunCmt
                End If

                ' Moves to the Count-th slot; for example, Count 3, Size 4 and Pos 20 read from
                ' position 28.
                DataInfo.Pos += (Count - 1) * DataInfo.Size
                Data = Me.m_CRbtData.GetValue(Cmd, DataInfo)
            End If
        End If

        Disp = NumFormat(Data, DataInfo.Len)

        ' An axis missing from the header mask shows "---". A present axis shows "*" when the
        ' KYOUJI_CNTL bit of the control value is clear.
        If (m_AxisInfo And Pattarn) Then
            If ((m_CntlData And KYOUJI_CNTL) = 0) Then
                Disp = "*"
            End If
        Else
            Disp = "---"
        End If

        ' With KYOUJI_CNTL set and this axis bit clear in the control value, the text is
        ' bracketed, so "12.50" becomes "(12.50)" and "---" becomes "(---)".
        If ((m_CntlData And KYOUJI_CNTL) And ((m_CntlData And Pattarn) = 0)) Then
            Disp = "(" + Disp + ")"
        End If

        Return Disp
    End Function
    ''' <summary>
    ''' Maps a value to its label through the decoded pull-down table, where row 1 holds values and
    ''' row 0 labels. If several entries match, the last one wins; with no match or an empty label,
    ''' the raw value text is returned.
    ''' </summary>
    Private Function PullDownChg(ByVal Val As Object, ByVal Pule As String) As String
        Dim sPullDown(,) As String = Nothing
        Dim rtnstr, Vstr As String
        '表示数値設定
        Dim Lng As Integer
        rtnstr = ""
        Vstr = ""
        If (TypeOf Val Is String) Then
            Vstr = CType(Val, String)
        Else
            Vstr = Val.ToString
        End If
        '基本情報に格納されたpulldown情報をデコードする
        Call m_CJobDef.GetPullDownSem(Pule, sPullDown)

        '文字列を置き換える
        Lng = sPullDown.GetLength(1)    '配列の数を取得

        For i = 0 To Lng - 1
            If sPullDown(1, i) = Vstr Then
                rtnstr = sPullDown(0, i)
            End If
        Next
        'pulldownデコード不能の場合または表示データ無変換の場合
        If String.IsNullOrEmpty(rtnstr) Then
            rtnstr = Vstr
        End If

        Return rtnstr

    End Function
    ''' <summary>
    ''' Applies AxisData's rules with the fixed bit &amp;H200, the first axis in GetAxisUm's order.
    ''' It adds no brackets, and keeps the binary text only when that axis is present and
    ''' KYOUJI_CNTL is set.
    ''' </summary>
    Private Function SetSpStr(ByVal Str As String, ByVal Len As String) As String
        If m_CntlFlg = False Then
            Dim sErrMsg As String
            sErrMsg = ClsResource.Instance.GetString("CJ_ToText_02")
            Throw New Exception(sErrMsg)
        End If

        If (m_AxisInfo And &H200) Then
            If ((m_CntlData And KYOUJI_CNTL) = 0) Then
                Str = "*"
            End If
        Else
            Str = "---"
        End If

        Return Str
    End Function
    Private Function PatternMask(ByVal Cmd() As Byte, ByVal DataInfo As ClsJobDefine.DATA_INFO) As String
        Dim Length As Integer
        Dim Data() As Byte
        Dim Data0 As UInteger
        Dim Data1 As UInteger

        ' Size must be 2 or 4; the odd check runs first, so the division never has to round.
        Length = DataInfo.Size / 2
        If (DataInfo.Size Mod 2) Then
            Dim sErrMsg As String
            sErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            Throw New Exception(sErrMsg)
        End If
        If Length = 0 Or Length > 2 Then
            Dim sErrMsg As String
            sErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            Throw New Exception(sErrMsg)
        End If

        ReDim Data(DataInfo.Size - 1)
        m_CjobComm.ByteGet(Cmd, DataInfo.Pos, DataInfo.Size, Data)
        Data0 = 0
        Data1 = 0
        ' The first half of the bytes is the data and the second half the mask: single bytes for
        ' Size 2, little-endian 16-bit words for Size 4.
        If Length = 1 Then
            Data0 = Data(0)
            Data1 = Data(1)
        Else
            Data0 = BitConverter.ToUInt16(Data, 0)
            Data1 = BitConverter.ToUInt16(Data, 2)
        End If

        Return CrtPatarn(Data1, Data0, DataInfo.Len)
    End Function
    ''' <summary>
    ''' Builds 32 characters from bit 0 upward: a masked bit shows its data digit and an unmasked
    ''' bit shows ".". The string is then reversed and the rightmost Len characters kept. For
    ''' example, Mask &amp;H0F, Data &amp;H05 and Len 8 give "....0101".
    ''' </summary>
    Private Function CrtPatarn(ByVal Mask As UInteger, ByVal Data As UInteger, ByVal Len As Integer) As String
        Dim WkS As String = ""
        Dim Patarn As Long = &H1

        For i = 0 To 31
            If (CLng(Mask) And Patarn) Then
                WkS = WkS + (If((CLng(Data) And Patarn), "1", "0"))
            Else
                WkS = WkS + "."
            End If
            Patarn = Patarn << 1
        Next

        WkS = m_CjobComm.Reverse(WkS)
        Return VB.Right(WkS, Len)
    End Function
    Private Function RegElement(ByVal Cmd() As Byte, ByVal DataInfo As ClsJobDefine.DATA_INFO) As String
        Dim Length As Integer
        Dim Data() As Byte
        Dim Data0 As UInteger
        Dim Disp As String

        ' Uses the same size rule as PatternMask, 2 or 4 bytes, but reads only the first byte or
        ' word.
        Length = DataInfo.Size / 2
        If (DataInfo.Size Mod 2) Then
            Dim sErrMsg As String
            sErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            Throw New Exception(sErrMsg)
        End If
        If Length = 0 Or Length > 2 Then
            Dim sErrMsg As String
            sErrMsg = ClsResource.Instance.GetString("CJ_ToText_04")
            Throw New Exception(sErrMsg)
        End If

        ReDim Data(DataInfo.Size - 1)
        m_CjobComm.ByteGet(Cmd, DataInfo.Pos, DataInfo.Size, Data)
        Data0 = 0
        If Length = 1 Then
            Data0 = Data(0)
        Else
            Data0 = BitConverter.ToUInt16(Data, 0)
        End If
        ' Drops the lowest bit before display; for example, byte &H0B becomes 5, "101", and with
        ' Len "4" it becomes "0101".
        Data0 = Data0 >> 1

        Disp = Convert.ToString(Data0, 2)
        Disp = DegitAlign(Disp, DataInfo.Len)
        Return Disp
    End Function

    ''' <summary>
    ''' With Len "n", returns the value's plain text whatever n is. With "n.m", it divides by 10^m
    ''' and shows m decimals; for example, 1234 with "5.2" gives "12.34".
    ''' </summary>
    Private Function NumFormat(ByVal Data As Object, ByVal Len As String) As String
        Dim Decial As String
        Dim Dat As String = ""
        Decial = DecPoint(Len)
        Dim WrkLen() As String
        WrkLen = Split(Decial, ".")
        Dim Itype As Integer
        Itype = Integer.Parse(WrkLen(0))
        If WrkLen.Length = 1 Then
            If Itype = 0 Then
                Return Data.ToString
            End If
            Dat = Data.ToString
        End If
        If WrkLen.Length = 2 Then
            Dim tmp As String
            Dim ipt As Integer = Integer.Parse(WrkLen(1))
            Dim iKeta As Double = 10 ^ ipt
            Dim NumData As Double = Data / iKeta
            tmp = "0."
            For i = 0 To ipt - 1
                tmp = tmp + "0"
            Next

            Dat = NumData.ToString(tmp)
        End If

        Return Dat
    End Function
    ''' <summary>
    ''' Removes spaces and turns an empty length into "0", so the Split and Parse calls that follow
    ''' always get a number.
    ''' </summary>
    Private Function DecPoint(ByVal Len As String) As String
        Dim work As String
        Dim Decial As String
        work = Len.Replace(" ", "")
        Decial = work
        If String.IsNullOrEmpty(work) = True Then
            Decial = "0"
        End If
        Return Decial
    End Function
    ''' <summary>
    ''' Uses the whole-number part of Len as the width. Longer text keeps its rightmost digits, so
    ''' "110011" with "4" gives "0011". Shorter text is zero-padded on the left, so "101" with "8"
    ''' gives "00000101".
    ''' </summary>
    Private Function DegitAlign(ByVal Val As String, ByVal Len As String) As String
        Dim Decial As String
        Decial = DecPoint(Len)
        Dim Dat As String = ""
        Dim WrkLen() As String
        WrkLen = Split(Decial, ".")
        Dim Itype As Integer
        Itype = Integer.Parse(WrkLen(0))
        Dim w As Integer = Val.Length
        If w >= Itype Then
            Return Right(Val, Itype)
        Else
            Dat = Val.PadLeft(Itype)
            Return Dat.Replace(" ", "0")
        End If
    End Function

End Class
