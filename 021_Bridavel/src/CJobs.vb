' Fills a Positi for the robot selected by g_CommRobot from shared joint, rail, positioner and
' search arrays, starting from the caller's bpi. The flags rEx and pEx choose which groups are
' refreshed, and m_Linf.stNo decides whether cetov and cbtos run last.
Option Strict Off
Option Explicit On

Imports System.IO.Ports
Imports System.Math
Imports devDept.Geometry

Partial Friend Class CJobs
    Dim m_Linf As Linf
#Region "RTR Movement Functions"

    Private Function getRobotWorld2(ByRef bpi As Positi, ByRef rEx() As Boolean, ByRef pEx() As Boolean, ByRef spi As Positi) As Boolean
        On Error GoTo perr

        ' Any group skipped below keeps its values from bpi.
        spi = bpi
        'Manipulator position
        If rEx(g_CommRobot) Then
            If g_RobotKinematic(g_CommRobot, 0) IsNot Nothing Then
                With g_RobotKinematic(g_CommRobot, 0)
                    Dim j As Short
                    For j = 0 To 5
                        .angle(j) = g_RobotPosition(g_CommRobot, j)
                    Next
                    ' The joint angles must be loaded before Cptob, whose results X, Y, z, a, b, c
                    ' and sp are read next.
                    .Cptob()
                    spi.isp = .sp
                    ' Lengths scale by 100000, so X = 0.25 gives ix = 25000; angles and the other
                    ' axes scale by 100.
                    spi.ix = .X * 1000 * 100
                    spi.iy = .Y * 1000 * 100
                    spi.iz = .z * 1000 * 100
                    'Take angles in degrees
                    spi.ia = .a * 100
                    spi.ib = .b * 100
                    spi.ic = .c * 100
                End With
            End If

            ' Rail or Track movements
            spi.ir = g_RobotPosition(g_CommRobot, 6) * 100
            spi.is_Renamed = g_RobotPosition(g_CommRobot, 7) * 100
            spi.it = g_RobotPosition(g_CommRobot, 8) * 100
        End If

        'Positioner  movements
        If pEx(g_CommRobot) Then
            spi.iu = g_PositionerPosition(g_CommRobot, 0) * 100
            spi.iv = g_PositionerPosition(g_CommRobot, 1) * 100
            spi.iw = g_PositionerPosition(g_CommRobot, 2) * 100
            spi.ij = g_PositionerPosition(g_CommRobot, 3) * 100
            spi.ik = g_PositionerPosition(g_CommRobot, 4) * 100
            spi.il = g_PositionerPosition(g_CommRobot, 5) * 100
        End If

        'Search
        spi.is1x = g_Search(g_CommRobot, 0).isx
        spi.is1y = g_Search(g_CommRobot, 0).isy
        spi.is1z = g_Search(g_CommRobot, 0).isz

        spi.is2x = g_Search(g_CommRobot, 1).isx
        spi.is2y = g_Search(g_CommRobot, 1).isy
        spi.is2z = g_Search(g_CommRobot, 1).isz

        ' For any other stNo, cetov and cbtos re-express spi through m_Linf.
        If m_Linf.stNo = 1 Then
        Else

            'Manipulator position
            Dim wf As Positf
            Dim n As Integer
            cetov(spi, wf, n)

            cbtos(m_Linf, wf, spi, n)
        End If
        Return True

' Errors land here and the function returns False, with spi partly filled.
perr:

    End Function
#End Region

End Class
