' Jog handlers for the info form turn radio buttons, step buttons and text boxes into edits of
' shared global position arrays for the robot selected by g_CommRobot, for external devices and
' for the torch orientation. Each edit path parses a text box and applies limits where it has
' them. It then writes the value into g_RobotPosition, g_PositionerPosition or g_DevicePosition,
' reformats the box and asks frmView to redraw through animationExe. Axis values committed by
' Enter or a left-button step go on to the robot link through sendAxis, while device values only
' update the view. The speed radio groups set the step sizes m_AxisSpeed, m_DevSpeed and
' m_XYZSpeed, which the step handlers read on each click.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Partial Friend Class frmInfo
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Re-aims the robot tool from the two angle boxes txtTorch(0) and txtTorch(1), in degrees,
	''' relative to the bisector of the two joint-mark directions, then re-solves the current
	''' robot's joint angles. Returns True only when the robot position is read and the inverse
	''' solution succeeds. Otherwise it returns False and leaves g_RobotPosition unchanged.
	''' </summary>
	Private Function refreshTorch() As Boolean
        Dim bRtn As Boolean
        Dim Index As Short
        Dim r_Val(1) As Single
        For Index = 0 To 1
            ' formatTextVal runs before IsNumeric, so the parse sees the reformatted text. A
            ' non-numeric box leaves its r_Val at 0, which means no rotation for that angle.
            formatTextVal(2, txtTorch(Index))
            If IsNumeric(txtTorch(Index).Text) Then
                r_Val(Index) = CSng(txtTorch(Index).Text)
            End If
            txtTorch(Index).BackColor = System.Drawing.SystemColors.Window
        Next Index

        Dim point As Point3D = Point3D.Origin
        Dim vector1 As New Vector3D(0.0, 0.0, 0.0)
        Dim vector2 As New Vector3D(0.0, 0.0, 0.0)
        Dim vector3 As New Vector3D(0.0, 0.0, 0.0)
        ' Only the direction that JointMarkPosiGet puts in vector1 is kept, negated, for mark 0
        ' and then mark 1. vector2 and vector3 therefore point opposite to the mark directions.
        frmView.Instance.JointMarkPosiGet(0, point, vector1)
        vector2.X = -vector1.X
        vector2.Y = -vector1.Y
        vector2.Z = -vector1.Z
        frmView.Instance.JointMarkPosiGet(1, point, vector1)
        vector3.X = -vector1.X
        vector3.Y = -vector1.Y
        vector3.Z = -vector1.Z
        Dim transformation As New Transformation(1.0)
        ' Cloning gives the product and its Invert below copies to work on, rather than the
        ' matrices frmView holds.
        transformation = CType(frmView.Instance.m_rbtOffsetMatrix(CInt(g_CommRobot)).Clone, Transformation)
        Dim transformation2 As New Transformation(1.0)
        transformation2 = CType(frmView.Instance.getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone, Transformation)
        Dim transformation3 As New Transformation(1.0)
        ' The inverse of getOffsetSouchiMatrix times the robot offset carries the two view-space
        ' directions back through both offsets.
        transformation3 = CType(transformation2 * transformation, Transformation)
        transformation3.Invert()
        vector2.TransformBy(transformation3)
        vector3.TransformBy(transformation3)
        ' vector4 = v2×v3 is the normal of the plane the two directions span, vector5 is their
        ' normalized bisector, and start lies in that plane, perpendicular to the bisector.
        ' Example: v2=(1,0,0) and v3=(0,1,0) give vector4=(0,0,1), bisector (0.707,0.707,0) and
        ' start=(0,0,1)×(1,1,0)=(-1,1,0). Parallel directions make both cross products zero.
        Dim start As Vector3D = Vector3D.Cross(Vector3D.Cross(vector2, vector3), vector2 + vector3)
        Dim vector4 As Vector3D = Vector3D.Cross(vector2, vector3)
        Dim vector5 As Vector3D = vector2 + vector3
        vector5.Normalize()
        Dim transformation4 As New Transformation()
        ' r_Val(0) tilts the bisector about the in-plane axis start, out of the plane. r_Val(1) is
        ' then applied negated about the plane normal and swings it within the plane. The tilt
        ' runs first. Example: 10 gives DegToRad = 0.1745 rad.
        transformation4.Rotation(Utility.DegToRad(CDbl(r_Val(0))), start)
        Dim transformation5 As New Transformation()
        transformation5.Rotation(-Utility.DegToRad(CDbl(r_Val(1))), vector4)
        vector5.TransformBy(transformation4)
        vector5.TransformBy(transformation5)
        Dim commRemote As CCommRemote = g_CommRemote(CInt(g_CommRobot))
        Dim r_X As Boolean = False
        ' Nothing below runs unless GetRobotPosition succeeds; bRtn then stays False.
        ' SaveUndoPosition records the pose before any angle is changed.
        If commRemote.GetRobotPosition(r_X) Then
            g_CommRemote(CInt(g_CommRobot)).SaveUndoPosition()
            ' The kinematic slot (robot, 0) is loaded with the six current joint angles. Cptob
            ' then fills the orientation components fnx to fay that are read next.
            With g_RobotKinematic(CInt(g_CommRobot), 0)
                For Index = 0 To 5
                    .angle(Index) = g_RobotPosition(CInt(g_CommRobot), CInt(Index))
                Next Index
                .Cptob()
                Dim nvector(2) As Vector3D
                ' Y and Z are swapped, so the components go in (x, z, y) order. vector5 is swapped
                ' the same way into iVector, which puts both in one axis order for GetEuler.
                nvector(0) = New Vector3D(.fnx, .fnz, .fny)
                nvector(1) = New Vector3D(.fox, .foz, .foy)
                nvector(2) = New Vector3D(.fax, .faz, .fay)
                Dim iVector As Vector3D = New Vector3D(vector5.X, vector5.Z, vector5.Y)
                Dim FnVct(2) As Vector3D
                Dim AToC(2) As Single
                ' GetEuler takes the current three vectors and the new direction and returns three
                ' angles in AToC, which become A, B and C for the inverse solution.
                Call GetEuler(nvector, iVector, FnVct, AToC)
                .A = AToC(0)
                .B = AToC(1)
                .C = AToC(2)
                ' When Cbtop(True) fails, sp is toggled within its even/odd pair and the solve is
                ' retried once. For example, sp=2 becomes 3 and sp=5 becomes 4. The toggled sp
                ' stays set whether or not the retry succeeds.
                Dim bOk As Boolean = .Cbtop(True)
                If Not bOk Then
                    If .sp Mod 2 = 0 Then
                        .sp += 1
                    Else
                        .sp -= 1
                    End If
                    bOk = .Cbtop(True)
                End If
                If bOk Then
                    ' Only a successful solution is copied back, as Single, into g_RobotPosition,
                    ' and only then does the view redraw.
                    For Index = 0 To 5
                        g_RobotPosition(CInt(g_CommRobot), CInt(Index)) = CSng(.angle(Index))
                    Next Index
                    bRtn = True
                    frmView.Instance.animationExe(True, True, False)
                Else
                    bRtn = False
                End If
            End With
        End If
        Return bRtn
    End Function
	
	''' <summary>
	''' Selects the operated robot. The number comes from the control-name suffix, for example
	''' "_optRobot_2" gives 2, so control names must keep that pattern. Checking optRAxis(No) runs
	''' its handler, which checks optRobot(No) again. That button is already checked, so no further
	''' CheckedChanged fires and the mutual update stops.
	''' </summary>
	Private Sub optRobot_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optRobot_0.CheckedChanged, _optRobot_1.CheckedChanged, _optRobot_2.CheckedChanged, _optRobot_3.CheckedChanged
		' CheckedChanged also fires for the button being unchecked, so only the newly checked one
		' acts.
		If eventSender.Checked Then
			Dim No As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_optRobot_".Length))
			optRAxis(No).Checked = True
			optRCrdnt(No).Checked = True
            ' g_CommRobot is set after the sibling groups are synced. Every later jog reads it to
            ' pick this robot's slice of the global arrays.
            g_CommRobot = No
            If frmWireExt.Instance.Visible Then
                frmWireExt.Instance.UpdateOperateRobotNo()
            End If
            If frmView.Instance.Visible Then
                frmView.Instance.Activate()
            End If
		End If
	End Sub

    ''' <summary>
    ''' Sets the per-click step of all 15 axes from the chosen speed.
    ''' </summary>
    Private Sub optSpeed1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optSpeed1_0.CheckedChanged, _optSpeed1_1.CheckedChanged, _optSpeed1_2.CheckedChanged
	Dim Index As Short
	
	Dim wkS1 As Single
	If eventSender.Checked Then
		Select Case Short.Parse(CType(eventSender, Control).Name.Substring("_optSpeed1_".Length))
			Case 0 '低速
				wkS1 = 0.5
			Case 1 'ノーマル
				wkS1 = 1
			Case 2 '高速
				wkS1 = 5
		End Select
		' Example: with m_FrameRate = 10 and normal speed the base is 0.1, giving steps of 10 for
		' axes 0–5, 100 for 6–8 and 10 for 9–14. Low speed gives 5, 50 and 5. With m_FrameRate =
		' 200 and low speed, 0.0025×100 = 0.25 is raised to the floor of 1.
		wkS1 = wkS1 / m_FrameRate
		Dim wkS2 As Single
		wkS2 = 100 * wkS1 '#1～6
		If wkS2 < 1 Then wkS2 = 1
		For Index = 0 To 5
			m_AxisSpeed(Index) = wkS2
		Next Index 
		wkS2 = 1000 * wkS1 ' #7～9
		If wkS2 < 1 Then wkS2 = 1
		For Index = 6 To 8
			m_AxisSpeed(Index) = wkS2
		Next Index 
		wkS2 = 100 * wkS1 ' #10～15
		If wkS2 < 1 Then wkS2 = 1
		For Index = 9 To 14
			m_AxisSpeed(Index) = wkS2
		Next Index 
        If frmView.Instance.Visible Then
            frmView.Instance.Activate()
        End If
    End If
	End Sub
	
	Private Sub optRAxis_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optRAxis_0.CheckedChanged, _optRAxis_1.CheckedChanged, _optRAxis_2.CheckedChanged, _optRAxis_3.CheckedChanged
		If eventSender.Checked Then
			Dim No As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_optRAxis_".Length))
			optRobot(No).Checked = True
			optRCrdnt(No).Checked = True
		End If
	End Sub
	
	''' <summary>
	''' Step buttons for the 15 axes: L subtracts m_AxisSpeed(Index) from the box value and R adds
	''' it.
	''' </summary>
	Private Sub udAxis_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _txtAxisBtnL_0.MouseDown, _txtAxisBtnR_0.MouseDown, _txtAxisBtnL_1.MouseDown, _txtAxisBtnR_1.MouseDown, _txtAxisBtnL_2.MouseDown, _txtAxisBtnR_2.MouseDown, _txtAxisBtnL_3.MouseDown, _txtAxisBtnR_3.MouseDown, _txtAxisBtnL_4.MouseDown, _txtAxisBtnR_4.MouseDown, _txtAxisBtnL_5.MouseDown, _txtAxisBtnR_5.MouseDown, _txtAxisBtnL_6.MouseDown, _txtAxisBtnR_6.MouseDown, _txtAxisBtnL_7.MouseDown, _txtAxisBtnR_7.MouseDown, _txtAxisBtnL_8.MouseDown, _txtAxisBtnR_8.MouseDown, _txtAxisBtnL_9.MouseDown, _txtAxisBtnR_9.MouseDown, _txtAxisBtnL_10.MouseDown, _txtAxisBtnR_10.MouseDown, _txtAxisBtnL_11.MouseDown, _txtAxisBtnR_11.MouseDown, _txtAxisBtnL_12.MouseDown, _txtAxisBtnR_12.MouseDown, _txtAxisBtnL_13.MouseDown, _txtAxisBtnR_13.MouseDown, _txtAxisBtnL_14.MouseDown, _txtAxisBtnR_14.MouseDown
		' MouseButtons flags are shifted down: Left (&H100000) becomes 1, Right 2 and Middle 4.
		' The (midbtn And 1) test below is therefore true only when the left button is part of the
		' press.
		Dim midbtn As Short = (eventArgs.Button \ &H100000)
		Dim inc As Single
		Dim Index As Short
		
		' Clicks are ignored while m_bInit is set.
		If m_bInit Then Exit Sub
		' Every control in the Handles list has a branch here, so each one maps Index to 0–14 and
		' inc to ±1.
		Index = -1
		If eventSender Is _txtAxisBtnL_0 Then
			Index = 0
			inc = -1
		ElseIf eventSender Is _txtAxisBtnR_0 Then 
			Index = 0
			inc = 1
		ElseIf eventSender Is _txtAxisBtnL_1 Then 
			Index = 1
			inc = -1
		ElseIf eventSender Is _txtAxisBtnR_1 Then 
			Index = 1
			inc = 1
		ElseIf eventSender Is _txtAxisBtnL_2 Then 
			Index = 2
			inc = -1
		ElseIf eventSender Is _txtAxisBtnR_2 Then 
			Index = 2
			inc = 1
		ElseIf eventSender Is _txtAxisBtnL_3 Then 
			Index = 3
			inc = -1
		ElseIf eventSender Is _txtAxisBtnR_3 Then 
			Index = 3
			inc = 1
		ElseIf eventSender Is _txtAxisBtnL_4 Then 
			Index = 4
			inc = -1
		ElseIf eventSender Is _txtAxisBtnR_4 Then 
			Index = 4
			inc = 1
		ElseIf eventSender Is _txtAxisBtnL_5 Then 
			Index = 5
			inc = -1
		ElseIf eventSender Is _txtAxisBtnR_5 Then 
			Index = 5
			inc = 1
        ElseIf eventSender Is _txtAxisBtnL_6 Then
            Index = 6
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_6 Then
            Index = 6
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_7 Then
            Index = 7
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_7 Then
            Index = 7
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_8 Then
            Index = 8
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_8 Then
            Index = 8
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_9 Then
            Index = 9
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_9 Then
            Index = 9
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_10 Then
            Index = 10
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_10 Then
            Index = 10
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_11 Then
            Index = 11
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_11 Then
            Index = 11
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_12 Then
            Index = 12
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_12 Then
            Index = 12
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_13 Then
            Index = 13
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_13 Then
            Index = 13
            inc = 1
        ElseIf eventSender Is _txtAxisBtnL_14 Then
            Index = 14
            inc = -1
        ElseIf eventSender Is _txtAxisBtnR_14 Then
            Index = 14
            inc = 1
        End If
        Dim wvar As Control
        Dim my_val As Single
        Dim bl As Boolean

        wvar = CType(eventSender, Control)
        ' GetMouseStatus picks the path. When it is True, the value is stepped and applied, and
        ' the event is stored in m_eventKind, m_eventSender and m_eventArgs for TimerForButton,
        ' returning before any send. When it is False, the box is left as is and only the
        ' left-button commit below runs.
        bl = frmSetting.GetMouseStatus(wvar)
        If bl = False Then
        Else
            If txtAxis(Index).Enabled And (IsNumeric(txtAxis(Index).Text)) Then
                ' Example: with a step of 10, text "45" and the R button, the box becomes 55, and
                ' refreshAxis then clamps and stores it. A disabled or non-numeric box is skipped,
                ' but the timer is still armed.
                my_val = inc * m_AxisSpeed(Index)
                txtAxis(Index).Text = CStr(CSng(txtAxis(Index).Text) + my_val)
                refreshAxis(Index)
            End If
            If bl Then
                m_eventKind = EventKind.Axis
                m_eventSender = eventSender
                m_eventArgs = eventArgs
                TimerForButton.Enabled = True
                Exit Sub
            End If
        End If
        ' refreshAxis stores the current text, then sendAxis sends it. The pressed button is
        ' disabled meanwhile because sendAxis pumps messages with DoEvents, and queued clicks on
        ' it could otherwise re-enter this handler mid-send.
        If (midbtn And 1) Then
            refreshAxis(Index)
            eventSender.Enabled = False
            sendAxis()
            eventSender.Enabled = True
        End If
	End Sub
	
	''' <summary>
	''' Despite its name, this handles MouseDown. The first click selects the whole text and shows
	''' the edit colour. m_EditAxis stops later clicks from reselecting, so the user can place the
	''' caret. Leave or refreshAxis clears the flag.
	''' </summary>
	Private Sub txtAxis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtAxis_0.MouseDown, _txtAxis_1.MouseDown, _txtAxis_2.MouseDown, _txtAxis_3.MouseDown, _txtAxis_4.MouseDown, _txtAxis_5.MouseDown, _txtAxis_6.MouseDown, _txtAxis_7.MouseDown, _txtAxis_8.MouseDown, _txtAxis_9.MouseDown, _txtAxis_10.MouseDown, _txtAxis_11.MouseDown, _txtAxis_12.MouseDown, _txtAxis_13.MouseDown, _txtAxis_14.MouseDown
		Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtAxis_".Length))
		
		If m_EditAxis(Index) = False Then
			m_EditAxis(Index) = True
			txtAxis(Index).BackColor = System.Drawing.ColorTranslator.FromOle(mc_BackColorEdit)
			txtAxis(Index).SelectionStart = 0
			txtAxis(Index).SelectionLength = Len(txtAxis(Index).Text)
		End If
	End Sub
	
	Private Sub txtAxis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtAxis_0.KeyDown, _txtAxis_1.KeyDown, _txtAxis_2.KeyDown, _txtAxis_3.KeyDown, _txtAxis_4.KeyDown, _txtAxis_5.KeyDown, _txtAxis_6.KeyDown, _txtAxis_7.KeyDown, _txtAxis_8.KeyDown, _txtAxis_9.KeyDown, _txtAxis_10.KeyDown, _txtAxis_11.KeyDown, _txtAxis_12.KeyDown, _txtAxis_13.KeyDown, _txtAxis_14.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' The suffix picks the pair of step buttons. All handled boxes have suffixes 0–14, so
		' wbtnL and wbtnR are set for each.
		Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtAxis_".Length))
		
		Dim wbtnL, wbtnR As System.Windows.Forms.Button
		wbtnL = Nothing
		wbtnR = Nothing
		
		If Index = 0 Then
			wbtnL = _txtAxisBtnL_0
			wbtnR = _txtAxisBtnR_0
		ElseIf Index = 1 Then 
			wbtnL = _txtAxisBtnL_1
			wbtnR = _txtAxisBtnR_1
		ElseIf Index = 2 Then 
			wbtnL = _txtAxisBtnL_2
			wbtnR = _txtAxisBtnR_2
		ElseIf Index = 3 Then 
			wbtnL = _txtAxisBtnL_3
			wbtnR = _txtAxisBtnR_3
		ElseIf Index = 4 Then 
			wbtnL = _txtAxisBtnL_4
			wbtnR = _txtAxisBtnR_4
		ElseIf Index = 5 Then 
			wbtnL = _txtAxisBtnL_5
			wbtnR = _txtAxisBtnR_5
        ElseIf Index = 6 Then
            wbtnL = _txtAxisBtnL_6
            wbtnR = _txtAxisBtnR_6
        ElseIf Index = 7 Then
            wbtnL = _txtAxisBtnL_7
            wbtnR = _txtAxisBtnR_7
        ElseIf Index = 8 Then
            wbtnL = _txtAxisBtnL_8
            wbtnR = _txtAxisBtnR_8
        ElseIf Index = 9 Then
            wbtnL = _txtAxisBtnL_9
            wbtnR = _txtAxisBtnR_9
        ElseIf Index = 10 Then
            wbtnL = _txtAxisBtnL_10
            wbtnR = _txtAxisBtnR_10
        ElseIf Index = 11 Then
            wbtnL = _txtAxisBtnL_11
            wbtnR = _txtAxisBtnR_11
        ElseIf Index = 12 Then
            wbtnL = _txtAxisBtnL_12
            wbtnR = _txtAxisBtnR_12
        ElseIf Index = 13 Then
            wbtnL = _txtAxisBtnL_13
            wbtnR = _txtAxisBtnR_13
        ElseIf Index = 14 Then
            wbtnL = _txtAxisBtnL_14
            wbtnR = _txtAxisBtnR_14
        End If
		
		' Enter commits and sends the value. The axis step buttons at the same index are
		' disabled during the send, for the same DoEvents reason as in udAxis_Change.
		If KeyCode = System.Windows.Forms.Keys.Enter Then
			refreshAxis(Index)
			wbtnL.Enabled = False
			wbtnR.Enabled = False
			sendAxis()
			wbtnL.Enabled = True
			wbtnR.Enabled = True
		End If
	End Sub
	
	''' <summary>
	''' Leaving a box ends the edit state without storing its text. Only Enter or a step button
	''' writes the value to the globals.
	''' </summary>
	Private Sub txtAxis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtAxis_0.Leave, _txtAxis_1.Leave, _txtAxis_2.Leave, _txtAxis_3.Leave, _txtAxis_4.Leave, _txtAxis_5.Leave, _txtAxis_6.Leave, _txtAxis_7.Leave, _txtAxis_8.Leave, _txtAxis_9.Leave, _txtAxis_10.Leave, _txtAxis_11.Leave, _txtAxis_12.Leave, _txtAxis_13.Leave, _txtAxis_14.Leave
		Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtAxis_".Length))
		
		m_EditAxis(Index) = False
		txtAxis(Index).BackColor = System.Drawing.SystemColors.Window
	End Sub
	
	''' <summary>
	''' Commits box Index. Boxes 0–8 use g_RobotAttribute and g_RobotPosition, and boxes 9–14 use
	''' the positioner arrays at Index − 9, so box 9 is positioner axis 0. Non-numeric text changes
	''' nothing but still ends the edit state.
	''' </summary>
	Private Sub refreshAxis(ByRef Index As Short)
		If IsNumeric(txtAxis(Index).Text) Then
			Dim bRtn1 As Single
			Dim r_robot_attribute As RobotAttribute
            If Index <= 8 Then
                r_robot_attribute = g_RobotAttribute(g_CommRobot, Index)
            Else
                r_robot_attribute = g_PositionerAttribute(g_CommRobot, Index - 9)
            End If
            bRtn1 = CSng(txtAxis(Index).Text)
			' Clamping applies only when limitCheck is set. For example, with min −170, max 170
			' and input 200 the stored value is 170, and that clamped number is written back into
			' the box.
			If r_robot_attribute.limitCheck Then
				If bRtn1 < r_robot_attribute.min Then
					bRtn1 = r_robot_attribute.min
				ElseIf bRtn1 > r_robot_attribute.max Then 
					bRtn1 = r_robot_attribute.max
				End If
			End If
            If Index <= 8 Then
                g_RobotPosition(g_CommRobot, Index) = bRtn1
            Else
                g_PositionerPosition(g_CommRobot, Index - 9) = bRtn1
            End If
			txtAxis(Index).Text = CStr(bRtn1)
			formatTextVal(2, txtAxis(Index))
			frmView.Instance.animationExe(True, True, False)
		End If
		m_EditAxis(Index) = False
		txtAxis(Index).BackColor = System.Drawing.SystemColors.Window
	End Sub
	
	''' <summary>
	''' Pushes the current robot position to the robot link. do_send_axis is raised, and DoEvents
	''' lets pending messages run before g_RobotMove is checked. If g_RobotMove is set for this
	''' robot it returns without sending. Otherwise SendMyPosition is called and the flag is
	''' lowered.
	''' </summary>
	Public Sub sendAxis()
		do_send_axis = True
		System.Windows.Forms.Application.DoEvents()
        If g_RobotMove(CInt(g_CommRobot)) Then Exit Sub
        g_CommRemote(CInt(g_CommRobot)).SendMyPosition()
        do_send_axis = False
    End Sub
	
	''' <summary>
	''' m_DevSpeed becomes 1, 5 or 20 according to the checked button's suffix. The same value
	''' serves every device box.
	''' </summary>
	Private Sub optSpeed3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optSpeed3_0.CheckedChanged, _optSpeed3_1.CheckedChanged, _optSpeed3_2.CheckedChanged
	Dim Index As Short
	
	Dim wkS1 As Single
	If eventSender.Checked Then
		Select Case Short.Parse(CType(eventSender, Control).Name.Substring("_optSpeed3_".Length))
			Case 0 '低速
				wkS1 = 1
			Case 1 'ノーマル
				wkS1 = 5
			Case 2 '高速
				wkS1 = 20
		End Select
		For Index = 0 To 14
			m_DevSpeed = wkS1
		Next Index 
        If frmView.Instance.Visible Then
            frmView.Instance.Activate()
        End If
    End If
	End Sub
	
	''' <summary>
	''' Follows the udAxis_Change pattern for the 15 device boxes, with m_DevSpeed as the step.
	''' Device values are stored by refreshDev and shown in the view but never sent.
	''' </summary>
	Private Sub udDev_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _txtDevBtnL_0.MouseDown, _txtDevBtnR_0.MouseDown, _txtDevBtnL_1.MouseDown, _txtDevBtnR_1.MouseDown, _txtDevBtnL_2.MouseDown, _txtDevBtnR_2.MouseDown, _txtDevBtnL_3.MouseDown, _txtDevBtnR_3.MouseDown, _txtDevBtnL_4.MouseDown, _txtDevBtnR_4.MouseDown, _txtDevBtnL_5.MouseDown, _txtDevBtnR_5.MouseDown, _txtDevBtnL_6.MouseDown, _txtDevBtnR_6.MouseDown, _txtDevBtnL_7.MouseDown, _txtDevBtnR_7.MouseDown, _txtDevBtnL_8.MouseDown, _txtDevBtnR_8.MouseDown, _txtDevBtnL_9.MouseDown, _txtDevBtnR_9.MouseDown, _txtDevBtnL_10.MouseDown, _txtDevBtnR_10.MouseDown, _txtDevBtnL_11.MouseDown, _txtDevBtnR_11.MouseDown, _txtDevBtnL_12.MouseDown, _txtDevBtnR_12.MouseDown, _txtDevBtnL_13.MouseDown, _txtDevBtnR_13.MouseDown, _txtDevBtnL_14.MouseDown, _txtDevBtnR_14.MouseDown
        Dim Index As Short
        Dim inc As Single

        If m_bInit Then Exit Sub
        Index = -1
        If eventSender Is _txtDevBtnL_0 Then
            Index = 0
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_0 Then
            Index = 0
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_1 Then
            Index = 1
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_1 Then
            Index = 1
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_2 Then
            Index = 2
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_2 Then
            Index = 2
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_3 Then
            Index = 3
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_3 Then
            Index = 3
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_4 Then
            Index = 4
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_4 Then
            Index = 4
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_5 Then
            Index = 5
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_5 Then
            Index = 5
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_6 Then
            Index = 6
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_6 Then
            Index = 6
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_7 Then
            Index = 7
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_7 Then
            Index = 7
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_8 Then
            Index = 8
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_8 Then
            Index = 8
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_9 Then
            Index = 9
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_9 Then
            Index = 9
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_10 Then
            Index = 10
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_10 Then
            Index = 10
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_11 Then
            Index = 11
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_11 Then
            Index = 11
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_12 Then
            Index = 12
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_12 Then
            Index = 12
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_13 Then
            Index = 13
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_13 Then
            Index = 13
            inc = 1
        ElseIf eventSender Is _txtDevBtnL_14 Then
            Index = 14
            inc = -1
        ElseIf eventSender Is _txtDevBtnR_14 Then
            Index = 14
            inc = 1
        End If

        Dim my_val, wo As Single
        Dim wvar As Control
        Dim bl As Boolean

        wvar = CType(eventSender, Control)
        bl = frmSetting.GetMouseStatus(wvar)
        If bl = False Then
        Else
            If txtDev(Index).Enabled And (IsNumeric(txtDev(Index).Text)) Then
                my_val = inc * m_DevSpeed
                wo = CSng(txtDev(Index).Text) + my_val
                ' The result is held to ±10,000,000 because refreshDev applies no limits of its
                ' own. Example: 9,999,990 plus a step of 20 gives 10,000,010, which is held to
                ' 10,000,000.
                If wo < -10000000 Then
                    wo = -10000000
                End If
                If wo > 10000000 Then
                    wo = 10000000
                End If
                txtDev(Index).Text = CStr(wo)
                refreshDev(Index)
            End If
            If bl Then
                m_eventKind = EventKind.Dev
                m_eventSender = eventSender
                m_eventArgs = eventArgs
                TimerForButton.Enabled = True
                Exit Sub
            End If
        End If
        ' Reached only when GetMouseStatus is False. It returns focus to the view window if that
        ' window is open.
        If frmView.Instance.Visible Then
            frmView.Instance.Activate()
        End If
    End Sub
	
	''' <summary>
	''' Works like txtAxis_Enter, but acts only on an enabled box.
	''' </summary>
	Private Sub txtDev_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtDev_0.MouseDown, _txtDev_1.MouseDown, _txtDev_2.MouseDown, _txtDev_3.MouseDown, _txtDev_4.MouseDown, _txtDev_5.MouseDown, _txtDev_6.MouseDown, _txtDev_7.MouseDown, _txtDev_8.MouseDown, _txtDev_9.MouseDown, _txtDev_10.MouseDown, _txtDev_11.MouseDown, _txtDev_12.MouseDown, _txtDev_13.MouseDown, _txtDev_14.MouseDown
		Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtDev_".Length))
		
		If txtDev(Index).Enabled Then
			If m_EditDev(Index) = False Then
				m_EditDev(Index) = True
				txtDev(Index).BackColor = System.Drawing.ColorTranslator.FromOle(mc_BackColorEdit)
				txtDev(Index).SelectionStart = 0
				txtDev(Index).SelectionLength = Len(txtDev(Index).Text)
			End If
		End If
	End Sub
	
	Private Sub txtDev_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtDev_0.KeyDown, _txtDev_1.KeyDown, _txtDev_2.KeyDown, _txtDev_3.KeyDown, _txtDev_4.KeyDown, _txtDev_5.KeyDown, _txtDev_6.KeyDown, _txtDev_7.KeyDown, _txtDev_8.KeyDown, _txtDev_9.KeyDown, _txtDev_10.KeyDown, _txtDev_11.KeyDown, _txtDev_12.KeyDown, _txtDev_13.KeyDown, _txtDev_14.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtDev_".Length))
		
		' Enter commits the value without any send, then returns focus to the view.
		If KeyCode = System.Windows.Forms.Keys.Enter Then
			refreshDev(Index)
            If frmView.Instance.Visible Then
                frmView.Instance.Activate()
            End If
        End If
	End Sub
	
	Private Sub txtDev_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtDev_0.Leave, _txtDev_1.Leave, _txtDev_2.Leave, _txtDev_3.Leave, _txtDev_4.Leave, _txtDev_5.Leave, _txtDev_6.Leave, _txtDev_7.Leave, _txtDev_8.Leave, _txtDev_9.Leave, _txtDev_10.Leave, _txtDev_11.Leave, _txtDev_12.Leave, _txtDev_13.Leave, _txtDev_14.Leave
		Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtDev_".Length))
		
		m_EditDev(Index) = False
		txtDev(Index).BackColor = System.Drawing.SystemColors.Window
	End Sub
	
	''' <summary>
	''' Stores the parsed text directly in g_DevicePosition(Index) with no clamp. Unlike
	''' refreshAxis, it does not rewrite the box from the stored number; it only reformats it.
	''' </summary>
	Private Sub refreshDev(ByRef Index As Short)
		
		If IsNumeric(txtDev(Index).Text) Then
			g_DevicePosition(Index) = CSng(txtDev(Index).Text)
			formatTextVal(2, txtDev(Index))
			frmView.Instance.animationExe(True, True, False)
		End If
		m_EditDev(Index) = False
		txtDev(Index).BackColor = System.Drawing.SystemColors.Window
	End Sub
	
	''' <summary>
	''' m_XYZSpeed becomes 1, 5 or 10. Unlike the axis steps, it is not divided by m_FrameRate.
	''' </summary>
	Private Sub optSpeed2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optSpeed2_0.CheckedChanged, _optSpeed2_1.CheckedChanged, _optSpeed2_2.CheckedChanged
		Dim wkS As Single
		If eventSender.Checked Then
			Select Case Short.Parse(CType(eventSender, Control).Name.Substring("_optSpeed2_".Length))
				Case 0 '低速
					wkS = 1
				Case 1 'ノーマル
					wkS = 5
				Case 2 '高速
					wkS = 10
			End Select
			m_XYZSpeed = wkS
            If frmView.Instance.Visible Then
                frmView.Instance.Activate()
            End If
        End If
	End Sub
End Class
