Imports devDept
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control

Module mdModelCommon
    Public Enum GridIndexEnum
        XY
        YZ
        ZX
        Robot
        Work
        Bottom
        ''' <summary>
        ''' Count equals the number of grid planes (6), so it can size arrays indexed by this enum.
        ''' </summary>
        Count
    End Enum
    ''' <summary>
    ''' The grids array must hold at least six elements, indexed in GridIndexEnum order, and only
    ''' the planes switched on in g_RegData.GridPlane are shown.
    ''' </summary>
    Public Sub DisplayXYZGridsSub(Model1 As WindowsApplication1.MyModel, ByRef grids As Grid())

        ' Padding in model units added on every side of the bounds, so a part whose X runs from 0
        ' to 500 gets a grid from -1000 to 1500.
        Dim offset As Integer = 1000
        Dim min As Point3D = New Point3D
        Dim max As Point3D = New Point3D

        Dim gridArray As New List(Of Grid)

        'world coordinate system, grid XY is active.  
        If CBool(g_RegData.GridPlane(GridIndexEnum.XY)) Then
            If GetBoundingBox(Model1, 0, min, max) Then

                ' This repeats the sentinel test on the values the bounding box returned.
                If (min.X <> Integer.MaxValue) And (min.Y <> Integer.MaxValue) And (max.Z <> Integer.MinValue) Then
                    Dim planeXY As Plane = Plane.XY
                    Dim minGridXY As New Point2D(min.X - offset, min.Y - offset) 'cut account of padding added further down in GridXY display method
                    Dim maxGridXY As New Point2D(max.X + offset, max.Y + offset)
                    SetGrid(grids(0), planeXY, minGridXY, maxGridXY)
                    gridArray.Add(grids(0))
                End If
            End If
        End If

        'YZ plane facing us when the table is inline
        If CBool(g_RegData.GridPlane(GridIndexEnum.YZ)) Then
            If GetBoundingBox(Model1, 0, min, max) Then

                If (min.X <> Integer.MaxValue) And (min.Y <> Integer.MaxValue) And (max.Z <> Integer.MinValue) Then
                    Dim planeXY As Plane = Plane.YZ
                    Dim minGridXY As New Point2D(min.Y - offset, min.Z - offset) 'cut account of padding added further down in GridXY display method
                    Dim maxGridXY As New Point2D(max.Y + offset, max.Z + offset)
                    SetGrid(grids(1), planeXY, minGridXY, maxGridXY)
                    gridArray.Add(grids(1))
                End If
            End If
        End If

        'ZX plane is top surface of the table
        If CBool(g_RegData.GridPlane(GridIndexEnum.ZX)) Then
            If GetBoundingBox(Model1, 0, min, max) Then

                If (min.X <> Integer.MaxValue) And (min.Y <> Integer.MaxValue) And (max.Z <> Integer.MinValue) Then
                    Dim planeXY As Plane = Plane.ZX
                    ' On the ZX plane the first 2D coordinate comes from Z and the second from X.
                    Dim minGridXY As New Point2D(min.Z - offset, min.X - offset) 'cut account of padding added further down in GridXY display method
                    Dim maxGridXY As New Point2D(max.Z + offset, max.X + offset)
                    SetGrid(grids(2), planeXY, minGridXY, maxGridXY)
                    gridArray.Add(grids(2))
                End If
            End If
        End If

        'Set grid to botom surface of robot
        If CBool(g_RegData.GridPlane(GridIndexEnum.Robot)) Then
            If GetBoundingBox(Model1, 1, min, max) Then

                If (min.X <> Integer.MaxValue) And (min.Y <> Integer.MaxValue) And (max.Y <> Integer.MinValue) Then 'robot base is min
                    ' This is a horizontal plane at the lowest Z of the blocks starting with "0_",
                    ' with Min and Max given in world X and Y.
                    Dim planeXY As New Plane(New Point3D(0, 0, min.Z), New Vector3D(0, 0, 1))
                    Dim minGridXY As New Point2D(min.X - offset, min.Y - offset) 'cut account of padding added further down in GridXY display method
                    Dim maxGridXY As New Point2D(max.X + offset, max.Y + offset)
                    SetGrid(grids(3), planeXY, minGridXY, maxGridXY)
                    gridArray.Add(grids(3))
                End If
            End If
        End If

        'Set grid to master rail surface in assembly coordinate reference to 0th axis, which should be robot base in reference to others
        If CBool(g_RegData.GridPlane(GridIndexEnum.Work)) Then
            If GetBoundingBox(Model1, 2, min, max) Then
                Dim planeXY As New Plane(New Point3D(0, 0, min.Z), New Vector3D(0, 0, 1))
                Dim minGridXY As New Point2D(min.X - offset, min.Y - offset) 'cut account of padding added further down in GridXY display method
                Dim maxGridXY As New Point2D(max.X + offset, max.Y + offset)
                SetGrid(grids(4), planeXY, minGridXY, maxGridXY)
                gridArray.Add(grids(4))
            End If
        End If

        'Set grid to outer reference coordinate system
        If CBool(g_RegData.GridPlane(GridIndexEnum.Bottom)) Then
            If GetBoundingBox(Model1, 0, min, max) Then

                Dim planeXY As New Plane(New Point3D(0, 0, min.Z), New Vector3D(0, 0, 1))
                Dim minGridXY As New Point2D(min.X - offset, min.Y - offset) 'cut account of padding added further down in GridXY display method
                Dim maxGridXY As New Point2D(max.X + offset, max.Y + offset)
                SetGrid(grids(5), planeXY, minGridXY, maxGridXY)
                gridArray.Add(grids(5))

            End If
        End If

        ' Every viewport gets the same array, so grids that are off are removed, and with none on
        ' every viewport is left with an empty grid list.
        Dim vpCount As Integer = Model1.Viewports.Count
        For i As Integer = 0 To vpCount - 1
            Model1.Viewports.Item(i).Grids = gridArray.ToArray
        Next

        ' Entities are regenerated before the redraw.
        Model1.Entities.Regen()
        Model1.Refresh()

    End Sub

    Private Sub SetGrid(ByRef grd As Grid, pln As Plane, min As Point2D, max As Point2D)

        With grd
            .Plane = pln
            .Min = min
            .Max = max
            ' Both axis colours come from the same AxisColor setting.
            .Step = CDbl(g_RegData.GridInterval)
            .ColorAxisX = clsCommFunc.StrColor(g_RegData.AxisColor)
            .ColorAxisY = clsCommFunc.StrColor(g_RegData.AxisColor)
            .MajorLineColor = clsCommFunc.StrColor(g_RegData.GridColor)
            .Lighting = True
        End With

    End Sub

    ''' <summary>
    ''' On True, refMin and refMax span every entity measured; on False no entity was measured and
    ''' the values are the integer sentinels.
    ''' </summary>
    Private Function GetBoundingBox(Model1 As WindowsApplication1.MyModel, type As Integer, ByRef refMin As Point3D, ByRef refMax As Point3D) As Boolean

        refMin.X = Integer.MaxValue : refMin.Y = Integer.MaxValue : refMin.Z = Integer.MaxValue
        refMax.X = Integer.MinValue : refMax.Y = Integer.MinValue : refMax.Z = Integer.MinValue

        ' Type 0 measures all blocks, type 1 only blocks whose name starts with "0_", and type 2
        ' only those starting with "1_".
        If type = 0 Then
            For Each blk As Block In Model1.Blocks
                For Each ent In blk.Entities
                    ' Nested block references and joints are left out, so only the block's own
                    ' geometry sets the bounds.
                    If TypeOf ent Is BlockReference = False And TypeOf ent Is Joint = False Then
                        Dim min As Point3D = ent.BoxMin
                        If min.X < refMin.X Then refMin.X = min.X
                        If min.Y < refMin.Y Then refMin.Y = min.Y
                        If min.Z < refMin.Z Then refMin.Z = min.Z


                        Dim max As Point3D = ent.BoxMax
                        If max.X > refMax.X Then refMax.X = max.X
                        If max.Y > refMax.Y Then refMax.Y = max.Y
                        If max.Z > refMax.Z Then refMax.Z = max.Z

                    End If
                Next
            Next


        ElseIf type = 1 Then
            For Each blk As Block In Model1.Blocks
                If blk.Name.Contains("_") Then
                    Dim strArray() As String = blk.Name.Split("_"c)
                    If strArray(0) = "0" Then
                        For Each ent In blk.Entities
                            If TypeOf ent Is BlockReference = False And TypeOf ent Is Joint = False Then

                                Dim min As Point3D = ent.BoxMin
                                If min.X < refMin.X Then refMin.X = min.X
                                If min.Y < refMin.Y Then refMin.Y = min.Y
                                If min.Z < refMin.Z Then refMin.Z = min.Z


                                Dim max As Point3D = ent.BoxMax
                                If max.X > refMax.X Then refMax.X = max.X
                                If max.Y > refMax.Y Then refMax.Y = max.Y
                                If max.Z > refMax.Z Then refMax.Z = max.Z

                            End If
                        Next
                    End If
                End If
            Next

        ElseIf type = 2 Then

            For Each blk As Block In Model1.Blocks
                If blk.Name.Contains("_") Then
                    Dim strArray() As String = blk.Name.Split("_"c)
                    If strArray(0) = "1" Then
                        For Each ent In blk.Entities
                            If TypeOf ent Is BlockReference = False And TypeOf ent Is Joint = False Then

                                Dim min As Point3D = ent.BoxMin
                                If min.X < refMin.X Then refMin.X = min.X
                                If min.Y < refMin.Y Then refMin.Y = min.Y
                                If min.Z < refMin.Z Then refMin.Z = min.Z


                                Dim max As Point3D = ent.BoxMax
                                If max.X > refMax.X Then refMax.X = max.X
                                If max.Y > refMax.Y Then refMax.Y = max.Y
                                If max.Z > refMax.Z Then refMax.Z = max.Z

                            End If
                        Next
                    End If
                End If
            Next

        End If

        ' Any axis still at its sentinel means no entity was measured, so the caller must not
        ' build a grid from these values.
        If refMin.X = Integer.MaxValue Or refMin.Y = Integer.MaxValue Or refMin.Z = Integer.MaxValue Or refMax.X = Integer.MinValue Or refMax.Y = Integer.MinValue Or refMax.Z = Integer.MinValue Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Default entity data of an entity of the given kind (enKind): the 48 comma fields of enEnty,
    ''' kind in field 3, opaque alpha, empty name, every other field 0.
    ''' </summary>
    Public Function iniEntitydata(ByVal kind As Integer) As String
        Dim d(enEnty.m33) As String
        For i As Integer = 0 To d.Length - 1
            d(i) = "0"
        Next
        d(enEnty.name) = ""
        d(enEnty.kind) = kind.ToString
        d(enEnty.alpha) = "1.0"
        Return String.Join(",", d)
    End Function

    ''' <summary>
    ''' Block name from the first four fields of bname and the lowest last field not yet used in
    ''' blocks, starting at 0.
    ''' </summary>
    Public Function UniqueBlockName(blocks As BlockKeyedCollection, bname As String) As String
        Dim tmp() As String = bname.Split("_"c)
        Dim i As Integer = 0
        Do
            Dim strName As String = tmp(0) & "_" & tmp(1) & "_" & tmp(2) & "_" & tmp(3) & "_" & i.ToString
            If Not blocks.Contains(strName) Then Return strName
            i += 1
        Loop
    End Function

    ''' <summary>
    ''' Motion of an axis block reference at value: with kind 1 (field 3) a turn of value degrees
    ''' about the axis at fields 13-18 (stored X, Z, Y), with kind 2, 9 or 11 a slide of value mm
    ''' along it; otherwise none.
    ''' </summary>
    Public Function AxisMotion(data As String, value As Double) As Transformation
        Dim motion As New Transformation(1.0)
        Dim d() As String = data.Split(","c)
        If d.Length < 19 OrElse value = 0 Then Return motion
        Dim vec As New Vector3D(CDbl(d(16)), CDbl(d(18)), CDbl(d(17)))
        Select Case d(3)
            Case "1"
                motion.Rotation(Utility.DegToRad(value), vec, New Point3D(CDbl(d(13)), CDbl(d(15)), CDbl(d(14))))
            Case "2", "9", "11"
                vec.Normalize()
                motion.Translation(vec * value)
        End Select
        Return motion
    End Function

    ''' <summary>Shows progress text and value on frmProgress.</summary>
    Public Sub RefreshProgressBar(text As String, value As Integer)
        With frmProgress.Instance
            .Label1.Text = text
            .ProgressBar1.Value = Math.Max(.ProgressBar1.Minimum, Math.Min(.ProgressBar1.Maximum, value))
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' World transformation of an entity whose holding blocks are parents (innermost first): the
    ''' transformations of the references to those blocks, outermost applied last.
    ''' </summary>
    Public Function ParentsMatrix(design As Eyeshot.Control.Design, parents As List(Of String)) As Transformation
        Dim mat As New Transformation(1.0)
        For Each p As String In parents
            For Each blk As Block In design.Blocks
                For Each ent As Entity In blk.Entities
                    Dim br As BlockReference = TryCast(ent, BlockReference)
                    If br IsNot Nothing AndAlso br.BlockName = p Then mat = br.Transformation * mat
                Next
            Next
        Next
        Return mat
    End Function

    ''' <summary>
    ''' Fills the collision model dst from src: the same blocks with their block references and
    ''' meshes (meshes grown by expandSize mm on every side); robots stay at the top level, the
    ''' work goes under the reference "work_root".
    ''' </summary>
    Public Sub BuildCollisionModel(src As Eyeshot.Control.Design, dst As Eyeshot.Control.Design, expandSize As Double)
        dst.Entities.Clear()
        dst.Blocks.Clear()
        Dim workRoot As New Block("work_root")
        For Each blk As Block In src.Blocks
            If blk.Name = "RootBlock" Then Continue For
            Dim nb As New Block(blk.Name)
            For Each ent As Entity In blk.Entities
                If TypeOf ent Is BlockReference Then
                    nb.Entities.Add(CType(ent.Clone, Entity))
                ElseIf TypeOf ent Is Mesh Then
                    Dim m As Mesh = CType(ent.Clone, Mesh)
                    If expandSize > 0 Then ExpandMesh(m, expandSize)
                    nb.Entities.Add(m)
                End If
            Next
            dst.Blocks.Add(nb)
        Next
        For Each ent As Entity In src.Entities
            If TypeOf ent Is BlockReference Then
                If DirectCast(ent, BlockReference).BlockName.StartsWith("1_") Then
                    workRoot.Entities.Add(CType(ent.Clone, Entity))
                Else
                    dst.Entities.Add(CType(ent.Clone, Entity))
                End If
            End If
        Next
        dst.Blocks.Add(workRoot)
        dst.Entities.Add(New BlockReference("work_root"))
    End Sub

    ''' <summary>Grows a mesh by size on every side of its bounding box, about the box centre.</summary>
    Private Sub ExpandMesh(m As Mesh, size As Double)
        Dim mn(2), mx(2) As Double
        BoxOf(m.Vertices, mn, mx)
        For Each v As Point3D In m.Vertices
            v.X = Grow(v.X, mn(0), mx(0), size)
            v.Y = Grow(v.Y, mn(1), mx(1), size)
            v.Z = Grow(v.Z, mn(2), mx(2), size)
        Next
    End Sub

    Private Function Grow(x As Double, mn As Double, mx As Double, size As Double) As Double
        If mx <= mn Then Return x
        Dim c As Double = (mn + mx) / 2
        Return c + (x - c) * (mx - mn + 2 * size) / (mx - mn)
    End Function

    ''' <summary>
    ''' True when two meshes, given by their triangles and world vertices, cross: their boxes
    ''' overlap and an edge of a triangle of one passes through a triangle of the other.
    ''' </summary>
    Public Function MeshesTouch(a As Mesh, va() As Point3D, b As Mesh, vb() As Point3D) As Boolean
        If va Is Nothing OrElse vb Is Nothing OrElse va.Length = 0 OrElse vb.Length = 0 Then Return False
        Dim amin(2), amax(2), bmin(2), bmax(2) As Double
        BoxOf(va, amin, amax)
        BoxOf(vb, bmin, bmax)
        For k As Integer = 0 To 2
            If amax(k) < bmin(k) OrElse bmax(k) < amin(k) Then Return False
        Next
        Return EdgesCross(a, va, b, vb) OrElse EdgesCross(b, vb, a, va)
    End Function

    Private Sub BoxOf(v() As Point3D, mn() As Double, mx() As Double)
        For k As Integer = 0 To 2
            mn(k) = Double.MaxValue : mx(k) = Double.MinValue
        Next
        For Each p As Point3D In v
            mn(0) = Math.Min(mn(0), p.X) : mx(0) = Math.Max(mx(0), p.X)
            mn(1) = Math.Min(mn(1), p.Y) : mx(1) = Math.Max(mx(1), p.Y)
            mn(2) = Math.Min(mn(2), p.Z) : mx(2) = Math.Max(mx(2), p.Z)
        Next
    End Sub

    Private Function EdgesCross(a As Mesh, va() As Point3D, b As Mesh, vb() As Point3D) As Boolean
        For Each ta As IndexTriangle In a.Triangles
            Dim e() As Point3D = {va(ta.V1), va(ta.V2), va(ta.V3)}
            For Each tb As IndexTriangle In b.Triangles
                For k As Integer = 0 To 2
                    If SegmentHitsTriangle(e(k), e((k + 1) Mod 3), vb(tb.V1), vb(tb.V2), vb(tb.V3)) Then Return True
                Next
            Next
        Next
        Return False
    End Function

    ''' <summary>Segment p0-p1 against triangle a-b-c (Möller–Trumbore).</summary>
    Private Function SegmentHitsTriangle(p0 As Point3D, p1 As Point3D, a As Point3D, b As Point3D, c As Point3D) As Boolean
        Dim dx As Double = p1.X - p0.X, dy As Double = p1.Y - p0.Y, dz As Double = p1.Z - p0.Z
        Dim e1x As Double = b.X - a.X, e1y As Double = b.Y - a.Y, e1z As Double = b.Z - a.Z
        Dim e2x As Double = c.X - a.X, e2y As Double = c.Y - a.Y, e2z As Double = c.Z - a.Z
        Dim px As Double = dy * e2z - dz * e2y, py As Double = dz * e2x - dx * e2z, pz As Double = dx * e2y - dy * e2x
        Dim det As Double = e1x * px + e1y * py + e1z * pz
        If Math.Abs(det) < 0.000000001 Then Return False
        Dim tx As Double = p0.X - a.X, ty As Double = p0.Y - a.Y, tz As Double = p0.Z - a.Z
        Dim u As Double = (tx * px + ty * py + tz * pz) / det
        If u < 0 OrElse u > 1 Then Return False
        Dim qx As Double = ty * e1z - tz * e1y, qy As Double = tz * e1x - tx * e1z, qz As Double = tx * e1y - ty * e1x
        Dim v As Double = (dx * qx + dy * qy + dz * qz) / det
        If v < 0 OrElse u + v > 1 Then Return False
        Dim t As Double = (e2x * qx + e2y * qy + e2z * qz) / det
        Return t >= 0 AndAlso t <= 1
    End Function

    ''' <summary>
    ''' Turns the tool frame nVec (n, o, a) the shortest way until its approach vector points along
    ''' iVec. fnVec gets the turned frame and angle its Euler angles (a, b, c as UserUtility.cvtoe).
    ''' The vectors come, and go back, with Y and Z swapped.
    ''' </summary>
    Public Sub GetEuler(nVec() As Vector3D, iVec As Vector3D, ByRef fnVec() As Vector3D, ByRef angle() As Single)
        Dim a As Vector3D = CType(nVec(2).Clone, Vector3D)
        a.Normalize()
        Dim target As Vector3D = CType(iVec.Clone, Vector3D)
        target.Normalize()
        Dim axis As Vector3D = Vector3D.Cross(a, target)
        Dim rot As New Transformation(1.0)
        If axis.Length > 0.000000001 Then
            rot.Rotation(Math.Atan2(axis.Length, Vector3D.Dot(a, target)), axis, Point3D.Origin)
        ElseIf Vector3D.Dot(a, target) < 0 Then
            rot.Rotation(Math.PI, CType(nVec(0).Clone, Vector3D), Point3D.Origin)
        End If
        ReDim fnVec(2)
        For i As Integer = 0 To 2
            fnVec(i) = CType(nVec(i).Clone, Vector3D)
            fnVec(i).TransformBy(rot)
        Next
        Dim eul As New Point3D
        UserUtility.cvtoe(New Vector3D(fnVec(0).X, fnVec(0).Z, fnVec(0).Y), New Vector3D(fnVec(1).X, fnVec(1).Z, fnVec(1).Y),
                          New Vector3D(fnVec(2).X, fnVec(2).Z, fnVec(2).Y), eul)
        ReDim angle(2)
        angle(0) = CSng(eul.X) : angle(1) = CSng(eul.Y) : angle(2) = CSng(eul.Z)
    End Sub

    Public Sub MarkIni(model As WindowsApplication1.MyModel, ByRef marklist As List(Of Joint), Optional keepColor As Boolean = False)


        marklist.Clear()

        Dim j As Integer
        ' This runs backwards so RemoveAt does not shift entries not yet visited.
        For j = model.RootBlock.Entities.Count - 1 To 0 Step -1
            If TypeOf model.RootBlock.Entities(j) Is Joint Then
                model.RootBlock.Entities.RemoveAt(j)
            End If
        Next

        'Find all Joint and Add to arraylist
        For Each blk As Block In model.Blocks
            For Each ent In blk.Entities
                ' Every entity in every block needs EntityData with at least four comma-separated
                ' fields and an integer in the fourth, or this throws.
                Dim data() As String = Split(CStr(ent.EntityData), ",")
                ' Entities with code 20 are added to a Joint list, so any such entity that is not
                ' a Joint throws an invalid cast.
                If Integer.Parse(data(3)) = 20 Then
                    ' With keepColor True, existing marker colours are kept.
                    If keepColor = False Then ent.Color = clsCommFunc.StrColor(mdlGlobal.g_RegData.MarkColor(0))
                    marklist.Add(ent)

                End If

            Next
        Next

    End Sub


    Public Sub DebugEntityData(ByVal model As Eyeshot.Control.Design, ByVal comment As String, ByVal func As String)
        Console.WriteLine()
        Console.WriteLine()
        Console.WriteLine()
        Console.WriteLine()
        Console.WriteLine()
        Console.WriteLine("{0} {1} ****************************************************", func, comment)
        ' Leaf mode is set for the listing, and afterwards the mode is set to Branch, not back to
        ' its earlier value.
        model.AssemblySelectionMode = Workspace.assemblySelectionType.Leaf
        For Each block As Eyeshot.Block In model.Blocks
            Console.WriteLine("{0} ---------------------------------->", block.Name)
            For Each entity As Eyeshot.Entities.Entity In block.Entities
                Dim vis As String
                If entity.Visible = True Then
                    vis = "v"
                Else
                    vis = "h"
                End If
                ' get class name without namespace.
                Dim typeSplit() As String = entity.GetType.ToString.Split("."c)
                Dim bname As String = ""
                If TypeOf entity Is Eyeshot.Entities.BlockReference Then
                    Dim bref1 As Eyeshot.Entities.BlockReference = entity
                    bname = bref1.BlockName
                End If

                If entity.EntityData IsNot Nothing Then
                    ' Output looks like "[Mesh] PartBlock (v) data", where the block name is empty
                    ' for entities that are not block references.
                    Console.WriteLine("[{0}] {3} ({1}) {2}", typeSplit(typeSplit.Length - 1), vis, entity.EntityData.ToString, bname)
                Else
                    Console.WriteLine("[{0}] {2} ({1})", typeSplit(typeSplit.Length - 1), vis, bname)
                End If

            Next
        Next
        model.AssemblySelectionMode = Workspace.assemblySelectionType.Branch
    End Sub
    ''' <summary>
    ''' This function adds unique number to all lines,curves or any data that contains part names
    ''' </summary>
    ''' <param name="model">model object</param>
    Public Sub DebugAddNumberWithPartsName(ByVal model As Eyeshot.Control.Design)
        model.AssemblySelectionMode = Workspace.assemblySelectionType.Leaf
        Dim count As Integer = 1
        For Each block As Eyeshot.Block In model.Blocks
            For Each entity As Eyeshot.Entities.Entity In block.Entities
                If entity.EntityData IsNot Nothing Then
                    ' EntityData needs at least two comma fields; the count goes up only for
                    ' entities that have data.
                    Dim splitData() As String = entity.EntityData.Split(",")
                    ' "a,Base,x" becomes "a,Base1,x", and each further call appends another
                    ' number.
                    splitData(1) = splitData(1) & count.ToString
                    entity.EntityData = String.Join(",", splitData)
                    count += 1
                End If

            Next
        Next
        model.AssemblySelectionMode = Workspace.assemblySelectionType.Branch
    End Sub
    ''' <summary>
    ''' This returns the first reference in block order whose BlockName matches. It has no null
    ''' checks.
    ''' </summary>
    Public Function FindBlock(name As String, model As Eyeshot.Control.Design) As Eyeshot.Entities.BlockReference

        For Each blk As Eyeshot.Block In model.Blocks
            For Each ent In blk.Entities

                If TypeOf ent Is Eyeshot.Entities.BlockReference Then
                    Dim bref As Eyeshot.Entities.BlockReference = ent
                    If bref.BlockName = name Then
                        Return bref
                    End If
                End If
            Next
        Next
        Return Nothing

    End Function

    Public Sub OrderEdges(edges As List(Of IndexLine), ByRef orderedEdges As List(Of IndexLine))

        'Order edges
        For tmpIndex = 0 To edges.Count - 1
            Dim line = edges(tmpIndex)
            If line.V1 > line.V2 Then
                Dim swap = line.V1

                line.V1 = line.V2
                line.V2 = swap
            End If
        Next

        ' Sort the edges using the custom comparer
        Dim comparer As New IndexLineComparer()
        ' This sorts the caller's list in place.
        edges.Sort(comparer)

        ' Remove duplicates
        Dim temp As IndexLine = edges(0)
        'Declare and initalize ordered edge list
        orderedEdges = New List(Of IndexLine)
        orderedEdges.Add(edges(0))

        For tmpIndex = 1 To edges.Count - 1
            ' After sorting, an edge is kept when either index is greater than in the last kept
            ' edge, so (1,2),(1,2),(1,3) keeps (1,2),(1,3).
            If edges(tmpIndex).V1 > temp.V1 Or edges(tmpIndex).V2 > temp.V2 Then
                orderedEdges.Add(edges(tmpIndex))
                temp = edges(tmpIndex)
            End If
        Next

    End Sub

    Public Function FindBlockReferenceByBlockName(
        ByVal design As Eyeshot.Control.Design,
        ByVal blockName As String
    ) As Eyeshot.Entities.BlockReference

        If design Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(blockName) Then Return Nothing

        For Each blk As Eyeshot.Block In design.Blocks
            For Each ent As Eyeshot.Entities.Entity In blk.Entities
                If TypeOf ent Is Eyeshot.Entities.BlockReference Then
                    Dim br As Eyeshot.Entities.BlockReference = DirectCast(ent, Eyeshot.Entities.BlockReference)

                    ' Name comparison (exact match).
                    If br.BlockName = blockName Then
                        Return br
                    End If
                End If
            Next
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Find parent BlockReference which contains childBR inside its Entities.
    ''' </summary>
    Public Function GetParentBlockReference(ByVal design As Eyeshot.Control.Design,
                                            ByVal childBR As Eyeshot.Entities.BlockReference) _
        As Eyeshot.Entities.BlockReference

        If design Is Nothing Then Return Nothing
        If childBR Is Nothing Then Return Nothing

        ' 1) Find the Block that directly owns childBR
        '    -> loop all Blocks, check each blk.Entities
        Dim parentBlock As Eyeshot.Block = Nothing

        For Each blk As Eyeshot.Block In design.Blocks
            For Each ent As Eyeshot.Entities.Entity In blk.Entities
                ' This matches by reference, so an equal but separate BlockReference is not found.
                If Object.ReferenceEquals(ent, childBR) Then
                    parentBlock = blk
                    Exit For
                End If
            Next

            If parentBlock IsNot Nothing Then Exit For
        Next

        If parentBlock Is Nothing Then
            Return Nothing
        End If

        ' 2) Get the name of that Block, for example "2_33_1_Arm_Group"
        Dim parentBlockName As String = parentBlock.Name
        If String.IsNullOrEmpty(parentBlockName) Then
            Return Nothing
        End If

        ' 3) Find the BlockReference whose BlockName == parentBlockName
        Return FindBlockReferenceByBlockName(design, parentBlockName)
    End Function

    ''' <summary>
    ''' Return True if blockname looks like a group axis block, "2_33_1_Arm_Group"
    ''' True: "2_33_1_Arm_Group", "4_33_5_holder_Group"
    ''' False: "3_8_1_Holder_Track", "2_16_1_A2986_L_Axis750"
    ''' </summary>
    Public Function IsGroupAxis(ByVal blockName As String) As Boolean

        If String.IsNullOrEmpty(blockName) Then Return False
        If blockName.Contains("_") = False Then Return False

        Dim tokens() As String = blockName.Split("_"c)

        ' Expected 5 segments:
        '   [0]=axis(0..n), [1]=33, [2]=jointId, [3]=name, [4]="Group"
        If tokens.Length <> 5 Then Return False

        Dim jointCode As Integer
        If Not Integer.TryParse(tokens(1), jointCode) Then Return False

        ' Only the segment count and the 33 are checked, so the last segment need not be "Group".
        Return jointCode = 33

    End Function

End Module
