Option Strict Off
Option Explicit On

''' <summary>
''' フォルダ選択ダイアログ
''' </summary>
Public Module mdlSelDir

    ''' <summary>フォルダを選択させる。キャンセル時は ""</summary>
    ''' <param name="Title">説明文</param>
    ''' <param name="InitFolder">初期フォルダ</param>
    Public Function SelectFolder(ByVal Title As String, ByVal InitFolder As String) As String
        Using dlg As New FolderBrowserDialog()
            dlg.Description = Title
            dlg.ShowNewFolderButton = True
            ' A folder is preselected only if it exists; otherwise the dialog opens at its own
            ' default location.
            If Not String.IsNullOrEmpty(InitFolder) AndAlso IO.Directory.Exists(InitFolder) Then
                dlg.SelectedPath = InitFolder
            End If
            ' Any result other than OK, including Cancel or closing the window, returns "", so
            ' callers test for an empty string.
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.SelectedPath
        End Using
    End Function

End Module
