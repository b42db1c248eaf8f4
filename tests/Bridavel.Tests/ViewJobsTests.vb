Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Xunit

''' <summary>
''' More jobs of the 3D view, each as its menu, the job editor, the settings or the robot link starts
''' it: tool change, torch rulers, cable curve, cone marks of the open job, the job-mode switch, the
''' touch-search simulation, the automatic approach on a weld edge, following the robot controller.
''' Needs a display (xvfb-run) and MONO_IOMAP=all. Data: Data\robot.txt, Data\work.txt (see
''' ViewTests); settings and files changed here are put back afterwards.
''' </summary>
<Collection("Bridavel")>
Public Class ViewJobsTests
    Inherits SettingsPutBack

    Public Sub New()
        MyBase.New("bview2_", False)
    End Sub

    ''' <summary>
    ''' Converts the test robot (with lines added before the line starting with before) and work
    ''' into a package and opens it in the view, the live loop off: the test poses the robot itself.
    ''' </summary>
    Private Function OpenCell(Optional before As String = "", Optional extraRobotLines() As String = Nothing) As Bridavel.frmView
        Dim robot As String = DataFile("robot.txt")
        If extraRobotLines IsNot Nothing Then
            Dim lines As New List(Of String)(File.ReadAllLines(robot))
            lines.InsertRange(lines.FindIndex(Function(l) l.StartsWith(before)), extraRobotLines)
            robot = TempFile(".txt")
            File.WriteAllLines(robot, lines)
        End If
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(robot, DataFile("work.txt"), TempFile(".TCH")))
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Return v
    End Function

    Private Const BOX_TRIANGLES As String = "20,1,2,0,3,2,1,6,5,4,6,7,5,4,1,0,4,5,1,3,6,2,7,6,3,2,4,0,6,4,2,5,3,1,5,7,3,-1"

    ''' <summary>A part header of the robot file (axis, kind, position fields 13-15) and its box.</summary>
    Private Shared Function Part(header As String, x0 As Integer, y0 As Integer, z0 As Integer, x1 As Integer, y1 As Integer, z1 As Integer) As String()
        Dim v As New List(Of String) From {"21"}
        For Each y As Integer In {y0, y1}
            For Each z As Integer In {z0, z1}
                For Each x As Integer In {x0, x1}
                    v.AddRange({x.ToString, y.ToString, z.ToString})
                Next
            Next
        Next
        Dim fields As New List(Of String)(header.Split(","c))
        Do While fields.Count < 48
            fields.Add("0")
        Loop
        Return {String.Join(",", fields), String.Join(",", v), BOX_TRIANGLES}
    End Function

    Private Shared Sub Pose(v As Bridavel.frmView, ParamArray q() As Single)
        For i As Integer = 0 To 5
            Bridavel.g_RobotPosition(0, i) = q(i)
        Next
        v.animationExe(True, True, False)
    End Sub

    Private Shared Function Kinematic() As Bridavel.CKinematic
        Return CType(Bridavel.g_RobotKinematic(0, Bridavel.enKinematic.Current), Bridavel.CKinematic)
    End Function

    Private Shared Function Origin(t As Transformation) As Point3D
        Return New Point3D(t.Matrix(0, 3), t.Matrix(1, 3), t.Matrix(2, 3))
    End Function

    ''' <summary>A job folder of robot 1 with one job (text import): a straight move to P1 (1100, 0, 700), torch down.</summary>
    Private Function JobFolder() As String
        Assert.True(Bridavel.ClsJobDefine.Instance.ReadJobDef(".\JobDefine_US.xlsx"))
        Dim folder As String = TempFile("")
        ImportJob(folder, {"Job,1,[JOB1],World,1,Tool,1,Area,0,Step,2,2024-01-01,12:00,Axis,M---------,System,W,G-STD",
            "EXSMOVE,POINT,V,F2,P,1", "ENDJOB,",
            "POINT,,P,1,,,SP,000,X,1100.00,Y,0.00,Z,700.00,A,0.00,B,-90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"})
        Return folder
    End Function

    <Fact>
    Public Sub WorkFileOfThreePartsShowsEachPartWithItsOwnNameAndColour()
        ' the test work (Plate, Web) and a rib behind the web
        Dim work As String = TempFile(".txt")
        File.WriteAllLines(work, File.ReadAllLines(DataFile("work.txt")).Concat(Part("0,Rib,0,0,0,C0A0A0,1.0", 1320, 500, -10, 1500, 700, 10)))
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), work, TempFile(".TCH")))
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        Try
            Dim parts = v.Model1.Blocks("1_0_0_0_0").Entities.OfType(Of Mesh)().
                Select(Function(m) CStr(m.EntityData).Split(","c)(1) & " " & (m.Color.ToArgb() And &HFFFFFF).ToString("X6"))
            Assert.Equal({"Plate A0A0C0", "Web A0C0A0", "Rib C0A0A0"}, parts)
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RobotFileOfThreeRobotsGivesEachRobotItsTorch()
        ' the test robot three times over, each with its own torch line
        Dim one() As String = File.ReadAllLines(DataFile("robot.txt"))
        Dim robot As String = TempFile(".txt")
        File.WriteAllLines(robot, one.Concat(one).Concat(one))
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(robot, DataFile("work.txt"), TempFile(".TCH")))
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        Try
            ' each robot's torch carries the robot of its torch line (field 22) and holds its wire (kind 14)
            For r As Integer = 0 To 2
                Dim torch As BlockReference = v.Model1.Blocks("0_" & r & "_6_6_0").Entities.OfType(Of BlockReference)().Single()
                Assert.Equal("0_" & r & "_7_31_0", torch.BlockName)
                Assert.Equal("SAMPLE-6G", CStr(torch.EntityData).Split(","c)(22))
                Assert.Single(v.Model1.Blocks(torch.BlockName).Entities.OfType(Of Mesh)().Where(Function(m) CStr(m.EntityData).Split(","c)(3) = "14"))
            Next
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LayerMenuShowsAndHidesAPartOnLayerTwo()
        ' a rib on layer 2 (field 7), the layer off when the view opens
        Bridavel.g_RegData.LayerIndex(1) = False
        Dim work As String = TempFile(".txt")
        File.WriteAllLines(work, File.ReadAllLines(DataFile("work.txt")).Concat(Part("0,Rib,0,0,0,C0A0A0,1.0,2", 1320, 500, -10, 1500, 700, 10)))
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), work, TempFile(".TCH")))
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        Try
            Dim rib As Mesh = v.Model1.Blocks("1_0_0_0_0").Entities.OfType(Of Mesh)().Single(Function(m) CStr(m.EntityData).Split(","c)(1) = "Rib")
            Assert.False(rib.Visible)
            ' Layer > Layer 2, twice
            v._mnSubLayer_1.PerformClick()
            Assert.True(v._mnSubLayer_1.Checked)
            Assert.True(rib.Visible)
            v._mnSubLayer_1.PerformClick()
            Assert.False(v._mnSubLayer_1.Checked)
            Assert.False(rib.Visible)
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WorkFileWithAMistypedNumberIsRefusedWithAMessage()
        ' the test work with a letter O for a zero in its first vertex
        Dim lines() As String = File.ReadAllLines(DataFile("work.txt"))
        Dim i As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("21,"))
        lines(i) = "21,9O0" & lines(i).Substring(lines(i).IndexOf(","c, 3))
        Dim work As String = TempFile(".txt")
        File.WriteAllLines(work, lines)
        Dim tch As String = TempFile(".TCH")
        Dim told As Boolean = False
        Dim tm As Timer = Answer(Of Bridavel.frmMsgBox)(Sub(b)
                                                             told = True
                                                             b.BtnOK.PerformClick()
                                                         End Sub)
        Try
            Assert.False(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), work, tch))
            Assert.True(told)
            Assert.False(File.Exists(tch))
        Finally
            tm.Dispose()
            Bridavel.frmView.Instance.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ToolMenuChangesTheRobotsTool()
        ' a second torch on the sixth axis: tool 2 (field 20)
        Dim v As Bridavel.frmView = OpenCell("###RobotInfo###", Part("0,Torch2,7,4,31,808080,1.0,0,1,0,0,0,1,1100,1100,0,1,0,0,0,1", 900, 1090, -10, 1100, 1110, 10))
        Try
            ' the menu offers the tools of the cell, no others
            Assert.True(v._mnSubTool_RB1.Enabled)
            Assert.False(v._mnSubTool_RB2.Enabled)
            Assert.True(v._mnSubTool_RB1_Tool2.Enabled)
            Assert.False(v._mnSubTool_RB1_Tool3.Enabled)
            v._mnSubTool_RB1_Tool1.PerformClick()
            Assert.True(v._mnSubTool_RB1_Tool1.Checked)

            v._mnSubTool_RB1_Tool2.PerformClick()
            Assert.Equal(1, Bridavel.g_ToolNo(0))
            Assert.True(v._mnSubTool_RB1_Tool2.Checked)
            Assert.False(v._mnSubTool_RB1_Tool1.Checked)
            ' only the chosen torch is shown
            Dim torches = v.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of BlockReference)()).
                Where(Function(r) r.EntityData IsNot Nothing AndAlso CStr(r.EntityData).Split(","c)(3) = "4").ToList()
            Assert.Equal(2, torches.Count)
            For Each r As BlockReference In torches
                Assert.Equal(CStr(r.EntityData).Split(","c)(20) = "1", r.Visible)
            Next
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RulerSitsOnTheToolPointAndFollowsTheRobot()
        Dim v As Bridavel.frmView = OpenCell()
        Try
            ' what the settings' torch projection lengths call
            v.RulerCreateMain()
            Dim ruler As BlockReference = v.Model1.Entities.OfType(Of BlockReference)().Single(Function(r) r.BlockName = "0_0_0_32_0")
            Assert.NotEmpty(v.Model1.Blocks(ruler.BlockName).Entities)
            Dim k As Bridavel.CKinematic = Kinematic()
            For Each q() As Single In {New Single() {0, 0, 0, 0, 0, 0}, New Single() {30, 20, 10, 40, 50, 60}}
                Pose(v, q)
                Dim o As Point3D = Origin(ruler.Transformation)
                Assert.Equal(k.X * 1000, o.X, 3)
                Assert.Equal(k.Y * 1000, o.Y, 3)
                Assert.Equal(k.Z * 1000, o.Z, 3)
            Next
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CableCurveRunsFromTheUpperArmAndTurnsWithTheWrist()
        ' two parts on the upper arm, 100 mm above the axis of J4 (Z 1100)
        Dim ends As New List(Of String)(Part("0,CableS,4,0,3,808080,1.0,0,1,0,0,0,1,250,1200,0", 245, 1195, -5, 255, 1205, 5))
        ends.AddRange(Part("0,CableE,4,0,3,808080,1.0,0,1,0,0,0,1,750,1200,0", 745, 1195, -5, 755, 1205, 5))
        OpenCell("0,J4,", ends.ToArray()).Close()
        ' the robot model marks them as the cable's start and end (kinds 45, 46), saved by the model editor
        Dim tch As String = Bridavel.g_ModelPath.ZipPath
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        For Each e As Entity In mk.Model1.Blocks.SelectMany(Function(b) b.Entities).OfType(Of Mesh)().ToList()
            Dim d() As String = CStr(e.EntityData).Split(","c)
            If d(1) = "CableS" Then d(3) = "45"
            If d(1) = "CableE" Then d(3) = "46"
            e.EntityData = String.Join(",", d)
        Next
        Dim v As Bridavel.frmView = SaveAndView(mk, tch)
        Try
            ' Settings, "cable" on: the curve hangs in the upper arm's block from start to end
            Bridavel.g_RegData.DisplayCable = "True"
            v.UpdateCableCurve(True)
            Dim arm As Block = v.Model1.Blocks.First(Function(b) b.Name.StartsWith("0_0_") AndAlso b.Name.Split("_"c)(3) = "3")
            Dim c As Curve = Assert.Single(arm.Entities.OfType(Of Curve)())
            Assert.True(c.StartPoint.DistanceTo(New Point3D(250, 0, 1200)) < 0.001)
            Assert.True(c.EndPoint.DistanceTo(New Point3D(750, 0, 1200)) < 0.001)
            ' J4 at 90°: the end turns about the axis of J4, the start stays
            Pose(v, 0, 0, 0, 90, 0, 0)
            v.UpdateCableCurve(False)
            c = Assert.Single(arm.Entities.OfType(Of Curve)())
            Assert.True(c.StartPoint.DistanceTo(New Point3D(250, 0, 1200)) < 0.001)
            Assert.True(c.EndPoint.DistanceTo(New Point3D(750, -100, 1100)) < 0.001)
            ' cable off: no curve
            Bridavel.g_RegData.DisplayCable = "False"
            v.UpdateCableCurve(True)
            Assert.Empty(arm.Entities.OfType(Of Curve)())
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ConeMarksShowTheOpenJobsPointsAndTheMenuHidesThem()
        Dim v As Bridavel.frmView = OpenCell()
        Dim mgr As Bridavel.ClsEditorMgr = Bridavel.ClsEditorMgr.Instance
        Assert.Equal(0, mgr.EditorStart(0, JobFolder()))
        Dim frm As Bridavel.FrmMain = mgr.EditMain(0)
        Try
            ' the job opened in the editor: a cone at its point, the tip at the point, torch down
            Assert.True(frm.OpenJob(0))
            UnansweredBoxes.LetTimersRun(500)
            Dim cone As ConicalBar = Assert.Single(v.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of ConicalBar)()))
            Assert.True(cone.Visible)
            Assert.Equal(1100, (cone.BoxMin.X + cone.BoxMax.X) / 2, 3)
            Assert.Equal(700, cone.BoxMin.Z, 3)
            Assert.Equal(725, cone.BoxMax.Z, 3)
            ' Display > Cone Marks > R1
            v.ConeMarkMenuItemR1.PerformClick()
            Assert.False(cone.Visible)
        Finally
            CloseEditor()
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub JobModeSwitchGoesFromTheEmulatorToTheJobEditorAndBack()
        ' the launcher: robot 1's job folder, checked for the emulator
        Dim launcher As Bridavel.frmControl = Bridavel.frmControl.Instance
        Dim shown As Boolean = launcher.Visible
        launcher.Show()
        Dim oldFolder As String = launcher.txtJob1.Text, oldCheck As Boolean = launcher.chkJob1.Checked
        launcher.txtJob1.Text = JobFolder()
        launcher.chkJob1.Checked = True
        Dim ini As String = Path.GetFullPath("JobEditor.ini")
        Dim iniText As String = File.ReadAllText(ini)
        Dim v As Bridavel.frmView = OpenCell()
        Dim mgr As Bridavel.ClsEditorMgr = Bridavel.ClsEditorMgr.Instance
        Try
            ' Tools > Emulator: the switch shows the emulator's side
            v.ToolStripMenuItem_EmulatorExe.PerformClick()
            Assert.True(Bridavel.frmEmulator.Instance.Visible)
            Assert.True(v.JobModeSw.Visible)
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.Emulate, v.JobModeSw.Mode)

            ' a click on the switch: the robot's job editor opens on its folder, the emulator waits,
            ' and the editor's link points at the emulator's job port
            File.WriteAllText(ini, "[COMM_1]" & vbCrLf & "IP=10.0.0.9" & vbCrLf & "Port=1" & vbCrLf)
            Toggle(v)
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.JobEdit, v.JobModeSw.Mode)
            Assert.True(mgr(0))
            Assert.False(Bridavel.frmEmulator.Instance.ButtonStart.Enabled)
            Dim cj As New Bridavel.ClsJobEditCmm
            Assert.Equal("127.0.0.1", cj.ReadIniStr("COMM_1", "IP", "", ".\JobEditor.ini"))
            Assert.Equal("3011", cj.ReadIniStr("COMM_1", "Port", "", ".\JobEditor.ini"))

            ' and back: the emulator can start again
            Toggle(v)
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.Emulate, v.JobModeSw.Mode)
            Assert.True(Bridavel.frmEmulator.Instance.ButtonStart.Enabled)
        Finally
            CloseEditor()
            Bridavel.frmEmulator.Instance.Close()
            v.Close()
            File.WriteAllText(ini, iniText)
            launcher.chkJob1.Checked = oldCheck
            launcher.txtJob1.Text = oldFolder
            If Not shown Then launcher.Hide()
        End Try
    End Sub

    ''' <summary>
    ''' Emulating, the launcher's Job Editor button answers as the view's menu does; the editor opened by the switch,
    ''' its job in a tab and the job's grid clicked, the switch back to the emulator: closing the Emulator window
    ''' returns to the editor with the job open.
    ''' </summary>
    <Fact>
    Public Sub ClosingTheEmulatorWindowReopensTheEditorsJobs()
        Dim launcher As Bridavel.frmControl = Bridavel.frmControl.Instance
        launcher.Show()
        launcher.txtJob1.Text = JobFolder()
        launcher.chkJob1.Checked = True
        Dim v As Bridavel.frmView = OpenCell()
        Dim mgr As Bridavel.ClsEditorMgr = Bridavel.ClsEditorMgr.Instance
        Try
            v.ToolStripMenuItem_EmulatorExe.PerformClick()
            Answer(Of Bridavel.frmMsgBox)(Sub(m) m.BtnOK.PerformClick())
            launcher.btnJobEdit1.PerformClick()
            Assert.False(mgr(0))
            Toggle(v)
            Dim frm As Bridavel.FrmMain = mgr.EditMain(0)
            Assert.True(frm.OpenJob(0))
            frm.TabControl1.TabPages(1).Controls(0).Focus()
            Toggle(v)
            v.ToolStripMenuItem_EmulatorExe.PerformClick()
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.JobEdit, v.JobModeSw.Mode)
            Assert.Equal(2, frm.TabControl1.TabPages.Count)
        Finally
            CloseEditor()
            Bridavel.frmEmulator.Instance.Close()
            v.Close()
            launcher.chkJob1.Checked = False
            launcher.txtJob1.Text = ""
            launcher.Hide()
        End Try
    End Sub

    ''' <summary>
    ''' The editor opened by the switch, its text list opened from the job list menu: the switch is off (a click leaves
    ''' the editor in job editing); the list closed, the switch answers and the editor is disabled while emulating.
    ''' </summary>
    <Fact>
    Public Sub JobModeSwitchIsOffWhileTheEditorsTextListIsOpen()
        Dim launcher As Bridavel.frmControl = Bridavel.frmControl.Instance
        launcher.Show()
        launcher.txtJob1.Text = JobFolder()
        launcher.chkJob1.Checked = True
        Dim v As Bridavel.frmView = OpenCell()
        Dim mgr As Bridavel.ClsEditorMgr = Bridavel.ClsEditorMgr.Instance
        Try
            v.ToolStripMenuItem_EmulatorExe.PerformClick()
            Toggle(v)
            Dim frm As Bridavel.FrmMain = mgr.EditMain(0)
            frm.ToolStripMenuItem_1_7.PerformClick()
            Toggle(v)
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.JobEdit, v.JobModeSw.Mode)
            Application.OpenForms.OfType(Of Bridavel.FrmJobTextList).Single().Close()
            Toggle(v)
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.Emulate, v.JobModeSw.Mode)
            Assert.False(frm.TabControl1.Enabled)
        Finally
            CloseEditor()
            Bridavel.frmEmulator.Instance.Close()
            v.Close()
            launcher.chkJob1.Checked = False
            launcher.txtJob1.Text = ""
            launcher.Hide()
        End Try
    End Sub

    ''' <summary>A click on the switch's toggle picture.</summary>
    Private Shared Sub Toggle(v As Bridavel.frmView)
        Dim pic As System.Windows.Forms.Control = v.JobModeSw.ToggleSw.PictureBox1
        GetType(System.Windows.Forms.Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pic, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub SearchShiftTouchesThePlateBelowTheTorch()
        Dim v As Bridavel.frmView = OpenCell()
        Try
            ' torch pointing down, 200 mm above the plate (its top at Z 500)
            Dim k As Bridavel.CKinematic = Kinematic()
            k.X = 1.1 : k.Y = 0 : k.Z = 0.7 : k.a = 0 : k.b = -90 : k.c = 0
            Assert.True(k.Cbtop(True))
            Pose(v, k.angle.Select(Function(x) CSng(x)).ToArray())
            ' one-direction search straight down: speed, 5 mm back-off, 800 mm range
            Dim dirv() As Double = {0, 0, -1}
            Dim detect(2) As Double, base(5) As Double, sp As Integer
            Assert.True(New Bridavel.ClsSearchShift().SrcShiftExec(0, Bridavel.enSerachType.VerDown, {50, 5, 800}, dirv, detect, sp, base))
            ' the wire touched the plate 200 mm down (0.1 mm steps); the robot stands 5 mm back from it
            Assert.InRange(detect(0), 199.9, 200.1)
            Assert.Equal(1100, base(0), 3)
            Assert.Equal(0, base(1), 3)
            Assert.InRange(base(2), 504.8, 505.1)
            Assert.Equal(base(2), k.Z * 1000, 3)
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ApproachOnATJointSeamBisectsPlateAndWeb()
        Dim v As Bridavel.frmView = OpenCell()
        Try
            ' the seam where the web stands on the plate, as a weld line of the work
            Dim seam As New Line(New Point3D(1300, -200, 500), New Point3D(1300, 200, 500))
            Dim d() As String = Bridavel.mdModelCommon.iniEntitydata(Bridavel.enKind.weldLine).Split(","c)
            d(19) = "W1"
            seam.EntityData = String.Join(",", d)
            v.Model1.Blocks("1_0_0_0_0").Entities.Add(seam)
            Dim lines As New List(Of Entity), blocks As New List(Of Block)
            Assert.True(Bridavel.frmToolPath.Instance.SearchWeldLine(lines, blocks))
            Dim edge As Entity = CType(lines(0).Clone, Entity)
            v.EdgeCreate(blocks(0).Name, edge, False, 0)

            ' a fillet of 90°, the torch between plate (+Z) and web (-X)
            Dim f() As String = CStr(edge.EntityData).Split(","c)
            Assert.Equal("WeldLine", f(20))
            Assert.Equal(90, CDbl(f(21)), 6)
            Dim s As Double = Math.Sqrt(0.5)
            Assert.Equal(-s, v.m_V1s(0).X, 6)
            Assert.Equal(0, v.m_V1s(0).Y, 6)
            Assert.Equal(s, v.m_V1s(0).Z, 6)
            ' a whisker along the torch every 10 mm of the 400 mm edge
            Dim hige = v.Model1.Blocks(blocks(0).Name).Entities.OfType(Of Line)().Where(Function(l) CStr(l.EntityData).Split(","c)(3) = "25").ToList()
            Assert.Equal(41, hige.Count)
            Assert.Equal(10, hige(0).Length(), 6)
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ApproachOnARoundSeamTurnsWithTheSeamPastHalfWay()
        Dim v As Bridavel.frmView = OpenCell()
        Try
            ' a seam three quarters round on the plate (top at Z 500), from the foot of the web
            Dim centre As New Point3D(1200, 0, 500)
            Dim seam As New Arc(Plane.XY, centre, 100, 0, 1.5 * Math.PI)
            Dim d() As String = Bridavel.mdModelCommon.iniEntitydata(Bridavel.enKind.weldLine).Split(","c)
            d(19) = "W2"
            seam.EntityData = String.Join(",", d)
            v.EdgeCreate("1_0_0_0_0", seam, False, 0)
            Dim pts() As Point3D = seam.GetPointsByLength(1)
            Assert.Equal(pts.Length, v.m_V1s.Count)

            ' the torch at the start leans away from the web, toward the centre
            Dim t0 As Vector3D = v.m_V1s(0)
            Assert.True(t0.X < -0.5)
            ' and turns with the seam, so it keeps that lean at every point, past half way too
            For i As Integer = 0 To pts.Length - 1
                Dim turn As New Transformation(1.0)
                turn.Rotation(Math.Atan2(pts(i).Y - centre.Y, pts(i).X - centre.X), Vector3D.AxisZ)
                Dim t As Vector3D = CType(t0.Clone, Vector3D)
                t.TransformBy(turn)
                Assert.True(t.DistanceTo(v.m_V1s(i)) < 0.001, "point " & i)
            Next
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub KommicsPoseMovesRobotOneAfterTheViewIsClosedAndOpenedAgain()
        ' KOM-MICS on (settings): opening the cell starts the pose listener on 50000; File > Close ends it
        Bridavel.g_RegData.KOMMICSConnect(0) = "True"
        Dim tch As String = TempFile(".TCH")
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), DataFile("work.txt"), tch))
        Bridavel.frmView.Instance._mnSubFile_5.PerformClick()
        Assert.True(Bridavel.frmView.Instance.ShowParts(False, tch, "", True))
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Try
            ' a pose 50 mm off a posture's tool point (x,y,z in 1/100000 m, a,b,c in 1/100°, posture byte 25)
            Dim k As Bridavel.CKinematic = CType(Bridavel.g_RobotKinematic(0, 0), Bridavel.CKinematic)
            Array.Copy(New Double() {0, 10, -10, 0, -60, 0}, k.angle, 6)
            Assert.True(k.Cptob())
            Dim x As Double = k.X - 0.05, y As Double = k.Y + 0.05, z As Double = k.Z - 0.05
            Dim payload(25 + 1 + 12 + 6 + 12 + 24 - 1) As Byte
            payload(25) = CByte(k.sp)
            BitConverter.GetBytes(CInt(x * 100000)).CopyTo(payload, 26)
            BitConverter.GetBytes(CInt(y * 100000)).CopyTo(payload, 30)
            BitConverter.GetBytes(CInt(z * 100000)).CopyTo(payload, 34)
            BitConverter.GetBytes(CShort(Math.Round(k.a) * 100)).CopyTo(payload, 38)
            BitConverter.GetBytes(CShort(Math.Round(k.b) * 100)).CopyTo(payload, 40)
            BitConverter.GetBytes(CShort(Math.Round(k.c) * 100)).CopyTo(payload, 42)
            Dim head() As Byte = {0, AscW("A"c), 0, 0}
            BitConverter.GetBytes(CShort(payload.Length)).CopyTo(head, 2)
            Bridavel.g_RobotPosition(0, 0) = 99
            Using client As New Net.Sockets.TcpClient()
                client.Connect("127.0.0.1", 50000)
                client.GetStream().Write(head, 0, head.Length)
                client.GetStream().Write(payload, 0, payload.Length)
                Dim t As DateTime = Now
                Do While Bridavel.g_RobotPosition(0, 0) = 99 AndAlso (Now - t).TotalSeconds < 5
                    Threading.Thread.Sleep(50)
                Loop
            End Using
            ' robot 1's joints reach the pushed tool point
            For i As Integer = 0 To 5
                k.angle(i) = Bridavel.g_RobotPosition(0, i)
            Next
            Assert.True(k.Cptob())
            Assert.Equal(x, k.X, 3)
            Assert.Equal(y, k.Y, 3)
            Assert.Equal(z, k.Z, 3)

            ' two poses pushed back to back (one write, a new connection): the second one is taken
            Dim x2 As Double = x + 0.02
            Dim payload2() As Byte = CType(payload.Clone(), Byte())
            BitConverter.GetBytes(CInt(x2 * 100000)).CopyTo(payload2, 26)
            Dim both() As Byte = head.Concat(payload).Concat(head).Concat(payload2).ToArray()
            ' the listener is stopped and started again after each connection, so a connection made
            ' before the last one was seen closed is dropped with the old listener: send again then
            Dim t2 As DateTime = Now
            Do
                Try
                    Using client As New Net.Sockets.TcpClient()
                        client.Connect("127.0.0.1", 50000)
                        client.GetStream().Write(both, 0, both.Length)
                        Dim t3 As DateTime = Now
                        Do
                            Threading.Thread.Sleep(50)
                            For i As Integer = 0 To 5
                                k.angle(i) = Bridavel.g_RobotPosition(0, i)
                            Next
                            k.Cptob()
                        Loop While Math.Abs(k.X - x2) > 0.0005 AndAlso (Now - t3).TotalSeconds < 2
                    End Using
                Catch ex As Net.Sockets.SocketException When (Now - t2).TotalSeconds < 10
                    Threading.Thread.Sleep(100)
                End Try
            Loop While Math.Abs(k.X - x2) > 0.0005 AndAlso (Now - t2).TotalSeconds < 10
            Assert.Equal(x2, k.X, 3)
            Assert.Equal(y, k.Y, 3)
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ViewFollowsTheRobotControllersJoints()
        ' the controller stand-in of robot 1 (127.0.0.2: a controller, not the emulator)
        Dim ip As Net.IPAddress = Net.IPAddress.Parse("127.0.0.2")
        Dim port As Integer = FreePort()
        Dim state As New StandIns.RobotState With {.Log = Sub(s) Return}
        ' its soft limits are the cell's (SAMPLE-6G of master+robot.csv, no external axes): no question
        Dim lim() As Double = {-170, 170, -90, 150, -80, 190, -190, 190, -135, 135, -360, 360}
        For i As Integer = 0 To 5
            state.LimitMin(i) = lim(i * 2)
            state.LimitMax(i) = lim(i * 2 + 1)
        Next
        Dim remote As New StandIns.RemotePort(state, ip, port)
        Dim monitor As New StandIns.UdpMonitor(state, New StandIns.MonitorStream(state), ip, port + 1)
        remote.Start()
        monitor.Start()
        Dim r As Bridavel.RegData = Bridavel.g_RegData
        r.RobotIPAddr(0) = "127.0.0.2"
        r.RobotPort(0) = port.ToString()
        r.UdpPort(0) = (port + 1).ToString()
        r.RobotConnect(0) = "True"
        r.RobotConnect(1) = "True"
        r.RobotRecvCommType(0) = Bridavel.RobotRecvCommTypeEnum.UDP
        Dim v As Bridavel.frmView = Nothing
        Try
            ' opening the cell connects the robot
            v = OpenCell()
            Assert.True(Bridavel.g_CommRemote(0).bOpen)
            Assert.True(Bridavel.g_CommPosition(0).bOpen)
            ' the robot moves; a pass of the view's loop reads the link and poses the model
            SyncLock state.Sync
                state.Joints = {30, 20, 10, 40, 50, 60}
                state.Moving = True
            End SyncLock
            Dim t As New Stopwatch
            t.Start()
            Do While Bridavel.g_RobotPosition(0, 5) <> 60.0F AndAlso t.ElapsedMilliseconds < 3000
                Bridavel.g_CommPosition(0).RecieveComm()
                Threading.Thread.Sleep(20)
            Loop
            v.animationExe(False, True, False)
            Assert.Equal({30.0, 20, 10, 40, 50, 60}, Kinematic().angle)
            ' the first arm turned by J1 about Z
            Dim j1 As BlockReference = v.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of BlockReference)()).Single(Function(b) b.BlockName = "0_0_1_1_0")
            Assert.Equal(Math.Cos(Math.PI / 6), j1.Transformation.Matrix(0, 0), 6)
            Assert.Equal(Math.Sin(Math.PI / 6), j1.Transformation.Matrix(1, 0), 6)
        Finally
            If v IsNot Nothing Then v.Close()
            monitor.Stop()
            remote.Stop()
        End Try
    End Sub

End Class
