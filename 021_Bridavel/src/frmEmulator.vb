' Runs one external robot emulator process per selected robot (R1–R4, array indices 0–3) and
' manages this form's controls around it. Starting works in two passes. The first checks each
' selected job folder, copies in default parameter files where needed, validates the folder and
' converts it to a RAM image with the emulator executable. The second redirects that robot's
' communication settings to localhost, starts the emulator and waits for its remote link. Stopping
' signals the processes through a named event and waits for them to exit. It then converts each
' RAM output back into job files and copies the new ones into the robot's job folder. Cycle-time
' display and workbook export use one CEmulatorCycleTime per robot.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Threading
Imports ClosedXML.Excel
Imports System.Text

Public Class frmEmulator
    ''' <summary>
    ''' Relative parameter-file paths inside a job folder. C4 files and C5 files are checked and
    ''' copied separately. The two name-data paths are equal, so PrepareJobFiles tells the two kinds
    ''' apart only by the size it expects.
    ''' </summary>
    Private Const C4_MACHINE_FILE As String = "BDC30\J-50.RBT"
    Private Const C5_MACHINE_FILE As String = "BDC40\J-18.RBT"
    Private Const C4_ENVIRONMENT_FILE As String = "BDC70\J-38.RBT"
    Private Const C5_ENVIRONMENT_FILE As String = "BDC40\J-7C.RBT"
    Private Const C5_SYSTEM_FILE As String = "BDC31\J-B4.RBT"
    Private Const C4_COUNTER_FILE As String = "BDCF0\J-08.RBT"
    Private Const C5_COUNTER_FILE As String = "BDC41\J-E0.RBT"
    Private Const C4_REGISTER_FILE As String = "BDD21\J-F0.RBT"
    Private Const C5_REGISTER_FILE As String = "BDC50\J-44.RBT"
    Private Const C4_NAMEDATA_FILE As String = "BDCB0\J-20.RBT"
    Private Const C5_NAMEDATA_FILE As String = "BDCB0\J-20.RBT"

    ''' <summary>
    ''' Source folders for the default C4 and C5 parameter files that PrepareJobFiles copies into a
    ''' job folder when that folder lacks usable ones.
    ''' </summary>
    Private DEFAULT_C4_FOLDER As String = My.Application.Info.DirectoryPath & "\SampleData\AllData"
    Private DEFAULT_C5_FOLDER As String = My.Application.Info.DirectoryPath & "\SampleData\C5Data"

    Private EMULATOR_RAM_FOLDER As String = My.Application.Info.DirectoryPath & "\Emulator\RAMTMP"
    ''' <summary>
    ''' Format strings that take the 1-based robot number. For example, robot index 2 gives R3.ram
    ''' and R3.ramout inside EMULATOR_RAM_FOLDER.
    ''' </summary>
    Private EMULATOR_RAM_FILE As String = EMULATOR_RAM_FOLDER & "\R{0}.ram"
    Private EMULATOR_RAMOUT_FILE As String = EMULATOR_RAM_FOLDER & "\R{0}.ramout"
    Private EMULATOR_RBT_ROOT As String = JOBWORK_RBT_ROOT
    ''' <summary>
    ''' Format string that takes the 1-based robot number and names the working job folder used for
    ''' conversion in both directions.
    ''' </summary>
    Private EMULATOR_RBT_FOLDER As String = JOBWORK_RBT_FOLDER

    ''' <summary>
    ''' Process names used both to find running emulators and to build the executable paths.
    ''' Language 0 uses the first executable; every other language uses the one ending in _E.
    ''' </summary>
    Private Const EMULATOR_PROCESSNAME As String = "C4RobotEmulator_2022_MFC"
    Private Const EMULATOR_PROCESSNAME_E As String = "C4RobotEmulator_2022_E_MFC"
    ''' <summary>How long InitEmulator waits for a started emulator's remote link and mode.</summary>
    Private Const EmulatorUpTimeoutMs As Integer = 10000

    Private EMULATOR_EXE_PATHNAME As String = My.Application.Info.DirectoryPath & "\Emulator\" & EMULATOR_PROCESSNAME & ".exe"
    Private EMULATOR_EXE_PATHNAME_E As String = My.Application.Info.DirectoryPath & "\Emulator\" & EMULATOR_PROCESSNAME_E & ".exe"

    ''' <summary>
    ''' Positions of the speed items in ComboBoxSpeed. frmEmulator_Load adds the high-speed item
    ''' first, so these values must match that order.
    ''' </summary>
    Private Const LowSpeedIndex As Integer = 1
    Private Const HiSpeedIndex As Integer = 0

    ''' <summary>
    ''' Named events that FinalizeAllEmulator sets to ask running emulators to exit normally or to
    ''' end at once.
    ''' </summary>
    Private Const ExitEventName As String = "EmulatorProcessExitEvent"
    Private Const KillEventName As String = "EmulatorProcessKillEvent"

    ''' <summary>
    ''' One copy request for PrepareJobFiles. An expectSize greater than zero lets an existing
    ''' destination file of a different size be replaced even when overwrite is False.
    ''' </summary>
    Private Structure FileCopyInfo
        Public overwrite As Boolean
        Public fileName As String
        Public folderName As String
        Public expectSize As Long
        Public Sub New(_overwrite As Boolean, _file As String, _folder As String, Optional _size As Long = -1L)
            overwrite = _overwrite
            fileName = _file
            folderName = _folder
            expectSize = _size
        End Sub
    End Structure

    ''' <summary>
    ''' Kind of parameter data found in a job folder. DefaultC4 means neither the C4 nor the C5
    ''' check passed, so default C4 files are used.
    ''' </summary>
    Private Enum JobFileType
        C4
        C5
        DefaultC4
    End Enum

    ''' <summary>
    ''' Per-robot state, indexed 0–3. m_ramFile is set by ConvertRbtToRam, m_ramoutFile by
    ''' StartEmulator and m_rbtFolder by ConvertRamToRbt. ButtonStart_Click resets all three to an
    ''' empty string before starting.
    ''' </summary>
    Private m_ramFile(3) As String
    Private m_ramoutFile(3) As String
    Private m_rbtFolder(3) As String
    Private m_rbtEnable(3) As Boolean
    Private m_JobFileType(3) As JobFileType
    ''' <summary>
    ''' Filled in frmEmulator_Load. They stay Nothing until then, which is why EnableControls checks
    ''' for Nothing.
    ''' </summary>
    Private m_chkRobot(3) As CheckBox
    Private m_ctlRobotTime(3) As EmulatorTime
    Private m_CycleTime(3) As CEmulatorCycleTime
    Public m_EmulatorPrevTicks(3) As ULong

    ''' <summary>
    ''' Maps a robot index to its two slots in g_RegData.RobotConnect: receive at 2·i and send at
    ''' 2·i+1. For example, R2 (index 1) uses slots 2 and 3.
    ''' </summary>
    Private ReadOnly m_RegNoRecvPosition() As Integer = {0, 2, 4, 6}
    Private ReadOnly m_RegNoSendPosition() As Integer = {1, 3, 5, 7}

    ''' <summary>
    ''' True only while ButtonStart_Click is running, so frmEmulator_FormClosing can refuse to close
    ''' the form in the middle of a start.
    ''' </summary>
    Public Property EmulatorStarting As Boolean = False

    ''' <summary>
    ''' Last state requested through EnableControls. SetEnable(True) uses it to restore the controls
    ''' after they were all disabled.
    ''' </summary>
    Private m_WindowState As EmulatorStatus

    ''' <summary>
    ''' Time of the last job-folder update for each robot. UpdateJobFolder copies back only files
    ''' dated after it.
    ''' </summary>
    Private m_LastUpdateTime(3) As DateTime

    Public Property WindowClosed As Boolean = False

    ''' <summary>
    ''' Robots whose emulator was started. SetEnable signals the pendant events for these robots
    ''' only, and FinalizeAllEmulator empties the list.
    ''' </summary>
    Public Property RunningRobotNoList As New List(Of Integer)

    Private Const EnableEventName As String = "EmulatorPendantEnableR{0}"
    Private Const DisableEventName As String = "EmulatorPendantDisableR{0}"

    Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        For i As Integer = 0 To 3
            ' One cycle-time tracker per robot, created here so that Load and every later handler
            ' can use them.
            m_CycleTime(i) = New CEmulatorCycleTime(i)
        Next

    End Sub

    Private Shared _instance As frmEmulator

    ''' <summary>
    ''' Returns the single form instance and builds a new one when none exists or the previous one
    ''' has been disposed, for example after the form was closed.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmEmulator
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmEmulator
            End If
            Return _instance
        End Get
    End Property
    ''' <summary>
    ''' Emulator実行時の確認
    ''' </summary>
    ''' <returns>実行してOKならTRUE</returns>
    Private Function CheckExecuteEmulator() As Boolean
        'ロボット選択がある場合は、ジョブフォルダの存在チェック
        For iRbtNo As Integer = 0 To 3
            ' First pass: any selected robot whose job folder is missing stops the start at once
            ' with a message naming that robot.
            If (m_chkRobot(iRbtNo).CheckState <> CheckState.Checked) Then
                Continue For
            End If
            If (Not Directory.Exists(g_JobPathList(iRbtNo))) Then
                Dim sMsg As String = String.Format("R{0} {1}", iRbtNo + 1, My.Resources.ResourceManager.GetString("FF_Control_05"))
                frmMsgBox.Instance.Disp(sMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                Return False
            End If
        Next

        ' Decides the job file type of every selected robot before the default-file check below
        ' reads m_JobFileType.
        GetJobFileType()

        Dim iNotExistsList As New List(Of Integer)
        For iRbtNo As Integer = 0 To 3
            If (m_chkRobot(iRbtNo).CheckState <> CheckState.Checked) Then
                Continue For
            End If
            Select Case m_JobFileType(iRbtNo)
                Case JobFileType.DefaultC4
                    '標準ファイル使用
                    iNotExistsList.Add(iRbtNo)
            End Select
        Next
        ' Builds one question for all robots that would fall back to defaults, for example "R1,R3
        ' " followed by the missing-files text and the use-default text. Anything other than Yes
        ' returns False, and ButtonStart_Click then closes the form.
        If iNotExistsList.Count > 0 Then
            Dim sRbtNo As String = ""
            For Each iRbtNo In iNotExistsList
                If (sRbtNo <> "") Then
                    sRbtNo &= ","
                End If
                sRbtNo = sRbtNo & String.Format("R{0}",
                                                 iRbtNo + 1)
            Next
            sRbtNo &= " "
            sRbtNo &= My.Resources.ResourceManager.GetString("EmulatorMissingFiles")
            sRbtNo &= vbCrLf
            sRbtNo &= My.Resources.ResourceManager.GetString("EmulatorUseDefaultMsg")
            Dim dbx As MsgBoxResult = frmMsgBox.Instance.Disp(sRbtNo, MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
            If dbx <> MsgBoxResult.Yes Then
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' シミュレータウィンドウ表示確認
    ''' </summary>
    ''' <returns>エラーメッセージ</returns>
    Public Function CanOpenEmulatorWindow() As String
        ' Returns an empty string when the emulator window may open. It returns the
        ' missing-executable message when the executable for the current language is absent, and
        ' the remote-mode message when remote mode is on. The executable is checked first.
        Select Case g_RegData.Language


            Case 0
                If (Not File.Exists(EMULATOR_EXE_PATHNAME)) Then
                    Return My.Resources.ResourceManager.GetString("str9121")
                End If

            Case 1
                If (Not File.Exists(EMULATOR_EXE_PATHNAME_E)) Then
                    Return My.Resources.ResourceManager.GetString("str9121")
                End If

            Case Else
                If (Not File.Exists(EMULATOR_EXE_PATHNAME_E)) Then
                    Return My.Resources.ResourceManager.GetString("str9121")
                End If

        End Select

        If (g_RegData.RemoteMode) Then
            Return My.Resources.ResourceManager.GetString("FF_View_23")
        End If
        Return ""
    End Function
    ''' <summary>
    ''' ジョブファイル種別の取得
    ''' </summary>
    Private Sub GetJobFileType()
        ' Unselected robots keep DefaultC4. Each selected robot gets the result of checking its
        ' folder.
        For iRbtNo As Integer = 0 To 3
            m_JobFileType(iRbtNo) = JobFileType.DefaultC4
        Next
        For iRbtNo As Integer = 0 To 3
            If (m_chkRobot(iRbtNo).CheckState <> CheckState.Checked) Then
                Continue For
            End If
            m_JobFileType(iRbtNo) = CheckJobFolder(g_JobPathList(iRbtNo))
        Next
    End Sub
    Private Function CheckJobFolder(ByVal jobFolder As String) As JobFileType
        ' The C4 check runs first, so a folder that passes both checks is treated as C4.
        If (IsC4DataExists(jobFolder)) Then
            Return JobFileType.C4
        ElseIf (IsC5DataExists(jobFolder)) Then
            Return JobFileType.C5
        End If
        Return JobFileType.DefaultC4
    End Function

    ''' <summary>
    ''' A folder counts as C4 data when the machine file is exactly 8448 bytes and the environment
    ''' file has one of the five listed sizes. The environment file must also pass
    ''' ClsEnvData.CheckFile. A missing file or any other size gives False.
    ''' </summary>
    Private Function IsC4DataExists(ByVal jobFolder As String) As Boolean
        Dim machineParamFileSize As Long = 8448
        Dim environmentParamFileSizes As New List(Of Long) From {12288, 12544, 13056, 13312, 13568}
        Dim filePath As String = String.Format("{0}\{1}",
                                              jobFolder,
                                              C4_MACHINE_FILE)
        If (Not File.Exists(filePath)) Then
            Return False
        End If
        Dim fi As New IO.FileInfo(filePath)
        If (fi.Length <> machineParamFileSize) Then
            Return False
        End If
        filePath = String.Format("{0}\{1}",
                                              jobFolder,
                                              C4_ENVIRONMENT_FILE)
        If (Not File.Exists(filePath)) Then
            Return False
        End If
        fi = New IO.FileInfo(filePath)
        If (Not environmentParamFileSizes.Contains(fi.Length)) Then
            Return False
        End If

        Dim envObj As New ClsEnvData
        If (Not envObj.CheckFile(filePath)) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A folder counts as C5 data when the machine, environment and system files exist with exact
    ''' sizes: 8448, 22784 and again 8448 bytes. No content check is made.
    ''' </summary>
    Private Function IsC5DataExists(ByVal jobFolder As String) As Boolean
        Dim machineParamFileSize As Long = 8448
        Dim environmentParamFileSize As Long = 22784
        Dim systemParamFileSize As Long = machineParamFileSize
        Dim filePath As String = String.Format("{0}\{1}",
                                              jobFolder,
                                              C5_MACHINE_FILE)
        If (Not File.Exists(filePath)) Then
            Return False
        End If
        Dim fi As New FileInfo(filePath)
        If (fi.Length <> machineParamFileSize) Then
            Return False
        End If

        filePath = String.Format("{0}\{1}",
                                      jobFolder,
                                      C5_ENVIRONMENT_FILE)
        If (Not File.Exists(filePath)) Then
            Return False
        End If
        fi = New FileInfo(filePath)
        If (fi.Length <> environmentParamFileSize) Then
            Return False
        End If

        filePath = String.Format("{0}\{1}",
                                              jobFolder,
                                              C5_SYSTEM_FILE)
        If (Not File.Exists(filePath)) Then
            Return False
        End If
        fi = New FileInfo(filePath)
        If (fi.Length <> systemParamFileSize) Then
            Return False
        End If

        Return True
    End Function

    Private Sub PrepareJobFiles(ByVal rbtno As Integer,
                                ByVal folder As String)
        Dim jt As JobFileType
        jt = m_JobFileType(rbtno)
        Dim flist As New List(Of FileCopyInfo)
        ' For C5 or DefaultC4 folders, the default C4 machine and environment files are always
        ' copied over any existing ones. A C4 folder keeps its own files.
        If (jt <> JobFileType.C4) Then
            flist.Add(New FileCopyInfo(True, C4_MACHINE_FILE, DEFAULT_C4_FOLDER))
            flist.Add(New FileCopyInfo(True, C4_ENVIRONMENT_FILE, DEFAULT_C4_FOLDER))
        End If

        ' Name-data, counter and register files are copied only when they are missing or their
        ' size does not match the expected size. For example, a C4 counter file found at 1024
        ' bytes instead of 768 is replaced. Name data written for C5 (13056 bytes) is replaced
        ' when the same path is later prepared as C4 (4352 bytes).
        If (jt = JobFileType.C5) Then
            flist.Add(New FileCopyInfo(False, C5_NAMEDATA_FILE, DEFAULT_C5_FOLDER, 13056))
            flist.Add(New FileCopyInfo(False, C5_COUNTER_FILE, DEFAULT_C5_FOLDER, 4608))
            flist.Add(New FileCopyInfo(False, C5_REGISTER_FILE, DEFAULT_C5_FOLDER, 117248))
        Else
            flist.Add(New FileCopyInfo(False, C4_NAMEDATA_FILE, DEFAULT_C4_FOLDER, 4352))
            flist.Add(New FileCopyInfo(False, C4_COUNTER_FILE, DEFAULT_C4_FOLDER, 768))
            flist.Add(New FileCopyInfo(False, C4_REGISTER_FILE, DEFAULT_C4_FOLDER, 14848))
        End If

        ' For Each yields a copy of each structure, so setting overwrite below affects only this
        ' iteration and leaves flist unchanged.
        For Each finfo In flist
            Dim srcPath As String = String.Concat(finfo.folderName, "\", finfo.fileName)
            Dim dstPath As String = String.Concat(folder, "\", finfo.fileName)
            Try
                Dim fi As New IO.FileInfo(dstPath)
                If (finfo.expectSize > 0) Then
                    If fi.Exists Then
                        If fi.Length <> finfo.expectSize Then
                            finfo.overwrite = True
                        End If
                    End If
                End If

                Dim folderinfo As IO.DirectoryInfo
                folderinfo = fi.Directory
                ' Creates the destination subfolder so the copy can succeed in a job folder that
                ' does not yet have it.
                If (Not folderinfo.Exists) Then
                    folderinfo.Create()
                End If
                ' A failed copy is only written to the console, and the loop goes on to the next
                ' file. The outer Catch, which shows a message, covers failures before the copy,
                ' such as building FileInfo or creating the folder.
                Try
                    Dim copyIt As Boolean = False
                    If finfo.overwrite Then
                        copyIt = True
                    ElseIf (Not fi.Exists) Then
                        copyIt = True
                    End If
                    If copyIt Then
                        FileSystem.CopyFile(srcPath, dstPath, True)
                    End If
                Catch ex As Exception
                    Console.WriteLine("{0} L{1} {2} {3}", Reflection.MethodInfo.GetCurrentMethod().Name, GetLineNumber(), finfo.fileName, ex.Message)
                End Try
            Catch ex As Exception
                Dim msg As String
                msg = My.Resources.ResourceManager.GetString("EmulatorFailedCopy")
                msg &= vbCrLf & finfo.fileName
                frmMsgBox.Instance.Disp(msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            End Try
        Next

    End Sub

    Private Enum EmulatorStatus
        DisableAll
        StartComplete
        StopComplete
    End Enum

    ''' <summary>
    ''' Shows a status on the robot's time control, taking text and color from that robot's
    ''' cycle-time tracker.
    ''' </summary>
    Private Sub SetRobotStatus(ByVal rbtno As Integer, ByVal status As enCycleTimeStatus)
        m_ctlRobotTime(rbtno).StatusColor = m_CycleTime(rbtno).GetColor(status)
        m_ctlRobotTime(rbtno).Status = m_CycleTime(rbtno).GetText(status)
    End Sub

    Private Sub SetRobotTotalTime(ByVal rbtno As Integer, ByVal ms As ULong)
        m_ctlRobotTime(rbtno).TotalTime = ms
    End Sub

    Private Sub frmEmulator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A robot can be started only when it is both displayed and checked for a job in
        ' frmControl. Start and stop states then never enable its checkbox.
        For i As Integer = 0 To 3
            If (g_DispRobotEnable(i)) Then
                If (frmControl.Instance.isJobChecked(i)) Then
                    m_rbtEnable(i) = True
                End If
            End If
        Next

        ' Kills any emulator left from an earlier run before the form is set up. It runs before
        ' m_chkRobot is filled, which EnableControls allows for.
        FinalizeAllEmulator(True)

        Me.Text = My.Resources.ResourceManager.GetString("EmulatorTitle")
        Me.ButtonStart.Text = My.Resources.ResourceManager.GetString("EmulatorStartButton")
        Me.ButtonStop.Text = My.Resources.ResourceManager.GetString("EmulatorStopButton")
        Me.GroupBoxSpeed.Text = My.Resources.ResourceManager.GetString("EmulatorSpeedGroup")
        Me.LabelSpeed.Text = My.Resources.ResourceManager.GetString("EmulatorSpeed")
        Me.ComboBoxSpeed.Items.Clear()
        Me.ComboBoxSpeed.Items.Add(My.Resources.ResourceManager.GetString("EmulatorHiSpeed"))
        Me.ComboBoxSpeed.Items.Add(My.Resources.ResourceManager.GetString("EmulatorLowSpeed"))
        Me.GroupBoxCycleTime.Text = My.Resources.ResourceManager.GetString("EmulatorCycleTime")
        Me.LabelTotalTime.Text = My.Resources.ResourceManager.GetString("EmulatorTotalTime")
        Me.LabelStatus.Text = My.Resources.ResourceManager.GetString("EmulatorStatus")
        Me.ButtonSaveFile.Text = My.Resources.ResourceManager.GetString("EmulatorSaveFile")

        Me.ButtonInstantCalc.Text = My.Resources.ResourceManager.GetString("frmEmulator_001")

        Me.GroupBoxSkip.Text = My.Resources.ResourceManager.GetString("EmulatorSkipGroup")
        Me.CheckBoxIfMove.Text = My.Resources.ResourceManager.GetString("SkipIfMove")
        Me.CheckBoxJump.Text = My.Resources.ResourceManager.GetString("SkipJump")
        Me.CheckBoxJobJump.Text = My.Resources.ResourceManager.GetString("SkipJobJump")
        Me.CheckBoxWaitDI.Text = My.Resources.ResourceManager.GetString("SkipWaitDI")
        Me.CheckBoxSyncPosi.Text = My.Resources.ResourceManager.GetString("SkipSyncPosi")
        Me.CheckBoxSrchSft.Text = My.Resources.ResourceManager.GetString("SkipSrchSft")
        Me.CheckBoxSearch.Text = My.Resources.ResourceManager.GetString("SkipSearch")
        Me.CheckBoxStopJob.Text = My.Resources.ResourceManager.GetString("SkipStopJob")
        Me.CheckBoxIfMoveSp.Text = My.Resources.ResourceManager.GetString("SkipIfMoveSp")
        Me.CheckBoxSyncRobo.Text = My.Resources.ResourceManager.GetString("SkipSyncRobo")
        Me.CheckBoxWireExtAdj.Text = My.Resources.ResourceManager.GetString("SkipWireExtAdj")
        Me.CheckBoxArcSens.Text = My.Resources.ResourceManager.GetString("SkipArcSens")

        m_chkRobot(0) = _chk_R1
        m_chkRobot(1) = _chk_R2
        m_chkRobot(2) = _chk_R3
        m_chkRobot(3) = _chk_R4

        m_ctlRobotTime(0) = Me.EmulatorTime1
        m_ctlRobotTime(1) = Me.EmulatorTime2
        m_ctlRobotTime(2) = Me.EmulatorTime3
        m_ctlRobotTime(3) = Me.EmulatorTime4

        Dim skips As New List(Of String)
        skips.Add("IfMove")
        skips.Add("Jump")
        skips.Add("JobJump")
        skips.Add("WaitDI")
        skips.Add("SyncPosi")
        skips.Add("SrchSft")
        skips.Add("Search")
        skips.Add("StopJob")
        skips.Add("IfMoveSp")
        skips.Add("SyncRobo")
        skips.Add("WireExtAdj")
        skips.Add("ArcSens")

        ' Loads each saved skip setting into the checkbox named "CheckBox" plus the key. A key
        ' without a matching control raises an error, which is shown as a message. Setting
        ' CheckState fires CheckBoxSkipOrder_CheckStateChanged, which writes the same value back.
        For Each s In skips
            Try
                Dim b As Boolean = g_RegData.EmulatorSkipOrder(s)
                Dim cs() As Control = Me.Controls.Find("CheckBox" + s, True)
                Dim cb As CheckBox = cs(0)
                cb.CheckState = If(b, CheckState.Checked, CheckState.Unchecked)
            Catch ex As Exception
                Dim msg As String = String.Format("{0} L{1} {2}", Reflection.MethodInfo.GetCurrentMethod().Name, GetLineNumber(), ex.Message)
                frmMsgBox.Instance.Disp(msg, MsgBoxStyle.OkOnly)
            End Try
        Next

        Dim defaultColor As Color = m_CycleTime(0).GetColor(enCycleTimeStatus.PowerDown)
        Dim defaultText As String = m_CycleTime(0).GetText(enCycleTimeStatus.PowerDown)


        For i As Integer = 0 To 3
            ClearRegRouteSearchData(i)

            ' Robots that cannot run get a disabled time control. UpdateCycleTime and
            ' UpdateCycleTimeSearch then skip them.
            If (m_rbtEnable(i)) Then
                SetRobotStatus(i, enCycleTimeStatus.PowerDown)
                SetRobotTotalTime(i, 0)
                m_ctlRobotTime(i).Enabled = True
            Else
                m_ctlRobotTime(i).Enabled = False
            End If

            m_CycleTime(i).Clear()
        Next

        ' Setting SelectedIndex fires ComboBoxSpeed_SelectedIndexChanged, which applies the speed
        ' through SpeedChange. High speed is restored only when it is allowed.
        If g_EmulatorHiSpeedEnable = True Then
            Me.ComboBoxSpeed.SelectedIndex = If(g_EmulatorHiSpeed, HiSpeedIndex, LowSpeedIndex)
        Else
            Me.ComboBoxSpeed.SelectedIndex = LowSpeedIndex
        End If

        EnableControls(EmulatorStatus.StopComplete)
        EnableStartButton()
        WindowClosed = False
    End Sub
    ''' <summary>
    ''' Sets which controls can be used in each emulator state. Stopped allows the robot checkboxes,
    ''' skip options and Start. Started allows Stop and the instant calculation. Any state except
    ''' DisableAll allows cycle time, save and speed.
    ''' </summary>
    Private Sub EnableControls(ByVal status As EmulatorStatus)
        ' The requested state is stored before the ControlBox override below, so SetEnable(True)
        ' can bring back the real state rather than DisableAll.
        m_WindowState = status

        ' When SetEnable(False) has hidden the control box, every control stays disabled whatever
        ' state is requested.
        If Not Me.ControlBox Then
            status = EmulatorStatus.DisableAll
        End If

        For i As Integer = 0 To 3
            If m_chkRobot(i) IsNot Nothing Then
                Dim ena As Boolean = status = EmulatorStatus.StopComplete
                If Not m_rbtEnable(i) Then
                    ena = False
                End If
                m_chkRobot(i).Enabled = ena
            End If
        Next

        Dim bState As Boolean

        bState = status = EmulatorStatus.StopComplete
        GroupBoxSkip.Enabled = bState
        ButtonStart.Enabled = bState

        ButtonStop.Enabled = status = EmulatorStatus.StartComplete

        bState = status <> EmulatorStatus.DisableAll
        GroupBoxCycleTime.Enabled = bState
        ButtonSaveFile.Enabled = bState

        GroupBoxSpeed.Enabled = bState
        ComboBoxSpeed.Enabled = bState

        ButtonInstantCalc.Enabled = status = EmulatorStatus.StartComplete
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Closing is refused while a start is in progress or when the user declines to stop running
    ''' emulators. Otherwise the emulators are stopped and their results written back before the
    ''' main view's job-mode switch is updated.
    ''' </summary>
    Private Sub frmEmulator_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If EmulatorStarting Then
            e.Cancel = True
            Exit Sub
        End If

        If Not ConfirmStopEmulator() Then
            e.Cancel = True
            Exit Sub
        End If

        FinalizeAllEmulator()
        WindowClosed = True

        frmView.Instance.UpdateJobModeSwitch()
    End Sub
    Public Function ConfirmStopEmulator() As Boolean
        ' Returns True with no question when no emulator process of either executable name is
        ' running.
        Dim pa As Process() = GetEmulatorProcess()
        If pa.Count = 0 Then
            Return True
        End If

        Dim db As MsgBoxResult = frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("EmulatorStopConfirm"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)

        If db = MsgBoxResult.Yes Then
            Return True
        End If

        Return False
    End Function
    Private Function isAnyRobotSelected() As Boolean
        For i As Integer = 0 To 3
            If m_chkRobot(i).CheckState = CheckState.Checked Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub chkRobot_CheckedChanged(sender As Object, e As EventArgs) Handles _chk_R1.CheckedChanged, _chk_R2.CheckedChanged, _chk_R3.CheckedChanged, _chk_R4.CheckedChanged
        EnableStartButton()
    End Sub
    Private Sub EnableStartButton()
        ' m_chkRobot has four entries, so this checks indices 0 to 3. Start is enabled as soon as
        ' one robot is checked.
        Dim cnt As Integer = m_chkRobot.Count - 1
        For i As Integer = 0 To cnt
            If m_chkRobot(i).CheckState = CheckState.Checked Then
                Me.ButtonStart.Enabled = True
                Exit Sub
            End If
        Next
        ButtonStart.Enabled = False
    End Sub
    Private Sub ButtonStart_Click(sender As Object, e As EventArgs) Handles ButtonStart.Click

        If Not isAnyRobotSelected() Then
            Exit Sub
        End If

        ' When folders are missing or the user refuses default files, the whole form closes
        ' instead of just returning.
        If (Not CheckExecuteEmulator()) Then
            Me.Close()
            Exit Sub
        End If

        ' Locks the main view's job-mode switch and panel menu and this form's controls for the
        ' whole start. Every exit path below unlocks them again.
        frmView.Instance.EnableJobModeSwitch(False)

        EmulatorStarting = True

        EnableControls(EmulatorStatus.DisableAll)
        frmView.Instance.EnableDispPannelMenu(False)

        If frmPannel.Instance.Visible Then
            frmPannel.Instance.Close()
        End If

        If Not frmProgress.Instance.Visible Then
            frmProgress.Instance.Label1.Text = ""
            frmProgress.Instance.ProgressBar1.Value = 0
            frmProgress.Instance.Show()
            frmProgress.Instance.Refresh()
        End If

        Dim i As Integer
        ' Clears RAM files from an earlier run before new ones are written.
        UserUtility.CleanupFolder(EMULATOR_RAM_FOLDER, True)

        ' Unselected robots keep empty RAM, RAM output and folder paths. FinalizeAllEmulator
        ' therefore finds no output file for them.
        For i = 0 To 3
            m_LastUpdateTime(i) = Now
            g_ShowEmulatorPendant(i) = 0
            m_ramFile(i) = ""
            m_ramoutFile(i) = ""
            m_rbtFolder(i) = ""
            If (m_chkRobot(i).CheckState <> CheckState.Checked) Then
                Continue For
            End If
            frmProgress.Instance.Label1.Text = "R" & (i + 1).ToString + " " + My.Resources.ResourceManager.GetString("EmulatorConvertingFile")
            frmProgress.Instance.ProgressBar1.Maximum = 100
            ' Progress shows 60, 70, 80 and 90 for R1 to R4.
            frmProgress.Instance.ProgressBar1.Value = 50 + (i + 1) * 10
            frmProgress.Instance.Refresh()

            Dim jobFolder As String = String.Format(EMULATOR_RBT_FOLDER, i + 1)
            ' Default files are copied before validation, so a C5 or DefaultC4 folder is validated
            ' with the C4 machine and environment files already in place.
            PrepareJobFiles(i, jobFolder)

            Dim ret As ClsRBTValidate.ValidationResult = ClsRBTValidate.Validate(jobFolder)
            If (Not ret.IsValid) Then
                Dim sb As New StringBuilder
                sb.AppendLine(ClsResource.Instance.GetString("CJ_ClsRBTValidate_14"))
                sb.AppendLine(String.Format(ClsResource.Instance.GetString("CJ_ClsRBTValidate_15"), g_JobPathList(i)))
                For Each s In ret.Errors
                    sb.AppendLine(s)
                Next
                sb.Append(ClsResource.Instance.GetString("CJ_ClsRBTValidate_16"))
                frmMsgBox.Instance.Disp(sb.ToString(), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                frmProgress.Instance.Visible = False
                EnableControls(frmEmulator.EmulatorStatus.StopComplete)
                EmulatorStarting = False
                frmView.Instance.EnableJobModeSwitch(True)
                frmView.Instance.EnableDispPannelMenu(True)
                Exit Sub
            End If

            ' At most two conversions. If the first fails, the user may switch to default C4
            ' files, which are copied over the folder before the retry. If the user refuses, or
            ' the retry also fails, the start is undone and the method exits.
            For iRetry As Integer = 0 To 1
                If ConvertRbtToRam(i, jobFolder) Then
                    Exit For
                End If
                Dim msg As String = String.Format("R{0} {1}", i + 1, My.Resources.ResourceManager.GetString("EmulatorConvertFailed"))
                If (iRetry = 0) Then
                    Dim dbx As MsgBoxResult = frmMsgBox.Instance.Disp(msg & vbCrLf & My.Resources.ResourceManager.GetString("EmulatorUseDefaultMsg"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                    If (dbx = MsgBoxResult.Yes) Then
                        'デフォルトファイルを使って再試行
                        m_JobFileType(i) = JobFileType.DefaultC4
                        PrepareJobFiles(i, jobFolder)
                        Continue For
                    End If

                Else
                    frmMsgBox.Instance.Disp(msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                End If
                frmProgress.Instance.Visible = False
                EnableControls(frmEmulator.EmulatorStatus.StopComplete)
                EmulatorStarting = False
                frmView.Instance.EnableJobModeSwitch(True)
                frmView.Instance.EnableDispPannelMenu(True)
                Exit Sub
            Next

            ' The C4 machine file exists here for every file type after PrepareJobFiles. Its value
            ' is kept in the route-search parameters for this robot.
            Dim cmd As New ClsMachineData
            cmd.ReadFile(Path.Combine(jobFolder, C4_MACHINE_FILE))
            g_RegRouteSearchParameter(i).MD910 = cmd.GetMdData(909)

        Next
        ' Second pass: emulators are started only after every selected robot's RAM file exists, so
        ' a conversion failure leaves no emulator running.
        For i = 0 To 3
            g_RegRouteSearchParameter(i).Clear()
            g_RegRouteSearchResult(i).Clear()

            If (m_chkRobot(i).CheckState <> CheckState.Checked) Then
                Continue For
            End If
            frmProgress.Instance.Label1.Text = "R" & (i + 1).ToString + " " + My.Resources.ResourceManager.GetString("str9124")
            frmProgress.Instance.ProgressBar1.Value = 50 + (i + 1) * 10
            frmProgress.Instance.Refresh()

            ' Points this robot's communication at the local emulator before the view connects to
            ' it.
            ChangeEmulatorSetting(i)
            Dim maskJob As List(Of Integer) = GetSkipJob()
            Dim hispeed As Boolean
            If Me.ComboBoxSpeed.SelectedIndex = HiSpeedIndex Then
                hispeed = True
            Else
                hispeed = False
            End If
            ' StartEmulator does not wait for the process. InitEmulator returns once the remote
            ' mode read back is above 1, or when the emulator is not up within its time.
            StartEmulator(i, maskJob, hispeed)

            frmView.Instance.ConnectEmulator(i)
            InitEmulator(i)
            RunningRobotNoList.Add(i)
        Next

        frmProgress.Instance.ProgressBar1.Value = 100
        frmProgress.Instance.ProgressBar1.Refresh()
        frmProgress.Instance.Visible = False

        ' Shows the pendant panel for each started robot. g_ShowEmulatorPendant is 1 only during
        ' SendBitComm, so that one message carries the flag.
        For rbtno As Integer = 0 To 3
            If (m_chkRobot(rbtno).CheckState = CheckState.Checked) Then
                frmPannel.Instance(rbtno) = True
                g_ShowEmulatorPendant(rbtno) = 1
                g_CommPosition(rbtno).SendBitComm()
                g_ShowEmulatorPendant(rbtno) = 0
            Else
                frmPannel.Instance(rbtno) = False
            End If
        Next
        frmView.Instance.PannelDispEmulator()

        EnableControls(EmulatorStatus.StartComplete)

        EmulatorStarting = False
        frmView.Instance.EnableJobModeSwitch(True)
        frmView.Instance.EnableDispPannelMenu(True)
    End Sub
    ''' <summary>
    ''' Returns False when the job is checked and its editor refuses to close. Otherwise it closes
    ''' that editor and returns True. An unchecked job returns True without doing anything.
    ''' </summary>
    Private Function CheckJobEdit(ByVal rbtno As Integer) As Boolean

        If g_JobCheckBoxList(rbtno) = True Then
            If Not ClsEditorMgr.Instance.ChkClose(rbtno) Then
                Return False
            Else
                ClsEditorMgr.Instance.EditMain(rbtno).Close()
                Return True
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' Points robot index at the local emulator. It receives over UDP on 3010, 3020, 3030 or 3040
    ''' and sends to 3012, 3022, 3032 or 3042. For example, index 2 receives on 3030 and sends to
    ''' 3032. The KOMMICS connection is turned off.
    ''' </summary>
    Private Sub ChangeEmulatorSetting(ByVal index As Integer)
        Dim ports() As String = {"3012", "3022", "3032", "3042"}
        Dim myports() As String = {"3010", "3020", "3030", "3040"}

        ' 送信をLocalhost

        g_RegData.RobotIPAddr(index) = "127.0.0.1"

        ' 受信をUDP接続

        g_RegData.RobotConnect(m_RegNoRecvPosition(index)) = True.ToString
        g_RegData.RobotRecvCommType(index) = RobotRecvCommTypeEnum.UDP
        g_RegData.RobotPort(index) = myports(index)

        ' 送信をUDP接続

        g_RegData.RobotConnect(m_RegNoSendPosition(index)) = True.ToString
        g_RegData.UdpPort(index) = ports(index)

        ' Kommics設定をOFFにする
        g_RegData.KOMMICSConnect(0) = False.ToString


    End Sub

    ''' <summary>
    ''' Turns off both connection slots of a robot, but only when its settings are flagged as an
    ''' emulator. Real robot settings stay untouched.
    ''' </summary>
    Public Sub FinalizeEmulatorSetting(ByVal index As Integer)
        If Not g_RegData.IsEmulator(index) Then
            Exit Sub
        End If

        g_RegData.RobotConnect(m_RegNoRecvPosition(index)) = False.ToString
        g_RegData.RobotConnect(m_RegNoSendPosition(index)) = False.ToString

    End Sub
    ''' <summary>
    ''' Returns the values for the checked skip options in checkbox order. StartEmulator joins them
    ''' into its -skip argument.
    ''' </summary>
    Private Function GetSkipJob() As List(Of Integer)

        Dim maskJob As New List(Of Integer)

        If CheckBoxIfMove.Checked Then maskJob.Add(IfMove) '001XXX='イフ直線'
        If CheckBoxJump.Checked Then maskJob.Add(Jump) '002XXX='分岐'
        If CheckBoxJobJump.Checked Then maskJob.Add(JobJump) '002XXX='ジョブ分岐'
        If CheckBoxWaitDI.Checked Then maskJob.Add(WaitDI) '002XXX='入力待ち'
        If CheckBoxSyncPosi.Checked Then maskJob.Add(SyncPosi) '002XXX='ポジショナ同期'
        If CheckBoxSrchSft.Checked Then maskJob.Add(SrchSft) '002XXX='サーチシフト'
        If CheckBoxSearch.Checked Then maskJob.Add(Search) '002XXX='サーチ'
        If CheckBoxStopJob.Checked Then maskJob.Add(StopJob) '002XXX='停止'
        If CheckBoxIfMoveSp.Checked Then maskJob.Add(IfMoveSp) '002XXX='イフ直線＊'
        If CheckBoxSyncRobo.Checked Then maskJob.Add(SyncRobo) '002XXX='シンクロ'
        If CheckBoxWireExtAdj.Checked Then maskJob.Add(WireExtAdj) '002XXX='ワイヤ調整'
        If CheckBoxArcSens.Checked Then maskJob.Add(ArcSens) '002XXX='センサ'

        Return maskJob

    End Function

    Private Sub ComboBoxSpeed_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxSpeed.SelectedIndexChanged
        If Me.ComboBoxSpeed.SelectedIndex = HiSpeedIndex Then
            ' When high speed is not allowed, the selection is set back to low speed. That
            ' re-enters this handler with the low index and calls SpeedChange(False).
            If g_EmulatorHiSpeedEnable = False Then
                frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("str9125"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                Me.ComboBoxSpeed.SelectedIndex = LowSpeedIndex
            Else
                Call SpeedChange(True)
            End If
        Else
            Call SpeedChange(False)
        End If
    End Sub

    Private Sub ButtonStop_Click(sender As Object, e As EventArgs) Handles ButtonStop.Click
        If Not ConfirmStopEmulator() Then
            Exit Sub
        End If
        FinalizeAllEmulator()
        EnableControls(EmulatorStatus.StopComplete)
    End Sub
    ''' <summary>
    ''' Stores the speed globally and sends it to all four robots at once.
    ''' </summary>
    Private Sub SpeedChange(ByVal hispeed As Boolean)
        g_EmulatorHiSpeed = hispeed
        For i As Integer = 0 To 3
            g_CommPosition(i).SendBitComm()
        Next
    End Sub
    Private Function GetEmulatorProcess() As Process()
        Dim pa1 As Process()
        Dim pa2 As Process()
        Dim pa3 As Process()

        pa1 = Process.GetProcessesByName(EMULATOR_PROCESSNAME)
        pa2 = Process.GetProcessesByName(EMULATOR_PROCESSNAME_E)
        ' Joins both process lists into one array. With two processes of the first name and one of
        ' the second, indices 0–2 are used. When none are found, the upper bound is −1, which
        ' gives an empty array.
        ReDim pa3(pa1.Count + pa2.Count - 1)
        Array.Copy(pa1, pa3, pa1.Count)
        Array.Copy(pa2, 0, pa3, pa1.Count, pa2.Count)
        Return pa3
    End Function

    ''' <summary>
    ''' Stops all emulators. With kill False, it asks running remote links to switch mode and saves
    ''' the job and step numbers. It then signals the exit event, waits without limit and converts
    ''' the results back into the job folders. With kill True, it signals the kill event, waits at
    ''' most one second per process, force-kills those still running and writes nothing back.
    ''' </summary>
    Public Sub FinalizeAllEmulator(Optional ByVal kill As Boolean = False)
        Me.RunningRobotNoList.Clear()
        Dim it As Integer
        For it = 0 To 3
            g_EmulatorRAMout(it).Clear()
        Next

        EnableControls(EmulatorStatus.DisableAll)

        ' bStop only decides whether the stopping progress is shown. It stays False when no
        ' emulator process was found.
        Dim bStop As Boolean = Not kill

        Dim pa As Process() = GetEmulatorProcess()

        If pa.Count = 0 Then
            bStop = False
        End If
        If bStop Then
            frmProgress.Instance.Label1.Text = My.Resources.ResourceManager.GetString("EmulatorStopping")
            frmProgress.Instance.ProgressBar1.Value = 50
            frmProgress.Instance.Show()
            frmView.Instance.EnableJobModeSwitch(False)
        End If

        Dim i As Integer
        For i = 0 To 3
            ClearRegRouteSearchData(i)
            g_ShowEmulatorPendant(i) = 0
        Next

        If frmPannel.Instance.Visible Then
            frmPannel.Instance.Close()
        End If

        Dim rbtno As Integer
        ' Route search is marked failed and mode 7 is sent while the remote link is still open,
        ' before CloseComm below.
        If Not kill Then
            For rbtno = 0 To 3
                If g_CommRemote(rbtno).bOpen Then
                    g_RegRouteSearchResult(rbtno).sFlg = enSearchSequence.Failed
                    g_CommPosition(rbtno).SendBitComm()
                    g_CommRemote(rbtno).SendMode(7)
                End If
            Next
        End If

        For i = 0 To 3
            FinalizeEmulatorSetting(i)
        Next

        If Not kill Then
            For i = 0 To 3
                ' Job and step numbers are saved only for robots whose position link is open.
                ' InitEmulator resumes from them on the next start.
                If g_CommPosition(i).bOpen = True Then
                    g_RegData.EmulatorJobNo(i) = g_JobNo(i)
                    g_RegData.EmulatorStepNo(i) = g_StepNo(i)
                End If
            Next
        End If

        frmView.Instance.StartStopComm(False)

        For i = 0 To 3
            g_CommRemote(i).CloseComm()
        Next

        Dim evstop As EventWaitHandle = Nothing

        If pa.Count > 0 Then
            ' A wait of −1 waits without limit for a normal exit. A forced stop waits 1000 ms per
            ' process before Kill.
            Dim maxWait As Integer = If(kill, 1000, -1)
            Try
                Dim evname As String =
                    If(kill, KillEventName, ExitEventName)
                ' A missing event is only written to the console. The processes are still waited
                ' for, and killed when kill is True.
                evstop = EventWaitHandle.OpenExisting(evname)
                evstop.Set()
            Catch ex As Exception
                Console.WriteLine("{0} L{1} {2}", Reflection.MethodInfo.GetCurrentMethod().Name, GetLineNumber(), ex.Message)
            End Try
            For Each p In pa
                Try
                    Dim iii = p.WaitForExit(maxWait)
                    If Not iii And kill Then
                        p.Kill()
                    End If
                Catch ex As Exception
                    Console.WriteLine("{0} L{1} {2}", Reflection.MethodInfo.GetCurrentMethod().Name, GetLineNumber(), ex.Message)
                End Try
            Next
            ' Clears the signal before releasing the handle, after the waits have ended.
            If evstop IsNot Nothing Then
                evstop.Reset()
                evstop.Dispose()
            End If
        End If


        Dim strError As String = ""
        If Not kill Then
            ' Only robots that StartEmulator set a RAM output path for, and whose output file
            ' exists, are written back. A failing robot adds "R1" and so on to one message shown
            ' after all robots are done.
            For i = 0 To 3
                If Not File.Exists(m_ramoutFile(i)) Then
                    Continue For
                End If

                If frmProgress.Instance.Visible Then
                    frmProgress.Instance.Label1.Text = String.Format("R{0} {1}", i + 1, My.Resources.ResourceManager.GetString("EmulatorConvertingFile"))
                    ' Progress shows 50, 60, 70 and 80 for R1 to R4.
                    frmProgress.Instance.ProgressBar1.Value = 50 + i * 10
                    frmProgress.Instance.Refresh()
                End If

                If Not UpdateJobFolder(i) Then
                    If (strError <> "") Then
                        strError &= ","
                    End If
                    strError &= String.Format("R{0}",
                                              i + 1)
                Else
                End If

            Next
            If (strError <> "") Then
                strError = strError & " " & My.Resources.ResourceManager.GetString("EmulatorConvertFailed")
                frmMsgBox.Instance.Disp(strError, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            End If
        End If
        ' Clears the RAM folder after the output files have been converted back, or without
        ' converting them when kill is True.
        UserUtility.CleanupFolder(EMULATOR_RAM_FOLDER, False)

        If frmProgress.Instance.Visible Then
            frmProgress.Instance.ProgressBar1.Value = 100
            frmProgress.Instance.ProgressBar1.Refresh()
            frmProgress.Instance.Visible = False
        End If

        frmView.Instance.EnableJobModeSwitch(True)

    End Sub
    ''' <summary>
    ''' Converts a job folder into this robot's RAM file by running the emulator executable and
    ''' waiting for it to exit. For example, robot 0 passes -rbt2ram with the folder, ...\R1.ram and
    ''' -no=1, plus -c5 for C5 data. Success is judged only by whether the RAM file exists
    ''' afterwards.
    ''' </summary>
    Public Function ConvertRbtToRam(ByVal rbtno As Integer, ByVal jobFolder As String) As Boolean

        Dim ramFile As String = String.Format(EMULATOR_RAM_FILE, rbtno + 1)
        Dim param As String = String.Format("-rbt2ram -rbt=""{0}"" -ram=""{1}"" -no={2}",
                                            jobFolder,
                                            ramFile,
                                            rbtno + 1)
        If (m_JobFileType(rbtno) = JobFileType.C5) Then
            param &= " -c5"
        End If

        Dim p As Process
        Select Case g_RegData.Language
            Case 0
                p = Process.Start(EMULATOR_EXE_PATHNAME, param)

            Case 1
                p = Process.Start(EMULATOR_EXE_PATHNAME_E, param)

            Case Else
                p = Process.Start(EMULATOR_EXE_PATHNAME_E, param)

        End Select

        p.WaitForExit()

        If (Not File.Exists(ramFile)) Then
            Return False
        End If
        m_ramFile(rbtno) = ramFile

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the working job folder from the robot's RAM output file. Old subfolders are removed
    ''' first, so the check for the C4 machine and environment files reflects only this conversion.
    ''' On success it records the folder for UpdateJobFolder.
    ''' </summary>
    Public Function ConvertRamToRbt(ByVal rbtno As Integer) As Boolean

        Dim jobFolder As String = String.Format(EMULATOR_RBT_FOLDER, rbtno + 1)
        UserUtility.RemoveSubFolders(jobFolder)

        Dim param As String = String.Format("-ram2rbt -rbt=""{0}"" -ram=""{1}"" -no={2}",
                                            jobFolder,
                                            m_ramoutFile(rbtno),
                                            rbtno + 1)

        Dim p As Process
        Select Case g_RegData.Language
            Case 0
                p = Process.Start(EMULATOR_EXE_PATHNAME, param)

            Case 1
                p = Process.Start(EMULATOR_EXE_PATHNAME_E, param)

            Case Else
                p = Process.Start(EMULATOR_EXE_PATHNAME_E, param)

        End Select

        p.WaitForExit()

        Dim sFileName() As String = {C4_MACHINE_FILE, C4_ENVIRONMENT_FILE}
        For i As Integer = 0 To sFileName.Count - 1
            Dim Path As String = String.Format("{0}\{1}",
                                              jobFolder,
                                              sFileName(i))
            If (Not File.Exists(Path)) Then
                Return False
            End If
        Next

        m_rbtFolder(rbtno) = jobFolder

        Return True

    End Function
    ''' <summary>
    ''' Launches the emulator for one robot and returns at once without waiting. Example arguments:
    ''' -ram="...\R1.ram" -ramout="...\R1.ramout" -no=1 -backup=1 -hispeed -skip=a,b -lang=en. The
    ''' output path set here is what FinalizeAllEmulator later looks for.
    ''' </summary>
    Public Sub StartEmulator(ByVal rbtno As Integer, ByVal list As List(Of Integer), ByVal hispeed As Boolean)
        Me.m_CycleTime(rbtno).Clear()
        Dim skip As String = ""
        For Each v In list
            Dim s As String = v
            If skip <> "" Then
                skip &= ","
            End If
            skip &= s.ToString
        Next

        m_ramoutFile(rbtno) = String.Format(EMULATOR_RAMOUT_FILE, rbtno + 1)

        Dim param As String = String.Format("-ram=""{0}"" -ramout=""{1}"" -no={2} -backup=1", m_ramFile(rbtno), m_ramoutFile(rbtno), rbtno + 1)
        If hispeed Then
            param &= " -hispeed"
        End If

        If skip <> "" Then
            param &= " -skip="
            param &= skip
        End If

        Select Case g_RegData.Language
            Case 0
                param &= " -lang=ja"
                Process.Start(EMULATOR_EXE_PATHNAME, param)

            Case 1
                param &= " -lang=en"
                Process.Start(EMULATOR_EXE_PATHNAME_E, param)

            Case Else
                param &= " -lang=en"
                Process.Start(EMULATOR_EXE_PATHNAME_E, param)

        End Select


    End Sub

    Private Sub CheckBoxSkipOrder_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBoxArcSens.CheckStateChanged, CheckBoxIfMove.CheckStateChanged, CheckBoxIfMoveSp.CheckStateChanged, CheckBoxJobJump.CheckStateChanged, CheckBoxJump.CheckStateChanged, CheckBoxSearch.CheckStateChanged, CheckBoxSrchSft.CheckStateChanged, CheckBoxStopJob.CheckStateChanged, CheckBoxSyncPosi.CheckStateChanged, CheckBoxSyncRobo.CheckStateChanged, CheckBoxWaitDI.CheckStateChanged, CheckBoxWireExtAdj.CheckStateChanged
        Try
            ' Strips the "CheckBox" prefix from the control name to get the stored key. For
            ' example, CheckBoxWaitDI is stored under "WaitDI", which matches the keys
            ' frmEmulator_Load reads.
            Dim checkbox As CheckBox = sender
            Dim check As Boolean = If(CheckState.Checked = checkbox.CheckState, True, False)
            Dim name As String = checkbox.Name.Substring("CheckBox".Length)
            g_RegData.EmulatorSkipOrder(name) = check
        Catch ex As Exception
            Dim msg As String = String.Format("{0} L{1} {2}", Reflection.MethodInfo.GetCurrentMethod().Name, GetLineNumber(), ex.Message)
            frmMsgBox.Instance.Disp(msg, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' When Stop is disabled, no emulator is running and saving is always allowed. While running,
    ''' saving is blocked if any checked robot's job is still working.
    ''' </summary>
    Public Sub EnableSaveButton()

        If Not Me.ButtonStop.Enabled Then
            ButtonSaveFile.Enabled = True
        Else
            Dim ena As Boolean = True

            For i As Integer = 0 To 3
                If m_chkRobot(i).CheckState <> CheckState.Checked Then
                    Continue For
                End If

                If g_EmulatorJobWorking(i) Then
                    ena = False
                End If
            Next

            Me.ButtonSaveFile.Enabled = ena
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the time display of each robot that is enabled and checked. Status text and color
    ''' come from the tracker's definition table, indexed by the current status.
    ''' </summary>
    Public Sub UpdateCycleTime()

        For i As Integer = 0 To 3
            If Not m_ctlRobotTime(i).Enabled Then
                Continue For
            End If
            If Not m_chkRobot(i).Checked Then
                Continue For
            End If

            m_CycleTime(i).Update()
            m_ctlRobotTime(i).Status = m_CycleTime(i).m_StatusDefinition(m_CycleTime(i).m_Current.Status).text
            m_ctlRobotTime(i).TotalTime = m_CycleTime(i).TotalTime
            m_ctlRobotTime(i).StatusColor = m_CycleTime(i).m_StatusDefinition(m_CycleTime(i).m_Current.Status).color
        Next

    End Sub

    ''' <summary>
    ''' Passes a search time to the robot's tracker. A robot whose time control is disabled is
    ''' ignored.
    ''' </summary>
    Public Sub UpdateCycleTimeSearch(ByVal rbtno As Integer, ByVal ms As ULong)

        If Not m_ctlRobotTime(rbtno).Enabled Then
            Exit Sub
        End If

        m_CycleTime(rbtno).SetCurrentDataSearch(ms)

    End Sub

    Private Sub ButtonInstantCalc_Click(sender As System.Object, e As System.EventArgs) Handles ButtonInstantCalc.Click
        ' Moves the speed combo to high speed when allowed. Its change handler then sends the
        ' speed to all robots before the instant-calculation window opens.
        If Me.ComboBoxSpeed.SelectedIndex <> HiSpeedIndex Then
            If g_EmulatorHiSpeedEnable Then
                Me.ComboBoxSpeed.SelectedIndex = HiSpeedIndex
            End If
        End If
        frmInstantCalc.Instance.CheckBoxEnableList(0) = _chk_R1.Checked
        frmInstantCalc.Instance.CheckBoxEnableList(1) = _chk_R2.Checked
        frmInstantCalc.Instance.CheckBoxEnableList(2) = _chk_R3.Checked
        frmInstantCalc.Instance.CheckBoxEnableList(3) = _chk_R4.Checked
        frmInstantCalc.Instance.Show(Me)

    End Sub

    Private Function InitEmulator(ByVal rbtno As Integer) As Boolean

        ' An emulator still starting is not listening yet: the view's connection timer (TimConn) opens the link meanwhile.
        ' Both waits keep the program answering; an emulator not up within EmulatorUpTimeoutMs ends them with False.
        Dim upTime As Stopwatch = Stopwatch.StartNew()
        Do Until g_CommRemote(rbtno).bOpen
            If upTime.ElapsedMilliseconds > EmulatorUpTimeoutMs Then Return False
            Application.DoEvents()
            Sleep(100)
        Loop
        ' Mode 1 is requested first. The loop below then waits until the emulator reports a mode
        ' above 1.
        g_CommRemote(rbtno).SendMode(1)

        Dim st As Short

        Do
            g_CommRemote(rbtno).GetMode(st)
            If (st > 1) Then
                Exit Do
            End If
            If upTime.ElapsedMilliseconds > EmulatorUpTimeoutMs Then Return False
            Application.DoEvents()
            Sleep(100)
        Loop

        ' Saved job and step numbers below 1 are raised to 1. For example, a job saved as 0 starts
        ' at job 1, step 1.
        Dim no As Integer = Math.Max(g_RegData.EmulatorJobNo(rbtno), 1)
        Dim step_ As Integer = Math.Max(g_RegData.EmulatorStepNo(rbtno), 1)
        g_CommRemote(rbtno).sendJobStepNo(no, step_)
        Return True

    End Function
    ''' <summary>
    ''' Hides or restores the form's control box and key preview and tells each running emulator
    ''' through its per-robot named event. For example, R2 gets EmulatorPendantDisableR2. Disabling
    ''' also turns off every top-level control. A robot without that event is ignored.
    ''' </summary>
    Public Sub SetEnable(ByVal enable As Boolean)
        Me.ControlBox = enable
        Me.KeyPreview = enable
        Dim ev As String
        If enable Then
            ' ControlBox is already True here, so EnableControls applies the stored state instead
            ' of DisableAll.
            Me.EnableControls(m_WindowState)
            ev = EnableEventName
        Else
            For Each cc As Control In Me.Controls
                cc.Enabled = False
            Next
            ev = DisableEventName
        End If
        For Each nno In Me.RunningRobotNoList
            Try
                Dim evname As String = String.Format(ev, nno + 1)
                Using eve = EventWaitHandle.OpenExisting(evname)
                    eve.Set()
                End Using
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Writes emulator results back to the robot's real job folder. It converts RAM output to job
    ''' files, copies job files changed since the last update, copies the management files and
    ''' deletes job files no longer produced. Any copy or delete failure stops that step and is
    ''' reported to OnUploadJobFailed.
    ''' </summary>
    Public Function UpdateJobFolder(ByVal rbtNo As Integer) As Boolean
        If Not ConvertRamToRbt(rbtNo) Then
            Return False
        End If

        Dim jobEditFolder As String = String.Format(EMULATOR_RBT_FOLDER,
                                                    rbtNo + 1)
        Dim jobFolder As String = g_JobPathList(rbtNo)
        ClsJobEditCmm.CleanupJobFolder(jobEditFolder)

        Dim dt As New DataTable
        ' JobList fills seven columns. Column 0 holds the file path and column 6 holds the file
        ' date.
        For i As Integer = 0 To 6
            dt.Columns.Add()
        Next

        Dim jfile As New ClsJobFile
        jfile.JobList(jobEditFolder, dt)

        Dim upfiles As New List(Of String)
        Dim bRet As Boolean = True
        For Each drow As DataRow In dt.Rows
            Dim dateval As DateTime = DateTime.Parse(drow(6))
            ' Every listed file is recorded under its target path, even when not copied, so the
            ' delete pass keeps it. For example, a file at the edit folder plus "\X\Y.RBT" maps to
            ' jobFolder plus "\X\Y.RBT".
            upfiles.Add(jobFolder & drow(0).ToString.Substring(jobEditFolder.Length))
            ' Only files changed since the emulator started or since the last update are copied.
            ' m_LastUpdateTime is set at start and again below.
            If dateval > m_LastUpdateTime(rbtNo) Then
                Dim srcPath As String = drow(0)
                Dim dstPath As String = jobFolder & srcPath.Substring(jobEditFolder.Length)
                If Not UserUtility.CopyFile(srcPath, dstPath) Then
                    '失敗したら終了
                    bRet = False
                    Exit For
                End If
            End If
        Next

        If bRet Then
            For i As Integer = 0 To ClsJobEditCmm.MngFileNames.Length - 1
                ' m_rbtFolder(rbtNo) was set by ConvertRamToRbt to the same working folder as
                ' jobEditFolder. Management files that are missing there are skipped.
                Dim srcPath As String = m_rbtFolder(rbtNo) & "\" & ClsJobEditCmm.MngFileNames(i)
                If File.Exists(srcPath) Then
                    Dim dstPath As String = jobFolder & "\" + ClsJobEditCmm.MngFileNames(i)
                    If Not UserUtility.CopyFile(srcPath, dstPath) Then
                        '失敗したら終了
                        bRet = False
                        Exit For
                    End If
                End If
            Next
        End If

        If bRet Then
            ' C5 parameter files are never deleted, even though the emulator does not produce
            ' them. The comparison is by exact string, so these paths must be built the same way
            ' as the enumerated ones.
            Dim c5files() As String = {
                jobFolder & "\" & C5_MACHINE_FILE,
                jobFolder & "\" & C5_ENVIRONMENT_FILE,
                jobFolder & "\" & C5_SYSTEM_FILE,
                jobFolder & "\" & C5_COUNTER_FILE,
                jobFolder & "\" & C5_REGISTER_FILE
            }
            For Each sFolder In Directory.EnumerateDirectories(jobFolder, ClsJobEditCmm.FolderSearchPattern, IO.SearchOption.TopDirectoryOnly)
                If Not ClsJobEditCmm.IsJobFolderName(sFolder) Then
                    Continue For
                End If
                For Each sFile In Directory.GetFiles(sFolder, ClsJobEditCmm.FileSearchPattern, IO.SearchOption.TopDirectoryOnly)
                    If c5files.Contains(sFile) Then
                        Continue For
                    End If
                    If Not upfiles.Contains(sFile) Then
                        bRet = UserUtility.RemoveFile(sFile)
                        If Not bRet Then
                            Exit For
                        End If
                    End If
                Next
                If Not bRet Then
                    Exit For
                End If
            Next

        End If

        If Not bRet Then
            'クライアント履歴 失敗
            ClsJobEditCmm.OnUploadJobFailed(jobEditFolder, g_JobPathList(rbtNo))
        End If

        ' The update time moves forward even after a failure, so files already handled are not
        ' copied again next time.
        m_LastUpdateTime(rbtNo) = Now
        ClsJobEditCmm.CheckSoftLimit(rbtNo, m_rbtFolder(rbtNo), 0, Me)

        Return bRet
    End Function

    Private Sub ButtonSaveFile_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSaveFile.Click
        Dim bExist As Boolean = False

        ' Export is refused with a message when no robot has recorded cycle data.
        For no As Integer = 0 To 3
            If m_CycleTime(no).CheckExistData Then
                bExist = True
            End If
        Next
        If bExist = False Then
            System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("frmEmulator_002"), My.Resources.ResourceManager.GetString("frmEmulator_003"), System.Windows.Forms.MessageBoxButtons.OK)
            Exit Sub
        End If

        ' All four trackers write into one workbook. The default file name is the resource prefix
        ' plus a yyyyMMddHHmmss timestamp.
        Using workbook As New XLWorkbook
            For i As Integer = 0 To 3
                m_CycleTime(i).OutputFile(workbook)
            Next
            Dim saveF As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
            saveF.FileName = String.Format("{0}_{1}.xlsx", My.Resources.ResourceManager.GetString("frmEmulator_004"), Date.Now.ToString("yyyyMMddHHmmss"))

            If Me.SavePath = "" Then
                saveF.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            Else
                saveF.InitialDirectory = Me.SavePath
            End If

            saveF.Filter = My.Resources.ResourceManager.GetString("frmInstantCalc_012")
            saveF.FilterIndex = 2
            saveF.Title = My.Resources.ResourceManager.GetString("frmInstantCalc_008")
            saveF.RestoreDirectory = True
            saveF.OverwritePrompt = True
            saveF.CheckPathExists = True

            If saveF.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' FileMode.Create replaces any existing file. The dialog's overwrite prompt has
                ' already asked about it.
                Using excelFile As New IO.FileStream(saveF.FileName, IO.FileMode.Create)
                    workbook.SaveAs(excelFile)
                End Using
                Me.SavePath = System.IO.Path.GetDirectoryName(saveF.FileName)
            End If

        End Using

        ' Runs for every robot after the dialog, whether or not the file was saved.
        For i As Integer = 0 To 3
            m_CycleTime(i).CheckTmpData()
        Next

    End Sub
    ''' <summary>
    ''' Folder of the last saved workbook. It is used as the dialog's starting folder, falling back
    ''' to the desktop when it is empty, and is kept only as long as this form instance exists.
    ''' </summary>
    Private SavePath As String = ""

End Class
