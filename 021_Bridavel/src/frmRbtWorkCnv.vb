Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Robot/work converter: builds a cell package (.TCH, a zip of the TMP folder with model1.eye,
''' model2.eye, model1.INI and model1.MARK) from a robot text file and a work text file, and
''' writes the TMP folder back into the open package (ReZipCreate).
''' </summary>
Public Class frmRbtWorkCnv
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmRbtWorkCnv

    Friend WithEvents _txt_Robot As TextBox
    Friend WithEvents _txt_Work As TextBox
    Friend WithEvents _txt_Tch As TextBox
    Friend WithEvents _btn_Robot As Button
    Friend WithEvents _btn_Work As Button
    Friend WithEvents _btn_Tch As Button
    ''' <summary>Each "50" line of a file closes a part of its own instead of joining the next one.</summary>
    Friend WithEvents _chk_Expand As CheckBox
    Friend WithEvents _btn_OK As Button
    Friend WithEvents _btn_Cancel As Button

    Public Shared ReadOnly Property Instance() As frmRbtWorkCnv
        Get
            ' A closed dialog is disposed, so a fresh one is built on the next access, with empty
            ' boxes and an unchecked box.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRbtWorkCnv()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        ' y is the shared layout cursor: each AddRow call moves it down 32, so the three rows
        ' leave it at 108 for the check box, the buttons sit at 136 and the client height is 172.
        Dim y As Integer = 12
        _txt_Robot = AddRow("Robot", y, _btn_Robot)
        _txt_Work = AddRow("Work", y, _btn_Work)
        _txt_Tch = AddRow("TCH", y, _btn_Tch)
        _chk_Expand = New CheckBox With {.Text = "Expand parts", .Location = New Point(12, y), .AutoSize = True}
        Controls.Add(_chk_Expand)
        _btn_OK = New Button With {.Text = "OK", .Location = New Point(264, y + 28), .Size = New Size(80, 26)}
        ' With this DialogResult set, a press of Cancel closes a modally shown dialog without any
        ' handler.
        _btn_Cancel = New Button With {.Text = "Cancel", .Location = New Point(352, y + 28), .Size = New Size(80, 26), .DialogResult = DialogResult.Cancel}
        Controls.Add(_btn_OK)
        Controls.Add(_btn_Cancel)
        AcceptButton = _btn_OK
        CancelButton = _btn_Cancel
        ClientSize = New Size(444, y + 64)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Robot / Work"
    End Sub

    ''' <summary>
    ''' browse is filled through ByRef with a WithEvents field, so the new button is written back to
    ''' that field after the call, which hooks up its Handles Click handler.
    ''' </summary>
    Private Function AddRow(caption As String, ByRef y As Integer, ByRef browse As Button) As TextBox
        Controls.Add(New Label With {.Text = caption, .Location = New Point(12, y + 4), .Size = New Size(48, 20)})
        Dim txt As New TextBox With {.Location = New Point(64, y), .Size = New Size(328, 24)}
        browse = New Button With {.Text = "...", .Location = New Point(398, y - 1), .Size = New Size(34, 26)}
        Controls.Add(txt)
        Controls.Add(browse)
        y += 32
        Return txt
    End Function

    Private Sub _btn_Robot_Click(sender As Object, e As EventArgs) Handles _btn_Robot.Click
        PickFile(_txt_Robot, False, "Text (*.txt;*.csv)|*.txt;*.csv|All (*.*)|*.*")
    End Sub

    Private Sub _btn_Work_Click(sender As Object, e As EventArgs) Handles _btn_Work.Click
        PickFile(_txt_Work, False, "Text (*.txt;*.csv)|*.txt;*.csv|All (*.*)|*.*")
    End Sub

    Private Sub _btn_Tch_Click(sender As Object, e As EventArgs) Handles _btn_Tch.Click
        PickFile(_txt_Tch, True, "BRIDAVEL (*.TCH)|*.TCH")
    End Sub

    Private Sub PickFile(txt As TextBox, save As Boolean, filter As String)
        ' Only the TCH box passes save True, so a package name that does not exist yet can be
        ' chosen.
        Using dlg As FileDialog = If(save, CType(New SaveFileDialog, FileDialog), New OpenFileDialog)
            dlg.Filter = filter
            ' The dialog opens on the path already typed in the box.
            dlg.FileName = txt.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then txt.Text = dlg.FileName
        End Using
    End Sub

    Private Sub _btn_OK_Click(sender As Object, e As EventArgs) Handles _btn_OK.Click
        ' The robot file must exist, the work file may be blank but must exist if given, and the
        ' TCH path must only be non-blank. Every failure shows the same message and leaves the
        ' dialog open.
        If Not File.Exists(_txt_Robot.Text) OrElse (_txt_Work.Text <> "" AndAlso Not File.Exists(_txt_Work.Text)) OrElse _txt_Tch.Text = "" Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_View_06"))
            Exit Sub
        End If
        ' Setting DialogResult after the conversion ends a modal ShowDialog call with OK on
        ' success or Abort on failure.
        Hide()
        If ConvertFiles(_txt_Robot.Text, _txt_Work.Text, _txt_Tch.Text) Then
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Abort
        End If
    End Sub

    ''' <summary>
    ''' Converts the robot and work files in the view, packs the result into tchPath and opens it.
    ''' </summary>
    Public Function ConvertFiles(robotPath As String, workPath As String, tchPath As String) As Boolean
        ' Each step runs only if the one before it returned True: the robot and work files go
        ' through ShowParts, the TMP folder is packed into tchPath, and then ShowParts runs again
        ' on tchPath with a blank work path.
        g_ModelPath.ZipPath = tchPath
        If Not frmView.Instance.ShowParts(False, robotPath, workPath, False) Then Return False
        If Not ReZipCreate(tchPath) Then Return False
        Return frmView.Instance.ShowParts(False, tchPath, "", True)
    End Function

    ''' <summary>
    ''' Packs the TMP folder beside the program into tchPath ("" = the open package,
    ''' g_ModelPath.ZipPath). Entry names start with "TMP\" and are Shift_JIS encoded.
    ''' </summary>
    Public Function ReZipCreate(tchPath As String) As Boolean
        ' A blank path falls back to the open package. If that is blank too, nothing is written.
        If tchPath = "" Then tchPath = g_ModelPath.ZipPath
        If String.IsNullOrEmpty(tchPath) Then Return False
        Dim tmpDir As String = Path.Combine(My.Application.Info.DirectoryPath, "TMP")
        If Not Directory.Exists(tmpDir) Then Return False
        ' The archive is built beside the target first, so an existing package is deleted only
        ' after the new one has been built. Example: cell.TCH is first built as cell.TCH.tmp.
        Dim work As String = tchPath & ".tmp"
        Try
            If File.Exists(work) Then File.Delete(work)
            ' CreateFromDirectory throws if its destination exists, hence the delete above.
            ' includeBaseDirectory True puts the folder name at the start of each entry name.
            ZipFile.CreateFromDirectory(tmpDir, work, CompressionLevel.Optimal, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' File.Move fails when the target exists, so the old package is removed first.
            If File.Exists(tchPath) Then File.Delete(tchPath)
            File.Move(work, tchPath)
        Catch ex As Exception
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("FF_View_06") & vbCrLf & tchPath & vbCrLf & ex.Message, MsgBoxStyle.Critical, "", False)
            Return False
        End Try
        ' ZipPath changes only on success, so a later call with a blank path rewrites this
        ' package.
        g_ModelPath.ZipPath = tchPath
        Return True
    End Function
End Class
