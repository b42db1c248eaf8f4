' Converts a CSV text job into a binary robot job file and installs it among the job folders of an
' export location. TextJobInport prepares a per-robot work folder, reads the text as UTF-8 or
' Shift_JIS depending on which one makes the first header field readable, and passes the lines to
' CnvTextToBin. CnvTextToBin encodes the header line into a 256-byte block and each later line
' into a step record appended to a temporary file. One JobMakeRelatedData instance per conversion
' collects sizes, sums, the step count and point numbers across these calls. SetAddrSum must run
' after the last step, because it writes those totals into the header. Header validation may
' reload the job definitions for the file's language, and TextJobInport reloads the definitions
' for the current culture afterwards.
Imports System.IO

Public Class ClsTextJobInp
	''' <summary>
	''' Range accepted for the job number in header field 1; CheckHeaderTextValue rejects anything
	''' outside it.
	''' </summary>
	Public Const NORMAL_JOBNO_MIN As Integer = 1
	Public Const NORMAL_JOBNO_MAX As Integer = 7999

	''' <summary>
	''' Pairs the numeric type code written to header byte 1 with the name that must appear in
	''' header field 17.
	''' </summary>
	Private Structure RobotType
		Public No As Integer
		Public Name As String
	End Structure

	''' <summary>
	''' Running state for one conversion, passed through header conversion, every step and
	''' SetAddrSum. CheckSum adds every step byte, GengoSum adds the total sizes of non-point steps,
	''' and PointSum adds the sizes of point records. PreCmdDataSize holds the previous non-point
	''' step's size for the back-link byte. UsedPointList holds the point numbers that steps refer
	''' to, and ExistPointList holds the numbers that point lines define.
	''' </summary>
	Private Class JobMakeRelatedData
		Public AxisExist As Integer
		Public PositionDataSize As Integer
		Public PointDataSize As Integer
		Public PreCmdDataSize As Integer
		Public NowCmdDataSize As Integer
		Public StepCount As Integer
		Public CheckSum As Integer
		Public GengoSum As Integer
		Public PointSum As Integer
		Public NowCmdNo As Integer '動作中のコマンドno
		Public NowTypeNo As Integer '動作中のコマンドtypeno
		Public UsedPointList As List(Of Integer)
		Public ExistPointList As List(Of Integer)

		Public Sub New()
			UsedPointList = New List(Of Integer)
			ExistPointList = New List(Of Integer)
		End Sub
	End Class

	''' <summary>
	''' Control words for steps whose definition holds several positions: CtrlDataIndex(k) is the
	''' definition index of the k-th UN_CN field and CtrlData(k) is the value to store there. As a
	''' Structure passed ByVal, its arrays are shared with the caller but CtrlDataCount changes stay
	''' local.
	''' </summary>
	Private Structure MultiPosRelatedData
		Public MultiFlag As Boolean
		Public CtrlDataCount As Integer
		Public _
			CtrlData() As Integer,
			CtrlDataIndex() As Integer

		Public Sub New(ByVal ArraySize As Integer)
			MultiFlag = False

			CtrlDataCount = 0

			ReDim _
				CtrlData(ArraySize - 1),
				CtrlDataIndex(ArraySize - 1)
		End Sub
	End Structure

	''' <summary>
	''' Capacity of the MultiPosRelatedData arrays, so a step can have at most three control fields.
	''' </summary>
	Private Const MultiPosCountMAX As Integer = 3
	''' <summary>
	''' Expected header tokens by field index, one table per language, both 18 entries long like a
	''' valid header. Non-empty entries are labels compared exactly, empty entries mark value
	''' fields, and entry 0 also decides the encoding and the language.
	''' </summary>
	Private m_TextHeaderStr_JP() As String = New String() {"ｼﾞｮﾌﾞ", "", "", "作業", "", "ﾂｰﾙ", "", "干渉", "", "ｽﾃｯﾌﾟ", "", "", "", "軸有無", "",
		"ｼｽﾃﾑ", "溶接", ""}

	Private m_TextHeaderStr_US() As String = New String() {"Job", "", "", "World", "", "Tool", "", "Area", "", "Step", "", "", "", "Axis", "",
		"System", "W", ""}

	Public Enum CnvErrCode
		None
		FileNotFound
		FolderNotFound
		FileCreateFailed
		FolderCreateFailed
		InvalidCharacterCode
		SynSyntaxError
	End Enum

	''' <summary>
	''' Robot type names for a Japanese header; the English table below uses the same codes in the
	''' same order.
	''' </summary>
	Private m_RbtTypeStr_JP() As RobotType = New RobotType() {
	New RobotType() With {.No = 11, .Name = "地上"},
	New RobotType() With {.No = 12, .Name = "天吊"},
	New RobotType() With {.No = 13, .Name = "壁掛"},
	New RobotType() With {.No = 21, .Name = "地上内蔵"},
	New RobotType() With {.No = 22, .Name = "天吊内蔵"},
	New RobotType() With {.No = 23, .Name = "壁掛内臓"},
	New RobotType() With {.No = 31, .Name = "地上内蔵2"},
	New RobotType() With {.No = 32, .Name = "天吊内蔵2"},
	New RobotType() With {.No = 33, .Name = "壁掛内臓2"}
	}

	Private m_RbtTypeStr_US() As RobotType = New RobotType() {
	New RobotType() With {.No = 11, .Name = "G-STD"},
	New RobotType() With {.No = 12, .Name = "T-STD"},
	New RobotType() With {.No = 13, .Name = "S-STD"},
	New RobotType() With {.No = 21, .Name = "G-INT"},
	New RobotType() With {.No = 22, .Name = "T-INT"},
	New RobotType() With {.No = 23, .Name = "S-INT"},
	New RobotType() With {.No = 31, .Name = "G-INT2"},
	New RobotType() With {.No = 32, .Name = "T-INT2"},
	New RobotType() With {.No = 33, .Name = "S-INT2"}
	}

	Private m_RbtNo As Integer
	''' <summary>
	''' Per-robot work folder in which the job is written and indexed before the whole folder is
	''' copied to the export location.
	''' </summary>
	Private m_JobWorkPath As String
	''' <summary>
	''' Encoding that the header line was detected in; it is used to encode the digit strings placed
	''' in header bytes 44 and 78.
	''' </summary>
	Private m_Enc As System.Text.Encoding
	Private m_CJobDef As ClsJobDefine
	''' <summary>
	''' Culture whose job definitions are loaded right now; compared with the current culture to
	''' decide whether the definitions must be reloaded.
	''' </summary>
	Public m_Culture As String = ""
	Private m_CjobComm As New ClsJobEditCmm

	''' <summary>
	''' RbtNo is zero-based: 0 formats the work folder name with 1. Without an encoding, UTF-8
	''' without a byte order mark is used until detection replaces it.
	''' </summary>
	Public Sub New(Optional ByVal RbtNo As Integer = 0, Optional ByVal Enc As System.Text.Encoding = Nothing)
		m_RbtNo = RbtNo
		m_JobWorkPath = String.Format(JOBWORK_RBT_FOLDER, m_RbtNo + 1)
		m_Enc = Enc
		If (Enc Is Nothing) Then
			m_Enc = New System.Text.UTF8Encoding(False)
		End If

		m_CJobDef = ClsJobDefine.Instance

		m_Culture = System.Globalization.CultureInfo.CurrentCulture.Name
	End Sub

	''' <summary>
	''' Returns None only when the file was read, converted and copied. Missing paths, a failed
	''' work-folder setup, an unreadable encoding and any conversion failure each map to their own
	''' CnvErrCode. ExpFileFullPath and JobNo are set by CnvTextToBin as soon as the header passes,
	''' even if a later step fails.
	''' </summary>
	Public Function TextJobInport _
		(ByVal InpFilePath As String,
		ByVal ExpFolderPath As String,
		ByRef ExpFileFullPath As String,
		ByRef JobNo As Integer,
		ByVal MsgBoxDisp As Boolean) As CnvErrCode
		If (IO.File.Exists(InpFilePath) = False) Then
			Return CnvErrCode.FileNotFound
		End If

		If (IO.Directory.Exists(ExpFolderPath) = False) Then
			Return CnvErrCode.FolderNotFound
		End If


		Dim _
			Proccess_frmProgress As New frmProgress

		Proccess_frmProgress.Label1.Text = My.Resources.ResourceManager.GetString("JO_JobCopyProgress")
		Proccess_frmProgress.ProgressBar1.Maximum = 100
		Proccess_frmProgress.ProgressBar1.Value = 0

		Proccess_frmProgress.Show()
		Proccess_frmProgress.Refresh()

		Dim _
			Ret As Boolean

		' The progress dialog only lives for this copy; a False result aborts before the input
		' file is even opened.
		Ret = ClsJobEditCmm.CopyJobFolders(ExpFolderPath, m_JobWorkPath, True, Proccess_frmProgress)

		Proccess_frmProgress.Close()

		If (Ret = False) Then
			Return CnvErrCode.FolderCreateFailed
		End If


		' ジョブを読み込んだ結果、フォルダが存在しない場合、作業フォルダも削除する
		If (ClsJobEditCmm.CountJobCopyTraget(ExpFolderPath) = 0) Then
			UserUtility.CleanupFolder(m_JobWorkPath, True)
		End If

		Dim _
			TextJobData As List(Of String)

		TextJobData = New List(Of String)

		' Encoding detection: the first line is read as UTF-8, and if its first CSV field matches
		' neither language's first header token, the file is reopened as Shift_JIS and checked
		' again.
		Dim _
			Utf8 As New System.Text.UTF8Encoding(False),
			sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis"),
			sr As IO.StreamReader = New IO.StreamReader(InpFilePath, Utf8),
			temp As List(Of String)


		' UTF-8のチェック
		m_Enc = Utf8

		' An empty file gives Nothing here, which SplitCSVText turns into one empty field, so both
		' checks fail and InvalidCharacterCode is returned.
		TextJobData.Add(sr.ReadLine())

		temp = SplitCSVText(TextJobData(0), True)

		If (temp(0) <> m_TextHeaderStr_JP(0) AndAlso temp(0) <> m_TextHeaderStr_US(0)) Then
			TextJobData.Clear()

			' 文字コードがUTF-8で無いとき、Shift_JISで再チェック
			sr.Close()
			sr = New IO.StreamReader(InpFilePath, sjis)

			TextJobData.Add(sr.ReadLine())
			temp = SplitCSVText(TextJobData(0), True)
			If (temp(0) <> m_TextHeaderStr_JP(0) AndAlso temp(0) <> m_TextHeaderStr_US(0)) Then
				sr.Close()
				Return CnvErrCode.InvalidCharacterCode
			End If

			m_Enc = sjis
		End If

		While sr.Peek() > -1
			TextJobData.Add(sr.ReadLine())
		End While

		sr.Close()


		Dim _
			CnvOK As Boolean

		' Any exception from the conversion is caught without a message, leaving CnvOK False so
		' the caller sees SynSyntaxError.
		Try
			CnvOK = CnvTextToBin(TextJobData, ExpFolderPath, ExpFileFullPath, JobNo, MsgBoxDisp)
		Catch ex As Exception
		Finally
			Dim _
				Temp_Name As String

			' CheckHeaderTextValue sets m_Culture when it loads the definitions for the file's
			' language; if that differs from the current culture, the current culture's
			' definitions are loaded again here, whether or not the conversion succeeded.
			Temp_Name = System.Globalization.CultureInfo.CurrentCulture.Name
			If (Me.m_Culture <> Temp_Name) Then
				' メモリ上のカルチャ情報を読み込んだ言語に戻す
				ClsEditorMgr.Instance.ReadJobDef(Temp_Name)
				m_Culture = Temp_Name
			End If
		End Try

		If (CnvOK = False) Then
			Return CnvErrCode.SynSyntaxError
		End If

		Return CnvErrCode.None
	End Function

	''' <summary>
	''' Validates the whole text and builds the job in two temporary files: a 256-byte header and a
	''' stream of step records. It joins them, writes the result into the work folder, rebuilds that
	''' folder's index and copies the folder to ExpFolderPath. Any rule violation returns False,
	''' with no message unless a helper shows one.
	''' </summary>
	Private Function CnvTextToBin _
		(ByVal TextJobData As List(Of String),
		ByVal ExpFolderPath As String,
		ByRef ExpFileFullPath As String,
		ByRef JobNo As Integer,
		ByVal MsgBoxDisp As Boolean) As Boolean
		Dim _
			BinJobData(255) As Byte
		m_CjobComm.ArrayClear(0, BinJobData)
		Dim _
			CheckAndMakeData As New JobMakeRelatedData

		If (CnvTextHeaderToBinHeader(TextJobData(0), BinJobData, CheckAndMakeData) = False) Then
			Return False
		End If


		Dim _
			Temp As List(Of String)

		' Split again without removing quotes; field 1 already passed TryParse in its unquoted
		' form, so a quoted job number in the file makes Parse throw here.
		Temp = SplitCSVText(TextJobData(0))

		JobNo = Integer.Parse(Temp(1))

		Dim _
			FolderName As String,
			FileName As String

		FolderName = ""
		FileName = ""

		If (GetBinaryJobFolderAndFileName(JobNo, FolderName, FileName) = False) Then
			Return False
		End If


		' The path reported to the caller points into the export folder, while the file itself is
		' first saved under the work folder and reaches the export folder through the copy near
		' the end.
		ExpFileFullPath = ExpFolderPath & "\" & FolderName & "\" & FileName

		Dim _
			SaveFileFullPath As String

		SaveFileFullPath = m_JobWorkPath & "\" & FolderName & "\" & FileName


		' Overwrite confirmation is asked only in interactive mode; otherwise an existing job file
		' is replaced without asking.
		If (MsgBoxDisp) Then
			If (IO.File.Exists(SaveFileFullPath)) Then
				If (frmMsgBox.Instance.Disp(ClsResource.Instance.GetString("FJ_JobComm_08"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "", False) <> MsgBoxResult.Yes) Then
					Return False
				End If
			End If
		End If


		Dim _
			BinStepData(255) As Byte

		Dim _
			TmpFileName As String

		' GetTempFileName creates an empty file, which WriteBin needs because it opens with
		' FileMode.Open and appends each step record.
		TmpFileName = IO.Path.GetTempFileName()

		Dim _
			Pre_Cmd_No,
			Pre_Type_No As Integer

		Dim _
			Index As Integer,
			WriteBin_OK As Boolean

		Pre_Cmd_No = 0
		Pre_Type_No = 0

		WriteBin_OK = False

		' Index 0 is the header, so steps are numbered from 1 and that number appears in
		' CnvStepTextToBinary's error text.
		For Index = 1 To (TextJobData.Count - 1) Step 1
			' バイナリcmdファイル作成
			m_CjobComm.ArrayClear(0, BinStepData)

			If (CnvStepTextToBinary(Index, TextJobData(Index), CheckAndMakeData, BinStepData, MsgBoxDisp) = False) Then
				Return False
			End If

			' Pairing rule in both directions: CMD_EX_ARC2_1 must be followed directly by
			' CMD_EX_ARC3_1 with the same type number, and CMD_EX_ARC3_1 may only follow
			' CMD_EX_ARC2_1 that way. The _2 commands pair the same way. For example, ARC2_1 of
			' type 3 followed by ARC3_1 of type 3 passes, while ARC2_1 followed by any other
			' command fails.
			If (Pre_Cmd_No = CMD_EX_ARC2_1) Then
				If (CheckAndMakeData.NowCmdNo = CMD_EX_ARC3_1) Then
					If (Pre_Type_No <> CheckAndMakeData.NowTypeNo) Then
						' フレーム座標作成終了
						Return False
					End If
				Else
					Return False
				End If
			ElseIf (Pre_Cmd_No = CMD_EX_ARC2_2) Then
				If (CheckAndMakeData.NowCmdNo = CMD_EX_ARC3_2) Then
					If (Pre_Type_No <> CheckAndMakeData.NowTypeNo) Then
						' ツール姿勢作成終了
						Return False
					End If
				Else
					Return False
				End If
			End If

			If (CheckAndMakeData.NowCmdNo = CMD_EX_ARC3_1) Then
				If (Pre_Cmd_No = CMD_EX_ARC2_1) Then
					If (Pre_Type_No <> CheckAndMakeData.NowTypeNo) Then
						' フレーム座標作成終了失敗
						Return False
					End If
				Else
					Return False
				End If
			ElseIf (CheckAndMakeData.NowCmdNo = CMD_EX_ARC3_2) Then
				If (Pre_Cmd_No = CMD_EX_ARC2_2) Then
					If (Pre_Type_No <> CheckAndMakeData.NowTypeNo) Then
						' ツール姿勢作成終了失敗
						Return False
					End If
				Else
					Return False
				End If
			End If

			' エンド作成済み、ポジション以外をチェック
			If (WriteBin_OK = True) Then
				If (CheckAndMakeData.NowCmdNo <> POINT_NO) Then
					' エンドの後にスッテプを書き込んだ
					Return False
				End If
			Else
				' エンド作成前、ポジションをチェック
				If (CheckAndMakeData.NowCmdNo = POINT_NO) Then
					' ポジションがエンドより前にある
					Return False
				End If
			End If

			If (CheckAndMakeData.NowCmdNo = JOB_END) Then
				WriteBin_OK = True
			End If

			' StepCount already includes the current line here, so up to 9998 steps are accepted
			' before JOB_END, which is not checked and makes at most 9999.
			If (WriteBin_OK = False) Then
				If (CheckAndMakeData.StepCount > 9998) Then
					' ジョブの上限をこえた
					Return False
				End If
			End If


			' Kept for the pairing check on the next line.
			Pre_Cmd_No = CheckAndMakeData.NowCmdNo
			Pre_Type_No = CheckAndMakeData.NowTypeNo

			' バイナリcmdファイルへ書き込み
			If (WriteBin(TmpFileName, False, CheckAndMakeData.NowCmdDataSize, BinStepData, MsgBoxDisp) = False) Then
				m_CjobComm.DelFile(TmpFileName)

				Return False
			End If
		Next Index


		' Text that ends without a JOB_END line is rejected.
		If (WriteBin_OK = False) Then
			Return False
		End If


		' ポジションのcheck
		For Each _
			PositionNo As Integer In CheckAndMakeData.UsedPointList

			' Every point number used by a command must be defined by some point line after
			' JOB_END.
			If CheckAndMakeData.ExistPointList.IndexOf(PositionNo) < 0 Then
				Return False
			End If
		Next


		' Each pair of defined point numbers is compared, so a list such as 1, 2, 1 fails when
		' index 0 meets index 2.
		For Index = 0 To (CheckAndMakeData.ExistPointList.Count - 1)
			For Index2 = 0 To (CheckAndMakeData.ExistPointList.Count - 1)
				If (Index <> Index2) Then
					If (CheckAndMakeData.ExistPointList(Index) = CheckAndMakeData.ExistPointList(Index2)) Then
						Return False
					End If
				End If
			Next
		Next


		' バイナリジョブデータのsum部作成, ヘッダーへ書き込み
		SetAddrSum(BinJobData, CheckAndMakeData)

		Dim _
			TmpHeaderFileName As String

		TmpHeaderFileName = IO.Path.GetTempFileName()

		' バイナリヘッダーファイル書き込み
		If (WriteBin(TmpHeaderFileName, False, 256, BinJobData, MsgBoxDisp) = False) Then
			m_CjobComm.DelFile(TmpFileName)
			m_CjobComm.DelFile(TmpHeaderFileName)

			Return False
		End If

		If (CmdToJob(TmpFileName, TmpHeaderFileName, MsgBoxDisp) = False) Then
			m_CjobComm.DelFile(TmpFileName)
			m_CjobComm.DelFile(TmpHeaderFileName)

			Return False
		End If

		Dim _
			Ret As Boolean

		Ret = True

		' Every path that reaches this block deletes both temporary files in Finally, and an
		' exception here becomes a False result with an optional message.
		Try
			' ファイル書き込み処理

			If (IO.Directory.Exists(IO.Path.GetDirectoryName(SaveFileFullPath)) = False) Then
				IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(SaveFileFullPath))
			End If

			IO.File.Copy(TmpHeaderFileName, SaveFileFullPath, True)

			' 作業フォルダにあるすべてのジョブフォルダの　モードファイルを作り直す。
			Dim _
				dt As New DataTable

			Dim _
				headerArray() As String,
				takeoutHeader As String,
				headerIndex As Integer

			' Column names come from resources; only the column at index 1 is typed Int32, and the
			' others hold strings.
			headerArray = {"", "FJ_Main_10", "FJ_Main_11", "FJ_Main_12",
				"FJ_Main_13", "FJ_Main_14", "FJ_Main_15"}
			takeoutHeader = ""

			' まずテーブルの大枠を作る
			For headerIndex = 0 To (headerArray.Length - 1)
				takeoutHeader = ClsResource.Instance.GetString(headerArray(headerIndex))

				If (headerIndex = 1) Then
					dt.Columns.Add(takeoutHeader, Type.GetType("System.Int32"))
				Else
					dt.Columns.Add(takeoutHeader)
				End If
			Next

			dt.Clear()

			Dim _
				c4_5Mgr As ClsC4_C5Mgr,
				Job As ClsJobFile,
				JobStr As ClsCreateIdx,
				ErrList As List(Of String)

			c4_5Mgr = New ClsC4_C5Mgr()

			Job = New ClsJobFile
			' The job table and the index are rebuilt from the whole work folder, so the index
			' covers the jobs already there as well as the new one.
			Job.SetKind = c4_5Mgr.ChkMixed(m_JobWorkPath)
			Job.JobList(m_JobWorkPath, dt)
			dt.AcceptChanges()

			JobStr = New ClsCreateIdx
			JobStr.SetDataTbl = dt

			ErrList = JobStr.CrtIdxFile(m_JobWorkPath)

			' Copies the work folder over the export folder, overwriting same-named files.
			FileIO.FileSystem.CopyDirectory(m_JobWorkPath, ExpFolderPath, True)
		Catch ex As Exception
			Dim _
				ErrorStr As String

			ErrorStr = ex.Message

			If (MsgBoxDisp) Then
				MessageBox.Show(ErrorStr, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If

			Ret = False
		Finally
			m_CjobComm.DelFile(TmpFileName)
			m_CjobComm.DelFile(TmpHeaderFileName)
		End Try

		Return Ret
	End Function

	''' <summary>
	''' Maps a job number to a folder and file name from its hexadecimal parts; each folder covers
	''' 128 numbers. For example, 300 gives 300 \ 256 = 1 and 300 Mod 256 = 44, so the folder is
	''' "BD010" and the file "J-2C.RBT"; 7999 gives "BD1F0" and "J-3F.RBT".
	''' </summary>
	Private Function GetBinaryJobFolderAndFileName _
		(ByVal JobNo As Integer,
		ByRef FolderName As String,
		ByRef FileName As String) As Boolean
		If (JobNo < ClsTextJobInp.NORMAL_JOBNO_MIN OrElse JobNo > ClsTextJobInp.NORMAL_JOBNO_MAX) Then
			' Numbers outside the normal range are allowed only from this fixed list.
			Select Case JobNo
				Case 50000,
					51000,
					52000,
					53000,
					54000,
					50100,
					50200,
					50300,
					50400,
					50500
				Case Else
					Return False
			End Select
		End If

		' Right(…, 2) keeps two hex digits of the high part, and the last character is 0 or 1
		' depending on whether the low byte is below 128.
		FolderName = _
			"BD" & Right("0" & Hex(JobNo \ 256), 2) & Hex((JobNo Mod 256) \ 128)
		FileName = _
			"J-" & Right("0" & Hex(JobNo Mod 256), 2) & ".RBT"

		Return True
	End Function

	''' <summary>
	''' Validates the header fields and fills a 256-byte header image. BinaryHeader is replaced only
	''' on success. An exception shows a message box even when the caller is not interactive, then
	''' returns False.
	''' </summary>
	Private Function CnvTextHeaderToBinHeader _
		(ByVal TextHeader As String,
		ByRef BinaryHeader() As Byte,
		ByRef JobMakeData As JobMakeRelatedData) As Boolean
		Dim Temp As List(Of String)

		Temp = SplitCSVText(TextHeader, True)

		' Starts with the Japanese table; CheckHeaderTextValue swaps it ByRef for the English
		' table on an English header, so the name lookup below searches the matching language.
		Dim RbtTypeStr() As RobotType = m_RbtTypeStr_JP

		If (CheckHeaderTextValue(Temp, RbtTypeStr, True) = False) Then
			Return False
		End If


		Dim _
			BinaryHeaderWork(255) As Byte

		m_CjobComm.ArrayClear(0, BinaryHeaderWork)
		BinaryHeaderWork(15) = 1

		Dim _
			i As Integer,
			Temp2() As Byte

		Try
			' The first two bytes of the job number go to both offsets 2-3 and 8-9.
			Temp2 = GetByteData(Temp(1))
			BinaryHeaderWork(2) = Temp2(0)
			BinaryHeaderWork(3) = Temp2(1)
			BinaryHeaderWork(8) = Temp2(0)
			BinaryHeaderWork(9) = Temp2(1)

			' The comment arrives as "[text]", because the check demands the brackets. The
			' brackets are removed, the rest is Shift_JIS-encoded into bytes 24-43, and it is
			' padded with spaces or cut off at 20 bytes.
			Dim _
				StringBuider As New System.Text.StringBuilder(Temp(2))

			StringBuider.Remove(0, 1)
			StringBuider.Remove(StringBuider.Length - 1, 1)

			Dim _
				sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

			Temp2 = sjis.GetBytes(StringBuider.ToString())

			For i = 0 To 19
				If (i <= (Temp2.Length - 1)) Then
					BinaryHeaderWork(24 + i) = Temp2(i)
				Else
					BinaryHeaderWork(24 + i) = Asc(" ")
				End If
			Next

			Temp2 = GetByteData(Temp(4))
			BinaryHeaderWork(12) = Temp2(0)

			Temp2 = GetByteData(Temp(6))
			BinaryHeaderWork(13) = Temp2(0)

			Temp2 = GetByteData(Temp(8))
			BinaryHeaderWork(14) = Temp2(0)

			' Field 10 is written to bytes 10-11 here, but SetAddrSum later overwrites those bytes
			' with the counted steps.
			Temp2 = GetByteData(Temp(10))
			BinaryHeaderWork(10) = Temp2(0)
			BinaryHeaderWork(11) = Temp2(1)

			Dim _
				TempDate As DateTime,
				TempStr As String

			' The current time as twelve digits goes to bytes 44-55; these are ASCII digits, so
			' UTF-8 and Shift_JIS give the same bytes.
			TempDate = DateTime.Now()
			TempStr = TempDate.ToString("yyyyMMddHHmm")
			Temp2 = m_Enc.GetBytes(TempStr)

			For i = 0 To (Temp2.Length - 1)
				BinaryHeaderWork(44 + i) = Temp2(i)
			Next

			' Date field YYYY-MM-DD and time field HH:MM are joined and their separators removed,
			' giving twelve digits for bytes 78-89.
			TempStr = (Temp(11) & Temp(12))

			TempStr = TempStr.Replace("-", "")
			TempStr = TempStr.Replace(":", "")

			Temp2 = m_Enc.GetBytes(TempStr)

			For i = 0 To (Temp2.Length - 1)
				BinaryHeaderWork(78 + i) = Temp2(i)
			Next

			Dim _
				Position As Integer

			' Each of the ten axis characters maps to one bit, starting at &H200 and shifting
			' right. Any character other than '-' sets its bit, and every present axis after the
			' first adds 4 bytes to the 21-byte position size. For example, "MRST------" gives
			' &H3C0 and 21 + 3 * 4 = 33.
			Position = &H200

			Dim _
				Param As String,
				AxisExist As Integer

			Param = ""

			AxisExist = 0

			Dim _
				PositionDataSize As Integer

			PositionDataSize = 21

			For i = 0 To (Temp(14).Length - 1)
				Param = Temp(14).Substring(i, 1)
				If (Param <> "-") Then
					AxisExist = (AxisExist Or Position)
					If (i <> 0) Then
						PositionDataSize += 4
					End If
				End If
				Position >>= 1
			Next

			' Only the low two bytes of the mask and the low byte of the size are stored.
			Temp2 = BitConverter.GetBytes(AxisExist)
			BinaryHeaderWork(68) = Temp2(0)
			BinaryHeaderWork(69) = Temp2(1)

			Temp2 = BitConverter.GetBytes(PositionDataSize)
			BinaryHeaderWork(70) = Temp2(0)

			JobMakeData.AxisExist = AxisExist
			JobMakeData.PositionDataSize = PositionDataSize

			' 2バイトのpatterndataが位置データより後ろにある分
			JobMakeData.PointDataSize = (PositionDataSize + 2)

			' ロボットタイプによるヘッダーの差分関係
			'*****************************************************************************************
			Dim _
				RbtHdText As New ClsRbtHdText,
				Rt As Integer

			Rt = 0

			' Validation already required a matching name, so Rt does not stay 0 after this loop.
			For i = 0 To (RbtTypeStr.Length - 1)
				If (RbtTypeStr(i).Name = Temp(17)) Then
					Rt = RbtTypeStr(i).No

					Exit For
				End If
			Next

			BinaryHeaderWork(0) = 1 '①ヘッダー種類
			BinaryHeaderWork(1) = CByte(Rt And &HFF) '①ロボットタイプ
			'*****************************************************************************************

		Catch ex As Exception
			Dim _
				ErrorStr As String

			ErrorStr = ex.Message & ControlChars.NewLine

			Dim _
				jobIO As New ClsJobEditCmm

			ErrorStr = ErrorStr & "(" & jobIO.GetExceptStr(ex.StackTrace) & ")"
			MessageBox.Show(ErrorStr, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

			Return False
		End Try

		BinaryHeader = BinaryHeaderWork

		Return True
	End Function

	''' <summary>
	''' Appends a comma so that every field, the last included, ends at a comma. The regex then
	''' takes either a quoted run (doubled quotes allowed) or everything up to the next comma.
	''' EraseDQM strips only one outer pair of quotes and leaves doubled inner quotes as they are.
	''' For example, a,"b,c" gives a and b,c; an empty line gives one empty field.
	''' </summary>
	Private Function SplitCSVText(ByVal CSVText As String, Optional ByVal EraseDQM As Boolean = False) As List(Of String)
		Dim _
			reg As New System.Text.RegularExpressions.Regex("(""(?:[^""]|"""")*""|[^,]*),"),
			csvLine As String

		csvLine = CSVText & ","

		Dim _
			mc As System.Text.RegularExpressions.MatchCollection,
			m As System.Text.RegularExpressions.Match,
			val As String

		mc = reg.Matches(csvLine)

		Dim _
			lst As New List(Of String)

		For Each m In mc
			val = m.Groups(1).Value

			If EraseDQM Then
				If val.Length >= 2 AndAlso val.StartsWith("""") AndAlso val.EndsWith("""") Then
					Dim sb As New System.Text.StringBuilder(val)

					sb.Remove(0, 1)
					sb.Remove(sb.Length - 1, 1)
					val = sb.ToString()
				End If
			End If

			lst.Add(val)
		Next

		Return lst
	End Function

	''' <summary>
	''' Returns True only for exactly 18 fields that match one language's labels, with every value
	''' in range and a robot type name from that language's table. Field 0 selects the label set,
	''' the robot table returned through RbtTypeStr and the target culture. With ChangeCulture, a
	''' differing culture causes the definitions to be reloaded, and the result of that reload
	''' becomes the return value.
	''' </summary>
	Private Function CheckHeaderTextValue _
		(ByVal HeaderText As List(Of String),
		ByRef RbtTypeStr() As RobotType,
		Optional ByVal ChangeCulture As Boolean = False) As Boolean
		If (HeaderText.Count <> 18) Then
			Return False
		End If

		Dim _
			StrValue() As String,
			targetCultureName As String,
			ValueInt As Integer
		StrValue = m_TextHeaderStr_JP
		targetCultureName = "ja-JP"
		ValueInt = 0

		If (HeaderText(0) <> StrValue(0)) Then
			StrValue = m_TextHeaderStr_US
			RbtTypeStr = m_RbtTypeStr_US

			targetCultureName = "en-US"

			If (HeaderText(0) <> StrValue(0)) Then
				Return False
			End If
		End If

		' Job number: an integer from NORMAL_JOBNO_MIN to NORMAL_JOBNO_MAX.
		If ((Integer.TryParse(HeaderText(1), ValueInt) = True) AndAlso (ValueInt >= NORMAL_JOBNO_MIN)) = False Then
			Return False
		End If

		If (ValueInt > NORMAL_JOBNO_MAX) Then
			Return False
		End If

		' ジョブコメントのチェック処理追加
		Dim _
			CJobIO As New ClsJobEditCmm

		' The comment must be bracketed and at most 22 bytes as GetByteCount counts them, brackets
		' included.
		If (CJobIO.GetByteCount(HeaderText(2)) > 22) OrElse (HeaderText(2).StartsWith("[") = False) OrElse (HeaderText(2).EndsWith("]") = False) Then
			Return False
		End If

		If (HeaderText(3) <> StrValue(3)) Then
			Return False
		End If

		' The values after the labels must lie in 1-8, 1-8, 0-5 and 1-9999, checked in that order.
		If ((Integer.TryParse(HeaderText(4), ValueInt) = True) AndAlso (ValueInt >= 1)) = False Then
			Return False
		End If

		If (ValueInt > 8) Then
			Return False
		End If


		If (HeaderText(5) <> StrValue(5)) Then
			Return False
		End If

		If ((Integer.TryParse(HeaderText(6), ValueInt) = True) AndAlso (ValueInt >= 1)) = False Then
			Return False
		End If

		If (ValueInt > 8) Then
			Return False
		End If

		If (HeaderText(7) <> StrValue(7)) Then
			Return False
		End If

		If ((Integer.TryParse(HeaderText(8), ValueInt) = True) AndAlso (ValueInt >= 0)) = False Then
			Return False
		End If

		If (ValueInt > 5) Then
			Return False
		End If

		If (HeaderText(9) <> StrValue(9)) Then
			Return False
		End If

		If ((Integer.TryParse(HeaderText(10), ValueInt) = True) AndAlso (ValueInt >= 1)) = False Then
			Return False
		End If

		If (ValueInt > 9999) Then
			Return False
		End If


		' Calendar format only: month 01-12 and day 01-31, without checking the day against the
		' month.
		If (System.Text.RegularExpressions.Regex.IsMatch(HeaderText(11), "^[0-9]{4}-(0[1-9]|1[0-2])-(0[1-9]|[12][0-9]|3[01])$") = False) Then
			Return False
		End If

		If (System.Text.RegularExpressions.Regex.IsMatch(HeaderText(12), "^([01][0-9]|2[0-3]):[0-5][0-9]$") = False) Then
			Return False
		End If

		If (HeaderText(13) <> StrValue(13)) Then
			Return False
		End If

		' Each of the ten positions is either '-' or its own letter in the fixed order M R S T U V
		' W J K L.
		If (System.Text.RegularExpressions.Regex.IsMatch(HeaderText(14), "^[\-M][\-R][\-S][\-T][\-U][\-V][\-W][\-J][\-K][\-L]$") = False) Then
			Return False
		End If

		If (HeaderText(15) <> StrValue(15)) Then
			Return False
		End If

		If (HeaderText(16) <> StrValue(16)) Then
			Return False
		End If

		Dim _
			ExistRbtTypeStr As Boolean

		ExistRbtTypeStr = False

		For Each RbtType As RobotType In RbtTypeStr
			If (HeaderText(17) = RbtType.Name) Then
				ExistRbtTypeStr = True

				Exit For
			End If
		Next

		If (ExistRbtTypeStr = True) Then
			If (ChangeCulture = True) Then
				' デフォルトカルチャが入力のカルチャと異なる場合、カルチャを入力のカルチャに変更する
				Dim _
					Temp_Name As String

				Temp_Name = System.Globalization.CultureInfo.CurrentCulture.Name

				' Compared with the current culture, not with m_Culture, so the definitions are
				' reloaded whenever the file's language differs from the culture in use.
				If (targetCultureName <> Temp_Name) Then
					ExistRbtTypeStr = ClsEditorMgr.Instance.ReadJobDef(targetCultureName)
					If (ExistRbtTypeStr = True) Then
						m_Culture = targetCultureName
					End If
				End If
			End If
		End If

		Return ExistRbtTypeStr
	End Function

	''' <summary>
	''' Integer.Parse throws on text that is not an integer; callers take the first one, two or four
	''' bytes of the four returned.
	''' </summary>
	Private Function GetByteData _
		(ByVal Str As String) As Byte()
		Dim _
			t_int As Integer

		t_int = Integer.Parse(Str)

		Return BitConverter.GetBytes(t_int)
	End Function

	''' <summary>
	''' Converts one step line. Fields 0 and 1 name the command and type, which the job definitions
	''' turn into numbers and a field definition list. ParamCheck validates the line against that
	''' list, CnvParam fills the buffer from field 2 on, and SetJobSize completes the record and the
	''' running totals.
	''' </summary>
	Private Function CnvStepTextToBinary _
		(ByVal StepNo As Integer,
		ByVal StepText As String,
		ByRef JobMakeData As JobMakeRelatedData,
		ByRef CmdBinaryData() As Byte,
		ByVal MsgBoxDisp As Boolean) As Boolean
		Dim _
			CmdNo,
			TypeNo As Byte

		Dim temp As List(Of String)
		temp = SplitCSVText(StepText, True)

		' 空行がある場合エラーである
		If (temp.Count < 2) Then
			Return False
		End If

		If (m_CJobDef.GetCmdTypeNo(temp(0), temp(1), CmdNo, TypeNo, MsgBoxDisp) = False) Then
			Return False
		End If

		' Recorded before the remaining checks so that CnvTextToBin can apply its order and
		' pairing rules to this line.
		JobMakeData.NowCmdNo = CmdNo
		JobMakeData.NowTypeNo = TypeNo

		Dim _
			CmdInfo As ClsJobDefine.CMD_INFO

		CmdInfo = New ClsJobDefine.CMD_INFO

		Dim _
			DataInfoList As List(Of ClsJobDefine.DATA_INFO)

		DataInfoList = New List(Of ClsJobDefine.DATA_INFO)

		Dim _
			Result As Boolean

		Result = m_CJobDef.GetDefineSem(CmdNo, TypeNo, CmdInfo, DataInfoList, False)

		' 作成ステップがサポート外ならエラー
		If Result = False Then
			Return Result
		End If

		If (ParamCheck(JobMakeData, temp, DataInfoList) = False) Then
			Return False
		End If

		Dim _
			CjobInfo As New ClsDataInfo,
			MultiPosData As New MultiPosRelatedData(MultiPosCountMAX)

		MultiPosData.MultiFlag = CjobInfo.MultiPosChk(DataInfoList)

		If (MultiPosData.MultiFlag = True) Then
			Call CjobInfo.SetDataPosition(JobMakeData.PositionDataSize, DataInfoList)
		End If

		' CnvParam adds to this size, so it must start from zero for every step.
		JobMakeData.NowCmdDataSize = 0

		Try
			' Fields 0 and 1 are dropped, so in CnvParam the name and value of definition n sit at
			' indices 2n and 2n+1.
			CnvParam(temp.GetRange(2, (temp.Count - 2)), DataInfoList, JobMakeData, MultiPosData, CmdBinaryData)
		Catch ex As Exception
			Dim _
				ErrorStr As String

			ErrorStr = "StepNo=" & StepNo.ToString() & ControlChars.NewLine & ex.Message

			ErrorStr = ErrorStr & "(" & m_CjobComm.GetExceptStr(ex.StackTrace) & ")"

			If (MsgBoxDisp) Then
				MessageBox.Show(ErrorStr, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If

			Return False
		End Try

		SetJobSize(JobMakeData, CmdNo, TypeNo, CmdBinaryData)

		Return True
	End Function

	''' <summary>
	''' Walks the field definitions against name/value pairs, where Param_Count is raised before and
	''' after each value so that it skips the names. Each value is encoded according to its Dtype
	''' and copied to its Pos plus any axis offset, and its Size is added to NowCmdDataSize. UN_CN
	''' fields only mark where control words go; the words themselves are collected from axis values
	''' and written at the end.
	''' </summary>
	Private Sub CnvParam _
		(ByVal Param As List(Of String),
		ByVal DataInfoList As List(Of ClsJobDefine.DATA_INFO),
		ByRef JobMakeData As JobMakeRelatedData,
		ByVal MultiPosData As MultiPosRelatedData,
		ByRef BinaryData() As Byte)
		Dim _
			ClsToTextObj As New ClsToText,
			PattarnData(50) As Byte,
			t_int As Integer,
			PositionStr As String,
			firstDataFlag As Boolean,
			Param_Count As Integer,
			Index,
			Seg,
			Ctrl_Index As Integer

		PositionStr = ""
		firstDataFlag = True
		Param_Count = 0

		Dim _
			BinCtrl_Index As Integer,
			BinCtrl_Data As Integer

		BinCtrl_Index = -1
		' AxisData can clear axis bits in this control word.
		BinCtrl_Data = INIT_CNTL 'デフォルトは内蔵

		Dim _
			Dtype As String,
			read_line_seg As Integer,
			AxisOK As Boolean,
			PointIndex As Integer

		Dim _
			PointData As Boolean,
			N_R_Index As Integer

		PointData = True

		' Tells AxisData whether the step has an N_R field, which changes how external axis
		' offsets are counted.
		N_R_Index = DataInfoList.FindIndex(Function(s) s.Dtype = "N_R")
		If N_R_Index < 0 Then
			PointData = False
		End If

		Param_Count = 0
		read_line_seg = -1

		For Index = 0 To DataInfoList.Count - 1
			PointIndex = 0
			m_CjobComm.ArrayClear(0, PattarnData)

			Param_Count += 1

			' Only the first definition passes through this block; a leading UN_CN without display
			' data is recorded as a control field here.
			If (firstDataFlag = True) Then
				If (DataInfoList(Index).DisData = "") Then
					If (DataInfoList(Index).Dtype = "UN_CN") Then
						BinCtrl_Index = Index

						If (MultiPosData.MultiFlag = True) Then
							MultiPosData.CtrlDataIndex(MultiPosData.CtrlDataCount) = Index
							MultiPosData.CtrlDataCount += 1
						End If

					End If

					If (Param_Count = 0) Then
						firstDataFlag = False
						If (DataInfoList(Index).Dtype <> "UN_CN") Then
							JobMakeData.NowCmdDataSize += DataInfoList(Index).Size
						End If

						Continue For
					End If
				End If

				firstDataFlag = False
			End If

			' Fields without display data take up Size bytes that stay zero, and their value text
			' is never read.
			If (DataInfoList(Index).DisData = "" And DataInfoList(Index).Dtype <> "UN_CN") Then
				JobMakeData.NowCmdDataSize += DataInfoList(Index).Size
				Param_Count += 1
				Continue For
			Else
				PositionStr = Param(Param_Count)
			End If

			Dtype = DataInfoList(Index).Dtype

			Select Case Dtype
				Case "UN", _
				     "N", _
				     "UN_AX", _
				     "N_SPD"
					' A pulldown value is turned into its stored number first, and that number is
					' kept in read_line_seg for a later UN_RP field of the same step.
					If (DataInfoList(Index).PullDown <> "") Then
						PositionStr = PullDownChg(PositionStr, DataInfoList(Index).PullDown)
						Integer.TryParse(PositionStr, read_line_seg)
					End If

					Call GetFormData(PositionStr, DataInfoList(Index).Len, PattarnData, True)

				Case "UN_P", _
				     "UN_RP"
					Call GetFormData(PositionStr, DataInfoList(Index).Len, PattarnData)

					' UN_RP numbers count as point references only when the last pulldown value
					' was 2. Point lines add their number to the defined list, and all other steps
					' add it to the used list.
					If (DataInfoList(Index).Dtype = "UN_P" OrElse (DataInfoList(Index).Dtype = "UN_RP" AndAlso read_line_seg = 2)) Then
						Select Case JobMakeData.NowCmdNo
							Case POINT_NO
								JobMakeData.ExistPointList.Add(Integer.Parse(PositionStr))

							Case Else
								JobMakeData.UsedPointList.Add(Integer.Parse(PositionStr))

						End Select
					End If

				Case "UN_CN"
					BinCtrl_Index = Index
					Param_Count += 1

					' Each further control field starts a new group: the word built so far belongs
					' to the previous group, and the next group starts again from INIT_CNTL.
					If (MultiPosData.MultiFlag = True) Then
						If (MultiPosData.CtrlDataCount > 0) Then
							MultiPosData.CtrlData(MultiPosData.CtrlDataCount - 1) = BinCtrl_Data
						End If

						BinCtrl_Data = INIT_CNTL 'デフォルトは内蔵
						MultiPosData.CtrlDataIndex(MultiPosData.CtrlDataCount) = Index
						MultiPosData.CtrlDataCount += 1

						PointIndex = 0
					End If

					Continue For
				Case "UB", _
				     "B", _
				     "UB_SP"
					If (DataInfoList(Index).Dtype = "UB_SP") Then
						' A '*' value leaves the field zeroed but still counts its size.
						If PositionStr.IndexOf("*") >= 0 Then
							Param_Count += 1
							JobMakeData.NowCmdDataSize += DataInfoList(Index).Size

							Continue For
						End If
					End If

					' UB values are base-2 text and UH values base-16, so "101" becomes 5 and "1F"
					' becomes 31 before byte encoding.
					t_int = Convert.ToInt32(PositionStr, 2)

					Call ClsRbtHdBin.GetByteData(t_int.ToString(), PattarnData)

				Case "UH", _
				     "H"
					t_int = Convert.ToInt32(PositionStr, 16)

					Call ClsRbtHdBin.GetByteData(t_int.ToString(), PattarnData)

				Case "UC", _
				     "C"
					Call StrForm(DataInfoList(Index).Size, PositionStr, PattarnData)

				Case "U_PM"
					Call PatternMask(PositionStr, DataInfoList(Index), PattarnData)

				Case "UB_REG"
					Call RegElement(PositionStr, DataInfoList(Index), PattarnData)

				Case Else
					' A False result leaves the field out entirely: nothing is written and its
					' size is not counted.
					AxisOK = AxisData(PositionStr, DataInfoList(Index), JobMakeData, PointData, BinCtrl_Data, PointIndex, PattarnData)

					If (AxisOK = False) Then
						Param_Count += 1
						Continue For
					End If

			End Select

			' Helpers may replace PattarnData with a shorter array, for example four bytes from
			' GetFormData. Copying stops at its length, so a Size of 8 copies only 4 bytes.
			For Seg = 0 To (DataInfoList(Index).Size - 1)

				If (Seg >= PattarnData.Length) Then
					Exit For
				End If

				BinaryData(DataInfoList(Index).Pos + PointIndex + Seg) = PattarnData(Seg)
			Next

			JobMakeData.NowCmdDataSize += DataInfoList(Index).Size
			Param_Count += 1
		Next

		' Steps without a control field need no control word.
		If (BinCtrl_Index = -1) Then
			' 操作パラメータがない場合、終了
			Return
		End If

		' 操作パラメータの書き込み
		If (MultiPosData.MultiFlag = False) Then
			PattarnData = BitConverter.GetBytes(BinCtrl_Data)

			For Seg = 0 To (DataInfoList(BinCtrl_Index).Size - 1)
				BinaryData(DataInfoList(BinCtrl_Index).Pos + Seg) = PattarnData(Seg)
			Next

			JobMakeData.NowCmdDataSize += DataInfoList(BinCtrl_Index).Size
		Else
			' The last group's word is stored here because no later UN_CN field exists to store
			' it.
			MultiPosData.CtrlData(MultiPosData.CtrlDataCount - 1) = BinCtrl_Data

			For Ctrl_Index = 0 To (MultiPosData.CtrlDataCount - 1)
				PattarnData = BitConverter.GetBytes(MultiPosData.CtrlData(Ctrl_Index))

				For Seg = 0 To (DataInfoList(MultiPosData.CtrlDataIndex(Ctrl_Index)).Size - 1)
					BinaryData(DataInfoList(MultiPosData.CtrlDataIndex(Ctrl_Index)).Pos + Seg) = PattarnData(Seg)
				Next

				JobMakeData.NowCmdDataSize += DataInfoList(MultiPosData.CtrlDataIndex(Ctrl_Index)).Size
			Next
		End If
	End Sub

	''' <summary>
	''' The field count must be 2 * definitions + 2, for example 8 fields for 3 definitions. Each
	''' name must equal the defined Name, or be empty when DisName is empty. Values must be empty
	''' when there is no display data, and otherwise lie within Limit, written as "max,min". Any
	''' parse or index exception counts as invalid.
	''' </summary>
	Private Function ParamCheck _
		(ByVal JobMakeData As JobMakeRelatedData,
		ByVal Param As List(Of String),
		ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Boolean
		Dim _
			ParamCount As Integer

		ParamCount = (DataInfo.Count * 2) + 2

		If (Param.Count <> ParamCount) Then

			Return False
		End If

		Dim _
			i As Integer,
			[ParamArray]() As String,
			Dtype As String,
			AxisIndex As Integer,
			Min,
			Max,
			Val As Decimal,
			ValArray() As String,
			MuliStInp As Boolean

		i = 2
		MuliStInp = False
		AxisIndex = -1

		For Each dataInfo1 As ClsJobDefine.DATA_INFO In DataInfo
			If (dataInfo1.DisName <> "") Then

				If (Param(i) <> dataInfo1.Name) Then
					Return False
				End If
			ElseIf Param(i) <> "" Then
				Return False
			End If

			i += 1

			If (dataInfo1.DisData <> "") Then
				Min = 0
				Max = 0

				' A Limit with ':' holds one "max,min" pair for each pulldown choice; the choice
				' index is set by the last pulldown field matched, so a Limit like this before any
				' pulldown fails.
				If (dataInfo1.Limit.Contains(":")) Then
					If AxisIndex = -1 Then
						Return False
					End If

					[ParamArray] = Split(dataInfo1.Limit, ":")
					ValArray = Split([ParamArray](AxisIndex), ",")
				Else
					ValArray = Split(dataInfo1.Limit, ",")
				End If


				Try
					Dtype = dataInfo1.Dtype

					Select Case Dtype
						Case "UN",
						     "UN_CN",
						     "UN_P",
						     "UN_RP",
						     "UN_AX"
							If (dataInfo1.PullDown <> "") Then
								Dim e As ClsJobDefine = ClsJobDefine.Instance
								Dim PullDownData(,) As String = Nothing
								e.GetPullDownSem(dataInfo1.PullDown, PullDownData)
								' Row 0 of the pulldown table holds the display texts. A match
								' records its column as AxisIndex and skips the range check; a
								' text that is not in the table fails.
								For k = 0 To CInt(PullDownData.Length / 2 - 1)
									If (PullDownData(0, k) = Param(i)) Then
										AxisIndex = k
										Exit Select
									End If
								Next
								Return False
							End If

							Max = Decimal.Parse(ValArray(0))
							Min = Decimal.Parse(ValArray(1))
							Val = Decimal.Parse(Param(i))

							Dim len As Integer = 0

							' The digits after '.' in Len give the decimal places for rounding
							' before the range test. With two places, 1.005 rounds away from zero
							' to 1.01.
							If (dataInfo1.Len <> "" AndAlso _
							    dataInfo1.Len.Contains(".") = True) Then
								Dim len_array() As String = Split(dataInfo1.Len, ".")
								If (Integer.TryParse(len_array(1), len) = False) Then
									Return False
								End If
							End If

							Val = Math.Round(Val, len, MidpointRounding.AwayFromZero)

							If (Min > Val OrElse _
							    Max < Val) Then
								Return False
							End If

						Case "N"
							Max = Decimal.Parse(ValArray(0))
							Min = Decimal.Parse(ValArray(1))
							Val = Decimal.Parse(Param(i))

							Dim len As Integer = 0

							If (dataInfo1.Len <> "" AndAlso _
							    dataInfo1.Len.Contains(".") = True) Then
								Dim len_array() As String = Split(dataInfo1.Len, ".")
								If (Integer.TryParse(len_array(1), len) = False) Then
									Return False
								End If
							End If

							Val = Math.Round(Val, len, MidpointRounding.AwayFromZero)

							If (Min > Val OrElse _
							    Max < Val) Then
								Return False
							End If

						Case "UB_SP"
							' A '*' here means every axis field after it in the step must also be
							' '*'.
							If (Param(i) = "*") Then
								MuliStInp = True

								Exit Select
							End If

							Max = Decimal.Parse(ValArray(0))
							Min = Decimal.Parse(ValArray(1))
							Val = New Decimal(Convert.ToInt32(Param(i), 2))

							If (Min > Val OrElse _
							    Max < Val) Then
								Return False
							End If

						Case "N_X",
						     "N_Y",
						     "N_Z",
						     "N_A",
						     "N_B",
						     "N_C",
						     "N_R",
						     "N_S",
						     "N_T",
						     "N_U",
						     "N_V",
						     "N_W",
						     "N_J",
						     "N_K",
						     "N_L"

							If (MuliStInp = True) Then
								If (Param(i) = "*") Then

									Exit Select
								End If

								Return False
							End If

							Dim rbData As New ClsRbtData
							Dim nextBit As Integer = 0

							rbData.GetRbtExtIndex(dataInfo1.Dtype, nextBit)

							' 外部軸が存在しなくてヌルデータがあればOK
							If ((JobMakeData.AxisExist And nextBit) = 0) AndAlso
							   (Param(i) = "---" OrElse Param(i) = "(---)") Then
								Exit Select
							End If

							Max = Decimal.Parse(ValArray(0))
							Min = Decimal.Parse(ValArray(1))
							Dim val_hikaku As String

							' Parentheses only mark the value for the control word and are removed
							' before the range test.
							If (Param(i).IndexOf("("c) >= 0) Then
								val_hikaku = Param(i).Replace("(", "")
								val_hikaku = val_hikaku.Replace(")", "")
								Val = Decimal.Parse(val_hikaku)
							Else
								Val = Decimal.Parse(Param(i))
							End If

							Dim len As Integer = 0

							If (dataInfo1.Len <> "" AndAlso _
							    dataInfo1.Len.Contains(".") = True) Then
								Dim len_array() As String = Split(dataInfo1.Len, ".")
								If (Integer.TryParse(len_array(1), len) = False) Then
									Return False
								End If
							End If

							Val = Math.Round(Val, len, MidpointRounding.AwayFromZero)

							If (Min > Val OrElse _
							    Max < Val) Then
								Return False
							End If
						Case "UC"
							Dim CInfo As New ClsJobEditCmm()

							If (CInfo.GetByteCount(Param(i)) > dataInfo1.Size) Then
								Return False
							End If
						Case "U_PM"
							' The pattern must have exactly Len characters, each '.', '0' or '1'.
							If (Param(i).Length <> CDbl(dataInfo1.Len)) Then
								Return False
							End If

							For index = 0 To (Param(i).Length - 1)
								If Param(i)(index) <> "." AndAlso _
								   Param(i)(index) <> "0" AndAlso _
								   Param(i)(index) <> "1" Then
									Return False
								End If
							Next
						Case "UB_REG"

							If (Param(i).Length <> CDbl(dataInfo1.Len)) Then
								Return False
							End If

							For index = 0 To (Param(i).Length - 1)
								If Param(i)(index) <> "0" AndAlso _
								   Param(i)(index) <> "1" Then
									Return False
								End If
							Next

						Case "N_SPD"
							If (dataInfo1.PullDown = "") Then
								If (Param(i).Contains(".") = True) Then
									Return False
								End If

								Max = Decimal.Parse(ValArray(0))
								Min = Decimal.Parse(ValArray(1))

								Val = Decimal.Parse(Param(i))

								If (Min > Val OrElse _
								Max < Val) Then
									Return False
								End If
							Else
								' F1 to F4 are accepted as they are; any other value must be a
								' whole number within the range.
								If ((Param(i) <> "F1") AndAlso _
								    (Param(i) <> "F2") AndAlso _
								    (Param(i) <> "F3") AndAlso _
								    (Param(i) <> "F4")) Then
									' Fコマンドの時以外は端数のチェック

									If (Param(i).Contains(".") = True) Then
										Return False
									End If

									Max = Decimal.Parse(ValArray(0))
									Min = Decimal.Parse(ValArray(1))

									Val = Decimal.Parse(Param(i))
									Val = Math.Round(Val, 0, MidpointRounding.AwayFromZero)

									If (Min > Val OrElse _
									Max < Val) Then
										Return False
									End If
								End If
							End If

						' Any other type that carries display data is rejected.
						Case Else
							Return False
						End Select
				Catch ex As Exception
					Return False
				End Try
			Else
				If (Param(i) <> "") Then
					Return False
				End If
			End If

			i += 1
		Next
		Return True
	End Function

	''' <summary>
	''' Maps a display text to its stored value through row 0 (texts) and row 1 (values) of the
	''' pulldown table. A later match replaces an earlier one, and an empty or missing match returns
	''' the original text.
	''' </summary>
	Private Function PullDownChg(ByVal Val As String, ByVal Pule As String) As String
		Dim _
			PullDnObj(,) As String,
			t_str As String

		PullDnObj = Nothing
		t_str = ""

		Dim _
			RetVal As String

		RetVal = Val

		Call m_CJobDef.GetPullDownSem(Pule, PullDnObj)

		Dim i As Integer
		For i = 0 To (PullDnObj.GetLength(1) - 1)

			If (PullDnObj(0, i) = Val) Then
				t_str = PullDnObj(1, i)
			End If
		Next

		If (t_str = "") Then
			t_str = RetVal
		End If

		Return t_str
	End Function

	''' <summary>
	''' If DecPoint(Len) has no '.' part, the text is converted as is. Otherwise it is scaled by ten
	''' to the number of decimals and Val is replaced with the four bytes of the integer. For
	''' example, "12.345" with two decimals gives 1234.5, which becomes 1235 with Round set and 1234
	''' without, since Convert.ToInt32 rounds halves to even.
	''' </summary>
	Private Sub GetFormData _
		(ByVal Data As String,
		ByVal Len As String,
		ByRef Val() As Byte,
		Optional ByVal Round As Boolean = False)
		Dim _
			ClsCjobCnv As New ClsToText,
			PointPos As String,
			PointPosData As String

		PointPos = ClsCjobCnv.DecPoint(Len)

		PointPosData = ""

		Dim _
			Offset() As String

		Offset = Split(PointPos, ".")

		If (Offset.Length = 1) Then
			Call ClsRbtHdBin.GetByteData(Data, Val)
		Else

			Dim t_dec,
				t_dappa As Decimal,
				t_pos As Integer,
				t_int As Integer,
				t_byte() As Byte

			t_dec = Decimal.Parse(Data)

			t_pos = Integer.Parse(Offset(1))

			t_dappa = 10 ^ t_pos
			If (Round = True) Then
				t_int = Math.Round(t_dec * t_dappa, 0, MidpointRounding.AwayFromZero)
			Else
				t_int = Convert.ToInt32(t_dec * t_dappa)
			End If

			t_byte = BitConverter.GetBytes(t_int)
			Val = t_byte
		End If
	End Sub

	''' <summary>
	''' Replaces Bd with a Size-byte array filled with spaces and copies the code page 932 bytes of
	''' the text to its start.
	''' </summary>
	Private Sub StrForm _
		(ByVal Size As Integer,
		ByVal Str As String,
		ByRef Bd() As Byte)
		ReDim Bd(Size - 1)
		m_CjobComm.ArrayClear(Asc(" "), Bd)

		Dim _
			sj As System.Text.Encoding,
			sjb() As Byte

		sj = System.Text.Encoding.GetEncoding(932)
		sjb = sj.GetBytes(Str)

		m_CjobComm.ArraySet(0, sjb.Length, sjb, Bd)
	End Sub

	''' <summary>
	''' Packs a pattern of '0', '1' and '.' into a data word and a mask word. The string is reversed
	''' so that its last character becomes bit 0; each non-dot sets its mask bit and keeps its
	''' digit, while a dot gives 0 with no mask bit. For example, "1.0." gives data 8 and mask 10.
	''' </summary>
	Private Sub PatternMask _
		(ByVal Pattern As String,
		ByVal DataInfo As ClsJobDefine.DATA_INFO,
		ByRef Val() As Byte)
		Dim BitCount As Integer = 1
		Dim BitMask As Integer = 0
		Dim BitData As Integer = 0
		Dim BitStr As String = ""
		Dim PatStr As String
		Dim BitStrtemp As String
		Dim BitSize As Integer = DataInfo.Size / 2

		' Size / 2 rounded to an integer must be 1 or 2: 1 writes one data byte and one mask byte,
		' and 2 writes two bytes of each.
		If (BitSize = 0 Or BitSize > 2) Then
			Dim t_str As String

			t_str = ClsResource.Instance.GetString("CJ_ToText_04")

			Throw New Exception(t_str)
		End If

		PatStr = m_CjobComm.Reverse(Pattern)

		Dim Index As Integer

		For Index = 0 To (DataInfo.Len - 1)
			BitStrtemp = PatStr.Substring(Index, 1)

			If (BitStrtemp <> ".") Then
				BitMask = (BitMask Or BitCount)
				BitStr = BitStr & BitStrtemp
			Else
				BitStr = BitStr & "0"
			End If

			BitCount = BitCount << 1
		Next

		BitStr = m_CjobComm.Reverse(BitStr)

		BitData = Convert.ToInt32(BitStr, 2)

		Dim _
			Val1 As Byte(),
			Val2 As Byte(),
			Val3 As Byte()

		ReDim _
			Val1(3),
			Val2(3),
			Val3(3)

		Val1 = BitConverter.GetBytes(BitData)
		Val2 = BitConverter.GetBytes(BitMask)

		If (BitSize = 1) Then
			Val(0) = Val1(0)
			Val(1) = Val2(0)
		Else
			Val(0) = Val1(0)
			Val(1) = Val1(1)
			Val(2) = Val2(0)
			Val(3) = Val2(1)
		End If
	End Sub

	''' <summary>
	''' Returns whether the field is written, which is True when the axis bit is in the header mask.
	''' '*' and "---" values return early and leave Val zeroed. A parenthesized value clears the
	''' axis bit in the control word if it is set. For types at index 6 and above, OffSet shifts the
	''' write position by whole fields counted from the present axes.
	''' </summary>
	Private Function AxisData _
		(ByVal Data As String,
		ByVal DataInfo As ClsJobDefine.DATA_INFO,
		ByVal JobMakeData As JobMakeRelatedData,
		ByVal RAxisExist As Boolean,
		ByRef CtrlData As Integer,
		ByRef OffSet As Integer,
		ByRef Val() As Byte) As Boolean
		Dim CtrlData_str As String = ""
		Dim rgdat As New ClsRbtData
		Dim rgend As Integer = 0
		Dim rgflg As Integer


		rgflg = rgdat.GetRbtExtIndex(DataInfo.Dtype, rgend)
		If (rgflg < 0) Then
			Dim t_str As String

			t_str = ClsResource.Instance.GetString("CJ_ToText_01")
			t_str = t_str & ControlChars.NewLine & "(" & DataInfo.Dtype & ")"

			Throw New Exception(t_str)
		End If

		Dim Run As Boolean = False

		If ((JobMakeData.AxisExist And rgend) <> 0) Then
			Run = True
		End If

		If (Data.IndexOf("*") >= 0) Then
			Return Run
		Else

			If Data.IndexOf("(") >= 0 Then
				If ((CtrlData And rgend) <> 0) Then
					CtrlData = (CtrlData Xor rgend)
				End If
			End If

			Data = Data.Replace("(", "")
			Data = Data.Replace(")", "")

			If (Data.IndexOf("---") >= 0) Then
				' 外部軸単独のstp
				Return Run
			Else
				Dim _
					RunCnt As Integer,
					def As Integer

				RunCnt = 0

				If (rgflg < 6) Then
					OffSet = 0
				Else
					def = rgdat.ExtPosCnt(JobMakeData.AxisExist, rgend)

					' With no counted position the field is not written, although its value is
					' still encoded below.
					If (def = 0) Then
						Run = False
					Else

						RunCnt = rgdat.GetRunCnt(JobMakeData.AxisExist)

						If (RAxisExist = False) Then
							def -= RunCnt ' patternからの差分を求める
						End If

						OffSet = (((def) - 1) * DataInfo.Size)
					End If

				End If


				Call GetFormData(Data, DataInfo.Len, Val, True)
			End If

		End If

		Return Run
	End Function

	''' <summary>
	''' Size must be 4: the base-2 text is shifted left one bit into two bytes, followed by two
	''' &amp;HFF bytes. For example, "101" gives 5, then 10, then &amp;H0A &amp;H00 &amp;HFF
	''' &amp;HFF.
	''' </summary>
	Private Sub RegElement _
		(ByVal Reg As String,
		ByVal DataInfo As ClsJobDefine.DATA_INFO,
		ByRef Val() As Byte)
		If (DataInfo.Size <> 4) Then
			Dim t_str As String

			t_str = ClsResource.Instance.GetString("CJ_ToText_04")

			Throw New Exception(t_str)
		End If

		Dim BitData As Integer
		BitData = Convert.ToInt32(Reg, 2)
		BitData = BitData << 1

		Dim Val1() As Byte
		ReDim Val1(3)
		Val1 = BitConverter.GetBytes(BitData)
		Val(0) = Val1(0)
		Val(1) = Val1(1)
		Val(2) = &HFF
		Val(3) = &HFF
	End Sub

	''' <summary>
	''' A point record adds its PointDataSize bytes to the checksum and PointSum, and does not count
	''' as a step. A command record gets its total length (data + 5) in byte 1, the previous
	''' command's length in byte 0 and the command and type in bytes 2-3. For example, data sizes 10
	''' then 4 give byte0/byte1 of 0/15 and then 15/9.
	''' </summary>
	Private Sub SetJobSize _
		(ByRef JobMakeData As JobMakeRelatedData,
		ByVal CmdNo As Byte,
		ByVal TypeNo As Byte,
		ByRef CmdBinaryData() As Byte)
		If (CmdNo = POINT_NO) Then
			' ポジションの場合
			For i = 0 To (JobMakeData.PointDataSize - 1)
				JobMakeData.CheckSum += CmdBinaryData(i)
			Next

			JobMakeData.PointSum += JobMakeData.PointDataSize
		Else
			' ポジション以外の場合
			CmdBinaryData(0) = JobMakeData.PreCmdDataSize
			JobMakeData.NowCmdDataSize += 5
			CmdBinaryData(1) = JobMakeData.NowCmdDataSize
			JobMakeData.PreCmdDataSize = JobMakeData.NowCmdDataSize
			CmdBinaryData(2) = CmdNo
			CmdBinaryData(3) = TypeNo

			JobMakeData.GengoSum += JobMakeData.NowCmdDataSize

			JobMakeData.StepCount += 1

			For i = 0 To (JobMakeData.NowCmdDataSize - 1)
				JobMakeData.CheckSum += CmdBinaryData(i)
			Next
		End If
	End Sub

	''' <summary>
	''' FileNew True creates or truncates the file; False opens an existing file. Either way the
	''' first Len bytes of Bd are written at the end.
	''' </summary>
	Private Function WriteBin _
		(ByVal File As String,
		ByVal FileNew As Boolean,
		ByVal Len As Integer,
		ByVal Bd() As Byte,
		Optional ByVal MsgBoxDisp As Boolean = True) _
		As Boolean
		Dim ReData As Boolean = True
		Dim fm As FileMode

		Dim fa As FileAccess = System.IO.FileAccess.Write

		If FileNew = True Then
			fm = FileMode.Create
		Else
			fm = FileMode.Open
		End If

		Try

			Using fs As New FileStream(File, fm, fa)

				fs.Seek(0, SeekOrigin.End)
				fs.Write(Bd, 0, Len)
			End Using
		Catch ex As Exception
			If (MsgBoxDisp) Then
				MessageBox.Show(ex.Message & ControlChars.NewLine & File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If

			ReData = False
		End Try

		Return ReData
	End Function

	''' <summary>
	''' Fills in the totals from the whole conversion. Bytes 64-67 hold the last address, GengoSum +
	''' PointSum - 1, and byte 71 keeps only the low byte of the checksum, so 1000 is stored as 232.
	''' The total length gives the number of 256-byte pages and the used length of the last one: 370
	''' gives 2 pages ending at 114, and 512 gives 2 pages ending at 256.
	''' </summary>
	Private Sub SetAddrSum _
		(ByRef Data() As Byte,
		ByVal JobMakeData As JobMakeRelatedData)
		Dim temp() As Byte

		temp = BitConverter.GetBytes(JobMakeData.StepCount)
		m_CjobComm.ArraySet(10, 2, temp, Data)

		temp = BitConverter.GetBytes(JobMakeData.GengoSum)
		m_CjobComm.ArraySet(60, 4, temp, Data)

		' ポジションのためのアドレス慮
		Dim i = JobMakeData.GengoSum + JobMakeData.PointSum - 1
		temp = BitConverter.GetBytes(i)
		m_CjobComm.ArraySet(64, 4, temp, Data)

		temp = BitConverter.GetBytes(JobMakeData.CheckSum)
		Data(71) = temp(0)

		Dim _
			PageCnt,
			EndAddr As Integer

		PageCnt = ((JobMakeData.GengoSum + JobMakeData.PointSum) \ 256)
		EndAddr = ((JobMakeData.GengoSum + JobMakeData.PointSum) Mod 256)

		If (EndAddr <> 0) Then
			PageCnt += 1
		Else
			EndAddr = 256
		End If

		temp = BitConverter.GetBytes(PageCnt)
		Call m_CjobComm.ArraySet(4, 2, temp, Data)

		temp = BitConverter.GetBytes(EndAddr)
		Call m_CjobComm.ArraySet(6, 2, temp, Data)

	End Sub

	''' <summary>
	''' Appends the step stream to the header file in 256-byte reads, then pads with zeros to the
	''' next 256-byte boundary. For example, 370 bytes are followed by 142 zero bytes; a length that
	''' is a multiple of 256 gets no padding because the last read returns 0.
	''' </summary>
	Private Function CmdToJob _
		(ByVal CmdFile As String,
		ByVal JobFile As String,
		Optional ByVal MsgBoxDisp As Boolean = True) As Boolean
		Dim ReData As Boolean = True
		Dim cmd(255) As Byte
		Dim rcnt As Integer

		Try
			Using fs As New FileStream(JobFile, FileMode.Open, FileAccess.Write)
				fs.Seek(0, SeekOrigin.End)

				Using cfs As New FileStream(CmdFile, FileMode.Open, FileAccess.Read)

					Do
						rcnt = cfs.Read(cmd, 0, 256)

						fs.Write(cmd, 0, rcnt)

					Loop Until (rcnt < 256)
					If (rcnt <> 0) Then
						rcnt = (256 - rcnt)

						Call m_CjobComm.ArrayClear(0, cmd)
						fs.Write(cmd, 0, rcnt)
					End If
				End Using
			End Using
		Catch ex As Exception
			If (MsgBoxDisp) Then
				MessageBox.Show(ex.Message & ControlChars.NewLine & JobFile, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If

			ReData = False
		End Try

		Return ReData
	End Function

	''' <summary>
	''' Reads only the header line, with the same encoding detection as TextJobInport, and validates
	''' it without reloading definitions. It returns the job number or the first error found, and
	''' updates m_Enc as a side effect.
	''' </summary>
	Public Function GetJobNoFromFile(ByVal FilePath As String, ByRef JobNo As Integer) As CnvErrCode
		If (IO.File.Exists(FilePath) = False) Then
			Return CnvErrCode.FileNotFound
		End If

		Dim _
			Line As String

		Line = ""

		Dim Utf8 As New System.Text.UTF8Encoding(False),
		    sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis"),
		    sr As IO.StreamReader = New IO.StreamReader(FilePath, Utf8)

		' UTF-8のチェック
		m_Enc = Utf8

		Line = sr.ReadLine()

		Dim temp As List(Of String)
		temp = SplitCSVText(Line, True)

		If (temp(0) <> m_TextHeaderStr_JP(0) AndAlso temp(0) <> m_TextHeaderStr_US(0)) Then
			' 文字コードがUTF-8で無いとき、Shift_JISで再チェック
			sr.Close()
			sr = New IO.StreamReader(FilePath, sjis)

			Line = sr.ReadLine()
			temp = SplitCSVText(Line, True)
			If (temp(0) <> m_TextHeaderStr_JP(0) AndAlso temp(0) <> m_TextHeaderStr_US(0)) Then
				sr.Close()
				Return CnvErrCode.InvalidCharacterCode
			End If

			m_Enc = sjis
		End If


		sr.Close()

		Dim RbtTypeStr() As RobotType = m_RbtTypeStr_JP

		If (CheckHeaderTextValue(temp, RbtTypeStr, False) = False) Then
			Return CnvErrCode.SynSyntaxError
		End If


		JobNo = Integer.Parse(temp(1))

		Return CnvErrCode.None
	End Function
End Class
