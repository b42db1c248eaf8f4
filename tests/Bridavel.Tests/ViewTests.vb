Imports System.IO
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Xunit

''' <summary>
''' The 3D side: robot kinematics, loading a cell into the view and posing it, marks and the cell
''' package across closing and reopening, collision, the model editor's save, tool path edges and
''' capture. Needs a display (xvfb-run) and MONO_IOMAP=all. Data: Data\robot.txt, Data\work.txt
''' (a box robot of the SAMPLE-6G row of master+robot.csv and a T-joint work).
''' </summary>
<Collection("Bridavel")>
Public Class ViewTests

    Public Sub New()
        StartProgram(False)
    End Sub

    ''' <summary>Converts the test robot and work into a fresh package and opens it in the view.</summary>
    Private Shared Function OpenCell() As String
        Dim tch As String = Path.Combine(Path.GetTempPath(), "bview_" & Guid.NewGuid().ToString("N") & ".TCH")
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), DataFile("work.txt"), tch))
        Assert.True(File.Exists(tch))
        Return tch
    End Function

    Private Shared Sub SetJoints(ParamArray q() As Single)
        For i As Integer = 0 To 5
            Bridavel.g_RobotPosition(0, i) = q(i)
        Next
    End Sub

    Private Shared Function Kinematic(k As Bridavel.CKinematic) As Bridavel.CKinematic
        Dim jiku() As Double = {0.4, 0.15, 0.6, 0.1, 0.65, 0.1, 0.05, 0.03, 0, 0, 0, 0}
        Array.Copy(jiku, k.jiku, 12)
        k.toolz = 0.3 : k.toolx = 0.02 : k.toolb = 10
        Return k
    End Function

    <Fact>
    Public Sub KinematicsGiveTheJointsOfAForwardPoseBack()
        Dim poses()() As Double = {New Double() {30, 20, 10, 40, 50, 60}, New Double() {-120, -30, 60, -90, -70, 170},
                                   New Double() {5, 45, -20, 10, 100, -45}}
        For Each k As Bridavel.CKinematic In {Kinematic(New Bridavel.CKinematicG), Kinematic(New Bridavel.CKinematicS), Kinematic(New Bridavel.CKinematicEG),
                                              Kinematic(New Bridavel.CKinematicES), Kinematic(New Bridavel.CKinematicW)}
            For Each q() As Double In poses
                Array.Copy(q, k.angle, 6)
                Assert.True(k.Cptob())
                ' start the search from elsewhere: the posture bits and the present J1/J4/J6 turns decide
                For i As Integer = 0 To 5
                    k.angle(i) = q(i) + 7
                Next
                Assert.True(k.Cbtop(False), k.GetType.Name)
                For i As Integer = 0 To 5
                    Assert.Equal(q(i), k.angle(i), 6)
                Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub KinematicsRefuseUnreachablePosesAndSoftLimits()
        Dim k As Bridavel.CKinematic = Kinematic(New Bridavel.CKinematicG)
        Dim q() As Double = {10, 20, 30, 40, 50, 60}
        Array.Copy(q, k.angle, 6)
        k.Cptob()
        ' the other elbow reaches the same pose with other joints
        k.sp = k.sp Xor 2
        Assert.True(k.Cbtop(False))
        Assert.NotEqual(q(2), k.angle(2), 3)
        k.angle(0) = q(0) : k.angle(3) = q(3) : k.angle(5) = q(5)
        ' out of reach: angles stay as they were
        Dim before() As Double = CType(k.angle.Clone, Double())
        k.X = 5
        Assert.False(k.Cbtop(False))
        Assert.Equal(before, k.angle)
        ' within reach but J1 outside its soft limit
        Array.Copy(q, k.angle, 6)
        k.Cptob()
        k.min(0) = 20 : k.max(0) = 170
        Assert.False(k.Cbtop(True))
        Assert.True(k.Cbtop(False))
    End Sub

    <Fact>
    Public Sub ViewLoadsTheCellFromRobotAndWorkFilesAndPosesTheRobot()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        Assert.True(v.Model1.Blocks.Contains("0_0_6_6_0"))
        Assert.True(v.Model1.Blocks.Contains("1_0_0_0_0"))
        Dim k As Object = Bridavel.g_RobotKinematic(0, Bridavel.enKinematic.Current)
        Assert.IsType(Of Bridavel.CKinematicG)(k)
        ' the six arm axes exist (the jog panel shows and moves them), no travel axes
        For i As Integer = 0 To 8
            Assert.Equal(i < 6, Bridavel.g_RobotAttribute(0, i).existAxis)
        Next

        SetJoints(30, 20, 10, 40, 50, 60)
        v.animationExe(True, True, False)
        ' the wire tip of the posed model (the wire runs along +X at 0°) is the tool point of the
        ' kinematics (robot at the origin)
        Dim tip As Point3D = Nothing
        For Each b As Block In v.Model1.Blocks
            For Each e As Entity In b.Entities
                If TypeOf e Is Mesh AndAlso CStr(e.EntityData).Split(","c)(3) = "14" Then
                    Dim t As Transformation = Bridavel.mdModelCommon.ParentsMatrix(v.Model1, v.GetParents(e))
                    Dim c As New Point3D(e.BoxMax.X, (e.BoxMin.Y + e.BoxMax.Y) / 2, (e.BoxMin.Z + e.BoxMax.Z) / 2)
                    c.TransformBy(t)
                    tip = c
                End If
            Next
        Next
        Assert.NotNull(tip)
        Assert.Equal(k.X * 1000, tip.X, 0)
        Assert.Equal(k.Y * 1000, tip.Y, 0)
        Assert.Equal(k.Z * 1000, tip.Z, 0)
        v.Close()
    End Sub

    <Fact>
    Public Sub ViewChecksCollisionOfTheRobotWithTheWork()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        SetJoints(0, 0, 0, 0, 0, 0)
        v.animationExe(False, True, True)
        Assert.False(v.checkCollision2(0, False))
        ' leaning forward with the forearm bent down drives the arm through the plate
        SetJoints(0, 40, -20, 0, 0, 0)
        v.animationExe(False, True, True)
        Assert.True(v.checkCollision2(0, True))
        Assert.NotEmpty(v.Model1.TempEntities)
        v.Close()
    End Sub

    <Fact>
    Public Sub MarksAreSavedOnClosingAndComeBackWithThePackage()
        Dim tch As String = OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.robotBasicPosture()
        v.MarkCreate(New System.Drawing.Point(0, 0), Nothing, Nothing, True)
        v.Close()

        Bridavel.g_ModelPath.ZipPath = tch
        Assert.True(Bridavel.frmView.Instance.ShowParts(False, tch, "", True))
        v = Bridavel.frmView.Instance
        Dim marks As New List(Of Joint)
        For Each b As Block In v.Model1.Blocks
            marks.AddRange(b.Entities.OfType(Of Joint)())
        Next
        Dim m As Joint = Assert.Single(marks)
        ' made at the tool point of the basic posture
        Assert.Equal(1200, m.Position.X, 1)
        Assert.Equal(1100, m.Position.Z, 1)
        v.Close()
    End Sub

    <Fact>
    Public Sub RightDoubleClickDeletesTheMarkAndARightClickOpensThePopup()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Try
            v.robotBasicPosture()
            v.MarkCreate(New System.Drawing.Point(0, 0), Nothing, Nothing, True)
            Dim marks = Function() v.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of Joint)()).ToList()
            ' the view looks at the mark (the tool point) from the front; the pointer over it
            Dim vp As devDept.Eyeshot.Control.Viewport = v.Model1.ActiveViewport
            vp.Camera.Target = marks().Single().Position
            vp.Camera.Location = New Point3D(1700, 0, 1100)
            Dim p As New System.Drawing.Point(vp.Location.X + vp.Size.Width \ 2, vp.Location.Y + vp.Size.Height \ 2)
            Cursor.Position = v.Model1.PointToScreen(p)
            Dim RightButton = Function(clicks As Integer) New MouseEventArgs(MouseButtons.Right, clicks, p.X, p.Y, 0)
            Dim Pump = Sub()
                           Dim t As New Stopwatch
                           t.Start()
                           Do While t.ElapsedMilliseconds < SystemInformation.DoubleClickTime + 300
                               Application.DoEvents()
                               Threading.Thread.Sleep(20)
                           Loop
                       End Sub

            ' a right double-click: the mark is deleted, no pop-up takes the second click
            Raise(v.Model1, "OnMouseDown", RightButton(1))
            Raise(v.Model1, "OnMouseUp", RightButton(1))
            Assert.False(v._PopupMenu.Visible)
            Raise(v.Model1, "OnMouseDown", RightButton(2))
            Raise(v.Model1, "OnMouseDoubleClick", RightButton(2))
            Raise(v.Model1, "OnMouseUp", RightButton(2))
            Pump()
            Assert.Empty(marks())
            Assert.False(v._PopupMenu.Visible)

            ' a single right click opens the pop-up
            Raise(v.Model1, "OnMouseDown", RightButton(1))
            Raise(v.Model1, "OnMouseUp", RightButton(1))
            Pump()
            Assert.True(v._PopupMenu.Visible)
            v._PopupMenu.Close()
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BackspaceTwiceTakesTheLastTwoMarksAndKeepsTheFirst()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Try
            Dim marks = Function() v.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of Joint)()).ToList()
            ' a mark at the tool point of the basic posture (in the robot)
            v.robotBasicPosture()
            v.MarkCreate(New System.Drawing.Point(0, 0), Nothing, Nothing, True)
            Dim first As Joint = marks().Single()
            ' one on the plate (in the work), picked with the pointer
            Dim vp As devDept.Eyeshot.Control.Viewport = v.Model1.ActiveViewport
            vp.Camera.Target = New Point3D(1100, 0, 500)
            vp.Camera.Location = New Point3D(1100, -1000, 600)
            Dim p As New System.Drawing.Point(vp.Location.X + vp.Size.Width \ 2, vp.Location.Y + vp.Size.Height \ 2)
            v.MarkCreate(p, Nothing, New Point3D(1100, 0, 500), False)
            ' one at the tool point of another pose
            SetJoints(30, 0, 0, 0, 0, 0)
            v.animationExe(True, True, False)
            v.MarkCreate(New System.Drawing.Point(0, 0), Nothing, Nothing, True)
            Assert.Equal(3, marks().Count)

            ' Backspace twice: the newest mark, then the one before it
            Raise(v.Model1, "OnKeyDown", New KeyEventArgs(Keys.Back))
            Raise(v.Model1, "OnKeyDown", New KeyEventArgs(Keys.Back))
            Assert.Same(first, marks().Single())
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MakeSavesANewBoxIntoThePackage()
        Dim tch As String = OpenCell()
        Bridavel.frmView.Instance.Close()
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        ' choose the work block in the tree and add a 50 x 40 x 30 box at (1000, 0, 500)
        Dim work As BlockReference = mk.Model1.Entities.OfType(Of BlockReference)().First(Function(r) r.BlockName = "1_0_0_0_0")
        mk.AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Add(New SelectedItem(New Stack(Of BlockReference), work))
        Dim shape As Bridavel.frmShape = Bridavel.frmShape.Instance
        shape.Show()
        shape._page1_X2.Text = "50" : shape._page1_Y2.Text = "40" : shape._page1_Z2.Text = "30"
        shape._page1_X.Text = "1000" : shape._page1_Y.Text = "0" : shape._page1_Z.Text = "500"
        shape._page1_btnOK.PerformClick()
        shape.Close()
        mk._tlsb_Save.PerformClick()
        mk.UnderEdit = False
        mk.Close()

        Assert.True(Bridavel.frmMake.Instance.ShowParts(tch))
        mk = Bridavel.frmMake.Instance
        Dim box As Mesh = mk.Model1.Blocks("1_0_0_0_0").Entities.OfType(Of Mesh)().Single(Function(e) CStr(e.EntityData).Split(","c)(3) = "18")
        Assert.Equal(50, box.BoxSize.X, 3)
        Assert.Equal(1000, box.BoxMin.X, 3)
        mk.Close()
    End Sub

    <Fact>
    Public Sub PositionLayoutMovesTheWorkPickedInTheTree()
        Dim tch As String = OpenCell()
        Bridavel.frmView.Instance.Close()
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        Try
            ' the work block clicked in the tree, Position Layout from the pop-up, X -25
            Dim tree As devDept.CustomControls.AssemblyTreeView = mk.AssemblyTreeViewEx1.AssemblyTreeView
            Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "1_0_0_0_0")
            GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(tree, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
            Dim plate As Mesh = mk.Model1.Blocks("1_0_0_0_0").Entities.OfType(Of Mesh)().First()
            Dim x0 As Double = plate.BoxMin.X
            GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(mk._ContextMenu, {New ToolStripItemClickedEventArgs(mk.ToolStripMenuItem_POSLAYOUT)})
            Dim al As Bridavel.frmDetailAlign = Bridavel.frmDetailAlign.Instance
            Assert.Equal(x0.ToString("0.00"), al._page1_box0.Text)
            al._txtTrans_0.Text = "-25" : al._txtTrans_1.Text = "0" : al._txtTrans_2.Text = "0"
            al._page1_btnOK.PerformClick()
            Assert.Equal(x0 - 25, plate.BoxMin.X, 3)
            Assert.Equal((x0 - 25).ToString("0.00"), al._page1_box0.Text)
        Finally
            Bridavel.frmDetailAlign.Instance.Close()
            mk.UnderEdit = False
            mk.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ToolPathSearchListsTheWeldLinesAndEDoubleClickMakesOneEdge()
        ' the work's T-joint seam as a weld line (kind 15), saved into the cell by the model editor
        Dim tch As String = OpenCell()
        Bridavel.frmView.Instance.Close()
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        Dim seam As New Line(New Point3D(1300, -200, 500), New Point3D(1300, 200, 500))
        seam.EntityData = Bridavel.mdModelCommon.iniEntitydata(Bridavel.enKind.weldLine)
        mk.Model1.Blocks("1_0_0_0_0").Entities.Add(seam)
        Dim v As Bridavel.frmView = SaveAndView(mk, tch)
        Try
            ' Tools > Tool Path > Weld Tool Path; E held, a double-click on the seam (the view looking at it from the web's side)
            v.ToolStripMenuItem_weldToolPath.PerformClick()
            Dim tp As Bridavel.frmToolPath = Bridavel.frmToolPath.Instance
            Dim vp As devDept.Eyeshot.Control.Viewport = v.Model1.ActiveViewport
            vp.Camera.Target = New Point3D(1300, 0, 500)
            vp.Camera.Location = New Point3D(700, -300, 1100)
            Raise(v.Model1, "OnKeyDown", New KeyEventArgs(Keys.E))
            Raise(v.Model1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, vp.Location.X + vp.Size.Width \ 2, vp.Location.Y + vp.Size.Height \ 2, 0))
            Assert.Equal(2, tp._ListBox_Edge.Items.Count)
            ' one point per millimetre of the seam, a torch vector for each
            Assert.Equal(401, v.m_Edges.Length)
            Assert.Equal(401, v.m_V1s.Count)
            ' the pick ended the E mode: the next double-click, off the model, marks the robot's tool point
            Raise(v.Model1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, vp.Location.X + 20, vp.Location.Y + vp.Size.Height \ 2, 0))
            Assert.NotEmpty(v.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of Joint)()))

            ' Search Weld Lines, its question answered OK: the weld lines' edges replace the list and
            ' the first one's path is the current one again
            v.m_Edges = Nothing
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.OK, "MessageBoxForm")
            tp._btn_WeldLineSearch.PerformClick()
            Assert.Equal(2, tp._ListBox_Edge.Items.Count)
            Assert.Equal(401, v.m_Edges.Length)
            Assert.Equal(401, v.m_V1s.Count)
            tp.Close()
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CollisionCheckOfAnEdgeKeepsOneResultPerPointAndTheFixedAxesAsSet()
        ' the work's T-joint seam made into one edge of the weld tool path, as above
        Dim tch As String = OpenCell()
        Bridavel.frmView.Instance.Close()
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        Dim seam As New Line(New Point3D(1300, -200, 500), New Point3D(1300, 200, 500))
        seam.EntityData = Bridavel.mdModelCommon.iniEntitydata(Bridavel.enKind.weldLine)
        mk.Model1.Blocks("1_0_0_0_0").Entities.Add(seam)
        Dim v As Bridavel.frmView = SaveAndView(mk, tch)
        Try
            v.ToolStripMenuItem_weldToolPath.PerformClick()
            Dim tp As Bridavel.frmToolPath = Bridavel.frmToolPath.Instance
            Dim vp As devDept.Eyeshot.Control.Viewport = v.Model1.ActiveViewport
            vp.Camera.Target = New Point3D(1300, 0, 500)
            vp.Camera.Location = New Point3D(700, -300, 1100)
            Raise(v.Model1, "OnKeyDown", New KeyEventArgs(Keys.E))
            Raise(v.Model1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, vp.Location.X + vp.Size.Width \ 2, vp.Location.Y + vp.Size.Height \ 2, 0))
            Assert.Equal(401, v.m_Edges.Length)

            ' Collision Check with R fixed, then again with R free
            tp._Rfix.Checked = True
            tp._btn_Collision.PerformClick()
            Assert.Equal(1, tp.m_ColResult(1).R)
            tp._Rfix.Checked = False
            tp._btn_Collision.PerformClick()
            Assert.Equal(0, tp.m_ColResult(1).R)
            Assert.Equal(401, tp.m_ColResult(1).InterferencePos.Count)
            tp.Close()
        Finally
            v.Close()
        End Try
    End Sub

    ''' <summary>The test cell with the web's part copied as a wall at the corners Wall (the work file's X, Z, Y order) and the seams as weld lines, opened in the view.</summary>
    Private Shared Function SeamCell(Wall As String, ParamArray Seams() As Line) As Bridavel.frmView
        Dim work As List(Of String) = File.ReadAllLines(DataFile("work.txt")).ToList()
        If Wall <> "" Then work.AddRange({work(3).Replace(",Web,", ",Wall,"), "21," & Wall, work(5)})
        Dim workFile As String = Path.Combine(Path.GetTempPath(), "bwork_" & Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllLines(workFile, work)
        Dim tch As String = Path.Combine(Path.GetTempPath(), "bview_" & Guid.NewGuid().ToString("N") & ".TCH")
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), workFile, tch))
        Bridavel.frmView.Instance.Close()
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        For Each seam As Line In Seams
            seam.EntityData = Bridavel.mdModelCommon.iniEntitydata(Bridavel.enKind.weldLine)
            mk.Model1.Blocks("1_0_0_0_0").Entities.Add(seam)
        Next
        Return SaveAndView(mk, tch)
    End Function

    ''' <summary>E held, a double-click on the middle of the view looking at the web's foot from its side (the seam at X 1300, Z 500).</summary>
    Private Shared Sub PickSeam(v As Bridavel.frmView)
        Dim vp As devDept.Eyeshot.Control.Viewport = v.Model1.ActiveViewport
        vp.Camera.Target = New Point3D(1300, 0, 500)
        vp.Camera.Location = New Point3D(700, -300, 1100)
        Raise(v.Model1, "OnKeyDown", New KeyEventArgs(Keys.E))
        Raise(v.Model1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, vp.Location.X + vp.Size.Width \ 2, vp.Location.Y + vp.Size.Height \ 2, 0))
    End Sub

    <Fact>
    Public Sub WeaveCheckBesideAWallFindsItOnTheSameSideUpToTheLastPoint()
        ' a wall 1 mm off the torch's web-side corner along the whole seam: half of a 6 mm weave
        ' toward it touches it, away from it nothing
        Dim v As Bridavel.frmView = SeamCell("1297.5,515,-250,1299,515,-250,1297.5,515,250,1299,515,250,1297.5,540,-250,1299,540,-250,1297.5,540,250,1299,540,250",
                                             New Line(New Point3D(1300, -200, 500), New Point3D(1300, 200, 500)))
        Try
            ' Tools > Tool Path > Pre-Collision Check, the seam picked, weave width 6, Collision Check
            v.ToolStripMenuItem_preColCheck.PerformClick()
            Dim tp As Bridavel.frmToolPath = Bridavel.frmToolPath.Instance
            PickSeam(v)
            tp.numWeaveWidth.Value = 6
            tp._btn_Collision.PerformClick()
            Assert.Equal(401, tp.m_ColResult(1).InterferencePos.Count)
            Assert.All(tp.m_ColResult(1).InterferencePos, Sub(p) Assert.Equal(Bridavel.frmToolPath.InterferecePosType.Right, p))
            tp.Close()
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PositionerUpDownAngleOfAnEdgeIsKeptAsThatAngle()
        Dim v As Bridavel.frmView = SeamCell("", New Line(New Point3D(1300, -200, 500), New Point3D(1300, 200, 500)))
        Try
            ' Weld Tool Path, the seam picked and its start shown, positioner below, up/down angle 5
            v.ToolStripMenuItem_weldToolPath.PerformClick()
            Dim tp As Bridavel.frmToolPath = Bridavel.frmToolPath.Instance
            PickSeam(v)
            tp._StartP.PerformClick()
            tp._RadioShita.Checked = True
            tp._Numeric_PosiJokashin.Value = 5
            Assert.Equal(5.0, tp.m_AngleList(0).PosiJokashin)
            Assert.Equal(0.0, tp.m_AngleList(0).TorchKatamuki)
            tp.Close()
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RemovingTheUncheckedEdgeLeavesAllWithTheCheckedEdgesResult()
        ' the seam in two halves, both weld lines
        Dim v As Bridavel.frmView = SeamCell("", New Line(New Point3D(1300, -200, 500), New Point3D(1300, 0, 500)),
                                             New Line(New Point3D(1300, 0, 500), New Point3D(1300, 200, 500)))
        Try
            ' Weld Tool Path, Search Weld Lines answered OK, the first edge checked, the second removed
            v.ToolStripMenuItem_weldToolPath.PerformClick()
            Dim tp As Bridavel.frmToolPath = Bridavel.frmToolPath.Instance
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.OK, "MessageBoxForm")
            tp._btn_WeldLineSearch.PerformClick()
            Assert.Equal(3, tp._ListBox_Edge.Items.Count)
            tp._btn_Collision.PerformClick()
            Assert.Equal(Bridavel.frmToolPath.InterfereceType.None, tp.m_ColResult(1).interference)
            tp._ListBox_Edge.ClearSelected()
            tp._ListBox_Edge.SetSelected(2, True)
            tp._btn_Remove.PerformClick()
            Assert.Equal(2, tp._ListBox_Edge.Items.Count)
            Assert.Equal(Bridavel.frmToolPath.InterfereceType.None, tp.m_ColResult(0).interference)
            tp.Close()
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CutToolPathTakesThePieceOfACurveNearestTheCursor()
        ' a straight curve of 24 mm on the plate's top, cut into 16 pieces of 1.5 mm; the cursor
        ' is 0.6 mm past the middle of piece 8 and 0.9 mm before the middle of piece 9
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        Try
            v.ToolStripMenuItem_cutToolPath.PerformClick()
            Dim vp As devDept.Eyeshot.Control.Viewport = v.Model1.ActiveViewport
            vp.Camera.Target = New Point3D(1100, 0, 500)
            vp.Camera.Location = New Point3D(1000, -300, 1100)
            Dim p As New System.Drawing.Point(vp.Location.X + vp.Size.Width \ 2, vp.Location.Y + vp.Size.Height \ 2)
            Dim w As Point3D = vp.ScreenToWorld(p)
            Dim seam As New Curve(1, {New Point3D(w.X, w.Y - 11.85, w.Z), New Point3D(w.X, w.Y + 12.15, w.Z)})
            seam.EntityData = Bridavel.mdModelCommon.iniEntitydata(Bridavel.enKind.weldLine)
            v.Model1.Blocks("1_0_0_0_0").Entities.Add(seam)
            Raise(v.Model1, "OnKeyDown", New KeyEventArgs(Keys.E))
            Raise(v.Model1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, p.X, p.Y, 0))
            Assert.Equal(w.Y - 1.35, v.m_Edges.First().Y, 3)
            Assert.Equal(w.Y + 0.15, v.m_Edges.Last().Y, 3)
            Bridavel.frmToolPath.Instance.Close()
        Finally
            v.Close()
        End Try
    End Sub

    ''' <summary>Raises an event of the control as its own input does (OnKeyDown, OnMouseDoubleClick).</summary>
    Private Shared Sub Raise(c As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    <Fact>
    Public Sub MarksOfAModelSavedTwiceFromTheMakeToolbarComeBackOnce()
        ' a cell with one mark, made in the view and kept when it closes
        Dim tch As String = OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.robotBasicPosture()
        v.MarkCreate(New System.Drawing.Point(0, 0), Nothing, Nothing, True)
        v.Close()
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(tch))
        mk._tlsb_Save.PerformClick()
        mk._tlsb_Save.PerformClick()
        Assert.False(mk.UnderEdit)
        mk.Close()

        Assert.True(Bridavel.frmMake.Instance.ShowParts(tch))
        mk = Bridavel.frmMake.Instance
        Assert.Single(mk.Model1.Blocks.SelectMany(Function(b) b.Entities.OfType(Of Joint)()))
        mk.UnderEdit = False
        mk.Close()
    End Sub

    <Fact>
    Public Sub TrajectoryRunsFromOneRegisteredPoseToTheNext()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        ' no live loop: the test poses the robot itself
        v.m_bRender = False
        Dim t As Bridavel.frmTraject = Bridavel.frmTraject.Instance
        t.Show(v)
        Dim k As Bridavel.CKinematic = CType(Bridavel.g_RobotKinematic(0, Bridavel.enKinematic.Current), Bridavel.CKinematic)
        SetJoints(0, 10, 0, 0, 0, 0)
        v.animationExe(True, True, False)
        Dim p1 As New Point3D(k.X, k.Y, k.Z)
        t._tlbPos_Btn1.PerformClick()
        SetJoints(30, 10, -10, 0, 0, 0)
        v.animationExe(True, True, False)
        Dim p2 As New Point3D(k.X, k.Y, k.Z)
        t._tlbPos_Btn1.PerformClick()

        Assert.Equal(2, t.lstPos.Items.Count)
        Dim path = t.m_TrajectList
        Assert.True(path.Count > 2)
        Assert.Equal(p1.X, path(0).Xyz(0), 4)
        Assert.Equal(p1.Y, path(0).Xyz(1), 4)
        Assert.Equal(p2.X, path(path.Count - 1).Xyz(0), 4)
        Assert.Equal(p2.Y, path(path.Count - 1).Xyz(1), 4)
        ' drawn in the view as one line per step
        Assert.Equal(path.Count - 1, t.LineEntList.Where(Function(l) l.Visible).Count())
        t.Close()
        v.Close()
    End Sub

    <Fact>
    Public Sub ToolParametersOfARobotWithoutATorchShowNoOffsets()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        ' Display > tool parameters: robot 1 of the cell carries its torch
        v._mnSubDisp_12.PerformClick()
        Dim t As Bridavel.frmToolPara = Bridavel.frmToolPara.Instance
        Assert.True(t.Visible)
        Assert.NotEqual("-", t._lblToolPara_0.Text)
        ' robot 2 has no torch: none of robot 1's offsets may stay on the page
        t._optRobot_1.Checked = True
        For i As Integer = 0 To 17
            Assert.Equal("-", t.Controls("_fraTool_" & (i \ 6).ToString).Controls("_lblToolPara_" & i.ToString).Text)
        Next
        t.Close()
        v.Close()
    End Sub

    <Fact>
    Public Sub TrajectoryOfASingleMovePassesEachStepOnce()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Dim t As Bridavel.frmTraject = Bridavel.frmTraject.Instance
        t.Show(v)
        SetJoints(0, 10, 0, 0, 0, 0)
        v.animationExe(True, True, False)
        t._tlbPos_Btn1.PerformClick()
        SetJoints(30, 10, -10, 0, 0, 0)
        v.animationExe(True, True, False)
        t._tlbPos_Btn1.PerformClick()

        ' the move's first and last segment alike: no step stands twice on the path or the slider
        Dim path = t.m_TrajectList
        For i As Integer = 1 To path.Count - 1
            Assert.False(path(i - 1).Xyz.SequenceEqual(path(i).Xyz) AndAlso path(i - 1).Rbt.SequenceEqual(path(i).Rbt))
        Next
        Assert.Equal(path.Count - 1, t.TrackBar1.Maximum)
        t.Close()
        v.Close()
    End Sub

    <Fact>
    Public Sub TrajectoryOverwriteAndDeleteWithNoPoseSelectedKeepThePoses()
        OpenCell()
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Dim t As Bridavel.frmTraject = Bridavel.frmTraject.Instance
        t.Show(v)
        SetJoints(0, 10, 0, 0, 0, 0)
        v.animationExe(True, True, False)
        t._tlbPos_Btn1.PerformClick()
        Dim first As Double = t.lstPos_List(0).Rbt(0)

        ' Overwrite and Delete pressed while no registered pose is selected
        t.lstPos.ClearSelected()
        SetJoints(30, 10, -10, 0, 0, 0)
        v.animationExe(True, True, False)
        t._tlbPos_Btn2.PerformClick()
        t._tlbPos_Btn3.PerformClick()
        Assert.Equal(1, t.lstPos.Items.Count)
        Assert.Equal(first, t.lstPos_List(0).Rbt(0))
        t.Close()
        v.Close()
    End Sub

    <Fact>
    Public Sub CaptureRecordsRobotPositionsAndReplaysThem()
        Dim c As Bridavel.frmCapture = Bridavel.frmCapture.Instance
        c.Show()
        c._chkBtn_0.Checked = True
        Assert.True(c.Rec)
        For i As Integer = 0 To 20
            Bridavel.g_RobotPosition(0, 0) = i * 2
            c.SaveData(150, False, False)
        Next
        c._chkBtn_3.Checked = True
        Assert.False(c.Rec)
        Assert.True(File.Exists(Bridavel.g_TempFolder & "\Animation.ANIM2"))

        Bridavel.g_RobotPosition(0, 0) = -99
        c._chkBtn_2.Checked = True
        Assert.True(c.Play)
        Dim seen As New List(Of Single)
        For i As Integer = 0 To 10
            c.LoadData(150, False)
            seen.Add(Bridavel.g_RobotPosition(0, 0))
        Next
        Assert.Equal(0.0F, seen(0))
        Assert.Equal(20.0F, seen(10))
        For i As Integer = 1 To seen.Count - 1
            Assert.True(seen(i) > seen(i - 1))
        Next
        c._chkBtn_3.Checked = True
        c.Close()
    End Sub

    <Fact>
    Public Sub CadEditorSketchesARectangleExtrudesItAndKeepsItInAPackage()
        Dim f As Bridavel.frmEditCAD = Bridavel.frmEditCAD.Instance
        f.Show()
        Dim m As devDept.Eyeshot.Control.Design = f.Model1
        m.ActiveViewport.SetView(viewType.Top)
        m.ActiveViewport.Camera.ProjectionMode = projectionType.Orthographic
        m.Entities.Add(New Line(0, 0, 0, 200, 200, 0))
        m.ZoomFit()
        m.Entities.Clear()

        ' a rectangle dragged with the Rectangle tool (snapped to 1 mm)
        Dim c As New System.Drawing.Point(m.Width \ 2, m.Height \ 2)
        Dim a As New System.Drawing.Point(c.X - 50, c.Y - 30), b As New System.Drawing.Point(c.X + 50, c.Y + 30)
        Dim pa As Point3D = f.Sketch.PlanePoint(a), pb As Point3D = f.Sketch.PlanePoint(b)
        f.tbSquare.Checked = True
        f.Sketch.ToolClicked(f.tbSquare)
        f.Sketch.MouseDown(New MouseEventArgs(MouseButtons.Left, 1, a.X, a.Y, 0))
        f.Sketch.MouseMove(New MouseEventArgs(MouseButtons.Left, 0, b.X, b.Y, 0))
        f.Sketch.MouseUp(New MouseEventArgs(MouseButtons.Left, 1, b.X, b.Y, 0))
        Assert.Equal(4, m.Entities.OfType(Of Line)().Count())

        ' extruded 30 mm into a closed solid
        For Each e As Entity In m.Entities
            e.Selected = True
        Next
        f.Z_value.Text = "30"
        f.Make3D.PerformClick()
        Dim solid As Brep = Assert.Single(m.Entities.OfType(Of Brep)())
        Dim area As Double = Math.Abs((pb.X - pa.X) * (pb.Y - pa.Y))
        Assert.True(area > 0)
        Assert.Equal(area * 30, Bridavel.CadTools.Volume(solid), 3)

        ' a box cut out of it (difference) takes its volume away
        For Each e As Entity In m.Entities
            e.Selected = False
        Next
        Dim corner As Point3D = solid.BoxMin
        Bridavel.CadTools.AddBox(m, corner.X - 1, corner.Y - 1, corner.Z - 1, 6, 6, 11)
        solid.Selected = True
        m.Entities(m.Entities.Count - 1).Selected = True
        Assert.True(Bridavel.CadTools.BooleanSelected(m, Bridavel.CadTools.BoolOp.Difference))
        Dim cut As Mesh = Assert.Single(m.Entities.OfType(Of Mesh)())
        ' (the boolean works on the solids' triangles, split along the other solid: within 1 % of the 250 mm³)
        Dim expected As Double = area * 30 - 5 * 5 * 10
        Assert.InRange(Bridavel.CadTools.Volume(cut), expected - 2.5, expected + 2.5)

        ' saved as a package and opened again
        Dim tch As String = Path.Combine(Path.GetTempPath(), "bview_" & Guid.NewGuid().ToString("N") & ".TCH")
        Bridavel.CadTools.SaveTch(m, tch, Nothing, Nothing)
        m.Entities.Clear()
        f.OpenFile(tch)
        Assert.Equal(Bridavel.CadTools.Volume(cut), Bridavel.CadTools.Volume(Assert.Single(m.Entities.OfType(Of Mesh)())), 3)

        ' pasted into the model editor's cell as a CAD part
        Dim cell As String = OpenCell()
        Bridavel.frmView.Instance.Close()
        Dim mk As Bridavel.frmMake = Bridavel.frmMake.Instance
        Assert.True(mk.ShowParts(cell))
        Assert.Equal(m.Entities.Count, f.PasteToMake())
        Dim kindCad As String = CStr(CInt(Bridavel.enKind.EditCAD))
        Dim pasted = mk.Model1.Blocks.SelectMany(Function(bl) bl.Entities.OfType(Of Mesh)()).
            Where(Function(e) e.EntityData IsNot Nothing AndAlso CStr(e.EntityData).Split(","c)(3) = kindCad).ToList()
        Assert.Single(pasted)
        Assert.Equal(Bridavel.CadTools.Volume(cut), Bridavel.CadTools.Volume(pasted(0)), 3)
        mk.UnderEdit = False
        mk.Close()
        f.Close()
    End Sub

End Class
