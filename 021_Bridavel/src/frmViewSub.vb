' Handles picking and marking in the Eyeshot model for frmView. It brings two joints into a common
' frame, renames a joint through a dialog, and acts on clicks of the viewport toolbar. It also
' picks the tool path mode and narrows a picked curve to one segment. It places and flips a
' direction arrow on the robot, hit-tests weld lines under the mouse, and orients line and arc
' edges. Entity data is a comma-separated string: fields are read by index (enEnty) and rewritten
' by split and join, so no field may itself contain a comma. Slot 2 of m_JointMark holds the
' arrow, and m_ArrowMode records which direction it shows.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports System.Runtime.InteropServices
Imports Bridavel.WindowsApplication1


Partial Public Class frmView
    Inherits Form

    ''' <summary>
    ''' Returns True when both joints have the same first parent entry, or when any exception is
    ''' raised; rtnP is then left as it was. Otherwise returns False and fills rtnP with the two
    ''' joint positions expressed in one shared frame, with rtnParent naming that frame.
    ''' </summary>
    Private Function MarkParentFix(ByVal ent1 As Joint, ByVal ent2 As Joint, ByRef rtnP() As Point3D,
                                   ByRef rtnParent As String) As Boolean

        ' AddRange copies the entries, so the lists passed on to GetParentsMatrix are new lists,
        ' not the ones GetParents returned.
        Dim v1parents As List(Of String) = GetParents(ent1)
        Dim p1Parents2 As New List(Of String)
        p1Parents2.AddRange(v1parents)
        Dim v2parents As List(Of String) = GetParents(ent2)
        Dim p2Parents2 As New List(Of String)
        p2Parents2.AddRange(v2parents)

        Try
            ' Only index 0 of each chain is compared; an empty chain throws here and goes to the
            ' Catch.
            If p1Parents2(0) = p2Parents2(0) Then
                rtnParent = p1Parents2(0)
                Return True
            Else

                Dim trans1 As Transformation = New Identity()
                Dim trans2 As Transformation = New Identity()
                ' Each matrix is built from the block transforms named in the joint's parent
                ' chain; applying it takes the joint's local position into world coordinates.
                trans1 = UserUtility.GetParentsMatrix(frmView.Instance.Model1.Blocks, p1Parents2)
                trans2 = UserUtility.GetParentsMatrix(frmView.Instance.Model1.Blocks, p2Parents2)

                Dim rtnPoint(1) As Point3D
                rtnPoint(0) = ent1.Position.Clone
                rtnPoint(1) = ent2.Position.Clone

                rtnPoint(0).TransformBy(trans1)
                rtnPoint(1).TransformBy(trans2)

                ' The top parent name is split on underscores and its first field is tested. When
                ' it is "1" for the first joint, both world points are mapped back through the
                ' inverse of that joint's chain, so they end up in its local frame. The first
                ' joint is tested first, so it wins when both chains qualify.
                If p1Parents2(0).ToString.Split("_")(0) = "1" Then
                    Dim TransInv As Transformation = New Identity()
                    TransInv = trans1.Clone
                    TransInv.Invert()
                    rtnPoint(0).TransformBy(TransInv)
                    rtnPoint(1).TransformBy(TransInv)
                    rtnP = rtnPoint
                    rtnParent = p1Parents2(0)
                ElseIf p2Parents2(0).ToString.Split("_")(0) = "1" Then
                    Dim TransInv As Transformation = New Identity()
                    TransInv = trans2.Clone
                    TransInv.Invert()
                    rtnPoint(0).TransformBy(TransInv)
                    rtnPoint(1).TransformBy(TransInv)
                    rtnP = rtnPoint
                    rtnParent = p2Parents2(0)
                Else
                    rtnP = rtnPoint
                    rtnParent = "0_0_0_0_0"
                End If
                Return False
            End If

        Catch ex As Exception
            rtnParent = p1Parents2(0)
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Picks the entity under m_CursorPos; only a Joint is handled. Its name field is shown in
    ''' frmName for editing and written back when the new text is accepted.
    ''' </summary>
    Private Sub MarkAddName()
        Dim frmName As New frmName

        Dim found As Boolean
        Dim ent As Object = Nothing
        Dim point As Point3D = Point3D.Origin
        Dim triangle As Vector3D = Nothing

        found = FindTriangleAndVertex(m_CursorPos, triangle, point, ent)
        If found Then
            If TypeOf (ent) Is Joint Then
                ' Index 1 of the split entity data is the field shown and edited here.
                Dim EntityData() As String = CType(ent, Joint).EntityData.ToString.Split(",")
                Dim str As String = EntityData(1)
                frmName.InpName = str
                frmName.Text = My.Resources.str4801
                frmName.ShowDialog()
                ' An empty result leaves the joint's data untouched.
                If frmName.InpName <> "" Then
                    ' A comma would split into an extra field on the next read and shift every
                    ' later field, so such input is refused with a message.
                    If frmName.InpName.Contains(",") Then
                        Dim Message As String =
                           My.Resources.ResourceManager.GetString("FF_View_36")
                        MessageBox.Show(Message, "Error",
                              MessageBoxButtons.OK, MessageBoxIcon.Error,
                              MessageBoxDefaultButton.Button1,
                              MessageBoxOptions.DefaultDesktopOnly)
                    Else
                        ' The data is split again and only field 1 is replaced, so every other
                        ' field keeps its value; bMark records that a mark was changed.
                        Dim EntityData2() As String = CType(ent, Joint).EntityData.ToString.Split(",")
                        EntityData2(1) = frmName.InpName
                        CType(ent, Joint).EntityData = String.Join(",", EntityData2)
                        g_ModelPath.bMark = True
                    End If
                End If
            End If
        End If
        ' The dialog is created before the pick, so it is disposed on every path, found or not.
        frmName.Dispose()
        frmName = Nothing
    End Sub

    ''' <summary>
    ''' Hit-tests each button of the active viewport's toolbar against the cursor's screen position.
    ''' The button rectangle is in Model1 client coordinates, so only its top-left corner is
    ''' converted to screen; width and height stay the same. The comparisons are strict, so a cursor
    ''' exactly on an edge does not count.
    ''' </summary>
    Private Sub ToolBarClick()

        For Each bt As devDept.Eyeshot.Control.ToolBarButton In Me.Model1.ActiveViewport.ToolBar.Buttons
            Dim rec As Rectangle = bt.Rectangle
            Dim LeftTop As New Point(rec.X, rec.Y)
            LeftTop = Me.Model1.PointToScreen(LeftTop)
            rec.X = LeftTop.X
            rec.Y = LeftTop.Y
            If Cursor.Position.X > rec.Left And Cursor.Position.X < rec.Right _
                    And Cursor.Position.Y > rec.Top And Cursor.Position.Y < rec.Bottom Then
                If bt.Name = "ZoomFit" Then
                    Me.Model1.ZoomFit()
                ElseIf bt.Name = "Home" Then
                    ' With Ctrl held, only the basic posture is applied. Without it, the posture
                    ' is applied and then, for each of the four rows, robot axes 6–8 and
                    ' positioner axes 0–5 are zeroed, along with all 15 device axes. sendAxis runs
                    ' in both cases.
                    If (ModifierKeys And Keys.Control) = Keys.Control Then
                        '  codes for CTRL key pressed 
                        robotBasicPosture()
                    Else
                        robotBasicPosture()
                        Dim ii As Integer = 0
                        Dim jj As Integer = 0
                        For jj = 0 To 3
                            For ii = 6 To 8
                                g_RobotPosition(jj, ii) = 0.0 ' ロボット
                            Next
                            For ii = 0 To 5
                                g_PositionerPosition(jj, ii) = 0.0 ' 位置決め
                            Next

                        Next
                        For ii = 0 To 14
                            g_DevicePosition(ii) = 0.0 ' その他機器
                        Next

                    End If
                    frmInfo.Instance.sendAxis()

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only acts while the tool path form is hidden. The first entity in any block whose kind field
    ''' equals Oshiyu or Setsu switches the form to CutToolPath mode. When none match, the previous
    ''' mode stays, since this never sets any other mode. A kind field that is not numeric makes
    ''' CDbl throw.
    ''' </summary>
    Private Sub CheckCutModel()
        If frmToolPath.Instance.Visible = False Then
            For Each blk As Block In frmView.Instance.Model1.Blocks
                For Each ent As Entity In blk.Entities
                    Dim EntityData() As String = ent.EntityData.ToString.Split(",")
                    If CDbl(EntityData(enEnty.kind)) = enKind.Oshiyu Or CDbl(EntityData(enEnty.kind)) = enKind.Setsu Then
                        frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.CutToolPath
                        ' Exit For leaves only the inner loop; the outer loop goes on to the next
                        ' block, but setting the mode again has no further effect.
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' First offers the curve and the cursor's world point to NormalizeToolPathCircleEdge; a
    ''' different ICurve entity coming back replaces addItem and ends the call. Otherwise, in
    ''' CutToolPath mode, a Curve is split into arcs and lines. addItem becomes the piece whose
    ''' chord midpoint, the average of its start and end, is nearest the cursor.
    ''' </summary>
    Private Sub TypeChange(ByRef addItem As ICurve, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim sourceEntity As devDept.Eyeshot.Entities.Entity = TryCast(addItem, devDept.Eyeshot.Entities.Entity)
        If sourceEntity IsNot Nothing Then
            Dim worldSelect As Point3D = CType(Model1.ActiveViewport.ScreenToWorld(e.Location).Clone(), Point3D)
            Dim builtEntity As devDept.Eyeshot.Entities.Entity = frmToolPath.NormalizeToolPathCircleEdge(sourceEntity, worldSelect)
            ' Getting the same entity back means no replacement was built, so the cut-mode
            ' handling below runs instead.
            If builtEntity IsNot Nothing AndAlso Not Object.ReferenceEquals(builtEntity, sourceEntity) AndAlso TypeOf builtEntity Is ICurve Then
                addItem = CType(builtEntity, ICurve)
                Return
            End If
        End If

        Dim rtnedge As ICurve()
        If frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.CutToolPath Then
            If TypeOf (addItem) Is Curve Then
                rtnedge = CType(addItem, Curve).ConvertToArcsAndLines
                ' Starting at MaxValue lets the first piece always win at first; the strict <
                ' keeps the earlier piece on a tie. Example: a line from x=0 to x=10 and an arc
                ' from 10 to 20 have midpoints 5 and 15, so a cursor at x=12 (distance 3 against
                ' 7) selects the arc.
                Dim ln As Double = Double.MaxValue
                For Each ice As ICurve In rtnedge
                    If TypeOf (ice) Is Line Then
                        Dim MCursor As Point3D = CType(Model1.ActiveViewport.ScreenToWorld(e.Location).Clone(), Point3D)
                        Dim ilin As Point3D = Point3D.MidPoint(ice.StartPoint, ice.EndPoint)
                        If MCursor.DistanceTo(ilin) < ln Then
                            addItem = ice
                            ln = MCursor.DistanceTo(ilin)
                        End If

                    ElseIf TypeOf (ice) Is Arc Then

                        Dim MCursor As Point3D = CType(Model1.ActiveViewport.ScreenToWorld(e.Location).Clone(), Point3D)
                        ' For an arc this is the midpoint of its chord, not a point on the arc.
                        Dim ilin As Point3D = Point3D.MidPoint(ice.StartPoint, ice.EndPoint)
                        If MCursor.DistanceTo(ilin) < ln Then
                            addItem = ice
                            ln = MCursor.DistanceTo(ilin)
                        End If
                    End If
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a yellow arrow mesh, stores it in m_JointMark slot 2 and adds it to the robot's
    ''' block. Mode 0 points along +X turned about Y by the negated b angle of the current robot's
    ''' kinematics; modes 1 to 5 point along +X, −X, +Y, −Y and −Z.
    ''' </summary>
    Private Function ArrowMarkOnRobot(ByVal ArrowMode As Integer) As Boolean
        Dim jointID As Integer = 2
        ' An existing arrow is removed first, so the slot never holds two.
        If m_JointMark(jointID).Exist = True Then
            ' すでに作ってあったら、消す
            JointMarkDelete(jointID)
        End If
        Dim vec As New Vector3D
        Select Case ArrowMode
            Case 0
                vec.X = 1.0
                vec.Y = 0.0
                vec.Z = 0.0

                Dim trans As New Transformation(1.0)
                trans.Rotation(devDept.Geometry.Utility.DegToRad(-g_RobotKinematic(g_CommRobot, 1).b), New Vector3D(0.0, 1.0, 0.0), New Point3D(0, 0, 0))
                vec.TransformBy(trans)

            Case 1
                vec.X = 1.0
                vec.Y = 0.0
                vec.Z = 0.0
            Case 2
                vec.X = -1.0
                vec.Y = 0.0
                vec.Z = 0.0
            Case 3
                vec.X = 0.0
                vec.Y = 1.0
                vec.Z = 0.0
            Case 4
                vec.X = 0.0
                vec.Y = -1.0
                vec.Z = 0.0
            Case 5
                vec.X = 0.0
                vec.Y = 0.0
                vec.Z = -1.0
        End Select
        vec.Normalize()
        Dim r As Double = 1.5                ' The radius at the base of the cylinder.
        Dim h As Double = 20.0                ' The height of the cylinder.
        Dim hc As Double = 3.0                ' The radius of the cone.
        Dim hh As Double = 6.0                ' The height of the cone.
        Dim sides As Integer = 25                   ' The number of subdivisions around the mesh
        Dim natureType As Mesh.natureType = Mesh.natureType.ColorSmooth

        Dim arrowMesh As Mesh = Mesh.CreateArrow(r, h, hc, hh, sides, natureType)
        arrowMesh.ColorMethod = colorMethodType.byLayer
        arrowMesh.Color = Drawing.Color.Yellow

        Dim initialEntityData() As String = iniEntitydata(enKind.Arrow).ToString.Split(",")
        arrowMesh.EntityData = String.Join(",", initialEntityData)

        ' The arrow is shifted back along X by its full length, 20 + 6 = 26, which puts its tip at
        ' the origin. The rotation from +X onto vec then turns it about that tip.
        arrowMesh.Translate(-(h + hh), 0, 0)
        Dim trans2 As New Transformation(1.0)
        trans2.Rotation(New Vector3D(1.0, 0.0, 0.0), vec, New Point3D(0, 0, 0))
        arrowMesh.TransformBy(trans2)

        ' The stored position is the origin and vec is a copy, so later changes to the local vec
        ' do not reach the mark.
        m_JointMark(jointID).fullTrans = Nothing
        m_JointMark(jointID).Entity = arrowMesh
        m_JointMark(jointID).posi = New Point3D(0, 0, 0)

        m_JointMark(jointID).vec = vec.Clone
        m_JointMark(jointID).Exist = True

        ' The target block name comes from GetNameFromAxis for the current robot, g_CommRobot.
        Dim nam As String = UserUtility.GetNameFromAxis(Me.Model1.Blocks, 32, 0, g_CommRobot)
        Me.Model1.Blocks(nam).Entities.Add(arrowMesh)
    End Function

    ''' <summary>
    ''' When the arrow is on the robot, it is rebuilt with the next direction, cycling modes
    ''' 0→1→2→3→4→5→0. Otherwise the existing mesh is turned from vec to −vec, a half turn, about
    ''' its bounding-box centre. The stored vec is negated so it still matches the mesh, and the
    ''' model is regenerated.
    ''' </summary>
    Private Sub ToggleArrowMark()
        Dim jointID As Integer = 2
        If m_JointMark(jointID).OnRobot = True Then
            JointMarkDelete(jointID)
            Select Case m_ArrowMode
                Case 0
                    ArrowMarkOnRobot(1)
                    m_ArrowMode = 1
                Case 1
                    ArrowMarkOnRobot(2)
                    m_ArrowMode = 2
                Case 2
                    ArrowMarkOnRobot(3)
                    m_ArrowMode = 3
                Case 3
                    ArrowMarkOnRobot(4)
                    m_ArrowMode = 4
                Case 4
                    ArrowMarkOnRobot(5)
                    m_ArrowMode = 5
                Case 5
                    ArrowMarkOnRobot(0)
                    m_ArrowMode = 0
            End Select
        Else
            Dim rotTrans As New Transformation(1.0)
            Dim from As Vector3D = m_JointMark(jointID).vec
            Dim into As Vector3D = m_JointMark(jointID).vec * -1
            Dim centerP As Point3D = (m_JointMark(jointID).Entity.BoxMax + m_JointMark(jointID).Entity.BoxMin) / 2

            rotTrans.Rotation(from, into, centerP)

            m_JointMark(jointID).Entity.TransformBy(rotTrans)

            m_JointMark(jointID).vec.Negate()

            Me.Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Branch
            Me.Model1.Entities.Regen()

        End If

    End Sub

    ''' <summary>
    ''' Returns the weld line or arc under the mouse as a clone, with its parent block name and
    ''' kind. SearchWeldLine fills two parallel lists, so index i of solder belongs to
    ''' parentBlocks(i). The first candidate in list order that passes the checks wins.
    ''' </summary>
    Private Function EdgeMousePickOnlyWeldCsv(Mouse2DP As Point, ByRef refParentBlock As String, ByRef refICurve As ICurve, ByRef refKind As Integer) As Boolean

        Dim solder As New List(Of Entities.Entity)
        Dim parentBlocks As New List(Of Block)

        If frmToolPath.Instance.SearchWeldLine(solder, parentBlocks) = False Then Return False

        Dim worldp As New Point3D
        Dim trianglep As New Vector3D
        Dim cPoint As Point = Mouse2DP

        Dim ent As Object = Nothing

        ' A hit on a surface gives the pick point; otherwise ScreenToWorld is used, and a Nothing
        ' result ends the search with False.
        If FindTriangleAndVertex(cPoint, trianglep, worldp, ent) = False Then
            worldp = Me.Model1.ActiveViewport.ScreenToWorld(Mouse2DP)
        End If

        If worldp Is Nothing Then Return False

        ' The pick point is moved into the local frame of the first weld entity's parent chain,
        ' and that one inverse is applied for every candidate.
        Dim mtParents As List(Of String) = GetParents(solder(0))
        Dim mTrans As Transformation = UserUtility.GetParentsMatrix(Me.Model1.Blocks, mtParents).Clone()
        mTrans.Invert()

        worldp.TransformBy(mTrans)

        Dim i As Integer
        For i = 0 To solder.Count - 1
            If TypeOf (solder(i)) Is Line Then
                Dim tempLine As Line = solder(i)
                Dim tempSegment3D As New Segment3D(tempLine.StartPoint, tempLine.EndPoint)

                If String.IsNullOrEmpty(CType(tempLine.EntityData, String)) Then Continue For
                If tempLine.EntityData.ToString.Contains(",") = False Then Continue For
                Dim entityData() As String = tempLine.EntityData.ToString.Split(",")
                Dim val As Integer
                If Integer.TryParse(entityData(enEnty.layer), val) = False Then
                    Continue For
                End If
                ' Layer 0 is always tested; any other layer n is skipped unless m_Layer(n − 1) is
                ' True.
                If val <> 0 Then
                    If m_Layer(val - 1) = False Then
                        Continue For
                    End If
                End If
                ' The point must lie within 1.0 of the segment, and its projection parameter must
                ' fall between about −0.0000873 and 1.0000873. That keeps picks beside the
                ' segment, allowing only a tiny overshoot past its ends.
                If worldp.DistanceTo(tempSegment3D) < 1.0 Then
                    If tempSegment3D.Project(worldp) <= 1.0000873 And tempSegment3D.Project(worldp) >= -0.0000873 Then
                        refParentBlock = parentBlocks(i).Name
                        refICurve = CType(tempLine.Clone(), Entities.ICurve)
                        ' refKind receives enKind.weldLine (15): the curve is a weld line.
                        refKind = enKind.weldLine
                        Return True
                    End If
                End If
            ElseIf TypeOf (solder(i)) Is Arc Then

                Dim tempArc As Arc = solder(i)
                If String.IsNullOrEmpty(CType(tempArc.EntityData, String)) Then Continue For
                If tempArc.EntityData.ToString.Contains(",") = False Then Continue For
                Dim entityData() As String = tempArc.EntityData.ToString.Split(",")
                Dim val As Integer
                If Integer.TryParse(entityData(enEnty.layer), val) = False Then
                    Continue For
                End If
                If val <> 0 Then
                    If m_Layer(val - 1) = False Then
                        Continue For
                    End If
                End If
                ' ClosestPointTo returns the parameter of the nearest arc point; the pick counts
                ' when that point is within 1.0.
                Dim tempParameter As Double
                tempArc.ClosestPointTo(worldp, tempParameter)
                If worldp.DistanceTo(tempArc.PointAt(tempParameter)) < 1.0 Then
                    refParentBlock = parentBlocks(i).Name
                    refICurve = CType(tempArc.Clone(), Entities.ICurve)
                    refKind = enKind.weldLine
                    Return True
                End If


            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Orients a line or arc so its start is the lesser end, comparing Y first, then X when Y is
    ''' equal, then Z; exact float equality decides each tie. Example: (5,2,0)→(1,2,0) has equal Y
    ''' and 5 &gt; 1, so a new line (1,2,0)→(5,2,0) is returned. Reversed entities are built from
    ''' points only, so selEdge's EntityData and other properties are not carried over. Zero-length
    ''' edges and other entity types come back unchanged.
    ''' </summary>
    Private Function EdgeStartPointUnify(selEdge As Entities.Entity) As Entities.Entity

        If TypeOf selEdge Is devDept.Eyeshot.Entities.Line Then
            Dim line1 = CType(selEdge, devDept.Eyeshot.Entities.Line)
            If line1.StartPoint.Y = line1.EndPoint.Y Then
                If line1.StartPoint.X = line1.EndPoint.X Then
                    If line1.StartPoint.Z = line1.EndPoint.Z Then
                        Return selEdge
                    Else
                        If line1.StartPoint.Z < line1.EndPoint.Z Then
                            Return selEdge
                        ElseIf line1.StartPoint.Z > line1.EndPoint.Z Then
                            Return New devDept.Eyeshot.Entities.Line(line1.EndPoint, line1.StartPoint)
                        End If
                    End If
                Else
                    If line1.StartPoint.X < line1.EndPoint.X Then
                        Return selEdge
                    ElseIf line1.StartPoint.X > line1.EndPoint.X Then
                        Return New devDept.Eyeshot.Entities.Line(line1.EndPoint, line1.StartPoint)
                    End If
                End If
            Else
                If line1.StartPoint.Y < line1.EndPoint.Y Then
                    Return selEdge
                ElseIf line1.StartPoint.Y > line1.EndPoint.Y Then
                    Return New devDept.Eyeshot.Entities.Line(line1.EndPoint, line1.StartPoint)
                End If
            End If
        ElseIf TypeOf selEdge Is devDept.Eyeshot.Entities.Arc Then

            Dim arc1 = CType(selEdge, devDept.Eyeshot.Entities.Arc)
            If arc1.StartPoint.Y = arc1.EndPoint.Y Then
                If arc1.StartPoint.X = arc1.EndPoint.X Then
                    If arc1.StartPoint.Z = arc1.EndPoint.Z Then
                        Return selEdge
                    Else
                        If arc1.StartPoint.Z < arc1.EndPoint.Z Then
                            Return selEdge
                        ElseIf arc1.StartPoint.Z > arc1.EndPoint.Z Then
                            ' Passing end, mid and start rebuilds the same arc through the same
                            ' three points, traversed the other way.
                            Return New devDept.Eyeshot.Entities.Arc(arc1.EndPoint, arc1.MidPoint, arc1.StartPoint, False)
                        End If
                    End If
                Else
                    If arc1.StartPoint.X < arc1.EndPoint.X Then
                        Return selEdge
                    ElseIf arc1.StartPoint.X > arc1.EndPoint.X Then
                        Return New devDept.Eyeshot.Entities.Arc(arc1.EndPoint, arc1.MidPoint, arc1.StartPoint, False)
                    End If
                End If
            Else
                If arc1.StartPoint.Y < arc1.EndPoint.Y Then
                    Return selEdge
                ElseIf arc1.StartPoint.Y > arc1.EndPoint.Y Then
                    Return New devDept.Eyeshot.Entities.Arc(arc1.EndPoint, arc1.MidPoint, arc1.StartPoint, False)
                End If
            End If
        Else
            Return selEdge
        End If
        Return selEdge
    End Function

End Class
