' Reads a Shift_JIS comma-separated robot or work file and turns it into blocks and mesh entities
' in Model1. Each line is dispatched on its first field. "0" and PartsHead lines start a new part
' and flush the meshes collected so far under a header line. "21", "20" and "30" lines build
' vertices and triangle meshes, "55" lines stack transforms for those meshes, and "50" lines can
' flush early. Mount numbers (field 2) and kinds (field 3) of "0" lines move CurrentParentBlock,
' with convert_checkMount picking the parent when the mount did not increase. After reading, robot
' data and offset matrices are passed on per robot.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Serialization
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Environment
Imports System.IO
Imports System.Math
Imports Bridavel.WindowsApplication1
Imports Printing = System.Drawing.Printing
Imports System.Text


Partial Public Class frmView
    Inherits Form

    ''' <summary>
    ''' Adds the file's geometry under a root block named "0_n_0_0_0" (Type 0) or "1_n_0_0_0" (Type
    ''' 1). It returns True when the whole file is read, or shows an error and returns False.
    ''' </summary>
    Private Function convert_RbtWork(ByVal filepath As String, ByVal Type As Integer) As Boolean
        ' Model1 is disabled while converting; only the Catch path turns it back on here.
        Model1.Enabled = False

        ' Type 0 passes True to SetForceCLSN for every flushed mesh; Type 1 passes False.
        Dim forceCLSN As Boolean
        If Type = 0 Then
            forceCLSN = True
        Else
            forceCLSN = False
        End If

        ' One slot per robot number 0 to 3, shared in indexing with multipleMatrixes and
        ' axis6ExistsArray. RobotNo only grows through convert_checkMount, and a fifth robot would
        ' index past these arrays and end in the Catch.
        Dim torches(3) As weldTorch

        Dim RobotNo = 0
        ' Serves as the work counter for Type 1; convert_checkMount increments it when it opens a
        ' new work root.
        Dim NowMountNo = 0
        Dim CurrentParentBlock As Block = Nothing

        Select Case Type
            Case 0
                ' Root names follow "type_number_0_0_0", which convert_checkMount also uses to
                ' build later roots and to match references. An existing root is reused, so a
                ' second file of the same type appends to it.
                Dim rootname = "0_" & "0" & "_0_0_0"
                If Model1.Blocks.Contains(rootname) = False Then
                    convert_CreateRootBlock(rootname, enKind.rootRB)
                End If
                CurrentParentBlock = Model1.Blocks(rootname)

            Case 1
                'add current wrkNo
                Dim rootname = "1_" & "0" & "_0_0_0"
                If Model1.Blocks.Contains(rootname) = False Then
                    convert_CreateRootBlock(rootname, enKind.rootWORK)
                End If
                CurrentParentBlock = Model1.Blocks(rootname)
        End Select


        'translate-convert-matrix
        Dim allmultipleTransformMatrix As Transformation = New Transformation(1.0)
        ' Indexed by RobotNo. An entry is set only when a "0" line has weld type 1; otherwise it
        ' stays Nothing and the final loop skips it.
        Dim multipleMatrixes(3) As Transformation

        ' True right after a "0" line. The first PartsHead line that follows saves the part name,
        ' chart number and first weld number from that "0" line, then clears the flag.
        Dim multipleFlg As Boolean = True


        Dim FirstWeldNo As String = ""
        Dim ChartNo As String = ""
        Dim PartsName As String = ""
        Dim axis6ExistsArray(3) As Boolean

        Try
            ' Shift_JIS decoding is required for the file's text fields to read correctly.
            Using reader As New StreamReader(filepath, System.Text.Encoding.GetEncoding("Shift_JIS"))

                ' prewriteline1 holds the header of the part now being collected (the latest "0"
                ' or PartsHead line). meshCLSN1 holds the header the next flush is labelled with,
                ' usually the one before it.
                Dim prewriteline1 As String = Nothing
                Dim preMountNo As Integer = 0

                Dim weldTypePrewrite As String = ""

                ' defMountNo is field 2 of the latest "0" line and preMountNo that of the one
                ' before; comparing them decides whether the block hierarchy moves.
                Dim defMountNo As Integer = 0

                ' MeshGroupList gathers finished meshes until a flush merges them through
                ' convert_CreateMesh into one entity. VertexList and TriangleList hold the mesh
                ' under construction.
                Dim MeshGroupList = New List(Of Mesh)

                Dim VertexList = New List(Of Point3D)

                Dim TriangleList = New List(Of IndexTriangle)

                ' Transforms from "55" lines, kept newest first and cleared at every "0" or
                ' PartsHead line.
                Dim TorchinfoMatrixList = New List(Of Transformation)


                Dim InfoCounter As Integer = 0


                Dim meshCLSN1 As String = Nothing

                ' Counts triangle indices on "30" lines. It is declared outside the loop, so an
                ' unterminated index run carries over to the next "30" line; it resets only at a
                ' -1.
                Dim triangleCounter = 0

                While reader.Peek <> -1
                    Dim lineindata As String = reader.ReadLine()
                    Dim split_Line() As String = Nothing

                    ' Lines without a comma (blank or plain text) are skipped without touching any
                    ' state.
                    If lineindata.Contains(",") = False Then
                        Continue While
                    End If

                    split_Line = lineindata.Split(",")

                    'イベント分け

                    Dim linechuserid As String = ""

                    ' Marker lines are matched by substring, so extra characters in field 0 still
                    ' dispatch. Any other line dispatches on its exact first field.
                    If split_Line(0).Contains("###RobotInfo###") Then
                        linechuserid = "###RobotInfo###"
                    ElseIf split_Line(0).Contains("###PartsHead###") Then
                        linechuserid = "###PartsHead###"
                    ElseIf split_Line(0).Contains("###TorchInfo###") Then
                        linechuserid = "###TorchInfo###"
                    ElseIf split_Line(0).Contains("###ShapeInfo###") Then
                        linechuserid = "###ShapeInfo###"
                    Else
                        linechuserid = split_Line(0)
                    End If

                    Select Case linechuserid
                        Case "0" '溶接開始
                            multipleFlg = True
                            ' On each "0" line after the first, the flush below is labelled with
                            ' the previous part's header, and the previous mount becomes
                            ' preMountNo. Example: mounts 1 then 3 give preMountNo 1 and
                            ' defMountNo 3, so no mount check runs.
                            If prewriteline1 IsNot Nothing Then
                                meshCLSN1 = prewriteline1
                                preMountNo = defMountNo
                                prewriteline1 = lineindata
                                defMountNo = CInt(split_Line(2))
                                weldTypePrewrite = (split_Line(4))
                                ' weldTypePrewrite is a String; comparing it with 6 converts it to
                                ' a number, so a non-numeric field 4 throws and ends the
                                ' conversion.
                                If weldTypePrewrite = 6 Then
                                    axis6ExistsArray(RobotNo) = True
                                End If
                            Else
                                ' On the first "0" line both headers are this line, and preMountNo
                                ' stays 0.
                                prewriteline1 = lineindata
                                meshCLSN1 = lineindata
                                defMountNo = CInt(split_Line(2))
                                weldTypePrewrite = (split_Line(4))
                                If weldTypePrewrite = 6 Then
                                    axis6ExistsArray(RobotNo) = True
                                End If
                            End If

                            ' Flushes the previous part. A PartsHead header is normalized, given 0
                            ' in field 0 and the saved part name, chart number and first weld
                            ' number in fields 5, 7 and 19, so it must have at least 20 fields
                            ' after normalization.
                            If MeshGroupList.Count > 0 Then
                                If meshCLSN1.Contains("###PartsHead###") Then
                                    meshCLSN1 = convert_FixEntityData(meshCLSN1, 0)
                                    Dim parts As String() = meshCLSN1.Split(","c)
                                    parts(0) = "0"
                                    parts(5) = PartsName
                                    parts(7) = ChartNo
                                    parts(19) = FirstWeldNo
                                    meshCLSN1 = String.Join(",", parts)
                                End If

                                Dim resultMesh As Mesh = convert_CreateMesh(MeshGroupList, meshCLSN1)
                                SetForceCLSN(resultMesh.EntityData, forceCLSN)
                                CurrentParentBlock.Entities.Add(resultMesh.Clone)
                                MeshGroupList.Clear()

                            Else
                            End If


                            'ロボット伸縮基軸の架台分け
                            If defMountNo < preMountNo Or defMountNo = preMountNo Then
                                ' Runs only when the mount did not increase. A lower mount returns
                                ' to an earlier mount's block or opens a new root; an equal mount
                                ' with a nonzero kind steps up one level. It runs before the kind
                                ' switch, so any child block below hangs under the parent chosen
                                ' here.
                                convert_checkMount(Type, split_Line(3), preMountNo, defMountNo, RobotNo, CurrentParentBlock, _
                                                   axis6ExistsArray(RobotNo), NowMountNo)
                            End If

                            '第7軸の架台分け
                            Select Case split_Line(3)
                                ' Kind 0 keeps the current parent. Kinds 1, 2, 9, 10, 11, 4 and 6
                                ' create a child block from this header and descend into it. Other
                                ' kinds change nothing.
                                Case 0
                                Case 1, 2, 9, 10, 11
                                    Dim NewParent As String = convert_CreateBlock(CurrentParentBlock.Name, split_Line(3), prewriteline1)
                                    CurrentParentBlock = Model1.Blocks(NewParent)


                                Case 4, 6
                                    Dim NewParent As String = convert_CreateBlock(CurrentParentBlock.Name, split_Line(3), prewriteline1)
                                    CurrentParentBlock = Model1.Blocks(NewParent)
                            End Select

                            ' For weld type 1, the robot's offset matrix becomes the product of
                            ' the "55" transforms collected since the last boundary. They are
                            ' stored newest first and each is multiplied on the left, so for lines
                            ' read a, b, c the result is a * b * c.
                            If weldTypePrewrite = 1 Then
                                multipleMatrixes(RobotNo) = New Transformation(1.0)

                                If Not TorchinfoMatrixList Is Nothing Then
                                    If TorchinfoMatrixList.Count <> 0 Then
                                        For Each allmultipleTransformMatrix In TorchinfoMatrixList
                                            multipleMatrixes(RobotNo) = allmultipleTransformMatrix * multipleMatrixes(RobotNo)
                                        Next
                                    End If
                                End If
                            End If

                            ' Cleared only after the matrix step, which still reads the previous
                            ' part's transforms.
                            VertexList.Clear()
                            TriangleList.Clear()
                            TorchinfoMatrixList.Clear()
                            MeshGroupList.Clear()

                            Continue While

                        Case "###PartsHead###" '溶接パーツ wrkフレームから
                            ' The first PartsHead after a "0" line takes field 5, field 7 and
                            ' field 1 from that "0" line and stamps them into fields 5, 7 and 19
                            ' of its own normalized header. Later PartsHead lines in the same part
                            ' instead stamp them onto the previous PartsHead header, which labels
                            ' the flush below.
                            If multipleFlg = True Then
                                meshCLSN1 = prewriteline1
                                prewriteline1 = lineindata

                                PartsName = meshCLSN1.Split(",")(5)
                                ChartNo = meshCLSN1.Split(",")(7)
                                FirstWeldNo = meshCLSN1.Split(",")(1)
                                prewriteline1 = convert_FixEntityData(prewriteline1, 0)
                                Dim parts As String() = prewriteline1.Split(","c)
                                parts(5) = PartsName
                                parts(7) = ChartNo
                                parts(19) = FirstWeldNo
                                prewriteline1 = String.Join(",", parts)
                                multipleFlg = False
                            Else
                                meshCLSN1 = prewriteline1
                                prewriteline1 = lineindata
                                meshCLSN1 = convert_FixEntityData(meshCLSN1, 0)
                                Dim parts As String() = meshCLSN1.Split(","c)
                                parts(5) = PartsName
                                parts(7) = ChartNo
                                parts(19) = FirstWeldNo
                                meshCLSN1 = String.Join(",", parts)
                            End If


                            ' Flushes the meshes collected under the previous header, with the
                            ' same field patching as a "0" line.
                            If MeshGroupList.Count > 0 Then
                                If meshCLSN1.Contains("###PartsHead###") Then
                                    meshCLSN1 = convert_FixEntityData(meshCLSN1, 0)
                                    Dim parts As String() = meshCLSN1.Split(","c)
                                    parts(0) = "0"
                                    parts(5) = PartsName
                                    parts(7) = ChartNo
                                    parts(19) = FirstWeldNo
                                    meshCLSN1 = String.Join(",", parts)
                                End If
                                Dim resultMesh As Mesh = convert_CreateMesh(MeshGroupList, meshCLSN1)

                                SetForceCLSN(resultMesh.EntityData, forceCLSN)
                                CurrentParentBlock.Entities.Add(resultMesh.Clone)
                                MeshGroupList.Clear()
                            End If

                            VertexList.Clear()
                            TriangleList.Clear()
                            TorchinfoMatrixList.Clear()
                            MeshGroupList.Clear()


                        Case "###RobotInfo###"
                            ' Apostrophes and the marker are stripped, so field 0 gives the name
                            ' and fields 1 to 7 parse as numbers. They fill the slot of the
                            ' current RobotNo, and a later RobotInfo line for the same robot
                            ' overwrites it.
                            lineindata = lineindata.Replace("'", "")
                            lineindata = lineindata.Replace("###RobotInfo###", "")
                            Dim Robotinformation As String() = lineindata.Split(","c)
                            torches(RobotNo).RobotName = convert_FixRobotName(Robotinformation(0))
                            torches(RobotNo).Tx = CDbl(Robotinformation(1))
                            torches(RobotNo).Ty = CDbl(Robotinformation(2))
                            torches(RobotNo).Tz = CDbl(Robotinformation(3))
                            torches(RobotNo).Tb = CDbl(Robotinformation(4))
                            torches(RobotNo).Ext = CDbl(Robotinformation(5))
                            torches(RobotNo).Ta = CDbl(Robotinformation(6))
                            torches(RobotNo).Tc = CDbl(Robotinformation(7))

                        ' These record types are recognized and skipped without changing state.
                        Case "###TorchInfo###"

                        Case "###ShapeInfo###"

                        Case "1", "2", "3" '移動 X,Y,Z

                        Case "19" 'マスター原点

                        ' After the tag, fields are read as x, y, z triples and each point is
                        ' stored negated. Example: "21,1,2,3,4,5,6" adds (-1,-2,-3) and
                        ' (-4,-5,-6); a trailing incomplete triple adds nothing.
                        Case "21"
                            InfoCounter = 0
                            For Each ws In split_Line
                                ' Declared without initializers inside the loop, x and y keep
                                ' their values across iterations, which is how the z step sees the
                                ' x and y read before it.
                                Dim x As Double
                                Dim y As Double
                                If InfoCounter = 0 Then
                                    'do nothing
                                ElseIf InfoCounter Mod 3 = 1 Then
                                    x = Double.Parse(ws)
                                ElseIf InfoCounter Mod 3 = 2 Then
                                    y = Double.Parse(ws)
                                ElseIf InfoCounter Mod 3 = 0 Then
                                    Dim z As Double = Double.Parse(ws)
                                    VertexList.Add(New devDept.Geometry.Point3D(-x, -y, -z))
                                End If
                                InfoCounter += 1
                            Next

                        ' Each -1 closes a mesh from the current vertices and triangles and then
                        ' clears both, so every mesh on the line needs its own vertices from
                        ' preceding "21" lines.
                        Case "30"
                            InfoCounter = 0
                            Dim skipCreateMesh As Boolean = False

                            For Each ws In split_Line

                                ' Parsing every field as Double makes a non-numeric field throw
                                ' even though t is unused; ws = -1 then compares numerically.
                                Dim t As Double = Double.Parse(ws)
                                If ws = -1 Then
                                    Dim myMesh As New Mesh(VertexList, TriangleList)

                                    ' Only the first mesh closed on a line is rotated -90° about
                                    ' X, then 180° about Z, then transformed by the "55" list in
                                    ' stored order (newest first). Later meshes on the same line
                                    ' are added untransformed.
                                    If skipCreateMesh = False Then
                                        myMesh.Rotate(Utility.DegToRad(-90), Vector3D.AxisX)
                                        myMesh.Rotate(Utility.DegToRad(180), Vector3D.AxisZ)
                                        For Each trans In TorchinfoMatrixList
                                            myMesh.TransformBy(trans)
                                        Next
                                        skipCreateMesh = True
                                    End If
                                    myMesh.Weld()
                                    MeshGroupList.Add(myMesh)
                                    VertexList.Clear()
                                    TriangleList.Clear()
                                    triangleCounter = 0
                                Else
                                    Dim v1 As Integer
                                    Dim v2 As Integer
                                    ' InfoCounter 0 skips the tag, and triangleCounter assigns
                                    ' each index its role. Example: "30,0,1,2,-1" adds triangle
                                    ' (2,1,0), reversing the file order, then closes one mesh.
                                    If InfoCounter = 0 Then
                                        'do nothing
                                    ElseIf triangleCounter Mod 3 = 0 Then
                                        v1 = CInt(ws)

                                    ElseIf triangleCounter Mod 3 = 1 Then
                                        v2 = CInt(ws)

                                    ElseIf triangleCounter Mod 3 = 2 Then
                                        Dim v3 As Integer = CInt(ws)
                                        TriangleList.Add(New devDept.Geometry.IndexTriangle(v3, v2, v1))
                                    End If

                                    If InfoCounter <> 0 Then

                                        triangleCounter += 1
                                    End If
                                    InfoCounter += 1
                                End If

                            Next

                        ' Unlike "30", vertices persist for the whole line: each -1 clears only
                        ' the triangles, so meshes on one line share the vertex list, which is
                        ' cleared after the line. Grouping uses InfoCounter, which skips -1, so
                        ' triples continue across terminators.
                        Case "20"
                            InfoCounter = 0
                            Dim skipCreateMesh As Boolean = False
                            For Each ws In split_Line

                                Dim t As Double = Double.Parse(ws)
                                If ws = -1 Then
                                    Dim myMesh As New Mesh(VertexList, TriangleList)

                                    If skipCreateMesh = False Then
                                        myMesh.Rotate(Utility.DegToRad(-90), Vector3D.AxisX)
                                        myMesh.Rotate(Utility.DegToRad(180), Vector3D.AxisZ)

                                        skipCreateMesh = True

                                        For Each trans In TorchinfoMatrixList
                                            myMesh.TransformBy(trans)
                                        Next
                                    End If
                                    myMesh.Weld()
                                    MeshGroupList.Add(myMesh)
                                    TriangleList.Clear()
                                Else
                                    Dim v1 As Integer
                                    Dim v2 As Integer
                                    If InfoCounter = 0 Then
                                        'do nothing
                                    ElseIf InfoCounter Mod 3 = 1 Then
                                        v1 = CInt(ws)

                                    ElseIf InfoCounter Mod 3 = 2 Then
                                        v2 = CInt(ws)

                                    ElseIf InfoCounter Mod 3 = 0 Then
                                        Dim v3 As Integer = CInt(ws)
                                        TriangleList.Add(New devDept.Geometry.IndexTriangle(v3, v2, v1))
                                    End If
                                    InfoCounter += 1
                                End If
                            Next
                            VertexList.Clear()

                        Case "40"

                        Case "41"

                        Case "50"
                            ' Only with Expand checked on frmRbtWorkCnv are the meshes so far
                            ' flushed as their own entity, with field 5 of the header set to field
                            ' 3 of this line; meshCLSN1 keeps these changes for later flushes.
                            ' Transforms are not cleared, so later meshes in the part still get
                            ' them. Unchecked, the line is ignored.
                            If frmRbtWorkCnv.Instance._chk_Expand.Checked = True Then
                                If MeshGroupList.Count > 0 Then

                                    meshCLSN1 = convert_FixEntityData(meshCLSN1, 0)

                                    Dim parts As String() = meshCLSN1.Split(","c)
                                    parts(5) = split_Line(3)
                                    If meshCLSN1.Contains("###PartsHead###") Then

                                        parts(0) = "0"
                                        parts(7) = ChartNo
                                        parts(19) = FirstWeldNo

                                    End If
                                    meshCLSN1 = String.Join(",", parts)

                                    Dim resultMesh As Mesh = convert_CreateMesh(MeshGroupList, meshCLSN1)
                                    SetForceCLSN(resultMesh.EntityData, forceCLSN)
                                    CurrentParentBlock.Entities.Add(resultMesh.Clone)
                                    MeshGroupList.Clear()
                                End If

                                VertexList.Clear()
                                TriangleList.Clear()
                                MeshGroupList.Clear()
                            End If


                        Case "55"

                            ' Needs at least 16 fields. The origin comes from fields 13, 15, 14
                            ' and the three axis vectors from (1,3,2), (9,11,10) and (5,7,6), each
                            ' taking its second and third values swapped. Inserting at 0 keeps the
                            ' list newest first.
                            Dim listA As New List(Of Double)
                            For Each ws In split_Line
                                listA.Add(Double.Parse(ws))
                            Next

                            TorchinfoMatrixList.Insert(0, New Transformation _
                                                                      (New Point3D(listA(13), listA(15), listA(14)),
                                                                       New Vector3D(listA(1), listA(3), listA(2)),
                                                                       New Vector3D(listA(9), listA(11), listA(10)),
                                                                       New Vector3D(listA(5), listA(7), listA(6))))
                    End Select

                End While

                ' After the last line, remaining meshes are flushed under prewriteline1, the
                ' current header, rather than meshCLSN1.
                If MeshGroupList.Count > 0 Then
                    meshCLSN1 = prewriteline1

                    If meshCLSN1.Contains("###PartsHead###") Then
                        meshCLSN1 = convert_FixEntityData(meshCLSN1, 0)
                        Dim parts As String() = meshCLSN1.Split(","c)
                        parts(0) = "0"
                        parts(5) = PartsName
                        parts(7) = ChartNo
                        parts(19) = FirstWeldNo
                        meshCLSN1 = String.Join(",", parts)
                    End If

                    Dim resultMesh As Mesh = convert_CreateMesh(MeshGroupList, meshCLSN1)
                    SetForceCLSN(resultMesh.EntityData, forceCLSN)

                    CurrentParentBlock.Entities.Add(resultMesh.Clone)
                    MeshGroupList.Clear()
                End If

            End Using


            ' For robot files every slot from 0 up to the final RobotNo is passed on, including a
            ' slot no RobotInfo line filled.
            If Type = 0 Then
                For j = 0 To RobotNo
                    convert_FixWeldTorchData(torches(j), j)
                    If Not multipleMatrixes(j) Is Nothing Then
                        convert_SetOffsetMatrix(multipleMatrixes(j), j)
                    End If
                Next
            End If
        Catch ex As Exception

            ' A line that cannot be read (e.g. a field that is not a number) ends the conversion: the
            ' error is shown and False returned, so no cell is built from part of the file.
            Model1.Enabled = True
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("FF_View_06") & vbCrLf & filepath & vbCrLf & ex.Message, MsgBoxStyle.Critical, "", False)
            Return False
        End Try

        ' On success Model1 is left disabled by this method.
        Return True

    End Function

    ''' <summary>
    ''' Called when a "0" line's mount did not increase. It updates CurrentParentBlock and the robot
    ''' or work counter through ByRef. kind is field 3 of that line; existAxis6 tells whether the
    ''' current robot has had a weld type 6 record.
    ''' </summary>
    Private Sub convert_checkMount(ByVal Type As Integer, ByVal kind As Integer, ByVal PreMount As Integer, ByVal NowMount As Integer, _
                                   ByRef refrbtNo As Integer, ByRef CurrentParentBlock As Block, _
                                   ByVal existAxis6 As Boolean, ByRef refwrkNo As Integer)

        If NowMount < PreMount Then
            ' A drop to mount 0 starts a new root. For robots this happens only when existAxis6 is
            ' set; otherwise the parent is kept. For work it always happens. The counter is
            ' incremented before naming, e.g. robot 0 becomes "0_1_0_0_0".
            If NowMount = 0 Then
                '直前が０
                '新しいブロックを作ってそこにデータ

                Select Case Type
                    Case 0 'RBT
                        If existAxis6 Then
                            refrbtNo += 1
                            Dim strNo0 As String = refrbtNo.ToString
                            Dim rootname0 = "0_" & strNo0 & "_0_0_0"
                            convert_CreateRootBlock(rootname0, enKind.rootRB)

                            CurrentParentBlock = Model1.Blocks(rootname0)
                        End If
                    Case 1 'WRK
                        refwrkNo += 1
                        Dim strNo0 As String = refwrkNo.ToString

                        Dim rootname0 = "1_" & strNo0 & "_0_0_0"
                        convert_CreateRootBlock(rootname0, enKind.rootWORK)
                        CurrentParentBlock = Model1.Blocks(rootname0)
                End Select

            Else
                '直前が０以外

                'prewriteline1からぶら下がらないといけないけど、行列で入れていかないと混ざる
                ' 型番号 + 軸番号 + 行列番号

                Dim bigNo As Integer = 0
                ' Among references whose block name starts with this type and the current counter,
                ' picks the one whose mount (field 2 of its entity data) is highest below
                ' NowMount; the <= test lets later matches win ties. Example: mounts 1, 2, 4 with
                ' NowMount 3 select the mount 2 block.
                Dim bigBlock As String = ""
                For Each block1 As Block In Model1.Blocks
                    For Each ent In block1.Entities
                        If TypeOf (ent) Is BlockReference Then
                            Dim blref As BlockReference = ent
                            Dim sp0 As String = blref.BlockName.Split("_")(0)

                            ' Type is an Integer and sp0 a String, so the comparison converts sp0
                            ' to a number; a non-numeric first name segment throws.
                            If Type = sp0 Then
                                Dim sp1 As String = blref.BlockName.Split("_")(1)
                                Dim targetval = 0
                                Select Case Type
                                    Case 0 'RBT
                                        targetval = refrbtNo
                                    Case 1 'WRK
                                        targetval = refwrkNo
                                End Select
                                If sp1 = targetval Then
                                    Dim spEnt As String() = blref.EntityData.ToString.Split(",")
                                    If CDbl(spEnt(2)) < NowMount Then
                                        If bigNo <= CDbl(spEnt(2)) Then
                                            bigNo = CInt(spEnt(2))
                                            bigBlock = blref.BlockName
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
                CurrentParentBlock = Model1.Blocks(bigBlock)
            End If

        ElseIf NowMount = PreMount Then
            ' An equal mount with a nonzero kind steps up: the block holding a reference to the
            ' current parent with the same mount becomes the parent, unless it is "RootBlock".
            ' With several matches the last found wins. Kind 0 keeps the parent.
            If kind <> 0 Then
                Dim bigNo As Integer = 0
                Dim bigBlock As String = ""
                For Each block1 As Block In Model1.Blocks
                    For Each ent In block1.Entities
                        If TypeOf (ent) Is BlockReference Then
                            Dim blref As BlockReference = ent
                            If blref.BlockName = CurrentParentBlock.Name Then
                                Dim spEnt As String() = blref.EntityData.ToString.Split(",")
                                If CDbl(spEnt(2)) = NowMount Then
                                    If block1.Name <> "RootBlock" Then
                                        CurrentParentBlock = block1

                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Else

            End If

        End If

    End Sub
End Class
