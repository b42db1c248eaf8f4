Imports System.IO
''' <summary>
''' Appends exception details to a monthly Shift_JIS text file in the Log folder beside the
''' executable, and prunes monthly files outside the kept range.
''' </summary>
Public Class clsExpLog

    Public Const LOG_DIR As String = "\Log"
    Private Const LOG_FILE As String = "Log_"
    Private Const LOG_EXT As String = ".txt"
    ''' <summary>
    ''' DelExpLog deletes files stamped this many months back or older.
    ''' </summary>
    Private Const SAVE_MOUTH As Integer = 2

    '-------------------------------------------------------
    'Class:       ExpLog Write
    'Function:    ExpLog
    '-------------------------------------------------------
    Public Sub WriteExpLog(exp As Exception)
        Dim srWriter As IO.StreamWriter
        Dim dayNow As Date = Date.Now
        Dim saveDir, saveFile, fileName As String
        Dim msgTime, msgTitle, msgSource, msgTrace As String

        ' ファイル名指定
        saveDir = Application.StartupPath + LOG_DIR
        ' Log_ plus the year and two-digit month, so all exceptions from one month share a file.
        fileName = LOG_FILE & dayNow.Year.ToString() & dayNow.Month.ToString("00") & LOG_EXT
        saveFile = Path.Combine(saveDir, fileName)

        ' If the file cannot be opened, e.g. because the Log folder is missing, the exception goes
        ' unrecorded.
        Try
            'ファイルを開く（追記）
            srWriter = New IO.StreamWriter(saveFile, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As System.Exception
            Return
        End Try

        msgTime = "[Exception]" + dayNow.ToString("G")
        '例外のメッセージを取得する
        msgTitle = "Message:" & exp.Message
        '例外の発生したアプリケーション
        msgSource = "Source :" & exp.Source
        '例外のスタックトレース
        msgTrace = "Trace  :" & exp.StackTrace

        '例外情報をファイルに書き込む
        Try
            srWriter.WriteLine(msgTime)
            srWriter.WriteLine(msgTitle)
            srWriter.WriteLine(msgSource)
            srWriter.WriteLine(msgTrace)
        Catch ex As Exception
            ' On a write failure the trace is shown instead; Finally still closes the file.
            MessageBox.Show(msgTrace)
        Finally
            srWriter.Close()
        End Try
    End Sub

    '-------------------------------------------------------
    'Class:       ExpLog Delete
    'Function:    ExpLog
    '-------------------------------------------------------
    Public Sub DelExpLog()
        Dim dayNow As Date = Date.Now
        ' Months compare as year*100+month: in month 5 of year Y, dayOld is Y*100+3, so month 3
        ' and earlier are deleted and months 4 and 5 stay; AddMonths carries across year
        ' boundaries.
        Dim dayThis As Integer = dayNow.Year * 100 + dayNow.Month
        Dim dayLimit As Date = dayNow.AddMonths(-SAVE_MOUTH)
        Dim dayOld As Integer = dayLimit.Year * 100 + dayLimit.Month
        Dim dayData As Integer = 0

        ' GetFiles throws to the caller if the Log folder does not exist.
        Dim dir As New IO.DirectoryInfo(Application.StartupPath + LOG_DIR)

        'ディレクトリ内のすべてのLog_*.txtのテキストファイルを取得
        Dim fis As IO.FileInfo() = dir.GetFiles(LOG_FILE + "*" + LOG_EXT)
        Dim delFile As String
        Dim dayTarget As String = ""

        For Each fi As IO.FileInfo In fis
            delFile = fi.Name

            dayTarget = delFile.Replace(LOG_FILE, "")
            dayTarget = dayTarget.Replace(LOG_EXT, "")

            If Int32.TryParse(dayTarget, dayData) = False Then
                Continue For
            End If

            Try
                ' Files stamped after the current month are deleted too; names with a non-numeric
                ' stamp were skipped above, and a failed delete is ignored.
                If (dayData <= dayOld) Or
                    (dayData > dayThis) Then
                    IO.File.Delete(fi.FullName)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

End Class
