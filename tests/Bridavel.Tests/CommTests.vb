Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports Bridavel
Imports StandIns
Imports Xunit

''' <summary>
''' The robot links through the program's own classes (CCommRemote, CCommPosition, CCommUDP)
''' against the controller stand-in (stubs/RobotController, hosted here), and the emulator's file
''' steps through frmEmulator against the emulator stand-in (started as a process).
''' The controller answers on 127.0.0.2 (loopback, not the emulator's 127.0.0.1), so the program
''' takes it for a real controller. Settings changed here are put back afterwards.
''' Needs a display (xvfb-run).
''' </summary>
<Collection("Bridavel")>
Public Class CommTests

    Private Shared Sub Init()
        StartWithModel()
        ' The links pump messages while they wait (DoEvents): whatever an earlier test left queued
        ' (e.g. a timer of a closed editor showing a box, which throws) runs here instead of inside that wait.
        Dim t As DateTime = Now
        Do While (Now - t).TotalMilliseconds < 500
            Try
                Application.DoEvents()
            Catch ex As Exception
            End Try
            Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub ConnectReadsLimitsAndJointsAndJogWritesThePose()
        Init()
        Dim ip As IPAddress = IPAddress.Parse("127.0.0.2")
        Dim port As Integer = FreePort()
        Dim state As New RobotState With {.Log = Sub(s) Return}
        state.Joints = {10.5, -20.25, 30, 0, 45, -90}
        state.Ext = {1.5, 0, 0}
        ' Soft limits equal to the program's settings: no "limits differ" question.
        For i As Integer = 0 To 8
            g_RobotAttribute(0, i).min = -170 + i
            g_RobotAttribute(0, i).max = 170 - i
            state.LimitMin(i) = -170 + i
            state.LimitMax(i) = 170 - i
        Next
        For i As Integer = 0 To 5
            g_PositionerAttribute(0, i).min = -360
            g_PositionerAttribute(0, i).max = 360
            state.LimitMin(9 + i) = -360
            state.LimitMax(9 + i) = 360
        Next
        Dim remote As New RemotePort(state, ip, port)
        remote.Start()
        Dim restore As Action = UseRobot1("127.0.0.2", port, port + 1)
        Dim comm As CCommRemote = g_CommRemote(0)
        Try
            comm.bDisconnect = False
            comm.OpenComm()
            comm.StartComm()
            Assert.True(comm.bOpen)
            ' Limits were read (robot axes narrowed by 0.01 on the wire and back).
            Assert.Equal(-170.0F, g_RobotAttribute(0, 0).min)
            Assert.Equal(162.0F, g_RobotAttribute(0, 8).max)
            ' Joints (monitor 4) and external axes (monitor 2).
            Assert.Equal(10.5, g_RobotPosition(0, 0), 2)
            Assert.Equal(-20.25, g_RobotPosition(0, 1), 2)
            Assert.Equal(1.5, g_RobotPosition(0, 6), 2)

            ' Mode keys: "test run" and the mode read back.
            Assert.True(comm.SendMode(3))
            Dim mode As Short
            Assert.True(comm.GetMode(mode))
            Assert.Equal(3S, mode)

            ' Jog: the pose of the kinematic model goes to the controller's register.
            Dim kin As New CKinematicG
            kin.jiku = {0.45, 0.15, 0.6, 0.15, 0.64, 0.1, 0, 0, 0, 0, 0, 0}
            Array.Copy({10.0, 20.0, 10.0, 0.0, 40.0, 0.0}, kin.angle, 6)
            kin.Cptob()
            g_RobotKinematic(0, 1) = kin
            Assert.True(comm.SendMyPosition())
            Assert.NotNull(state.WrittenPose)
            Assert.Equal(kin.X * 1000, state.WrittenPose(0), 1)
            Assert.Equal(kin.Z * 1000, state.WrittenPose(2), 1)
            Assert.Equal(kin.b, state.WrittenPose(4), 1)

            ' Job and step go to the controller.
            Assert.True(comm.sendJobStepNo(12US, 34US))
            Assert.Equal(12, state.Job)
            Assert.Equal(34, state.Step)
        Finally
            comm.bDisconnect = True
            comm.CloseComm()
            g_RobotKinematic(0, 1) = Nothing
            remote.Stop()
            restore()
        End Try
    End Sub

    ''' <summary>
    ''' The emulator's start, once its remote link is open, switches the servo on and waits for a mode above 1: an
    ''' emulator that keeps reporting "stopped" ends the wait in its time, and the start goes on (after 20 s the
    ''' stand-in comes up in any case).
    ''' </summary>
    <Fact>
    Public Sub EmulatorThatNeverComesUpEndsTheStartsWait()
        Init()
        Dim port As Integer = FreePort()
        Dim state As New RobotState With {.Log = Sub(s) Return}
        state.LimitMin(0) = g_RobotAttribute(0, 0).min - 1
        Dim remote As New RemotePort(state, IPAddress.Parse("127.0.0.2"), port)
        remote.OnMode = Sub(m) state.ModeCode = 1
        remote.Start()
        Dim restore As Action = UseRobot1("127.0.0.2", port, port + 1)
        Dim comm As CCommRemote = g_CommRemote(0)
        Dim rescue As New Threading.Timer(Sub(o) state.ModeCode = 3, Nothing, 20000, Timeout.Infinite)
        Try
            comm.bDisconnect = False
            comm.OpenComm()
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")     ' the soft limits: keep the settings
            comm.StartComm()
            Dim took As Stopwatch = Stopwatch.StartNew()
            Dim started As Boolean = CBool(GetType(frmEmulator).GetMethod("InitEmulator", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmEmulator.Instance, {0}))
            Assert.InRange(took.ElapsedMilliseconds, 0, 15000)
            Assert.False(started)
        Finally
            rescue.Dispose()
            comm.bDisconnect = True
            comm.CloseComm()
            remote.Stop()
            restore()
        End Try
    End Sub

    <Fact>
    Public Sub MonitorStreamOverUdpFollowsTheControllersPose()
        Init()
        Dim ip As IPAddress = IPAddress.Parse("127.0.0.2")
        Dim udp As Integer = FreePort()
        Dim state As New RobotState With {.Log = Sub(s) Return}
        state.Joints = {5, 6, 7, 8, 9, 10}
        state.Job = 7
        state.Step = 3
        state.ToolNo = g_ToolNo(0) + 1
        state.GeneralOut(0) = 4          ' search output on
        Dim monitor As New UdpMonitor(state, New MonitorStream(state), ip, udp)
        monitor.Start()
        Dim restore As Action = UseRobot1("127.0.0.2", udp - 1, udp)
        Dim pos As CCommPosition = g_CommPosition(0)
        Try
            pos.OpenComm(0S)
            Assert.True(pos.bOpen)
            Assert.True(pos.StartComm(CCommPosition.RecvDataModeEnum.Position))
            Dim status As CCommBase.ReceiveStatusEnum = WaitFor(pos, 3000)
            Assert.Equal(CCommBase.ReceiveStatusEnum.Execute, status)
            Assert.Equal(5.0F, g_RobotPosition(0, 0))
            Assert.Equal(10.0F, g_RobotPosition(0, 5))
            Assert.Equal(7S, g_JobNo(0))
            Assert.Equal(3S, g_StepNo(0))
            Assert.True(g_SearchOn(0))

            FollowsTheRobotsMove(state, pos)
        Finally
            pos.ExitComm()
            pos.CloseComm()
            monitor.Stop()
            restore()
        End Try
    End Sub

    ''' <summary>
    ''' The emulator's monitor stream (127.0.0.1, 378-byte "A" frames) as the view reads it in remote mode while
    ''' emulating (RecieveOnlyComm): the frames are taken, and the received pose is the emulator's joints.
    ''' </summary>
    <Fact>
    Public Sub EmulatorStreamReadForPositionsOnlyFollowsTheEmulatorsPose()
        Init()
        Dim udp As Integer = FreePort()
        Dim state As New RobotState With {.Log = Sub(s) Return}
        state.Joints = {5, 6, 7, 8, 9, 10}
        Dim stream As New MonitorStream(state)
        Dim monitor As New UdpMonitor(state, stream, IPAddress.Loopback, udp)
        monitor.MakeFrame = Function() stream.ACommandFrame(Nothing)
        monitor.Start()
        Dim restore As Action = UseRobot1("127.0.0.1", FreePort(), udp)
        Dim pos As CCommPosition = g_CommPosition(0)
        Try
            pos.OpenComm(0S)
            Assert.True(pos.StartComm(CCommPosition.RecvDataModeEnum.Position))
            Dim status As CCommBase.ReceiveStatusEnum
            Dim t As DateTime = Now
            Do
                status = pos.RecieveOnlyComm()
                If status = CCommBase.ReceiveStatusEnum.Execute Then Exit Do
                Thread.Sleep(20)
            Loop While (Now - t).TotalMilliseconds < 3000
            Assert.Equal(CCommBase.ReceiveStatusEnum.Execute, status)
            Assert.True(pos.bOpen)
            Assert.Equal(5.0F, g_ReceiveRobotPosition(0, 0))
            Assert.Equal(10.0F, g_ReceiveRobotPosition(0, 5))
        Finally
            pos.ExitComm()
            pos.CloseComm()
            monitor.Stop()
            restore()
        End Try
    End Sub

    ''' <summary>Points robot 1's job transfer (JobEditor.ini [COMM_1]) at port on 127.0.0.1; returns what puts the old values back.</summary>
    Private Shared Function UseJobPort(port As Integer) As Action
        Dim ini As New ClsJobEditCmm
        Dim oldPort As String = ini.ReadIniStr("COMM_1", "Port", "3011", ".\JobEditor.ini")
        Dim oldIp As String = ini.ReadIniStr("COMM_1", "IP", "", ".\JobEditor.ini")
        ini.WriteIniStr("COMM_1", "IP", "127.0.0.1", ".\JobEditor.ini")
        ini.WriteIniStr("COMM_1", "Port", port.ToString(), ".\JobEditor.ini")
        Return Sub()
                   ini.WriteIniStr("COMM_1", "IP", oldIp, ".\JobEditor.ini")
                   ini.WriteIniStr("COMM_1", "Port", oldPort, ".\JobEditor.ini")
               End Sub
    End Function

    ''' <summary>The robot moves: while it reports moving, the program follows its joints.</summary>
    Private Shared Sub FollowsTheRobotsMove(state As RobotState, pos As CCommPosition)
        SyncLock state.Sync
            state.Joints(0) = 42
            state.Moving = True
        End SyncLock
        Dim t As DateTime = Now
        Do While g_RobotPosition(0, 0) <> 42.0F AndAlso (Now - t).TotalSeconds < 3
            WaitFor(pos, 500)
        Loop
        Assert.Equal(42.0F, g_RobotPosition(0, 0))
    End Sub

    ''' <summary>The RS-232C link on one end of a pty pair (socat), the controller on the other; the
    ''' test host runs with stubs/ptyserial preloaded (the run settings), which answers the modem lines.</summary>
    <Fact>
    Public Sub MonitorStreamOverRs232cFollowsTheControllersPose()
        Init()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "bridavel-pty-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim host As String = IO.Path.Combine(dir, "ttyHost"), ctrl As String = IO.Path.Combine(dir, "ttyCtrl")
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", String.Format("pty,link={0},raw,echo=0 pty,link={1},raw,echo=0", host, ctrl)) With {.UseShellExecute = False})
        Dim t As DateTime = Now
        Do Until (File.Exists(host) AndAlso File.Exists(ctrl)) OrElse (Now - t).TotalSeconds > 5
            Thread.Sleep(50)
        Loop
        Dim state As New RobotState With {.Log = Sub(s) Return}
        state.Joints = {5, 6, 7, 8, 9, 10}
        state.ToolNo = g_ToolNo(0) + 1
        Dim restore As Action = UseRobot1("127.0.0.2", FreePort(), FreePort())
        Dim oldPort As String = g_RegData.RobotComPort(0)
        g_RegData.RobotRecvCommType(0) = RobotRecvCommTypeEnum.RS232C
        g_RegData.RobotComPort(0) = host
        Dim pos As CCommPosition = g_CommPosition(0)
        Try
            Call New SerialMonitor(state, New MonitorStream(state), ctrl).Start()
            pos.OpenComm(0S)
            Assert.True(pos.bOpen)
            Assert.True(pos.StartComm(CCommPosition.RecvDataModeEnum.Position))
            Assert.Equal(CCommBase.ReceiveStatusEnum.Execute, WaitFor(pos, 3000))
            Assert.Equal(5.0F, g_RobotPosition(0, 0))
            Assert.Equal(10.0F, g_RobotPosition(0, 5))
            FollowsTheRobotsMove(state, pos)
        Finally
            pos.ExitComm()
            pos.CloseComm()
            g_RegData.RobotComPort(0) = oldPort
            restore()
            socat.Kill()               ' the stand-in's reads end with the pty
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub EmulatorConvertsRunsAndGivesTheJobsBack()
        Init()
        Dim jobs As String = IO.Path.Combine(IO.Path.GetTempPath(), "bridavel-emu-" & Guid.NewGuid().ToString("N"))
        Dim user As String = jobs & "-user"
        MakeEmulatorJobs(jobs)
        Dim emu As frmEmulator = frmEmulator.Instance
        Dim restore As Action = UseRobot1("127.0.0.1", 3010, 3012)
        Dim comm As CCommRemote = g_CommRemote(0)
        Dim pos As CCommPosition = g_CommPosition(0)
        Try
            ' -rbt2ram: the job folder becomes the emulator's RAM file.
            Assert.True(emu.ConvertRbtToRam(0, jobs))

            ' The run serves the emulator ports; the program connects as ConnectEmulator does.
            emu.StartEmulator(0, New List(Of Integer), False)
            Assert.True(EmulatorProcesses().Length > 0)
            Dim t As DateTime = Now
            Do Until Listening(3010) OrElse (Now - t).TotalSeconds > 10
                Thread.Sleep(200)
            Loop
            comm.bDisconnect = False
            comm.OpenComm()
            comm.StartComm()
            Assert.True(comm.bOpen)
            pos.OpenComm(0S)
            Assert.True(pos.StartComm(CCommPosition.RecvDataModeEnum.Position))

            ' Start (mode key 6): the emulator plays the jobs and reports a job code and times.
            Assert.True(comm.SendMode(6))
            t = Now
            Do While g_CycleTimeFactors(0).KomMicsCode <> "BRIDAVEL01" AndAlso (Now - t).TotalSeconds < 5
                WaitFor(pos, 200)
            Loop
            Assert.Equal("BRIDAVEL01", g_CycleTimeFactors(0).KomMicsCode)
            Assert.True(g_EmulatorJobWorking(0))

            ' Job edit (the job-mode switch): the frames are passed over and the link stays. Back to Emulate,
            ' a changed job goes to the emulator's job port (JobEditor.ini [COMM_1] as the switch writes it).
            pos.SkipPositionCommand = True
            Assert.Equal(CCommBase.ReceiveStatusEnum.Execute, WaitFor(pos, 1000))
            pos.SkipPositionCommand = False
            Dim job3(511) As Byte
            job3(0) = 1 : job3(1) = 11 : job3(8) = 3 : job3(100) = 7     ' a job of this controller's system (its header's first bytes)
            Dim jf As New ClsJobFile
            IO.Directory.CreateDirectory(IO.Path.Combine(user, jf.JobDirName(3)))
            IO.File.WriteAllBytes(IO.Path.Combine(user, jf.JobDirName(3), jf.JobFileName(3)), job3)
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
            Dim ini As New ClsJobEditCmm
            ini.WriteIniStr("COMM_1", "IP", "127.0.0.1", ".\JobEditor.ini")
            ini.WriteIniStr("COMM_1", "Port", "3011", ".\JobEditor.ini")
            Using send As New FrmJobComm With {.JobPath = user, .RbtNo = 0, .ProcType = 1, .SendJobs = New List(Of String) From {"3"}, .ShowCompleteMessage = False}
                Assert.Equal(DialogResult.OK, send.ShowDialog())
            End Using

            ' Stop (mode key 7) and the end of the stream end the run; the RAM comes back as RBT files.
            Assert.True(comm.SendMode(7))
            pos.ExitComm()
            pos.CloseComm()
            For Each p As Process In EmulatorProcesses()
                Assert.True(p.WaitForExit(10000))
            Next
            Assert.True(emu.ConvertRamToRbt(0))
            Dim back As String = String.Format(JOBWORK_RBT_FOLDER, 1).Replace("\"c, "/"c)
            Assert.True(IO.File.Exists(IO.Path.Combine(back, "BD000/J-01.RBT")))
            Assert.True(IO.File.Exists(IO.Path.Combine(back, "BDC30/J-50.RBT")))
            ' The RAM that ran holds the sent job: it comes back.
            Assert.Equal(job3, IO.File.ReadAllBytes(IO.Path.Combine(back, jf.JobDirName(3), jf.JobFileName(3))))
        Finally
            comm.bDisconnect = True
            comm.CloseComm()
            pos.CloseComm()
            For Each p As Process In EmulatorProcesses()
                p.Kill()
            Next
            restore()
            IO.Directory.Delete(jobs, True)
            If IO.Directory.Exists(user) Then IO.Directory.Delete(user, True)
        End Try
    End Sub

    ''' <summary>
    ''' Robot 1's job: a move to P1 (1100, 0, 700, torch down), then a touch search straight down taught from there (SRCHSFT
    ''' 1DIR, found 2 mm above the plate, 200 mm on); its folder's machine data names the arm and tool 1 as a controller
    ''' backup holds them. The folder checked in the launcher, the cell (that arm with that torch, a plate with its top at
    ''' Z 500) built from it, Tools > Emulator, Start, the pendant's start key: the view's loop runs the search where the
    ''' arm stands and finds the plate; the search time (198 mm at 10 mm/s) comes back for the instant calculation.
    ''' </summary>
    <Fact>
    Public Sub EmulatorPlaysASearchStepThatTheViewRunsFromItsStart()
        Init()
        Dim jobs As String = IO.Path.Combine(IO.Path.GetTempPath(), "bridavel-emu-" & Guid.NewGuid().ToString("N"))
        MakeEmulatorJobs(jobs, {"Job,1,[JOB1],World,1,Tool,1,Area,0,Step,3,2024-01-01,12:00,Axis,M---------,System,W,G-STD", "EXSMOVE,POINT,V,F2,P,1",
            "SRCHSFT,1DIR,SFT,1,COORD,ROBOT,TOOL,1,V,10,BACK,2,RANGE,300,X,0.00,Y,0.00,Z,-1.00,SX,200.00,SY,0.00,SZ,0.00,,,SP,000,X,1100.00,Y,0.00,Z,502.00,A,0.00,B,-90.00,C,0.00",
            "ENDJOB,", "POINT,,P,1,,,SP,000,X,1100.00,Y,0.00,Z,700.00,A,0.00,B,-90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"})
        ' machine constants 101-108: the axis lengths of SAMPLE-6G (master+robot.csv); 401-406: tool 1, the torch of
        ' Data\robot.txt (300 mm along Z); 1/100 mm and deg
        Dim md As String = IO.Path.Combine(jobs, "BDC30", "J-50.RBT")
        Dim b() As Byte = IO.File.ReadAllBytes(md)
        Dim values() As Integer = {40000, 15000, 60000, 10000, 65000, 10000, 0, 0, 0, 0, 30000, 0, 0, 0}
        For i As Integer = 0 To 13
            BitConverter.GetBytes(values(i)).CopyTo(b, 256 + If(i < 8, 100 + i, 392 + i) * 4)
        Next
        IO.File.WriteAllBytes(md, b)
        Dim restore As Action = UseRobot1("127.0.0.1", 3010, 3012)
        Dim emu As frmEmulator = frmEmulator.Instance
        Try
            OpenCell(jobs)
            Dim v As frmView = frmView.Instance
            v.ToolStripMenuItem_EmulatorExe.PerformClick()
            emu._chk_R1.Checked = True
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")     ' the robot's soft limits: keep the settings
            emu.ButtonStart.PerformClick()
            Assert.True(g_CommRemote(0).SendMode(6))
            ' passes of the view's loop (the link read, the model posed, the route search) until the search time is back
            Dim routeSearch As Reflection.MethodInfo = GetType(frmView).GetMethod("RegularRouteSearch", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim t As DateTime = Now
            Do While g_CycleTimeInstantCalcData.List(0).Search = 0 AndAlso (Now - t).TotalSeconds < 30
                g_CommPosition(0).RecieveComm()
                v.animationExe(False, True, False)
                routeSearch.Invoke(v, Nothing)
                Thread.Sleep(20)
            Loop
            Assert.InRange(g_CycleTimeInstantCalcData.List(0).Search, 19790UI, 19810UI)
            Answer(Of frmMsgBox)(Sub(m) m.BtnYes.PerformClick())
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")     ' the machine data's soft limits: keep the settings
            emu.ButtonStop.PerformClick()
        Finally
            CloseEmulatorCell(jobs, restore)
        End Try
    End Sub

    ''' <summary>
    ''' The program just started (no job definitions read, no work folders): robot 1's job folder checked in the
    ''' launcher, the cell built from the launcher (Robot/Work) and shown in the view, then Tools > Emulator, Start:
    ''' the emulator runs the folder's jobs. Stop, answered Yes, writes its jobs back into the folder (a job it
    ''' doesn't hold goes) and ends.
    ''' </summary>
    <Fact>
    Public Sub EmulatorStartRightAfterTheProgramStartsRunsTheCheckedFolderAndStopWritesItBack()
        Init()
        Dim jobs As String = IO.Path.Combine(IO.Path.GetTempPath(), "bridavel-emu-" & Guid.NewGuid().ToString("N"))
        MakeEmulatorJobs(jobs)
        ' A fresh start: the job definitions not read yet, no work folders; then the program's start-up.
        GetType(ClsJobDefine).GetField("_instance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        GetType(ClsEditorMgr).GetField("m_JobDefine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(ClsEditorMgr.Instance, Nothing)
        If IO.Directory.Exists(JOBWORK_RBT_ROOT) Then IO.Directory.Delete(JOBWORK_RBT_ROOT, True)
        Bridavel.My.MyApplication.InitializeGlobals()
        Dim restore As Action = UseRobot1("127.0.0.1", 3010, 3012)
        Dim emu As frmEmulator = frmEmulator.Instance
        Dim stranger As String = IO.Path.Combine(jobs, "BD000", "J-02.RBT")
        Try
            OpenCell(jobs)
            frmView.Instance.ToolStripMenuItem_EmulatorExe.PerformClick()
            emu._chk_R1.Checked = True
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")     ' the robot's soft limits: keep the settings
            emu.ButtonStart.PerformClick()
            Assert.Equal({0}, emu.RunningRobotNoList.ToArray())
            Assert.Single(EmulatorProcesses())

            IO.File.Copy(IO.Path.Combine(jobs, "BD000", "J-01.RBT"), stranger)
            Answer(Of frmMsgBox)(Sub(b) b.BtnYes.PerformClick())
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")     ' the machine data's soft limits: keep the settings
            emu.ButtonStop.PerformClick()
            Assert.Empty(EmulatorProcesses())
            Assert.True(IO.File.Exists(IO.Path.Combine(jobs, "BD000", "J-01.RBT")))
            Assert.False(IO.File.Exists(stranger))
            Assert.True(emu.ButtonStart.Enabled)
        Finally
            CloseEmulatorCell(jobs, restore)
        End Try
    End Sub

    ''' <summary>
    ''' The job folder checked in the launcher and the cell built from it (Robot/Work: Data\robot.txt, Data\work.txt) shown
    ''' in the view, its live loop off as soon as OK returns: the view's timer can start that loop (it runs until turned
    ''' off) inside the dialog's own message loop, before the launcher's ShowDialog returns.
    ''' </summary>
    Private Shared Sub OpenCell(jobs As String)
        Dim launcher As frmControl = frmControl.Instance
        launcher.Show()
        launcher.txtJob1.Text = jobs
        launcher.chkJob1.Checked = True
        Answer(Of frmRbtWorkCnv)(Sub(f)
                                     f._txt_Robot.Text = DataFile("robot.txt")
                                     f._txt_Work.Text = DataFile("work.txt")
                                     f._txt_Tch.Text = jobs & ".TCH"
                                     f._btn_OK.PerformClick()
                                     frmView.Instance.m_bRender = False
                                 End Sub)
        launcher.btnRbtWork.PerformClick()
    End Sub

    ''' <summary>Ends the emulator, closes its window, the view and the launcher's check, restores robot 1's links and deletes the folder and its cell.</summary>
    Private Shared Sub CloseEmulatorCell(jobs As String, restore As Action)
        For Each p As Process In EmulatorProcesses()
            p.Kill()
        Next
        frmEmulator.Instance.Close()
        frmView.Instance.Close()
        frmControl.Instance.chkJob1.Checked = False
        frmControl.Instance.txtJob1.Text = ""
        frmControl.Instance.Hide()
        restore()
        IO.Directory.Delete(jobs, True)
        IO.File.Delete(jobs & ".TCH")
    End Sub

    Private Shared Function EmulatorProcesses() As Process()
        Return Process.GetProcessesByName("C4RobotEmulator_2022_MFC").Concat(Process.GetProcessesByName("C4RobotEmulator_2022_E_MFC")).ToArray()
    End Function

    Private Shared Function WaitFor(pos As CCommPosition, ms As Integer) As CCommBase.ReceiveStatusEnum
        Dim t As DateTime = Now
        Dim status As CCommBase.ReceiveStatusEnum
        Do
            status = pos.RecieveComm()
            If status = CCommBase.ReceiveStatusEnum.Execute Then Return status
            Thread.Sleep(20)
        Loop While (Now - t).TotalMilliseconds < ms
        Return status
    End Function

    <Fact>
    Public Sub FrameChecksRejectBrokenFrames()
        Init()
        Dim pos As New CCommPosition
        ' Tumon frame: 161, Int32 0, Int32 394 head the 651 bytes; the job number sits at 257.
        Dim tumon(650) As Byte
        tumon(0) = 161
        BitConverter.GetBytes(394).CopyTo(tumon, 5)
        BitConverter.GetBytes(CShort(21)).CopyTo(tumon, 257)
        Assert.True(pos.GetTumonData(tumon))
        Assert.Equal(21S, g_TumonData(0).ExecuteJobNo)
        BitConverter.GetBytes(393).CopyTo(tumon, 5)
        Assert.False(pos.GetTumonData(tumon))

        ' The stand-in's request check is the program's checksum rule: sum of bytes 1..258.
        Dim f() As Byte = RemotePort.Frame(Sub(x) x(100) = 200)
        Assert.True(RemotePort.FrameValid(f))
        f(100) = 201
        Assert.False(RemotePort.FrameValid(f))
    End Sub

    <Fact>
    Public Sub UdpLinkTimesOutWithoutDatagramsAndADatagramRestartsTheWindow()
        Dim port As Integer = FreePort()
        Dim link As New CCommUDP With {.RecvPortNo = port, .SendPortNo = FreePort()}
        link.Open("127.0.0.1")
        Try
            link.RecvTimeout = 300
            link.Send("BRIDAVEL,START,Simulation," & port)
            Dim buf(0) As Byte, n As Integer
            Assert.Equal(CCommBase.ReceiveStatusEnum.Waiting, link.Receive(10, buf, n))
            Thread.Sleep(400)
            Assert.Equal(CCommBase.ReceiveStatusEnum.Timeout, link.Receive(10, buf, n))

            Using sender As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
                sender.Send({1, 2, 3}, 3, New IPEndPoint(IPAddress.Loopback, port))
            End Using
            Thread.Sleep(100)
            Assert.Equal(CCommBase.ReceiveStatusEnum.Complete, link.Receive(10, buf, n))
            Assert.Equal(3, n)
            Assert.False(link.IsRecvTimeout())
        Finally
            link.Close()
        End Try
        Assert.False(link.IsOpen)
    End Sub

    ''' <summary>
    ''' Job editor robot 1, job list menu: receive job 2 from the controller (its job port, hosted here, with
    ''' jobs 1 and 2 made by the program's text import), then send it back over the robot's changed copy.
    ''' The editor's communication setting (JobEditor.ini [COMM_1], menu 1_8) points at it; put back after.
    ''' </summary>
    <Fact>
    Public Sub JobEditorReceivesAJobFromTheControllerAndSendsItBack()
        Init()
        StartProgram()
        Dim robot As String = Path.Combine(Path.GetTempPath(), "bjcomm_robot_" & Guid.NewGuid().ToString("N"))
        Dim user As String = Path.Combine(Path.GetTempPath(), "bjcomm_user_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(user)
        For n As Integer = 1 To 2
            ImportJob(robot, {String.Format("Job,{0},[JOB{0}],World,1,Tool,1,Area,0,Step,3,2024-01-01,12:00,Axis,M---------,System,W,G-STD", n),
                              "MOVE,POINT,V,F2,P,1", "WAITTIME,,,1.5,SEC,", "ENDJOB,",
                              "POINT,,P,1,,,SP,000,X,500.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"})
        Next
        Dim jf As New ClsJobFile
        Dim robotJob2 As String = Path.Combine(robot, jf.JobDirName(2), jf.JobFileName(2))
        Dim userJob2 As String = Path.Combine(user, jf.JobDirName(2), jf.JobFileName(2))
        Dim log As New Concurrent.ConcurrentQueue(Of String)
        Dim port As Integer = FreePort()
        Dim jobs As New JobPort(robot, IPAddress.Loopback, port) With {.Log = AddressOf log.Enqueue}
        jobs.Start()
        Dim restore As Action = UseJobPort(port)
        ' The user's answers: job number 2, overwrite (Yes), OK to every message.
        Dim asked As Boolean = False
        Dim tm As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToArray()
                                    If TypeOf f Is FrmInpJob Then
                                        Dim inp As FrmInpJob = CType(f, FrmInpJob)
                                        inp.TextBox1.Text = "2"
                                        GetType(FrmInpJob).GetMethod("TextBox1_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(inp, {inp.TextBox1, New KeyEventArgs(Keys.Enter)})
                                    ElseIf TypeOf f Is FrmComFirm Then
                                        asked = True
                                        CType(f, FrmComFirm).Button2.PerformClick()
                                    ElseIf f.GetType().Name = "MessageBoxForm" Then
                                        f.DialogResult = DialogResult.OK
                                    End If
                                Next
                            End Sub
        Dim Mgr As ClsEditorMgr = ClsEditorMgr.Instance
        Assert.Equal(0, Mgr.EditorStart(0, user))
        Dim Frm As FrmMain = Mgr.EditMain(0)
        Dim done As Boolean = False
        Try
            Application.DoEvents()
            tm.Start()
            ' Receive: the job comes into the list, the work and the user folder, and opens.
            GetType(FrmMain).GetMethod("TSMenuItem_1_5_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Frm, {Frm, EventArgs.Empty})
            Application.DoEvents()
            Assert.Equal(File.ReadAllBytes(robotJob2), File.ReadAllBytes(userJob2))
            Dim row As Integer = Frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(1).Value) = "2").Index
            Assert.True(Frm.OpenJob(row))
            Assert.Equal(2, Frm.TabControl1.TabPages.Count)
            ' A job open in a tab is not sent: its tab is closed first (menu 2_13).
            GetType(FrmMain).GetMethod("TSMenuItem_2_13_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Frm, {Frm, EventArgs.Empty})

            ' The robot's copy changed meanwhile; sending the editor's job back overwrites it (asked, deleted, written).
            Dim changed() As Byte = File.ReadAllBytes(robotJob2)
            changed(changed.Length - 1) = CByte(changed(changed.Length - 1) Xor &HFF)
            File.WriteAllBytes(robotJob2, changed)
            Frm.DataGridView1.CurrentCell = Frm.DataGridView1.Rows(row).Cells(1)
            Frm.DataGridView1.ClearSelection()
            Frm.DataGridView1.Rows(row).Selected = True
            GetType(FrmMain).GetMethod("TSMenuItem_1_6_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Frm, {Frm, EventArgs.Empty})
            Application.DoEvents()
            Assert.True(asked)
            Assert.Equal(File.ReadAllBytes(userJob2), File.ReadAllBytes(robotJob2))
            Assert.Contains("job 2 deleted", log)
            done = True
        Finally
            ' After a failure the transfer may still run: its boxes are answered a while longer and its window is closed, none is left to the next test.
            If Not done Then UnansweredBoxes.LetTimersRun(3000)
            For Each f As FrmJobComm In Application.OpenForms.OfType(Of FrmJobComm).ToArray()
                f.Close()
            Next
            tm.Stop()
            tm.Dispose()
            Frm.Close()
            Frm.Dispose()
            Mgr(0) = False
            jobs.Stop()
            restore()
            Directory.Delete(robot, True)
            Directory.Delete(user, True)
        End Try
    End Sub

    ''' <summary>
    ''' Job list menu "KOM-MICS command auto insert" on job 1 (code BRIDAVEL01); the job-mode switch then sends the
    ''' changed jobs (SendChangedJobs) to the controller's job port, hosted here: the rewritten job arrives.
    ''' </summary>
    <Fact>
    Public Sub JobRewrittenByKomMicsAutoInsertIsSentOnTheModeSwitch()
        Init()
        StartProgram()
        Dim robot As String = Path.Combine(Path.GetTempPath(), "bjcomm_robot_" & Guid.NewGuid().ToString("N"))
        Dim user As String = Path.Combine(Path.GetTempPath(), "bjcomm_user_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(robot)
        ImportJob(user, {"Job,1,[JOB1],World,1,Tool,1,Area,0,Step,3,2024-01-01,12:00,Axis,M---------,System,W,G-STD",
                         "MOVE,POINT,V,F2,P,1", "WAITTIME,,,1.5,SEC,", "ENDJOB,",
                         "POINT,,P,1,,,SP,000,X,500.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"})
        Dim port As Integer = FreePort()
        Dim jobs As New JobPort(robot, IPAddress.Loopback, port)
        jobs.Start()
        Dim restore As Action = UseJobPort(port)
        Dim Mgr As ClsEditorMgr = ClsEditorMgr.Instance
        Assert.Equal(0, Mgr.EditorStart(0, user))
        Dim Frm As FrmMain = Mgr.EditMain(0)
        Try
            Application.DoEvents()
            ' The dialog: job 1 checked with its code, OK; then OK to the reminder to save the job list.
            Dim ask As Windows.Forms.Timer = Answer(Of FrmKomMicsInsert)(Sub(f)
                                                                          f.Controls.OfType(Of CheckedListBox).Single().SetItemChecked(0, True)
                                                                          f.Controls.OfType(Of TextBox).Single().Text = "BRIDAVEL01"
                                                                          f.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                                                                          Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.OK, "MessageBoxForm")
                                                                      End Sub)
            Frm.ToolStripMenuItem_1_9.PerformClick()
            ask.Dispose()
            Assert.Equal("5", CStr(Frm.DataGridView1.Rows(0).Cells(5).Value))    ' the job list's step count
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.OK, "MessageBoxForm")  ' "the jobs were sent"
            Assert.Equal(DialogResult.OK, Frm.SendChangedJobs(False, True))
            ' The controller's job 1: the code before the first step, the end command before the job's end.
            Dim job As ClsJobFile = ReadJob(robot, 1)
            Assert.Equal({"121,1", "1,2", "20,0", "121,4", "57,0"}, Enumerable.Range(0, job.GetSetpCnt).Select(Function(i) job.GetCmdInfo(i)).ToArray())
        Finally
            CloseEditor()
            jobs.Stop()
            restore()
            Directory.Delete(robot, True)
            Directory.Delete(user, True)
        End Try
    End Sub

    ''' <summary>
    ''' A byte garbled on the line (in the first frame of the job, between the controller and the program)
    ''' fails the frame's sum check: the receive ends with the transfer error, the controller is told to quit,
    ''' and no job file is taken.
    ''' </summary>
    <Fact>
    Public Sub GarbledJobFrameFailsTheSumCheckAndNoJobIsTaken()
        Init()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim robot As String = Path.Combine(Path.GetTempPath(), "bjcomm_robot_" & Guid.NewGuid().ToString("N"))
        Dim user As String = Path.Combine(Path.GetTempPath(), "bjcomm_user_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(user)
        Dim peerPort As Integer = FreePort()
        Dim jobs As New JobPort(robot, IPAddress.Loopback, peerPort)
        Dim job1(511) As Byte
        job1(4) = 1 : job1(8) = 1 : job1(100) = 7
        Directory.CreateDirectory(Path.GetDirectoryName(jobs.JobFile(1)))
        File.WriteAllBytes(jobs.JobFile(1), job1)
        Dim log As New Concurrent.ConcurrentQueue(Of String)
        jobs.Log = AddressOf log.Enqueue
        jobs.Start()
        ' The line: the controller's bytes pass through, byte 100 of the job's first frame flipped (it follows
        ' the list: ACK, control frame, one list block, END; then ACK, ACK).
        Const GARBLED As Integer = 3 + 262 + 262 + 3 + 3 + 3 + 100
        Dim line As New TcpListener(IPAddress.Loopback, 0)
        line.Start()
        Dim pass As Task = Task.Run(Sub()
                                        Try
                                            Using host As TcpClient = line.AcceptTcpClient(), peer As New TcpClient("127.0.0.1", peerPort)
                                                Dim up As Task = host.GetStream().CopyToAsync(peer.GetStream())
                                                Dim b(0) As Byte, n As Integer = 0
                                                Do While peer.GetStream().Read(b, 0, 1) = 1
                                                    If n = GARBLED Then b(0) = CByte(b(0) Xor 1)
                                                    host.GetStream().Write(b, 0, 1)
                                                    n += 1
                                                Loop
                                            End Using
                                        Catch ex As Exception
                                        End Try
                                    End Sub)
        Dim restore As Action = UseJobPort(CType(line.LocalEndpoint, IPEndPoint).Port)
        Dim tm As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToArray()
                                    If TypeOf f Is FrmInpJob Then
                                        GetType(FrmInpJob).GetMethod("TextBox1_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {CType(f, FrmInpJob).TextBox1, New KeyEventArgs(Keys.Enter)})
                                    ElseIf f.GetType().Name = "MessageBoxForm" Then
                                        f.DialogResult = DialogResult.OK
                                    End If
                                Next
                            End Sub
        Try
            tm.Start()
            Using comm As New FrmJobComm With {.JobPath = user, .RbtNo = 0, .ProcType = 0, .JobNo = "1"}
                Assert.Equal(DialogResult.Cancel, comm.ShowDialog())
            End Using
            Assert.False(File.Exists(Path.Combine(user, "BD000", "J-01.RBT")))
            ' The controller got the program's quit instead of an ACK: it sent nothing more.
            Assert.Contains("job list: 1", log)
            Assert.DoesNotContain(log, Function(l) l.StartsWith("job 1 sent"))
        Finally
            tm.Stop()
            tm.Dispose()
            jobs.Stop()
            line.Stop()
            restore()
            Directory.Delete(robot, True)
            Directory.Delete(user, True)
        End Try
    End Sub

    ''' <summary>Sends one request (UTF-8, NUL-terminated) and returns the reply without its NUL, pumping the UI meanwhile.
    ''' With split, the first split bytes go out, then the rest 300 ms later.</summary>
    Private Shared Function Ask(request As String, Optional split As Integer = 0) As String
        Dim task As Task(Of String) = Task.Run(
            Function()
                ' The server closes its listener after each answer and listens anew: a connection
                ' made in between is refused or reset before the request is read, so it is retried.
                For i As Integer = 1 To 50
                    Try
                        Using c As New TcpClient("127.0.0.1", 65000)
                            Dim s As NetworkStream = c.GetStream()
                            Dim b() As Byte = Encoding.UTF8.GetBytes(request & vbNullChar)
                            s.Write(b, 0, split)
                            If split > 0 Then Threading.Thread.Sleep(300)
                            s.Write(b, split, b.Length - split)
                            Dim reply As New MemoryStream
                            Dim buf(1023) As Byte
                            Do
                                Dim n As Integer = s.Read(buf, 0, buf.Length)
                                If n <= 0 Then Exit Do
                                reply.Write(buf, 0, n)
                                If buf(n - 1) = 0 Then Exit Do
                            Loop
                            If reply.Length > 0 Then Return Encoding.UTF8.GetString(reply.ToArray()).TrimEnd(ChrW(0))
                        End Using
                    Catch ex As Exception When i < 50 AndAlso (TypeOf ex Is SocketException OrElse TypeOf ex Is IOException)
                    End Try
                    Threading.Thread.Sleep(100)
                Next
                Return ""
            End Function)
        Dim t As DateTime = Now
        Do Until task.IsCompleted OrElse (Now - t).TotalSeconds > 30
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return task.Result
    End Function

    ' Runs after the emulator test (xunit's order follows the names): when the command server had
    ' run before it, the emulator's link was sometimes cut under Mono (cause not found).
    ''' <summary>
    ''' The launcher's Command Server (its window waits while the requests are answered): a job CSV is converted
    ''' into the request's folder and its path answered; one with a step the definitions don't know and a speed
    ''' that is no number answers a syntax error and writes no job; other errors come back as NG too.
    ''' </summary>
    <Fact>
    Public Sub CommandServerAnswersJobFile2BinaryWithOkAndAnRbt()
        Init()
        StartProgram(False)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "bcomm_cmd_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim csv As String = Path.Combine(folder, "job5.csv"), bad As String = Path.Combine(folder, "job30.csv")
        Dim point As String = "POINT,,P,1,,,SP,000,X,500.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"
        File.WriteAllLines(csv, {"Job,5,[JOB5],World,1,Tool,1,Area,0,Step,3,2024-01-01,12:00,Axis,M---------,System,W,G-STD",
                                 "MOVE,POINT,V,F2,P,1", "WAITTIME,,,1.5,SEC,", "ENDJOB,", point})
        File.WriteAllLines(bad, {"Job,30,[JOB30],World,1,Tool,1,Area,0,Step,2,2024-01-01,12:00,Axis,M---------,System,W,G-STD",
                                 "MOOVE,POINT,V,abc,P,1", "ENDJOB,", point})
        Dim replies As New List(Of String)
        Answer(Of frmRemoteCmdSrv)(Sub(srv)
                                       Try
                                           replies.Add(Ask("JobFile2Binary," & csv & "," & folder))
                                           replies.Add(Ask("JobFile2Binary," & bad & "," & folder))
                                           replies.Add(Ask("JobFile2Binary," & Path.Combine(folder, "none.csv") & "," & folder))
                                           replies.Add(Ask("Hello"))
                                           replies.Add(Ask("JobFile2Binary," & Path.Combine(folder, "none.csv") & "," & folder, 20))
                                       Finally
                                           srv.Close()
                                       End Try
                                   End Sub)
        frmControl.Instance.Show()
        Try
            frmControl.Instance.btnCmdSrv.PerformClick()
            Assert.StartsWith("OK,", replies(0))
            Dim rbt As String = replies(0).Substring(3).Replace("\"c, "/"c)
            Assert.True(File.Exists(rbt), rbt)
            Assert.EndsWith(".RBT", rbt, StringComparison.OrdinalIgnoreCase)
            Assert.Equal("NG,Syntax error", replies(1))
            Assert.False(File.Exists(Path.Combine(folder, "BD000", "J-1E.RBT")))
            ' The server listens again after each answer.
            Assert.Equal("NG,File not found", replies(2))
            Assert.Equal("NG,Invalid command", replies(3))
            ' A request that arrives in two pieces is answered once whole.
            Assert.Equal("NG,File not found", replies(4))
        Finally
            frmControl.Instance.Close()
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' The command server converts in robot 1's work folder, where the job editor works and the emulator starts.
    ''' Robot 1's job folder checked in the launcher, the cell built from it (Robot/Work) and shown in the view, robot
    ''' 1's job editor open: the launcher's Command Server is refused with the editor's message. The editor closed, the
    ''' server answers a request into a folder of its own; then the view's Tools > Emulator, Start, Stop: the user's
    ''' job folder keeps its job and has not the request's.
    ''' </summary>
    <Fact>
    Public Sub CommandServerIsRefusedBesideAJobEditorAndLeavesTheViewsEmulatorTheUsersJobs()
        Init()
        Dim jobs As String = IO.Path.Combine(IO.Path.GetTempPath(), "bridavel-emu-" & Guid.NewGuid().ToString("N"))
        MakeEmulatorJobs(jobs)
        Dim out As String = jobs & "-out"
        Directory.CreateDirectory(out)
        Dim csv As String = Path.Combine(out, "job47.csv")
        File.WriteAllLines(csv, {"Job,47,[JOB47],World,1,Tool,1,Area,0,Step,2,2024-01-01,12:00,Axis,----------,System,W,G-STD", "WAITTIME,,,1.0,SEC,", "ENDJOB,"})
        Dim restore As Action = UseRobot1("127.0.0.1", 3010, 3012)
        Dim emu As frmEmulator = frmEmulator.Instance
        Try
            OpenCell(jobs)
            Dim launcher As frmControl = frmControl.Instance
            launcher.btnJobEdit1.PerformClick()
            Assert.True(ClsEditorMgr.Instance(0))
            Dim said As String = Nothing
            Answer(Of Form)(Sub(m)
                                said = CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m))
                                m.Close()
                            End Sub, "MessageBoxForm")
            launcher.btnCmdSrv.PerformClick()
            Assert.Equal("Close the job editors first.", said)
            Assert.False(frmRemoteCmdSrv.Instance.Visible)

            CloseEditor()
            Dim reply As String = Nothing
            Answer(Of frmRemoteCmdSrv)(Sub(srv)
                                           Try
                                               reply = Ask("JobFile2Binary," & csv & "," & out)
                                           Finally
                                               srv.Close()
                                           End Try
                                       End Sub)
            launcher.btnCmdSrv.PerformClick()
            Assert.StartsWith("OK,", reply)

            frmView.Instance.ToolStripMenuItem_EmulatorExe.PerformClick()
            emu._chk_R1.Checked = True
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")     ' the robot's soft limits: keep the settings
            emu.ButtonStart.PerformClick()
            Assert.Equal({0}, emu.RunningRobotNoList.ToArray())
            Answer(Of frmMsgBox)(Sub(b) b.BtnYes.PerformClick())
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")     ' the machine data's soft limits: keep the settings
            emu.ButtonStop.PerformClick()
            Dim jf As New ClsJobFile
            Assert.True(File.Exists(Path.Combine(jobs, jf.JobDirName(1), jf.JobFileName(1))))
            Assert.False(File.Exists(Path.Combine(jobs, jf.JobDirName(47), jf.JobFileName(47))))
        Finally
            CloseEditor()
            CloseEmulatorCell(jobs, restore)
            Directory.Delete(out, True)
        End Try
    End Sub

End Class
