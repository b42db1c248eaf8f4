' Places, reselects and locates spherical marks (Joint entities) in the Eyeshot model. A mark goes
' either at a point the user clicked or at the current robot's tool tip. MarkCreate first hands
' the click to MarkOrNot, which reselects an existing mark instead of making a new one. Otherwise
' it builds a Joint and stores it in the local coordinates of the block it belongs to. m_markList
' and m_currentMark are shared by every routine here: MarkSetColor paints the current mark with
' MarkColor(1) and all others with MarkColor(0), and MarkPosiGet maps the current mark back to
' world coordinates.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Serialization
Imports devDept.Eyeshot.Control
Imports Bridavel.WindowsApplication1
Imports System.Runtime.InteropServices.WindowsRuntime
Imports devDept.Eyeshot.Heidi
Imports System.Linq.Expressions
Imports devDept.CustomControls.Win

Partial Public Class frmView
    Inherits Form

#Region "MarkCreate"
    '溶接トーチ設置オフセットマトリックス
    Public Sub MarkCreate(ByVal dp As System.Drawing.Point, ByVal hosen As Vector3D, ByVal nearPoint As Point3D, ByVal OnRobot As Boolean)

        ' Marking is off unless the registry setting holds exactly the string "True"; any other
        ' value, including "true", returns at once.
        If "True" <> g_RegData.Marking Then Return

        ' A click on an existing Joint only makes it the current mark, so clicking a mark twice
        ' never stacks a duplicate on top of it.
        If MarkOrNot(dp) Then
            Return
        End If
        ' Block selection mode makes GetItemUnderMouseCursor report the nested entity together
        ' with its parent BlockReference stack. Every exit path below resets the mode to None.
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block

        If OnRobot = False Then
            Dim selItem1 As SelectedItem = Me.Model1.GetItemUnderMouseCursor(dp, True)
            If selItem1 Is Nothing Then
                '選択されたエンティティが存在しない場合
                Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
                Return
            End If
            Dim selEnt As Entity = DirectCast(selItem1.Item, Entity)

            ' Comma-separated EntityData with one field per enEnty value is treated as a tagged
            ' entity. Field 3 holds its enKind, and wire-extension entities are refused as mark
            ' targets.
            Dim color As String = CStr(selEnt.EntityData)
            If color.Contains(",") Then
                Dim aryEntData() As String = color.Split(","c)
                Dim CntEntVal As Integer = System.Enum.GetValues(GetType(enEnty)).Length
                If aryEntData.Length = CntEntVal Then
                    If CDbl(aryEntData(3)) = enKind.wireExt Then

                        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
                        Return
                    End If
                End If
            End If

            '選択されたエンティティが存在している場合
            Dim iblockDef As Block = Nothing
            ' Peek takes the top of the parent stack; the mark is added to that block's
            ' definition, so it appears in every instance of the block.
            If selItem1.Parents IsNot Nothing AndAlso selItem1.Parents.Count > 0 Then
                Dim blockRef As BlockReference = selItem1.Parents.Peek()
                For Each bl As Block In Me.Model1.Blocks
                    If bl.Name = blockRef.BlockName Then
                        iblockDef = bl
                        Exit For
                    End If
                Next
            End If

            ' Multiplies the transformations of all parent BlockReferences into one matrix that
            ' takes block-local coordinates to world coordinates.
            Dim matrix As Transformation = New Identity()
            If selItem1.Parents IsNot Nothing Then
                For Each entity As Entity In selItem1.Parents
                    If TypeOf entity Is BlockReference Then
                        Dim addBlk As BlockReference = Nothing
                        addBlk = DirectCast(entity, BlockReference)
                        matrix = addBlk.Transformation * matrix
                    End If
                Next
            End If

            Dim MarkDia As Double
            If Not Double.TryParse(g_RegData.MarkDiameter, MarkDia) Then
                Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
                Return
            End If
            ' Diameters below 1 are raised to 1; for example a setting of 0.4 gives a radius of
            ' 0.5.
            If MarkDia < 1 Then
                MarkDia = 1.0
            End If

            Dim w As Point3D = New Point3D(nearPoint.X, nearPoint.Y, nearPoint.Z)
            Dim MarkDiaR As Double = MarkDia / 2.0

            ' The Joint is created at the world-space pick point and then moved into the block's
            ' local space by the inverse parent matrix. Once the block instance transforms it
            ' back, it lands on the clicked spot.
            Dim MarkJoint As New Joint(w, MarkDiaR)
            MarkJoint.ColorMethod = colorMethodType.byEntity

            MarkJoint.EntityData = iniEntitydata(enKind.sphmark)
            MarkJoint.Color = clsCommFunc.StrColor(g_RegData.MarkColor(1))

            Dim inverseMat As Transformation = matrix.Clone
            inverseMat.Invert()
            MarkJoint.TransformBy(inverseMat)
            ' Point3D is a reference type, so although the parameter is ByVal, the caller's point
            ' is also left in block-local coordinates.
            nearPoint.TransformBy(inverseMat)
            ' Without a parent block the mark goes straight into the model entities, where the
            ' identity matrix leaves it unchanged.
            If iblockDef IsNot Nothing Then
                iblockDef.Entities.Add(MarkJoint)
            Else
                Me.Model1.Entities.Add(MarkJoint)
            End If

            m_currentMark = MarkJoint
            m_markList.Add(MarkJoint)
            g_ModelPath.bMark = True
        Else
            ' If the kinematic entry is Nothing, w stays at the origin and only the offset
            ' transform below moves it.
            Dim w As Point3D = New Point3D
            If g_RobotKinematic(CInt(g_CommRobot), 1) IsNot Nothing Then  '20231108
                ' The kinematic position is scaled by 1000 before use; for example X = 0.25
                ' becomes 250.
                w.X = g_RobotKinematic(CInt(g_CommRobot), 1).X * 1000    '20231108
                w.Y = g_RobotKinematic(CInt(g_CommRobot), 1).Y * 1000    '20231108
                w.Z = g_RobotKinematic(CInt(g_CommRobot), 1).Z * 1000    '20231108

                Dim v As Vector3D = New Vector3D
                v.X = g_RobotKinematic(CInt(g_CommRobot), 1).fax    '20231108
                v.Y = g_RobotKinematic(CInt(g_CommRobot), 1).fay    '20231108
                v.Z = g_RobotKinematic(CInt(g_CommRobot), 1).faz    '20231108
                v.Normalize()
                Dim v2 As Vector3D = New Vector3D
                ' The normalized direction (fax, fay, faz) is scaled by wire-extension value 0
                ' minus value 1 for the current torch and tool. Subtracting it moves the point
                ' back along that direction; for example a difference of 15 moves w 15 units
                ' against the direction.
                v2 = v * CSng(g_WireExt(CInt(g_CommRobot), g_TorchNo(CInt(g_CommRobot)), g_ToolNo(CInt(g_CommRobot)), 0) - g_WireExt(CInt(g_CommRobot), g_TorchNo(CInt(g_CommRobot)), g_ToolNo(CInt(g_CommRobot)), 1))
                w -= v2
            End If

            '20231108↓
            Dim gOffset As New Transformation(1.0)
            gOffset = m_rbtOffsetMatrix(CInt(g_CommRobot)).Clone
            Dim traInv As New Transformation(1.0)
            traInv = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
            Dim rbtMat As New Transformation(1.0)
            ' Composes the robot offset with getOffsetSouchiMatrix, applied in the order traInv *
            ' gOffset. Clone keeps the stored m_rbtOffsetMatrix from being changed.
            rbtMat = traInv * gOffset

            w.TransformBy(rbtMat) '溶接トーチ姿勢（目標値）
            '20231108↑

            Dim MarkDia As Double
            If Not Double.TryParse(g_RegData.MarkDiameter, MarkDia) Then
                Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
                Return
            End If
            If MarkDia < 1 Then
                MarkDia = 1.0
            End If

            Dim MarkDiaR As Double = MarkDia / 2.0

            Dim MarkJoint As New Joint(w, MarkDiaR)
            MarkJoint.ColorMethod = colorMethodType.byEntity

            MarkJoint.EntityData = iniEntitydata(enKind.sphmark)
            MarkJoint.Color = clsCommFunc.StrColor(g_RegData.MarkColor(1))

            ' When joint-mark slot 3 exists, the mark is stored in the first block of its parent
            ' chain, with the inverse parent matrix applied so that the block's placement puts it
            ' back at w.
            If m_JointMark(3).Exist Then
                Dim parentNames As New List(Of String)
                parentNames = GetParents(m_JointMark(3).Entity)
                Dim parentMatrix As Transformation = UserUtility.GetParentsMatrix(Model1.Blocks, parentNames)
                Dim inverseMat As Transformation = parentMatrix.Clone
                inverseMat.Invert()
                MarkJoint.TransformBy(inverseMat)
                Model1.Blocks(parentNames(0)).Entities.Add(MarkJoint)
            Else
                ' Otherwise it goes into the robot's root block, named from the robot number; for
                ' example robot 2 gives "0_2_0_0_0". Model1.Blocks must already contain that name.
                Model1.Blocks(String.Concat("0_", (g_CommRobot).ToString(), "_0_0_0")).Entities.Add(MarkJoint)
            End If

            m_currentMark = MarkJoint
            m_markList.Add(MarkJoint)
            g_ModelPath.bMark = True

        End If
        ' Recolors every mark so that the new mark, now m_currentMark, is the only one in the
        ' highlight color.
        Call MarkSetColor()


        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None

        Me.Model1.Entities.Regen()
        Me.Model1.Refresh()

    End Sub

    ''' <summary>
    ''' Returns True when the cursor is over any Joint, whether or not it is in m_markList. All
    ''' marks are first reset to the normal color, and the hit Joint is highlighted.
    ''' </summary>
    Private Function MarkOrNot(ByVal dp As System.Drawing.Point) As Boolean
        Dim bResult As Boolean
        For Each m As Joint In m_markList
            m.Color = clsCommFunc.StrColor(g_RegData.MarkColor(0))
        Next
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block

        Dim selectItem As SelectedItem = Model1.GetItemUnderMouseCursor(dp, True)
        If selectItem IsNot Nothing Then
            Dim ent As Entity = DirectCast(selectItem.Item, Entity)
            If TypeOf ent Is Joint Then
                ent.Color = clsCommFunc.StrColor(g_RegData.MarkColor(1))
                ' Removing the Joint and adding it again moves it to the end of m_markList without
                ' duplicating it. A Joint not yet listed is simply appended.
                For i As Integer = 0 To m_markList.Count - 1
                    If ent.Equals(m_markList(i)) Then
                        m_markList.RemoveAt(i)
                        g_ModelPath.bMark = True
                        Exit For
                    End If
                Next
                m_markList.Add(DirectCast(ent, Joint))
                g_ModelPath.bMark = True
                m_currentMark = DirectCast(ent, Joint)
                bResult = True
            End If
        End If

        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
        Me.Model1.Entities.Regen()
        Me.Model1.Refresh()
        Return bResult

    End Function

    ''' <summary>
    ''' Finds the pick point, and for faceted entities also the surface normal, under screen point
    ''' dp. Results come back through rtnPoint and rtnVec, and the hit entity through type and
    ''' m_selEnt. Returns False for no hit, for Line, Text or ConicalBar hits, or when vertex
    ''' snapping finds nothing. Other entity types return True without setting rtnPoint.
    ''' </summary>
    Private Function FindTriangleAndVertex(ByVal dp As System.Drawing.Point, ByRef rtnVec As Vector3D, ByRef rtnPoint As Point3D, Optional ByRef type As Object = Nothing) As Boolean
        Dim hitItem As SelectedItem
        Dim world As Point3D

        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block

        hitItem = Model1.GetItemUnderMouseCursor(dp, True)
        If hitItem Is Nothing Then
            ' Nothing それぞれ個別に処置
            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
            Return False
        End If

        If TypeOf (hitItem.Item) Is Line Or TypeOf (hitItem.Item) Is Text Then
            '直線（ボール）
            '文字
            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
            Return False
        End If

        m_selEnt = DirectCast(hitItem.Item, Entity)
        Dim ent As Entity = DirectCast(hitItem.Item, Entity)
        type = ent

        ' 選択エンティティが存在している場合、交点を求める
        world = Model1.ActiveViewport.ScreenToWorld(dp)
        If world Is Nothing Then
            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
            Return False
        End If

        If TypeOf (ent) Is ConicalBar Then
            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
            Return False

        ElseIf TypeOf (ent) Is Mesh Or TypeOf (ent) Is Brep Or TypeOf (ent) Is Surface Or TypeOf (ent) Is Joint Then
            ' The segment starts at the camera and ends at the reflection of the camera through
            ' world, so it passes world and goes the same distance beyond. For example, camera
            ' (0,0,100) and world (0,0,10) give an end point of (0,0,-80).
            Dim ray As Segment3D = New Segment3D(Model1.ActiveViewport.Camera.Location, 2 * world - Model1.ActiveViewport.Camera.Location)
            Dim matrix As Transformation = New Transformation(1.0)

            matrix = Model1.GetStackTransformation(hitItem.Parents).Clone

            Dim pointWorld As New Point3D
            Dim hitObj As Object = ent
            Dim triangles As IList(Of HitTriangle) = Nothing

            ' FindClosestTriangle is called late-bound through Object so that one call works for
            ' Mesh, Brep, Surface and Joint. The parent stack matrix lets it test geometry in
            ' world space.
            triangles = hitObj.FindClosestTriangle(matrix, ray)       '20231204変更

            '交点が存在しない場合
            If triangles Is Nothing Then
                Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
                Return False
            End If

            If triangles.Count = 0 Then
                Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
                Return False
            End If

            Dim disTemp As Double = Double.MaxValue
            Dim dis As Double
            Dim i As Integer
            Dim index As Integer
            Dim triangle As IndexTriangle
            Dim dgv() As Point3D
            Dim lst As New List(Of IndexTriangle)

            For i = 0 To triangles.Count - 1
                dis = Point3D.Distance(Model1.ActiveViewport.Camera.Location, triangles(i).IntersectionPoint)
                ' Keeps the hit nearest the camera; with <=, a later hit at the same distance
                ' wins.
                If dis <= disTemp Then
                    world = triangles(i).IntersectionPoint
                    pointWorld = triangles(i).IntersectionPoint
                    disTemp = dis
                    index = i
                End If
            Next

            triangle = Nothing
            dgv = Nothing

            If TypeOf (ent) Is Joint Then
                Dim join As Joint = DirectCast(ent, Joint)
                ' rtnPoint is written field by field, so the caller must pass an existing Point3D.
                ' For a Joint the result is its centre mapped to world, and rtnVec is left
                ' untouched.
                rtnPoint.X = join.Position.X
                rtnPoint.Y = join.Position.Y
                rtnPoint.Z = join.Position.Z

                rtnPoint.TransformBy(matrix)
            Else
                If TypeOf (ent) Is Brep Then
                    ' ブレップの交点（中点）
                    rtnPoint = world
                    Dim brepObj As Brep = DirectCast(ent, Brep)
                    ' A Brep face is tessellated in RichSmooth mode so that the hit's
                    ' TriangleIndex can be resolved against that face mesh.
                    triangle = brepObj.Faces(triangles(index).FaceIndex).ConvertToMesh(Mesh.natureType.RichSmooth).Triangles(triangles(index).TriangleIndex)     '20231204
                    dgv = brepObj.Faces(triangles(index).FaceIndex).ConvertToMesh(Mesh.natureType.RichSmooth).Vertices     '20231204
                ElseIf TypeOf (ent) Is Surface Then
                    Dim surfaceObj As Surface = DirectCast(ent, Surface)
                    rtnPoint = world
                    triangle = surfaceObj.Triangles(triangles(index).TriangleIndex)
                    dgv = surfaceObj.Vertices
                ElseIf TypeOf (ent) Is Mesh Then
                    Dim meshObj As Mesh = DirectCast(ent, Mesh)
                    rtnPoint = world
                    triangle = meshObj.Triangles(triangles(index).TriangleIndex)
                    dgv = meshObj.Vertices
                End If

                Dim tri As New Triangle(dgv(triangle.V1), dgv(triangle.V2), dgv(triangle.V3))
                If tri IsNot Nothing Then
                    ' Regen computes the triangle's normal from its three untransformed vertices.
                    ' The normal is then cloned and mapped to world by the parent matrix.
                    tri.Regen(0.1)
                    rtnVec = DirectCast(tri.Normal.Clone, Vector3D)
                    rtnVec.TransformBy(matrix)

                End If
                '選択された三角形の3頂点の中に一番クリックに近い点があったらそこを使ってみる
                If m_Vertexflg Then
                    Dim vdis(2) As Double
                    disTemp = Double.MaxValue
                    Dim bFind As Boolean = False
                    For i = 0 To 2
                        Dim vp1 As New Point3D
                        vp1 = tri.Vertices(i).Clone
                        vp1.TransformBy(matrix)
                        vdis(i) = pointWorld.DistanceTo(vp1)
                        If vdis(i) <= 10 Then
                            If vdis(i) <= disTemp Then
                                bFind = True
                                rtnPoint = vp1
                                disTemp = vdis(i)
                            End If
                        End If
                    Next
                    If bFind = False Then
                        '選択した三角形の３点に入っていなかった場合クリックした位置の周りの頂点を探す
                        Const mindist As Double = 50D   'この値よりも離れていれば無視

                        Model1.SelectionFilterMode = selectionFilterType.Vertex
                        Dim HitVertexs As New List(Of HitVertex)
                        ' If no corner is close enough, the search falls back to model vertices
                        ' near the cursor within mindist. Of those it takes the one closest to the
                        ' hit point, then restores the UserDefined filter.
                        HitVertexs = Me.Model1.FindClosestVertices(dp, mindist)

                        If HitVertexs.Count <> 0 Then
                            bFind = True
                            Dim nearPoint As Point3D = HitVertexs(0).Vertex       '探した頂点の中で一番クリックした場所から近い場所
                            For Each vp As HitVertex In HitVertexs
                                If world.DistanceTo(nearPoint) > world.DistanceTo(vp.Vertex) Then
                                    nearPoint = vp.Vertex
                                End If
                            Next
                            rtnPoint = nearPoint
                        End If
                        Model1.SelectionFilterMode = selectionFilterType.UserDefined
                        ' When snapping is on and no vertex is found, the routine returns False
                        ' even though rtnPoint and rtnVec may already be set.
                        If bFind = False Then
                            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
                            Return False
                        End If
                    End If
                End If
            End If
        End If
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.None
        Return True

    End Function

    ''' <summary>
    ''' Builds three 20-unit segments centred on world, along X, Y and Z. For example, world (5,0,0)
    ''' gives an X segment from (-5,0,0) to (15,0,0). A Nothing input returns Nothing.
    ''' </summary>
    Private Function CreateSearchSegment(ByVal world As Point3D) As Segment3D()

        If world Is Nothing Then Return Nothing

        Dim Pnt1 As Point3D
        Dim Pnt2 As Point3D
        Dim Pnt3 As Point3D
        Dim Pnt4 As Point3D
        Dim Pnt5 As Point3D
        Dim Pnt6 As Point3D


        Pnt1 = New Point3D(world.X + 10, world.Y, world.Z)
        Pnt2 = New Point3D(world.X - 10, world.Y, world.Z)
        Pnt3 = New Point3D(world.X, world.Y + 10, world.Z)
        Pnt4 = New Point3D(world.X, world.Y - 10, world.Z)
        Pnt5 = New Point3D(world.X, world.Y, world.Z + 10)
        Pnt6 = New Point3D(world.X, world.Y, world.Z - 10)

        Dim rad As Segment3D() = New Segment3D(2) {}
        rad(0) = New Segment3D(Pnt2, Pnt1)
        rad(1) = New Segment3D(Pnt4, Pnt3)
        rad(2) = New Segment3D(Pnt6, Pnt5)
        Return rad
    End Function

    ''' <summary>
    ''' Also resizes every mark to the current diameter setting, using the same minimum of 1 as
    ''' MarkCreate, so that changing the setting updates existing marks.
    ''' </summary>
    Private Sub MarkSetColor()
        For Each m As Joint In m_markList
            m.Color = clsCommFunc.StrColor(g_RegData.MarkColor(0))
            m.Radius = Math.Max(CDbl(g_RegData.MarkDiameter), 1.0) / 2.0
        Next
        If m_currentMark IsNot Nothing Then
            m_currentMark.Color = clsCommFunc.StrColor(g_RegData.MarkColor(1))
        End If

    End Sub

    ''' <summary>
    ''' Gives the current mark's centre in world coordinates through posi, which must be an existing
    ''' Point3D, or returns False when no mark is current.
    ''' </summary>
    Private Function MarkPosiGet(ByRef posi As Point3D) As Boolean


        If m_currentMark Is Nothing Then
            Return False
        End If
        m_Parents = GetParents(m_currentMark)

        Dim Mat As New Transformation(1.0)
        ' For each parent name, the transformation of every BlockReference that names that block,
        ' in any block, is multiplied into Mat.
        For Each p As String In m_Parents
            For Each bl As Block In Me.Model1.Blocks
                For Each ent As Entity In bl.Entities
                    If TypeOf (ent) Is BlockReference Then
                        Dim bRef As BlockReference = DirectCast(ent, BlockReference)
                        If bRef.BlockName = p Then
                            Mat = bRef.Transformation * Mat
                        End If
                    End If
                Next
            Next
        Next

        posi.X = m_currentMark.Position.X
        posi.Y = m_currentMark.Position.Y
        posi.Z = m_currentMark.Position.Z
        posi.TransformBy(Mat)
        Return True

    End Function


#End Region

End Class
