' Estimates a direction, reported as Va, around a drawn Line or Arc edge by casting probe rays at
' the solid geometry nested inside a block reference. ExtractEdgeInputs reduces the edge to an
' axis vy, a reference direction baseDir and a center point. CollectLeafRecsPublic flattens a
' block reference into mesh, Brep and surface leaves, each with its accumulated world transform.
' ComputeVa then sweeps angles around vy, scores each angle by the surface normals two angled rays
' hit, and averages the best-scoring window into a unit vector, so it needs both earlier results
' before it runs.
Imports devDept
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Public Class EdgeHigeAutoVaSolver

    ''' <summary>
    ''' Pairs a leaf entity, stored in its block's local coordinates, with the product of every
    ''' block transformation above it, so hits and normals can be mapped to world space.
    ''' </summary>
    Public Structure LeafRec
        Public Leaf As Entities.Entity
        Public WorldTrans As Geometry.Transformation
    End Structure


    ' vy / baseDir / center / start を取る
    Public Function ExtractEdgeInputs(ent As Entities.Entity,
                                  ByRef vy As Geometry.Vector3D,
                                  ByRef baseDir As Geometry.Vector3D,
                                  ByRef center As Geometry.Point3D,
                                  ByRef start As Geometry.Point3D) As Boolean

        ' Every output is reset first, so a False return leaves zero vectors and the origin rather
        ' than the caller's values.
        vy = New Geometry.Vector3D(0, 0, 0)
        baseDir = New Geometry.Vector3D(0, 0, 0)
        center = Geometry.Point3D.Origin
        start = Geometry.Point3D.Origin

        If ent Is Nothing Then Return False

        '-----------------------------
        ' Line：法線ベース（浮き上がり対応）
        '-----------------------------
        If TypeOf ent Is Entities.Line Then
            Dim ln = DirectCast(ent, Entities.Line)

            ' vy is the unit direction from start to end, and a zero-length line fails.
            vy = (ln.EndPoint - ln.StartPoint).AsVector
            If vy.Length < 1e-9 Then Return False
            vy.Normalize()

            start = ln.StartPoint
            center = ln.MidPoint

            '------------------------------------------------------
            ' ★浮きだし対応（縦ヒゲ判定）
            '------------------------------------------------------
            ' rr = ±Vector3D.AxisZ
            If vy.X = 0 AndAlso vy.Y = 0 AndAlso (vy.Z = 1 OrElse vy.Z = -1) Then
                ' 浮きだしの縦ヒゲなら baseDir を強制的に X 軸
                baseDir = New Vector3D(1, 0, 0)
            Else
                ' 通常処理（横ヒゲ・編集ヒゲ）
                baseDir = DirectCast(vy.Clone, Vector3D)
                ' Dropping Z projects the direction onto the XY plane, and the 90-degree turn
                ' about Z gives a horizontal perpendicular: a line from (0,0,0) to (3,0,4) gives
                ' vy (0.6,0,0.8), then (0.6,0,0), rotated to (0,0.6,0) and normalized to (0,1,0).
                baseDir.Z = 0

                Dim tr = New Transformation(1)
                tr.Rotation(Utility.DegToRad(90), Vector3D.AxisZ, Point3D.Origin)
                baseDir.TransformBy(tr)

                ' A line that is vertical but not exactly ±Z after normalizing can leave a
                ' near-zero projection here, and it falls back to the X axis like the exact
                ' vertical case.
                If baseDir.Length < 1e-9 Then
                    baseDir = New Vector3D(1, 0, 0)
                End If

                baseDir.Normalize()
            End If


            Return True
        End If

        '-----------------------------
        ' Arc：浮き上がり補正あり
        '-----------------------------
        If TypeOf ent Is Entities.Arc Then
            Dim arc = DirectCast(ent, Entities.Arc)

            Dim v1 = (arc.StartPoint - arc.Center).AsVector
            Dim v2 = (arc.EndPoint - arc.Center).AsVector
            If v1.Length < 1e-9 OrElse v2.Length < 1e-9 Then Return False

            v1.Normalize()
            v2.Normalize()

            Dim n = DirectCast(arc.Plane.AxisZ.Clone, Vector3D)
            ' The arc's plane normal is used, so any sweep angle gives the correct orientation.
            If n.Length < 1e-9 Then Return False
            n.Normalize()

            ' vy = n × v1 is perpendicular to both the plane normal and the start radius, so it is
            ' the tangent at the arc's start point.
            vy = Vector3D.Cross(n, v1)
            If vy.Length < 1e-9 Then Return False
            vy.Normalize()

            start = arc.StartPoint
            ' For arcs the center output is the start point itself, and baseDir points from there
            ' toward the arc center, so probing happens around the arc's start rather than its
            ' middle.
            center = arc.StartPoint
            baseDir = (arc.Center - arc.StartPoint).AsVector
            If baseDir.Length < 1e-9 Then Return False
            baseDir.Normalize()

            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' A Nothing list is replaced with a new one, which the caller sees through ByRef, and a
    ''' missing reference or control adds nothing. accTrans must not be Nothing because the core
    ''' clones it; an identity Transformation suits a reference placed directly in the model.
    ''' </summary>
    Public Sub CollectLeafRecsPublic(currentBr As Entities.BlockReference, accTrans As Geometry.Transformation,
                                 ByRef outList As List(Of LeafRec), model2Control As Eyeshot.Control.Design)
        If outList Is Nothing Then outList = New List(Of LeafRec)
        If currentBr Is Nothing OrElse model2Control Is Nothing Then Return
        CollectLeafRecsCore(currentBr, accTrans, outList, model2Control)
    End Sub
    ' BlockRef を再帰展開して葉オブジェクトを収集（m_EyeMousePick の CollectLeafRecs と同等）
    Private Sub CollectLeafRecsCore(currentBr As Entities.BlockReference, accTrans As Geometry.Transformation,
                               ByRef outList As List(Of LeafRec), model2Control As Eyeshot.Control.Design)

        Dim bk As Eyeshot.Block = Nothing
        Try
            ' A lookup that throws, such as one for an unknown block name, is treated like a
            ' missing block and ends this branch silently.
            bk = model2Control.Blocks(currentBr.BlockName)
        Catch
            bk = Nothing
        End Try
        If bk Is Nothing Then Return

        Dim newTr As Geometry.Transformation = accTrans.Clone
        ' The accumulated transform is multiplied on the right by this reference's own
        ' transformation, so a leaf nested two levels deep gets outer × inner.
        newTr *= currentBr.Transformation

        For Each ee As Entities.Entity In bk.Entities
            If TypeOf ee Is Entities.BlockReference Then
                ' Nested references recurse with the composed transform, and entity types other
                ' than Mesh, Brep and Surface are skipped.
                CollectLeafRecsCore(DirectCast(ee, Entities.BlockReference), newTr, outList, model2Control)
            ElseIf TypeOf ee Is Entities.Mesh _
               OrElse TypeOf ee Is Entities.Brep _
               OrElse TypeOf ee Is Entities.Surface Then
                Dim rec As LeafRec
                rec.Leaf = ee
                rec.WorldTrans = newTr.Clone
                outList.Add(rec)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Wraps the scoring search with its ray angle argument fixed at 45. Outputs are copied only on
    ''' success, so on failure outVa stays Nothing, outBestK -1 and outBestScore 0. radiusMm sets
    ''' the probe distance from center, rayLenMm the ray length, and winDeg the averaging window in
    ''' degrees.
    ''' </summary>
    Public Function ComputeVa(leaves As List(Of LeafRec), center As Geometry.Point3D, vy As Geometry.Vector3D,
                          baseDir As Geometry.Vector3D, radiusMm As Double, rayLenMm As Double, winDeg As Integer,
                          ByRef outVa As Geometry.Vector3D,
                          Optional ByRef outBestK As Integer = -1, Optional ByRef outBestScore As Double = 0) As Boolean

        outVa = Nothing
        outBestK = -1
        outBestScore = 0

        Dim bestVa As Geometry.Vector3D = Nothing
        Dim bestK As Integer = -1
        Dim bestScore As Double = 0

        ' ★今はこのロジックを「正解ロジック」とする
        Dim result = ComputeVaByTwoRayScoreCluster(
        leaves, center, vy, baseDir,
        radiusMm, 45, rayLenMm, winDeg,
        bestVa, bestK, bestScore)

        If result = False Then
            Return False
        Else
            outVa = DirectCast(bestVa.Clone, Vector3D)
            outBestK = bestK
            outBestScore = bestScore
            Return True
        End If

    End Function

    ' ---- ローカル実装（m_EyeMousePick と同等の強化版） ----

    Private Function TryRaycastClosestRec(
    leaves As List(Of LeafRec),
    seg As Segment3D,
    ByRef outLeaf As Entities.Entity,
    ByRef outTrans As Geometry.Transformation,
    ByRef outHit As Entities.HitTriangle
) As Boolean

        ' Keeps the single hit nearest to seg.P0 across all leaves. The out parameters are written
        ' only when a nearer hit is found, so they keep their incoming values when this returns
        ' False.
        Dim bestDist As Double = Double.MaxValue
        Dim found As Boolean = False

        For i As Integer = 0 To leaves.Count - 1
            Dim leaf = leaves(i).Leaf
            Dim leafTrans = leaves(i).WorldTrans

            Dim hitTris As Global.System.Collections.Generic.IList(Of HitTriangle) = Nothing
            ' FindClosestTriangle is resolved by late binding at run time, so every leaf type in
            ' the list must expose a method that takes the world transform and the segment and
            ' returns a list of HitTriangle.
            Dim leafObj As Object = leaf

            ' ★ 動的呼び出し（シグネチャを保ちながら葉種別に対応）
            hitTris = DirectCast(leafObj.FindClosestTriangle(leafTrans, seg), Global.System.Collections.Generic.IList(Of HitTriangle))

            If hitTris Is Nothing OrElse hitTris.Count = 0 Then
                Continue For
            End If

            For k As Integer = 0 To hitTris.Count - 1
                Dim d = Point3D.Distance(seg.P0, hitTris(k).IntersectionPoint)
                If d < bestDist Then
                    bestDist = d
                    outLeaf = leaf
                    outTrans = leafTrans
                    outHit = hitTris(k)
                    found = True
                End If
            Next
        Next

        Return found

    End Function


    ''' <summary>
    ''' The hit's indices look up the triangle's vertices in the leaf's local mesh; a temporary
    ''' Triangle is built from them, its Normal is read after Regen, and that normal is carried into
    ''' world space by the leaf transform. Any exception, such as an index out of range, gives
    ''' False.
    ''' </summary>
    Private Function TryGetTriangleNormal(ByVal leaf As Entities.Entity,
                                       ByVal trans As Geometry.Transformation,
                                       ByVal hit As Entities.HitTriangle,
                                       ByRef outN As Geometry.Vector3D) As Boolean
        Try
            Dim tri As Geometry.IndexTriangle = Nothing
            Dim verts() As Geometry.Point3D = Nothing

            If TypeOf leaf Is Entities.Brep Then
                With DirectCast(leaf, Entities.Brep)
                    ' For Brep leaves the hit face is tessellated here, so TriangleIndex refers to
                    ' that face's mesh rather than to the whole body.
                    tri = .Faces(hit.FaceIndex).ConvertToMesh(CType(5, Entities.Mesh.natureType), Nothing, False, 1).Triangles(hit.TriangleIndex)
                    verts = .Faces(hit.FaceIndex).ConvertToMesh(CType(5, Entities.Mesh.natureType), Nothing, False, 1).Vertices
                End With
            ElseIf TypeOf leaf Is Entities.Surface Then
                With DirectCast(leaf, Entities.Surface)
                    tri = .Triangles(hit.TriangleIndex)
                    verts = .Vertices
                End With
            ElseIf TypeOf leaf Is Entities.Mesh Then
                With DirectCast(leaf, Entities.Mesh)
                    tri = .Triangles(hit.TriangleIndex)
                    verts = .Vertices
                End With
            Else
                Return False
            End If


            Dim tempTriangle As New Eyeshot.Entities.Triangle(verts(tri.V1), verts(tri.V2), verts(tri.V3))
            tempTriangle.Regen(0.1)
            outN = DirectCast(tempTriangle.Normal.Clone, Vector3D)
            outN.TransformBy(trans)
            outN.Normalize()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the world point back through the inverted world transform into local coordinates; only
    ''' Mesh and Brep leaves can answer True.
    ''' </summary>
    Private Function IsInsideLeaf(leaf As Entities.Entity, trans As Geometry.Transformation, Pw As Geometry.Point3D) As Boolean
        ' Pw をローカルへ戻して IsPointInside（Mesh/Brep）しかない。m_EyeMousePick のロジックです＃
        Dim ti As Geometry.Transformation = trans.Clone
        ti.Invert()
        Dim Pl As Geometry.Point3D = Pw.Clone
        Pl.TransformBy(ti)

        If TypeOf leaf Is Entities.Mesh Then
            Return DirectCast(leaf, Entities.Mesh).IsPointInside(Pl)
        ElseIf TypeOf leaf Is Entities.Brep Then
            Return DirectCast(leaf, Entities.Brep).IsPointInside(Pl, False)
        ElseIf TypeOf leaf Is Entities.Surface Then
            ' ざっくり：まず SBB 的な判定が無いので、NearestFace によるフォールバック（保守的）
            ' m_EyeMousePick は NearestFace で判定していましたが、誤判定リスクが高いので「内部判定できない」扱いにします。
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Searches integer angles k from 0 to 359 around the axis. A coarse sweep, a fine sweep around
    ''' its peak and a fill of the averaging window come first. A circular moving average then picks
    ''' the best window, and a score-weighted sum of that window's directions becomes outVa. Each
    ''' stage fails with False when its best score is not above 1e-9.
    ''' </summary>
    Private Function ComputeVaByTwoRayScoreCluster(leaves As List(Of LeafRec), center As Point3D,
                                                   vy As Vector3D, baseDir As Vector3D,
                                                   radiusMm As Double, alphaDeg As Double,
                                                   rayLenMm As Double, winDeg As Integer,
                                                   ByRef outVa As Vector3D,
                                                   ByRef outBestK As Integer,
                                                   ByRef outBestScore As Double) As Boolean

        outVa = Nothing : outBestK = -1 : outBestScore = 0D
        If leaves Is Nothing OrElse leaves.Count = 0 Then Return False

        Dim ax As Vector3D = DirectCast(vy.Clone, Vector3D)
        If ax.Length < 1e-9 Then Return False
        ax.Normalize()

        Dim bx As Vector3D = DirectCast(baseDir.Clone, Vector3D)
        ' Removing the axis component makes bx perpendicular to ax, so rotating it about ax stays
        ' in the plane normal to the axis; a baseDir parallel to vy leaves nothing and fails.
        bx -= Vector3D.Dot(bx, ax) * ax
        If bx.Length < 1e-9 Then Return False
        bx.Normalize()

        ' One score per degree; a 0 entry means either not yet evaluated or a genuine zero score,
        ' and the later stages treat both the same.
        Dim sc(0 To 359) As Double
        Dim getScore As Func(Of Integer, Double) =
        Function(k As Integer) As Double
            Dim dirx As Vector3D = DirectCast(bx.Clone, Vector3D)
            Dim Rm As New Transformation(1)
            ' Angle k turns bx by k degrees in the negative sense about ax, and the probe sits
            ' radiusMm from center along that direction.
            Rm.Rotation(Utility.DegToRad(-k), ax, Point3D.Origin)
            dirx.TransformBy(Rm)
            If dirx.Length < 1e-9 Then Return 0
            dirx.Normalize()

            Dim probe As Point3D = center + radiusMm * dirx

            Dim v0 As Vector3D = (center - probe).AsVector
            If v0.Length < 1e-9 Then Return 0
            v0.Normalize()

            ' Because dirx is already perpendicular to ax, b0 is in practice the inward direction
            ' -dirx; the fallback projects dirx only if that projection vanishes.
            Dim b0 As Vector3D = v0 - Vector3D.Dot(v0, ax) * ax
            If b0.Length < 1e-9 Then
                b0 = DirectCast(dirx.Clone, Vector3D)
                b0 -= Vector3D.Dot(b0, ax) * ax
                If b0.Length < 1e-9 Then Return 0
            End If
            b0.Normalize()

            Dim rotDeg As Double = 45.0R
            Dim b45 As Vector3D = DirectCast(b0.Clone, Vector3D)
            Dim bm45 As Vector3D = DirectCast(b0.Clone, Vector3D)

            Dim R1 As New Transformation(1)
            R1.Rotation(Utility.DegToRad(rotDeg), ax, Point3D.Origin)
            b45.TransformBy(R1) : b45.Normalize()

            Dim R2 As New Transformation(1)
            R2.Rotation(Utility.DegToRad(-rotDeg), ax, Point3D.Origin)
            bm45.TransformBy(R2) : bm45.Normalize()

            ' Both rays leave the probe turned 45 degrees either way from the inward direction,
            ' each rayLenMm long; both must hit geometry with a readable normal, or the angle
            ' scores 0.
            Dim seg45 As New Segment3D(probe, probe + rayLenMm * b45)
            Dim segM45 As New Segment3D(probe, probe + rayLenMm * bm45)

            Dim l45 As Entities.Entity = Nothing
            Dim t45 As Geometry.Transformation = Nothing
            Dim h45 As New Entities.HitTriangle()
            If Not Me.TryRaycastClosestRec(leaves, seg45, l45, t45, h45) Then Return 0
            Dim n45 As Geometry.Vector3D = Nothing
            If Not Me.TryGetTriangleNormal(l45, t45, h45, n45) Then Return 0
            n45.Normalize()

            Dim lm45 As Entities.Entity = Nothing
            Dim tm45 As Geometry.Transformation = Nothing
            Dim hm45 As New Entities.HitTriangle()
            If Not Me.TryRaycastClosestRec(leaves, segM45, lm45, tm45, hm45) Then Return 0
            Dim nm45 As Geometry.Vector3D = Nothing
            If Not Me.TryGetTriangleNormal(lm45, tm45, hm45, nm45) Then Return 0
            nm45.Normalize()

            Dim d45 As Double = Vector3D.Dot(n45, b45)
            Dim dm As Double = Vector3D.Dot(nm45, bm45)
            d45 = Math.Max(-1.0R, Math.Min(1.0R, d45))
            dm = Math.Max(-1.0R, Math.Min(1.0R, dm))

            Dim miss45 As Double = 0.0R, missM45 As Double = 0.0R
            Dim ok45 As Double = 0.0R, okM45 As Double = 0.0R
            ' A negative dot means the hit surface faces back toward the ray, and that adds to the
            ' score; a surface facing along the ray subtracts 0.6 times its dot.
            If d45 < 0.0R Then miss45 = -d45 Else ok45 = d45
            If dm < 0.0R Then missM45 = -dm Else okM45 = dm

            Dim w As Double = 0.6
            ' Dots of -1 and -1 give 2, the maximum; dots of -0.8 and 0.5 give 0.8 - 0.6 × 0.5 =
            ' 0.5; any negative result is clamped to 0.
            Dim sVal As Double = miss45 + missM45 - w * (ok45 + okM45)
            If sVal < 0.0R Then sVal = 0.0R
            Return sVal
        End Function

        Dim coarseStep As Integer = 10
        Dim pkIdx As Integer = -1
        Dim pkVal As Double = -1
        ' 36 samples at 0, 10, …, 350; with a strict greater-than, ties keep the earliest angle.
        For k As Integer = 0 To 359 Step coarseStep
            Dim s As Double = getScore(k)
            sc(k) = s
            If s > pkVal Then pkVal = s : pkIdx = k
        Next
        If pkIdx < 0 OrElse pkVal <= 1e-9 Then Return False

        Dim fineRange As Integer = 30
        Dim pk2Idx As Integer = -1
        Dim pk2Val As Double = -1
        For d As Integer = -fineRange To fineRange
            ' VB Mod keeps the sign of the dividend, so pkIdx 5 with d -30 gives -25, which is
            ' corrected to 335.
            Dim kk As Integer = ((pkIdx + d) Mod 360)
            If kk < 0 Then kk += 360
            Dim s2 As Double = getScore(kk)
            sc(kk) = s2
            If s2 > pk2Val Then pk2Val = s2 : pk2Idx = kk
        Next
        If pk2Idx < 0 OrElse pk2Val <= 1e-9 Then Return False

        ' winDeg is clamped to 3..120 and halved with integer division: 20 gives halfW 10, 1 gives
        ' 1, and 200 gives 60.
        Dim halfW As Integer = Math.Max(3, Math.Min(120, winDeg)) \ 2
        For d As Integer = -halfW To halfW
            Dim j As Integer = ((pk2Idx + d) Mod 360)
            If j < 0 Then j += 360
            ' Only empty slots around the fine peak are evaluated, so angles that scored zero
            ' earlier are computed again.
            If sc(j) = 0 Then sc(j) = getScore(j)
        Next

        ' Three copies laid end to end let a window centered on kOff + 360 run past 0 or 359
        ' without wrapping; with halfW at most 60 the bounds stay within 300..779, so the clamps
        ' never change them.
        Dim sc1080(0 To 3 * 360 - 1) As Double
        For i As Integer = 0 To 359
            sc1080(i) = sc(i)
            sc1080(i + 360) = sc(i)
            sc1080(i + 720) = sc(i)
        Next
        ' pref(i) is the sum of the first i tripled scores, so each window sum takes one
        ' subtraction.
        Dim pref(0 To (3 * 360)) As Double
        pref(0) = 0
        For i As Integer = 0 To (3 * 360 - 1)
            pref(i + 1) = pref(i) + sc1080(i)
        Next

        Dim bestMeanVal As Double = -1.0R
        Dim bestMeanK As Integer = -1
        For kOff As Integer = 0 To 359
            Dim c0 As Integer = kOff + 360
            Dim l As Integer = c0 - halfW
            Dim r As Integer = c0 + halfW
            If l < 0 Then l = 0
            If r > (3 * 360 - 1) Then r = (3 * 360 - 1)
            Dim sum As Double = pref(r + 1) - pref(l)
            ' The divisor is always 2 × halfW + 1 and unevaluated angles count as zero, so densely
            ' sampled regions near the fine peak win: five scores of 1.0 in a 21-wide window give
            ' about 0.238.
            Dim mean As Double = sum / (r - l + 1)
            If mean > bestMeanVal Then bestMeanVal = mean : bestMeanK = kOff
        Next
        If bestMeanK < 0 OrElse bestMeanVal <= 1e-9 Then Return False

        ' These outputs are set before the direction is built, so a later failure returns False
        ' with them already filled.
        outBestK = bestMeanK
        outBestScore = bestMeanVal

        ' 2σ クラスタ平均方向
        Dim sumV As Vector3D = New Vector3D(0, 0, 0)

        ' The cluster reuses halfW as its half-width and weights each direction by its score,
        ' skipping zero entries. The result is a unit vector perpendicular to ax, pointing from
        ' center toward the favored probe positions.
        Dim sig As Integer = halfW
        For off As Integer = -sig To sig
            Dim kk As Integer = (bestMeanK + off + 360) Mod 360
            Dim ww As Double = sc(kk)
            If ww <= 0 Then Continue For
            Dim dirx As Vector3D = DirectCast(bx.Clone, Vector3D)
            Dim Rm As New Transformation(1)
            Rm.Rotation(Utility.DegToRad(-kk), ax, Point3D.Origin)
            dirx.TransformBy(Rm)
            If dirx.Length < 1e-9 Then Continue For
            dirx.Normalize()
            sumV += ww * dirx
        Next
        ' Scores spread so evenly that the weighted directions cancel leave no direction, and the
        ' search fails.
        If sumV.Length < 1e-9 Then Return False
        sumV.Normalize()
        outVa = DirectCast(sumV.Clone, Vector3D)
        Return True
    End Function
End Class
