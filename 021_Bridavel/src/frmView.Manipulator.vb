' Places the Eyeshot ObjectManipulator on the robot selected by g_CommRobot and turns its drags
' into new robot or axis positions. OMP_Switch sets the gizmo's orientation, visible handles,
' snapping step and arrow colours from m_OMPMode. Every oriented mode starts from the same product
' of getOffsetSouchiMatrix and m_rbtOffsetMatrix. OMP_Robot moves the tool point of
' g_RobotKinematic(g_CommRobot, 1) to the gizmo translation while external axes 6 to 8 stay put,
' and OMP_Axis does the reverse, moving those axes so the unchanged tool point lands on the gizmo.
' Their formulas are inverses: (translation minus axis) / 1000 for the tool, and translation minus
' tool × 1000 for the axes.
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry


Partial Public Class frmView
    Inherits Form

    ''' <summary>
    ''' Each visible mode puts the gizmo origin at X, Y, Z, and the modes differ only in rotation
    ''' and handles. Every mode gives ArrowColorX its own colour (DarkRed, Aqua, Red, Black, Gray),
    ''' so comparing that one colour shows whether the mode changed. Only then are the arrows
    ''' recoloured and CompileUserInterfaceElements rerun.
    ''' </summary>
    Private Sub OMP_Switch(X As Double, Y As Double, Z As Double)

        If m_OMPMode = 0 Then
            ''OMPを削除
            Model1.ObjectManipulator.Visible = False
        ElseIf m_OMPMode = 2 Then
            Model1.ObjectManipulator.Visible = True

            Dim oriOmpTrans As New Transformation(1)
            oriOmpTrans = Model1.ObjectManipulator.Transformation.Clone

            '===============================================================
            '選択ロボットの開先方向取得（先端処理）

            '==========================================================
            'ロボットの開先方向取得（ワールド座標）


            Dim roboVec As New Vector3D
            ' The tool's approach direction comes from the kinematic object as fax, fay, faz and
            ' is then carried into world space by the same matrix that orients the gizmo.
            roboVec.X = g_RobotKinematic(g_CommRobot, 1).fax
            roboVec.Y = g_RobotKinematic(g_CommRobot, 1).fay
            roboVec.Z = g_RobotKinematic(g_CommRobot, 1).faz

            Dim OffSetMatrix As New Transformation(1)

            OffSetMatrix = m_rbtOffsetMatrix(g_CommRobot).Clone

            Dim offMatrix As New Transformation(1)
            offMatrix = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
            Dim nestAfterMatrix As New Transformation(1)

            ' Combined placement: with the translation in column 3, OffSetMatrix acts first and
            ' offMatrix second. Modes 2, 3 and 1/4/5 each build this same product, so changing the
            ' order in only one mode would make the gizmos disagree.
            nestAfterMatrix = offMatrix * OffSetMatrix

            roboVec.TransformBy(nestAfterMatrix)

            ' The robot's local Z axis in world space, normalised so that the dot product below is
            ' a true projection length.
            Dim rvec As New Vector3D(0, 0, 1)               'ロボットの開先取得
            rvec.TransformBy(nestAfterMatrix)
            rvec.Normalize()

            Dim rdotU As Double '内積
            rdotU = roboVec.X * rvec.X + roboVec.Y * rvec.Y + roboVec.Z * rvec.Z

            ' Removes the part of the approach direction along local Z, flattening it into the
            ' robot's XY plane. Example: roboVec (1, 0, 1) with rvec (0, 0, 1) gives a dot product
            ' of 1 and a projection of (1, 0, 0).
            Dim rprjU As New Vector3D(roboVec.X - rdotU * rvec.X,
                                      roboVec.Y - rdotU * rvec.Y,
                                      roboVec.Z - rdotU * rvec.Z)                       '先端対地ベクトル
            ' An approach direction parallel to local Z leaves a near-zero projection that cannot
            ' be normalised, so the robot's local X is used instead.
            If rprjU.Length < 0.000000001 Then
                rprjU = New Vector3D(1, 0, 0)
                rprjU.TransformBy(nestAfterMatrix)
            End If

            rprjU.Normalize()

            Dim rrotMatT As New Transformation(1)
            Dim R1 As New Transformation(1)
            Dim R3 As New Transformation(1)

            ' R1 turns world X onto the flattened direction about the point X, Y, Z. R3, applied
            ' after it, spins 180 degrees about that direction, so gizmo X still points along it
            ' while gizmo Y and Z are flipped.
            R1.Rotation(New Vector3D(1, 0, 0), rprjU, New Point3D(X, Y, Z))

            R3.Rotation(devDept.Geometry.Utility.DegToRad(180), rprjU, New Point3D(X, Y, Z))

            rrotMatT = R3 * R1

            Model1.ObjectManipulator.Transformation = rrotMatT.Clone

            ' A rotation about X, Y, Z keeps that point fixed but moves the origin elsewhere, so
            ' the fourth column is overwritten to put the gizmo origin at X, Y, Z.
            Model1.ObjectManipulator.Transformation.Matrix(0, 3) = X
            Model1.ObjectManipulator.Transformation.Matrix(1, 3) = Y
            Model1.ObjectManipulator.Transformation.Matrix(2, 3) = Z

            ' Mode 2 offers translation along gizmo Y and Z and hides rotation about Z.
            Model1.ObjectManipulator.TranslateY.Visible = True
            Model1.ObjectManipulator.TranslateZ.Visible = True
            Model1.ObjectManipulator.RotateZ.Visible = False

            ' The Ctrl key is read at the moment this runs. If it is held, drags snap to
            ' g_RegData.RemoteVMove; otherwise the step is reset to 0.
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                Model1.ObjectManipulator.TranslationStep = CSng(g_RegData.RemoteVMove)
            Else
                Model1.ObjectManipulator.TranslationStep = 0
            End If


            If Model1.ObjectManipulator.ArrowColorX <> Color.DarkRed Then
                Model1.ObjectManipulator.ArrowColorX = Color.DarkRed
                Model1.ObjectManipulator.ArrowColorY = Color.Green
                Model1.ObjectManipulator.ArrowColorZ = Color.Blue
                Model1.CompileUserInterfaceElements()

            End If

        ElseIf m_OMPMode = 3 Then
            Model1.ObjectManipulator.Visible = True

            Dim oriOmpTrans As New Transformation(1)
            oriOmpTrans = Model1.ObjectManipulator.Transformation.Clone

            '===============================================================
            '選択ロボットの開先方向取得（先端処理）

            '==========================================================
            'ロボットの開先方向取得（ワールド座標）


            Dim roboVec As New Vector3D
            roboVec.X = g_RobotKinematic(g_CommRobot, 1).fax
            roboVec.Y = g_RobotKinematic(g_CommRobot, 1).fay
            roboVec.Z = g_RobotKinematic(g_CommRobot, 1).faz

            Dim OffSetMatrix As New Transformation(1)

            OffSetMatrix = m_rbtOffsetMatrix(g_CommRobot).Clone

            Dim offMatrix As New Transformation(1)
            offMatrix = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
            Dim nestAfterMatrix As New Transformation(1)

            nestAfterMatrix = offMatrix * OffSetMatrix

            roboVec.TransformBy(nestAfterMatrix)

            Dim R1 As New Transformation(1)

            ' Mode 3 aligns gizmo X with the full approach direction, not its flattened
            ' projection, and hides Y and Z translation and Z rotation.
            R1.Rotation(New Vector3D(1, 0, 0), roboVec, New Point3D(X, Y, Z))

            Model1.ObjectManipulator.Transformation = R1.Clone

            Model1.ObjectManipulator.Transformation.Matrix(0, 3) = X
            Model1.ObjectManipulator.Transformation.Matrix(1, 3) = Y
            Model1.ObjectManipulator.Transformation.Matrix(2, 3) = Z

            Model1.ObjectManipulator.TranslateY.Visible = False
            Model1.ObjectManipulator.TranslateZ.Visible = False
            Model1.ObjectManipulator.RotateZ.Visible = False

            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                Model1.ObjectManipulator.TranslationStep = CSng(g_RegData.RemoteVMove)
            Else
                Model1.ObjectManipulator.TranslationStep = 0
            End If

            ' Only the X arrow is recoloured here, so Y and Z keep the colours the previous mode
            ' left.
            If Model1.ObjectManipulator.ArrowColorX <> Color.Aqua Then
                Model1.ObjectManipulator.ArrowColorX = Color.Aqua
                Model1.CompileUserInterfaceElements()
            End If

        ElseIf m_OMPMode = 1 Or m_OMPMode = 4 Or m_OMPMode = 5 Then
            Model1.ObjectManipulator.Visible = True

            Model1.ObjectManipulator.Transformation = New Transformation(1)

            Dim toolTrans As New Transformation(1)

            '==========================================================
            '選択ロボットの姿勢を計算、表示 20220126 

            Dim OffSetMatrix As New Transformation(1)

            OffSetMatrix = m_rbtOffsetMatrix(g_CommRobot).Clone

            Dim offMatrix As New Transformation(1)
            offMatrix = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
            Dim nestAfterMatrix As New Transformation(1)

            nestAfterMatrix = offMatrix * OffSetMatrix

            ' Copies only the 3x3 rotation block of the combined offset matrix. The translation is
            ' replaced by X, Y, Z and the bottom row is reset to 0, 0, 0, 1.
            For i = 0 To 2
                For j = 0 To 2

                    toolTrans.Matrix(i, j) = nestAfterMatrix.Matrix(i, j)

                Next
            Next

            toolTrans.Matrix(3, 0) = 0
            toolTrans.Matrix(3, 1) = 0
            toolTrans.Matrix(3, 2) = 0
            toolTrans.Matrix(3, 3) = 1
            toolTrans.Matrix(0, 3) = X
            toolTrans.Matrix(1, 3) = Y
            toolTrans.Matrix(2, 3) = Z

            Model1.ObjectManipulator.Transformation = toolTrans.Clone

            Model1.ObjectManipulator.Transformation.Matrix(0, 3) = X
            Model1.ObjectManipulator.Transformation.Matrix(1, 3) = Y
            Model1.ObjectManipulator.Transformation.Matrix(2, 3) = Z

            ' Modes 1, 4 and 5 show all three translations and Z rotation, and differ only in the
            ' arrow colours set below.
            Model1.ObjectManipulator.TranslateX.Visible = True
            Model1.ObjectManipulator.TranslateY.Visible = True
            Model1.ObjectManipulator.TranslateZ.Visible = True
            Model1.ObjectManipulator.RotateZ.Visible = True

            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                Model1.ObjectManipulator.TranslationStep = CSng(g_RegData.RemoteVMove)
            Else
                Model1.ObjectManipulator.TranslationStep = 0
            End If


            If m_OMPMode = 1 Then
                If Model1.ObjectManipulator.ArrowColorX <> Color.Red Then
                    Model1.ObjectManipulator.ArrowColorX = Color.Red
                    Model1.ObjectManipulator.ArrowColorY = Color.Green
                    Model1.ObjectManipulator.ArrowColorZ = Color.Blue
                    Model1.CompileUserInterfaceElements()

                End If
            ElseIf m_OMPMode = 4 Then
                If Model1.ObjectManipulator.ArrowColorX <> Color.Black Then

                    Model1.ObjectManipulator.ArrowColorX = Color.Black
                    Model1.ObjectManipulator.ArrowColorY = Color.Black
                    Model1.ObjectManipulator.ArrowColorZ = Color.Black
                    Model1.CompileUserInterfaceElements()

                End If
            ElseIf m_OMPMode = 5 Then
                If Model1.ObjectManipulator.ArrowColorX <> Color.Gray Then

                    Model1.ObjectManipulator.ArrowColorX = Color.Gray
                    Model1.ObjectManipulator.ArrowColorY = Color.Gray
                    Model1.ObjectManipulator.ArrowColorZ = Color.Gray
                    Model1.CompileUserInterfaceElements()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves the tool point to the gizmo translation one coordinate at a time. Each coordinate is
    ''' measured from external axes 6 and 7, and from axis 8 unless that axis points downward (vec.Z
    ''' &lt; 0). Example: translation X 1500 with axis 6 at 500 gives robo.X = 1.0. cbtop is read
    ''' after each coordinate is set; a single False restores all three previous coordinates and
    ''' calls cbtop once more.
    ''' </summary>
    Private Sub OMP_Robot(trans As Transformation, isTorch As Boolean)

        '液晶のロボットの先端ポイントマニュピュレータ

        Dim sb As New Stopwatch

        Dim x As Double
        Dim tgt_position2 As New Point3D
        Dim currenty As Boolean

        '移動先の指令座標系
        'X軸

        Dim robo As Object

        robo = g_RobotKinematic(g_CommRobot, 1)

        currenty = False

        x = trans.Matrix(0, 3) / 1000 - g_RobotPosition(g_CommRobot, 6) / 1000

        ' Saves the previous coordinate before overwriting it, for the restore below.
        tgt_position2.X = robo.x
        robo.X = x
        ' This is a late-bound call on Object. A False result on any axis marks the whole move as
        ' failed, yet the remaining axes are still set and checked.
        If robo.cbtop = False Then currenty = True

        'Y軸
        x = trans.Matrix(1, 3) / 1000 - g_RobotPosition(g_CommRobot, 7) / 1000

        tgt_position2.Y = robo.y
        robo.Y = x
        If robo.cbtop = False Then currenty = True

        'Z軸
        If g_RobotAttribute(g_CommRobot, 8).vec.Z < 0 Then
            ' When axis 8 points downward, the Z target is taken as absolute, without subtracting
            ' that axis.
            x = trans.Matrix(2, 3) / 1000
        Else
            x = trans.Matrix(2, 3) / 1000 - g_RobotPosition(g_CommRobot, 8) / 1000
        End If

        tgt_position2.Z = robo.z
        robo.Z = x
        If robo.cbtop = False Then currenty = True

        If currenty Then
            robo.x = tgt_position2.X
            robo.y = tgt_position2.Y
            robo.z = tgt_position2.Z
            ' cbtop is called again on the restored coordinates, so the kinematic object ends with
            ' the state it had before the move.
            robo.cbtop()
        End If

        robo = Nothing

    End Sub

    ''' <summary>
    ''' Reverse of OMP_Robot: the tool coordinates of robo stay fixed, and external axes 6, 7 and 8
    ''' are set to the gizmo translation minus the tool coordinate × 1000.
    ''' </summary>
    Private Sub OMP_Axis(trans As Transformation)

        '回転軸ポジショナの表示
        '何軸目が回転しているのかをつかむ必要がある

        Dim robo As Object
        Dim x As Double
        Dim y As Double
        Dim z As Double

        robo = g_RobotKinematic(g_CommRobot, 1)

        'X
        x = trans.Matrix(0, 3) - robo.X * 1000
        'Y
        y = trans.Matrix(1, 3) - robo.Y * 1000
        'Z
        If g_RobotAttribute(g_CommRobot, 8).vec.Z < 0 Then
            ' With axis 8 pointing downward, the offset from the tool is subtracted from that
            ' axis's current position. Example: position 300, translation Z 1200 and robo.Z 1.0
            ' give 300 − 200 = 100.
            z = g_RobotPosition(g_CommRobot, 8) - (trans.Matrix(2, 3) - robo.Z * 1000)
        Else

            z = trans.Matrix(2, 3) - robo.Z * 1000
        End If

        'X軸
        If g_RobotAttribute(g_CommRobot, 6).existAxis Then
            ' VB evaluates And before Or, so the middle test reads (min <= x And max >= x) Or (min
            ' = 0 And max = 0), and both limits 0 counts as no limit. Otherwise the value is
            ' clamped: min 0, max 2000 and x 2500 store 2000.
            If g_RobotAttribute(g_CommRobot, 6).limitCheck = False Then
                g_RobotPosition(g_CommRobot, 6) = x
            ElseIf g_RobotAttribute(g_CommRobot, 6).min <= x And g_RobotAttribute(g_CommRobot, 6).max >= x Or
                        g_RobotAttribute(g_CommRobot, 6).max = 0 And g_RobotAttribute(g_CommRobot, 6).min = 0 Then
                g_RobotPosition(g_CommRobot, 6) = x
            ElseIf g_RobotAttribute(g_CommRobot, 6).min >= x Then
                g_RobotPosition(g_CommRobot, 6) = g_RobotAttribute(g_CommRobot, 6).min
            ElseIf g_RobotAttribute(g_CommRobot, 6).max <= x Then
                g_RobotPosition(g_CommRobot, 6) = g_RobotAttribute(g_CommRobot, 6).max
            End If
        End If

        'Y軸
        If g_RobotAttribute(g_CommRobot, 7).existAxis Then
            If g_RobotAttribute(g_CommRobot, 7).limitCheck = False Then
                g_RobotPosition(g_CommRobot, 7) = y
            ElseIf g_RobotAttribute(g_CommRobot, 7).min <= y And g_RobotAttribute(g_CommRobot, 7).max >= y Or
                        g_RobotAttribute(g_CommRobot, 7).max = 0 And g_RobotAttribute(g_CommRobot, 7).min = 0 Then
                g_RobotPosition(g_CommRobot, 7) = y
            ElseIf g_RobotAttribute(g_CommRobot, 7).min >= y Then
                g_RobotPosition(g_CommRobot, 7) = g_RobotAttribute(g_CommRobot, 7).min
            ElseIf g_RobotAttribute(g_CommRobot, 7).max <= y Then
                g_RobotPosition(g_CommRobot, 7) = g_RobotAttribute(g_CommRobot, 7).max
            End If

        End If

        'Z軸
        If g_RobotAttribute(g_CommRobot, 8).existAxis Then
            If g_RobotAttribute(g_CommRobot, 8).limitCheck = False Then
                g_RobotPosition(g_CommRobot, 8) = z
            ElseIf g_RobotAttribute(g_CommRobot, 8).min <= z And g_RobotAttribute(g_CommRobot, 8).max >= z Or
                        g_RobotAttribute(g_CommRobot, 8).max = 0 And g_RobotAttribute(g_CommRobot, 8).min = 0 Then
                g_RobotPosition(g_CommRobot, 8) = z
            ElseIf g_RobotAttribute(g_CommRobot, 8).min >= z Then
                g_RobotPosition(g_CommRobot, 8) = g_RobotAttribute(g_CommRobot, 8).min
            ElseIf g_RobotAttribute(g_CommRobot, 8).max <= z Then
                g_RobotPosition(g_CommRobot, 8) = g_RobotAttribute(g_CommRobot, 8).max
            End If

        Else
            ' Without axis 8, z goes to the first positioner that slides and whose vec.Z equals
            ' exactly 0.99. It is added to that positioner's current position, not assigned, and
            ' if no positioner matches, nothing moves.
            For i As Integer = 0 To 5
                If g_PositionerAttribute(g_CommRobot, i).slide = True Then
                    If g_PositionerAttribute(g_CommRobot, i).vec.Z = 0.99 Then
                        g_PositionerPosition(g_CommRobot, i) = g_PositionerPosition(g_CommRobot, i) + z
                        Exit For
                    End If
                End If
            Next
        End If

        robo = Nothing

    End Sub

End Class
