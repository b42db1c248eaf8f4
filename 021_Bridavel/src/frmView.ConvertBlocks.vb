' Turns comma-separated station entity strings into an Eyeshot block tree of block references and
' meshes in Model1. Each entity string is completed from the iniEntitydata template for its kind,
' so a field left empty in the source takes the template's value. Block names are "_"-separated:
' index 1 holds the robot number, index 2 a depth that grows by one per child, and index 3 a block
' number, or 31 for torch blocks. convert_SetOffsetMatrix and convert_FixWeldTorchData find their
' targets by parsing these names, so they only act on blocks already created by
' convert_CreateBlock or convert_CreateRootBlock.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Bridavel.WindowsApplication1
Partial Public Class frmView
    Inherits System.Windows.Forms.Form

#Region "Convert StationData"

#Region "Entity Data Convert"

    ''' <summary>
    ''' Copies each non-empty source field over the template for this kind. For example, source
    ''' "a,,c" over template "x,y,z,..." gives "a,y,z,...". Kind 0 then forces field 3 to 0. Kind 6
    ''' forces field 3 to the weld torch kind and, when the vector in fields 16 to 18 is all zero,
    ''' sets field 16 to 1 so the wire built from it has a nonzero direction.
    ''' </summary>
    Private Function convert_FixEntityData(srcStr As String, kind As Integer) As String

        Dim i As Integer
        Dim a As String() = srcStr.Split(",")     'Source data
        Dim b As String() = iniEntitydata(kind).ToString.Split(",") 'Fix data
        For i = 0 To a.Length - 1
            If Not String.IsNullOrEmpty(a(i)) Then b(i) = a(i)
        Next
        Select Case kind
            Case 0                          'Root Block
                b(3) = 0
            Case 6
                b(3) = enKind.weldtorch
                If CDbl(b(16)) = 0 And CDbl(b(18)) = 0 And CDbl(b(17)) = 0 Then b(16) = 1
        End Select
        Return String.Join(",", b)

    End Function

