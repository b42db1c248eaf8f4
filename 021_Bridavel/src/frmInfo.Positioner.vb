' Keeps a robot's target pose attached to a moving positioner, and jogs the robot along a
' direction vector in response to mouse buttons. refreshCrdntPositioner takes the pose from the
' robot frame to the world frame and then into the frame of the named end-point axis. It then
' writes the requested axis values into the shared global arrays, redraws through animationExe,
' and maps the stored pose back, so the pose moves with the positioner. Both routines share the
' g_RobotKinematic, g_RobotPosition and g_PositionerPosition globals. They copy joint angles into
' g_RobotPosition only when cbtop returns True.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports System.Math

Partial Friend Class frmInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tags which handler stored the pending event, so that TimerForButton can tell Tool events
    ''' apart from the others.
    ''' </summary>
    Private Enum EventKind
        None = 0
        Torch = 1
        Axis = 2
        Dev = 3
        Crdnt = 4
        Tool = 5
    End Enum

    ''' <summary>
    ''' Returns True and keeps the new external and positioner values when cbtop succeeds. Otherwise
    ''' it restores both arrays and returns False.
    ''' </summary>
    Private Function refreshCrdntPositioner(ByVal RNo As Integer, ByRef externalPos As Double(), _
                                            ByRef positionerPos As Double(), ByVal EndPointAxisName As String) As Boolean
        Dim ii As Integer

        Dim PtBackUp As New Point3D, PtTemp As New Point3D, PnTemp As New Point3D
        Dim PoBackUp As New Point3D, PoTemp As New Point3D, PnBackUp As New Point3D
        ' The kinematic position is scaled by 1000 here and divided by 1000 on the way back, so
        ' the frame conversions work in the larger unit.
        PtBackUp.X = g_RobotKinematic(RNo, 1).X * 1000
        PtBackUp.Y = g_RobotKinematic(RNo, 1).Y * 1000
        PtBackUp.Z = g_RobotKinematic(RNo, 1).Z * 1000
        PoBackUp.X = g_RobotKinematic(RNo, 1).a
        PoBackUp.Y = g_RobotKinematic(RNo, 1).b
        PoBackUp.Z = g_RobotKinematic(RNo, 1).c

        ' RF->WF
        PtTemp = posRFtoWF(frmView.Instance.Model1.Blocks, RNo, PtBackUp, frmView.Instance.m_rbtOffsetMatrix(RNo))
        PoTemp = eulRFtoWF(frmView.Instance.Model1.Blocks, RNo, PoBackUp, frmView.Instance.m_rbtOffsetMatrix(RNo))

        ' WF->PF
        PnTemp = posWFtoPF(frmView.Instance.Model1.Blocks, EndPointAxisName, PtTemp)
        PnBackUp = eulWFtoPF(frmView.Instance.Model1.Blocks, EndPointAxisName, PoTemp)

        ' The old values are kept only for the failure branch. On success the requested values
        ' stay in the globals.
        Dim backupPos() As Double = New Double(2) {}
        For ii = 0 To 2
            backupPos(ii) = g_RobotPosition(RNo, ii + 6)
            ' Update 'g_RobotPosition' for calculation
            g_RobotPosition(RNo, ii + 6) = externalPos(ii)
        Next

        Dim backupPP() As Double = New Double(5) {}
        For ii = 0 To 5
            backupPP(ii) = g_PositionerPosition(RNo, ii)
            g_PositionerPosition(RNo, ii) = positionerPos(ii)
        Next

        ' Update Positioner 
        frmView.Instance.animationExe(False, False, False) 'Mod 2019,9,17

        ' PF->WF			
        PtTemp = posPFtoWF(frmView.Instance.Model1.Blocks, EndPointAxisName, PnTemp)
        PoTemp = eulPFtoWF(frmView.Instance.Model1.Blocks, EndPointAxisName, PnBackUp)

        '' WF->RF
        PtBackUp = posWFtoRF(frmView.Instance.Model1.Blocks, RNo, PtTemp, frmView.Instance.m_rbtOffsetMatrix(RNo))
        PoBackUp = eulWFtoRF(frmView.Instance.Model1.Blocks, RNo, PoTemp, frmView.Instance.m_rbtOffsetMatrix(RNo))

        ' With tool option 1 only the position follows the positioner and the orientation is kept.
        ' With option 2 both follow. With neither checked, the kinematic pose is left unchanged,
        ' but cbtop is still evaluated.
        If _rdoTool_1.Checked Then
            g_RobotKinematic(RNo, 1).X = PtBackUp.X / 1000
            g_RobotKinematic(RNo, 1).Y = PtBackUp.Y / 1000
            g_RobotKinematic(RNo, 1).Z = PtBackUp.Z / 1000
        ElseIf _rdoTool_2.Checked Then
            g_RobotKinematic(RNo, 1).X = PtBackUp.X / 1000
            g_RobotKinematic(RNo, 1).Y = PtBackUp.Y / 1000
            g_RobotKinematic(RNo, 1).Z = PtBackUp.Z / 1000
            g_RobotKinematic(RNo, 1).a = PoBackUp.X
            g_RobotKinematic(RNo, 1).b = PoBackUp.Y
            g_RobotKinematic(RNo, 1).c = PoBackUp.Z
        End If

        If g_RobotKinematic(RNo, 1).cbtop Then
            ' Only collision check is passed, then udpate.
            For ii = 0 To 5
                g_RobotPosition(RNo, ii) = g_RobotKinematic(RNo, 1).angle(ii)
            Next ii
            Return True
        Else
            For ii = 0 To 2
                g_RobotPosition(RNo, ii + 6) = backupPos(ii)
            Next

            For ii = 0 To 5
                g_PositionerPosition(RNo, ii) = backupPP(ii)
            Next
            Return False

        End If

    End Function

    ' SSM-2020-0549 2020,07,20 ->
    Private Sub udTool_Change(sender As Object, e As MouseEventArgs) Handles _txtCrdntBtnL_Tool.MouseDown, _txtCrdntBtnR_Tool.MouseDown
        Dim bUpdate As Boolean
        'UPGRADE_NOTE: Str se actualizó a Str_Renamed. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim Str_Renamed As Short
        Dim ii As Integer

        ' MouseButtons.Left is &H100000 and gives 1 here. Right (&H200000) gives 2, which leaves
        ' bit 1 clear for the test below.
        Str_Renamed = e.Button \ &H100000

        If m_bInit Then Exit Sub


        ' increased value of angle
        Dim direction As Integer
        ' direction stays 0 for any other sender, which leaves the coordinates unchanged.
        If sender Is _txtCrdntBtnR_Tool Then
            direction = 1
        ElseIf sender Is _txtCrdntBtnL_Tool Then
            direction = -1
        End If

        Dim nRepeat As Integer

        Dim bTracking As Boolean
        ' ControlArray -> Control
        Dim ctrl As System.Windows.Forms.Control = CType(sender, System.Windows.Forms.Control)
        bTracking = frmSetting.GetMouseStatus(CType(sender, System.Windows.Forms.Control))

        If bTracking Then 'Vrlable TRUE when MOUSE_BUTTON_d is already pressed.


            If g_RobotKinematic(g_CommRobot, 1) IsNot Nothing Then
                With g_RobotKinematic(g_CommRobot, 1)

                    ' The kinematic angles are loaded from the current joint positions before
                    ' Cptob, so the fa vector reflects the robot's present pose.
                    For nRepeat = 0 To 5
                        .angle(nRepeat) = g_RobotPosition(g_CommRobot, nRepeat)
                    Next
                    .Cptob()

                    'diectional Kuka_To_WF
                    Dim tVector As New Vector3D
                    tVector.X = g_RobotKinematic(g_CommRobot, 1).fax
                    tVector.Y = g_RobotKinematic(g_CommRobot, 1).fay
                    tVector.Z = g_RobotKinematic(g_CommRobot, 1).faz
                    tVector.Normalize()

                    ' Each step moves opposite to the normalized vector for the right button.
                    ' Example: a text value of 500, direction 1, tVector.X 1 and m_XYZSpeed 10
                    ' give (500 − 10) / 1000 = 0.49.
                    .X = (CType(txtCrdnt(0).Text, Single) - direction * tVector.X * m_XYZSpeed) / 1000
                    .Y = (CType(txtCrdnt(1).Text, Single) - direction * tVector.Y * m_XYZSpeed) / 1000
                    .Z = (CType(txtCrdnt(2).Text, Single) - direction * tVector.Z * m_XYZSpeed) / 1000

                    bUpdate = .Cbtop
                    If bUpdate Then
                        For ii = 0 To 5
                            g_RobotPosition(g_CommRobot, ii) = .angle(ii)
                        Next ii

                        frmView.Instance.animationExe(True, True, False)

                    End If
                End With
            End If

            ' The sender and arguments are stored so the timer handler can replay this event. The
            ' early exit skips the sendAxis branch while tracking.
            If bTracking Then
                m_eventKind = EventKind.Tool
                m_eventSender = sender
                m_eventArgs = e
                TimerForButton.Enabled = True
                Exit Sub
            End If
        End If



        ' increased value of angle
        If Str_Renamed And &H1 Then
            ' The control is disabled around sendAxis so that it does not take another click while
            ' the axis values are being sent.
            sender.Enabled = False
            sendAxis()
            sender.Enabled = True
        End If


    End Sub
End Class
