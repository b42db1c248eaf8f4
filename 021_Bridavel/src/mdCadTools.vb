Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Linq
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

''' <summary>
''' The editing operations of the CAD tools (frmCAD and frmEditCAD) on a Design model: selection,
''' move and rotate, extrude and revolve of sketched profiles, fillet and chamfer of two lines,
''' splitting at crossings, solid union/difference/intersection of meshes, volume, files.
''' Lengths are millimetres and angles degrees, as typed in the forms.
''' </summary>
Friend Module CadTools

    ''' <summary>A selected entity with the list (block) that holds it.</summary>
    Friend Class SelItem
        Public Owner As EntityList
        Public Ent As Entity
    End Class

    Private Const Tol As Double = 0.001

    ''' <summary>The number in a text box (invariant or current culture); def when it is not a number.</summary>
    Function Num(tb As TextBox, def As Double) As Double
        Dim d As Double
        If tb Is Nothing Then Return def
        If Double.TryParse(tb.Text, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        If Double.TryParse(tb.Text, d) Then Return d
        Return def
    End Function

    ''' <summary>The selected entities of every block, the root block's first.</summary>
    Function SelectedItems(m As Design) As List(Of SelItem)
        Dim r As New List(Of SelItem)
        For Each ent As Entity In m.Entities
            If ent.Selected Then r.Add(New SelItem With {.Owner = m.Entities, .Ent = ent})
        Next
        For Each bl As Block In m.Blocks
            If bl.Name = m.Blocks.RootBlockName Then Continue For
            For Each ent As Entity In bl.Entities
                If ent.Selected Then r.Add(New SelItem With {.Owner = bl.Entities, .Ent = ent})
            Next
        Next
        Return r
    End Function

    Sub Finish(m As Design)
        m.Entities.Regen()
        m.Invalidate()
    End Sub

    ''' <summary>Centre of the selected entities' box, or the origin when it has none.</summary>
    Function SelectionCenter(items As List(Of SelItem)) As Point3D
        Dim mn As Point3D = Nothing, mx As Point3D = Nothing
        For Each s In items
            Dim a = s.Ent.BoxMin, b = s.Ent.BoxMax
            If a Is Nothing OrElse b Is Nothing Then Continue For
            If mn Is Nothing Then
                mn = New Point3D(a.X, a.Y, a.Z) : mx = New Point3D(b.X, b.Y, b.Z)
            Else
                mn = New Point3D(Math.Min(mn.X, a.X), Math.Min(mn.Y, a.Y), Math.Min(mn.Z, a.Z))
                mx = New Point3D(Math.Max(mx.X, b.X), Math.Max(mx.Y, b.Y), Math.Max(mx.Z, b.Z))
            End If
        Next
        If mn Is Nothing Then Return New Point3D(0, 0, 0)
        Return New Point3D((mn.X + mx.X) / 2, (mn.Y + mx.Y) / 2, (mn.Z + mx.Z) / 2)
    End Function

    ''' <summary>Moves the selected entities by (dx, dy, dz). Returns how many moved.</summary>
    Function MoveSelected(m As Design, dx As Double, dy As Double, dz As Double) As Integer
        Dim items = SelectedItems(m)
        For Each s In items
            s.Ent.Translate(dx, dy, dz)
        Next
        Finish(m)
        Return items.Count
    End Function

    ''' <summary>
    ''' Rotates the selected entities by rx about X, then ry about Y, then rz about Z (degrees),
    ''' about the origin or about the centre of the selection.
    ''' </summary>
    Function RotateSelected(m As Design, rx As Double, ry As Double, rz As Double, aboutOrigin As Boolean) As Integer
        Dim items = SelectedItems(m)
        Dim c As Point3D = If(aboutOrigin, New Point3D(0, 0, 0), SelectionCenter(items))
        For Each s In items
            If rx <> 0 Then s.Ent.Rotate(rx * Math.PI / 180, Vector3D.AxisX, c)
            If ry <> 0 Then s.Ent.Rotate(ry * Math.PI / 180, Vector3D.AxisY, c)
            If rz <> 0 Then s.Ent.Rotate(rz * Math.PI / 180, Vector3D.AxisZ, c)
        Next
        Finish(m)
        Return items.Count
    End Function

    ''' <summary>Points along a curve: a line's two ends, other curves 64 steps (a closed one without the repeated end).</summary>
    Function CurvePoints(c As CurveEntity) As List(Of Point3D)
        Dim pts As New List(Of Point3D)
        If TypeOf c Is Line Then
            pts.Add(Copy(c.StartPoint)) : pts.Add(Copy(c.EndPoint))
            Return pts
        End If
        Dim len As Double = c.Length()
        If len <= 0 Then Return pts
        For Each p In c.GetPointsByLength(len / 64)
            pts.Add(Copy(p))
        Next
        If c.IsClosed AndAlso pts.Count > 2 AndAlso pts(0).DistanceTo(pts(pts.Count - 1)) < Tol Then pts.RemoveAt(pts.Count - 1)
        Return pts
    End Function

    Function Copy(p As Point3D) As Point3D
        Return New Point3D(p.X, p.Y, p.Z)
    End Function

    ''' <summary>
    ''' The closed outlines made by the given curves: each closed curve alone, and open curves
    ''' chained end to end until the chain comes back to its start (the first curve runs the way
    ''' the chain does).
    ''' </summary>
    Function ClosedLoops(curves As IEnumerable(Of CurveEntity)) As List(Of List(Of CurveEntity))
        Dim loops As New List(Of List(Of CurveEntity))
        Dim open As New List(Of CurveEntity)
        For Each c In curves
            If c.IsClosed Then
                loops.Add(New List(Of CurveEntity) From {c})
            ElseIf c.StartPoint.DistanceTo(c.EndPoint) > Tol Then
                open.Add(c)
            End If
        Next
        While open.Count > 0
            Dim chain As New List(Of CurveEntity) From {open(0)}
            Dim head = open(0).StartPoint, tail = open(0).EndPoint
            open.RemoveAt(0)
            Dim grown As Boolean = True
            While grown AndAlso head.DistanceTo(tail) > Tol
                grown = False
                For i As Integer = 0 To open.Count - 1
                    Dim c = open(i)
                    If c.StartPoint.DistanceTo(tail) <= Tol Then
                        tail = c.EndPoint
                    ElseIf c.EndPoint.DistanceTo(tail) <= Tol Then
                        tail = c.StartPoint
                    Else
                        Continue For
                    End If
                    chain.Add(c)
                    open.RemoveAt(i)
                    grown = True
                    Exit For
                Next
            End While
            If chain.Count >= 2 AndAlso head.DistanceTo(tail) <= Tol Then loops.Add(chain)
        End While
        Return loops
    End Function

    ''' <summary>The points around an outline of ClosedLoops, each curve taken the way the outline runs.</summary>
    Function LoopPoints(outline As List(Of CurveEntity)) As List(Of Point3D)
        Dim pts As New List(Of Point3D)
        For Each c In outline
            Dim cp = CurvePoints(c)
            If pts.Count > 0 Then
                If cp(0).DistanceTo(pts(pts.Count - 1)) > Tol Then cp.Reverse()
                cp.RemoveAt(0)
            End If
            pts.AddRange(cp)
        Next
        Return pts
    End Function

    ''' <summary>Newell normal of a polygon (length = twice its area).</summary>
    Function PolygonNormal(pts As List(Of Point3D)) As Vector3D
        Dim nx, ny, nz As Double
        For i As Integer = 0 To pts.Count - 1
            Dim a = pts(i), b = pts((i + 1) Mod pts.Count)
            nx += (a.Y - b.Y) * (a.Z + b.Z)
            ny += (a.Z - b.Z) * (a.X + b.X)
            nz += (a.X - b.X) * (a.Y + b.Y)
        Next
        Return New Vector3D(nx, ny, nz)
    End Function

    Private Sub Paint(ent As Entity, c As Drawing.Color)
        ent.Color = c
        ent.ColorMethod = colorMethodType.byEntity
    End Sub

    ''' <summary>
    ''' "Z押し出し": extrudes the closed outlines of the selected curves by height along +Z (the
    ''' outline's normal when it does not lie flat) into solids added to the root block: Breps with
    ''' a face per cap and per side and the outline's curves as edges. Returns how many were made.
    ''' </summary>
    Function ExtrudeSelected(m As Design, height As Double) As Integer
        Dim curves = SelectedItems(m).Select(Function(s) TryCast(s.Ent, CurveEntity)).Where(Function(c) c IsNot Nothing).ToList()
        Dim made As Integer = 0
        For Each lp In ClosedLoops(curves)
            Dim n = PolygonNormal(LoopPoints(lp))
            If n.Length < 0.000000000001 Then Continue For
            Dim dirv As Vector3D
            If Math.Abs(n.Z) > 0.999 * n.Length Then
                dirv = New Vector3D(0, 0, height)
            Else
                dirv = New Vector3D(n.X, n.Y, n.Z) : dirv.Normalize() : dirv = dirv * height
            End If
            Dim br = New Entities.Region(New CompositeCurve(lp)).ExtrudeAsBrep(dirv)
            Paint(br, Drawing.Color.SteelBlue)
            m.Entities.Add(br)
            made += 1
        Next
        Finish(m)
        Return made
    End Function

    ''' <summary>
    ''' "X軸:回転押し出し": turns the closed outlines of the selected curves once about the X axis
    ''' into solids: Breps with a face per curve of the outline and its curves as edges. Returns how
    ''' many were made.
    ''' </summary>
    Function RevolveSelected(m As Design) As Integer
        Dim curves = SelectedItems(m).Select(Function(s) TryCast(s.Ent, CurveEntity)).Where(Function(c) c IsNot Nothing).ToList()
        Dim made As Integer = 0
        For Each lp In ClosedLoops(curves)
            If PolygonNormal(LoopPoints(lp)).Length < 0.000000000001 Then Continue For
            Dim br = New Entities.Region(New CompositeCurve(lp)).RevolveAsBrep(0, 2 * Math.PI, Vector3D.AxisX, Point3D.Origin)
            Paint(br, Drawing.Color.SteelBlue)
            m.Entities.Add(br)
            made += 1
        Next
        Finish(m)
        Return made
    End Function

    ''' <summary>Where two lines (taken endless) meet; Nothing when parallel or skew.</summary>
    Function LineCross(l1 As Line, l2 As Line) As Point3D
        Dim d1 As New Vector3D(l1.StartPoint, l1.EndPoint), d2 As New Vector3D(l2.StartPoint, l2.EndPoint)
        Dim r As New Vector3D(l2.StartPoint, l1.StartPoint)
        Dim a = Vector3D.Dot(d1, d1), b = Vector3D.Dot(d1, d2), c = Vector3D.Dot(d2, d2)
        Dim d = Vector3D.Dot(d1, r), e = Vector3D.Dot(d2, r)
        Dim den = a * c - b * b
        If Math.Abs(den) < 1.0E-12 * a * c Then Return Nothing
        Dim s = (b * e - c * d) / den, t = (a * e - b * d) / den
        Dim p1 = l1.StartPoint + d1 * s, p2 = l2.StartPoint + d2 * t
        If p1.DistanceTo(p2) > Tol * Math.Max(1, Math.Sqrt(a + c)) Then Return Nothing
        Return New Point3D((p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2, (p1.Z + p2.Z) / 2)
    End Function

    ''' <summary>
    ''' Rounds (radius r) or bevels (distance r) the corner of the first two selected lines: both
    ''' lines are cut back from their meeting point and the arc or chamfer line is added.
    ''' Returns False when two lines that meet are not selected or r is too large.
    ''' </summary>
    Function CornerSelected(m As Design, r As Double, chamfer As Boolean) As Boolean
        Dim lines = SelectedItems(m).Select(Function(s) TryCast(s.Ent, Line)).Where(Function(l) l IsNot Nothing).ToList()
        If lines.Count < 2 OrElse r <= 0 Then Return False
        Dim l1 = lines(0), l2 = lines(1)
        Dim p = LineCross(l1, l2)
        If p Is Nothing Then Return False
        Dim far1 = If(l1.StartPoint.DistanceTo(p) > l1.EndPoint.DistanceTo(p), l1.StartPoint, l1.EndPoint)
        Dim far2 = If(l2.StartPoint.DistanceTo(p) > l2.EndPoint.DistanceTo(p), l2.StartPoint, l2.EndPoint)
        Dim u1 As New Vector3D(p, far1), u2 As New Vector3D(p, far2)
        Dim len1 = u1.Length, len2 = u2.Length
        If len1 < Tol OrElse len2 < Tol Then Return False
        u1.Normalize() : u2.Normalize()
        Dim th = Math.Acos(Math.Max(-1, Math.Min(1, Vector3D.Dot(u1, u2))))
        If th < 0.000001 OrElse th > Math.PI - 0.000001 Then Return False
        Dim t As Double = If(chamfer, r, r / Math.Tan(th / 2))
        If t > len1 OrElse t > len2 Then Return False
        Dim t1 = p + u1 * t, t2 = p + u2 * t
        Dim added As Entity
        If chamfer Then
            added = New Line(t1, t2)
        Else
            Dim bis = u1 + u2 : bis.Normalize()
            Dim c = p + bis * (r / Math.Sin(th / 2))
            Dim mid = c - bis * r
            added = New Arc(t1, mid, t2, False)
        End If
        CutBack(l1, p, t1) : CutBack(l2, p, t2)
        added.Color = l1.Color : added.ColorMethod = l1.ColorMethod
        added.EntityData = l1.EntityData
        m.Entities.Add(added)
        Finish(m)
        Return True
    End Function

    Private Sub CutBack(l As Line, corner As Point3D, newEnd As Point3D)
        If l.StartPoint.DistanceTo(corner) < l.EndPoint.DistanceTo(corner) Then
            l.StartPoint = newEnd
        Else
            l.EndPoint = newEnd
        End If
    End Sub

    ''' <summary>Parameters (0..1, inside) where segment a crosses segment b.</summary>
    Private Function SegCross(a As Line, b As Line, ByRef ta As Double, ByRef tb As Double) As Boolean
        Dim p = LineCross(a, b)
        If p Is Nothing Then Return False
        Dim la = a.Length(), lb = b.Length()
        If la < Tol OrElse lb < Tol Then Return False
        ta = Vector3D.Dot(New Vector3D(a.StartPoint, p), New Vector3D(a.StartPoint, a.EndPoint)) / (la * la)
        tb = Vector3D.Dot(New Vector3D(b.StartPoint, p), New Vector3D(b.StartPoint, b.EndPoint)) / (lb * lb)
        Return ta >= -0.000000001 AndAlso ta <= 1.000000001 AndAlso tb >= -0.000000001 AndAlso tb <= 1.000000001
    End Function

    ''' <summary>
    ''' "交点分割": splits the selected lines where they cross each other, each into the pieces
    ''' between crossings. Returns how many pieces were added.
    ''' </summary>
    Function SplitAtCrossings(m As Design) As Integer
        Dim items = SelectedItems(m).Where(Function(s) TypeOf s.Ent Is Line).ToList()
        Dim cuts As New Dictionary(Of SelItem, List(Of Double))
        For i As Integer = 0 To items.Count - 1
            For j As Integer = i + 1 To items.Count - 1
                Dim ta, tb As Double
                If SegCross(CType(items(i).Ent, Line), CType(items(j).Ent, Line), ta, tb) Then
                    AddCut(cuts, items(i), ta) : AddCut(cuts, items(j), tb)
                End If
            Next
        Next
        Dim added As Integer = 0
        For Each kv In cuts
            Dim l = CType(kv.Key.Ent, Line)
            Dim ts = kv.Value.Where(Function(t) t > 0.000001 AndAlso t < 0.999999).Distinct().OrderBy(Function(t) t).ToList()
            If ts.Count = 0 Then Continue For
            Dim pts As New List(Of Point3D) From {Copy(l.StartPoint)}
            For Each t In ts
                pts.Add(l.PointAt(t))
            Next
            pts.Add(Copy(l.EndPoint))
            Dim idx = kv.Key.Owner.IndexOf(l)
            kv.Key.Owner.Remove(l)
            For k As Integer = 0 To pts.Count - 2
                Dim piece As New Line(pts(k), pts(k + 1))
                piece.Color = l.Color : piece.ColorMethod = l.ColorMethod
                piece.LineWeight = l.LineWeight : piece.LineWeightMethod = l.LineWeightMethod
                piece.EntityData = l.EntityData
                kv.Key.Owner.Insert(Math.Max(0, idx) + k, piece)
                added += 1
            Next
        Next
        Finish(m)
        Return added
    End Function

    Private Sub AddCut(cuts As Dictionary(Of SelItem, List(Of Double)), s As SelItem, t As Double)
        If Not cuts.ContainsKey(s) Then cuts(s) = New List(Of Double)
        cuts(s).Add(t)
    End Sub

    ''' <summary>"AutoPoint": point entities at the ends and crossings of the selected curves.</summary>
    Function AutoPoints(m As Design) As Integer
        Dim items = SelectedItems(m)
        Dim pts As New List(Of Point3D)
        Dim lines As New List(Of Line)
        For Each s In items
            Dim c = TryCast(s.Ent, CurveEntity)
            If c Is Nothing Then Continue For
            If TypeOf c Is Circle AndAlso c.IsClosed Then
                pts.Add(Copy(CType(c, Circle).Center))
            Else
                pts.Add(Copy(c.StartPoint)) : pts.Add(Copy(c.EndPoint))
            End If
            If TypeOf c Is Line Then lines.Add(CType(c, Line))
        Next
        For i As Integer = 0 To lines.Count - 1
            For j As Integer = i + 1 To lines.Count - 1
                Dim ta, tb As Double
                If SegCross(lines(i), lines(j), ta, tb) Then pts.Add(lines(i).PointAt(ta))
            Next
        Next
        Dim made As Integer = 0
        Dim kept As New List(Of Point3D)
        For Each p In pts
            If kept.Any(Function(q) q.DistanceTo(p) < Tol) Then Continue For
            If m.Entities.OfType(Of Entities.Point)().Any(Function(q) q.Position.DistanceTo(p) < Tol) Then Continue For
            kept.Add(p)
            Dim pe As New Entities.Point(p)
            pe.Color = Drawing.Color.Gray : pe.ColorMethod = colorMethodType.byEntity
            pe.LineWeight = 10.0F : pe.LineWeightMethod = colorMethodType.byEntity
            m.Entities.Add(pe)
            made += 1
        Next
        Finish(m)
        Return made
    End Function

    ''' <summary>The triangles of a mesh or solid entity, in its own coordinates.</summary>
    Function Triangles(ent As Entity) As List(Of Point3D())
        Dim r As New List(Of Point3D())
        Dim msh As Mesh = TryCast(ent, Mesh)
        If msh Is Nothing AndAlso TypeOf ent Is Brep Then msh = CType(ent, Brep).ConvertToSolid(0, 0)
        If msh Is Nothing Then Return r
        Dim v = msh.Vertices
        For Each t In msh.Triangles
            r.Add(New Point3D() {v(t.V1), v(t.V2), v(t.V3)})
        Next
        Return r
    End Function

    ''' <summary>Volume enclosed by a closed mesh or solid (mm³).</summary>
    Function Volume(ent As Entity) As Double
        Dim tris = Triangles(ent)
        If tris.Count = 0 Then Return 0
        ' measured from the centre of the box: the same for a closed surface, and small seams
        ' (as the mesh booleans leave) count for little
        Dim sld As New Solid(tris)
        Dim cx = (sld.Min.X + sld.Max.X) / 2, cy = (sld.Min.Y + sld.Max.Y) / 2, cz = (sld.Min.Z + sld.Max.Z) / 2
        Dim s As Double = 0
        For Each t In tris
            Dim ax = t(0).X - cx, ay = t(0).Y - cy, az = t(0).Z - cz
            Dim bx = t(1).X - cx, by = t(1).Y - cy, bz = t(1).Z - cz
            Dim qx = t(2).X - cx, qy = t(2).Y - cy, qz = t(2).Z - cz
            s += ax * (by * qz - bz * qy) + ay * (bz * qx - bx * qz) + az * (bx * qy - by * qx)
        Next
        Return Math.Abs(s) / 6
    End Function

    ''' <summary>Total volume of the selected meshes and solids, or of all when none is selected.</summary>
    Function VolumeOfSelection(m As Design, ByRef count As Integer) As Double
        Dim ents As List(Of Entity) = SelectedItems(m).Select(Function(s) s.Ent).ToList()
        If ents.Count = 0 Then ents = m.Entities.Cast(Of Entity).ToList()
        Dim v As Double = 0
        count = 0
        For Each e In ents
            If TypeOf e Is Mesh OrElse TypeOf e Is Brep Then v += Volume(e) : count += 1
        Next
        Return v
    End Function

    Public Enum BoolOp
        Union
        Difference
        Intersection
    End Enum

    ''' <summary>Where a triangle lies against the other solid: outside, inside, or on its surface facing the same way or the other way.</summary>
    Private Enum Side
        Outside
        Inside
        OnSame
        OnOpposite
    End Enum

    ''' <summary>
    ''' Sorts a triangle into the parts of each side of a closed mesh (parts, by Side): a triangle whose
    ''' corners and centre lie on different sides is halved at its longest edge (so thin ones do not stay
    ''' thin) and its halves sorted again (depth times at most, while budget lasts), so the parts follow
    ''' the other surface closely; halves that both come back whole on one side go back as the triangle.
    ''' </summary>
    Private Sub Classify(t As Point3D(), other As Solid, depth As Integer, ByRef budget As Integer, parts As List(Of Point3D())())
        Dim n = Normal(t)
        Dim cc = SideOf(other, Centroid(t), n)
        Dim same As Boolean = True
        For Each v In t
            If SideOf(other, v, n) <> cc Then same = False : Exit For
        Next
        ' corners on one side do not prove the whole triangle is: one that reaches into the other
        ' solid's box and is not small against it is looked at closer
        If same AndAlso OverlapsBox(t, other.Min, other.Max) Then
            Dim small = Math.Max(Math.Min(other.Max.X - other.Min.X, Math.Min(other.Max.Y - other.Min.Y, other.Max.Z - other.Min.Z)), 0.000001) / 8
            If LongestEdge(t) > small Then same = False
        End If
        If same OrElse depth <= 0 OrElse budget <= 0 Then
            parts(cc).Add(t)
            Return
        End If
        budget -= 2
        Dim before = parts.Select(Function(q) q.Count).ToArray()
        Dim e = Enumerable.Range(0, 3).OrderByDescending(Function(i) t(i).DistanceTo(t((i + 1) Mod 3))).First()
        Dim a = t(e), b = t((e + 1) Mod 3), c = t((e + 2) Mod 3), mid = Point3D.MidPoint(a, b)
        Classify(New Point3D() {a, mid, c}, other, depth - 1, budget, parts)
        Classify(New Point3D() {mid, b, c}, other, depth - 1, budget, parts)
        Dim grown = Enumerable.Range(0, 4).Where(Function(k) parts(k).Count > before(k)).ToList()
        If grown.Count = 1 AndAlso parts(grown(0)).Count = before(grown(0)) + 2 Then parts(grown(0)).RemoveRange(before(grown(0)), 2) : parts(grown(0)).Add(t)
    End Sub

    ''' <summary>
    ''' The side of a point of a triangle with the unit normal n: on the surface where it lies on a
    ''' triangle of the solid in the same plane (ray crossings say nothing there), the normals telling
    ''' same or opposite; else inside or outside by the rays.
    ''' </summary>
    Private Function SideOf(s As Solid, p As Point3D, n As Vector3D) As Side
        If n IsNot Nothing Then
            For i As Integer = 0 To s.Tris.Count - 1
                Dim sn = s.Normals(i)
                If sn Is Nothing Then Continue For
                Dim d = Vector3D.Dot(sn, n)
                If Math.Abs(d) < 0.999999 Then Continue For
                Dim t = s.Tris(i)
                If Math.Abs(Vector3D.Dot(sn, p - t(0))) > Tol OrElse Not OnTriangle(p, t, sn) Then Continue For
                Return If(d > 0, Side.OnSame, Side.OnOpposite)
            Next
        End If
        Return If(Inside(s, p), Side.Inside, Side.Outside)
    End Function

    ''' <summary>Whether p (in the plane of the triangle t with the unit normal sn) lies within it or on its edges.</summary>
    Private Function OnTriangle(p As Point3D, t As Point3D(), sn As Vector3D) As Boolean
        For k As Integer = 0 To 2
            Dim a = t(k), b = t((k + 1) Mod 3)
            If Vector3D.Dot(Vector3D.Cross(b - a, p - a), sn) < -Tol * a.DistanceTo(b) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Unit normal of a triangle (by its winding), Nothing for a degenerate one.</summary>
    Private Function Normal(t As Point3D()) As Vector3D
        Dim n = Vector3D.Cross(t(1) - t(0), t(2) - t(0))
        If n.Length < 0.000000000001 Then Return Nothing
        n.Normalize()
        Return n
    End Function

    Private Function LongestEdge(t As Point3D()) As Double
        Return Math.Max(t(0).DistanceTo(t(1)), Math.Max(t(1).DistanceTo(t(2)), t(2).DistanceTo(t(0))))
    End Function

    Private Function OverlapsBox(t As Point3D(), mn As Point3D, mx As Point3D) As Boolean
        If mn Is Nothing OrElse mx Is Nothing Then Return False
        Return t.Min(Function(p) p.X) <= mx.X AndAlso t.Max(Function(p) p.X) >= mn.X AndAlso
               t.Min(Function(p) p.Y) <= mx.Y AndAlso t.Max(Function(p) p.Y) >= mn.Y AndAlso
               t.Min(Function(p) p.Z) <= mx.Z AndAlso t.Max(Function(p) p.Z) >= mn.Z
    End Function

    ''' <summary>The triangles of a closed solid with their normals, their boxes and the solid's box.</summary>
    Private Class Solid
        Public ReadOnly Tris As List(Of Point3D())
        Public ReadOnly Normals As List(Of Vector3D)
        Public ReadOnly Boxes As List(Of Double()())
        Public ReadOnly Min As Point3D
        Public ReadOnly Max As Point3D
        Public Sub New(t As List(Of Point3D()))
            Tris = t
            Normals = t.Select(AddressOf Normal).ToList()
            Boxes = t.Select(AddressOf Box).ToList()
            Dim all = t.SelectMany(Function(x) x).ToList()
            If all.Count = 0 Then
                Min = New Point3D(0, 0, 0) : Max = New Point3D(0, 0, 0)
            Else
                Min = New Point3D(all.Min(Function(p) p.X), all.Min(Function(p) p.Y), all.Min(Function(p) p.Z))
                Max = New Point3D(all.Max(Function(p) p.X), all.Max(Function(p) p.Y), all.Max(Function(p) p.Z))
            End If
        End Sub

        ''' <summary>The picked triangles of whole, with the whole one's box.</summary>
        Public Sub New(whole As Solid, picked As List(Of Integer))
            Tris = picked.Select(Function(i) whole.Tris(i)).ToList()
            Normals = picked.Select(Function(i) whole.Normals(i)).ToList()
            Boxes = picked.Select(Function(i) whole.Boxes(i)).ToList()
            Min = whole.Min : Max = whole.Max
        End Sub
    End Class

    ''' <summary>Three skew ray directions; a point is inside when most rays cross the surface an odd number of times.</summary>
    Private ReadOnly Rays As Double()() = {New Double() {0.5773, 0.5783, 0.5763}, New Double() {-0.4127, 0.7031, 0.5789}, New Double() {0.6213, -0.3379, 0.7071}}

    ''' <summary>
    ''' The triangles of s that a point of the triangle t can lie on or see along a ray (see SideOf):
    ''' those whose box meets the box of t or the box of t moved along a ray.
    ''' </summary>
    Private Function Near(s As Solid, t As Point3D()) As Solid
        Dim bt = Box(t)
        Return New Solid(s, Enumerable.Range(0, s.Tris.Count).Where(Function(i) Rays.Any(Function(d) Reaches(bt, d, s.Boxes(i)))).ToList())
    End Function

    ''' <summary>Lowest and highest coordinates (x, y, z) of a triangle, widened by Tol.</summary>
    Private Function Box(t As Point3D()) As Double()()
        Return {New Double() {t.Min(Function(p) p.X) - Tol, t.Min(Function(p) p.Y) - Tol, t.Min(Function(p) p.Z) - Tol},
                New Double() {t.Max(Function(p) p.X) + Tol, t.Max(Function(p) p.Y) + Tol, t.Max(Function(p) p.Z) + Tol}}
    End Function

    ''' <summary>Whether the box a, moved along d by s >= 0, meets the box b for some s.</summary>
    Private Function Reaches(a As Double()(), d As Double(), b As Double()()) As Boolean
        Dim s0 = 0.0, s1 = Double.MaxValue
        For i As Integer = 0 To 2
            Dim x = (b(0)(i) - a(1)(i)) / d(i), y = (b(1)(i) - a(0)(i)) / d(i)
            s0 = Math.Max(s0, Math.Min(x, y)) : s1 = Math.Min(s1, Math.Max(x, y))
        Next
        Return s0 <= s1
    End Function

    Private Function Inside(s As Solid, p As Point3D) As Boolean
        If p.X < s.Min.X OrElse p.Y < s.Min.Y OrElse p.Z < s.Min.Z OrElse p.X > s.Max.X OrElse p.Y > s.Max.Y OrElse p.Z > s.Max.Z Then Return False
        Dim votes As Integer = 0
        For Each d In Rays
            Dim n As Integer = 0
            For Each t In s.Tris
                If RayHits(p, d, t) Then n += 1
            Next
            If n Mod 2 = 1 Then votes += 1
        Next
        Return votes >= 2
    End Function

    ''' <summary>Whether the ray from o along d crosses the triangle (Möller–Trumbore).</summary>
    Private Function RayHits(o As Point3D, d As Double(), t As Point3D()) As Boolean
        Dim e1x = t(1).X - t(0).X, e1y = t(1).Y - t(0).Y, e1z = t(1).Z - t(0).Z
        Dim e2x = t(2).X - t(0).X, e2y = t(2).Y - t(0).Y, e2z = t(2).Z - t(0).Z
        Dim px = d(1) * e2z - d(2) * e2y, py = d(2) * e2x - d(0) * e2z, pz = d(0) * e2y - d(1) * e2x
        Dim det = e1x * px + e1y * py + e1z * pz
        If Math.Abs(det) < 1.0E-14 Then Return False
        Dim inv = 1 / det
        Dim tx = o.X - t(0).X, ty = o.Y - t(0).Y, tz = o.Z - t(0).Z
        Dim u = (tx * px + ty * py + tz * pz) * inv
        If u < 0 OrElse u > 1 Then Return False
        Dim qx = ty * e1z - tz * e1y, qy = tz * e1x - tx * e1z, qz = tx * e1y - ty * e1x
        Dim v = (d(0) * qx + d(1) * qy + d(2) * qz) * inv
        If v < 0 OrElse u + v > 1 Then Return False
        Return (e2x * qx + e2y * qy + e2z * qz) * inv > 1.0E-09
    End Function

    Private Function AsMesh(e As Entity) As Mesh
        If TypeOf e Is Mesh Then Return CType(e, Mesh)
        If TypeOf e Is Brep Then Return CType(e, Brep).ConvertToSolid(0, 0)
        Return Nothing
    End Function

    ''' <summary>
    ''' "和", "差", "積": combines the first selected mesh or solid with the other selected ones.
    ''' The triangles are kept by the side of the other solid they lie on: outside the other
    ''' solid for the union, outside for the first and inside (turned over) for the others in the
    ''' difference, inside for the intersection (see Classify). The result replaces the first;
    ''' the others go.
    ''' </summary>
    Function BooleanSelected(m As Design, op As BoolOp) As Boolean
        Dim items = SelectedItems(m).Where(Function(s) TypeOf s.Ent Is Mesh OrElse TypeOf s.Ent Is Brep).ToList()
        If items.Count < 2 Then Return False
        Dim a = items(0)
        Dim result = Triangles(a.Ent)
        For Each b In items.Skip(1)
            Dim ma As New Solid(result)
            Dim tb = Triangles(b.Ent)
            Dim mb As New Solid(tb)
            ' a budget for each solid's triangles, and each looked at against the part of the other it can meet
            Dim budget = {200000, 200000}
            Dim pa = {New List(Of Point3D()), New List(Of Point3D()), New List(Of Point3D()), New List(Of Point3D())}
            Dim pb = {New List(Of Point3D()), New List(Of Point3D()), New List(Of Point3D()), New List(Of Point3D())}
            For Each t In result
                Classify(t, Near(mb, t), 16, budget(0), pa)
            Next
            For Each t In tb
                Classify(t, Near(ma, t), 16, budget(1), pb)
            Next
            ' where the two surfaces lie in one plane, the first solid's part stays where it bounds the
            ' result and the other's goes
            Dim keep As New List(Of Point3D())
            Select Case op
                Case BoolOp.Union
                    keep.AddRange(pa(Side.Outside)) : keep.AddRange(pa(Side.OnSame)) : keep.AddRange(pb(Side.Outside))
                Case BoolOp.Difference
                    keep.AddRange(pa(Side.Outside)) : keep.AddRange(pa(Side.OnOpposite))
                    For Each t In pb(Side.Inside)
                        keep.Add(New Point3D() {t(0), t(2), t(1)})
                    Next
                Case BoolOp.Intersection
                    keep.AddRange(pa(Side.Inside)) : keep.AddRange(pa(Side.OnSame)) : keep.AddRange(pb(Side.Inside))
            End Select
            result = keep
            b.Owner.Remove(b.Ent)
        Next
        Dim res As New Mesh(Flat(result), Idx(result.Count))
        res.Weld(0.000001, False)
        res.Color = a.Ent.Color : res.ColorMethod = a.Ent.ColorMethod
        res.EntityData = a.Ent.EntityData
        Dim at = a.Owner.IndexOf(a.Ent)
        a.Owner.Remove(a.Ent)
        a.Owner.Insert(Math.Max(0, at), res)
        Finish(m)
        Return True
    End Function

    Private Function Centroid(t As Point3D()) As Point3D
        Return New Point3D((t(0).X + t(1).X + t(2).X) / 3, (t(0).Y + t(1).Y + t(2).Y) / 3, (t(0).Z + t(1).Z + t(2).Z) / 3)
    End Function

    Private Function Flat(tris As List(Of Point3D())) As List(Of Point3D)
        Dim r As New List(Of Point3D)
        For Each t In tris
            r.Add(Copy(t(0))) : r.Add(Copy(t(1))) : r.Add(Copy(t(2)))
        Next
        Return r
    End Function

    Private Function Idx(n As Integer) As List(Of IndexTriangle)
        Dim r As New List(Of IndexTriangle)
        For i As Integer = 0 To n - 1
            r.Add(New IndexTriangle(3 * i, 3 * i + 1, 3 * i + 2))
        Next
        Return r
    End Function

    ''' <summary>Box of size w×d×h with its lowest corner at (x, y, z).</summary>
    Function AddBox(m As Design, x As Double, y As Double, z As Double, w As Double, d As Double, h As Double) As Mesh
        If w <= 0 OrElse d <= 0 OrElse h <= 0 Then Return Nothing
        Dim b = Mesh.CreateBox(w, d, h)
        b.Translate(x, y, z)
        Paint(b, Drawing.Color.SteelBlue)
        m.Entities.Add(b)
        Finish(m)
        m.ZoomFit()
        Return b
    End Function

    ''' <summary>Cylinder (cone when the radii differ) along +Z from the bottom centre (x, y, z).</summary>
    Function AddCylinder(m As Design, x As Double, y As Double, z As Double, r0 As Double, r1 As Double, h As Double) As Mesh
        If h <= 0 OrElse (r0 <= 0 AndAlso r1 <= 0) Then Return Nothing
        Dim c = Mesh.CreateCone(Math.Max(r0, 0), Math.Max(r1, 0), h, 32)
        c.Translate(x, y, z)
        Paint(c, Drawing.Color.SteelBlue)
        m.Entities.Add(c)
        Finish(m)
        m.ZoomFit()
        Return c
    End Function

    ''' <summary>"表示モード切替": wireframe → shaded → rendered → wireframe.</summary>
    Sub NextDisplayMode(m As Design)
        Dim vp = m.ActiveViewport
        Select Case vp.DisplayMode
            Case displayType.Wireframe : vp.DisplayMode = displayType.Shaded
            Case displayType.Shaded : vp.DisplayMode = displayType.Rendered
            Case Else : vp.DisplayMode = displayType.Wireframe
        End Select
        m.Invalidate()
    End Sub

    ''' <summary>"透過": every entity drawn see-through (alpha 100) or solid again.</summary>
    Sub SetSeeThrough(m As Design, seeThrough As Boolean)
        Dim a As Integer = If(seeThrough, 100, 255)
        For Each bl As Block In m.Blocks
            For Each ent As Entity In bl.Entities
                If TypeOf ent Is BlockReference Then Continue For
                ent.Color = Drawing.Color.FromArgb(a, ent.Color)
                ent.ColorMethod = colorMethodType.byEntity
            Next
        Next
        m.Invalidate()
    End Sub

    ''' <summary>"曲線再描画": re-tessellates all entities with the chordal error given.</summary>
    Sub RegenAll(m As Design, chord As Double)
        If chord <= 0 Then chord = 0.1
        For Each bl As Block In m.Blocks
            For Each ent As Entity In bl.Entities
                ent.Regen(New RegenParams(chord))
            Next
        Next
        m.Entities.Regen()
        m.Invalidate()
    End Sub

    ''' <summary>Shows or hides the selected entities ("選択モデル非表示"; hidden ones lose the selection).</summary>
    Sub HideSelected(m As Design)
        For Each s In SelectedItems(m)
            s.Ent.Visible = False
            s.Ent.Selected = False
        Next
        m.Invalidate()
    End Sub

    Sub ShowAll(m As Design)
        For Each bl As Block In m.Blocks
            For Each ent As Entity In bl.Entities
                ent.Visible = True
            Next
        Next
        m.Invalidate()
    End Sub

    ''' <summary>"選択反転": selects what was not selected and the other way round.</summary>
    Sub InvertSelection(m As Design)
        For Each bl As Block In m.Blocks
            For Each ent As Entity In bl.Entities
                ent.Selected = Not ent.Selected
            Next
        Next
        m.Invalidate()
    End Sub

    ''' <summary>"メモリクリア": removes the hidden entities for good.</summary>
    Function PurgeHidden(m As Design) As Integer
        Dim n As Integer = 0
        For Each bl As Block In m.Blocks
            n += bl.Entities.RemoveAll(Function(e) Not e.Visible)
        Next
        Finish(m)
        Return n
    End Function

    ''' <summary>"小穴削除": circular edges of the selected solids become straight lines.</summary>
    Sub StraightenCircleEdges(m As Design)
        For Each s In SelectedItems(m)
            Dim br = TryCast(s.Ent, Brep)
            If br Is Nothing Then Continue For
            For Each ed As Brep.Edge In br.Edges
                Dim c = TryCast(ed.Curve, Circle)
                If c IsNot Nothing Then ed.Curve = New Line(c.StartPoint, c.EndPoint)
            Next
            br.Regen(New RegenParams(0.0, Nothing))
        Next
        Finish(m)
    End Sub

    ''' <summary>"Merge": joins the selected meshes of each block into one.</summary>
    Function MergeSelectedMeshes(m As Design) As Integer
        Dim n As Integer = 0
        For Each bl As Block In m.Blocks
            Dim acc As Mesh = Nothing
            For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(i)
                If ent.Selected AndAlso TypeOf ent Is Mesh Then
                    If acc Is Nothing Then
                        acc = CType(ent, Mesh)
                    Else
                        acc.MergeWith(CType(ent, Mesh), False, False)
                        bl.Entities.RemoveAt(i)
                        n += 1
                    End If
                End If
            Next
            If acc IsNot Nothing Then acc.Weld(0, False)
        Next
        Finish(m)
        Return n
    End Function

    ''' <summary>"ToSolid": each selected Brep gets a mesh solid of the same shape in its block.</summary>
    Function ToSolid(m As Design) As Integer
        Dim n As Integer = 0
        For Each s In SelectedItems(m)
            Dim br = TryCast(s.Ent, Brep)
            If br Is Nothing Then Continue For
            Dim sol = br.ConvertToSolid(0, 0)
            sol.Color = br.Color : sol.ColorMethod = br.ColorMethod : sol.EntityData = br.EntityData
            s.Owner.Add(sol)
            n += 1
        Next
        Finish(m)
        Return n
    End Function

    ''' <summary>
    ''' "BlockRefの位置編集を伝播": the placement of each selected block reference is written
    ''' into its block's entities, and the reference placed at the identity, so the block itself
    ''' holds the edited position (other references of that block move with it).
    ''' </summary>
    Function BakeBlockReferences(m As Design) As Integer
        Dim n As Integer = 0
        For Each s In SelectedItems(m)
            Dim br = TryCast(s.Ent, BlockReference)
            If br Is Nothing OrElse Not m.Blocks.Contains(br.BlockName) Then Continue For
            Dim t = br.Transformation
            For Each ent As Entity In m.Blocks(br.BlockName).Entities
                ent.TransformBy(t)
            Next
            br.Transformation = New Transformation()
            n += 1
        Next
        Finish(m)
        Return n
    End Function

    ''' <summary>"SetEntData": the text becomes the data of every selected entity.</summary>
    Sub SetEntityData(m As Design, data As String)
        For Each s In SelectedItems(m)
            s.Ent.EntityData = data
        Next
    End Sub

    ''' <summary>Dimension labels (length, diameter) of the selected lines and circles.</summary>
    Function AddDimensions(m As Design) As Integer
        Dim n As Integer = 0
        For Each s In SelectedItems(m)
            Dim txt As Text = Nothing
            If TypeOf s.Ent Is Line Then
                Dim l = CType(s.Ent, Line)
                txt = New Text(l.MidPoint, l.Length().ToString("0.###", CultureInfo.InvariantCulture), 10.0)
            ElseIf TypeOf s.Ent Is Circle Then
                Dim c = CType(s.Ent, Circle)
                txt = New Text(c.Center, "φ" & (c.Radius * 2).ToString("0.###", CultureInfo.InvariantCulture), 10.0)
            End If
            If txt Is Nothing Then Continue For
            txt.Billboard = False
            m.Entities.Add(txt)
            n += 1
        Next
        Finish(m)
        Return n
    End Function

    ''' <summary>
    ''' Points read from a text file: each line with three numbers (x, y, z; comma, tab or space
    ''' separated) gives a point, other lines are passed over.
    ''' </summary>
    Function ReadCsvPoints(path As String) As List(Of Point3D)
        Dim r As New List(Of Point3D)
        For Each line In File.ReadAllLines(path)
            Dim f = line.Split(New Char() {","c, ControlChars.Tab, " "c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim nums As New List(Of Double)
            For Each s In f
                Dim d As Double
                If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then nums.Add(d) Else If nums.Count < 3 Then nums.Clear()
                If nums.Count = 3 Then Exit For
            Next
            If nums.Count = 3 Then r.Add(New Point3D(nums(0), nums(1), nums(2)))
        Next
        Return r
    End Function

    ''' <summary>Points read from an XML file: every element with X, Y and Z (attributes or child elements).</summary>
    Function ReadXmlPoints(path As String) As List(Of Point3D)
        Dim r As New List(Of Point3D)
        Dim doc = XDocument.Load(path)
        For Each el In doc.Descendants()
            Dim x = XYZ(el, "X"), y = XYZ(el, "Y"), z = XYZ(el, "Z")
            If x.HasValue AndAlso y.HasValue AndAlso z.HasValue Then r.Add(New Point3D(x.Value, y.Value, z.Value))
        Next
        Return r
    End Function

    Private Function XYZ(el As XElement, name As String) As Double?
        Dim s As String = Nothing
        Dim a = el.Attributes().FirstOrDefault(Function(t) String.Equals(t.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))
        If a IsNot Nothing Then
            s = a.Value
        Else
            Dim c = el.Elements().FirstOrDefault(Function(t) String.Equals(t.Name.LocalName, name, StringComparison.OrdinalIgnoreCase) AndAlso Not t.HasElements)
            If c IsNot Nothing Then s = c.Value
        End If
        Dim d As Double
        If s IsNot Nothing AndAlso Double.TryParse(s.Trim, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        Return Nothing
    End Function

    ''' <summary>Adds read points as point entities joined by lines in their order.</summary>
    Function AddPointPath(m As Design, pts As List(Of Point3D)) As Integer
        For i As Integer = 0 To pts.Count - 1
            Dim pe As New Entities.Point(pts(i))
            pe.Color = Drawing.Color.Gray : pe.ColorMethod = colorMethodType.byEntity
            m.Entities.Add(pe)
            If i > 0 Then
                Dim l As New Line(pts(i - 1), pts(i))
                l.Color = Drawing.Color.Blue : l.ColorMethod = colorMethodType.byEntity
                m.Entities.Add(l)
            End If
        Next
        Finish(m)
        m.ZoomFit()
        Return pts.Count
    End Function

    ' ------------------------------------------------------------------ files

    ''' <summary>Replaces the model with the contents of an .eye file.</summary>
    Sub LoadEye(m As Design, eye As String)
        Dim rf As New ReadFile(eye, devDept.Serialization.contentType.GeometryAndTessellation)
        ' a file that can't be read throws here, the model as it was
        m.DoWork(rf)
        m.Clear()
        rf.AddTo(m)
        m.Entities.Regen()
        m.ZoomFit()
        m.Invalidate()
    End Sub

    Sub SaveEye(m As Design, eye As String)
        Dim wr As New WriteFile(New WriteFileParams(m.Document), eye)
        m.DoWork(wr)
    End Sub

    ''' <summary>
    ''' Opens a .TCH package: its files are unpacked into a folder of their own (returned) and the
    ''' model file (model1.eye, else model2.eye, else the first .eye) is loaded. eyeName returns the
    ''' model file's path inside the folder.
    ''' </summary>
    Function OpenTch(m As Design, tch As String, ByRef eyeName As String) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "BridavelCAD_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Using z = ZipFile.Open(tch, ZipArchiveMode.Read, System.Text.Encoding.GetEncoding("Shift_JIS"))
            For Each e In z.Entries
                Dim name = e.FullName.Replace("\"c, "/"c)
                If name.EndsWith("/") Then Continue For
                Dim dest = Path.Combine(dir, name.Replace("/"c, Path.DirectorySeparatorChar))
                Directory.CreateDirectory(Path.GetDirectoryName(dest))
                e.ExtractToFile(dest, True)
            Next
        End Using
        Dim eyes = Directory.GetFiles(dir, "*.eye", SearchOption.AllDirectories)
        eyeName = eyes.FirstOrDefault(Function(f) Path.GetFileName(f).Equals("model1.eye", StringComparison.OrdinalIgnoreCase))
        If eyeName Is Nothing Then eyeName = eyes.FirstOrDefault(Function(f) Path.GetFileName(f).Equals("model2.eye", StringComparison.OrdinalIgnoreCase))
        If eyeName Is Nothing Then eyeName = eyes.FirstOrDefault()
        If eyeName Is Nothing Then Throw New InvalidDataException("No model (.eye) in " & tch)
        LoadEye(m, eyeName)
        Return dir
    End Function

    ''' <summary>
    ''' Saves the model as a .TCH package. With the folder of an opened package, the model file is
    ''' rewritten there and the whole folder packed again (names as before, "\" separated);
    ''' otherwise the package holds TMP\model1.eye only.
    ''' </summary>
    Sub SaveTch(m As Design, tch As String, dir As String, eyeName As String)
        If String.IsNullOrEmpty(dir) OrElse Not Directory.Exists(dir) OrElse String.IsNullOrEmpty(eyeName) Then
            dir = Path.Combine(Path.GetTempPath(), "BridavelCAD_" & Guid.NewGuid().ToString("N"))
            eyeName = Path.Combine(dir, "TMP", "model1.eye")
            Directory.CreateDirectory(Path.GetDirectoryName(eyeName))
        End If
        SaveEye(m, eyeName)
        Dim tmpZip = tch & ".tmp"
        If File.Exists(tmpZip) Then File.Delete(tmpZip)
        Using z = ZipFile.Open(tmpZip, ZipArchiveMode.Create, System.Text.Encoding.GetEncoding("Shift_JIS"))
            For Each f In Directory.GetFiles(dir, "*", SearchOption.AllDirectories)
                Dim rel = f.Substring(dir.Length).TrimStart(Path.DirectorySeparatorChar, "/"c).Replace(Path.DirectorySeparatorChar, "\"c)
                z.CreateEntryFromFile(f, rel)
            Next
        End Using
        If File.Exists(tch) Then File.Delete(tch)
        File.Move(tmpZip, tch)
    End Sub

    ''' <summary>Adds the contents of an STL or .eye file to the model.</summary>
    Function Import(m As Design, file As String) As Integer
        Dim rd As ReadFileAsync
        Select Case Path.GetExtension(file).ToLowerInvariant()
            Case ".stl" : rd = New ReadSTL(file)
            Case ".eye" : rd = New ReadFile(file)
            Case ".stp", ".step" : rd = New ReadSTEP(file)
            Case ".igs", ".iges" : rd = New ReadIGES(file, False)
            Case ".obj" : rd = New ReadOBJ(file)
            Case Else : Throw New NotSupportedException(Path.GetExtension(file))
        End Select
        Dim before = m.Entities.Count
        m.DoWork(rd)
        rd.AddTo(m)
        Finish(m)
        m.ZoomFit()
        Return m.Entities.Count - before
    End Function

    ''' <summary>Writes the selected entities (all when none is selected) as an ASCII STL file.</summary>
    Sub ExportStl(m As Design, file As String)
        Dim sel = SelectedItems(m).Count > 0
        Dim ents As New List(Of Entity)
        For Each e As Entity In m.Entities
            ents.Add(e)
        Next
        If sel Then
            For Each s In SelectedItems(m)
                If Not ents.Contains(s.Ent) Then ents.Add(s.Ent)
            Next
        End If
        Dim wr As New WriteSTL(New WriteParams(ents, m.Layers, m.Blocks, sel), file, True)
        m.DoWork(wr)
    End Sub

    ' ------------------------------------------------------------------ undo

    ''' <summary>A copy of every block of the model.</summary>
    Function Snapshot(m As Design) As BlockKeyedCollection
        Dim copy As New BlockKeyedCollection
        copy.RootBlockName = m.Blocks.RootBlockName
        For Each b As Block In m.Blocks
            copy.Add(CType(b.Clone, Block))
        Next
        Return copy
    End Function

    ''' <summary>Puts the blocks of a snapshot back into the model (copies, so the snapshot stays).</summary>
    Sub Restore(m As Design, snap As BlockKeyedCollection)
        For Each b In m.Blocks.ToList()
            If b.Name <> m.Blocks.RootBlockName AndAlso Not snap.Contains(b.Name) Then m.Blocks.Remove(b)
        Next
        For Each sb As Block In snap
            Dim c = CType(sb.Clone, Block)
            If sb.Name = snap.RootBlockName OrElse sb.Name = m.Blocks.RootBlockName Then
                m.Entities.Clear()
                m.Entities.AddRange(c.Entities)
            ElseIf m.Blocks.Contains(sb.Name) Then
                m.Blocks(sb.Name).Entities.Clear()
                m.Blocks(sb.Name).Entities.AddRange(c.Entities)
            Else
                m.Blocks.Add(c)
            End If
        Next
        Finish(m)
    End Sub

    ''' <summary>Grid rows of an entity's points: a circle gives its centre and (radius, 0, 0).</summary>
    Function GridRows(ent As Entity) As List(Of Double())
        Dim r As New List(Of Double())
        If ent Is Nothing Then Return r
        If TypeOf ent Is Circle Then
            Dim c = CType(ent, Circle)
            r.Add(New Double() {c.Center.X, c.Center.Y, c.Center.Z})
            r.Add(New Double() {c.Radius, 0, 0})
        ElseIf TypeOf ent Is Line OrElse TypeOf ent Is Entities.Point OrElse TypeOf ent Is Curve OrElse TypeOf ent Is Text Then
            For Each p In ent.Vertices
                r.Add(New Double() {p.X, p.Y, p.Z})
            Next
        ElseIf ent.BoxMin IsNot Nothing Then
            r.Add(New Double() {ent.BoxMin.X, ent.BoxMin.Y, ent.BoxMin.Z})
            r.Add(New Double() {ent.BoxMax.X, ent.BoxMax.Y, ent.BoxMax.Z})
        End If
        Return r
    End Function

    ''' <summary>
    ''' Writes an edited grid value back: point row/column of a line, point or curve; a circle's
    ''' centre (row 0) or radius (row 1, column 0); a solid is moved so its box corner (row 0) or
    ''' far corner (row 1) takes the value.
    ''' </summary>
    Function SetGridValue(ent As Entity, row As Integer, col As Integer, value As Double) As Boolean
        If ent Is Nothing OrElse row < 0 OrElse col < 0 OrElse col > 2 Then Return False
        If TypeOf ent Is Circle Then
            Dim c = CType(ent, Circle)
            If row = 0 Then
                Dim p = Copy(c.Center)
                If col = 0 Then p.X = value Else If col = 1 Then p.Y = value Else p.Z = value
                c.Center = p
            ElseIf row = 1 AndAlso col = 0 AndAlso value > 0 Then
                c.Radius = value
            Else
                Return False
            End If
            Return True
        End If
        If TypeOf ent Is Line OrElse TypeOf ent Is Entities.Point OrElse TypeOf ent Is Curve OrElse TypeOf ent Is Text Then
            Dim vs = ent.Vertices
            If row >= vs.Length Then Return False
            Dim p = Copy(vs(row))
            If col = 0 Then p.X = value Else If col = 1 Then p.Y = value Else p.Z = value
            vs(row) = p
            ent.Vertices = vs
            Return True
        End If
        If ent.BoxMin Is Nothing OrElse row > 1 Then Return False
        Dim corner = If(row = 0, ent.BoxMin, ent.BoxMax)
        Dim cur = If(col = 0, corner.X, If(col = 1, corner.Y, corner.Z))
        Dim d = value - cur
        ent.Translate(If(col = 0, d, 0), If(col = 1, d, 0), If(col = 2, d, 0))
        Return True
    End Function

    ' ------------------------------------------------------------------ the two windows' handlers

    ''' <summary>
    ''' Keeps a copy of the model's blocks as the newest undo step (later steps are dropped). Undo can
    ''' be pressed from the second step on, redo not.
    ''' </summary>
    Sub KeepStep(m As Design, steps As List(Of BlockKeyedCollection), ByRef index As Integer, undo As Control, redo As Control)
        If index < steps.Count Then steps.RemoveRange(index, steps.Count - index)
        steps.Add(Snapshot(m))
        index = steps.Count
        undo.Enabled = index > 1
        redo.Enabled = False
    End Sub

    ''' <summary>Undo (back) or redo: the model as it was one step before or after; the buttons say what is left. True when it moved.</summary>
    Function StepTo(m As Design, steps As List(Of BlockKeyedCollection), ByRef index As Integer, back As Boolean, undo As Control, redo As Control) As Boolean
        Dim moved = If(back, index > 1, index < steps.Count)
        If moved Then
            index += If(back, -1, 1)
            Restore(m, steps(index - 1))
        End If
        undo.Enabled = index > 1
        redo.Enabled = index < steps.Count
        Return moved
    End Function

    ''' <summary>The grid's rows: the points of the entity (GridRows).</summary>
    Sub FillGrid(grid As DataGridView, ent As Entity)
        grid.Rows.Clear()
        For Each r In GridRows(ent)
            grid.Rows.Add(r(0).ToString("0.###", CultureInfo.InvariantCulture), r(1).ToString("0.###", CultureInfo.InvariantCulture), r(2).ToString("0.###", CultureInfo.InvariantCulture))
        Next
    End Sub

    ''' <summary>
    ''' An edited grid cell: a number goes into the entity (SetGridValue). The grid is not filled again
    ''' here: it still moves on to the next cell after this event, so the caller refreshes it once the
    ''' edit has ended. True when the entity changed.
    ''' </summary>
    Function SetGridCell(m As Design, grid As DataGridView, ent As Entity, e As DataGridViewCellEventArgs) As Boolean
        Dim v As Double
        Dim cell = grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        If cell Is Nothing OrElse Not Double.TryParse(cell.ToString, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return False
        If Not SetGridValue(ent, e.RowIndex, e.ColumnIndex, v) Then Return False
        Finish(m)
        Return True
    End Function

    ''' <summary>"和", "差", "積" with the wait cursor; a message when fewer than two solids are selected.</summary>
    Function Combine(owner As Control, m As Design, op As BoolOp) As Boolean
        owner.Cursor = Cursors.WaitCursor
        Try
            If BooleanSelected(m, op) Then Return True
            MsgBox("2つ以上の3Dモデルを選択してください (select two or more solids)")
            Return False
        Finally
            owner.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>"体積計算": shows the volume of the selected solids (of all without a selection).</summary>
    Sub ShowVolume(m As Design)
        Dim n As Integer
        Dim v = VolumeOfSelection(m, n)
        MsgBox(String.Format(CultureInfo.InvariantCulture, "体積 (Volume): {0:0.###} mm³ ({1} models)", v, n))
    End Sub

    ''' <summary>The file picked in an open (or save) dialog with the filter; Nothing when cancelled.</summary>
    Function AskFile(owner As IWin32Window, filter As String, save As Boolean) As String
        Using dlg As FileDialog = If(save, CType(New SaveFileDialog, FileDialog), New OpenFileDialog)
            dlg.Filter = filter
            Return If(dlg.ShowDialog(owner) = DialogResult.OK, dlg.FileName, Nothing)
        End Using
    End Function

    Public Const OpenFilter As String = "TCH (*.TCH)|*.TCH;*.tch|Eyeshot (*.eye)|*.eye|All (*.*)|*.*"

    ''' <summary>
    ''' Opens a .TCH package (tch, tchDir and tchEye become its file, folder and model file) or an .eye
    ''' model (no package then). When it fails the message is shown and model and package stay as they
    ''' were (False).
    ''' </summary>
    Function OpenModel(m As Design, file As String, ByRef tch As String, ByRef tchDir As String, ByRef tchEye As String) As Boolean
        Try
            If Path.GetExtension(file).Equals(".eye", StringComparison.OrdinalIgnoreCase) Then
                LoadEye(m, file)
                tch = Nothing : tchDir = Nothing : tchEye = Nothing
            Else
                Dim eye As String = Nothing
                tchDir = OpenTch(m, file, eye)
                tchEye = eye : tch = file
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>"Save[.TCH]": back into the opened package, or into a new one picked in a dialog. True when saved.</summary>
    Function SaveTchAsked(owner As IWin32Window, m As Design, ByRef tch As String, tchDir As String, tchEye As String) As Boolean
        Dim target = If(String.IsNullOrEmpty(tch), AskFile(owner, "TCH (*.TCH)|*.TCH", True), tch)
        If target Is Nothing Then Return False
        Try
            SaveTch(m, target, tchDir, tchEye)
            tch = target
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>Adds what a picked file holds (Import; STL, XML or CSV points with reader). Returns how much was added.</summary>
    Function ImportAsked(owner As IWin32Window, m As Design, filter As String, Optional reader As Func(Of String, List(Of Point3D)) = Nothing) As Integer
        Dim file = AskFile(owner, filter, False)
        If file Is Nothing Then Return 0
        Try
            Return If(reader Is Nothing, Import(m, file), AddPointPath(m, reader(file)))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The timer's autosave after a change: the model kept as CADHistory\name (beside the program);
    ''' returns the history's size ("0.0MB"), Nothing when it failed (tried again after the next change).
    ''' </summary>
    Function AutoSave(m As Design, name As String) As String
        Try
            Dim dir = Path.Combine(My.Application.Info.DirectoryPath, "CADHistory")
            Directory.CreateDirectory(dir)
            SaveEye(m, Path.Combine(dir, name))
            Dim size As Long = Directory.GetFiles(dir).Sum(Function(f) New FileInfo(f).Length)
            Return (size / 1048576.0).ToString("0.0", CultureInfo.InvariantCulture) & "MB"
        Catch
            Return Nothing
        End Try
    End Function

End Module
