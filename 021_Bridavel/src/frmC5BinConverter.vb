' Implements a dialog that takes a .c5bin input file and an output folder, checks them, and runs
' an external converter host on them. ButtonConvert_Click validates the paths, confirms any
' overwrite, then awaits RunConverter on a worker task and reports the outcome. The UI thread
' (Cancel button) and the worker share m_ConverterProcess and m_CancelRequested, always under
' m_ProcessLock. While a run is in progress, a disabled ButtonConvert marks the busy state, and
' FormClosing uses it to refuse closing.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' C5BINコンバータのダイアログを表示する
''' </summary>
Public Class frmC5BinConverter

    ''' <summary>
    ''' Single shared form; Instance replaces it once the previous one has been closed and disposed.
    ''' </summary>
    Private Shared _instance As frmC5BinConverter
    ''' <summary>
    ''' Guards m_ConverterProcess and m_CancelRequested, which the worker thread and the UI thread
    ''' both read and write.
    ''' </summary>
    Private ReadOnly m_ProcessLock As New Object
    ''' <summary>
    ''' Non-Nothing only while RunConverter owns a started process, so ButtonCancel_Click can kill
    ''' it.
    ''' </summary>
    Private m_ConverterProcess As Process
    ''' <summary>
    ''' Reset at the start of each conversion; a cancel clicked before the process exists is still
    ''' honoured when RunConverter registers it.
    ''' </summary>
    Private m_CancelRequested As Boolean

    Public Shared ReadOnly Property Instance() As frmC5BinConverter
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmC5BinConverter
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Immutable outcome carried from the worker task back to the UI thread.
    ''' </summary>
    Private Class ConverterResult
        Public ReadOnly ExitCode As Integer
        Public ReadOnly ErrorMessage As String
        Public ReadOnly IsCanceled As Boolean

        Public Sub New(ByVal exitCode As Integer, ByVal errorMessage As String, ByVal isCanceled As Boolean)
            Me.ExitCode = exitCode
            Me.ErrorMessage = errorMessage
            Me.IsCanceled = isCanceled
        End Sub
    End Class

    Private Sub frmC5BinConverter_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = GetResourceString("FF_C5BinConverter_Title")
        LabelInputFile.Text = GetResourceString("FF_C5BinConverter_InputFile")
        LabelOutputFolder.Text = GetResourceString("FF_C5BinConverter_OutputFolder")
        ButtonConvert.Text = GetResourceString("FF_C5BinConverter_Convert")
        ButtonCancel.Text = GetResourceString("FF_C5BinConverter_Cancel")
    End Sub

    Private Sub frmC5BinConverter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The form stays open while a conversion is running.
        If Not ButtonConvert.Enabled Then
            e.Cancel = True
            Exit Sub
        End If
        ' frmControl.Instance is re-enabled on every close that goes ahead, whatever the result.
        frmControl.Instance.Enabled = True
    End Sub

    ''' <summary>
    ''' 入力ファイル選択ボタン クリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonInputFile_Click(sender As Object, e As EventArgs) Handles ButtonInputFile.Click
        Using dialog As New OpenFileDialog
            dialog.Filter = GetResourceString("FF_C5BinConverter_FileFilter")
            dialog.RestoreDirectory = True
            ' An existing file reopens the dialog in its folder with it preselected; otherwise
            ' browsing starts at the desktop.
            If File.Exists(TextBoxInputFile.Text) Then
                dialog.InitialDirectory = Path.GetDirectoryName(TextBoxInputFile.Text)
                dialog.FileName = Path.GetFileName(TextBoxInputFile.Text)
            Else
                dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            End If
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                TextBoxInputFile.Text = dialog.FileName
                ' The output folder defaults to the input file's folder only when empty, so an
                ' earlier choice is kept.
                If String.IsNullOrWhiteSpace(TextBoxOutputFolder.Text) Then
                    TextBoxOutputFolder.Text = Path.GetDirectoryName(dialog.FileName)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 出力フォルダー選択ボタン クリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonOutputFolder_Click(sender As Object, e As EventArgs) Handles ButtonOutputFolder.Click
        Dim initialFolder As String
        If Directory.Exists(TextBoxOutputFolder.Text) Then
            initialFolder = TextBoxOutputFolder.Text
        Else
            initialFolder = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        End If
        Dim selectedFolder As String = mdlSelDir.SelectFolder(GetResourceString("FF_C5BinConverter_SelectOutputFolder"), initialFolder)
        If selectedFolder <> "" Then
            TextBoxOutputFolder.Text = selectedFolder
        End If
    End Sub

    ''' <summary>
    ''' キャンセル ボタン クリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Setting the flag even when no process is registered yet lets RunConverter kill the
        ' process right after starting it. InvalidOperationException, raised for a process that is
        ' already gone, is ignored, while Win32Exception is shown to the user.
        SyncLock m_ProcessLock
            m_CancelRequested = True
            If m_ConverterProcess IsNot Nothing Then
                Try
                    If Not m_ConverterProcess.HasExited Then
                        m_ConverterProcess.Kill()
                    End If
                Catch ex As InvalidOperationException
                Catch ex As Win32Exception
                    ShowError(String.Format(GetResourceString("FF_C5BinConverter_CancelFailed"), ex.Message))
                End Try
            End If
        End SyncLock
    End Sub

    Private Function CanEncodeAsAnsi(ByVal value As String) As Boolean
        Try
            ' Exception fallbacks make any character outside the system ANSI code page throw
            ' instead of silently becoming a replacement character, so the function returns False
            ' for such a path.
            Dim ansiEncoding As Encoding = Encoding.GetEncoding(Encoding.Default.CodePage, EncoderFallback.ExceptionFallback, DecoderFallback.ExceptionFallback)
            ansiEncoding.GetBytes(value)
            Return True
        Catch ex As EncoderFallbackException
            Return False
        End Try
    End Function

    Private Function HasExistingOutputData(ByVal outputFolderPath As String) As Boolean
        ' The "BD*" wildcard pre-filters; the regex then accepts only BD plus exactly three
        ' digits, case-insensitive: "BD001" or "bd123" count, "BD01" and "BD0012" do not.
        For Each bdDirectory In Directory.EnumerateDirectories(outputFolderPath, "BD*", SearchOption.TopDirectoryOnly)
            If Regex.IsMatch(Path.GetFileName(bdDirectory), "^BD\d{3}$", RegexOptions.IgnoreCase) Then
                Return True
            End If
        Next
        ' Failing that, any .RBT file anywhere below the folder also counts as existing output.
        Return Directory.EnumerateFiles(outputFolderPath, "*.RBT", SearchOption.AllDirectories).Any()
    End Function

    Private Function RunConverter(ByVal hostPath As String, ByVal inputFilePath As String, ByVal outputFolderPath As String) As ConverterResult
        Dim startInfo As New ProcessStartInfo()
        startInfo.FileName = hostPath
        ' Both paths go as Base64 of their UTF-8 bytes, which contain only letters, digits, '+',
        ' '/' and '=', so spaces or quotes in paths need no quoting.
        startInfo.Arguments = EncodeArgument(inputFilePath) & " " & EncodeArgument(outputFolderPath)
        startInfo.WorkingDirectory = My.Application.Info.DirectoryPath
        startInfo.UseShellExecute = False
        startInfo.CreateNoWindow = True
        ' Only standard error is captured; it becomes the detail text of a failure message.
        startInfo.RedirectStandardError = True

        Using converterProcess As Process = Process.Start(startInfo)
            ' Registering under the lock closes the gap between Process.Start and this point: a
            ' cancel clicked in between has already set the flag, and the process is killed here.
            SyncLock m_ProcessLock
                m_ConverterProcess = converterProcess
                If m_CancelRequested AndAlso Not converterProcess.HasExited Then
                    converterProcess.Kill()
                End If
            End SyncLock
            Try
                ' Reading stderr to the end before WaitForExit keeps the child from blocking on a
                ' full pipe; ReadToEnd returns once the process closes the stream.
                Dim errorMessage As String = converterProcess.StandardError.ReadToEnd()
                converterProcess.WaitForExit()
                SyncLock m_ProcessLock
                    ' The flag is read under the lock, so a cancel clicked after a normal exit but
                    ' before this point still reports the run as canceled.
                    Return New ConverterResult(converterProcess.ExitCode, errorMessage, m_CancelRequested)
                End SyncLock
            Finally
                SyncLock m_ProcessLock
                    ' The reference is cleared before Using disposes the process, so Cancel never
                    ' touches a disposed object; the ReferenceEquals check leaves any other
                    ' registration alone.
                    If ReferenceEquals(m_ConverterProcess, converterProcess) Then
                        m_ConverterProcess = Nothing
                    End If
                End SyncLock
            End Try
        End Using
    End Function

    ''' <summary>
    ''' For example "C:\a" gives UTF-8 bytes 43 3A 5C 61, which encode to "QzpcYQ==".
    ''' </summary>
    Private Function EncodeArgument(ByVal value As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(value))
    End Function

    ''' <summary>
    ''' Cancel is always the inverse of the other controls. Hiding the ControlBox and disabling
    ''' ButtonConvert together mark the busy state that FormClosing checks.
    ''' </summary>
    Private Sub SetControlsEnabled(ByVal enabled As Boolean)
        TextBoxInputFile.Enabled = enabled
        TextBoxOutputFolder.Enabled = enabled
        ButtonInputFile.Enabled = enabled
        ButtonOutputFolder.Enabled = enabled
        ButtonConvert.Enabled = enabled
        ButtonCancel.Enabled = Not enabled
        ControlBox = enabled
        UseWaitCursor = Not enabled
    End Sub

    Private Sub ShowWarning(ByVal resourceName As String)
        MessageBox.Show(Me, GetResourceString(resourceName), Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub ShowError(ByVal message As String)
        MessageBox.Show(Me, message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Function GetResourceString(ByVal resourceName As String) As String
        Return My.Resources.ResourceManager.GetString(resourceName)
    End Function

    ''' <summary>
    ''' 変換 ボタン クリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Async Sub ButtonConvert_Click(sender As Object, e As EventArgs) Handles ButtonConvert.Click
        ' Trimmed copies are validated and passed to the converter; the text boxes keep their
        ' original text.
        Dim inputFilePath As String = TextBoxInputFile.Text.Trim
        Dim outputFolderPath As String = TextBoxOutputFolder.Text.Trim
        If Not File.Exists(inputFilePath) Then
            ShowWarning("FF_C5BinConverter_InputNotFound")
            TextBoxInputFile.Focus()
            Exit Sub
        End If
        ' The ANSI check runs before the extension and empty-folder checks and uses the same
        ' trimmed strings.
        If Not CanEncodeAsAnsi(inputFilePath) OrElse Not CanEncodeAsAnsi(outputFolderPath) Then
            ShowWarning("FF_C5BinConverter_UnsupportedPathCharacters")
            Exit Sub
        End If
        If Not String.Equals(Path.GetExtension(inputFilePath), ".c5bin", StringComparison.OrdinalIgnoreCase) Then
            ShowWarning("FF_C5BinConverter_InvalidExtension")
            TextBoxInputFile.Focus()
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(outputFolderPath) Then
            ShowWarning("FF_C5BinConverter_OutputRequired")
            TextBoxOutputFolder.Focus()
            Exit Sub
        End If
        Try
            ' CreateDirectory does nothing for an existing folder. A failure to create the folder
            ' or to enumerate it is reported through the same message. The overwrite prompt
            ' defaults to No, so pressing Enter does not overwrite.
            Directory.CreateDirectory(outputFolderPath)
            If HasExistingOutputData(outputFolderPath) Then
                Dim answer As DialogResult = MessageBox.Show(Me, GetResourceString("FF_C5BinConverter_OverwriteWarning"), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                If answer <> DialogResult.Yes Then Exit Sub
            End If
        Catch ex As Exception
            ShowError(String.Format(GetResourceString("FF_C5BinConverter_OutputCreateFailed"), ex.Message))
            Exit Sub
        End Try

        Dim hostPath As String = Path.Combine(My.Application.Info.DirectoryPath, "C5BinConverterHost.exe")
        Dim coreDllPath As String = Path.Combine(My.Application.Info.DirectoryPath, "DrawUpDataFileC5.dll")
        ' The host and the DLL are expected in the application directory and are only checked for
        ' existence.
        If Not File.Exists(hostPath) Then
            ShowError(String.Format(GetResourceString("FF_C5BinConverter_HostNotFound"), hostPath))
            Exit Sub
        End If
        If Not File.Exists(coreDllPath) Then
            ShowError(String.Format(GetResourceString("FF_C5BinConverter_DllNotFound"), coreDllPath))
            Exit Sub
        End If

        ' Clearing the flag before the run stops a cancel left over from an earlier conversion
        ' from aborting this one.
        SyncLock m_ProcessLock
            m_CancelRequested = False
        End SyncLock
        SetControlsEnabled(False)
        Try
            'ハング可能性のある外部プロセス呼び出しなのでスレッドを分離
            Dim result As ConverterResult = Await Task.Run(
                Function() RunConverter(hostPath, inputFilePath, outputFolderPath))
            ' Cancellation wins over the exit code, because a killed process ends with whatever
            ' nonzero code termination leaves.
            If result.IsCanceled Then
                MessageBox.Show(Me, GetResourceString("FF_C5BinConverter_Canceled"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf result.ExitCode = 0 Then
                MessageBox.Show(Me, GetResourceString("FF_C5BinConverter_Succeeded"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim message As String = GetResourceString("FF_C5BinConverter_Failed")
                If Not String.IsNullOrWhiteSpace(result.ErrorMessage) Then
                    ' Trimmed stderr text, when present, goes on a new line after the generic
                    ' failure text.
                    message &= Environment.NewLine & result.ErrorMessage.Trim()
                End If
                ShowError(message)
            End If
        Catch ex As Exception
            ' Exceptions from starting or waiting on the host, such as Process.Start failing,
            ' arrive here after the Await.
            ShowError(String.Format(GetResourceString("FF_C5BinConverter_StartFailed"), ex.Message))
        Finally
            ' Re-enabling in Finally restores the controls on every path, which also lets the form
            ' close again.
            SetControlsEnabled(True)
        End Try
    End Sub
End Class
