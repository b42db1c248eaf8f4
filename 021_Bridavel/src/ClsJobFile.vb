' Lists robot job files found in "BD" subfolders of a job root, then appends rows for a fixed set
' of special files, and turns one chosen job file into text lines for its commands and points.
' JobList fills the shared ClsRbtData from each file's 256-byte header and adds one DataTable row
' per listed file. CrtHeaderInfo and TextProc then work on a single file, and TextProc takes point
' count, size and address from the header that CrtHeaderInfo left in the shared object. ClsPoint
' works on a DataGridView of such text, with the type pair in cell 0 and the parameter string in
' cell 4. It maps grid rows to point numbers and rewrites point parameters with the robot's
' current position or a new point number.
Imports System.IO

''' <summary>
''' 2025.7.1
''' </summary>
Public Class ClsJobFile

    ''' <summary>
    ''' Matched with Like against upper-cased file names in JobList, so the case used on disk does
    ''' not matter.
    ''' </summary>
    Private Const RBT_FILE As String = "j-*.rbt"
    Private Const RBT_FOLDER As String = "BD*"
    Private Const RBT_JNO As Integer = &H27             ' 2025.7.1

    ''' <summary>
    ''' Shared header data. JobList replaces it, and every header read refills it. CmdProc reads
    ''' point count, size and address from it, so it must hold the header of the file being
    ''' converted.
    ''' </summary>
    Private m_RobotData As ClsRbtData
    Private m_HeaderInfo As String
    Private m_PageName As String
    ''' <summary>
    ''' Created anew by each CmdProc call. The step, point and column counts and
    ''' GetJobText/GetPointText read it, so TextProc must have run first.
    ''' </summary>
    Private m_CToText As ClsToText
    ''' <summary>
    ''' One "byte2,byte3" string per command read by CmdProc, in command order, parallel to the job
    ''' text lines.
    ''' </summary>
    Private m_CmdInfo As New List(Of String)
    ''' <summary>
    ''' Table row count after the job folders are scanned but before MdataProc appends the fixed
    ''' files.
    ''' </summary>
    Private m_JobFileCnt As Integer
    ''' <summary>
    ''' Selects the fixed-file table in SetJnoName: 0 picks the first set, any other value the
    ''' second.
    ''' </summary>
    Private m_Kind As Integer

    Public ReadOnly Property GetRbtData As ClsRbtData
        Get
            Return m_RobotData
        End Get
    End Property

    Public ReadOnly Property GetHeaderInfo() As String
        Get
            Return m_HeaderInfo
        End Get
    End Property

    Public ReadOnly Property GetPageName As String
        Get
            Return m_PageName
        End Get
    End Property

    Public ReadOnly Property GetSetpCnt As Integer
        Get
            Return m_CToText.GetSetpCnt
        End Get
    End Property

    Public ReadOnly Property GetPointCnt As Integer
        Get
            Return m_CToText.GetPointCnt
        End Get
    End Property

    Public ReadOnly Property GetColumMax As Integer
        Get
            Return m_CToText.GetColumMax
        End Get
    End Property

    Public ReadOnly Property GetJobCnt As Integer
        Get
            Return m_JobFileCnt
        End Get
    End Property

    Public WriteOnly Property SetKind As Integer
        Set(value As Integer)
            m_Kind = value
        End Set
    End Property

    '    2020.9.4
    Public ReadOnly Property GetToolNo As Integer
        Get
            Return m_RobotData.GetToolNo
        End Get
    End Property

    ''' <summary>
    ''' J-00MDデータ処理
    ''' 2025.6.24
    ''' </summary>
    ''' <param name="Path"></param>
    ''' <param name="DataTbl"></param>
    Public Sub JobList(ByVal Path As String, ByRef DataTbl As DataTable)
        ' A fresh object, so its header fields come only from files read during this call.
        m_RobotData = New ClsRbtData
        Dim Folder() As String = {""}

        Try
            ' On a missing or unreadable path the error is shown and nothing is added, not even
            ' the fixed files from MdataProc.
            Folder = Directory.GetDirectories(Path, RBT_FOLDER, SearchOption.TopDirectoryOnly)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim FolderCnt As Integer = Folder.GetLength(0)
        If FolderCnt < 1 Then
            Exit Sub
        End If

        Dim bRet As Boolean
        For FIDX = 0 To FolderCnt - 1
            '******   2020.8.31   BD##フォルダーとファイル名チェック    ******
            bRet = ChkJobFolder(Folder(FIDX))
            If Not bRet Then
                Continue For
            End If
            '******   2020.8.31   ここまで        *************************************************

            Dim FileNames() As String = Directory.GetFiles(Folder(FIDX), "*", SearchOption.TopDirectoryOnly).Where(Function(f) IO.Path.GetFileName(f).ToUpperInvariant() Like RBT_FILE.ToUpperInvariant()).ToArray()
            Dim Cnt As Integer = FileNames.GetLength(0)
            If Cnt = 0 Then
                Continue For
            End If
            For n = 0 To Cnt - 1
                ' A file that cannot be opened is reported and skipped, and the remaining files
                ' are still read.
                bRet = JobListRbtRead(FileNames(n))
                If Not bRet Then
                    Continue For
                End If

                ' Rows are added only for headers whose system type is 1. Other files are read but
                ' not listed.
                If m_RobotData.GetSystemType = 1 Then
                    ' Once the table has more than 500 rows, a warning is shown and the remaining
                    ' files of this folder are skipped. The next folder checks the count again.
                    If (DataTbl.Rows.Count > 500) Then
                        Dim StrMsg As String = ClsResource.Instance.GetString("CJ_JobFile_01")
                        MessageBox.Show(StrMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    End If

                    Dim DataRow As DataRow = DataTbl.NewRow
                    ' Column order is full path, job number and job name, then work number, tool
                    ' number and step count as text, then the date from CreateUpDate.
                    DataRow.Item(0) = FileNames(n)
                    DataRow.Item(1) = m_RobotData.GetJobNo
                    DataRow.Item(2) = m_RobotData.GetJobName
                    DataRow.Item(3) = m_RobotData.GetSagyoNo.ToString
                    DataRow.Item(4) = m_RobotData.GetToolNo.ToString
                    DataRow.Item(5) = m_RobotData.GetStepCnt.ToString
                    DataRow.Item(6) = m_RobotData.CreateUpDate()
                    DataTbl.Rows.Add(DataRow)
                End If
            Next
        Next

        ' Taken before MdataProc runs, so it counts only rows from the job folders.
        m_JobFileCnt = DataTbl.Rows.Count

        'mD0??.rbtファイルの処理
        MdataProc(Path, DataTbl)      'V1.02
        Exit Sub

    End Sub

    ''' <summary>
    ''' '******   2020.8.31   BD##フォルダーとファイル名チェック    ******
    ''' </summary>
    ''' <param name="folder"></param>
    ''' <returns></returns>
    Private Function ChkJobFolder(ByVal folder As String) As Boolean
        ' Both separators are accepted, so the last token is the folder's own name. A path ending
        ' in a separator leaves an empty last token, which fails the length check.
        Dim tkrn() As String = folder.Split("\"c, "/"c)
        Dim tlast As Integer = tkrn.GetLength(0)
        If tlast = 0 Then
            Return False
        End If
        ' Chars 2-3 of the folder name are two hex digits, as JobDirName writes them: "BD271"
        ' gives &H27 and is kept, "BD280" gives &H28 and is skipped, as are the special data
        ' folders such as "BDC30". A name shorter than 4 characters is skipped.
        If tkrn(tlast - 1).Length < 4 Then
            Return False
        End If
        Dim tVal As String = tkrn(tlast - 1).Substring(2, 2)

        Dim ti As Integer
        Try
            ' Characters that are not hex digits throw, and the folder is then rejected.
            ti = Convert.ToInt32(tVal, 16)
        Catch ex As Exception
            Return False
        End Try
        If ti > RBT_JNO Then
            Return False
        End If
        Return True
    End Function

    Private Function JobListRbtRead(ByVal File As String) As Boolean
        Dim bRet As Boolean = True
        Dim Bd(255) As Byte

        Try
            Using fs As New FileStream(File, FileMode.Open, FileAccess.Read)
                ' Only the 256-byte header is read here; commands and points are left for
                ' TextProc.
                fs.Read(Bd, 0, 256)
                ' Overwrites the shared header, so after JobList it holds the last file read.
                m_RobotData.SetHeader(Bd)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' ヘッダー情報作成処理
    ''' </summary>
    ''' <param name="File"></param>
    ''' <returns></returns>
    Public Function CrtHeaderInfo(ByVal File As String) As Boolean
        Dim bRet As Boolean = True
        Dim Bd(255) As Byte

        Dim RbtHdText As New ClsRbtHdText
        Try
            Using fs As New FileStream(File, FileMode.Open, FileAccess.Read)
                fs.Read(Bd, 0, 256)
                m_RobotData.SetHeader(Bd)
                ' Header text and page name are built from the header just set. If reading fails,
                ' both keep their values from the previous call.
                m_HeaderInfo = RbtHdText.CrtRbtHeader(m_RobotData)
                m_PageName = RbtHdText.GetPageName
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' テキスト化処理
    ''' </summary>
    ''' <param name="File"></param>
    ''' <returns></returns>
    Public Function TextProc(ByVal File As String) As Boolean
        Dim bRet As Boolean = True
        Dim Bd(255) As Byte
        Try
            Using fs As New FileStream(File, FileMode.Open, FileAccess.Read)
                ' The header block is passed on, and the stream is left at offset 256, where
                ' CmdProc reads the first command block.
                fs.Read(Bd, 0, 256)
                bRet = CmdProc(fs, Bd)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' コマンド読み出しテキスト化処理
    ''' </summary>
    ''' <param name="fs"></param>
    ''' <param name="Bd"></param>
    ''' <returns></returns>
    Private Function CmdProc(ByVal fs As FileStream, ByVal Bd As Byte()) As Boolean
        ' Command bytes arrive in 256-byte blocks in Buffer. CmdLenAddr is the read position
        ' inside the current block, and one command may span two blocks.
        Dim Buffer(255) As Byte
        Dim CmdBffer(255) As Byte
        Dim CmdLen As Integer
        Dim CmdLenAddr As Integer = 0
        Dim CmdSize As Integer
        Dim CmdInfo As String = ""
        Dim bRet As Boolean = False
        ' A new converter per call, primed with this file's header, so text from an earlier file
        ' is dropped.
        m_CToText = New ClsToText
        m_CToText.Initial()
        m_CToText.SetHeader(Bd)
        m_CmdInfo.Clear()
        ' The first command block sits at file offset 256, right after the header.
        fs.Read(Buffer, 0, 256)
        Dim CCmm As New ClsJobEditCmm
        Do
            CCmm.ArrayClear(0, CmdBffer)
            ' Reads the fixed 5-byte command head and refills Buffer when the position reaches
            ' 256. For example, with CmdLenAddr at 254, bytes 254 and 255 come from the old block
            ' and the next three from a new one. Reaching end of file returns False.
            For n = 0 To 4
                If CmdLenAddr >= 256 Then
                    If fs.Read(Buffer, 0, 256) <= 0 Then
                        Return False
                    End If
                    CmdLenAddr = 0
                End If
                CmdBffer(n) = Buffer(CmdLenAddr)
                CmdLenAddr += 1
            Next
            ' Byte 1 is the command's total length, including the 5-byte head. Bytes 2 and 3 form
            ' the type pair kept in m_CmdInfo; for example, 12 and 3 give "12,3".
            CmdSize = CmdBffer(1)
            CmdInfo = CmdBffer(2).ToString() + "," + CmdBffer(3).ToString()
            m_CmdInfo.Add(CmdInfo)
            ' Reads the remaining CmdSize-5 bytes with the same block refill; a size of 5 or less
            ' reads none. ArrayClear at the top of the loop clears bytes left over from a longer
            ' earlier command.
            For n = 5 To CmdSize - 1
                If CmdLenAddr >= 256 Then
                    If fs.Read(Buffer, 0, 256) <= 0 Then
                        Return False
                    End If
                    CmdLenAddr = 0
                End If
                CmdBffer(n) = Buffer(CmdLenAddr)
                CmdLenAddr += 1
            Next
            ' The same converter is called with False for command records here and with True for
            ' point records below.
            bRet = m_CToText.BinToText(CmdBffer, False)
            If Not bRet Then
                Return bRet
            End If
            ' A command whose byte 2 is 57 ends the list, and it is still converted before the
            ' loop exits.
            If CmdBffer(2) = 57 Then
                Exit Do
            End If
        Loop
        ' The point count comes from m_RobotData, not from Bd, so the shared header must belong to
        ' this file.
        Dim PointCnt As Integer = m_RobotData.GetPointCnt
        If PointCnt = 0 Then
            Return True
        End If

        Dim PointSize As Integer = m_RobotData.GetPointSize
        ' Point records start GetPointAddr bytes after the 256-byte header; an address of 1024,
        ' for example, seeks to 1280. Each record is PointSize bytes.
        Dim SeekPos As Integer = m_RobotData.GetPointAddr + 256
        fs.Seek(SeekPos, SeekOrigin.Begin)
        For n = 0 To PointCnt - 1
            fs.Read(CmdBffer, 0, PointSize)
            bRet = m_CToText.BinToText(CmdBffer, True)
            If Not bRet Then
                Return bRet
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' 作業テキスト取得処理
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    Public Function GetJobText(ByVal Index As Integer) As String
        ' Delegates to the converter built by the last TextProc.
        Return m_CToText.GetJobText(Index)
    End Function

    ''' <summary>
    ''' ポイントテキスト取得処理
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    Public Function GetPointText(ByVal Index As Integer) As String
        Return m_CToText.GetPointText(Index)
    End Function

    ''' <summary>
    ''' コマンドINFOの取得
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    Public Function GetCmdInfo(ByVal Index As Integer) As String
        ' An index past the last command returns an empty string instead of throwing.
        If Index >= m_CmdInfo.Count Then
            Return ""
        End If
        Return m_CmdInfo(Index)
    End Function

    ''' <summary>
    ''' Returns the folder two levels above a file path, so root\BD271\J-C5.RBT gives root. The
    ''' result is empty when the parent path has no backslash.
    ''' </summary>
    Private Function GetDirJobRoot(ByVal Path As String) As String
        Dim JobPath As String = ""
        Dim DirPath As String = System.IO.Path.GetDirectoryName(Path)
        Dim DirIdx As Integer = DirPath.LastIndexOf("\")
        If DirIdx >= 0 Then
            JobPath = DirPath.Substring(0, DirIdx)
        End If
        Return JobPath
    End Function

    ''' <summary>
    ''' J-ファイルのフォルダー名作成処理 V1.02
    ''' </summary>
    ''' <param name="JobNo"></param>
    ''' <returns></returns>
    Public Function JobDirName(ByVal JobNo As Integer) As String
        ' Builds "BD" plus the high byte in hex plus the low byte \ 128. For JobNo &H27C5, "X4"
        ' gives "27C5"; C5 is 197, and 197 \ 128 = 1, so the result is "BD271". A number above
        ' &HFFFF gives more than four digits, and the slices move.
        Dim DirName As String = "BD"
        Dim WkStr As String = JobNo.ToString("X4")
        DirName += WkStr.Substring(0, 2)

        Dim JVal As Integer = Convert.ToInt32(WkStr.Substring(2, 2), 16)
        DirName += (JVal \ 128).ToString
        Return DirName
    End Function

    ''' <summary>
    ''' J-ファイル名作成処理 V1.02
    ''' </summary>
    ''' <param name="JobNo"></param>
    ''' <returns></returns>
    Public Function JobFileName(ByVal JobNo As Integer) As String
        ' Uses the low byte in hex, so &H27C5 gives "J-C5.RBT". Together with JobDirName, each job
        ' number maps to one folder and one file.
        Dim WkStr As String = JobNo.ToString("X4")
        Return "J-" + WkStr.Substring(2, 2) + ".RBT"
    End Function

    ''' <summary>
    ''' mD0??.rbtファイルの処理
    ''' </summary>
    ''' <remarks>
    ''' 追加     V1.02
    ''' </remarks>
    Public Sub MdataProc(ByVal Path As String, ByRef DataTbl As DataTable)
        Dim JnoHex() As Integer = {0}
        Dim JnoNmeNo() As String = {""}
        ' Picks the number list by m_Kind. The names are resource keys at the same indexes as the
        ' numbers.
        SetJnoName(JnoHex, JnoNmeNo)

        Dim DirName As String
        Dim FileName As String
        Dim FullName As String
        Dim Buf(255) As Byte
        For n = 0 To JnoHex.Length - 1
            DirName = JobDirName(JnoHex(n))
            FileName = JobFileName(JnoHex(n))
            FullName = System.IO.Path.Combine(Path, DirName)          ' 2025.5.26
            FullName = System.IO.Path.Combine(FullName, FileName)     ' 2025.5.26

            ' Missing fixed files are skipped without a message.
            If Not File.Exists(FullName) Then
                Continue For
            End If

            Try
                Using fs As FileStream = New FileStream(FullName, FileMode.Open, FileAccess.Read)
                    ' Only the header is read, and only for its date.
                    fs.Read(Buf, 0, 256)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message + vbCrLf + FileName, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A read failure is shown and ends the whole loop, so later fixed files are not
                ' listed.
                Exit For
            End Try

            Dim DataRow As DataRow = DataTbl.NewRow
            DataRow.Item(0) = FullName
            ' The number is written with ToString, in decimal. Columns 3 to 5 stay empty for these
            ' files.
            DataRow.Item(1) = JnoHex(n).ToString
            DataRow.Item(2) = ClsResource.Instance.GetString(JnoNmeNo(n))
            DataRow.Item(3) = ""
            DataRow.Item(4) = ""
            DataRow.Item(5) = ""
            ' The date comes from CrtMdDate on the raw header bytes. m_RobotData serves only as
            ' the helper here, so JobList must have created it.
            DataRow.Item(6) = m_RobotData.CrtMdDate(Buf)
            DataTbl.Rows.Add(DataRow)
        Next

    End Sub

    ''' <summary>
    ''' mD0??.rbtファイル名の取得
    ''' </summary>
    ''' <param name="Jno"></param>
    ''' <param name="Name"></param>
    ''' <remarks>
    ''' 追加     V1.02
    ''' </remarks>
    Private Sub SetJnoName(ByRef Jno() As Integer, ByRef Name() As String)
        ' Each set is a pair of arrays kept at equal length with matching indexes. Through ByRef,
        ' the caller's arrays are replaced whole by the chosen pair.
        Dim JnoHexC() As Integer = {&HC350, &HC738, &HCB20, &HCF08, &HD2F0}     '2025.7.7
        Dim JnoNameC() As String =
            {
            "CJ_JobFile_02",
            "CJ_JobFile_03",
            "CJ_JobFile_04",
            "CJ_JobFile_05",
            "CJ_JobFile_06"
            }

        Dim JnoHexS() As Integer =
            {
            &HC3B4,
            &HC418,
            &HC47C,
            &HCB20,
            &HC4E0,
            &HC544
            }

        Dim JnoNameS() As String =
            {
            "CJ_JobFile_07",
            "CJ_JobFile_02",
            "CJ_JobFile_03",
            "CJ_JobFile_04",
            "CJ_JobFile_05",
            "CJ_JobFile_06"
            }

        If m_Kind = 0 Then
            Jno = JnoHexC
            Name = JnoNameC
        Else
            Jno = JnoHexS
            Name = JnoNameS
        End If
    End Sub


End Class

''' <summary>
''' ポイント処理
''' 2024.4.10
''' 2025.7.4
''' </summary>
Public Class ClsPoint

    Private m_RbtNo As Integer          ' 追加     2024.12.2 V2.03
    ''' <summary>
    ''' Point number per grid row, indexed by row; a negative entry means the row has no point.
    ''' SetPoint or SetCmdPoint sizes it, so ChkPoint, GetPointRow, IsPointRow and IsCmdUse need one
    ''' of them first.
    ''' </summary>
    Private m_Point() As Integer
    ''' <summary>
    ''' Number of point rows found by the last SetPoint or SetCmdPoint.
    ''' </summary>
    Private m_Cnt As Integer

    Private m_CJobDef As ClsJobDefine
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    ''' <summary>
    ''' Definition of the command last loaded through GetDefineSem. Each public method reloads it,
    ''' so the methods overwrite one another's definition.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    ''' <summary>
    ''' Header text from row 0, cell 1, set by SetPoint and used by CrtPointPara.
    ''' </summary>
    Private m_Header As String
    Private m_CmdName As String
    Private m_TypeName As String
    Private m_RbtPosi As ClsRbtPosition
    ''' <summary>
    ''' Result parameter string from CrtPointPara, ChgPointNo or ChgRegPointNo.
    ''' </summary>
    Private m_PointParam As String

    ''' <summary>
    ''' Links a command row to one point number it refers to; m_CmdPoint can hold several entries
    ''' per row.
    ''' </summary>
    Public Structure CMD_POINT
        Dim Row As Integer
        Dim PointNo As Integer

    End Structure
    Private m_CmdPoint As New List(Of CMD_POINT)
    Private m_CjobComm As New ClsJobEditCmm

    Public Property RbtNo As Integer                    ' 追加     2024.12.2 V2.03
        Get
            Return m_RbtNo
        End Get
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    Public ReadOnly Property GetPointCnt As Integer
        Get
            Return m_Cnt
        End Get
    End Property

    Public ReadOnly Property GetCmdName As String
        Get
            Return m_CmdName
        End Get
    End Property

    '2.19
    Public ReadOnly Property GetTypeName As String
        Get
            Return m_TypeName
        End Get
    End Property

    Public ReadOnly Property GetParam As String
        Get
            Return m_PointParam
        End Get
    End Property

    ''' <summary>
    ''' ポイント処理
    ''' </summary>
    ''' <param name="Dgv"></param>
    Public Sub SetPoint(ByVal Dgv As DataGridView)
        m_Cnt = 0
        ' One slot per grid row, including the header row 0. ArrayClear(-1, ...) sets the starting
        ' value that marks a row as having no point.
        ReDim m_Point(Dgv.Rows.Count - 1)
        m_CjobComm.ArrayClear(-1, m_Point)

        m_CJobDef = ClsJobDefine.Instance
        ' Loads the definition for type pair 127,0; SetPointNo relies on it to find the UN_P item.
        Dim bRet As Boolean = m_CJobDef.GetDefineSem(
            127, 0, m_CmdInfo, m_DataInfo)
        If Not bRet Then
            Exit Sub
        End If
        m_Header = Dgv.Rows(0).Cells(1).Value.ToString

        Dim CmdNo() As String
        ' Scans from the bottom up to row 1, because row 0 is the header.
        For row = Dgv.Rows.Count - 1 To 1 Step -1
            CmdNo = Split(Dgv.Rows(row).Cells(0).Value.ToString, ",")
            ' Rows whose first type field equals POINT_NO are point rows, and their number is
            ' taken from the parameter string in cell 4.
            If CmdNo(0) = POINT_NO Then
                SetPointNo(row, Dgv.Rows(row).Cells(4).Value.ToString)
                m_Cnt += 1
            End If
        Next
    End Sub

    Private Sub SetPointNo(ByVal Row As Integer, ByVal Param As String)
        Dim ParamList() As String = Split(Param, " ")

        ' Finds the UN_P item in the definition, then GetItemPos turns that definition index into
        ' a token position in the space-separated parameters. If either lookup fails, the row
        ' keeps its negative value.
        Dim UN_PIdx As Integer = m_DataInfo.FindIndex(Function(x) x.Dtype = "UN_P")
        If UN_PIdx < 0 Then
            Exit Sub
        End If

        Dim DataInfo As New ClsDataInfo
        UN_PIdx = DataInfo.GetItemPos(UN_PIdx, m_DataInfo)
        If UN_PIdx < 0 Then
            Exit Sub
        End If
        ' Integer.Parse throws on a token that is not numeric.
        m_Point(Row) = Integer.Parse(ParamList(UN_PIdx))

    End Sub

    ''' <summary>
    ''' ポイントチェック
    ''' </summary>
    ''' <param name="PointNo"></param>
    ''' <returns></returns>
    Public Function ChkPoint(ByVal PointNo As Integer) As Boolean
        Dim bRet As Boolean = True

        ' True when some row holds that point number. GetPointRow returns the first such row, or
        ' -1.
        Dim Index As Integer = Array.IndexOf(m_Point, PointNo)
        If Index < 0 Then
            bRet = False
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' ポイントRow取得
    ''' </summary>
    ''' <param name="PointNo"></param>
    ''' <returns></returns>
    Public Function GetPointRow(ByVal PointNo As Integer) As Integer
        Return Array.IndexOf(m_Point, PointNo)
    End Function

    ''' <summary>
    ''' コマンドにあったポイント情報の生成
    ''' </summary>
    ''' <param name="PointNo"></param>
    ''' <returns></returns>
    Public Function CrtPointPara(ByVal PointNo As Integer) As Boolean

        ' Switches the loaded definition to the point command. m_CJobDef must already be set by
        ' SetPoint, SetCmdPoint or ChgPointNo.
        Dim bRet As Boolean = m_CJobDef.GetDefineSem(POINT_NO, 0, m_CmdInfo, m_DataInfo)
        If Not bRet Then
            Return bRet
        End If
        m_CmdName = m_CmdInfo.CmdName
        m_TypeName = m_CmdInfo.TypeName               ' 2025.7.4

        Dim ToText As New ClsDefToText
        ' Default parameter text is built from the header kept by SetPoint and the point
        ' definition.
        bRet = ToText.DefToText(m_Header, m_DataInfo)
        If Not bRet Then
            Return bRet
        End If

        Dim CmdParam As String = ToText.GetParam
        m_RbtPosi = New ClsRbtPosition
        ' Reads the current position of robot m_RbtNo, so RbtNo must be set before this call.
        m_RbtPosi.GetRbtPosition(m_RbtNo)               ' 2024.12.2 V2.03

        Try
            ' Exceptions from SetParaPoint, such as a missing UN_P item, are shown with stack
            ' information and turn into False.
            SetRbtPosi(PointNo, CmdParam)
        Catch ex As Exception
            Dim ErMsg As String = ex.Message
            ErMsg += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(ErMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' ポイントデータ設定処理
    ''' </summary>
    ''' <param name="PointNo"></param>
    ''' <param name="Param"></param>
    Private Sub SetRbtPosi(ByVal PointNo As Integer, ByVal Param As String)
        ' Parameters are space-separated tokens, and each replacement below goes by the token
        ' position from GetItemPos.
        Dim ParamList() As String = Param.Split(" ")
        Dim Index As Integer
        Dim ItemPos As Integer

        ' ExtendAFlagNames
        '   1024.12.2 V2.03
        ' を使うことによる処理変更
        ' RbtNo を追加
        Dim RbtData As New ClsRbtData
        ' The point number is written first, then SP, then each axis item.
        SetParaPoint(PointNo, ParamList)
        SetParaSP(ParamList)
        Dim ExtInx As Integer = 0
        Dim DataInfo As New ClsDataInfo
        Dim PosiStr As String
        Dim PosiData As String
        For n = 0 To m_DataInfo.Count - 1
            ' Items whose type has no robot-position index are skipped. The index selects the
            ' value read from m_RbtPosi.
            Index = RbtData.GetRbtExtIndex(m_DataInfo(n).Dtype, ExtInx)
            If Index < 0 Then
                Continue For
            End If
            ItemPos = DataInfo.GetItemPos(n, m_DataInfo)
            If ItemPos < 0 Then
                Continue For
            End If

            PosiStr = ParamList(ItemPos)
            ' FormatVal fits the robot value to the item's length.
            PosiData = m_CjobComm.FormatVal(m_DataInfo(n).Len, m_RbtPosi(Index))


            ' Tokens containing "---" keep their text.
            If PosiStr.IndexOf("---") >= 0 Then
                Continue For
            End If

            ' A token written in parentheses keeps them, so "(12.5)" becomes the new value inside
            ' parentheses.
            If PosiStr.IndexOf("(") >= 0 Then
                PosiData = "(" + PosiData + ")"
            End If

            ParamList(ItemPos) = PosiData
        Next

        m_PointParam = String.Join(" ", ParamList)

    End Sub

    ''' <summary>
    ''' ポイント番号設定処理
    ''' </summary>
    ''' <param name="PointNo"></param>
    ''' <param name="Param"></param>
    Private Sub SetParaPoint(ByVal PointNo As Integer, ByRef Param() As String)
        ' Unlike SetPointNo, a missing UN_P item throws with a resource message, which
        ' CrtPointPara catches.
        Dim UN_PIdx As Integer = m_DataInfo.FindIndex(Function(x) x.Dtype = "UN_P")
        If UN_PIdx < 0 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_Point_01")
            Throw New Exception(ErrMsg)
        End If

        Dim DataInfo As New ClsDataInfo
        UN_PIdx = DataInfo.GetItemPos(UN_PIdx, m_DataInfo)
        If UN_PIdx < 0 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_Point_02")
            Throw New Exception(ErrMsg)
        End If
        Param(UN_PIdx) = PointNo.ToString

    End Sub

    ''' <summary>
    ''' SP設定処理
    ''' </summary>
    ''' <param name="Param"></param>
    Private Sub SetParaSP(ByRef Param() As String)
        Dim ToText As New ClsToText
        Dim UB_SPIdx As Integer
        UB_SPIdx = m_DataInfo.FindIndex(Function(x) x.Dtype = "UB_SP")
        If UB_SPIdx < 0 Then
            Exit Sub
        End If

        Dim DataInfo As New ClsDataInfo
        Dim ItemPos As Integer = DataInfo.GetItemPos(UB_SPIdx, m_DataInfo)
        If ItemPos < 0 Then
            Exit Sub
        End If

        ' Sp is written in base 2 (5 gives "101"), and DegitAlign then fits it to the item's Len.
        Dim PaliSp As String = Convert.ToString(m_RbtPosi.GetSp, 2)
        Param(ItemPos) = ToText.DegitAlign(PaliSp, m_DataInfo(UB_SPIdx).Len)
    End Sub

    ''' <summary>
    ''' 直交、関節のコマンドポイント処理
    ''' </summary>
    ''' <param name="Dgv"></param>
    Public Sub SetCmdPoint(ByVal Dgv As DataGridView)
        m_Cnt = 0
        ' Both maps are rebuilt from scratch on each call.
        m_CmdPoint.Clear()
        ReDim m_Point(Dgv.Rows.Count - 1)
        m_CjobComm.ArrayClear(-1, m_Point)

        m_CJobDef = ClsJobDefine.Instance       '2024.3.22

        Dim DataInfo As New ClsDataInfo

        Dim CmdNo() As String
        Dim PointIdx() As Integer = Nothing
        Dim RegPoint As New ClsRegPoint
        Dim PointList As New List(Of Integer)
        For row As Integer = 1 To Dgv.Rows.Count - 1
            ' Row 0 is the header. Cell 0 holds "n0,n1", parsed as integers, which throws if they
            ' are not numeric.
            CmdNo = Split(Dgv.Rows(row).Cells(0).Value.ToString, ",")
            Dim CmdNo0 As Integer = Integer.Parse(CmdNo(0))
            Dim CmdNo1 As Integer = Integer.Parse(CmdNo(1))

            ' A failed definition or register lookup returns at once, leaving the maps filled only
            ' up to the previous row.
            Dim bRet As Boolean = m_CJobDef.GetDefineSem(CmdNo0, CmdNo1, m_CmdInfo, m_DataInfo)
            If Not bRet Then
                Return
            End If
            bRet = RegPoint.SetRegPoint(Dgv.Rows(row).Cells(4).Value.ToString, m_DataInfo)
            If Not bRet Then
                Return
            End If

            PointList = RegPoint.RegPoint
            ' Register points of commands other than 127, except entries of -1, are recorded as
            ' uses by this row.
            If CmdNo0 <> 127 Then
                For n = 0 To PointList.Count - 1
                    If PointList(n) = -1 Then
                        Continue For
                    End If
                    Dim CmdPoint As New CMD_POINT
                    CmdPoint.Row = row
                    CmdPoint.PointNo = PointList(n)
                    m_CmdPoint.Add(CmdPoint)
                Next
            End If

            ' PointIdx receives the definition indexes of the point items; a result below 1 means
            ' there are none.
            Dim PointIndx As Integer = DataInfo.GetPointIndex(m_DataInfo, PointIdx)
            If PointIndx < 1 Then
                'ポイント項目が１でない場合、飛ばす
                Continue For
            End If

            Dim ParamList() As String = Split(Dgv.Rows(row).Cells(4).Value.ToString, " ")
            ' For ordinary commands, each point item value is recorded as a use. For a 127 row,
            ' the first point item gives the row's own point number in m_Point.
            If CmdNo0 <> 127 Then
                For n = 0 To PointIdx.Length - 1
                    Dim ItemPos As Integer = DataInfo.GetItemPos(PointIdx(n), m_DataInfo)
                    If ItemPos < 0 Then
                        Return
                    End If
                    Dim CmdPoint As New CMD_POINT
                    CmdPoint.Row = row
                    CmdPoint.PointNo = Integer.Parse(ParamList(ItemPos))
                    m_CmdPoint.Add(CmdPoint)
                Next
            Else
                Dim ItemPos As Integer = DataInfo.GetItemPos(PointIdx(0), m_DataInfo)
                If ItemPos < 0 Then
                    Continue For                        '2024.3.22
                End If
                m_Point(row) = Integer.Parse(ParamList(ItemPos))
                m_Cnt += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' 行にポイントがあるかの判定
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <returns></returns>
    Public Function IsPointRow(ByVal Row As Integer) As Boolean
        ' Row must lie within the array sized by the last SetPoint or SetCmdPoint.
        If (m_Point(Row) < 0) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' ポイントがコマンドに使われているの判定
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <returns></returns>
    Public Function IsCmdUse(ByVal Row As Integer) As Boolean
        Dim bRet As Boolean = True

        Dim PointNo As Integer = m_Point(Row)
        If PointNo < 0 Then
            Return False
        End If
        ' True when any command row refers to this row's point number.
        Dim Idx As Integer = m_CmdPoint.FindIndex(Function(n) n.PointNo = PointNo)
        If Idx < 0 Then
            bRet = False
            Return bRet
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' '行にあるコマンド内の最後のポイントNo
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <param name="Point"></param>
    ''' <returns></returns>
    Public Function GetPointNo(ByVal Row As Integer, ByRef Point() As Integer) As Integer
        ' Collects every point number recorded for the row, in m_CmdPoint order, growing Point one
        ' slot at a time. When none match, Point is left as passed and 0 is returned.
        Dim cnt As Integer = 0
        For idx = 0 To m_CmdPoint.Count - 1
            If m_CmdPoint(idx).Row = Row Then
                ReDim Preserve Point(cnt)
                Point(cnt) = m_CmdPoint(idx).PointNo
                cnt += 1
            End If
        Next
        Return cnt

    End Function

    ''' <summary>
    ''' Pointの変更処理
    ''' </summary>
    ''' <param name="CmdTypeNo"></param>
    ''' <param name="CmdParam"></param>
    ''' <param name="PointPos"></param>
    ''' <param name="NewPointNo"></param>
    ''' <returns></returns>
    Public Function ChgPointNo(ByVal CmdTypeNo As String, ByVal CmdParam As String, ByVal PointPos As Integer, ByVal NewPointNo As Integer) As Boolean
        Dim bRet As Boolean
        m_CJobDef = ClsJobDefine.Instance

        Dim DataInfo As New ClsDataInfo

        Dim CmdNo() As String = Split(CmdTypeNo, ",")
        Dim CmdNo0 As Integer = Integer.Parse(CmdNo(0))
        Dim CmdNo1 As Integer = Integer.Parse(CmdNo(1))

        ' Loads the definition for the row's type pair, so name, type and item positions refer to
        ' that command.
        bRet = m_CJobDef.GetDefineSem(CmdNo0, CmdNo1, m_CmdInfo, m_DataInfo)
        If Not bRet Then
            Return False
        End If
        m_CmdName = m_CmdInfo.CmdName
        m_TypeName = m_CmdInfo.TypeName               ' 2025.7.4

        ' Tries the register point first. Its result stands only when the command has no direct
        ' point items.
        bRet = ChgRegPointNo(CmdParam, PointPos, NewPointNo)

        Dim ItemPos As Integer
        Dim PointIdx() As Integer = Nothing
        Dim PointCnt As Integer = DataInfo.GetPointIndex(m_DataInfo, PointIdx)
        If PointCnt < 1 Then
            Return bRet
        End If
        ' PointPos must be a valid index into PointIdx. This replacement starts again from the
        ' original CmdParam, so it overwrites any m_PointParam set by ChgRegPointNo.
        ItemPos = DataInfo.GetItemPos(PointIdx(PointPos), m_DataInfo)
        If ItemPos < 0 Then
            Return False
        End If

        Dim ParamList() As String = Split(CmdParam, " ")
        ' If the point item sits at token 3, token 3 becomes NewPointNo and all other tokens stay
        ' as given.
        ParamList(ItemPos) = NewPointNo.ToString
        m_PointParam = Join(ParamList, " ")

        Return True
    End Function

    Private Function ChgRegPointNo(ByVal CmdParam As String, ByVal PointPos As Integer, ByVal NewPointNo As Integer) As Boolean
        Dim DataInfo As New ClsDataInfo
        Dim RegPoint As New ClsRegPoint
        Dim PointIdx As New List(Of Integer)

        Dim bRet As Boolean = RegPoint.SetRegPoint(CmdParam, m_DataInfo)
        If Not bRet Then
            Return bRet
        End If

        Dim ParamList() As String = Split(CmdParam, " ")

        ' GetIndex gives a definition index for each register point position and -1 where that
        ' position has none. PointPos must fall within this list.
        PointIdx = RegPoint.GetIndex
        If PointIdx.Count < 1 Then
            Return False
        End If
        If PointIdx(PointPos) = -1 Then
            Return False
        End If
        Dim ItemPos As Integer = DataInfo.GetItemPos(PointIdx(PointPos), m_DataInfo)
        If ItemPos < 0 Then
            Return False
        End If
        ParamList(ItemPos) = NewPointNo.ToString
        m_PointParam = Join(ParamList, " ")

        Return True
    End Function


End Class
