Option Strict On
Option Explicit On

Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Serialization

''' <summary>
''' ジョブ自動バックアップの1件分(バックアップフォルダの metadata.xml)
''' </summary>
Public Class AutoJobBackupMetadata
    ''' <summary>ロボットNo.(1始まり)</summary>
    Public Property RobotNumber As Integer
    ''' <summary>バックアップ元のジョブフォルダ</summary>
    Public Property SourceFolderPath As String = ""
    ''' <summary>ジョブファイル(J-*.RBT)の数</summary>
    Public Property JobCount As Integer
    ''' <summary>アーカイブ(jobs.zip)のサイズ[byte]</summary>
    Public Property ArchiveSize As Long
    ''' <summary>作成日時</summary>
    Public Property CreatedAt As DateTime
    ''' <summary>同じ内容を最後に確認した日時</summary>
    Public Property LastConfirmedAt As DateTime
    ''' <summary>内容のハッシュ(同じ内容なら新しく作らない)</summary>
    Public Property ContentHash As String = ""
    ''' <summary>バックアップフォルダ(保存しない)</summary>
    <XmlIgnore()> Public Property BackupFolder As String = ""

    ''' <summary>表示用のフォルダ名(元フォルダの最後の名前)</summary>
    <XmlIgnore()> Public ReadOnly Property DisplayFolderName As String
        Get
            ' Trailing separators are trimmed first so that Path.GetFileName returns the last
            ' folder name and not "". For example, "D:\Jobs\Line1\" gives "Line1". If nothing is
            ' left (an empty SourceFolderPath), the whole path is shown instead.
            Dim Name As String = Path.GetFileName(SourceFolderPath.TrimEnd("\"c, "/"c))
            Return If(String.IsNullOrEmpty(Name), SourceFolderPath, Name)
        End Get
    End Property
End Class

''' <summary>
''' ジョブエディタ起動時に、編集前のジョブフォルダを自動でバックアップする(プログラムフォルダ\AutoJobBackup\日時_R{n}\jobs.zip)。
''' 内容が前回と同じ時は新しく作らず、確認日時だけ更新する。
''' </summary>
Public NotInheritable Class AutoJobBackupService

    ''' <summary>
    ''' Each backup folder holds exactly these two files. GetBackups lists only the folders that
    ''' contain METADATA_NAME.
    ''' </summary>
    Private Const ARCHIVE_NAME As String = "jobs.zip"
    Private Const METADATA_NAME As String = "metadata.xml"

    Private Sub New()
    End Sub

    ''' <summary>バックアップの置き場所</summary>
    Public Shared ReadOnly Property BackupRoot As String
        Get
            ' Every backup is one subfolder of this root beside the executable. GetBackups,
            ' GetBackupFolderSize and Backup all derive their paths from it.
            Return Path.Combine(My.Application.Info.DirectoryPath, "AutoJobBackup")
        End Get
    End Property

    ''' <summary>
    ''' ロボット RbtNo(0始まり)のジョブフォルダをバックアップする。ジョブが無い・失敗した時は Nothing
    ''' </summary>
    Public Shared Function Backup(ByVal RbtNo As Integer, ByVal JobFolder As String) As AutoJobBackupMetadata
        ' Any exception is written to the console and turned into Nothing. A caller therefore sees
        ' a failure the same way as a missing or empty job folder.
        Try
            If String.IsNullOrEmpty(JobFolder) OrElse Not Directory.Exists(JobFolder) Then Return Nothing
            Dim Files As List(Of String) = GetJobFiles(JobFolder)
            If Files.Count = 0 Then Return Nothing
            ' The hash covers each file's relative name and its bytes, in sorted order. Editing,
            ' adding, removing or renaming a job file changes it; touching a file's timestamp does
            ' not.
            Dim Hash As String = ComputeHash(JobFolder, Files)
            ' The absolute path is what gets stored and compared (case-insensitively). A relative
            ' and an absolute spelling of the same folder therefore match an existing backup.
            Dim Full As String = Path.GetFullPath(JobFolder)

            ' The first match wins, in GetBackups order (most recently confirmed first). On a
            ' match only LastConfirmedAt is rewritten into that backup's own folder, which
            ' GetBackups filled in, and no new archive is made.
            For Each m As AutoJobBackupMetadata In GetBackups()
                If m.RobotNumber = RbtNo + 1 AndAlso String.Equals(m.SourceFolderPath, Full, StringComparison.OrdinalIgnoreCase) AndAlso m.ContentHash = Hash Then
                    m.LastConfirmedAt = DateTime.Now
                    WriteMetadata(m)
                    Return m
                End If
            Next

            Dim Now As DateTime = DateTime.Now
            ' The folder name is the timestamp down to milliseconds, then "_R" and the 1-based
            ' robot number; RbtNo 2 gives the suffix "_R3".
            Dim Folder As String = Path.Combine(BackupRoot, Now.ToString("yyyyMMdd_HHmmss_fff") & "_R" & (RbtNo + 1).ToString())
            Directory.CreateDirectory(Folder)
            Dim Zip As String = Path.Combine(Folder, ARCHIVE_NAME)
            Using Archive As ZipArchive = ZipFile.Open(Zip, ZipArchiveMode.Create)
                For Each f As String In Files
                    ' Entry names are the paths relative to JobFolder with "/" separators, so
                    ' extracting the archive rebuilds the BD** subfolder layout.
                    Archive.CreateEntryFromFile(f, RelativePath(JobFolder, f))
                Next
            End Using
            ' ArchiveSize is read only after the Using block has closed the archive, so the length
            ' is final. JobCount counts only files whose names start with "J-", not the management
            ' files.
            Dim Meta As New AutoJobBackupMetadata With {
                .RobotNumber = RbtNo + 1,
                .SourceFolderPath = Full,
                .JobCount = Files.Where(Function(f) Path.GetFileName(f).StartsWith("J-", StringComparison.OrdinalIgnoreCase)).Count(),
                .ArchiveSize = New FileInfo(Zip).Length,
                .CreatedAt = Now,
                .LastConfirmedAt = Now,
                .ContentHash = Hash,
                .BackupFolder = Folder}
            ' Metadata is written last. If an exception strikes earlier, the folder is left with a
            ' zip but no metadata.xml, and GetBackups skips it.
            WriteMetadata(Meta)
            Return Meta
        Catch ex As Exception
            Console.WriteLine("AutoJobBackupService.Backup: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>全バックアップ(確認日時の新しい順)</summary>
    Public Shared Function GetBackups() As List(Of AutoJobBackupMetadata)
        Dim List As New List(Of AutoJobBackupMetadata)
        ' With no backup root yet, an empty list is returned rather than an error.
        If Not Directory.Exists(BackupRoot) Then Return List
        Dim Ser As New XmlSerializer(GetType(AutoJobBackupMetadata))
        For Each Dir As String In Directory.GetDirectories(BackupRoot)
            Dim MetaFile As String = Path.Combine(Dir, METADATA_NAME)
            If Not File.Exists(MetaFile) Then Continue For
            ' A metadata file that cannot be read or parsed is logged and skipped, so one bad
            ' folder does not hide the others.
            Try
                Using fs As New FileStream(MetaFile, FileMode.Open, FileAccess.Read)
                    Dim m As AutoJobBackupMetadata = CType(Ser.Deserialize(fs), AutoJobBackupMetadata)
                    ' BackupFolder is excluded from the XML, so it is restored here from the
                    ' directory actually scanned.
                    m.BackupFolder = Dir
                    List.Add(m)
                End Using
            Catch ex As Exception
                Console.WriteLine("AutoJobBackupService.GetBackups: " & ex.Message)
            End Try
        Next
        ' The comparison is b to a, giving descending order: the newest LastConfirmedAt comes
        ' first.
        List.Sort(Function(a, b) b.LastConfirmedAt.CompareTo(a.LastConfirmedAt))
        Return List
    End Function

    ''' <summary>バックアップフォルダ全体のサイズ[byte]</summary>
    Public Shared Function GetBackupFolderSize() As Long
        If Not Directory.Exists(BackupRoot) Then Return 0
        ' Every file under the root is summed, in all subfolders, metadata files included.
        Return Directory.GetFiles(BackupRoot, "*", SearchOption.AllDirectories).Sum(Function(f) New FileInfo(f).Length)
    End Function

    ''' <summary>
    ''' バックアップを Destination の下の新しいフォルダ(元フォルダ名_日時)へ展開する
    ''' </summary>
    Public Shared Function CopyBackup(ByVal Metadata As AutoJobBackupMetadata, ByVal Destination As String, ByRef CreatedFolderName As String, ByRef ErrorMessage As String) As Boolean
        Try
            ' The folder name is the source folder's display name plus LastConfirmedAt to the
            ' second, e.g. "Line1_<timestamp>".
            Dim Name As String = Metadata.DisplayFolderName & "_" & Metadata.LastConfirmedAt.ToString("yyyyMMdd_HHmmss")
            Dim Target As String = Path.Combine(Destination, Name)
            Dim n As Integer = 1
            ' If that folder exists, "_2", "_3" and so on are tried until a free name is found.
            ' The first attempt has no suffix.
            While Directory.Exists(Target)
                n += 1
                Target = Path.Combine(Destination, Name & "_" & n.ToString())
            End While
            ZipFile.ExtractToDirectory(Path.Combine(Metadata.BackupFolder, ARCHIVE_NAME), Target)
            ' Only the leaf name is reported. On failure CreatedFolderName is left as it was and
            ' ErrorMessage carries the exception text.
            CreatedFolderName = Path.GetFileName(Target)
            Return True
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try
    End Function

    Private Shared Sub WriteMetadata(ByVal Meta As AutoJobBackupMetadata)
        Dim Ser As New XmlSerializer(GetType(AutoJobBackupMetadata))
        ' FileMode.Create replaces any existing metadata.xml, which is how Backup updates
        ' LastConfirmedAt in place.
        Using fs As New FileStream(Path.Combine(Meta.BackupFolder, METADATA_NAME), FileMode.Create, FileAccess.Write)
            Ser.Serialize(fs, Meta)
        End Using
    End Sub

    ''' <summary>ジョブフォルダ(BD**)のファイルと管理ファイル</summary>
    Private Shared Function GetJobFiles(ByVal JobFolder As String) As List(Of String)
        Dim Files As New List(Of String)
        ' Only top-level subfolders that match the pattern and pass IsJobFolderName are read.
        ' Their files are taken without recursing further.
        For Each Dir As String In Directory.GetDirectories(JobFolder, ClsJobEditCmm.FolderSearchPattern, SearchOption.TopDirectoryOnly)
            If Not ClsJobEditCmm.IsJobFolderName(Dir) Then Continue For
            Files.AddRange(Directory.GetFiles(Dir, ClsJobEditCmm.FileSearchPattern))
        Next
        ' Management files count only when they sit directly in JobFolder.
        For Each Mng As String In ClsJobEditCmm.MngFileNames
            Dim f As String = Path.Combine(JobFolder, Mng)
            If File.Exists(f) Then Files.Add(f)
        Next
        ' Sorting makes the hash and the archive order independent of how the file system
        ' enumerates files.
        Files.Sort(StringComparer.OrdinalIgnoreCase)
        Return Files
    End Function

    Private Shared Function RelativePath(ByVal Root As String, ByVal File As String) As String
        ' Exactly one separator is appended to the root so that Substring starts just after it.
        ' "C:\Jobs" with "C:\Jobs\BD01\J-1.RBT" yields "BD01/J-1.RBT".
        Dim R As String = Path.GetFullPath(Root).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Return Path.GetFullPath(File).Substring(R.Length).Replace(Path.DirectorySeparatorChar, "/"c)
    End Function

    Private Shared Function ComputeHash(ByVal Root As String, ByVal Files As List(Of String)) As String
        Using Sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            For Each f As String In Files
                ' Names are upper-cased, so a rename that only changes letter case keeps the same
                ' hash. Each file adds its name bytes, then its content bytes.
                Dim NameBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(RelativePath(Root, f).ToUpperInvariant())
                Sha.TransformBlock(NameBytes, 0, NameBytes.Length, Nothing, 0)
                Dim Data() As Byte = File.ReadAllBytes(f)
                Sha.TransformBlock(Data, 0, Data.Length, Nothing, 0)
            Next
            ' The empty final block completes the hash. The result is 64 hex digits with the
            ' dashes removed.
            Sha.TransformFinalBlock(New Byte() {}, 0, 0)
            Return BitConverter.ToString(Sha.Hash).Replace("-", "")
        End Using
    End Function

End Class
