' Checks a job folder for agreement between the RBT files in its BD* subfolders and the IDX index
' file, collecting localized messages in a ValidationResult instead of throwing. Validate runs the
' RBT scan and then the IDX scan. Each scan fills its own set of job numbers and reports success
' only when it added no errors. Only when both succeed does CompareRbtAndIdx report jobs found on
' one side but not the other. Only entries whose first byte is the weld system type and whose job
' number lies in JOBNO_MIN..JOBNO_MAX take part, and GetMessage supplies every message text.
Imports System
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq

''' <summary>
'''   Validator for RC30 RBT/IDX files
''' </summary>
Public NotInheritable Class ClsRBTValidate

    ''' <summary>
    ''' An RBT file needs at least 10 bytes so that both 16-bit job numbers, at offsets 2 and 8, can
    ''' be read.
    ''' </summary>
    Private Const RBT_HEADER_SIZE As Integer = &HA
    Private Const RBT_SYSTEM_TYPE_WELD As Byte = &H1
    Private Const RBT_JOB_NO_OFFSET1 As Integer = &H2
    Private Const RBT_JOB_NO_OFFSET2 As Integer = &H8
    ''' <summary>
    ''' IDX layout is a 256-byte header followed by 128-byte records, with a 16-bit job number at
    ''' offset 2 of each record.
    ''' </summary>
    Private Const IDX_HEADER_SIZE As Integer = &H100
    Private Const IDX_RECORD_SIZE As Integer = &H80
    Private Const IDX_JOB_NO_OFFSET As Integer = &H2

    ''' <summary>
    ''' Holds the first file name seen for a job, used in the message for jobs that appear only in
    ''' RBT files.
    ''' </summary>
    Private Class RbtJobInfo
        Public Property JobNo As Integer
        Public Property FileName As String
    End Class

    Private Sub New()
    End Sub

    Public Shared Function Validate(jobRoot As String) As ValidationResult
        Dim result As New ValidationResult()

        If String.IsNullOrEmpty(jobRoot) OrElse Not Directory.Exists(jobRoot) Then
            result.Errors.Add(GetMessage("CJ_ClsRBTValidate_01"))
            Return result
        End If

        Dim rbtJobs As New Dictionary(Of Integer, RbtJobInfo)()
        Dim idxJobs As New HashSet(Of Integer)()

        ' Both scans run before the cross-check so one call reports every file error. The
        ' cross-check runs only on clean data, so it never reports mismatches caused by
        ' unreadable, malformed or duplicated entries.
        Dim rbtValid As Boolean = ValidateRbtFiles(jobRoot, rbtJobs, result)
        Dim idxValid As Boolean = ValidateIdxFile(jobRoot, idxJobs, result)

        If rbtValid AndAlso idxValid Then
            CompareRbtAndIdx(rbtJobs, idxJobs, result)
        End If

        Return result
    End Function

    Private Shared Function ValidateRbtFiles(jobRoot As String, rbtJobs As Dictionary(Of Integer, RbtJobInfo), result As ValidationResult) As Boolean
        Dim errorCountBefore As Integer = result.Errors.Count
        Dim files As New List(Of String)()

        Try
            ' Only files named J-*.RBT directly inside top-level BD* folders are collected. Any
            ' failure while listing ends the scan with one error naming the root folder.
            For Each dir As String In Directory.GetDirectories(jobRoot, "BD*", SearchOption.TopDirectoryOnly)
                files.AddRange(Directory.GetFiles(dir, "J-*.RBT", SearchOption.TopDirectoryOnly))
            Next
        Catch ex As Exception
            result.Errors.Add(GetMessage("CJ_ClsRBTValidate_02", Path.GetFileName(jobRoot)))
            Return False
        End Try

        Dim jobFiles As New Dictionary(Of Integer, List(Of String))()

        For Each filePath As String In files
            Dim expectedJobNo As Integer = 0
            ' Files whose folder and file names do not encode a valid job number are skipped
            ' without an error.
            If Not TryGetJobNoFromPath(filePath, expectedJobNo) Then
                Continue For
            End If

            Dim data As Byte()
            Try
                data = File.ReadAllBytes(filePath)
            Catch ex As Exception
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_02", Path.GetFileName(filePath)))
                Continue For
            End Try

            If data.Length < RBT_HEADER_SIZE Then
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_03", Path.GetFileName(filePath)))
                Continue For
            End If

            ' The length check comes before the type check, so short files are reported whatever
            ' their type. Files of other system types are then skipped silently.
            Dim systemType As Byte = data(0)
            If systemType <> RBT_SYSTEM_TYPE_WELD Then
                Continue For
            End If

            ' BitConverter reads the two bytes in the machine's byte order.
            Dim jobNo1 As Integer = BitConverter.ToUInt16(data, RBT_JOB_NO_OFFSET1)
            Dim jobNo2 As Integer = BitConverter.ToUInt16(data, RBT_JOB_NO_OFFSET2)
            Dim fileName As String = Path.GetFileName(filePath)

            ' Both header copies and the number encoded in the path must agree. Each mismatch is
            ' reported, but the file is still registered below under the second header copy.
            If jobNo1 <> jobNo2 Then
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_04", fileName, jobNo1, jobNo2))
            End If

            If expectedJobNo <> jobNo2 Then
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_05", fileName, expectedJobNo, jobNo2))
            End If

            ' Out-of-range numbers are neither registered nor counted for duplicates, though any
            ' mismatch errors above still stand.
            If jobNo2 < JOBNO_MIN OrElse jobNo2 > JOBNO_MAX Then
                Continue For
            End If

            If Not jobFiles.ContainsKey(jobNo2) Then
                jobFiles.Add(jobNo2, New List(Of String)())
            End If
            jobFiles(jobNo2).Add(fileName)

            ' Only the first file per job is kept here, while jobFiles keeps every name so
            ' duplicates can be listed.
            If Not rbtJobs.ContainsKey(jobNo2) Then
                rbtJobs.Add(jobNo2, New RbtJobInfo With {.JobNo = jobNo2, .FileName = fileName})
            End If
        Next

        For Each item As KeyValuePair(Of Integer, List(Of String)) In jobFiles
            If item.Value.Count > 1 Then
                item.Value.Sort(StringComparer.OrdinalIgnoreCase)
                ' Duplicate names are sorted ordinally, ignoring case, and joined with the
                ' Japanese list comma when the UI language is Japanese, otherwise with ", ".
                Dim separator As String = If(CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "ja", "、", ", ")
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_06", item.Key, String.Join(separator, item.Value)))
            End If
        Next

        ' Success means this method added no errors, not that result is empty, since earlier
        ' messages may already be present.
        Return result.Errors.Count = errorCountBefore
    End Function

    Private Shared Function ValidateIdxFile(jobRoot As String, idxJobs As HashSet(Of Integer), result As ValidationResult) As Boolean
        Dim errorCountBefore As Integer = result.Errors.Count
        Dim idxPath As String = Path.Combine(jobRoot, IDX_FILE)
        If Not File.Exists(idxPath) Then
            result.Errors.Add(GetMessage("CJ_ClsRBTValidate_07"))
            Return False
        End If

        Dim data As Byte()
        Try
            data = File.ReadAllBytes(idxPath)
        Catch ex As Exception
            result.Errors.Add(GetMessage("CJ_ClsRBTValidate_08"))
            Return False
        End Try

        If data.Length < IDX_HEADER_SIZE Then
            result.Errors.Add(GetMessage("CJ_ClsRBTValidate_09"))
            Return False
        End If

        ' Example: a 640-byte file gives (640 - 256) Mod 128 = 0, so it holds three records at
        ' offsets 256, 384 and 512, while a 600-byte file is rejected. A file of exactly 256 bytes
        ' passes with no records, because the loop end of 128 lies below the start.
        If (data.Length - IDX_HEADER_SIZE) Mod IDX_RECORD_SIZE <> 0 Then
            result.Errors.Add(GetMessage("CJ_ClsRBTValidate_10"))
            Return False
        End If

        Dim jobCount As New Dictionary(Of Integer, Integer)()

        For offset As Integer = IDX_HEADER_SIZE To data.Length - IDX_RECORD_SIZE Step IDX_RECORD_SIZE
            Dim systemType As Byte = data(offset)
            If systemType <> RBT_SYSTEM_TYPE_WELD Then
                Continue For
            End If

            Dim jobNo As Integer = BitConverter.ToUInt16(data, offset + IDX_JOB_NO_OFFSET)
            If jobNo < JOBNO_MIN OrElse jobNo > JOBNO_MAX Then
                Continue For
            End If

            ' idxJobs receives each job once, while jobCount counts repeats so that each
            ' duplicated job is reported once.
            If jobCount.ContainsKey(jobNo) Then
                jobCount(jobNo) += 1
            Else
                jobCount.Add(jobNo, 1)
                idxJobs.Add(jobNo)
            End If
        Next

        For Each item As KeyValuePair(Of Integer, Integer) In jobCount
            If item.Value > 1 Then
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_11", item.Key))
            End If
        Next

        Return result.Errors.Count = errorCountBefore
    End Function

    Private Shared Sub CompareRbtAndIdx(rbtJobs As Dictionary(Of Integer, RbtJobInfo), idxJobs As HashSet(Of Integer), result As ValidationResult)
        ' Job numbers are sorted so the messages come in ascending job order.
        Dim rbtOnly As New List(Of Integer)(rbtJobs.Keys)
        rbtOnly.Sort()
        For Each jobNo As Integer In rbtOnly
            If Not idxJobs.Contains(jobNo) Then
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_12", jobNo, rbtJobs(jobNo).FileName))
            End If
        Next

        Dim idxOnly As New List(Of Integer)(idxJobs)
        idxOnly.Sort()
        For Each jobNo As Integer In idxOnly
            If Not rbtJobs.ContainsKey(jobNo) Then
                result.Errors.Add(GetMessage("CJ_ClsRBTValidate_13", jobNo))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Example: folder "BD031" and file "J-85" give groupHigh 3, groupLow 1 and index &amp;H85 =
    ''' 133. Since 133 \ 128 = 1 matches groupLow, jobNo = (3 &lt;&lt; 8) Or 133 = 901. The folder's
    ''' last hex digit must be 0 for indexes below 128 and 1 for indexes from 128 up. Returns False
    ''' on wrong lengths, missing BD or J- prefixes, non-hex digits or an out-of-range result, and
    ''' jobNo stays 0 when parsing fails.
    ''' </summary>
    Private Shared Function TryGetJobNoFromPath(filePath As String, ByRef jobNo As Integer) As Boolean
        jobNo = 0
        Dim dirName As String = Path.GetFileName(Path.GetDirectoryName(filePath))
        Dim fileName As String = Path.GetFileNameWithoutExtension(filePath)

        If dirName Is Nothing OrElse dirName.Length <> 5 OrElse Not dirName.StartsWith("BD", StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        If fileName Is Nothing OrElse fileName.Length <> 4 OrElse Not fileName.StartsWith("J-", StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        Dim groupHigh As Integer
        Dim groupLow As Integer
        Dim index As Integer
        If Not Integer.TryParse(dirName.Substring(2, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, groupHigh) OrElse
           Not Integer.TryParse(dirName.Substring(4, 1), NumberStyles.HexNumber, CultureInfo.InvariantCulture, groupLow) OrElse
           Not Integer.TryParse(fileName.Substring(2, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, index) Then
            Return False
        End If

        If groupLow > 1 OrElse groupLow <> index \ IDX_RECORD_SIZE Then
            Return False
        End If

        jobNo = (groupHigh << 8) Or index
        Return jobNo >= JOBNO_MIN AndAlso jobNo <= JOBNO_MAX
    End Function

    ''' <summary>
    ''' Falls back to the key itself when the resource is missing or empty. Formats with the current
    ''' culture only when arguments are given, so templates without arguments are returned verbatim.
    ''' </summary>
    Private Shared Function GetMessage(resourceKey As String, ParamArray args() As Object) As String
        Dim template As String = ClsResource.Instance.GetString(resourceKey)
        If String.IsNullOrEmpty(template) Then
            template = resourceKey
        End If

        If args Is Nothing OrElse args.Length = 0 Then
            Return template
        End If

        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, template, args)
    End Function

    Public Class ValidationResult
        Public ReadOnly Property Errors As List(Of String) = New List(Of String)()
        ''' <summary>
        ''' True when no messages have been collected.
        ''' </summary>
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Errors.Count = 0
            End Get
        End Property
    End Class
End Class
