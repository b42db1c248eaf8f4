Option Strict Off
Option Explicit On

''' <summary>
''' Forward and inverse kinematics of a six-axis vertical articulated robot, as g_RobotKinematic
''' holds it (frmView.RobotAttribute builds one per robot from the type code of master+robot.csv: 11/31 G,
''' 12/32 S, 21 EG, 22 ES, 13 W). Units: X, Y, Z, toolx..toolz, wx..wz and jiku(0..10) in metres;
''' angle(0..5), a, b, c and toola..toolc in degrees.
''' Joint axes at angle 0 (arm upright, forearm along +X): J1 +Z, J2 +Y, J3 -Y, J4 +X, J5 +Y, J6 +X.
''' a, b, c are the Euler angles of UserUtility.cetov/cvtoe (n, o, a vectors of the tool).
''' jiku: 0 J2 height, 1 J2 forward offset, 2 lower arm (J2-J3), 3 J3-forearm offset,
''' 4 forearm (J3-wrist centre), 5 wrist centre to flange, 6 side offset of the arm plane (EG/ES),
''' 7 wrist offset of J6 from J4 along J5's normal (W).
''' sp: bit 0 wrist flip (J5 negative), bit 1 elbow down, bit 2 wrist centre behind J1.
''' </summary>
Public MustInherit Class CKinematic

    Public angle(5) As Double
    Public X As Double, Y As Double, Z As Double
    Public a As Double, b As Double, c As Double
    Public sp As Integer
    Public toolx As Double, tooly As Double, toolz As Double
    Public toola As Double, toolb As Double, toolc As Double
    Public min(5) As Double, max(5) As Double
    Public jiku(11) As Double
    Public slfchk(5) As Double
    ' n, o, a vectors of the tool (columns of its rotation) and the wrist centre, set by Cptob.
    Public fnx As Double, fny As Double, fnz As Double
    Public fox As Double, foy As Double, foz As Double
    Public fax As Double, fay As Double, faz As Double
    Public wx As Double, wy As Double, wz As Double

    Private Const RAD As Double = Math.PI / 180.0R

    ''' <summary>True when J3 is measured from the horizontal (parallel link) instead of from the lower arm.</summary>
    Protected Overridable ReadOnly Property AbsoluteJ3 As Boolean
        Get
            Return False
        End Get
    End Property
    Protected Overridable ReadOnly Property SideOffset As Double
        Get
            Return 0
        End Get
    End Property
    Protected Overridable ReadOnly Property WristOffset As Double
        Get
            Return 0
        End Get
    End Property

    ''' <summary>Joints (angle) to tool pose (X..c, sp, n/o/a vectors, wrist centre).</summary>
    Public Function Cptob() As Boolean
        Dim q(5) As Double
        Array.Copy(angle, q, 6)
        Dim w(2) As Double
        Dim t(,) As Double = Forward(q, w)
        X = t(0, 3) : Y = t(1, 3) : Z = t(2, 3)
        fnx = t(0, 0) : fny = t(1, 0) : fnz = t(2, 0)
        fox = t(0, 1) : foy = t(1, 1) : foz = t(2, 1)
        fax = t(0, 2) : fay = t(1, 2) : faz = t(2, 2)
        wx = w(0) : wy = w(1) : wz = w(2)
        Dim e() As Double = MatToEuler(t)
        a = e(0) : b = e(1) : c = e(2)
        sp = PostureOf(q, w)
        Return True
    End Function

    ''' <summary>
    ''' Tool pose (X..c) in the posture sp to joints (angle). J4 and J6 take the turn nearest to
    ''' their present angle. With bLimit the soft limits min/max (where set) must hold. On failure
    ''' angle is left unchanged.
    ''' </summary>
    Public Function Cbtop(Optional ByVal bLimit As Boolean = True) As Boolean
        Dim target(,) As Double = EulerToMat(a, b, c)
        target(0, 3) = X : target(1, 3) = Y : target(2, 3) = Z
        Dim q(5) As Double
        If WristOffset = 0 Then
            If Not Inverse(target, sp, q, 0) Then Return False
        ElseIf Not Refine(target, sp, q) Then
            Return False
        End If
        ' turn choice: J1, J4 and J6 nearest to the present angles, J2 and J3 within ±180
        For k As Integer = 0 To 5
            q(k) = Nearest(q(k), If(k = 0 OrElse k = 3 OrElse k = 5, angle(k), 0))
        Next
        If bLimit Then
            For k As Integer = 0 To 5
                If Not FitLimit(k, q(k)) Then Return False
            Next
        End If
        Array.Copy(q, angle, 6)
        Return True
    End Function

    '--- model ---------------------------------------------------------------------------------

    Private Function Forward(ByVal q() As Double, ByRef w() As Double) As Double(,)
        Dim j3 As Double = If(AbsoluteJ3, q(2) + q(1), q(2))
        Dim m(,) As Double = RotZ(q(0))
        m = Mul(m, Trans(jiku(1), SideOffset, jiku(0)))
        m = Mul(m, RotY(q(1)))
        m = Mul(m, Trans(0, 0, jiku(2)))
        m = Mul(m, RotY(-j3))
        m = Mul(m, Trans(jiku(4), 0, jiku(3)))
        w = New Double() {m(0, 3), m(1, 3), m(2, 3)}
        m = Mul(m, RotX(q(3)))
        m = Mul(m, RotY(q(4)))
        m = Mul(m, Trans(0, 0, -WristOffset))
        m = Mul(m, RotX(q(5)))
        m = Mul(m, Trans(jiku(5), 0, 0))
        m = Mul(m, FlangeBase())
        Return Mul(m, ToolMat())
    End Function

    ''' <summary>Flange frame at angle 0: approach (+X), o (+Y), n (-Z), i.e. Euler (0, 0, 0).</summary>
    Private Shared Function FlangeBase() As Double(,)
        Return EulerToMat(0, 0, 0)
    End Function

    Private Function ToolMat() As Double(,)
        Dim m(,) As Double = Mul(Mul(RotX(toola), RotY(toolb)), RotZ(toolc))
        m(0, 3) = toolx : m(1, 3) = tooly : m(2, 3) = toolz
        Return m
    End Function

    Private Function PostureOf(ByVal q() As Double, ByVal w() As Double) As Integer
        Dim s As Integer = 0
        If q(4) < 0 Then s = s Or 1
        Dim j3 As Double = If(AbsoluteJ3, q(2) + q(1), q(2))
        ' elbow angle gamma = th2 - beta, beta = th2 - th3' - psi  → gamma = th3' + psi
        Dim psi As Double = Math.Atan2(jiku(3), jiku(4))
        If Math.Cos(j3 * RAD + psi) < 0 Then s = s Or 2
        Dim c1 As Double = Math.Cos(q(0) * RAD), s1 As Double = Math.Sin(q(0) * RAD)
        If w(0) * c1 + w(1) * s1 < 0 Then s = s Or 4
        Return s
    End Function

    ''' <summary>Closed-form solution of the arm with a spherical wrist (WristOffset left out).</summary>
    Private Function Inverse(ByVal target(,) As Double, ByVal posture As Integer, ByRef q() As Double, ByVal q6 As Double) As Boolean
        Dim f(,) As Double = Mul(target, Invert(ToolMat()))
        ' wrist centre: back from the flange along the J6 axis, and by the wrist offset as J6 turns it
        Dim back(,) As Double = Mul(f, Transpose(FlangeBase()))
        back = Mul(back, Trans(jiku(5), -WristOffset * Math.Sin(q6 * RAD), -WristOffset * Math.Cos(q6 * RAD)))
        Dim px As Double = 2 * f(0, 3) - back(0, 3)
        Dim py As Double = 2 * f(1, 3) - back(1, 3)
        Dim pz As Double = 2 * f(2, 3) - back(2, 3)
        Dim d2 As Double = SideOffset
        Dim r2 As Double = px * px + py * py - d2 * d2
        If r2 < 0 Then Return False
        Dim xr As Double = Math.Sqrt(r2)
        If (posture And 4) <> 0 Then xr = -xr
        Dim th1 As Double = Math.Atan2(py, px) - Math.Atan2(d2, xr)
        Dim u As Double = xr - jiku(1), v As Double = pz - jiku(0)
        Dim a2 As Double = jiku(2)
        Dim l As Double = Math.Sqrt(jiku(4) ^ 2 + jiku(3) ^ 2)
        Dim psi As Double = Math.Atan2(jiku(3), jiku(4))
        If a2 <= 0 OrElse l <= 0 Then Return False
        Dim s As Double = (u * u + v * v - a2 * a2 - l * l) / (2 * a2 * l)
        If s > 1 OrElse s < -1 Then Return False
        Dim gam As Double = Math.Asin(s)
        If (posture And 2) <> 0 Then gam = Math.PI - gam
        Dim ca As Double = a2 + l * Math.Sin(gam), cb As Double = l * Math.Cos(gam)
        Dim th2 As Double = Math.Atan2(ca * u - cb * v, cb * u + ca * v)
        Dim phi As Double = th2 - gam + psi
        Dim th3 As Double = th2 - phi
        ' wrist: R36 = (Rz(th1) Ry(phi))^T * Rf * FlangeBase^T = Rx(th4) Ry(th5) Rx(th6)
        Dim r03(,) As Double = Mul(RotZ(th1 / RAD), RotY(phi / RAD))
        Dim r36(,) As Double = Mul(Mul(Transpose(r03), f), Transpose(FlangeBase()))
        Dim th5 As Double = Math.Acos(Math.Max(-1.0R, Math.Min(1.0R, r36(0, 0))))
        Dim th4 As Double, th6 As Double
        If Math.Sin(th5) < 0.0000001 Then
            ' singular wrist: only th4 + th6 is fixed; J4 keeps its angle
            th4 = angle(3) * RAD
            th6 = Math.Atan2(r36(2, 1), r36(1, 1)) - th4
            If (posture And 1) <> 0 Then th5 = -th5
        ElseIf (posture And 1) = 0 Then
            th4 = Math.Atan2(r36(1, 0), -r36(2, 0))
            th6 = Math.Atan2(r36(0, 1), r36(0, 2))
        Else
            th5 = -th5
            th4 = Math.Atan2(-r36(1, 0), r36(2, 0))
            th6 = Math.Atan2(-r36(0, 1), -r36(0, 2))
        End If
        If AbsoluteJ3 Then th3 -= th2
        q = New Double() {th1 / RAD, th2 / RAD, th3 / RAD, th4 / RAD, th5 / RAD, th6 / RAD}
        Return True
    End Function

    ''' <summary>
    ''' Wrist offset (W type): where the J5 centre lies behind the flange depends on J6 alone, so
    ''' the closed form is repeated with the J6 it returned until J6 stands still.
    ''' </summary>
    Private Function Refine(ByVal target(,) As Double, ByVal posture As Integer, ByRef q() As Double) As Boolean
        ' solve g(q6) = J6 of the closed form for q6, minus q6, = 0 by secant steps
        Dim x0 As Double = angle(5), x1 As Double = angle(5) + 1
        Dim g0 As Double, g1 As Double
        If Not Inverse(target, posture, q, x0) Then Return False
        g0 = Math.IEEERemainder(q(5) - x0, 360.0R)
        For iter As Integer = 0 To 49
            If Not Inverse(target, posture, q, x1) Then Return False
            g1 = Math.IEEERemainder(q(5) - x1, 360.0R)
            If Math.Abs(g1) < 0.0000001 Then Return True
            Dim x2 As Double = If(g1 = g0, x1 + g1, x1 - g1 * (x1 - x0) / (g1 - g0))
            x0 = x1 : g0 = g1 : x1 = x2
        Next
        Return False
    End Function

    Private Function Nearest(ByVal value As Double, ByVal ref As Double) As Double
        Return value + 360.0R * Math.Round((ref - value) / 360.0R)
    End Function

    Private Function FitLimit(ByVal k As Integer, ByRef value As Double) As Boolean
        If min(k) >= max(k) Then Return True
        For Each d As Double In New Double() {0, -360, 360}
            If value + d >= min(k) AndAlso value + d <= max(k) Then
                value += d
                Return True
            End If
        Next
        Return False
    End Function

    '--- matrices (4x4, rotation in the upper 3x3) ---------------------------------------------

    Public Shared Function EulerToMat(ByVal h As Double, ByVal p As Double, ByVal r As Double) As Double(,)
        Dim ch As Double = Math.Cos(h * RAD), sh As Double = Math.Sin(h * RAD)
        Dim cp As Double = Math.Cos(p * RAD), spp As Double = Math.Sin(p * RAD)
        Dim cr As Double = Math.Cos(r * RAD), sr As Double = Math.Sin(r * RAD)
        Dim m(,) As Double = Ident()
        m(0, 0) = ch * spp * cr + sh * sr : m(1, 0) = sh * spp * cr - ch * sr : m(2, 0) = -cp * cr
        m(0, 1) = ch * spp * sr - sh * cr : m(1, 1) = sh * spp * sr + ch * cr : m(2, 1) = -cp * sr
        m(0, 2) = ch * cp : m(1, 2) = sh * cp : m(2, 2) = spp
        Return m
    End Function

    Public Shared Function MatToEuler(ByVal m(,) As Double) As Double()
        Dim h As Double, r As Double
        If Math.Abs(m(0, 2)) <= 0.0000001 AndAlso Math.Abs(m(1, 2)) <= 0.0000001 Then
            h = 0
            r = Math.Atan2(-m(1, 0), m(1, 1))
        Else
            h = Math.Atan2(m(1, 2), m(0, 2))
            r = Math.Atan2(-m(2, 1), -m(2, 0))
        End If
        Dim p As Double = Math.Asin(Math.Max(-1.0R, Math.Min(1.0R, m(2, 2))))
        Return New Double() {h / RAD, p / RAD, r / RAD}
    End Function

    Private Shared Function Ident() As Double(,)
        Dim m(3, 3) As Double
        For i As Integer = 0 To 3
            m(i, i) = 1
        Next
        Return m
    End Function

    Private Shared Function Trans(ByVal tx As Double, ByVal ty As Double, ByVal tz As Double) As Double(,)
        Dim m(,) As Double = Ident()
        m(0, 3) = tx : m(1, 3) = ty : m(2, 3) = tz
        Return m
    End Function

    Private Shared Function RotX(ByVal deg As Double) As Double(,)
        Dim m(,) As Double = Ident()
        Dim cs As Double = Math.Cos(deg * RAD), sn As Double = Math.Sin(deg * RAD)
        m(1, 1) = cs : m(1, 2) = -sn : m(2, 1) = sn : m(2, 2) = cs
        Return m
    End Function

    Private Shared Function RotY(ByVal deg As Double) As Double(,)
        Dim m(,) As Double = Ident()
        Dim cs As Double = Math.Cos(deg * RAD), sn As Double = Math.Sin(deg * RAD)
        m(0, 0) = cs : m(0, 2) = sn : m(2, 0) = -sn : m(2, 2) = cs
        Return m
    End Function

    Private Shared Function RotZ(ByVal deg As Double) As Double(,)
        Dim m(,) As Double = Ident()
        Dim cs As Double = Math.Cos(deg * RAD), sn As Double = Math.Sin(deg * RAD)
        m(0, 0) = cs : m(0, 1) = -sn : m(1, 0) = sn : m(1, 1) = cs
        Return m
    End Function

    Private Shared Function Mul(ByVal p(,) As Double, ByVal q(,) As Double) As Double(,)
        Dim m(3, 3) As Double
        For i As Integer = 0 To 3
            For j As Integer = 0 To 3
                Dim s As Double = 0
                For k As Integer = 0 To 3
                    s += p(i, k) * q(k, j)
                Next
                m(i, j) = s
            Next
        Next
        Return m
    End Function

    Private Shared Function Transpose(ByVal p(,) As Double) As Double(,)
        Dim m(,) As Double = Ident()
        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                m(i, j) = p(j, i)
            Next
        Next
        Return m
    End Function

    ''' <summary>Inverse of a rigid transform.</summary>
    Private Shared Function Invert(ByVal p(,) As Double) As Double(,)
        Dim m(,) As Double = Transpose(p)
        For i As Integer = 0 To 2
            m(i, 3) = -(m(i, 0) * p(0, 3) + m(i, 1) * p(1, 3) + m(i, 2) * p(2, 3))
        Next
        Return m
    End Function

