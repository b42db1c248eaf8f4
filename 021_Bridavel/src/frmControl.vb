Imports System.IO

''' <summary>
''' The launcher: the program's start form. It holds the cell package (.TCH) to open in the 3D view
''' or in the model editor, and per robot the job folder, whether that robot's jobs take part
''' (emulation), and the start of its job editor. The C5BIN converter, the remote command server, the
''' job backup history and the feature settings open from here too.
''' </summary>
Public Class frmControl

    Private Shared _instance As frmControl

    ''' <summary>The job editors, one per robot.</summary>
    Public m_CEditorMgr As ClsEditorMgr = ClsEditorMgr.Instance
    ''' <summary>True while the cell is only previewed: the robot links stay closed.</summary>
    Public m_bPrev As Boolean = False

    ''' <summary>Number of recent .TCH packages kept in the settings (ModelPath0, 1, ...).</summary>
    Private Const MODEL_HISTORY As Short = 10

    Private m_chkJob() As CheckBox
    Private m_txtJob() As TextBox

    Public Shared ReadOnly Property Instance() As frmControl
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmControl
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>The job folder of robot index (0 to 3), as g_JobPathList holds it.</summary>
    Default Public ReadOnly Property JobFolder(ByVal index As Integer) As String
        Get
            Return g_JobPathList(index)
        End Get
    End Property

    ''' <summary>Whether robot index (0 to 3) has its job folder checked.</summary>
    Public Function isJobChecked(ByVal index As Integer) As Boolean
        Return g_JobCheckBoxList(index)
    End Function

    Private Sub frmControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title & " " & My.Application.Info.Version.ToString
        m_chkJob = New CheckBox() {chkJob1, chkJob2, chkJob3, chkJob4}
        m_txtJob = New TextBox() {txtJob1, txtJob2, txtJob3, txtJob4}
        For i As Integer = 0 To g_MAX_ROBOT_NO
            m_chkJob(i).Checked = g_JobCheckBoxList(i)
            m_txtJob(i).Text = g_JobPathList(i)
        Next
        ComboBox1.Items.Clear()
        For i As Short = 0 To MODEL_HISTORY - 1
            Dim path As String = g_RegData(i)
            If path <> "" Then ComboBox1.Items.Add(path)
        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub chkJob_CheckedChanged(sender As Object, e As EventArgs) Handles chkJob1.CheckedChanged, chkJob2.CheckedChanged, chkJob3.CheckedChanged, chkJob4.CheckedChanged
        If m_chkJob Is Nothing Then Return
        Dim i As Integer = Array.IndexOf(m_chkJob, sender)
        g_JobCheckBoxList(i) = m_chkJob(i).Checked
    End Sub

    Private Sub txtJob_TextChanged(sender As Object, e As EventArgs) Handles txtJob1.TextChanged, txtJob2.TextChanged, txtJob3.TextChanged, txtJob4.TextChanged
        If m_txtJob Is Nothing Then Return
        Dim i As Integer = Array.IndexOf(m_txtJob, sender)
        g_JobPathList(i) = m_txtJob(i).Text
    End Sub

    Private Sub btnJobFolder_Click(sender As Object, e As EventArgs) Handles btnJobFolder1.Click, btnJobFolder2.Click, btnJobFolder3.Click, btnJobFolder4.Click
        Dim i As Integer = Array.IndexOf(New Button() {btnJobFolder1, btnJobFolder2, btnJobFolder3, btnJobFolder4}, sender)
        Using dialog As New FolderBrowserDialog
            If Directory.Exists(m_txtJob(i).Text) Then dialog.SelectedPath = m_txtJob(i).Text
            If dialog.ShowDialog(Me) = DialogResult.OK Then m_txtJob(i).Text = dialog.SelectedPath
        End Using
    End Sub

    Private Sub btnJobEdit_Click(sender As Object, e As EventArgs) Handles btnJobEdit1.Click, btnJobEdit2.Click, btnJobEdit3.Click, btnJobEdit4.Click
        ' The job editor cannot be started in Emulate mode, as the view's menu says.
        If frmView.Instance.JobModeSw.Mode = JobModeSwitch.ModeEnum.Emulate Then
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("FF_View_43"), MsgBoxStyle.Exclamation, "")
            Return
        End If
        StartJobEditor(Array.IndexOf(New Button() {btnJobEdit1, btnJobEdit2, btnJobEdit3, btnJobEdit4}, sender))
    End Sub

    ''' <summary>
    ''' Opens the job editor of robot RbtNo (0 to 3) on its job folder; an editor already open is
    ''' brought to the front.
    ''' </summary>
    Public Sub StartJobEditor(ByVal RbtNo As Integer)
        Dim folder As String = JobFolder(RbtNo)
        If folder = "" OrElse Not Directory.Exists(folder) Then
            frmMsgBox.Instance.Disp("R" & (RbtNo + 1).ToString & " " & My.Resources.ResourceManager.GetString("FF_Control_05"), MsgBoxStyle.Exclamation, "")
            Return
        End If
        If Not m_CEditorMgr.ReadJobDef() Then Return
        If m_CEditorMgr(RbtNo) AndAlso Not m_CEditorMgr.EditMain(RbtNo).IsDisposed AndAlso m_CEditorMgr.EditMain(RbtNo).Visible Then
            m_CEditorMgr.EditMain(RbtNo).Activate()
            Return
        End If
        m_CEditorMgr.EditorStart(RbtNo, folder)
    End Sub

    Private Sub btnModelFile_Click(sender As Object, e As EventArgs) Handles btnModelFile.Click
        Using dialog As New OpenFileDialog
            dialog.Filter = "TCH (*.TCH)|*.TCH|*.*|*.*"
            If File.Exists(ComboBox1.Text) Then dialog.InitialDirectory = Path.GetDirectoryName(ComboBox1.Text)
            If dialog.ShowDialog(Me) = DialogResult.OK Then ComboBox1.Text = dialog.FileName
        End Using
    End Sub

    ''' <summary>The chosen package if it exists (and then first in the recent list), else Nothing with a message.</summary>
    Private Function SelectedModel() As String
        Dim tch As String = ComboBox1.Text.Trim
        If tch = "" OrElse Not File.Exists(tch) Then
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("FF_View_06") & ControlChars.NewLine & tch, MsgBoxStyle.Exclamation, "")
            Return Nothing
        End If
        Dim recent As New List(Of String) From {tch}
        For Each item As String In ComboBox1.Items
            If Not String.Equals(item, tch, StringComparison.OrdinalIgnoreCase) AndAlso recent.Count < MODEL_HISTORY Then recent.Add(item)
        Next
        ComboBox1.Items.Clear()
        For i As Short = 0 To MODEL_HISTORY - 1
            g_RegData(i) = If(i < recent.Count, recent(i), "")
            If i < recent.Count Then ComboBox1.Items.Add(recent(i))
        Next
        ComboBox1.Text = tch
        Return tch
    End Function

    ''' <summary>Opens the cell package in the 3D view; the launcher comes back when the view closes.</summary>
    Private Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click
        Dim tch As String = SelectedModel()
        If tch Is Nothing Then Return
        PrepareJobFolders()
        Me.Enabled = False
        g_ModelPath.ZipPath = tch
        If frmView.Instance.ShowParts(False, tch, "", True) Then
            Me.Hide()
        Else
            Me.Enabled = True
        End If
    End Sub

    ''' <summary>Builds a cell package from robot and work files (the view then opens it).</summary>
    Private Sub btnRbtWork_Click(sender As Object, e As EventArgs) Handles btnRbtWork.Click
        PrepareJobFolders()
        frmRbtWorkCnv.Instance.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Before the view opens and after the command server: each checked robot's jobs go to its work
    ''' folder (TMP3\R{n}), which the emulator runs and gives back, as a job editor's start fills it; an
    ''' open editor keeps its own.
    ''' </summary>
    Private Sub PrepareJobFolders()
        For i As Integer = 0 To g_MAX_ROBOT_NO
            If isJobChecked(i) AndAlso Not m_CEditorMgr(i) Then ClsJobEditCmm.CopyJobFolders(JobFolder(i), String.Format(JOBWORK_RBT_FOLDER, i + 1), True, Nothing)
        Next
    End Sub

    ''' <summary>Opens the cell package in the model editor, which hides the launcher.</summary>
    Private Sub btnMake_Click(sender As Object, e As EventArgs) Handles btnMake.Click
        Dim tch As String = SelectedModel()
        If tch Is Nothing Then Return
        Me.Enabled = False
        If Not frmMake.Instance.ShowParts(tch) Then Me.Enabled = True
    End Sub

    ''' <summary>Opens the C5BIN converter; it enables the launcher again when it closes.</summary>
    Private Sub btnC5Bin_Click(sender As Object, e As EventArgs) Handles btnC5Bin.Click
        Me.Enabled = False
        frmC5BinConverter.Instance.Show()
    End Sub

    ''' <summary>
    ''' Opens the remote command server; it listens while its window is open, the other windows wait. Its
    ''' conversions work in robot 1's work folder (TMP3\R1): it does not start beside a job editor, and when it
    ''' closes the work folders get the checked robots' jobs again.
    ''' </summary>
    Private Sub btnCmdSrv_Click(sender As Object, e As EventArgs) Handles btnCmdSrv.Click
        If Not m_CEditorMgr.ChkStart() Then Return
        frmRemoteCmdSrv.Instance.ShowDialog(Me)
        PrepareJobFolders()
    End Sub

    ''' <summary>Opens the history of the job backups that each job editor start makes.</summary>
    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click
        Using dialog As New frmAutoJobBackupHistory
            dialog.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Opens the feature settings, where a locked feature is switched on with its password.</summary>
    Private Sub btnFeature_Click(sender As Object, e As EventArgs) Handles btnFeature.Click
        Using dialog As New frmFeatureAccessSetting
            dialog.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>An open job editor with unsaved changes keeps the program from closing.</summary>
    Private Sub frmControl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        For i As Integer = 0 To g_MAX_ROBOT_NO
            If Not m_CEditorMgr.ChkClose(i) Then
                e.Cancel = True
                Return
            End If
        Next
    End Sub

End Class
