Option Strict Off
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' The view's joint marks, marks, rulers, edges (tool path), remote-mode display, the info window
''' refresh and the collision-model layers.
''' </summary>
Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>Voxel edge length (mm) of getEdgeList.</summary>
    Private m_SubTanniVoxel As Double = 5

#Region "Joint marks, marks"
    ''' <summary>Removes joint mark type (0 to 5) from its block.</summary>
    Public Sub JointMarkDelete(ByVal type As Integer)
        With m_JointMark(type)
            If .Entity IsNot Nothing Then
                For Each blk As Block In Model1.Blocks
                    If blk.Entities.Contains(.Entity) Then blk.Entities.Remove(.Entity)
                Next
            End If
            .Entity = Nothing
            .posi = Nothing
            .vec = Nothing
            .fullTrans = Nothing
            .Exist = False
        End With
        Model1.Invalidate()
    End Sub

    Private Sub ClearSelectedEntity()
        If m_SelectedEntity IsNot Nothing Then m_SelectedEntity.Selected = False
        m_SelectedEntity = Nothing
        Model1.Entities.ClearSelection()
    End Sub

    ''' <summary>Shows or hides the marks as the Marking setting says.</summary>
    Public Sub SetMarksVisble()
        Dim show As Boolean = Boolean.Parse(g_RegData.Marking)
        For Each mrk As Joint In m_markList
            mrk.Visible = show
        Next
        _mnSubDisp_10.Checked = show
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' F9: with bAlpha False every part of the model is drawn see-through, with True each part
    ''' gets back the alpha of its entity data (field 6).
    ''' </summary>
    Private Sub SetModelAlpha(ByVal bAlpha As Boolean)
        For Each blk As Block In m_Block_list
            For Each ent As Entity In blk.Entities
                If Not TypeOf ent Is Mesh OrElse ent.EntityData Is Nothing Then Continue For
                Dim d() As String = CStr(ent.EntityData).Split(","c)
                Dim alpha As Double = 1
                If d.Length > 6 Then Double.TryParse(d(6), alpha)
                If alpha <= 0 OrElse alpha > 1 Then alpha = 1
                If Not bAlpha Then alpha = Math.Min(alpha, 0.3)
                ent.Color = Color.FromArgb(CInt(255 * alpha), ent.Color)
            Next
        Next
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Joint marks 0 to 2 as the info window uses them: which exist (AXIS_LINK 0-2, and 3 for
    ''' both plates), whether the plates are marked (Axis) and their world directions (RotVec).
    ''' </summary>
    Public Sub getJoint(ByRef AXIS_LINK() As Boolean, ByRef Axis() As Boolean, ByRef RotVec() As Vector3D)
        For i As Integer = 0 To 2
            Dim p As New Point3D, v As New Vector3D
            AXIS_LINK(i) = JointMarkPosiGet(i, p, v)
            If AXIS_LINK(i) Then v.Normalize()
            RotVec(i) = v
        Next
        Axis(0) = AXIS_LINK(0)
        Axis(1) = AXIS_LINK(1)
        AXIS_LINK(3) = AXIS_LINK(0) AndAlso AXIS_LINK(1)
    End Sub

    ''' <summary>
    ''' Angles of the torch of the robot being operated against the joint marks: 0 the opening
    ''' between the plates, 1 the torch against the bisector (work angle), 2 the torch against
    ''' the plane across the seam (travel angle), 3 the torch against mark 2. bRev tells that the
    ''' torch points away from the plates; Dist and PosVec give the distance and direction from the
    ''' tool point to each mark.
    ''' </summary>
    Public Sub getJointAngle(ByRef AXIS_LINK() As Boolean, ByRef RotVec() As Vector3D, ByRef Angle() As Single, ByRef bRev As Boolean,
                             ByRef Dist() As Single, ByRef PosVec() As Vector3D)
        Dim tool As Vector3D = Nothing, tcp As Point3D = Nothing
        If Not ToolWorldPose(g_CommRobot, tcp, tool) Then Return
        If AXIS_LINK(3) Then
            Dim n0 As Vector3D = RotVec(0), n1 As Vector3D = RotVec(1)
            Angle(0) = CSng(180 - Utility.RadToDeg(Vector3D.AngleBetween(n0, n1)))
            Dim seam As Vector3D = Vector3D.Cross(n0, n1)
            Dim bis As Vector3D = n0 + n1
            If seam.Length > 0.000001 AndAlso bis.Length > 0.000001 Then
                seam.Normalize()
                bis.Normalize()
                Dim across As Vector3D = tool - seam * Vector3D.Dot(tool, seam)
                If across.Length > 0.000001 Then Angle(1) = CSng(Utility.RadToDeg(Vector3D.AngleBetween(across, bis * -1)))
                Angle(2) = CSng(Utility.RadToDeg(Math.Asin(Math.Max(-1, Math.Min(1, Vector3D.Dot(tool, seam))))))
                bRev = Vector3D.Dot(tool, bis) > 0
            End If
        End If
        If AXIS_LINK(2) Then Angle(3) = CSng(Utility.RadToDeg(Vector3D.AngleBetween(tool, RotVec(2))))
        For i As Integer = 0 To 2
            Dim p As New Point3D, v As New Vector3D
            If JointMarkPosiGet(i, p, v) Then
                Dim d As Vector3D = (p - tcp).AsVector
                Dist(i) = CSng(d.Length)
                If d.Length > 0 Then d.Normalize()
                PosVec(i) = d
            End If
        Next
    End Sub

    ''' <summary>Tool point (mm) and approach direction of robot rNo in the world.</summary>
    Private Function ToolWorldPose(ByVal rNo As Integer, ByRef tcp As Point3D, ByRef approach As Vector3D) As Boolean
        If g_RobotKinematic(rNo, enKinematic.Current) Is Nothing Then Return False
        Dim k As Object = g_RobotKinematic(rNo, enKinematic.Current)
        For i As Integer = 0 To 5
            k.angle(i) = g_RobotPosition(rNo, i)
        Next
        k.Cptob()
        Dim t As Transformation = RobotToWorld(rNo)
        tcp = New Point3D(k.X * 1000, k.Y * 1000, k.Z * 1000)
        tcp.TransformBy(t)
        approach = New Vector3D(k.fax, k.fay, k.faz)
        approach.TransformBy(t)
        approach.Normalize()
        Return True
    End Function

    ''' <summary>Robot frame of rNo to world: its stand (parents of the base) times its base offset.</summary>
    Private Function RobotToWorld(ByVal rNo As Integer) As Transformation
        Dim off As Transformation = If(m_rbtOffsetMatrix(rNo), New Transformation(1.0))
        Return getOffsetSouchiMatrix(rNo, Nothing) * off
    End Function

    ''' <summary>
    ''' Keeps the info window up to date (timer): axes, tool pose, devices, singularity, joint
    ''' marks and torch angles of the robot being operated.
    ''' </summary>
    Private Sub UpDateInfo()
        If Not frmInfo.Instance.Visible Then Return
        Dim fps As Single = FRAME_RATE
        frmInfo.Instance.DispAxis(fps)
        frmInfo.Instance.DispDevice()
        Dim k As Object = g_RobotKinematic(g_CommRobot, enKinematic.Current)
        Dim pos(6) As Single
        Dim bDisp As Boolean = k IsNot Nothing
        If bDisp Then
            For i As Integer = 0 To 5
                k.angle(i) = g_RobotPosition(g_CommRobot, i)
            Next
            k.Cptob()
            pos(0) = CSng(k.X * 1000) : pos(1) = CSng(k.Y * 1000) : pos(2) = CSng(k.Z * 1000)
            pos(3) = CSng(k.a) : pos(4) = CSng(k.b) : pos(5) = CSng(k.c)
            pos(6) = CSng(Math.Sqrt(k.wx ^ 2 + k.wy ^ 2))
        End If
        frmInfo.Instance.DispPosition(1, bDisp, pos, fps)
        frmInfo.Instance.DispPosition(0, bDisp, pos, fps)
        frmInfo.Instance.DIspSingularity(bDisp, pos)

        Dim link(3) As Boolean, axis(1) As Boolean, rot(2) As Vector3D
        Dim ang(3) As Single, rev As Boolean, dist(2) As Single, posVec(2) As Vector3D
        getJoint(link, axis, rot)
        getJointAngle(link, rot, ang, rev, dist, posVec)
        Dim bMark() As Boolean = {m_JointMark(0).Exist, m_JointMark(1).Exist}
        Dim bAng() As Boolean = {link(3), link(3), link(3), link(2)}
        frmInfo.Instance.DispJoint(bMark, bAng, ang, rot)
        If bDisp Then
            Dim noa() As Vector3D = {New Vector3D(k.fnx, k.fny, k.fnz), New Vector3D(k.fox, k.foy, k.foz), New Vector3D(k.fax, k.fay, k.faz)}
            Dim wld(2) As Vector3D
            Dim t As Transformation = RobotToWorld(g_CommRobot)
            For i As Integer = 0 To 2
                wld(i) = CType(noa(i).Clone, Vector3D)
                wld(i).TransformBy(t)
            Next
            Dim abc() As Single = {pos(3), pos(4), pos(5)}
            frmInfo.Instance.DispTorch(True, abc, wld, noa)
        Else
            frmInfo.Instance.DispTorch(False, Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' After a move from the pop-up menu: brings the pose, the wire and the info up to date.
    ''' </summary>
    Private Sub TAxisInWork()
        animationExe(True, True, False)
        Createwire(g_CommRobot)
        UpDateInfo()
    End Sub

    ''' <summary>
    ''' Camera mode "wire": the camera looks at the wire tip of the robot being operated.
    ''' </summary>
    Private Sub CameraMove(ByVal frameRate As Integer)
        Dim tcp As Point3D = Nothing, approach As Vector3D = Nothing
        If m_CamMode <> "wire" OrElse Not ToolWorldPose(g_CommRobot, tcp, approach) Then Return
        Dim cam As Camera = Model1.ActiveViewport.Camera
        cam.Target = tcp
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' True while robot no is held slow (tortoise): it is near a singular pose or touches
    ''' something.
    ''' </summary>
    Public Function IsTortoise(ByVal no As Integer) As Boolean
        If no < 0 OrElse no > g_MAX_ROBOT_NO Then Return False
        Return g_Singular(no) OrElse (g_Collision AndAlso g_DispRobotEnable(no) <> 0)
    End Function
#End Region

#Region "Remote"
    ''' <summary>Shows the remote sub-mode (actual machine / no communication) while remote mode is on.</summary>
    Friend Sub RmoteModeSwitch(ByVal remote As Boolean, ByVal subMode As enRemoteSubMode)
        lblRemoteSubMode.Visible = remote
        RemoteArcFailedRecover.Enabled = remote
        If subMode = enRemoteSubMode.ActualMachine Then
            lblRemoteSubMode.Text = "実機"
            lblRemoteSubMode.BackColor = Color.OrangeRed
        Else
            lblRemoteSubMode.Text = "通信なし"
            lblRemoteSubMode.BackColor = Color.LightGray
        End If
        UpdateJobModeSwitch()
    End Sub
#End Region

#Region "Ruler, wire"
    ''' <summary>Rebuilds the torch rulers of every robot and puts them on the tool points.</summary>
    Public Sub RulerCreateMain()
        Dim b(g_MAX_ROBOT_NO) As Boolean
        For r As Integer = 0 To g_MAX_ROBOT_NO
            If g_RobotKinematic(r, enKinematic.Current) Is Nothing Then Continue For
            RulerCreateSub(r)
            b(r) = True
        Next
        RulerMove(b)
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub

    ''' <summary>Puts the ruler of each robot flagged in b on its tool point, along its tool axes.</summary>
    Private Sub RulerMove(ByVal b() As Boolean)
        For r As Integer = 0 To Math.Min(b.Length - 1, g_MAX_ROBOT_NO)
            If Not b(r) OrElse Not m_RulerExist(r) OrElse m_RulerCurrent(r) Is Nothing Then Continue For
            Dim k As Object = g_RobotKinematic(r, enKinematic.Current)
            If k Is Nothing Then Continue For
            For i As Integer = 0 To 5
                k.angle(i) = g_RobotPosition(r, i)
            Next
            k.Cptob()
            Dim t As New Transformation(New Point3D(k.X * 1000, k.Y * 1000, k.Z * 1000),
                                        New Vector3D(k.fnx, k.fny, k.fnz), New Vector3D(k.fox, k.foy, k.foz), New Vector3D(k.fax, k.fay, k.faz))
            m_RulerCurrent(r).Transformation = RobotToWorld(r) * t
        Next
    End Sub

    ''' <summary>Sets the wire extension of robot rNo (mm) and rebuilds its wire meshes.</summary>
    Public Sub changeWireExt(ByVal rNo As Integer, ByVal ext As Double)
        Dim keep As Double = g_WireExt(rNo, 0, g_ToolNo(rNo), 0)
        For Each br As BlockReference In m_BlockRef_list
            Dim parts() As String = br.BlockName.Split("_"c)
            If parts.Length < 4 OrElse parts(0) <> "0" OrElse parts(1) <> rNo.ToString OrElse parts(3) <> "31" Then Continue For
            If br.EntityData Is Nothing OrElse Not Model1.Blocks.Contains(br.BlockName) Then Continue For
            Dim d() As String = CStr(br.EntityData).Split(","c)
            If d.Length < 19 Then Continue For
            Dim blk As Block = Model1.Blocks(br.BlockName)
            For i As Integer = blk.Entities.Count - 1 To 0 Step -1
                Dim ed As Object = blk.Entities(i).EntityData
                If TypeOf blk.Entities(i) Is Mesh AndAlso ed IsNot Nothing AndAlso CStr(ed).Split(","c)(3) = CStr(enKind.wireExt) Then blk.Entities.RemoveAt(i)
            Next
            ' field order X, Z, Y as in convert_FixWeldTorchData
            Dim basisPos As New Point3D(CDbl(d(13)), CDbl(d(15)), CDbl(d(14)))
            Dim vec As New Point3D(CDbl(d(16)), CDbl(d(18)), CDbl(d(17)))
            If ext > 0 Then blk.Entities.Add(convert_CreateWire(rNo, vec, basisPos, ext))
        Next
        g_WireExt(rNo, 0, g_ToolNo(rNo), 0) = keep
        g_WireExt(rNo, g_TorchNo(rNo), g_ToolNo(rNo), 1) = ext
        Createwire(rNo)
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub
#End Region

#Region "Collision model layers, touch search"
    ''' <summary>
    ''' Applies the layer switches to the collision model: weld beads (kind 38) shown with
    ''' bWeldSolid, cut faces and dead heads (42, 43) as the view shows them, other parts by layer.
    ''' </summary>
    Private Sub changeLayerModel2(ByVal bLayer As Boolean, ByVal bWeldSolid As Boolean, ByVal bRefresh As Boolean)
        For Each blk As Block In Model2.Blocks
            For Each ent As Entity In blk.Entities
                If ent.EntityData Is Nothing OrElse TypeOf ent Is BlockReference Then Continue For
                Dim d() As String = CStr(ent.EntityData).Split(","c)
                If d.Length <= 7 Then Continue For
                Dim layer As Integer
                Integer.TryParse(d(7), layer)
                Select Case d(3)
                    Case "38"
                        ent.Visible = bWeldSolid
                    Case "42"
                        ent.Visible = m_SetsudanDisp
                    Case "43"
                        ent.Visible = m_OshiyuDisp
                    Case Else
                        If bLayer AndAlso layer >= 1 AndAlso layer <= 6 Then ent.Visible = m_Layer(layer - 1)
                End Select
            Next
        Next
        If bRefresh AndAlso Model2.Visible Then
            Model2.Entities.Regen()
            Model2.Invalidate()
        End If
    End Sub

    ''' <summary>Model2 takes the same mouse settings as the view while it is shown.</summary>
    Private Sub setMouseModel2()
        Model2.ActionMode = If(Model2.Visible, devDept.Eyeshot.actionType.None, Model1.ActionMode)
        Model2.Cursor = Model1.Cursor
    End Sub

    ''' <summary>
    ''' First work part of the collision model that the segment (world) passes through: the part
    ''' and its world transformation.
    ''' </summary>
    Private Function srch_FindClosestEntity(ByVal seg As Segment3D, ByRef ent As Object, ByRef mat As Transformation) As Boolean
        For Each blk As Block In Model2.Blocks
            If Not blk.Name.StartsWith("1_") Then Continue For
            For Each e As Entity In blk.Entities
                If Not TypeOf e Is Mesh Then Continue For
                Dim names As List(Of String) = UserUtility.GetParent(Model2.Blocks, e)
                names.Reverse()
                Dim t As Transformation = ParentsMatrix(Model2, names)
                If e.FindClosestTriangle(t, seg).Count > 0 Then
                    ent = e
                    mat = t
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>The reference of the collision model that places the part block holding an edge.</summary>
    Private Function GetParentRefForEdgeHigeAuto(ByVal parentBlock As String) As BlockReference
        For Each blk As Block In Model2.Blocks
            For Each ent As Entity In blk.Entities
                Dim br As BlockReference = TryCast(ent, BlockReference)
                If br IsNot Nothing AndAlso br.BlockName = parentBlock Then Return br
            Next
        Next
        Return Nothing
    End Function
#End Region

#Region "Edges (tool path)"
    ''' <summary>
    ''' Makes ent (a line or arc in block parentBlock) an edge of the tool path: it gets a new key
    ''' ("Edge" and a number, field 19) and kind TempEdge (field 3), goes into the block, gets its
    ''' points (one per mm) and torch / positioner / wall vectors (EdgeHigeAuto), and is added to
    ''' the tool path window's list at position index (0 = at the end).
    ''' </summary>
    Public Sub EdgeCreate(ByVal parentBlock As String, ByVal ent As Entity, ByVal bSel As Boolean, ByVal index As Integer)
        If ent Is Nothing OrElse Not Model1.Blocks.Contains(parentBlock) Then Return
        Dim d() As String = If(ent.EntityData Is Nothing, New String() {}, CStr(ent.EntityData).Split(","c))
        If d.Length <= enEnty.m33 Then
            Dim def() As String = iniEntitydata(enKind.TempEdge).Split(","c)
            Array.Copy(d, def, d.Length)
            d = def
        End If
        ' an edge carries the 48 entity fields and the 32 weld fields (enWeldCsv), as the tool
        ' path CSV stores them
        If d.Length < EDGE_DATA_FIELDS Then
            Dim full(EDGE_DATA_FIELDS - 1) As String
            For i As Integer = 0 To full.Length - 1
                full(i) = If(i < d.Length, d(i), "")
            Next
            d = full
        End If
        d(enEnty.kind) = CStr(enKind.TempEdge)
        If Not IsShapeKey(d(enEnty.Tag)) Then d(enEnty.Tag) = NewEdgeKey(ent)
        ent.EntityData = String.Join(",", d)
        ent.Color = Color.Yellow
        ent.ColorMethod = colorMethodType.byEntity
        ent.LineWeight = 3
        ent.LineWeightMethod = colorMethodType.byEntity
        Model1.Blocks(parentBlock).Entities.Add(ent)

        EdgeFill(ent, parentBlock)
        Dim key As String = EdgeGetKey(ent)
        With frmToolPath.Instance
            ' the list draws each row with its collision result: no drawing until both are in
            ._ListBox_Edge.BeginUpdate()
            If index <= 0 OrElse index > m_EdgeList.Count Then
                m_EdgeList.Add(m_Edges)
                m_V1List.Add(m_V1s.ToArray())
                m_V2List.Add(m_V2s.ToArray())
                m_V3List.Add(m_V3s.ToArray())
                ._ListBox_Edge.Items.Add(key)
                .AddAngleInfo()
                .AddCollisionInfo()
            Else
                m_EdgeList.Insert(index, m_Edges)
                m_V1List.Insert(index, m_V1s.ToArray())
                m_V2List.Insert(index, m_V2s.ToArray())
                m_V3List.Insert(index, m_V3s.ToArray())
                ._ListBox_Edge.Items.Insert(index + 1, key)
                .InsertAngleInfo(index)
                .InsertCollisionInfo(index + 1)
            End If
            ._ListBox_Edge.EndUpdate()
            .InitializeAfterCreateEdge()
            If bSel Then .ClearAndAddSelKey(key)
        End With
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub

    ''' <summary>Points (one per mm) and vectors of an edge into m_Edges, m_V1s..m_V3s, m_EdgeParent.</summary>
    Private Sub EdgeFill(ByVal ent As Entity, ByVal parentBlock As String)
        m_EdgeParent = String.Join(",", GetParents(ent))
        m_Edges = CType(ent, ICurve).GetPointsByLength(1)
        m_V1s.Clear()
        m_V2s.Clear()
        m_V3s.Clear()
        EdgeHigeAuto(ent, parentBlock)
        ' Without a collision model around the edge the torch stands upright.
        If m_V1s.Count <> m_Edges.Length Then
            m_V1s.Clear()
            m_V2s.Clear()
            m_V3s.Clear()
            For i As Integer = 0 To m_Edges.Length - 1
                m_V1s.Add(New Vector3D(0, 0, 1))
                m_V2s.Add(New Vector3D(0, 0, 1))
                m_V3s.Add(New Vector3D(0, 0, 1))
            Next
        End If
    End Sub

    Private Const EDGE_DATA_FIELDS As Integer = 80

    ''' <summary>A key of the form the tool path CSV rebuilds the edge from ("Line   _" or "Curve _" and coordinates).</summary>
    Private Shared Function IsShapeKey(key As String) As Boolean
        If String.IsNullOrEmpty(key) Then Return False
        Dim f() As String = key.Split("_"c)
        Return (f(0) = "Line   " AndAlso f.Length = 7) OrElse (f(0) = "Curve " AndAlso f.Length = 10)
    End Function

    ''' <summary>
    ''' Key of a new edge, its shape in its block: "Line   _x1_y1_z1_x2_y2_z2" for a line,
    ''' "Curve _" and start, middle and end point for other curves (the tool path CSV makes the
    ''' edge again from it). A key already in use gets "Edge" and a number instead.
    ''' </summary>
    Private Function NewEdgeKey(ByVal ent As Entity) As String
        Dim used As New HashSet(Of String)
        For Each o As Object In frmToolPath.Instance._ListBox_Edge.Items
            used.Add(CStr(o))
        Next
        For Each blk As Block In Model1.Blocks
            For Each e As Entity In blk.Entities
                If e Is ent OrElse e.EntityData Is Nothing Then Continue For
                Dim d() As String = CStr(e.EntityData).Split(","c)
                If d.Length > enEnty.Tag Then used.Add(d(enEnty.Tag))
            Next
        Next
        Dim pts As New List(Of Point3D)
        Dim head As String
        If TypeOf ent Is Line Then
            head = "Line   "
            pts.Add(CType(ent, Line).StartPoint) : pts.Add(CType(ent, Line).EndPoint)
        Else
            head = "Curve "
            Dim c As ICurve = CType(ent, ICurve)
            Dim p() As Point3D = c.GetPointsByLength(Math.Max(c.Length() / 2, 0.000001))
            pts.Add(c.StartPoint) : pts.Add(If(p.Length >= 3, p(1), Point3D.MidPoint(c.StartPoint, c.EndPoint))) : pts.Add(c.EndPoint)
        End If
        Dim key As String = head
        For Each p As Point3D In pts
            key &= "_" & p.X.ToString("R", Globalization.CultureInfo.InvariantCulture) & "_" & p.Y.ToString("R", Globalization.CultureInfo.InvariantCulture) & "_" & p.Z.ToString("R", Globalization.CultureInfo.InvariantCulture)
        Next
        If Not used.Contains(key) Then Return key
        Dim n As Integer = 1
        Do While used.Contains(EDGE & n.ToString)
            n += 1
        Loop
        Return EDGE & n.ToString
    End Function

    ''' <summary>Key (field 19) of an edge entity.</summary>
    Public Function EdgeGetKey(ByVal ent As Entity) As String
        If ent Is Nothing OrElse ent.EntityData Is Nothing Then Return ""
        Dim d() As String = CStr(ent.EntityData).Split(","c)
        Return If(d.Length > enEnty.Tag, d(enEnty.Tag), "")
    End Function

    ''' <summary>
    ''' The edge entities with this key and the block that holds them. With bSetCurrent the edge's
    ''' points and vectors become the current ones (m_Edges, m_V1s..m_V3s).
    ''' </summary>
    Public Function EdgeGetItems(ByVal key As String, ByVal bSetCurrent As Boolean, ByRef parentBlock As String, ByRef items As List(Of Entity)) As Boolean
        If items Is Nothing Then items = New List(Of Entity)
        For Each blk As Block In Model1.Blocks
            For Each e As Entity In blk.Entities
                If Not (TypeOf e Is Line OrElse TypeOf e Is Arc) OrElse e.EntityData Is Nothing Then Continue For
                Dim d() As String = CStr(e.EntityData).Split(","c)
                If d.Length > enEnty.Tag AndAlso d(enEnty.kind) = CStr(enKind.TempEdge) AndAlso d(enEnty.Tag) = key Then
                    items.Add(e)
                    parentBlock = blk.Name
                End If
            Next
        Next
        If items.Count = 0 Then Return False
        If bSetCurrent Then
            Dim idx As Integer = frmToolPath.Instance.SelKeyToIndex(key)
            If idx >= 0 AndAlso idx < m_EdgeList.Count Then
                m_Edges = m_EdgeList(idx)
                m_V1s.Clear() : m_V1s.AddRange(m_V1List(idx))
                m_V2s.Clear() : m_V2s.AddRange(m_V2List(idx))
                m_V3s.Clear() : m_V3s.AddRange(m_V3List(idx))
                m_EdgeParent = String.Join(",", GetParents(items(0)))
            End If
        End If
        Return True
    End Function

    ''' <summary>Builds the guide lines, points and vectors of edge key again (after angle changes).</summary>
    Public Sub EdgeReMake(ByVal key As String)
        Dim parentBlock As String = ""
        Dim items As New List(Of Entity)
        If Not EdgeGetItems(key, False, parentBlock, items) Then Return
        Dim blk As Block = Model1.Blocks(parentBlock)
        For i As Integer = blk.Entities.Count - 1 To 0 Step -1
            Dim e As Entity = blk.Entities(i)
            If e.EntityData Is Nothing Then Continue For
            Dim d() As String = CStr(e.EntityData).Split(","c)
            If d.Length > enEnty.Tag AndAlso d(enEnty.kind) = "25" AndAlso d(enEnty.Tag) = key Then blk.Entities.RemoveAt(i)
        Next
        EdgeFill(items(0), parentBlock)
        Dim idx As Integer = frmToolPath.Instance.SelKeyToIndex(key)
        If idx >= 0 AndAlso idx < m_EdgeList.Count Then
            m_EdgeList(idx) = m_Edges
            m_V1List(idx) = m_V1s.ToArray()
            m_V2List(idx) = m_V2s.ToArray()
            m_V3List(idx) = m_V3s.ToArray()
        End If
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub

    ''' <summary>Removes the edge ent (with its guide lines) from the model and the tool path window.</summary>
    Private Sub EdgeDeleteEntity(ByVal parentBlock As String, ByVal ent As Entity)
        Dim key As String = EdgeGetKey(ent)
        If key = "" Then Return
        With frmToolPath.Instance
            .RemoveEdgeMain(key)
            .RemoveItemFromListBox(key)
            .RemoveSelKey(key)
            .RemovePreviousKey(key)
        End With
    End Sub

    ''' <summary>
    ''' The line or arc under the mouse: its holding block, a copy of it and its kind (16 an edge,
    ''' 15 a weld line, -1 any other curve). False when no curve is there.
    ''' </summary>
    Private Function EdgeMousePick(ByVal location As Point, ByRef parentBlock As String, ByRef curve As ICurve, ByRef kind As Integer) As Boolean
        Dim mode As devDept.Eyeshot.Control.Workspace.assemblySelectionType = Model1.AssemblySelectionMode
        Model1.AssemblySelectionMode = devDept.Eyeshot.Control.Workspace.assemblySelectionType.Leaf
        Dim item As SelectedItem = Model1.GetItemUnderMouseCursor(location)
        Model1.AssemblySelectionMode = mode
        If item Is Nothing OrElse Not TypeOf item.Item Is ICurve OrElse item.Parents Is Nothing OrElse item.Parents.Count = 0 Then Return False
        Dim ent As Entity = DirectCast(item.Item, Entity)
        parentBlock = item.Parents.Peek.BlockName
        curve = CType(ent.Clone, ICurve)
        kind = -1
        If ent.EntityData IsNot Nothing Then
            Dim d() As String = CStr(ent.EntityData).Split(","c)
            If d.Length > 3 AndAlso (d(3) = "15" OrElse d(3) = "16") Then kind = CInt(d(3))
        End If
        Return True
    End Function
#End Region

End Class