End Class

''' <summary>Serial arm: J3 measured from the lower arm.</summary>
Public Class CKinematicG
    Inherits CKinematic
End Class

''' <summary>Parallel-link arm: J3 measured from the horizontal.</summary>
Public Class CKinematicS
    Inherits CKinematic
    Protected Overrides ReadOnly Property AbsoluteJ3 As Boolean
        Get
            Return True
        End Get
    End Property
End Class

''' <summary>Serial arm with the arm plane set aside from J1 by jiku(6).</summary>
Public Class CKinematicEG
    Inherits CKinematic
    Protected Overrides ReadOnly Property SideOffset As Double
        Get
            Return jiku(6)
        End Get
    End Property
End Class

''' <summary>Parallel-link arm with the arm plane set aside from J1 by jiku(6).</summary>
Public Class CKinematicES
    Inherits CKinematicS
    Protected Overrides ReadOnly Property SideOffset As Double
        Get
            Return jiku(6)
        End Get
    End Property
End Class

''' <summary>Serial arm whose J6 axis is offset from J4 by jiku(7) (solved numerically).</summary>
Public Class CKinematicW
    Inherits CKinematic
    Protected Overrides ReadOnly Property WristOffset As Double
        Get
            Return jiku(7)
        End Get
    End Property
End Class
