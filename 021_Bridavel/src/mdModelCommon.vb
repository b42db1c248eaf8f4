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

        Dim rstBref As Eyeshot.Entities.BlockReference
        For Each blk As Eyeshot.Block In model.Blocks
            For Each ent In blk.Entities

                If TypeOf ent Is Eyeshot.Entities.BlockReference Then
                    Dim bref As Eyeshot.Entities.BlockReference = ent
                    If bref.BlockName = name Then
                        rstBref = bref
                        Return rstBref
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
        Dim parentBR As Eyeshot.Entities.BlockReference =
            FindBlockReferenceByBlockName(design, parentBlockName)

        Return parentBR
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
