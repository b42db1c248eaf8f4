Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports Bridavel
Imports Xunit

''' <summary>The set-up the test classes share: the program's start, job folders and the job editor, settings and files, the robot link, the answers to its windows.</summary>
Public Module TestProgram

    ''' <summary>The program as it starts: its folder, its globals, an English culture and (JobDefine) the English job definitions.</summary>
    Public Sub StartProgram(Optional JobDefine As Boolean = True)
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        If g_RegData Is Nothing Then Bridavel.My.MyApplication.InitializeGlobals()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        If JobDefine Then Assert.True(ClsJobDefine.Instance.ReadJobDef(".\JobDefine_US.xlsx"))
    End Sub

    ''' <summary>The program's text job import of the job CSV Lines into the job folder Folder (made here); returns the job's number.</summary>
    Public Function ImportJob(Folder As String, Lines As IEnumerable(Of String)) As Integer
        Directory.CreateDirectory(Folder)
        Dim Csv As String = Path.Combine(Folder, "job1.csv")
        File.WriteAllLines(Csv, Lines)
        Dim Rbt As String = "", JobNo As Integer
        Assert.Equal(ClsTextJobInp.CnvErrCode.None, New ClsTextJobInp(0).TextJobInport(Csv, Folder, Rbt, JobNo, False))
        File.Delete(Csv)
        Return JobNo
    End Function

    ''' <summary>Job JobNo of the job folder Folder, read as the editor reads it (the folder's job list, the job's header and steps).</summary>
    Public Function ReadJob(Folder As String, JobNo As Integer) As ClsJobFile
        Dim Job As New ClsJobFile, List As New DataTable
        For i As Integer = 0 To 6
            List.Columns.Add()
        Next
        Job.JobList(Folder, List)
        Dim RbtFile As String = Path.Combine(Folder, Job.JobDirName(JobNo), Job.JobFileName(JobNo))
        Assert.True(Job.CrtHeaderInfo(RbtFile) AndAlso Job.TextProc(RbtFile))
        Return Job
    End Function

    ''' <summary>Closes robot 1's job editor.</summary>
    Public Sub CloseEditor()
        Dim mgr As ClsEditorMgr = ClsEditorMgr.Instance
        If Not mgr(0) Then Return
        mgr.EditMain(0).Close()
        mgr.EditMain(0).Dispose()
        mgr(0) = False
    End Sub

    ''' <summary>
    ''' The program started with a model open: its robot settings exist, and its work folder TMP where the
    ''' limits read from the robot are written back with them (TMP\model1.INI).
    ''' </summary>
    Public Sub StartWithModel()
        If g_RegData Is Nothing Then Bridavel.My.MyApplication.InitializeGlobals()
        Dim title As String = Bridavel.My.Application.Info.Title
        If GetAllSettings(title, "ROBOT") Is Nothing Then SaveSetting(title, "ROBOT", "LayerIndex0", "0")
        Directory.CreateDirectory(Path.Combine(Bridavel.My.Application.Info.DirectoryPath, "TMP"))
    End Sub

    ''' <summary>
    ''' Robot 1's job for the emulator in Folder, imported as the program imports a text job: from P1 a weld of
    ''' 100 mm at 200 cm/min (3 s), a move of 300 mm at 900 cm/min (2 s), a wait of 1 s. And the controller's
    ''' system files: the machine data BDC30\J-50.RBT (header + constants) with soft limits ±170.01 (constants
    ''' 351-380) as the emulator reports them, and the environment BDC70\J-38.RBT (its areas' size in the header), dated;
    ''' the program's limits of robot 1 are set to match. Job: the job CSV's lines instead of that job.
    ''' </summary>
    Public Sub MakeEmulatorJobs(Folder As String, Optional Job() As String = Nothing)
        StartProgram()
        Dim Pt As String = "POINT,,P,{0},,,SP,000,X,{1},Y,{2},Z,500.00,A,0.00,B,-90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"
        ImportJob(Folder, If(Job, {"Job,1,[JOB1],World,1,Tool,1,Area,0,Step,7,2024-01-01,12:00,Axis,M---------,System,W,G-STD", "EXSMOVE,POINT,V,F2,P,1",
            "WELD,SET,,150,A,,,20.0,V,,Speed,300,,0.0,S,,Supply,1", "EXSMOVE,POINT,V,200,P,2", "WELDEND,,,120,A,,,18.0,V,,,0.5,S,,CorrClear,0,Supply,1",
            "EXSMOVE,POINT,V,900,P,3", "WAITTIME,,,1.0,SEC,", "ENDJOB,",
            String.Format(Pt, 1, "1000.00", "0.00"), String.Format(Pt, 2, "1100.00", "0.00"), String.Format(Pt, 3, "1100.00", "300.00")}))
        Directory.CreateDirectory(Path.Combine(Folder, "BDC30"))
        Directory.CreateDirectory(Path.Combine(Folder, "BDC70"))
        Dim env(12287) As Byte, md(8447) As Byte
        env(4) = 47 : env(6) = 66
        Text.Encoding.ASCII.GetBytes("202401011200").CopyTo(env, 78)
        Text.Encoding.ASCII.GetBytes("202401011200").CopyTo(md, 78)
        File.WriteAllBytes(Path.Combine(Folder, "BDC70", "J-38.RBT"), env)
        For i As Integer = 0 To 5
            BitConverter.GetBytes(-17001).CopyTo(md, 256 + (350 + i * 2) * 4)
            BitConverter.GetBytes(17001).CopyTo(md, 256 + (351 + i * 2) * 4)
        Next
        File.WriteAllBytes(Path.Combine(Folder, "BDC30", "J-50.RBT"), md)
        For i As Integer = 0 To 8
            g_RobotAttribute(0, i).min = If(i < 6, -170, 0) : g_RobotAttribute(0, i).max = If(i < 6, 170, 0)
        Next
        For i As Integer = 0 To 5
            g_PositionerAttribute(0, i).min = 0 : g_PositionerAttribute(0, i).max = 0
        Next
    End Sub

    ''' <summary>A file of the tests' Data folder.</summary>
    Public Function DataFile(name As String, <CallerFilePath> Optional source As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(source), "Data", name)
    End Function

    ''' <summary>A TCP port of this machine that nothing listens on.</summary>
    Public Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    ''' <summary>
    ''' True once 127.0.0.1:port listens (Linux's socket table; Mono's GetActiveTcpListeners also lists the
    ''' port while an earlier run's connection is in TIME_WAIT).
    ''' </summary>
    Public Function Listening(port As Integer) As Boolean
        Dim local As String = "0100007F:" & port.ToString("X4") & " 00000000:0000 0A"
        Return File.ReadAllLines("/proc/net/tcp").Any(Function(l) l.Contains(local))
    End Function

    ''' <summary>Points robot 1's links at ip (remote port, monitor stream over UDP); returns what restores the settings.</summary>
    Public Function UseRobot1(ip As String, port As Integer, udp As Integer) As Action
        Dim r As RegData = g_RegData
        Dim old = (r.RobotIPAddr(0), r.RobotPort(0), r.UdpPort(0), r.RobotConnect(0), r.RobotConnect(1), r.RobotRecvCommType(0), r.RemoteMode)
        r.RobotIPAddr(0) = ip
        r.RobotPort(0) = port.ToString()
        r.UdpPort(0) = udp.ToString()
        r.RobotConnect(0) = "True"
        r.RobotConnect(1) = "True"
        r.RobotRecvCommType(0) = RobotRecvCommTypeEnum.UDP
        r.RemoteMode = "False"
        Return Sub()
                   r.RobotIPAddr(0) = old.Item1
                   r.RobotPort(0) = old.Item2
                   r.UdpPort(0) = old.Item3
                   r.RobotConnect(0) = old.Item4
                   r.RobotConnect(1) = old.Item5
                   r.RobotRecvCommType(0) = old.Item6
                   r.RemoteMode = old.Item7
               End Sub
    End Function

    ''' <summary>Registered equipment: supply 1 with a current/feed table, CO2, 1.2 mm wire, 15 mm extension.</summary>
    Public Sub RegisterEquipment()
        With FacilitiesInformationSettingData.Instance
            .FacilitiesName = "Cell 1"
            .WeldingRobot = 1
            .PowerSupply = 0
            .WireMaterial = 0
            .WireDiameter = 0
            .WeldingMethod1 = 0
            .WireExtension1 = 0
            Dim currents() As String = {"100", "150", "200", "250", "300", "350", "400"}
            Dim feeds() As String = {"3", "4.5", "6", "7.5", "9", "10.5", "12"}
            For i As Integer = 0 To 6
                .ListPowerSupplySettings(0).Current(i) = currents(i)
                .ListPowerSupplySettings(0).Feed(i) = feeds(i)
            Next
        End With
    End Sub

    ''' <summary>The first modal window of type T (and of the type name TypeName, if given), once shown, is answered by Act.</summary>
    Public Function Answer(Of T As Form)(Act As Action(Of T), Optional TypeName As String = Nothing) As Timer
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso (TypeName Is Nothing OrElse x.GetType().Name = TypeName))
                                If f Is Nothing Then Return
                                tm.Stop()
                                tm.Dispose()
                                Act(f)
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>Saves the model editor's package Tch from its toolbar, closes the editor and opens the package in the 3D view, the live loop off.</summary>
    Public Function SaveAndView(Make As frmMake, Tch As String) As frmView
        Make._tlsb_Save.PerformClick()
        Make.UnderEdit = False
        Make.Close()
        g_ModelPath.ZipPath = Tch
        Assert.True(frmView.Instance.ShowParts(False, Tch, "", True))
        frmView.Instance.m_bRender = False
        Return frmView.Instance
    End Function

End Module

''' <summary>A test class whose tests change the program's settings and make files: after each test the settings are put back and the files deleted.</summary>
Public MustInherit Class SettingsPutBack
    Implements IDisposable

    Private Shared ReadOnly SECTIONS() As String = {"COMMON", "ROBOT", "WORK", "WINDOWPOS"}
    Private ReadOnly m_Temp As New List(Of String)
    Private ReadOnly m_Settings As New Dictionary(Of String, String(,))
    Private ReadOnly m_Prefix As String

    ''' <summary>Starts the program (StartProgram) and keeps its settings; the temporary files' names begin with prefix.</summary>
    Protected Sub New(prefix As String, JobDefine As Boolean)
        StartProgram(JobDefine)
        m_Prefix = prefix
        For Each s As String In SECTIONS
            m_Settings(s) = GetAllSettings(Bridavel.My.Application.Info.Title, s)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim title As String = Bridavel.My.Application.Info.Title
        For Each s As String In SECTIONS
            Dim was As String(,) = m_Settings(s), now As String(,) = GetAllSettings(title, s)
            Dim old As New Dictionary(Of String, String)
            For i As Integer = 0 To If(was Is Nothing, -1, was.GetUpperBound(0))
                old(was(i, 0)) = was(i, 1)
                SaveSetting(title, s, was(i, 0), was(i, 1))
            Next
            For i As Integer = 0 To If(now Is Nothing, -1, now.GetUpperBound(0))
                If Not old.ContainsKey(now(i, 0)) Then DeleteSetting(title, s, now(i, 0))
            Next
        Next
        For Each p As String In m_Temp
            If File.Exists(p) Then File.Delete(p)
            If Directory.Exists(p) Then Directory.Delete(p, True)
        Next
    End Sub

    ''' <summary>A new temporary file or folder name (ext may be ""), deleted after the test.</summary>
    Protected Function TempFile(ext As String) As String
        Dim p As String = Path.Combine(Path.GetTempPath(), m_Prefix & Guid.NewGuid().ToString("N") & ext)
        m_Temp.Add(p)
        Return p
    End Function

End Class
