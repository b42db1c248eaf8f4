Option Strict Off
Option Explicit On

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' Types and constants the 3D view (frmView and its helpers) uses.
''' </summary>
Public Module mdlViewTypes

    ''' <summary>Highest robot index (four robots, 0 to 3).</summary>
    Public Const g_MAX_ROBOT_NO As Integer = 3

    ''' <summary>Which of the two kinematic objects per robot (g_RobotKinematic(r, n)) is meant.</summary>
    Public Enum enKinematic As Integer
        Job = 0
        Current = 1
    End Enum

    ''' <summary>Touch-search types as the search command numbers them (srch_Execute1/2/3).</summary>
    Public Enum enSerachType As Integer
        VerDown = 1
        VerUp = 2
        VerCorner = 3
        EulDiagonal = 4
        EulCorner = 5
        Line3s = 6
        vYobi = 7
        Line2UP = 8
        Vhole = 9
        vYobiUp = 11
    End Enum

    ''' <summary>
    ''' Wire of the touch search: the axis codes of the blocks that may hold the wire (name field 3;
    ''' Wire is the torch axis, enAxis.weldTorch) and the entity kind of the wire itself (enKind.wireExt).
    ''' </summary>
    Public Enum enSrchWire As Integer
        WireIn = 14
        Wire = 31
        Yobi1 = 37
        Yobi2 = 38
        Yobi3 = 39
    End Enum

    ''' <summary>Torch data of one robot read from the ###RobotInfo### line of a robot file.</summary>
    Public Structure weldTorch
        Public RobotName As String
        Public Tx As Double
        Public Ty As Double
        Public Tz As Double
        Public Ta As Double
        Public Tb As Double
        Public Tc As Double
        Public Ext As Double
    End Structure

    ''' <summary>One end of a robot's cable: the marker sphere and its basic-posture position.</summary>
    Public Structure CableInfoSub
        Public xyz As Point3D
        Public sphere As Entity
        Public layer As Integer
    End Structure

    ''' <summary>Cable curve of one robot, drawn from the axis-3 block between two marker spheres.</summary>
    Public Structure CableInfo
        Public startPoint As CableInfoSub
        Public endPoint As CableInfoSub
        Public blkAxis3 As Block
        Public axis4Center As Point3D
        Public cableCurve As Entity
        Public prevAxis4 As Single
        Public prevAxis6 As Single
        Public show As Boolean

        Public Sub Initialize()
            startPoint = New CableInfoSub
            endPoint = New CableInfoSub
            blkAxis3 = Nothing
            axis4Center = Nothing
            cableCurve = Nothing
            prevAxis4 = 0
            prevAxis6 = 0
            show = False
        End Sub
    End Structure

    ''' <summary>Integer cell of a voxel grid.</summary>
    Public Structure intPoint3D
        Public X As Integer
        Public Y As Integer
        Public Z As Integer
        Public Sub New(x As Integer, y As Integer, z As Integer)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
    End Structure

    ''' <summary>Orders index lines by V1, then V2.</summary>
    Public Class IndexLineComparer
        Implements IComparer(Of IndexLine)
        Public Function Compare(l1 As IndexLine, l2 As IndexLine) As Integer Implements IComparer(Of IndexLine).Compare
            If l1.V1 <> l2.V1 Then Return l1.V1.CompareTo(l2.V1)
            Return l1.V2.CompareTo(l2.V2)
        End Function
    End Class

    ''' <summary>Voxel cells (edge length size) that the entity's vertices fall in.</summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ConvertToVoxels(ent As Entity, size As Double) As HashSet(Of intPoint3D)
        Dim cells As New HashSet(Of intPoint3D)
        If ent.Vertices Is Nothing OrElse size <= 0 Then Return cells
        For Each p As Point3D In ent.Vertices
            cells.Add(New intPoint3D(CInt(Math.Floor(p.X / size)), CInt(Math.Floor(p.Y / size)), CInt(Math.Floor(p.Z / size))))
        Next
        Return cells
    End Function

    ''' <summary>
    ''' Triangle edges of a mesh as segments, once each, leaving out zero-length ones. Nothing for
    ''' entities without triangles or that fill fewer than two voxel cells.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetEdgeList(ent As Entity, voxels As HashSet(Of intPoint3D)) As Segment3D()
        Dim m As Mesh = TryCast(ent, Mesh)
        If m Is Nothing OrElse m.Triangles Is Nothing OrElse voxels Is Nothing OrElse voxels.Count < 2 Then Return Nothing
        Dim seen As New HashSet(Of Long)
        Dim list As New List(Of Segment3D)
        For Each t As IndexTriangle In m.Triangles
            For Each pair As Integer() In {New Integer() {t.V1, t.V2}, New Integer() {t.V2, t.V3}, New Integer() {t.V3, t.V1}}
                Dim v1 As Integer = Math.Min(pair(0), pair(1)), v2 As Integer = Math.Max(pair(0), pair(1))
                If Not seen.Add(CLng(v1) * m.Vertices.Length + v2) Then Continue For
                If m.Vertices(v1).DistanceTo(m.Vertices(v2)) <= 0 Then Continue For
                list.Add(New Segment3D(m.Vertices(v1), m.Vertices(v2)))
            Next
        Next
        Return list.ToArray
    End Function
End Module
