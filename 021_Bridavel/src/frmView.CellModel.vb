Option Strict Off
Imports System.IO
Imports System.IO.Compression
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

''' <summary>
''' Loading a cell into the view and posing it: the package and text-file readers, the block
''' lists, the axis motion of every robot, positioner and device block, and the collision model.
''' </summary>
Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    Private m_CollParts As New List(Of CollPart)

    ''' <summary>A collision mesh of Model2 with the references that carry it into the world.</summary>
    Private Class CollPart
        Public Mesh As Mesh
        Public Owner As String          ' "R0".."R3" for robot parts, "W" for work parts
        Public Parents As List(Of String)
        Public World As Point3D()
    End Class

#Region "Load"
    ''' <summary>
    ''' Unpacks the cell package g_ModelPath.ZipPath beside the program (entries under TMP\) and
    ''' reads TMP\model1.eye, the cell settings TMP\model1.INI and the marks TMP\model1.MARK.
    ''' </summary>
    Private Function ZipExtract() As Boolean
        Dim tch As String = g_ModelPath.ZipPath
        m_ZipPath = tch
        Dim startPath As String = My.Application.Info.DirectoryPath
        Dim tmpDir As String = Path.Combine(startPath, "TMP")
        Dim eye As String = Path.Combine(tmpDir, "model1.eye")
        Try
            If Directory.Exists(tmpDir) Then Directory.Delete(tmpDir, True)
            ZipFile.ExtractToDirectory(tch, startPath, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim rf As New ReadFile(eye, devDept.Serialization.contentType.GeometryAndTessellation)
            Model1.DoWork(rf)
            rf.AddTo(Model1)
        Catch ex As Exception
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("FF_View_06") & vbCrLf & tch & vbCrLf & ex.Message, MsgBoxStyle.Critical, "", False)
            Return False
        End Try

        Dim ini As String = Path.Combine(tmpDir, "model1.INI")
        If File.Exists(ini) Then
            g_RegData.ReadRobotReg(ini)
        Else
            g_RegData.ReadAllReg(My.Application.Info.DirectoryPath & "\defbridavel.ini")
            g_RegData.WriteRobotReg(ini)
        End If
        CollectBlocks()
        MarkLoad()
        Model1.ZoomFit()
        Return True
    End Function

    ''' <summary>
    ''' Builds the cell from a robot text file and a work text file (either may be "") and writes
    ''' it to TMP\model1.eye and TMP\model1.INI, ready for CollCreate and ReZipCreate.
    ''' </summary>
    Private Function convert_RbtWorkMain(ByVal RobotPath As String, ByVal WorkPath As String) As Boolean
        Dim tmpDir As String = Path.Combine(My.Application.Info.DirectoryPath, "TMP")
        Try
            If Directory.Exists(tmpDir) Then Directory.Delete(tmpDir, True)
            Directory.CreateDirectory(tmpDir)
        Catch ex As Exception
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("FF_View_06") & vbCrLf & tmpDir, MsgBoxStyle.Critical, "", False)
            Return False
        End Try
        m_ZipPath = g_ModelPath.ZipPath

        If Not String.IsNullOrEmpty(RobotPath) Then
            m_RbtWork = 0
            If Not File.Exists(RobotPath) OrElse Not convert_RbtWork(RobotPath, 0) Then Return False
        End If
        If Not String.IsNullOrEmpty(WorkPath) Then
            m_RbtWork = 1
            If Not File.Exists(WorkPath) OrElse Not convert_RbtWork(WorkPath, 1) Then Return False
        End If
        m_RbtWork = 0
        Model1.Enabled = True
        CollectBlocks()

        Try
            Dim wrt As New WriteFile(New WriteFileParams(Model1.Document, devDept.Serialization.contentType.GeometryAndTessellation), Path.Combine(tmpDir, "model1.eye"), Nothing)
            Model1.DoWork(wrt)
            g_RegData.WriteRobotReg(Path.Combine(tmpDir, "model1.INI"))
        Catch ex As Exception
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("FF_View_06") & vbCrLf & ex.Message, MsgBoxStyle.Critical, "", False)
            Return False
        End Try
        g_ModelPath.bEdit = True
        Return True
    End Function

    ''' <summary>
    ''' Resets the positions, axis attributes, kinematics and per-robot data before a cell is read.
    ''' </summary>
    Private Sub InitPos()
        For r As Integer = 0 To g_MAX_ROBOT_NO
            For ax As Integer = 0 To 8
                g_RobotPosition(r, ax) = 0
                g_RobotAttribute(r, ax) = New RobotAttribute
            Next
            For ax As Integer = 0 To 5
                g_PositionerPosition(r, ax) = 0
                g_PositionerAttribute(r, ax) = New RobotAttribute
            Next
            g_RobotKinematic(r, 0) = Nothing
            g_RobotKinematic(r, 1) = Nothing
            m_rbtOffsetMatrix(r) = New Transformation(1.0)
            m_weldTorchBlock(r) = Nothing
            m_wireMesh(r) = Nothing
            m_RulerExist(r) = False
            m_RulerCurrent(r) = Nothing
        Next
        For ax As Integer = 0 To 14
            g_DevicePosition(ax) = 0
            g_DeviceAttribute(ax) = New RobotAttribute
        Next
        ' capture flags (arc, search, calls) of the four arms start cleared
        g_CaptureInfo = New CaptureInfo
        g_CaptureInfo.Initialize()
        m_RbtNo = 0
        m_Mount = 0
        m_RbtWorkEntity = New Boolean() {False, False}
        m_BlockRef_Translist.Clear()
        m_BlockRef_list2.Clear()
        m_cd_blocks = New BlockKeyedCollection
        m_markList.Clear()
        m_currentMark = Nothing
    End Sub

    ''' <summary>
    ''' Collects the blocks and block references of Model1 with their unposed transformations, the
    ''' axes that exist, the robots shown, each robot's base offset (mat55 of its axis-1 reference)
    ''' and its torch and kinematics.
    ''' </summary>
    Private Sub CollectBlocks()
        m_Block_list.Clear()
        m_BlockRef_list.Clear()
        m_BlockRef_Translist.Clear()
        For Each blk As Block In Model1.Blocks
            If blk.Name.Contains("_") Then m_Block_list.Add(blk)
            For Each ent As Entity In blk.Entities
                Dim br As BlockReference = TryCast(ent, BlockReference)
                If br Is Nothing OrElse m_BlockRef_list.Contains(br) Then Continue For
                m_BlockRef_list.Add(br)
                m_BlockRef_Translist.Add(CType(br.Transformation.Clone, Transformation))
            Next
        Next

        ' Travel axes 7-9 of every robot slide along X, Y, Z and positioner axes turn about Z
        ' until an axis block of the cell says otherwise (SetDispFlg).
        For r As Integer = 0 To g_MAX_ROBOT_NO
            g_RobotAttribute(r, 6).vec = New Vector3D(1, 0, 0)
            g_RobotAttribute(r, 7).vec = New Vector3D(0, 1, 0)
            g_RobotAttribute(r, 8).vec = New Vector3D(0, 0, 1)
        Next
        For j As Integer = 0 To 5
            If g_PositionerAttribute(0, j).vec Is Nothing Then g_PositionerAttribute(0, j).vec = New Vector3D(0, 0, 1)
        Next
        For Each br As BlockReference In m_BlockRef_list
            Dim parts() As String = br.BlockName.Split("_"c)
            If parts.Length < 4 OrElse br.EntityData Is Nothing Then Continue For
            Dim kind As Integer, no As Integer, axis As Integer
            If Not Integer.TryParse(parts(0), kind) OrElse Not Integer.TryParse(parts(1), no) OrElse Not Integer.TryParse(parts(3), axis) Then Continue For
            m_RbtWork = kind
            SetDispFlg(CStr(br.EntityData), axis)
            If kind = 0 AndAlso no <= g_MAX_ROBOT_NO Then
                g_DispRobotEnable(no) = CByte(&HFF)
                If axis = 1 Then m_rbtOffsetMatrix(no) = OffsetMatrixOf(CStr(br.EntityData))
            End If
        Next
        m_RbtWork = 0
        SetPositionerAxes()

        ' the tool each robot shows (the one last chosen, else its first) gives the torch data
        ToolExistSet()
        For r As Integer = 0 To g_MAX_ROBOT_NO
            If g_DispRobotEnable(r) <> 0 AndAlso g_RobotAttribute(r, 0).existAxis Then
                setRobotAttribute(r, 0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Axis direction and centre of the positioner axes (g_PositionerPosition_vec/_center, used
    ''' by the trajectory to take positioner turns out): from the work blocks of axes 10-15 (fields
    ''' 16-18 and 13-15 as AxisMotion reads them); an axis without a block turns about Z through
    ''' the origin. The work follows every robot's positioner the same way.
    ''' </summary>
    Private Sub SetPositionerAxes()
        For r As Integer = 0 To g_MAX_ROBOT_NO
            For j As Integer = 0 To 5
                g_PositionerPosition_vec(r, j) = New Vector3D(0, 0, 1)
                g_PositionerPosition_center(r, j) = New Point3D(0, 0, 0)
            Next
        Next
        For Each br As BlockReference In m_BlockRef_list
            Dim parts() As String = br.BlockName.Split("_"c)
            Dim axis As Integer
            If parts.Length < 4 OrElse parts(0) <> "1" OrElse Not Integer.TryParse(parts(3), axis) OrElse axis < 10 OrElse axis > 15 Then Continue For
            Dim d() As String = CStr(br.EntityData).Split(","c)
            If d.Length < 19 Then Continue For
            Try
                Dim vec As New Vector3D(CDbl(d(16)), CDbl(d(18)), CDbl(d(17)))
                If vec.Length = 0 Then Continue For
                vec.Normalize()
                For r As Integer = 0 To g_MAX_ROBOT_NO
                    g_PositionerPosition_vec(r, axis - 10) = CType(vec.Clone, Vector3D)
                    g_PositionerPosition_center(r, axis - 10) = New Point3D(CDbl(d(13)), CDbl(d(15)), CDbl(d(14)))
                Next
            Catch ex As InvalidCastException
                ' a block whose fields are not numbers keeps the default axis
            End Try
        Next
    End Sub

    ''' <summary>The matrix stored in fields 31 ("mat55") to 47 of entity data, else the identity.</summary>
    Private Shared Function OffsetMatrixOf(data As String) As Transformation
        Dim f() As String = data.Split(","c)
        Dim t As New Transformation(1.0)
        If f.Length > 47 AndAlso f(31) = "mat55" Then
            For i As Integer = 0 To 15
                t.Matrix(i \ 4, i Mod 4) = CDbl(f(32 + i))
            Next
        End If
        Return t
    End Function

    ''' <summary>
    ''' Default entity data of a kind (see mdModelCommon.iniEntitydata).
    ''' </summary>
    Public Function iniEntitydata(ByVal kind As Integer) As String
        Return mdModelCommon.iniEntitydata(kind)
    End Function

    ''' <summary>
    ''' Keeps the first four name fields and takes the lowest unused last field, starting at 0.
    ''' </summary>
    Public Function GetBlockName(ByVal bname As String) As String
        Return UniqueBlockName(Model1.Blocks, bname)
    End Function

    ''' <summary>
    ''' Names of the blocks that hold ent, innermost first (RootBlock left out).
    ''' </summary>
    Public Function GetParents(ByVal ent As Entity) As List(Of String)
        Dim names As List(Of String) = UserUtility.GetParent(Model1.Blocks, ent)
        names.Reverse()
        names.Remove("RootBlock")
        Return names
    End Function
#End Region

#Region "Posing"
    ''' <summary>
    ''' Poses every axis block from g_RobotPosition, g_PositionerPosition and g_DevicePosition (name
    ''' field 3: 1-9 robot axes, 10-15 positioner, 16-30 devices; entity field 3: 1 turns about
    ''' the axis at fields 13-18, 2, 9 and 11 slide along it). bKinematic brings every robot's
    ''' current kinematics (tool pose) up to date, bCollision moves the collision model with it and
    ''' bRefresh redraws.
    ''' </summary>
    Public Sub animationExe(ByVal bRefresh As Boolean, ByVal bKinematic As Boolean, Optional ByVal bCollision As Boolean = False)
        For i As Integer = 0 To Math.Min(m_BlockRef_list.Count, m_BlockRef_Translist.Count) - 1
            Dim br As BlockReference = m_BlockRef_list(i)
            Dim value As Double
            If Not AxisValue(br.BlockName, value) OrElse br.EntityData Is Nothing Then Continue For
            br.Transformation = AxisMotion(CStr(br.EntityData), value) * m_BlockRef_Translist(i)
        Next

        If bKinematic Then
            Dim posed(g_MAX_ROBOT_NO) As Boolean
            For r As Integer = 0 To g_MAX_ROBOT_NO
                If g_RobotKinematic(r, enKinematic.Current) Is Nothing Then Continue For
                With g_RobotKinematic(r, enKinematic.Current)
                    For k As Integer = 0 To 5
                        .angle(k) = g_RobotPosition(r, k)
                    Next
                    .Cptob()
                End With
                posed(r) = True
            Next
            ' the torch rulers stay on the tool points
            RulerMove(posed)
        End If
        If bCollision Then move_collision2(True)
        If bRefresh Then
            Model1.Entities.Regen()
            Model1.Invalidate()
        End If
    End Sub

    ''' <summary>Axis value for the block named blockName; False for a block that no axis moves.</summary>
    Private Function AxisValue(ByVal blockName As String, ByRef value As Double) As Boolean
        Dim parts() As String = blockName.Split("_"c)
        Dim kind As Integer, no As Integer, axis As Integer
        If parts.Length < 4 OrElse Not Integer.TryParse(parts(0), kind) OrElse Not Integer.TryParse(parts(1), no) OrElse Not Integer.TryParse(parts(3), axis) Then Return False
        ' work (positioner) blocks follow the positioner of the robot being operated
        Dim r As Integer = If(kind = 0, no, CInt(g_CommRobot))
        If r < 0 OrElse r > g_MAX_ROBOT_NO Then Return False
        Select Case axis
            Case 1 To 9
                value = g_RobotPosition(r, axis - 1)
                ' parallel-link arms count J3 from the horizontal, the model from the lower arm
                If axis = 3 AndAlso TypeOf g_RobotKinematic(r, enKinematic.Current) Is CKinematicS Then value += g_RobotPosition(r, 1)
            Case 10 To 15
                value = g_PositionerPosition(r, axis - 10)
            Case 16 To 30
                value = g_DevicePosition(axis - 16)
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Basic posture: the six arm axes of every robot at 0°, the posture the robot model is drawn in.
    ''' </summary>
    Public Sub robotBasicPosture()
        For r As Integer = 0 To g_MAX_ROBOT_NO
            For ax As Integer = 0 To 5
                g_RobotPosition(r, ax) = 0
            Next
        Next
        animationExe(True, True, False)
    End Sub
#End Region

#Region "Collision"
    ''' <summary>Builds the collision model Model2 from Model1 (see mdModelCommon.BuildCollisionModel).</summary>
    Private Sub init_collision_Rapid(Optional ByVal expandSize As Double = 0)
        BuildCollisionModel(Model1, Model2, expandSize)
        m_BlockRef_list2.Clear()
        For Each blk As Block In Model2.Blocks
            For Each ent As Entity In blk.Entities
                If TypeOf ent Is BlockReference Then m_BlockRef_list2.Add(DirectCast(ent, BlockReference))
            Next
        Next
        m_CollParts.Clear()
    End Sub

    Private Function checkCollision() As Boolean
        Return checkCollision2(0, True)
    End Function

    ''' <summary>
    ''' Moves the collision model to the present pose and tests every robot part marked for
    ''' collision (entity field 8 = 1) against the work and the other robots. With bDisp the parts
    ''' that touch are drawn red over the view.
    ''' </summary>
    Public Function checkCollision2(ByVal frameRate As Integer, ByVal bDisp As Boolean) As Boolean
        move_collision2(False)
        If m_CollParts.Count = 0 Then CollectCollParts()
        For Each p As CollPart In m_CollParts
            Dim t As Transformation = ParentsMatrix(Model2, p.Parents)
            Dim v() As Point3D = p.Mesh.Vertices
            ReDim p.World(v.Length - 1)
            For i As Integer = 0 To v.Length - 1
                p.World(i) = CType(v(i).Clone, Point3D)
                p.World(i).TransformBy(t)
            Next
        Next
        Dim hit As New List(Of CollPart)
        For a As Integer = 0 To m_CollParts.Count - 1
            Dim pa As CollPart = m_CollParts(a)
            If pa.Owner = "W" Then Continue For
            For b As Integer = 0 To m_CollParts.Count - 1
                Dim pb As CollPart = m_CollParts(b)
                If pb.Owner = pa.Owner OrElse (pb.Owner <> "W" AndAlso b < a) Then Continue For
                If MeshesTouch(pa.Mesh, pa.World, pb.Mesh, pb.World) Then
                    If Not hit.Contains(pa) Then hit.Add(pa)
                    If Not hit.Contains(pb) Then hit.Add(pb)
                End If
            Next
        Next
        If bDisp Then
            Model1.TempEntities.Clear()
            For Each p As CollPart In hit
                Dim m As Mesh = CType(p.Mesh.Clone, Mesh)
                m.TransformBy(ParentsMatrix(Model2, p.Parents))
                m.Color = Color.FromArgb(160, Color.Red)
                m.ColorMethod = colorMethodType.byEntity
                Model1.TempEntities.Add(m)
            Next
        End If
        Return hit.Count > 0
    End Function

    Private Sub CollectCollParts()
        For Each blk As Block In Model2.Blocks
            Dim parts() As String = blk.Name.Split("_"c)
            Dim owner As String
            If parts.Length >= 4 AndAlso parts(0) = "0" Then
                owner = "R" & parts(1)
            ElseIf parts.Length >= 4 AndAlso parts(0) = "1" Then
                owner = "W"
            Else
                Continue For
            End If
            For Each ent As Entity In blk.Entities
                Dim m As Mesh = TryCast(ent, Mesh)
                If m Is Nothing OrElse m.Vertices Is Nothing OrElse m.Triangles Is Nothing Then Continue For
                Dim d() As String = CStr(m.EntityData).Split(","c)
                If d.Length > 8 AndAlso d(8) <> "1" Then Continue For
                Dim names As List(Of String) = UserUtility.GetParent(Model2.Blocks, m)
                names.Reverse()
                m_CollParts.Add(New CollPart With {.Mesh = m, .Owner = owner, .Parents = names})
            Next
        Next
    End Sub
#End Region

End Class