#End Region

    ''' <summary>
    ''' Needs at least one mesh in the list. Because the list is passed by reference, the merge
    ''' changes its first mesh in place.
    ''' </summary>
    Private Function convert_CreateMesh(ByRef mesh_list As List(Of Mesh), PreEntityData As String) As Mesh

        Dim meshret As Mesh = mesh_list.Item(0)

        Dim i As Integer
        If Not mesh_list.Count < 2 Then
            For i = 1 To mesh_list.Count - 1
                meshret.MergeWith(mesh_list.Item(i), False, False)
            Next
        End If

        ' Weld merges coincident vertices left by the merge, so the smooth mesh built below shares
        ' vertex normals across the former part seams.
        meshret.Weld()

        ' A new Smooth mesh is rebuilt triangle by triangle instead of reusing meshret, so every
        ' triangle is a SmoothTriangle whatever the input meshes' nature was.
        Dim outM As New Mesh(meshret.Vertices.Length, meshret.Triangles.Length, Mesh.natureType.Smooth)
        outM.Vertices = meshret.Vertices
        For i = 0 To meshret.Triangles.Length - 1
            outM.Triangles(i) = New SmoothTriangle(meshret.Triangles(i).V1, meshret.Triangles(i).V2, meshret.Triangles(i).V3)
        Next

        meshret = outM

        '================================================================================================================
        PreEntityData = convert_FixEntityData(PreEntityData, 0)
        Dim datas() As String = PreEntityData.Split(",")
        Dim work_color As String = datas(5)
        Dim work_alpha As String = datas(6)
        ' An empty or zero alpha means fully opaque, and anything from 0.1 down, including
        ' negatives, is clamped to 0.1 so the mesh never becomes invisible.
        If String.IsNullOrEmpty(work_alpha) Then
            work_alpha = "1.0"
        Else
            If CDbl(work_alpha) = 0 Then
                work_alpha = "1.0"
            ElseIf CDbl(work_alpha) <= 0.1 Then
                work_alpha = "0.1"
            End If
        End If

        datas(6) = CDbl(work_alpha).ToString("0.0")
        ' Alpha is scaled to the 0-255 byte range. For example, 0.5 gives 127.5 and 0.1 gives
        ' 25.5, and each is rounded to an integer on assignment. The clamped value is used here,
        ' not the one-decimal string stored in field 6.
        Dim colorreferens As Integer = Double.Parse(255 * CDbl(work_alpha))
        ' Field 5 holds a hex RGB string that is read as an HTML color after a "#" is added. The
        ' value "0" means no color was set, and the mesh falls back to gray.
        If work_color <> "0" Then
            meshret.Color = Color.FromArgb(colorreferens, ColorTranslator.FromHtml("#" & work_color))
        Else
            meshret.Color = Color.FromArgb(colorreferens, Color.Gray)
        End If

        meshret.ColorMethod = colorMethodType.ByEntity
        meshret.EntityData = String.Join(",", datas)
        RefreshProgressBar("Mesh:" & datas(1), frmProgress.Instance.ProgressBar1.Value)
        Return meshret
    End Function

    ''' <summary>
    ''' Stores the transformation in the entity data of every block reference whose name has robot
    ''' number RNo and block number 1, whatever block holds it. Fields 0 to 30 keep the reference's
    ''' existing data over the kind-1 template. Field 31 gets the "mat55" marker, and fields 32 to
    ''' 47 get the 4x4 matrix row by row.
    ''' </summary>
    Private Sub convert_SetOffsetMatrix(multiTrans As Transformation, RNo As Integer)

        For Each block In Model1.Blocks
            For Each blockitem In block.Entities
                If TypeOf blockitem Is BlockReference Then
                    Dim blockref As BlockReference = blockitem
                    Dim robotName As String = blockref.BlockName
                    Dim datas() As String = robotName.Split("_")
                    If CDbl(datas(3)) = 1 And CDbl(datas(1)) = RNo Then
                        Dim strResizeArray() As String = iniEntitydata(1).ToString.Split(",")
                        Dim polydata() As String = blockref.EntityData.ToString.Split(",")
                        For i = 0 To polydata.Length - 1
                            strResizeArray(i) = polydata(i)
                        Next
                        strResizeArray(31) = "mat55"
                        strResizeArray(32) = multiTrans.Matrix(0, 0)
                        strResizeArray(33) = multiTrans.Matrix(0, 1)
                        strResizeArray(34) = multiTrans.Matrix(0, 2)
                        strResizeArray(35) = multiTrans.Matrix(0, 3)
                        strResizeArray(36) = multiTrans.Matrix(1, 0)
                        strResizeArray(37) = multiTrans.Matrix(1, 1)
                        strResizeArray(38) = multiTrans.Matrix(1, 2)
                        strResizeArray(39) = multiTrans.Matrix(1, 3)
                        strResizeArray(40) = multiTrans.Matrix(2, 0)
                        strResizeArray(41) = multiTrans.Matrix(2, 1)
                        strResizeArray(42) = multiTrans.Matrix(2, 2)
                        strResizeArray(43) = multiTrans.Matrix(2, 3)
                        strResizeArray(44) = multiTrans.Matrix(3, 0)
                        strResizeArray(45) = multiTrans.Matrix(3, 1)
                        strResizeArray(46) = multiTrans.Matrix(3, 2)
                        strResizeArray(47) = multiTrans.Matrix(3, 3)
                        blockref.EntityData = String.Join(",", strResizeArray)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the new child block's name so that its own children can be created under it. Kind 0
    ''' and any kind not listed return an empty string and create nothing. Field 7 is reset to "0"
    ''' before anything is stored.
    ''' </summary>
    Private Function convert_CreateBlock(CurrentParentBlockName As String, kind As String, NowEntityData As String) As String

        Dim datas As String() = NowEntityData.Split(",")
        datas(7) = "0"
        NowEntityData = String.Join(",", datas)
        Select Case kind
            Case 0

            Case 1, 2, 9, 10, 11

                '=== Robot Arm ===
                Dim parsedCurrentParentBlockName As String() = CurrentParentBlockName.Split("_")
                ' The child name copies the parent's name with the depth one higher and the block
                ' number taken from field 4. For example, parent "p_1_2_5" with field 4 = "3"
                ' gives "p_1_3_3", which GetBlockName may still change.
                parsedCurrentParentBlockName(2) = (CInt(parsedCurrentParentBlockName(2)) + 1).ToString
                Dim bno As Integer = CInt(datas(4))
                parsedCurrentParentBlockName(3) = bno
                Dim NewBlockName = String.Join("_", parsedCurrentParentBlockName)
                NewBlockName = GetBlockName(NewBlockName)
                Dim newBlock = New Block(NewBlockName, linearUnitsType.Millimeters)
                Model1.Blocks.Add(newBlock)
                Dim blkref = New BlockReference(NewBlockName)
                NowEntityData = convert_FixEntityData(NowEntityData, 1) 'Make Data
                blkref.EntityData = NowEntityData
                ' The reference goes into the parent block, not into the model, so the child is
                ' drawn only through its parent's reference chain.
                Model1.Blocks(CurrentParentBlockName).Entities.Add(blkref)
                SetDispFlg(NowEntityData, bno)
                Console.WriteLine("Block : " & NowEntityData)
                RefreshProgressBar("Block:" & NowEntityData, frmProgress.Instance.ProgressBar1.Value)
                Return NewBlockName

            Case 4, 6
                Dim parsedCurrentParentBlockName As String() = CurrentParentBlockName.Split("_")
                parsedCurrentParentBlockName(2) = (CInt(parsedCurrentParentBlockName(2)) + 1).ToString
                ' Torch and kind-4 blocks always get block number 31, which
                ' convert_FixWeldTorchData later uses to find them.
                parsedCurrentParentBlockName(3) = 31
                Dim NewBlockName = String.Join("_", parsedCurrentParentBlockName)
                NewBlockName = GetBlockName(NewBlockName)
                Dim newBlock = New Block(NewBlockName, linearUnitsType.Millimeters)
                Model1.Blocks.Add(newBlock)
                Dim blkref = New BlockReference(NewBlockName)
                NowEntityData = convert_FixEntityData(NowEntityData, CInt(kind)) 'Make Data
                blkref.EntityData = NowEntityData
                Model1.Blocks(CurrentParentBlockName).Entities.Add(blkref)
                RefreshProgressBar("Block:" & NowEntityData, frmProgress.Instance.ProgressBar1.Value)
                Return NewBlockName
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Only the root reference is added straight to Model1.Entities. Every other block is reached
    ''' through references nested under it.
    ''' </summary>
    Private Sub convert_CreateRootBlock(name As String, kind As Integer)

        Dim initBlock = New Block(name, linearUnitsType.Millimeters)
        Model1.Blocks.Add(initBlock)
        Dim blkref = New BlockReference(initBlock.Name)
        blkref.EntityData = iniEntitydata(kind)
        Model1.Entities.Add(blkref)
    End Sub


    Private Function convert_CreateWire(RNo As Integer, vec As Point3D, pos As Point3D, ext As Double) As Mesh

        ' Records the wire length in both slots for the robot's current tool, and fixes the wire
        ' diameter at 1.4, which gives a radius of 0.7.
        g_WireExt(RNo, 0, g_ToolNo(RNo), 0) = ext
        g_WireExt(RNo, 0, g_ToolNo(RNo), 1) = ext
        g_WireDiameter(RNo, g_ToolNo(RNo)) = 1.4
        Dim radius As Double = g_WireDiameter(RNo, g_ToolNo(RNo)) / 2
        ' The cylinder starts at the origin and runs along +Z for ext, with 10 slices around it.
        Dim outmesh = Mesh.CreateCylinder(radius, ext, 10, Mesh.natureType.Smooth)
        outmesh.Weld()
        outmesh.EntityData = iniEntitydata(enKind.wireExt)

        Dim rotaTran As New Transformation(1.0)
        Dim vec1 As Vector3D = New Vector3D(0, 0, 1)
        Dim vec2 As Vector3D = New Vector3D(vec.X, vec.Y, vec.Z)
        Dim s0 As Point3D = New Point3D(0, 0, 0)
        ' Rotation happens about the origin before the translation, so the wire turns on its base.
        ' Doing it the other way round would also swing the position pos.
        rotaTran.Rotation(vec1, vec2, s0)
        outmesh.TransformBy(rotaTran)

        Dim trans As New Transformation(1.0)
        trans.Translation(pos.X, pos.Y, pos.Z)
        outmesh.TransformBy(trans)
        Return outmesh
    End Function
    Private Sub convert_FixWeldTorchData(weldTorch As weldTorch, RNo As Integer)

        Dim TorchName As String = ""
        Dim bName As String = ""
        For Each block In Model1.Blocks
            For Each blockitem In block.Entities
                If TypeOf blockitem Is BlockReference Then
                    Dim blkref As BlockReference = blockitem
                    Dim datas As String() = blkref.BlockName.Split("_")
                    ' Matches this robot's torch blocks, whose block number is 31. When several
                    ' match, TorchName and bName keep the last one, and that block receives the
                    ' moved torch meshes.
                    If CInt(datas(1)) = RNo And CDbl(datas(3)) = 31 Then
                        Dim strResizeArray() As String = iniEntitydata(enKind.weldtorch).ToString.Split(",")
                        Dim entitydata() As String = blkref.EntityData.ToString.Split(",")
                        For i = 0 To entitydata.Length - 1
                            strResizeArray(i) = entitydata(i)
                        Next

                        ' Torch offsets Tx..Tc go into fields 23 to 28 and the wire length into
                        ' field 29. The robot name goes into both fields 1 and 22.
                        strResizeArray(29) = weldTorch.Ext
                        strResizeArray(4) = 31
                        strResizeArray(3) = enKind.weldtorch
                        strResizeArray(22) = weldTorch.RobotName
                        strResizeArray(1) = weldTorch.RobotName
                        strResizeArray(23) = weldTorch.Tx
                        strResizeArray(24) = weldTorch.Ty
                        strResizeArray(25) = weldTorch.Tz
                        strResizeArray(27) = weldTorch.Tb
                        strResizeArray(29) = weldTorch.Ext
                        strResizeArray(26) = weldTorch.Ta
                        strResizeArray(28) = weldTorch.Tc
                        blkref.EntityData = String.Join(",", strResizeArray)

                        Dim basisPos As New Point3D
                        ' World position and direction are stored in the order X, Z, Y (fields 13,
                        ' 14, 15 and 16, 17, 18), so fields 15 and 18 are read into Y.
                        basisPos.X = strResizeArray(13) 'world pos      
                        basisPos.Y = strResizeArray(15)
                        basisPos.Z = strResizeArray(14)
                        Dim vec As New Point3D
                        vec.X = strResizeArray(16)  'vector
                        vec.Y = strResizeArray(18)
                        vec.Z = strResizeArray(17)
                        Dim outmesh As Mesh = convert_CreateWire(RNo, vec, basisPos, weldTorch.Ext)
                        ' A clone of the wire is added, so the torch block owns its own mesh
                        ' instance.
                        Model1.Blocks(blkref.BlockName).Entities.Add(outmesh.Clone)
                        ' Field 2 of the torch reference names the torch. The next pass uses it to
                        ' select the meshes that belong to that torch.
                        TorchName = blkref.EntityData.ToString.Split(",")(2)
                        bName = blkref.BlockName
                    End If
                End If
            Next
        Next

        ' Torch meshes of this robot move into the torch block: originals go to torchMeshes for removal,
        ' clones to torchMeshClones to be re-added with field 3 set to 13.
        Dim torchMeshes = New List(Of Mesh)
        Dim torchMeshClones = New List(Of Mesh)
        Dim torchMeshBlockNames = New List(Of String)

        Dim bnameMesh As String = ""
        For Each block In Model1.Blocks
            For Each blockitem In block.Entities
                If TypeOf blockitem Is Mesh Then
                    If blockitem.EntityData.ToString.Contains(",") Then
                        Dim datas() As String = blockitem.EntityData.ToString.Split(",")
                        Dim blockname() As String = block.Name.Split("_")
                        If CInt(blockname(1)) = RNo And datas(2) = TorchName Then
                            torchMeshes.Add(blockitem)
                            torchMeshBlockNames.Add(block.Name)
                            Dim meshClone As Mesh = blockitem.Clone
                            torchMeshClones.Add(meshClone)
                            bnameMesh = block.Name
                        End If
                    End If
                End If
            Next
        Next

        ' Removal runs after the scan because changing Entities inside its own For Each would
        ' throw. Each original is removed from the block where it was found.
        For Each torchMesh In torchMeshes
            Model1.Blocks(torchMeshBlockNames(torchMeshes.IndexOf(torchMesh))).Entities.Remove(torchMesh)
        Next

        For Each torchMesh In torchMeshClones
            Dim datas() As String = torchMesh.EntityData.ToString.Split(",")
            datas(3) = enKind.torchParts
            torchMesh.EntityData = String.Join(",", datas)
            Model1.Blocks(bName).Entities.Add(torchMesh)
        Next
    End Sub


    ''' <summary>
    ''' Parts that are not robots get field 8 set to "1". The string is passed by reference, so the
    ''' caller's data changes, and robot data is returned untouched.
    ''' </summary>
    Private Sub SetForceCLSN(ByRef entData As String, robot As Boolean)
        If robot Then Return
        Dim datas() As String = entData.Split(",")
        datas(8) = "1"
        entData = String.Join(",", datas)
    End Sub
#End Region
End Class
