' Builds a stick figure of the robot arm for one sample of the real-time trajectory and shows it
' in the 3D view. CalcAxisPosi reads the sample's joint angles, base offset and positioner angles
' from m_RealTimeTrajectList(i). It places the first four joint points from link lengths by hand
' and gets the last two by calling Cptob on the shared kinematic object twice, first with a zero
' tool and then with the real one. It finds a bend point between those two, optionally rotates
' every point through the positioner axes, and joins the points with seven lines. Those lines live
' in RealTimeAxisLineEntList at slots i*7 to i*7+6. They are created the first time index i is
' reached and updated in place after that.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Geometry.Utility
Imports Bridavel.mdlGlobal
Imports Bridavel.frmTraject

Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    Partial Public Structure Traject_Data
        Dim SP As Integer
        Dim Xyz() As Double
        Dim Abc() As Double
        ''' <summary>
        ''' Six joint angles in degrees. Elements 0 to 3 drive the hand-built chain, and all six are
        ''' copied into the kinematic object before Cptob.
        ''' </summary>
        Dim Rbt() As Double
        ''' <summary>
        ''' Only elements 0 to 2 are read here. They are a base offset added to every computed
        ''' point, so the whole figure shifts with it.
        ''' </summary>
        Dim Rst() As Double
        ''' <summary>
        ''' Six positioner angles in degrees. They are applied negated, one per positioner axis,
        ''' when WorkAngle is checked.
        ''' </summary>
        Dim Posi() As Double
        Dim Interference As Boolean
    End Structure

    ''' <summary>
    ''' i must be a valid index into m_RealTimeTrajectList. If the kinematic object at column 1 is
    ''' Nothing, nothing is drawn or updated.
    ''' </summary>
    Private Sub CalcAxisPosi(ByVal i As Integer)
        If g_RobotKinematic(g_CommRobot, 1) Is Nothing = False Then
            ' Declared as Object, so jiku, angle, the tool fields, Cptob, X/Y/Z and fax/fay/faz
            ' are bound at run time. This is the shared global instance, so the angles and tool
            ' written below stay on it after the call.
            Dim dRobot As Object = g_RobotKinematic(g_CommRobot, 1)
            ' Point entities are used rather than bare coordinates so that Rotate can later move
            ' all of them in the same way.
            Dim BasePL As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            Dim Joint1PL As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            Dim Joint2PL As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            Dim Joint3PL As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            Dim Joint4PL As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            Dim Joint5PL As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            Dim Joint6PL As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            BasePL.StartPoint.X = m_RealTimeTrajectList(i).Rst(0)
            BasePL.StartPoint.Y = m_RealTimeTrajectList(i).Rst(1)
            BasePL.StartPoint.Z = m_RealTimeTrajectList(i).Rst(2)
            ' Joint 1 sits jiku(7)*1000 out from the base along azimuth Rbt(0) and jiku(0)*1000
            ' up. The same factor of 1000 is applied to the Cptob results, so all points share one
            ' scale.
            Dim RotRad As Double = DegToRad(m_RealTimeTrajectList(i).Rbt(0))
            Joint1PL.StartPoint.X = dRobot.jiku(7) * 1000 * System.Math.Cos(RotRad)
            Joint1PL.StartPoint.Y = dRobot.jiku(7) * 1000 * System.Math.Sin(RotRad)
            Joint1PL.StartPoint.Z = dRobot.jiku(0) * 1000
            Joint1PL.StartPoint.X += BasePL.StartPoint.X
            Joint1PL.StartPoint.Y += BasePL.StartPoint.Y
            Joint1PL.StartPoint.Z += BasePL.StartPoint.Z

            ' Link jiku(1) points along azimuth RotRad with its tilt RotRad2 measured from
            ' vertical, so Z uses cos and the horizontal part uses sin. With Rbt(1)=0 the link
            ' stands straight up.
            Dim RotRad2 As Double = DegToRad(m_RealTimeTrajectList(i).Rbt(1))
            Joint2PL.StartPoint.X = dRobot.jiku(1) * 1000 * System.Math.Cos(RotRad) * System.Math.Sin(RotRad2) + Joint1PL.StartPoint.X
            Joint2PL.StartPoint.Y = dRobot.jiku(1) * 1000 * System.Math.Sin(RotRad) * System.Math.Sin(RotRad2) + Joint1PL.StartPoint.Y
            Joint2PL.StartPoint.Z = dRobot.jiku(1) * 1000 * System.Math.Cos(RotRad2) + Joint1PL.StartPoint.Z
            Dim RotRad3 As Double = DegToRad(m_RealTimeTrajectList(i).Rbt(2))
            ' Same pattern as joint 2, but the tilt is the sum RotRad2+RotRad3, so joint 3 follows
            ' both joint angles.
            Joint3PL.StartPoint.X = dRobot.jiku(2) * 1000 * System.Math.Cos(RotRad) * System.Math.Sin(RotRad2 + RotRad3) + Joint2PL.StartPoint.X
            Joint3PL.StartPoint.Y = dRobot.jiku(2) * 1000 * System.Math.Sin(RotRad) * System.Math.Sin(RotRad2 + RotRad3) + Joint2PL.StartPoint.Y
            Joint3PL.StartPoint.Z = dRobot.jiku(2) * 1000 * System.Math.Cos(RotRad2 + RotRad3) + Joint2PL.StartPoint.Z

            Dim RotRad4 As Double = DegToRad(m_RealTimeTrajectList(i).Rbt(3))
            ' Link jiku(3) runs perpendicular to the previous link in the same vertical plane. Its
            ' direction (cos a, -sin a) dotted with (sin a, cos a) gives 0.
            Joint4PL.StartPoint.X = dRobot.jiku(3) * 1000 * System.Math.Cos(RotRad) * System.Math.Cos(RotRad2 + RotRad3) + Joint3PL.StartPoint.X
            Joint4PL.StartPoint.Y = dRobot.jiku(3) * 1000 * System.Math.Sin(RotRad) * System.Math.Cos(RotRad2 + RotRad3) + Joint3PL.StartPoint.Y
            Joint4PL.StartPoint.Z = dRobot.jiku(3) * 1000 * System.Math.Sin(-RotRad2 - RotRad3) + Joint3PL.StartPoint.Z
            For J As Integer = 0 To 5
                dRobot.angle(J) = m_RealTimeTrajectList(i).Rbt(J)
            Next
            ' The tool offset is zeroed so that the first Cptob returns the bare flange position
            ' rather than the tool tip.
            dRobot.toolX = 0
            dRobot.toolY = 0
            dRobot.toolZ = 0
            dRobot.toolA = 0
            dRobot.toolB = 0
            dRobot.toolC = 0
            ' After Cptob, X/Y/Z are read as a position in the robot frame and get the same base
            ' offset as the other points.
            dRobot.Cptob()
            Joint5PL.StartPoint.X = dRobot.X * 1000 + BasePL.StartPoint.X
            Joint5PL.StartPoint.Y = dRobot.Y * 1000 + BasePL.StartPoint.Y
            Joint5PL.StartPoint.Z = dRobot.Z * 1000 + BasePL.StartPoint.Z

            ' These direction components are kept before the second Cptob overwrites fax/fay/faz.
            ' No base offset is added to them.
            Dim fOa As Double = dRobot.fax
            Dim fOb As Double = dRobot.fay
            Dim fOc As Double = dRobot.faz

            ' The tool offsets come from the kinematic object in column 0, so the second Cptob
            ' yields the tool point as Joint6.
            dRobot.toolX = g_RobotKinematic(g_CommRobot, 0).toolX
            dRobot.toolY = g_RobotKinematic(g_CommRobot, 0).toolY
            dRobot.toolZ = g_RobotKinematic(g_CommRobot, 0).toolZ
            dRobot.toolA = g_RobotKinematic(g_CommRobot, 0).toolA
            dRobot.toolB = g_RobotKinematic(g_CommRobot, 0).toolB
            dRobot.toolC = g_RobotKinematic(g_CommRobot, 0).toolC
            dRobot.Cptob()
            Joint6PL.StartPoint.X = dRobot.X * 1000 + BasePL.StartPoint.X
            Joint6PL.StartPoint.Y = dRobot.Y * 1000 + BasePL.StartPoint.Y
            Joint6PL.StartPoint.Z = dRobot.Z * 1000 + BasePL.StartPoint.Z


            Dim fOa2 As Double = dRobot.fax
            Dim fOb2 As Double = dRobot.fay
            Dim fOc2 As Double = dRobot.faz

            ' Solves, in X and Y only, for where the line Joint5+k1*(fOa,fOb) meets the line
            ' Joint6-k*(fOa2,fOb2). For example, Joint5=(0,0), dir=(1,0), Joint6=(10,5) and
            ' dir2=(0,1) give k=5 and k1=10, which puts the center at (10,0). fOa must be nonzero
            ' and the two directions must not be parallel in XY, or the Double division gives
            ' Infinity or NaN.
            Dim dLimitPositionK As Double = (-(Joint5PL.StartPoint.Y + fOb * (Joint6PL.StartPoint.X - Joint5PL.StartPoint.X) / fOa) + Joint6PL.StartPoint.Y) / (fOb2 - fOb * fOa2 / fOa)
            Dim dLimitPositionK1 As Double = (Joint6PL.StartPoint.X - (dLimitPositionK * fOa2) - Joint5PL.StartPoint.X) / fOa

            ' The Z of the center follows the Joint5 line at k1. The Z of the Joint6 line is not
            ' used in the solve, so the two lines need not meet in 3D.
            Dim JointCircleCenter As devDept.Eyeshot.Entities.Point = New devDept.Eyeshot.Entities.Point(Point3D.Origin)
            JointCircleCenter.StartPoint.X = Joint5PL.StartPoint.X + dLimitPositionK1 * fOa
            JointCircleCenter.StartPoint.Y = Joint5PL.StartPoint.Y + dLimitPositionK1 * fOb
            JointCircleCenter.StartPoint.Z = Joint5PL.StartPoint.Z + dLimitPositionK1 * fOc

            ' Each point goes through the six positioner axes in order J=0..5, each time turned by
            ' -Posi(J) about that axis's vector and center. Rotations do not commute, so this
            ' order affects the result.
            If WorkAngle.Checked = True Then
                For J As Integer = 0 To 5
                    BasePL.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                    Joint1PL.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                    Joint2PL.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                    Joint3PL.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                    Joint4PL.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                    Joint5PL.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                    Joint6PL.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                    JointCircleCenter.Rotate(DegToRad(-m_RealTimeTrajectList(i).Posi(J)), g_PositionerPosition_vec(0, J), g_PositionerPosition_center(0, J))
                Next
            End If
            ' Seven segments run base→J1→J2→J3→J4→J5→center→J6, and every segment gets identical
            ' styling. The order of these lines sets the slot offsets 0 to 6 used below.
            Dim AxisLines As Line = New Line(BasePL.StartPoint, Joint1PL.StartPoint)
            AxisLines.EntityData = "line_plot"
            AxisLines.LineWeight = 2
            AxisLines.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            AxisLines.Color = Color.Blue
            AxisLines.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            Dim AxisLines2 As Line = New Line(Joint1PL.StartPoint, Joint2PL.StartPoint)
            AxisLines2.EntityData = "line_plot"
            AxisLines2.LineWeight = 2
            AxisLines2.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            AxisLines2.Color = Color.Blue
            AxisLines2.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            Dim AxisLines3 As Line = New Line(Joint2PL.StartPoint, Joint3PL.StartPoint)
            AxisLines3.EntityData = "line_plot"
            AxisLines3.LineWeight = 2
            AxisLines3.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            AxisLines3.Color = Color.Blue
            AxisLines3.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            Dim AxisLines4 As Line = New Line(Joint3PL.StartPoint, Joint4PL.StartPoint)
            AxisLines4.EntityData = "line_plot"
            AxisLines4.LineWeight = 2
            AxisLines4.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            AxisLines4.Color = Color.Blue
            AxisLines4.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            Dim AxisLines5 As Line = New Line(Joint4PL.StartPoint, Joint5PL.StartPoint)
            AxisLines5.EntityData = "line_plot"
            AxisLines5.LineWeight = 2
            AxisLines5.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            AxisLines5.Color = Color.Blue
            AxisLines5.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            Dim AxisLines55 As Line = New Line(Joint5PL.StartPoint, JointCircleCenter.StartPoint)
            AxisLines55.EntityData = "line_plot"
            AxisLines55.LineWeight = 2
            AxisLines55.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            AxisLines55.Color = Color.Blue
            AxisLines55.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            Dim AxisLines556 As Line = New Line(JointCircleCenter.StartPoint, Joint6PL.StartPoint)
            AxisLines556.EntityData = "line_plot"
            AxisLines556.LineWeight = 2
            AxisLines556.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            AxisLines556.Color = Color.Blue
            AxisLines556.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            ' The new lines are appended only when the list is too short for slot i*7+6. For
            ' example, i=2 with Count=14 appends into slots 14 to 20, and i=2 with Count=21
            ' updates them instead. Appending assumes Count equals i*7, so the first visit to each
            ' index must come in increasing order from 0.
            If (i + 1) * 7 > RealTimeAxisLineEntList.Count Then
                frmView.Instance.Model1Ent_Add(AxisLines)
                frmView.Instance.Model1Ent_Add(AxisLines2)
                frmView.Instance.Model1Ent_Add(AxisLines3)
                frmView.Instance.Model1Ent_Add(AxisLines4)
                frmView.Instance.Model1Ent_Add(AxisLines5)
                frmView.Instance.Model1Ent_Add(AxisLines55)
                frmView.Instance.Model1Ent_Add(AxisLines556)
                RealTimeAxisLineEntList.Add(AxisLines)
                RealTimeAxisLineEntList.Add(AxisLines2)
                RealTimeAxisLineEntList.Add(AxisLines3)
                RealTimeAxisLineEntList.Add(AxisLines4)
                RealTimeAxisLineEntList.Add(AxisLines5)
                RealTimeAxisLineEntList.Add(AxisLines55)
                RealTimeAxisLineEntList.Add(AxisLines556)
            Else
                ' The existing entities are reused by copying their endpoints, so no new entities
                ' are added to the view on repeat calls. Visible is set so that a reused line is
                ' shown.
                RealTimeAxisLineEntList(i * 7 + 0).StartPoint = AxisLines.StartPoint
                RealTimeAxisLineEntList(i * 7 + 0).EndPoint = AxisLines.EndPoint
                RealTimeAxisLineEntList(i * 7 + 0).Visible = True
                RealTimeAxisLineEntList(i * 7 + 1).StartPoint = AxisLines2.StartPoint
                RealTimeAxisLineEntList(i * 7 + 1).EndPoint = AxisLines2.EndPoint
                RealTimeAxisLineEntList(i * 7 + 1).Visible = True
                RealTimeAxisLineEntList(i * 7 + 2).StartPoint = AxisLines3.StartPoint
                RealTimeAxisLineEntList(i * 7 + 2).EndPoint = AxisLines3.EndPoint
                RealTimeAxisLineEntList(i * 7 + 2).Visible = True
                RealTimeAxisLineEntList(i * 7 + 3).StartPoint = AxisLines4.StartPoint
                RealTimeAxisLineEntList(i * 7 + 3).EndPoint = AxisLines4.EndPoint
                RealTimeAxisLineEntList(i * 7 + 3).Visible = True
                RealTimeAxisLineEntList(i * 7 + 4).StartPoint = AxisLines5.StartPoint
                RealTimeAxisLineEntList(i * 7 + 4).EndPoint = AxisLines5.EndPoint
                RealTimeAxisLineEntList(i * 7 + 4).Visible = True
                RealTimeAxisLineEntList(i * 7 + 5).StartPoint = AxisLines55.StartPoint
                RealTimeAxisLineEntList(i * 7 + 5).EndPoint = AxisLines55.EndPoint
                RealTimeAxisLineEntList(i * 7 + 5).Visible = True
                RealTimeAxisLineEntList(i * 7 + 6).StartPoint = AxisLines556.StartPoint
                RealTimeAxisLineEntList(i * 7 + 6).EndPoint = AxisLines556.EndPoint
                RealTimeAxisLineEntList(i * 7 + 6).Visible = True

            End If
            ' Only the local reference is cleared. The global kinematic object keeps this sample's
            ' angles and the column-0 tool.
            dRobot = Nothing
        End If
    End Sub
End Class
