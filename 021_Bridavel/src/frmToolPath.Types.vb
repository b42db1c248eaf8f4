' Holds the shared types and geometry helpers of the tool-path form: an enum listing the result
' columns, interference status enums, per-row (ColData) and per-setting (Angle) value holders, and
' the form's open modes. ConvertToTwoCircles splits a Circle entity into two half arcs. It picks
' an in-plane reference direction from the circle's start point, then the mouse point, then a
' fixed axis, using GetCirclePlaneVector and GetFallbackCircleAxis, and places the arc points with
' CreateCirclePoint. GetCurveDistanceFromMouse and IsSameToolPathPoint measure arcs and points
' against picked positions.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class frmToolPath
    Inherits System.Windows.Forms.Form


#Region "Column check"
    '---------------------------------------------------
    '   Column 欄のデータ定義
    Public Enum enColResultColumnName As Integer
        ''' <summary>
        ''' Values are implicit: head is 0 and each later member is one more, so inserting or
        ''' reordering a member changes the number of every member after it.
        ''' </summary>
        head
        name
        mount
        kind
        axis
        color
        alpha
        layer
        clsn
        shade
        smplfy
        div
        ctrlgrp
        posX
        posY
        posZ
        vecX
        vecY
        vecZ
        Tag
        Jiyu1
        Jiyu2
        robotype
        tx
        ty
        tz
        ta
        tb
        tc
        ext
        Jiyu3
        mat55
        m00
        m01
        m02
        m03
        m10
        m11
        m12
        m13
        m20
        m21
        m22
        m23
        m30
        m31
        m32
        m33
        WELD_ID
        WELD_MARK
        WELD_MARK_S
        WELD_MARK_S_2
        WELD_NOTE
        STEP_WELD_L
        STEP_WELD_N
        STEP_WELD_P
        WELD_MARK_L
        WELD_SEC_AREA
        WELD_WEIGHT
        WELD_GROOVE
        WELD_MARK_R
        WELD_MARK_T
        ROOT_RADIUS
        WELD_MARK_A
        WELD_SURF_FINISH
        WELD_MARK_F
        WELD_GC
        WELD_GR
        GOUGING
        WELD_PENETRATION
        WELD_POWERFUL
        WELD_OUTWARD
        WELD_GROUP
        WELD_CONVEX
        WELD_CONCAVE
        SPOT_WELD_NUMBER
        SPOT_WELD_P
        SPOT_GRADE
        NUGGET_D
        WELD_MATERIAL
        Parent
        Result
        _Numeric_TorchKatamuki
        _Numeric_TorchZenshinkaku
        OffsetX
        OffsetY
        OffsetZ
        extension
        weaving
        Positioner
        ResultDetails
        R
        S
        T
        ABC
        C
        _Numeric_PosiKatamuki
        leg1
        leg2
        _Numeric_PosiJokashin
        yobi1
        yobi2
        yobi3
        yobi4
        yobi5
        yobi6
        yobi7
        yobi8
        yobi9
        yobi10
        yobi11
        yobi12
        yobi13
        yobi14
        yobi15
        yobi16
        yobi17
        yobi18
        yobi19
        yobi20
    End Enum


    Public Enum InterfereceType
        ''' <summary>
        ''' Incomplete is first, so it is the value 0 and the default of an uninitialised variable
        ''' of this type.
        ''' </summary>
        Incomplete
        None
        NotReach
        Contact

    End Enum

    Public Enum InterferecePosType
        Incomplete
        None
        NotReach
        Center
        Right
        Left
    End Enum
    Public Class ColData
        Public interference As InterfereceType = InterfereceType.Incomplete
        Public Katamuki As Double = 0.0
        Public Zenshinkaku As Double = 0.0
        Public Offset As New Vector3D()
        Public extension As Double = 0.0
        Public weaving As Double = 0.0
        Public Positioner As Integer = 0


        ''' <summary>
        ''' Each ColData gets its own list, which starts empty.
        ''' </summary>
        Public InterferencePos As New List(Of InterferecePosType)

        Public R As Integer = 0
        Public S As Integer = 0
        Public T As Integer = 0
        Public ABC As Integer = 0
        Public C As Integer = 0
        Public PosiKatamuki As Double = 0.0
        Public leg1 As Integer = 0
        Public leg2 As Integer = 0
        Public PosiJokashin As Double = 0.0
        Public PointNum As Integer = 0
    End Class


#End Region

    ''' <summary>
    ''' Returns Nothing if the entity is not a Circle, if its radius is zero or negative, or if any
    ''' step throws; otherwise it returns two arcs that meet at pA and pC.
    ''' </summary>
    Private Shared Function ConvertToTwoCircles(addItem As Entity, mouse3DP As Point3D) As Arc()
        Try
            Dim cArc = TryCast(addItem, Circle)
            If cArc Is Nothing Then Return Nothing

            Dim centerPoint As Point3D = CType(cArc.Center.Clone(), Point3D)
            Dim oldRadius As Double = cArc.Radius
            If oldRadius <= 0 Then Return Nothing

            Dim axisSrc As Vector3D = cArc.Plane.AxisZ
            ' Copies the plane normal so the Normalize below changes this copy and not the
            ' circle's own plane axis.
            Dim axisZ As Vector3D = New Vector3D(axisSrc.X, axisSrc.Y, axisSrc.Z)

            If axisZ.Length = 0 Then
                axisZ = New Vector3D(0, 0, 1)
            End If

            axisZ.Normalize()

            '--- StartPoint があればそれを優先
            Dim iCurve = TryCast(addItem, ICurve)
            Dim startPt As Point3D = Nothing
            If iCurve IsNot Nothing Then
                startPt = iCurve.StartPoint
            End If

            '--- まず StartPoint から基準方向を作る
            Dim axisX As Vector3D = GetCirclePlaneVector(centerPoint, startPt, axisZ)

            '--- 取れなければ mouse3DP でも試す
            If axisX.Length = 0 Then
                axisX = GetCirclePlaneVector(centerPoint, mouse3DP, axisZ)
            End If

            '--- それでも取れなければ固定フォールバック
            If axisX.Length = 0 Then
                axisX = GetFallbackCircleAxis(axisZ)
            End If

            axisX.Normalize()

            ' X was projected perpendicular to Z and both are unit vectors, so Z × X is already a
            ' unit vector that completes the right-handed in-plane frame.
            Dim axisY As Vector3D = Vector3D.Cross(axisZ, axisX)
            If axisY.Length = 0 Then
                axisY = GetFallbackCircleAxis(axisZ)
            End If
            axisY.Normalize()

            ' Example: centre at the origin, radius 5, X=(1,0,0), Y=(0,1,0) gives pA (5,0,0), pB
            ' (0,5,0), pC (-5,0,0), pD (0,-5,0). arc1 runs A→B→C and arc2 runs C→D→A, so the two
            ' halves cover the whole circle.
            Dim pA As Point3D = CreateCirclePoint(centerPoint, axisX, oldRadius)
            Dim pB As Point3D = CreateCirclePoint(centerPoint, axisY, oldRadius)
            Dim pC As Point3D = CreateCirclePoint(centerPoint, axisX, -oldRadius)
            Dim pD As Point3D = CreateCirclePoint(centerPoint, axisY, -oldRadius)

            Dim arc1 As New Arc(pA, pB, pC, False)
            Dim arc2 As New Arc(pC, pD, pA, False)
            Return {arc1, arc2}
        Catch
            Return Nothing
        End Try
    End Function

    Private Shared Function GetCurveDistanceFromMouse(ar As Arc, mouse3DP As Point3D) As Double
        ' Double.MaxValue stands for "no distance", so a caller looking for the nearest arc never
        ' picks a missing or failing one.
        If ar Is Nothing OrElse mouse3DP Is Nothing Then Return Double.MaxValue

        Try
            Dim param As Double = 0.0
            ar.ClosestPointTo(mouse3DP, param)
            Dim closestPt As Point3D = ar.PointAt(param)
            Return mouse3DP.DistanceTo(closestPt)
        Catch
            Try
                ' The fallback samples the arc at a spacing of 1.0 length units, so the result is
                ' only as exact as that spacing.
                Dim ptsAr As Point3D() = DirectCast(ar, ICurve).GetPointsByLength(1.0)
                If ptsAr Is Nothing OrElse ptsAr.Length = 0 Then Return Double.MaxValue

                Dim minDist As Double = Double.MaxValue
                For Each pt As Point3D In ptsAr
                    Dim d As Double = mouse3DP.DistanceTo(pt)
                    If d < minDist Then minDist = d
                Next
                Return minDist
            Catch
                Return Double.MaxValue
            End Try
        End Try
    End Function

    ''' <summary>
    ''' The test is inclusive, so points exactly 0.001 apart still match. A Nothing argument never
    ''' matches, and that includes two Nothing points.
    ''' </summary>
    Private Shared Function IsSameToolPathPoint(p1 As Point3D, p2 As Point3D, Optional tolerance As Double = 0.001) As Boolean
        If p1 Is Nothing OrElse p2 Is Nothing Then Return False
        Return p1.DistanceTo(p2) <= tolerance
    End Function

    ''' <summary>
    ''' Removes the component along axisZ from center→target, which leaves its projection onto the
    ''' circle plane. Example: target (3,0,4), centre at the origin, axisZ (0,0,1) gives dot 4 and
    ''' result (3,0,0). A zero vector comes back when target is missing, equals the centre, or lies
    ''' on the normal through it.
    ''' </summary>
    Private Shared Function GetCirclePlaneVector(center As Point3D, target As Point3D, axisZ As Vector3D) As Vector3D
        If center Is Nothing OrElse target Is Nothing Then Return New Vector3D(0, 0, 0)

        Dim v As New Vector3D(center, target)
        If v.Length = 0 Then Return New Vector3D(0, 0, 0)

        Dim dotZ As Double = Vector3D.Dot(v, axisZ)
        Dim res As New Vector3D(
        v.X - axisZ.X * dotZ,
        v.Y - axisZ.Y * dotZ,
        v.Z - axisZ.Z * dotZ)

        Return res
    End Function
    Private Shared Function GetFallbackCircleAxis(axisZ As Vector3D) As Vector3D
        Dim temp As New Vector3D(1, 0, 0)
        ' The argument arrives normalized, so the dot product is a cosine. Above 0.9 the two
        ' vectors are almost parallel and their cross product would be near zero, so Y is used
        ' instead. Example: axisZ (1,0,0) switches to (0,1,0), and the cross product is (0,0,1).
        If Math.Abs(Vector3D.Dot(axisZ, temp)) > 0.9 Then
            temp = New Vector3D(0, 1, 0)
        End If

        Dim axisX As Vector3D = Vector3D.Cross(axisZ, temp)
        If axisX.Length = 0 Then
            axisX = New Vector3D(1, 0, 0)
        End If
        axisX.Normalize()
        Return axisX
    End Function
    ''' <summary>
    ''' A negative radius places the point on the opposite side of the centre. The point lies
    ''' |radius| from the centre only when the axis is a unit vector.
    ''' </summary>
    Private Shared Function CreateCirclePoint(center As Point3D, axis As Vector3D, radius As Double) As Point3D
        Return New Point3D(
        center.X + axis.X * radius,
        center.Y + axis.Y * radius,
        center.Z + axis.Z * radius)
    End Function

    Public Class Angle
        Public PosiKatamuki As Double = 0.0
        ''' <summary>
        ''' Both legs default to 7.
        ''' </summary>
        Public Leg1 As Integer = 7
        Public Leg2 As Integer = 7
        Public PosiJokashin As Double = 0.0
        Public TorchKatamuki As Double = 0.0
        Public TorchZenshinkaku As Double = 0.0
        Public SftX As Double = 0.0
        Public SftY As Double = 0.0
        Public SftZ As Double = 0.0
        ''' <summary>
        ''' The initializer runs on every new Angle. It reads the global table for the current
        ''' robot's torch and tool number with last index 1, so the value reflects those globals at
        ''' construction time.
        ''' </summary>
        Public WireLength As Double = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1) 'ワイヤ突き出し量
        Public WeaveWidth As Double = 0.0
    End Class


    Public Enum FormToolPathOpenMode
        ''' <summary>
        ''' WeldToolPath is 0 and is therefore the default mode.
        ''' </summary>
        WeldToolPath
        CutToolPath
        PreColCheck
    End Enum


End Class
