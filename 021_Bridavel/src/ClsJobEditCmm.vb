' Shared helpers for job editing: byte and array utilities, INI profile access through the Win32
' API, number formatting, control redraw suppression, and management of job folders on disk. The
' job-folder routines share one notion of a job folder, a top-level "BD" folder whose name passes
' IsJobFolderName, holding ".RBT" job files, plus the management files in m_MngFileNames at the
' root. CopyJobFolders counts its targets with CountJobCopyTraget before copying, and
' OnUploadJobFailed retries it against a user-chosen folder until it succeeds. CheckSoftLimit
' compares soft limits read from a job file with the global robot and positioner attributes, and
' copies them over when the user agrees.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO

Public Class ClsJobEditCmm
    ''' <summary>
    ''' Win32 message code for WM_SETREDRAW: wParam 0 stops a control repainting and 1 starts it
    ''' again.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = &HB

    '<プロトタイプ宣言>
    'iniファイルの読込み
    Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    'iniファイルへの書込み
    Declare Auto Function WritePrivateProfileString Lib "KERNEL32.DLL" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    '再描画制御
    Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As HandleRef, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    '排他処理用オブジェクト
    Private Shared m_LockObj As New Object

    ''' <summary> BOD/BOC の管理用48ファイル名 </summary>
    Private Shared m_MngFileNames As String() = {RC_FILE, IDX_FILE, SRT_FILE}

    ''' <summary> BD* フォルダのワイルドカード </summary>
    Private Shared m_FolderSearchPattern As String = "BD*"

    ''' <summary> ジョブファイルのワイルドカード </summary>
    Private Shared m_FileSearchPattern As String = "*.RBT"

    ''' <summary>
    ''' BOD/BOC の管理用ファイル名
    ''' </summary>
    Public Shared ReadOnly Property MngFileNames() As String()
        Get
            ' Returns the shared array itself, so any change a caller makes to an element is also
            ' seen by the copy, count and attribute routines.
            Return m_MngFileNames
        End Get
    End Property

    ''' <summary>
    ''' ジョブファイル検索パターン
    ''' </summary>
    Public Shared ReadOnly Property FileSearchPattern() As String
        Get
            Return m_FileSearchPattern
        End Get
    End Property

    ''' <summary>
    ''' ジョブフォルダの検索パターン
    ''' </summary>
    Public Shared ReadOnly Property FolderSearchPattern() As String
        Get
            Return m_FolderSearchPattern
        End Get
    End Property

    '*****************************
    '* バイトデータ取得（中央管理）
    '*****************************
    Public Sub ByteGet(ByVal data As Byte(),
                       ByVal offset As Integer, ByVal Size As Integer, ByRef value As Byte())

        Dim i As Integer

        ' Copies Size bytes, starting at data(offset), into value(0) onward; value must already
        ' hold at least Size elements, because it is written in place and never resized.
        For i = 0 To Size - 1
            value(i) = data(offset + i)
        Next i

    End Sub

    '*****************************
    '* 文字列逆転（中央管理）
    '*****************************
    Public Function Reverse(ByVal Str As String) As String
        ' Reverses by UTF-16 code unit, so "abc" becomes "cba".
        Dim buff() As Char = Str.ToCharArray
        Array.Reverse(buff)
        Return New String(buff)
    End Function

    '********************************
    'バイト配列クリア(GPT情報等用)
    '********************************
    Public Sub ArrayClear(ByVal Val As Byte, ByRef Data As Byte())

        Dim i As Integer

        ' Sets every element to Val; an empty array is left unchanged.
        For i = 0 To Data.Length - 1
            Data(i) = Val
        Next i

    End Sub

    '********************************
    '整数型配列クリア
    '********************************
    Public Sub ArrayClear(ByVal Val As Integer, ByRef Data As Integer())

        Dim i As Integer

        For i = 0 To Data.Length - 1
            Data(i) = Val
        Next i

    End Sub

    '********************************
    '倍精度実数型配列クリア
    '********************************
    Public Sub ArrayClear(ByVal Val As Double, ByRef Data As Double())

        Dim i As Integer

        For i = 0 To Data.Length - 1
            Data(i) = Val
        Next i

    End Sub

    '********************************
    '論理型配列クリア
    '********************************
    Public Sub ArrayClear(ByVal Val As Boolean, ByRef Data As Boolean())

        Dim i As Integer

        For i = 0 To Data.Length - 1
            Data(i) = Val
        Next i

    End Sub

    '********************************
    '配列に配列を設定(GPT情報等用)
    '********************************
    Public Sub ArraySet(ByVal Index As Integer, ByVal Len As Integer, ByVal Src As Byte(), ByRef Data As Byte())
        Dim i As Integer

        ' Copies Src(0..Len-1) to Data(Index..Index+Len-1); both arrays must be large enough for
        ' that range.
        For i = 0 To Len - 1
            Data(Index + i) = Src(i)
        Next i

    End Sub

    '********************************
    'ユーザー使用可能文字チェック
    '********************************
    Public Function ChkUseChar(ByVal Str As String) As Boolean
        ' Only the half-width space is rejected; other characters, including the full-width space,
        ' pass, and so does an empty string.
        If Str.IndexOf(" ") >= 0 Then
            Return False
        End If
        Return True
    End Function

    '********************************
    'バイト値を符号付き値に変換
    '********************************
    Public Function ByteToSigned(ByVal Val As Byte) As Integer
        Dim RetVal As Integer

        ' Keeps the low seven bits for values 0 to 127; when the top bit is set the value is moved
        ' down by 256 instead, so &HFE (254) gives -2 and &H7F stays 127.
        RetVal = Val And &H7F
        If (Val And &H80) <> 0 Then
            RetVal = Val - 256 '符号付き
        End If
        Return RetVal

    End Function

    '********************************
    'ファイル誤削除防止
    '********************************
    Public Sub DelFile(ByVal File As String)
        Try
            ' Any failure, such as a locked file or a bad path, is swallowed and the caller gets
            ' no signal.
            IO.File.Delete(File)
        Catch ex As Exception
        End Try
    End Sub

    '*****************************
    'パラメータファイルから整数データを読込む
    'Input  ：strSec  セクション名
    '         strKey  キー名
    '         nDef    デフォルト値
    '         strFile iniファイル名
    'Return ：読込んだデータ
    '*****************************
    Public Function ReadIniInt(ByVal strSec As String, ByVal strKey As String, ByVal nDef As Integer, ByVal strFile As String) As Integer

        ' An empty default makes a missing key produce zero characters, which the nRet check below
        ' turns into nDef.
        Dim strDef As String = "" 'デフォルトデータ
        Dim strData As New StringBuilder(256) 'データ領域
        Dim nRet As Integer 'レスポンスコード

        '---読込み---
        SyncLock m_LockObj
            nRet = GetPrivateProfileString(strSec, strKey, strDef, strData, Convert.ToUInt32(strData.Capacity), strFile)
        End SyncLock
        ' Zero characters means the key is missing or its value is empty; both cases return nDef
        ' instead of going through Str2Int.
        If nRet < 1 Then
            Return nDef
        End If
        ' Text that cannot be converted becomes 0 inside Str2Int, not nDef.
        Return Str2Int(strData.ToString)

    End Function

    '*****************************
    'パラメータファイルから文字列を読込む
    'Input  ：strSec  セクション名
    '         strKey  キー名
    '         strDef  デフォルト値
    '         strFile iniファイル名
    'Return ：読込んだデータ
    '*****************************
    Public Function ReadIniStr(ByVal strSec As String, ByVal strKey As String, ByVal strDef As String, ByVal strFile As String) As String

        Dim strDeflt As String = "" 'デフォルトデータ
        Dim strData As New StringBuilder(256) 'データ領域
        Dim nRet As Integer 'レスポンスコード

        '---読込み---
        SyncLock m_LockObj
            ' The real default strDef is not passed to the API; a missing or empty value is
            ' detected by the returned length and replaced afterwards.
            nRet = GetPrivateProfileString(strSec, strKey, strDeflt, strData, Convert.ToUInt32(strData.Capacity), strFile)
        End SyncLock
        If nRet < 1 Then
            Return strDef
        End If
        Return strData.ToString

    End Function

    '*****************************
    'パラメータファイルへ文字列を書込む
    'Input  ：strSec  セクション名
    '         strKey  キー名
    '         strVal  データ
    '         strFile iniファイル名
    'Return ：True(成功)/False(失敗)
    '*****************************
    Public Function WriteIniStr(ByVal strSec As String, ByVal strKey As String, ByVal strVal As String, ByVal strFile As String) As Boolean

        Dim nRet As Integer

        '---書込み---
        SyncLock m_LockObj
            nRet = WritePrivateProfileString(strSec, strKey, strVal, strFile)
        End SyncLock
        ' WritePrivateProfileString returns nonzero on success and zero on failure.
        If nRet <> 0 Then
            Return True
        End If
        Return False

    End Function

    '*****************************
    'String型から数値型に変換
    'Input  ：変換前データ
    'Return ：変換後データ
    '*****************************
    Public Function Str2Int(ByVal strData As String) As Integer

        Try
            ' Relies on Visual Basic's implicit conversion from String to Integer; any text the
            ' conversion rejects makes the Catch return 0.
            Return strData
        Catch ex As Exception
            Return 0
        End Try

    End Function

    '*****************************
    Public Function GetByteCount(ByVal strData As String) As Integer

        ' Null and empty both count as 0 bytes.
        If String.IsNullOrEmpty(strData) Then
            Return 0
        End If

        '文字列取得
        Return System.Text.Encoding.GetEncoding("shift_jis").GetByteCount(strData)

    End Function


    Public Function GetExceptStr(ByVal Trace As String) As String
        Dim Str() As String
        Dim ChStr As String
        Dim Ret As String

        Str = Split(Trace, vbCrLf)
        Ret = ""
        For i As Integer = 0 To (Str.Length - 1)
            ChStr = Str(i).LastIndexOf("\"c)
            If ChStr >= 0 Then
                Ret = Str(i).Substring(ChStr + 1)
                Exit For
            End If
        Next i

        Return Ret
    End Function

    Public Function FormatVal(ByVal Format As String, ByVal Val As Object) As String
        '--------------------------------------
        'Format = 0.000 等

        Dim Ret As String = ""
        Dim StrData() As String

        ' An empty format is treated as "0", which means no decimal places.
        If String.IsNullOrEmpty(Format) Then
            Format = "0"
        End If

        ' Integers ignore the format and are returned in plain form.
        If TypeOf (Val) Is Integer Then
            Ret = Integer.Parse(Val).ToString
            Return Ret
        End If

        StrData = Split(Format, ".")
        ' A format with no dot rounds a Double to a whole number; any other type is parsed from
        ' its text as an Integer.
        If StrData.Length <= 1 Then
            If TypeOf (Val) Is Double Then
                Ret = CDbl(Val).ToString("0")
            Else
                Ret = Integer.Parse(Val).ToString
            End If
            Return Ret
        End If

        If TypeOf (Val) Is Double Then
            ' The text after the dot is parsed as a count of decimal places: "0.2" builds "0.00",
            ' so 3.14159 becomes "3.14".
            Dim nDecimal As Integer = Integer.Parse(StrData(1))
            Dim FmtStr As String = "0"
            If nDecimal <> 0 Then
                FmtStr &= "."
            End If
            For n As Integer = 0 To (nDecimal - 1)
                FmtStr &= "0"
            Next
            ' A non-Double value combined with a dotted format falls through and returns "".
            Ret = Double.Parse(Val).ToString(FmtStr)
        End If

        Return Ret
    End Function

    Public Sub BeginCntlUpdate(ByVal control As Control)
        ' Suspends painting of the control until EndCntlUpdate is called; each call should be
        ' paired with one, or the control stops repainting.
        SendMessage(New HandleRef(control, control.Handle), WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Sub EndCntlUpdate(ByVal control As Control)
        Try
            ' Turns painting back on, then Refresh repaints whatever changed while painting was
            ' off; failures such as a disposed control are ignored.
            SendMessage(New HandleRef(control, control.Handle), WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
            control.Refresh()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' jb4(cmm)からjb3へのジョブフォルダのコピー
    ''' </summary>
    ''' <param name="srcFolder">c:\jb4\job</param>
    ''' <param name="dstFolder">c:\jb3\job</param>
    ''' <param name="clear">コピー先をクリアする場合True</param>
    Public Shared Function CopyJobFolders(ByVal srcFolder As String, ByVal dstFolder As String, ByVal clear As Boolean, ByVal progressForm As frmProgress) As Boolean
        ' Destination setup: a missing folder is created and an existing one is emptied only when
        ' clear is True; any failure here aborts with False before anything is copied.
        Try
            '出力フォルダが存在しない場合、フォルダを作成する。
            If Directory.Exists(dstFolder) = False Then
                Directory.CreateDirectory(dstFolder)
            ElseIf clear = True Then
                ' 出力フォルダが存在するばあい、フォルダをクリアする
                UserUtility.CleanupFolder(dstFolder, True)
            End If
        Catch
            Return False
        End Try

        ' The count sizes the progress bar. -1 means enumeration failed, and 0 means there is
        ' nothing to copy, which counts as success.
        Dim count As Integer = CountJobCopyTraget(srcFolder)
        '>>20240304 リリース後対応
        If count < 0 Then
            Return False
        ElseIf count = 0 Then
            '対象データなし => OK
            Return True
        End If
        '<<20240304 リリース後対応

        If progressForm IsNot Nothing Then
            ' The count covers every file at any depth under any BD* folder, while the loop below
            ' copies only .RBT files placed directly in top-level job folders, so the bar's
            ' maximum is an upper bound on the steps taken.
            progressForm.ProgressBar1.Maximum = count
            progressForm.ProgressBar1.Value = 0
            progressForm.Refresh()
        End If

        Try
            ' The "BD*" wildcard also matches names such as "BDX" or longer ones, so each folder
            ' is also checked against the strict BD plus three hex digits form.
            For Each folder As String In Directory.EnumerateDirectories(srcFolder, m_FolderSearchPattern, SearchOption.TopDirectoryOnly)
                If IsJobFolderName(folder) = False Then
                    Continue For
                End If

                ' The relative part is taken by cutting srcFolder plus one separator from the
                ' front: src "c:\jb4\job" and folder "c:\jb4\job\BD001" give dstFolder & "\BD001".
                ' This assumes srcFolder has no trailing backslash.
                Dim dst As String = dstFolder & "\" & folder.Substring(srcFolder.Length + 1)
                If Directory.Exists(dst) = False Then
                    Directory.CreateDirectory(dst)
                End If

                For Each job As String In Directory.GetFiles(folder, m_FileSearchPattern)
                    Dim dstPath As String = dstFolder & "\" & job.Substring(srcFolder.Length + 1)
                    ' Overwrites existing files, which matters when clear was False.
                    File.Copy(job, dstPath, True)
                    If progressForm IsNot Nothing Then
                        progressForm.ProgressBar1.Value += 1
                        progressForm.Refresh()
                    End If
                Next
            Next
            ' The management files at the root are copied after the job folders, and any that are
            ' missing are skipped.
            For Each mngFileName As String In m_MngFileNames
                Dim filePath As String = srcFolder & "\" & mngFileName
                Dim dstPath As String = dstFolder & "\" & mngFileName
                If File.Exists(filePath) = False Then
                    Continue For
                End If
                File.Copy(filePath, dstPath, True)
                If progressForm IsNot Nothing Then
                    progressForm.ProgressBar1.Value += 1
                    progressForm.Refresh()
                End If
            Next
        Catch
            ' Any error in the copy phase returns False and leaves the files already copied in
            ' place.
            Return False
        End Try

        Return True
    End Function

    Friend Shared Function CountJobCopyTraget(ByVal path As String) As Integer
        Try
            ' Assigning Nothing to an Integer gives 0.
            Dim count As Integer = Nothing
            ' Both searches recurse, so a file under a nested BD* folder is counted once for each
            ' BD* folder that encloses it, and names are not checked with IsJobFolderName here.
            Dim folders() As String = Directory.GetDirectories(path, m_FolderSearchPattern, SearchOption.AllDirectories)
            For Each folder As String In folders
                count += Directory.GetFiles(folder, "*.*", SearchOption.AllDirectories).Count
            Next
            For Each mngFileName As String In m_MngFileNames
                Dim filePath As String = path & "\" & mngFileName
                If File.Exists(filePath) Then
                    count += 1
                End If
            Next

            Return count
        Catch
            ' -1 tells CopyJobFolders that counting failed, which it treats as a failed copy.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ジョブのアップロード時にエラーが発生した際に、ダイアログを出して新しいフォルダに保存する
    ''' </summary>
    ''' <param name="srcFolder">c:\cmm4\job</param>
    ''' <param name="initFolder">前回保存先フォルダ</param>
    Public Shared Sub OnUploadJobFailed(ByVal srcFolder As String, ByVal initFolder As String)
        Dim message As String = My.Resources.ResourceManager.GetString("JO_JobUploadFailed") & vbCrLf & My.Resources.ResourceManager.GetString("JO_JobShowSaveDialog")
        Dim exit_function As Boolean = False

        ' Repeats warning, folder choice and copy until one copy succeeds, so the user cannot
        ' leave this routine without a successful save.
        Do
            System.Windows.Forms.MessageBox.Show(message, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)

            Dim destFolder As String = ""
            ' Asks again until SelectFolder returns a non-empty path.
            Do
                destFolder = mdlSelDir.SelectFolder(My.Resources.str7005, initFolder)
                If destFolder = "" Then
                    Continue Do
                End If
                Exit Do
            Loop
            Dim progress As New frmProgress
            progress.Label1.Text = My.Resources.ResourceManager.GetString("JO_JobCopyProgress")
            ' A placeholder range; CopyJobFolders resets Maximum to the real target count when
            ' there is something to copy.
            progress.ProgressBar1.Maximum = 100
            progress.ProgressBar1.Value = 0
            progress.Show()
            progress.Refresh()

            ' The chosen folder is cleared first (clear = True), so its previous contents are
            ' replaced by the job data.
            Dim result As Boolean = CopyJobFolders(srcFolder, destFolder, True, progress)

            progress.Close()

            If result = True Then
                exit_function = True
            End If
        Loop Until exit_function
    End Sub

    ''' <summary>
    ''' ジョブフォルダを掃除する
    ''' </summary>
    Public Shared Sub CleanupJobFolder(ByVal jobPath As String)
        ' A blank path or a missing folder is a no-op.
        If String.IsNullOrWhiteSpace(jobPath) Then
            Return
        End If

        ' ジョブフォルダが存在しない場合
        If Directory.Exists(jobPath) = False Then
            Return
        End If

        ' 56,000点以上のデータが格納されているフォルダ
        Dim jfile As New ClsJobFile()
        ' The name of the folder for 56,000 or more points comes from ClsJobFile; that whole
        ' folder is deleted.
        Dim folderName As String = jfile.JobDirName(56000)
        Dim srcFolderPath = Path.Combine(jobPath, folderName)
        If Directory.Exists(srcFolderPath) Then
            ' Attributes are reset first, because read-only entries would make the recursive
            ' delete fail.
            UserUtility.SetDirectoryAttributesNormal(srcFolderPath, True)
            Directory.Delete(srcFolderPath, True)
        End If

        ' Every .RBT file at any depth that is not named in the J-XX.RBT form is deleted;
        ' well-formed job files are kept.
        Dim entries = Directory.GetFiles(jobPath, m_FileSearchPattern, SearchOption.AllDirectories)
        For Each filePath In entries
            Dim fileName As String = Path.GetFileName(filePath)
            If IsRegularRbtFileName(fileName) Then
                Continue For
            End If
            If File.Exists(filePath) AndAlso IsRegularRbtFileName(Path.GetFileName(filePath)) = False Then
                ' A read-only flag would make File.Delete throw, so attributes are reset before
                ' deleting.
                File.SetAttributes(filePath, System.IO.FileAttributes.Normal)
                File.Delete(filePath)
            End If
        Next

    End Sub

    ''' <summary> ジョブファイル名を検査する </summary>
    Private Shared Function IsRegularRbtFileName(ByVal fileName As String) As Boolean
        If String.IsNullOrEmpty(fileName) Then
            Return False
        End If

        ' Accepts exactly the form J-hh.RBT, where hh is two hex digits, in any letter case:
        ' "j-4f.rbt" and "J-50.RBT" pass, while "J-G0.RBT" and "J-500.RBT" fail.
        If fileName.Length <> 8 Then
            Return False
        End If

        If Char.ToUpperInvariant(fileName(0)) <> "J"c Then
            Return False
        End If

        If fileName(1) <> "-"c Then
            Return False
        End If

        If fileName(4) <> "."c Then
            Return False
        End If

        If Char.ToUpperInvariant(fileName(5)) <> "R"c Then
            Return False
        End If

        If Char.ToUpperInvariant(fileName(6)) <> "B"c Then
            Return False
        End If

        If Char.ToUpperInvariant(fileName(7)) <> "T"c Then
            Return False
        End If

        If IsHexChar(fileName(2)) = False Then
            Return False
        End If

        If IsHexChar(fileName(3)) = False Then
            Return False
        End If

        Return True
    End Function

    Private Shared Function IsHexChar(ByVal c As Char) As Boolean
        ' Accepts 0-9 and A-F in either case; "g" and full-width digits fail.
        Dim upper As Char = Char.ToUpperInvariant(c)
        If upper >= "0"c AndAlso upper <= "9"c Then
            Return True
        End If
        If upper >= "A"c AndAlso upper <= "F"c Then
            Return True
        End If

        Return False
    End Function

    ''' <summary> ジョブフォルダーの名前を検査する </summary>
    Public Shared Function IsJobFolderName(ByVal fullPath As String) As Boolean
        If String.IsNullOrEmpty(fullPath) Then
            Return False
        End If

        ' Only the last path segment is checked, so the parent path does not matter.
        Dim dirInfo As New DirectoryInfo(fullPath)

        Dim folderName As String = dirInfo.Name
        ' The name must be "BD" followed by three hex digits in any case: "BDC30" and "bd001"
        ' pass, while "BD12" and "BDC300" fail.
        If folderName.Length <> 5 Then
            Return False
        End If

        If Char.ToUpperInvariant(folderName(0)) <> "B"c Then
            Return False
        End If
        If Char.ToUpperInvariant(folderName(1)) <> "D"c Then
            Return False
        End If

        If IsHexChar(folderName(2)) = False Then
            Return False
        End If
        If IsHexChar(folderName(3)) = False Then
            Return False
        End If
        If IsHexChar(folderName(4)) = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary> ジョブフォルダ以下のファイル、サブフォルダの属性をすべて NORMAL にする </summary>
    Public Shared Sub SetJobFolderAttributesNormal(ByVal folderPath As String)
        If String.IsNullOrWhiteSpace(folderPath) Then
            Return
        End If

        If Directory.Exists(folderPath) = False Then
            Return
        End If

        ' Only top-level folders passing IsJobFolderName are processed; inside each one, every
        ' file and subfolder at any depth is reset, then the folder itself.
        For Each jobFolder As String In Directory.EnumerateDirectories(folderPath, m_FolderSearchPattern, SearchOption.TopDirectoryOnly)
            If IsJobFolderName(jobFolder) = False Then
                Continue For
            End If

            For Each filePath As String In Directory.EnumerateFiles(jobFolder, "*", SearchOption.AllDirectories)
                ' Errors are ignored one entry at a time, so a single locked entry does not stop
                ' the rest.
                Try
                    File.SetAttributes(filePath, System.IO.FileAttributes.Normal)
                Catch
                End Try
            Next

            For Each dirPath As String In Directory.EnumerateDirectories(jobFolder, "*", SearchOption.AllDirectories)
                Try
                    File.SetAttributes(dirPath, System.IO.FileAttributes.Normal)
                Catch
                End Try
            Next

            Try
                File.SetAttributes(jobFolder, System.IO.FileAttributes.Normal)
            Catch
            End Try
        Next

        ' 48ファイル
        For Each suffix As String In m_MngFileNames
            Try
                Dim filePath As String = folderPath & "\" & suffix
                If File.Exists(filePath) Then
                    File.SetAttributes(filePath, System.IO.FileAttributes.Normal)
                End If
            Catch
            End Try
        Next

        Try
            ' The job root is reset last, after its contents.
            File.SetAttributes(folderPath, System.IO.FileAttributes.Normal)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 止め端上端定数チェック
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function CheckSoftLimit(ByVal rbtno As Integer, ByVal folder As String, ByVal c4c5 As Integer, ByVal ownerForm As Form) As Boolean
        ' Returns True to let the caller go on, with no check, for robot numbers 3 and above and
        ' for disabled robots; the result is False only when the job file cannot be read.
        If rbtno >= 3 Then
            Return True
        End If

        If g_DispRobotEnable(rbtno) = False Then
            ' ティーチングアーム無効？
            Return True
        End If

        Dim filePath As String = ""
        ' ジョブファイルの有無チェック
        If c4c5 = 0 Then
            filePath = Path.Combine(folder, "BDC30", "J-50.RBT")
            If File.Exists(filePath) = False Then
                MessageBox.Show(ownerForm,
                                $"R{rbtno + 1} {ClsResource.Instance.GetString("FJ_Main_78")}",
                                "Warning",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Return True
            End If
        Else
            filePath = Path.Combine(folder, "BDC31", "J-B4.RBT")
            If File.Exists(filePath) = False Then
                MessageBox.Show(ownerForm,
                                $"R{rbtno + 1} {ClsResource.Instance.GetString("FJ_Main_85")}",
                                "Warning",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Return True
            End If
        End If
        Dim model As New ClsMachineData
        If model.ReadFile(filePath) = False Then
            Return False
        End If
        ' limit_data is indexed as (axis, 0 = min / 1 = max); rows 0 to 8 belong to the robot and
        ' rows from 9 on to the positioner.
        Dim limit_data = model.GetLimitData(c4c5)
        '変換させないと小数点以下から変換がおかしくなるので、0.01を加算・減算させておく
        For i = 6 To 8
            limit_data(i, 0) += 0.01
            limit_data(i, 1) -= 0.01
        Next


        '値の差異チェック
        Dim dlg_result As DialogResult = DialogResult.None

        ' Length / 2 is the number of rows, because each row holds a min and a max. The first
        ' mismatch asks the user once and ends the scan.
        For i As Integer = 0 To (limit_data.Length / 2) - 1
            If i < 9 Then
                If i = 7 Then
                    '７軸だけはチェックしない
                    '制距接続アプリからの判断　2023/2/9
                    Continue For
                End If
                If g_RobotAttribute(rbtno, i).min <> limit_data(i, 0) Then
                    dlg_result = MessageBox.Show(ownerForm,
                                               $"R{rbtno + 1} {ClsResource.Instance.GetString("SoftLimitDiffWithJob")}",
                                               "BRIDAVEL2",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Question)
                    Exit For
                End If
                If g_RobotAttribute(rbtno, i).max <> limit_data(i, 1) Then
                    dlg_result = MessageBox.Show(ownerForm,
                                               $"R{rbtno + 1} {ClsResource.Instance.GetString("SoftLimitDiffWithJob")}",
                                               "BRIDAVEL2",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Question)
                    Exit For
                End If
            Else
                ' Row i from 9 on maps to positioner axis i - 9, so row 10 is positioner axis 1.
                If g_PositionerAttribute(rbtno, i - 9).min <> limit_data(i, 0) Then
                    dlg_result = MessageBox.Show(ownerForm,
                                               $"R{rbtno + 1} {ClsResource.Instance.GetString("SoftLimitDiffWithJob")}",
                                               "BRIDAVEL2",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Question)
                    Exit For
                End If
                If g_PositionerAttribute(rbtno, i - 9).max <> limit_data(i, 1) Then
                    dlg_result = MessageBox.Show(ownerForm,
                                               $"R{rbtno + 1} {ClsResource.Instance.GetString("SoftLimitDiffWithJob")}",
                                               "BRIDAVEL2",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Question)
                    Exit For
                End If
            End If

        Next

        ' No keeps the current limits. Yes, or no mismatch at all, where dlg_result stays None,
        ' falls through and overwrites them.
        If dlg_result = DialogResult.No Then
            Return True
        End If

        ' Copies every row, including axis 7, which the comparison skipped, and turns on the limit
        ' check for each axis.
        For i As Integer = 0 To (limit_data.Length / 2) - 1
            If i < 9 Then
                g_RobotAttribute(rbtno, i).min = limit_data(i, 0)
                g_RobotAttribute(rbtno, i).max = limit_data(i, 1)
                g_RobotAttribute(rbtno, i).limitCheck = True
            Else
                g_PositionerAttribute(rbtno, i - 9).min = limit_data(i, 0)
                g_PositionerAttribute(rbtno, i - 9).max = limit_data(i, 1)
                g_PositionerAttribute(rbtno, i - 9).limitCheck = True
            End If
        Next
        Dim li As Integer

        ' Axes 6 to 8 are mirrored into three registry slots for each robot, at li + 3 * rbtno:
        ' robot 1 writes slots 3, 4 and 5.
        For li = 0 To 2
            g_RegData.SoftlimitMin(li + (3 * rbtno)) = g_RobotAttribute(rbtno, 6 + li).min
            g_RegData.SoftlimitMax(li + (3 * rbtno)) = g_RobotAttribute(rbtno, 6 + li).max
            g_RegData.SoftlimitCheck(li + (3 * rbtno)) = True
        Next
        ' The settings form shows the new limits only if it is open now; otherwise it reads them
        ' later from the globals.
        If frmSetting.Instance.Visible = True Then
            frmSetting.Instance.UpdateSoftLimit(rbtno)
            frmSetting.Instance.Refresh()
        End If

        ' Marks the model data as edited even when the job values matched the current ones.
        g_ModelPath.bEdit = True
        Return True
    End Function

End Class
