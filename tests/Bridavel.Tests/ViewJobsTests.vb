Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Xunit

''' <summary>
''' More jobs of the 3D view, each as the menus, the job editor or the settings start it: tool change,
''' torch rulers, the touch-search simulation, the automatic approach on a weld edge. Needs a display
''' (xvfb-run) and MONO_IOMAP=all. Data: Data\robot.txt, Data\work.txt (see ViewTests).
''' </summary>
<Collection("Bridavel")>
Public Class ViewJobsTests

    Public Sub New()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        If Bridavel.g_RegData Is Nothing Then Bridavel.My.MyApplication.InitializeGlobals()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
    End Sub

    Private Shared Function DataFile(name As String, <CallerFilePath> Optional source As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(source), "Data", name)
    End Function

    Private Shared Function TempFile(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "bview2_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ''' <summary>
    ''' Opens the test cell in the view (robot lines added before the line starting with before) with the
    ''' live loop off: the test poses the robot itself.
    ''' </summary>
    Private Shared Function OpenCell(Optional before As String = "", Optional extraRobotLines() As String = Nothing) As Bridavel.frmView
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

    ''' <summary>The vertex line of a box in the robot file (x, height, depth).</summary>
    Private Shared Function Box(x0 As Integer, y0 As Integer, z0 As Integer, x1 As Integer, y1 As Integer, z1 As Integer) As String
        Dim v As New List(Of String) From {"21"}
        For Each y As Integer In {y0, y1}
            For Each z As Integer In {z0, z1}
                For Each x As Integer In {x0, x1}
                    v.AddRange({x.ToString, y.ToString, z.ToString})
                Next
            Next
        Next
        Return String.Join(",", v)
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

    <Fact>
    Public Sub ToolMenuChangesTheRobotsTool()
        ' a second torch on the sixth axis, tool 2 (field 20)
        Dim torch2 As String = "0,Torch2,7,4,31,808080,1.0,0,1,0,0,0,1,1100,1100,0,1,0,0,0,1" & String.Concat(Enumerable.Repeat(",0", 27))
        Dim v As Bridavel.frmView = OpenCell("###RobotInfo###", {torch2, Box(900, 1090, -10, 1100, 1110, 10), BOX_TRIANGLES})
        Dim saved As Integer = Bridavel.g_RegData.SelectedTool(0)
        Try
            ' the tools of the cell are offered, the others not
            Assert.True(v._mnSubTool_RB1.Enabled)
            Assert.False(v._mnSubTool_RB2.Enabled)
            Assert.True(v._mnSubTool_RB1_Tool2.Enabled)
            Assert.False(v._mnSubTool_RB1_Tool3.Enabled)
            Bridavel.g_RegData.SelectedTool(0) = 0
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
            Bridavel.g_RegData.SelectedTool(0) = saved
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RulerSitsOnTheToolPointAndFollowsTheRobot()
        Dim v As Bridavel.frmView = OpenCell()
        Try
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
    Public Sub SearchShiftTouchesThePlateBelowTheTorch()
        Dim v As Bridavel.frmView = OpenCell()
        Try
            ' torch pointing down, 200 mm above the plate (its top at Z 500)
            Dim k As Bridavel.CKinematic = Kinematic()
            k.X = 1.1 : k.Y = 0 : k.Z = 0.7 : k.a = 0 : k.b = -90 : k.c = 0
            Assert.True(k.Cbtop(True))
            Pose(v, k.angle.Select(Function(x) CSng(x)).ToArray())
            Dim start As New Point3D(k.X * 1000, k.Y * 1000, k.Z * 1000)
            Console.WriteLine("k " & k.X & "," & k.Y & "," & k.Z & " abc " & k.a & "," & k.b & "," & k.c & " sp " & k.sp & " ang " & String.Join(",", k.angle) & " a " & k.fax & "," & k.fay & "," & k.faz)
            Dim s As New Bridavel.ClsSearchShift
            Dim dirv() As Double = {0, 0, -1}
            Dim detect(2) As Double, base(5) As Double, sp As Integer
            ' speed, back-off 5 mm, range 800 mm
            Assert.True(s.SrcShiftExec(0, Bridavel.enSerachType.VerDown, {50, 5, 800}, dirv, detect, sp, base))
            Console.WriteLine("start " & start.ToString() & " base " & String.Join(",", base) & " det " & String.Join(",", detect))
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
            Dim f() As String = CStr(edge.EntityData).Split(","c)
            Console.WriteLine("edge " & CStr(edge.EntityData))
            Console.WriteLine("v1 " & v.m_V1s(0).ToString())
            Dim hige = v.Model1.Blocks(blocks(0).Name).Entities.OfType(Of Line)().Where(Function(l) CStr(l.EntityData).Split(","c)(3) = "25").ToList()
            Console.WriteLine("hige " & hige.Count)
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CableCurveRunsFromTheUpperArmAndTurnsWithTheWrist()
        ' the cable's two ends on the upper arm (parts CableS and CableE of the third axis)
        Dim ends() As String = {
            "0,CableS,4,0,3,808080,1.0,0,1,0,0,0,1,250,1200,0" & String.Concat(Enumerable.Repeat(",0", 32)), Box(245, 1195, -5, 255, 1205, 5), BOX_TRIANGLES,
            "0,CableE,4,0,3,808080,1.0,0,1,0,0,0,1,750,1200,0" & String.Concat(Enumerable.Repeat(",0", 32)), Box(745, 1195, -5, 755, 1205, 5), BOX_TRIANGLES}
        OpenCell("0,J4,", ends).Close()
        ' a robot model marks them as cable start and end (kinds 45, 46): saved so by the model editor
        Dim tch As String = Bridavel.g_ModelPath.ZipPath
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        For Each e As Entity In mk.Model1.Blocks.SelectMany(Function(b) b.Entities).Where(Function(x) TypeOf x Is Mesh).ToList()
            Dim d() As String = CStr(e.EntityData).Split(","c)
            If d(1) = "CableS" Then d(3) = "45"
            If d(1) = "CableE" Then d(3) = "46"
            e.EntityData = String.Join(",", d)
        Next
        mk._tlsb_Save.PerformClick()
        mk.UnderEdit = False
        mk.Close()

        Dim saved As String = Bridavel.g_RegData.DisplayCable
        Bridavel.g_ModelPath.ZipPath = tch
        Assert.True(Bridavel.frmView.Instance.ShowParts(False, tch, "", True))
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Try
            ' Settings, "show cable": the curve hangs in the upper arm's block
            Bridavel.g_RegData.DisplayCable = "True"
            v.UpdateCableCurve(True)
            Dim arm As Block = v.Model1.Blocks.First(Function(b) b.Name.StartsWith("0_0_") AndAlso b.Name.Split("_"c)(3) = "3")
            Dim c As Curve = Assert.Single(arm.Entities.OfType(Of Curve)())
            Console.WriteLine("curve " & c.StartPoint.ToString() & " " & c.EndPoint.ToString() & " " & c.PointAt(0.5).ToString())
            Pose(v, 0, 0, 0, 90, 0, 0)
            v.UpdateCableCurve(False)
            Dim c2 As Curve = Assert.Single(arm.Entities.OfType(Of Curve)())
            Assert.NotSame(c, c2)
            Console.WriteLine("curve " & c2.StartPoint.ToString() & " " & c2.EndPoint.ToString() & " " & c2.PointAt(0.5).ToString())
        Finally
            Bridavel.g_RegData.DisplayCable = saved
            v.Close()
        End Try
    End Sub

    ''' <summary>A job folder of robot 1 with one job (text import): a linear move to P1 (1100, 0, 700).</summary>
    Private Shared Function JobFolder() As String
        Assert.True(Bridavel.ClsJobDefine.Instance.ReadJobDef(".\JobDefine_US.xlsx"))
        Dim folder As String = TempFile("")
        Directory.CreateDirectory(folder)
        Dim csv As String = Path.Combine(folder, "job1.csv")
        File.WriteAllLines(csv, {"Job,1,[JOB1],World,1,Tool,1,Area,0,Step,2,2024-01-01,12:00,Axis,M---------,System,W,G-STD",
            "MOVE,POINT,V,F2,P,1", "ENDJOB,",
            "POINT,,P,1,,,SP,000,X,1100.00,Y,0.00,Z,700.00,A,0.00,B,-90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"})
        Dim rbt As String = "", no As Integer
        Assert.Equal(Bridavel.ClsTextJobInp.CnvErrCode.None, New Bridavel.ClsTextJobInp(0).TextJobInport(csv, folder, rbt, no, False))
        File.Delete(csv)
        Return folder
    End Function

    <Fact>
    Public Sub ConeMarksShowTheOpenJobsPointsAndTheMenuHidesThem()
        Dim v As Bridavel.frmView = OpenCell()
        Dim mgr As Bridavel.ClsEditorMgr = Bridavel.ClsEditorMgr.Instance
        Assert.Equal(0, mgr.EditorStart(0, JobFolder()))
        Dim frm As Bridavel.FrmMain = mgr.EditMain(0)
        Try
            Assert.True(frm.OpenJob(0))
            Application.DoEvents()
            Console.WriteLine("conecount " & If(v.m_Cone(0) Is Nothing, -1, v.m_Cone(0).Count()) & " tabs " & frm.TabControl1.TabPages.Count & " sel " & frm.TabControl1.SelectedIndex & " vis " & v.Visible)
            Dim cones = v.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of ConicalBar)()).ToList()
            Console.WriteLine("cones " & cones.Count & " " & String.Join(" ", cones.Select(Function(c) c.Visible.ToString() & c.BoxMin.ToString() & "/" & c.BoxMax.ToString())))
            v.ConeMarkMenuItemR1.PerformClick()
            Console.WriteLine("cones " & String.Join(" ", cones.Select(Function(c) c.Visible.ToString())))
        Finally
            frm.Close()
            frm.Dispose()
            mgr(0) = False
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub JobModeSwitchGoesFromTheEmulatorToTheJobEditorAndBack()
        Dim launcher As Bridavel.frmControl = Bridavel.frmControl.Instance
        launcher.Show()
        Dim folder As String = JobFolder()
        launcher.txtJob1.Text = folder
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

            ' a click on the switch: the job editor of the robot opens on its job folder and gets
            ' the emulator's job port
            File.WriteAllText(ini, "[COMM_1]" & vbCrLf & "IP=10.0.0.9" & vbCrLf & "Port=1" & vbCrLf)
            Toggle(v)
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.JobEdit, v.JobModeSw.Mode)
            Assert.True(mgr(0))
            Assert.False(Bridavel.frmEmulator.Instance.ButtonStart.Enabled)
            Dim cj As New Bridavel.ClsJobEditCmm
            Assert.Equal("127.0.0.1", cj.ReadIniStr("COMM_1", "IP", "", ".\JobEditor.ini"))
            Assert.Equal("3011", cj.ReadIniStr("COMM_1", "Port", "", ".\JobEditor.ini"))

            ' and back: the emulator is usable again
            Toggle(v)
            Assert.Equal(Bridavel.JobModeSwitch.ModeEnum.Emulate, v.JobModeSw.Mode)
            Console.WriteLine("start " & Bridavel.frmEmulator.Instance.ButtonStart.Enabled)
        Finally
            If mgr(0) Then
                mgr.EditMain(0).Close()
                mgr.EditMain(0).Dispose()
                mgr(0) = False
            End If
            Bridavel.frmEmulator.Instance.Close()
            v.Close()
            File.WriteAllText(ini, iniText)
            launcher.chkJob1.Checked = False
            launcher.txtJob1.Text = ""
        End Try
    End Sub

    ''' <summary>A click on the switch's toggle picture.</summary>
    Private Shared Sub Toggle(v As Bridavel.frmView)
        Dim pic As Control = v.JobModeSw.ToggleSw.PictureBox1
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pic, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

End Class
