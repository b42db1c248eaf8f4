' Event handlers for the settings form copy each edited control value into the shared g_RegData,
' mostly as strings such as "True" or "False", and set cmdOK.Enabled whenever something changes.
' Many handlers first check g_DispCtrl.m_Setting and do nothing while it is False, so changes made
' while it is False are not copied into g_RegData. Some edits also redraw frmView and frmMake
' right away, such as grids, marks, perspective or the torch ruler. Soft limits use 24 text boxes
' in pairs: an even suffix is the minimum and the odd one after it is the maximum of axis suffix \
' 2. When a box loses focus, its text is normalized, a reversed pair is swapped, and both values
' are written back. Colors chosen in the dialog are stored through GetD3DColor as "&H" strings
' with alpha first.
Option Compare Text
Imports devDept.CustomControls

Imports devDept.Eyeshot
Imports devDept.Geometry

Partial Friend Class frmSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores one group of settings from defbridavel.ini in the application folder into g_RegData.
    ''' sel 0 restores every group below; 1 torch, touch, mark and remote-axis settings; 2 display
    ''' and grid; 3 soft limits for all 12 axes; 5 search, speeds, perspective, collision and
    ''' language; 6 connections of robots 0 and 1 with their IO ports; 7 remote mode; 8 connections
    ''' of robots 2 and 3. Fields outside the chosen group keep their current values, and any other
    ''' sel copies nothing.
    ''' </summary>
    Private Sub InitializeReg(ByRef sel As Short)
        ' The defaults are read into a separate RegData pointed at the "def" sections, so reading
        ' them leaves g_RegData untouched; only the fields copied below change.
        Dim iRegData As New RegData
        
        Dim i As Short

        iRegData.RobotSection = "defROBOT"
        iRegData.CommonSection = "defCOMMON"
        iRegData.WorkSection = "defWORK"
        iRegData.ReadAllReg((My.Application.Info.DirectoryPath & "\defbridavel.ini"))

        With g_RegData

            If sel = 0 Then
            End If

            ' Every group test includes sel = 0, so 0 passes each block in turn and restores all
            ' of them.
            If sel = 0 Or sel = 1 Then
                For i = 0 To 2
                    .TorchProjLength(i) = iRegData.TorchProjLength(i)
                Next
                .TorchProjectionColor = iRegData.TorchProjectionColor
                .TouchMarkDiameter = iRegData.TouchMarkDiameter
                .TouchMarkDepth = iRegData.TouchMarkDepth
                For i = 0 To 1
                    .TouchMarkColor(i) = iRegData.TouchMarkColor(i)
                Next
                .Marking = iRegData.Marking
                .MarkCheck = iRegData.MarkCheck
                .MarkColor(0) = iRegData.MarkColor(0)
                .MarkColor(1) = iRegData.MarkColor(1)
                .MarkDiameter = iRegData.MarkDiameter
                .JointMarkColor(0) = iRegData.JointMarkColor(0)
                .JointMarkColor(1) = iRegData.JointMarkColor(1)
                .JointMarkDiameter = iRegData.JointMarkDiameter
                For i = 0 To 3
                    .RemoteExt(i) = iRegData.RemoteExt(i)
                Next
                .RemoteVMove = iRegData.RemoteVMove
            End If

            If sel = 0 Or sel = 2 Then
                .DisplayArcLight = iRegData.DisplayArcLight
                .DisplayCable = iRegData.DisplayCable
                For i = 0 To 5
                    .GridPlane(i) = iRegData.GridPlane(i)
                Next
                .GridInterval = iRegData.GridInterval
                .GridColor = iRegData.GridColor
                .AxisColor = iRegData.AxisColor
                For i = 0 To 1
                    .Singularity(i) = iRegData.Singularity(i)
                Next
                .ToolAutoChange = iRegData.ToolAutoChange
            End If

            If sel = 0 Or sel = 3 Then
                For i = 0 To 11
                    .SoftlimitCheck(i) = iRegData.SoftlimitCheck(i)
                    .SoftlimitMin(i) = iRegData.SoftlimitMin(i)
                    .SoftlimitMax(i) = iRegData.SoftlimitMax(i)
                Next
            End If

            If sel = 4 Then
            End If

            If sel = 0 Or sel = 5 Then
                .DummySearch = iRegData.DummySearch
                .DummySearchDistance = iRegData.DummySearchDistance

                For i = 0 To 2
                    .KeySpeed(i) = iRegData.KeySpeed(i)
                    .MouseSpeed(i) = iRegData.MouseSpeed(i)
                Next
                .Perspective = iRegData.Perspective
                .EnableCollision = iRegData.EnableCollision
                .Language = iRegData.Language
            End If

            ' The outer test is shared by groups 6 and 8; the inner tests split robots 0-1 (group
            ' 6) from robots 2-3 (group 8).
            If sel = 0 Or sel = 6 Or sel = 8 Then
                If sel = 0 Or sel = 6 Then
                    For i = 0 To 1
                        ' RobotConnect holds two entries per robot, at i * 2 and i * 2 + 1. Robot
                        ' 1 uses entries 2 and 3, and robots 2 and 3 below use entries 4 through
                        ' 7.
                        .RobotConnect(i * 2) = iRegData.RobotConnect(i * 2)
                        .RobotConnect(i * 2 + 1) = iRegData.RobotConnect(i * 2 + 1)
                        .RobotComPort(i) = iRegData.RobotComPort(i)
                        .RobotIPAddr(i) = iRegData.RobotIPAddr(i)
                        .RobotPort(i) = iRegData.RobotPort(i)
                        .UdpPort(i) = iRegData.UdpPort(i)
                        .RobotRecvCommType(i) = iRegData.RobotRecvCommType(i)
                    Next
                    .RobotIOConnect = iRegData.RobotIOConnect
                    For i = 0 To 29
                        .RobotIOConnectPort(i) = iRegData.RobotIOConnectPort(i)
                    Next
                    ' KOMMICSConnect(0) is restored only with group 6, not with group 8.
                    g_RegData.KOMMICSConnect(0) = iRegData.KOMMICSConnect(0)
                End If
                If sel = 0 Or sel = 8 Then
                    For i = 2 To 3
                        .RobotConnect(i * 2) = iRegData.RobotConnect(i * 2)
                        .RobotConnect(i * 2 + 1) = iRegData.RobotConnect(i * 2 + 1)
                        .RobotComPort(i) = iRegData.RobotComPort(i)
                        .RobotIPAddr(i) = iRegData.RobotIPAddr(i)
                        .RobotPort(i) = iRegData.RobotPort(i)
                        .UdpPort(i) = iRegData.UdpPort(i)
                        .RobotRecvCommType(i) = iRegData.RobotRecvCommType(i)
                    Next
                    .IOConnectR3_4 = iRegData.IOConnectR3_4
                    For i = 0 To 29
                        .IOPortR3_4(i) = iRegData.IOPortR3_4(i)
                    Next
                End If
            End If

            If sel = 0 Or sel = 7 Then
                .RemoteMode = iRegData.RemoteMode
                .DisconnectModeBackColor = iRegData.DisconnectModeBackColor
                For i = 0 To 5
                    .EvacuationAxis(i) = iRegData.EvacuationAxis(i)
                Next
                .RemoteControllerPath = iRegData.RemoteControllerPath
            End If
        End With
        ' DeleteReg runs only after every wanted field has been copied out of iRegData.
        iRegData.DeleteReg()
        iRegData = Nothing
    End Sub

    
    Private Sub cmdColor_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles _cmdColor_15.Click, _cmdColor_16.Click, _cmdColor_7.Click, _cmdColor_6.Click, _cmdColor_5.Click, _cmdColor_10.Click, _cmdColor_9.Click, _cmdColor_2.Click, _cmdColor_1.Click
        ' While m_Setting is False, the color dialog is not opened at all.
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If

        Dim cmdTemp As Button = Nothing
        ' Index picks the Select Case branch below. The buttons wired to this handler map only to
        ' 1, 2, 5, 6, 7, 9, 10, 15 and 16.
        Dim Index As Integer = -1

        If eventSender Is _cmdColor_1 Then
            cmdTemp = _cmdColor_1
            Index = 1
        ElseIf eventSender Is _cmdColor_2 Then
            cmdTemp = _cmdColor_2
            Index = 2
        ElseIf eventSender Is _cmdColor_5 Then
            cmdTemp = _cmdColor_5
            Index = 5
        ElseIf eventSender Is _cmdColor_6 Then
            cmdTemp = _cmdColor_6
            Index = 6
        ElseIf eventSender Is _cmdColor_7 Then
            cmdTemp = _cmdColor_7
            Index = 7
        ElseIf eventSender Is _cmdColor_9 Then
            cmdTemp = _cmdColor_9
            Index = 9
        ElseIf eventSender Is _cmdColor_10 Then
            cmdTemp = _cmdColor_10
            Index = 10
        ElseIf eventSender Is _cmdColor_15 Then
            cmdTemp = _cmdColor_15
            Index = 15
        ElseIf eventSender Is _cmdColor_16 Then
            cmdTemp = _cmdColor_16
            Index = 16
        End If

        Console.WriteLine(cmdTemp.Name)

        Dim retValue As Short
        With cdlSettingColor
            ' Any runtime error from here on jumps to errortrap, which ends the sub with no
            ' message and skips the grid redraw.
            On Error GoTo errortrap

            .Color = cmdTemp.BackColor
            ' ShowDialog returns a DialogResult, and 2 is DialogResult.Cancel. Cancelling leaves
            ' both the setting and the button color as they were.
            retValue = CShort(.ShowDialog())
            If retValue = 2 Then
                Exit Sub
            End If

            ' The colors are compared as OLE values, so reopening the dialog and keeping the same
            ' color stores nothing and leaves cmdOK as it was.
            If Not (ColorTranslator.ToOle(cmdTemp.BackColor) = ColorTranslator.ToOle(.Color)) Then
                Select Case Index
                    Case 0
                        ' Each branch stores the chosen color with alpha 255. For example, pure
                        ' red becomes "&HFFFF0000".
                        g_RegData.BackColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                        If g_RegData.RemoteMode = "False" OrElse Not g_RemoteSubMode = enRemoteSubMode.NoCommunicate Then
                            frmView.Instance.RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
                        End If
                    Case 1
                        g_RegData.AxisColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 2
                        g_RegData.GridColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 3
                        g_RegData.CollisionColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 4
                        g_RegData.WireColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 5
                        g_RegData.TorchProjectionColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                        ' The torch projection color is drawn by the ruler, so the ruler in
                        ' frmView is rebuilt at once.
                        frmView.Instance.RulerCreateMain()
                    Case 6
                        g_RegData.MarkColor(0) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 7
                        g_RegData.MarkColor(1) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 8
                        g_RegData.BoxCylinderColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 9
                        g_RegData.TouchMarkColor(0) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 10
                        g_RegData.TouchMarkColor(1) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 11
                        g_RegData.CableCoilColor(0) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 12
                        g_RegData.CableCoilColor(1) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 13
                        g_RegData.WireWhileSearch = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 14
                        g_RegData.WireWhileWelding = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 15
                        g_RegData.JointMarkColor(0) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 16
                        g_RegData.JointMarkColor(1) = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                    Case 17
                        g_RegData.JobMarkColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(.Color), 255)
                End Select
                cmdOK.Enabled = True
            End If
            ' The button always shows the last chosen color, even when it matches the old one.
            cmdTemp.BackColor = .Color
        End With
        ' Indexes 1 and 2 are the axis and grid colors, so both views redraw their grids. This
        ' happens whenever the dialog was not cancelled, even if the color did not change.
        If Index = 1 OrElse Index = 2 Then
            frmView.Instance.DisplayXYZGrids()
            frmMake.Instance.DisplayXYZGrids()
        End If
        Exit Sub

errortrap:
    End Sub

    ''' <summary>
    ''' This handler has no m_Setting check, so it also writes DisplayArcLight when the check box
    ''' state is set by code.
    ''' </summary>
    Private Sub chkDisp_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles chkDispArc.CheckStateChanged
        
        If (chkDispArc.CheckState = CheckState.Checked) Then
            g_RegData.DisplayArcLight = "True"
        Else
            g_RegData.DisplayArcLight = "False"
        End If
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub chkGrid_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles _chkGrid_0.CheckStateChanged, _chkGrid_1.CheckStateChanged, _chkGrid_2.CheckStateChanged, _chkGrid_3.CheckStateChanged, _chkGrid_4.CheckStateChanged, _chkGrid_5.CheckStateChanged
        Dim chkTemp As CheckBox = CType(eventSender, CheckBox)
        Dim Value As Integer = 0
        Dim Index As Integer = 0

        ' Under Option Compare Text, these name matches ignore case. A name that matches no case
        ' leaves Index at 0 and Value at 0, which writes "False" to plane 0.
        Select Case chkTemp.Name
            Case "_chkGrid_0"
                Index = 0
                Value = chkTemp.CheckState
            Case "_chkGrid_1"
                Index = 1
                Value = chkTemp.CheckState
            Case "_chkGrid_2"
                Index = 2
                Value = chkTemp.CheckState
            Case "_chkGrid_3"
                Index = 3
                Value = chkTemp.CheckState
            Case "_chkGrid_4"
                Index = 4
                Value = chkTemp.CheckState
            Case "_chkGrid_5"
                Index = 5
                Value = chkTemp.CheckState
        End Select

        ' CheckState Checked is 1. Unchecked (0) and Indeterminate (2) both store "False".
        If Value = 1 Then
            g_RegData.GridPlane(Index) = "True"
        Else
            g_RegData.GridPlane(Index) = "False"
        End If
        frmView.Instance.DisplayXYZGrids()
        frmMake.Instance.DisplayXYZGrids()
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub lblIntVal_Change() Handles lblIntValNum.ValueChanged
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        ' GridInterval takes the spinner's numeric Value by implicit conversion, and both views
        ' redraw their grids with the new spacing.
        g_RegData.GridInterval = lblIntValNum.Value
        frmView.Instance.DisplayXYZGrids()
        frmMake.Instance.DisplayXYZGrids()
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub chkMrk_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles _chkMrk_0.CheckStateChanged
        Dim boolTemp As Boolean

        If (_chkMrk_0.CheckState = CheckState.Checked) Then
            boolTemp = True
            g_RegData.Marking = "True"
        Else
            boolTemp = False
            g_RegData.Marking = "False"
        End If

        ' The two mark color rows (MarkColor 0 and 1) can be edited only while marking is on.
        _lblColor_6.Enabled = boolTemp
        _cmdColor_6.Enabled = boolTemp
        _lblColor_7.Enabled = boolTemp
        _cmdColor_7.Enabled = boolTemp
        
        cmdOK.Enabled = True
        
        ' Both views refresh which marks they show, so the Marking change appears without pressing
        ' OK.
        frmView.Instance.SetMarksVisble()
        frmMake.Instance.SetMarksVisble()
    End Sub

    Private Sub lblJMrkVal_Change(eventSender As Object, eventArgs As EventArgs) Handles _lblJMrkValNum_0.ValueChanged
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        g_RegData.JointMarkDiameter = CStr(_lblJMrkValNum_0.Value)
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub lblTCPVal_Change(eventSender As System.Object, eventArgs As System.EventArgs) Handles _lblTCPValNum_0.ValueChanged, _lblTCPValNum_1.ValueChanged, _lblTCPValNum_2.ValueChanged
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        
        ' The three torch projection lengths are kept in order, (0) <= (1) <= (2), by clamping
        ' each spinner to the stored values of its neighbours. For example, with (1) = 20 and (2)
        ' = 30, entering 15 in spinner 2 snaps it back to 20. Setting .Value inside this handler
        ' raises ValueChanged again; that nested call passes the check and stores the same value.
        If (eventSender Is _lblTCPValNum_0) Then
            If (CSng(_lblTCPValNum_0.Value) > CSng(g_RegData.TorchProjLength(1))) Then
                _lblTCPValNum_0.Value = CDec(g_RegData.TorchProjLength(1))
            End If
            g_RegData.TorchProjLength(0) = CStr(_lblTCPValNum_0.Value)
            frmView.Instance.RulerCreateMain()
        ElseIf (eventSender Is _lblTCPValNum_1) Then
            If (CSng(_lblTCPValNum_1.Value) < CSng(g_RegData.TorchProjLength(0))) Then
                _lblTCPValNum_1.Value = CDec(g_RegData.TorchProjLength(0))
            End If
            If (CSng(_lblTCPValNum_1.Value) > CSng(g_RegData.TorchProjLength(2))) Then
                _lblTCPValNum_1.Value = CDec(g_RegData.TorchProjLength(2))
            End If
            g_RegData.TorchProjLength(1) = CStr(_lblTCPValNum_1.Value)
            frmView.Instance.RulerCreateMain()
        ElseIf (eventSender Is _lblTCPValNum_2) Then
            If (CSng(_lblTCPValNum_2.Value) < CSng(g_RegData.TorchProjLength(1))) Then
                _lblTCPValNum_2.Value = CDec(g_RegData.TorchProjLength(1))
            End If
            g_RegData.TorchProjLength(2) = CStr(_lblTCPValNum_2.Value)
            frmView.Instance.RulerCreateMain()
        Else
            ' A sender other than the three spinners returns without enabling cmdOK.
            Exit Sub
        End If
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub lblTouchVal_Change(eventSender As System.Object, eventArgs As System.EventArgs) Handles _lblTouchValNum_0.ValueChanged, _lblTouchValNum_1.ValueChanged
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        If (eventSender Is _lblTouchValNum_0) Then
            ' The touch mark diameter and depth are stored as strings of the spinner values.
            g_RegData.TouchMarkDiameter = CStr(_lblTouchValNum_0.Value)
        ElseIf (eventSender Is _lblTouchValNum_1) Then
            g_RegData.TouchMarkDepth = CStr(_lblTouchValNum_1.Value)
        Else
            Exit Sub
        End If
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub lblMrkVal_Change() Handles lblMrkValNum.ValueChanged
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        g_RegData.MarkDiameter = CStr(lblMrkValNum.Value)
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub chkLmt_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles _chkLmt_0.CheckStateChanged, _chkLmt_1.CheckStateChanged, _chkLmt_2.CheckStateChanged, _chkLmt_3.CheckStateChanged, _chkLmt_4.CheckStateChanged, _chkLmt_5.CheckStateChanged, _chkLmt_6.CheckStateChanged, _chkLmt_7.CheckStateChanged, _chkLmt_8.CheckStateChanged, _chkLmt_9.CheckStateChanged, _chkLmt_10.CheckStateChanged, _chkLmt_11.CheckStateChanged
        
        Dim chkTemp As CheckBox = CType(eventSender, CheckBox)
        ' SetSoftLimitEnable enables or disables the axis's min/max labels and boxes, and returns
        ' the axis index from m_SoftLimitContolMap. CStr of the Boolean stores "True" or "False".
        Dim Index As Integer = SetSoftLimitEnable(chkTemp)
        Dim Value As Boolean

        Value = chkTemp.Checked
        g_RegData.SoftlimitCheck(Index) = CStr(Value)

        cmdOK.Enabled = True
        
    End Sub

    ''' <summary>
    ''' Looks up the controls that belong to the check box, sets all four to its Checked state, and
    ''' returns the axis index recorded for them.
    ''' </summary>
    Private Function SetSoftLimitEnable(chkbox As CheckBox) As Integer
        Dim limitctrl As SoftLimitControl
        Dim Value As Object

        limitctrl = m_SoftLimitContolMap(chkbox)
        Value = chkbox.Checked
        limitctrl.lblMin.Enabled = Value
        limitctrl.lblMax.Enabled = Value
        limitctrl.txtMin.Enabled = Value
        limitctrl.txtMax.Enabled = Value

        Return limitctrl.index
    End Function

    ''' <summary>
    ''' This runs on MouseDown. The first click after the box was left selects all its text, and
    ''' m_EditLmt(Index) stays True so later clicks place the caret normally until txtLmt_Leave
    ''' clears it. Index is the number after "_txtLmt_", from 0 to 23.
    ''' </summary>
    Private Sub txtLmt_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles _txtLmt_23.MouseDown, _txtLmt_22.MouseDown, _txtLmt_21.MouseDown, _txtLmt_20.MouseDown, _txtLmt_19.MouseDown, _txtLmt_11.MouseDown, _txtLmt_13.MouseDown, _txtLmt_12.MouseDown, _txtLmt_17.MouseDown, _txtLmt_15.MouseDown, _txtLmt_14.MouseDown, _txtLmt_9.MouseDown, _txtLmt_8.MouseDown, _txtLmt_7.MouseDown, _txtLmt_6.MouseDown, _txtLmt_18.MouseDown, _txtLmt_10.MouseDown, _txtLmt_1.MouseDown, _txtLmt_3.MouseDown, _txtLmt_2.MouseDown, _txtLmt_5.MouseDown, _txtLmt_4.MouseDown, _txtLmt_0.MouseDown, _txtLmt_16.MouseDown
        
        Dim Index As Integer
        Dim txtTemp As TextBox = Nothing
        Dim szTemp As String

        txtTemp = CType(eventSender, TextBox)

        szTemp = txtTemp.Name
        szTemp = szTemp.Replace("_txtLmt_", "")
        If Not Integer.TryParse(szTemp, Index) Then
            Exit Sub
        End If

        If txtTemp.Enabled = True Then
            If (m_EditLmt(Index) = False) Then
                m_EditLmt(Index) = True
                With txtTemp
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                End With
            End If
        End If
        
    End Sub

    Private Sub txtLmt_KeyDown(sender As Object, e As KeyEventArgs) Handles _txtLmt_23.KeyDown, _txtLmt_22.KeyDown, _txtLmt_21.KeyDown, _txtLmt_20.KeyDown, _txtLmt_19.KeyDown, _txtLmt_11.KeyDown, _txtLmt_13.KeyDown, _txtLmt_12.KeyDown, _txtLmt_17.KeyDown, _txtLmt_16.KeyDown, _txtLmt_15.KeyDown, _txtLmt_14.KeyDown, _txtLmt_9.KeyDown, _txtLmt_8.KeyDown, _txtLmt_7.KeyDown, _txtLmt_6.KeyDown, _txtLmt_5.KeyDown, _txtLmt_4.KeyDown, _txtLmt_3.KeyDown, _txtLmt_2.KeyDown, _txtLmt_18.KeyDown, _txtLmt_10.KeyDown, _txtLmt_1.KeyDown, _txtLmt_0.KeyDown
        Dim Inx As Integer
        Dim szTemp As String
        Dim txtTemp = TryCast(sender, TextBox)

        If txtTemp Is Nothing Then
            Exit Sub
        End If

        szTemp = sender.Name
        szTemp = szTemp.Replace("_txtLmt_", "")
        If Integer.TryParse(szTemp, Inx) Then
            ' Enter moves focus to _fraLmt_0. When focus leaves the box, txtLmt_Leave normalizes
            ' and stores the value.
            If e.KeyCode = Keys.Enter Then
                Me._fraLmt_0.Focus()
            End If
        End If
    End Sub

    Private Sub txtLmt_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles _txtLmt_23.Leave, _txtLmt_22.Leave, _txtLmt_21.Leave, _txtLmt_20.Leave, _txtLmt_19.Leave, _txtLmt_11.Leave, _txtLmt_13.Leave, _txtLmt_12.Leave, _txtLmt_17.Leave, _txtLmt_16.Leave, _txtLmt_15.Leave, _txtLmt_14.Leave, _txtLmt_9.Leave, _txtLmt_8.Leave, _txtLmt_7.Leave, _txtLmt_6.Leave, _txtLmt_5.Leave, _txtLmt_4.Leave, _txtLmt_3.Leave, _txtLmt_2.Leave, _txtLmt_18.Leave, _txtLmt_10.Leave, _txtLmt_1.Leave, _txtLmt_0.Leave
        Dim Index As Integer
        Dim szTemp As String

        Dim txtTemp As TextBox = TryCast(eventSender, TextBox)
        If txtTemp Is Nothing Then
            Exit Sub
        End If

        ' Partial entries that cannot parse as numbers, such as "-", "." and "-.", become "0.00"
        ' first.
        If String.IsNullOrWhiteSpace(txtTemp.Text) OrElse txtTemp.Text = "-" OrElse txtTemp.Text = "." OrElse txtTemp.Text = "-." Then
            txtTemp.Text = "0.00"
        End If

        Dim value As Decimal
        If Decimal.TryParse(txtTemp.Text, value) Then
            ' The value is clamped to ±99999.99 and formatted with two decimals. For example,
            ' "123456" becomes "99999.99", "-3.456" becomes "-3.46", and unparseable text such as
            ' "abc" falls to "0.00".
            value = Math.Max(-99999.99D, Math.Min(99999.99D, value))
            txtTemp.Text = value.ToString("0.00")
        Else
            txtTemp.Text = "0.00"
        End If

        szTemp = eventSender.Name
        szTemp = szTemp.Replace("_txtLmt_", "")
        If Not Integer.TryParse(szTemp, Index) Then
            Exit Sub
        End If

        ' Clearing the flag makes the next click into this box select all its text again.
        m_EditLmt(Index) = False
        ' Any swap must happen before writing, because it can change both boxes. setLmt then
        ' writes this box and its partner: Index Xor 1 flips the lowest bit, so 6 pairs with 7 and
        ' 7 with 6.
        CheckReversal(txtTemp, Index)
        setLmt(Index)
        setLmt(Index Xor 1)

    End Sub
    ''' <summary>
    ''' Index \ 2 is the axis and Index Mod 2 picks min (0) or max (1). For example, Index 7 is the
    ''' maximum of axis 3.
    ''' </summary>
    Private Sub setLmt(ByRef Index As Integer)
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        Dim _iModCaption As Short

        Dim boolChanged As Boolean

        Dim txtTemp As TextBox = Nothing
        Dim ctlControl As System.Windows.Forms.Control()
        Dim strName As String = "_txtLmt_" & CStr(Index)
        ctlControl = Me.Controls.Find(strName, True)
        If (ctlControl.Length > 0) Then
            txtTemp = CType(ctlControl(0), System.Windows.Forms.TextBox)
        End If

        _iModCaption = (Index Mod 2)

        ' Text is stored only if IsNumeric accepts it and IsZenkaku returns False. Otherwise the
        ' box is reset below to the value already stored.
        If IsNumeric(txtTemp.Text) AndAlso Not clsCommFunc.IsZenkaku(txtTemp.Text) Then
            txtTemp.Text = clsCommFunc.TextForm("0.00", txtTemp.Text)
            Select Case _iModCaption
                Case 0
                    ' Under Option Compare Text, this string comparison ignores case. Equal text
                    ' leaves boolChanged False.
                    If Not (g_RegData.SoftlimitMin(Index \ 2) = txtTemp.Text) Then
                        boolChanged = True
                        g_RegData.SoftlimitMin(Index \ 2) = txtTemp.Text
                    End If
                Case 1
                    If Not (g_RegData.SoftlimitMax(Index \ 2) = txtTemp.Text) Then
                        boolChanged = True
                        g_RegData.SoftlimitMax(Index \ 2) = txtTemp.Text
                    End If
            End Select

            If (boolChanged) Then cmdOK.Enabled = True
        Else
            Select Case _iModCaption
                Case 0
                    txtTemp.Text = g_RegData.SoftlimitMin(Index \ 2)
                Case 1
                    txtTemp.Text = g_RegData.SoftlimitMax(Index \ 2)
            End Select

        End If

        cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' The partner box is index + 1 for a minimum and index - 1 for a maximum. Both texts must
    ''' parse as Decimal. The sender was just normalized by txtLmt_Leave.
    ''' </summary>
    Private Sub CheckReversal(sender As TextBox, index As Integer)

        Dim txtOpponent As TextBox = Nothing
        Dim ctlControl As System.Windows.Forms.Control()
        If index Mod 2 = 0 Then
            ctlControl = Me.Controls.Find("_txtLmt_" & (index + 1).ToString(), True)
        Else
            ctlControl = Me.Controls.Find("_txtLmt_" & (index - 1).ToString(), True)
        End If

        If (ctlControl.Length > 0) Then
            txtOpponent = CType(ctlControl(0), System.Windows.Forms.TextBox)
        End If

        If index Mod 2 = 0 Then
            Dim maxvalue = Decimal.Parse(txtOpponent.Text)
            Dim minvalue = Decimal.Parse(sender.Text)
            ' A minimum above its maximum swaps the two boxes. For example, min "50.00" with max
            ' "10.00" becomes min 10.00 and max 50.00.
            If minvalue > maxvalue Then

                sender.Text = maxvalue.ToString("0.00")
                txtOpponent.Text = minvalue.ToString("0.00")
            End If
        Else
            Dim maxvalue = Decimal.Parse(sender.Text)
            Dim minvalue = Decimal.Parse(txtOpponent.Text)
            If minvalue > maxvalue Then
                sender.Text = minvalue.ToString("0.00")
                txtOpponent.Text = maxvalue.ToString("0.00")
            End If
        End If
    End Sub

    Private Sub _txtLmt_0_TextChanged(sender As System.Object, e As System.EventArgs) Handles _txtLmt_12.TextChanged, _txtLmt_13.TextChanged, _txtLmt_14.TextChanged, _txtLmt_15.TextChanged, _txtLmt_16.TextChanged, _txtLmt_17.TextChanged, _txtLmt_18.TextChanged, _txtLmt_19.TextChanged, _txtLmt_20.TextChanged, _txtLmt_21.TextChanged, _txtLmt_22.TextChanged, _txtLmt_23.TextChanged, _txtLmt_10.TextChanged, _txtLmt_11.TextChanged, _txtLmt_9.TextChanged, _txtLmt_8.TextChanged, _txtLmt_7.TextChanged, _txtLmt_6.TextChanged, _txtLmt_5.TextChanged, _txtLmt_4.TextChanged, _txtLmt_3.TextChanged, _txtLmt_2.TextChanged, _txtLmt_0.TextChanged, _txtLmt_1.TextChanged

        ' Every text change enables cmdOK, including changes made by code during the normalizing
        ' and swapping above.
        cmdOK.Enabled = True

    End Sub

    Private Sub chkLight_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles chkLight.CheckStateChanged
        Dim stPerspective As String
        
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        If chkLight.CheckState = CheckState.Checked Then
            stPerspective = "True"
        Else
            stPerspective = "False"
        End If
        ' Both views apply the perspective setting right away.
        g_RegData.Perspective = stPerspective
        frmView.Instance.SetPerspective()
        frmMake.Instance.SetPerspective()
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub chkMExt_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles _chkMExt_0.CheckStateChanged, _chkMExt_1.CheckStateChanged, _chkMExt_2.CheckStateChanged, _chkMExt_3.CheckStateChanged

        Dim chkTemp As CheckBox = CType(eventSender, CheckBox)
        Dim Value As Integer = 0
        Dim Index As Integer = 0

        ' The same name-to-index pattern as chkGrid is used here, for the four RemoteExt flags;
        ' only CheckState 1 (Checked) stores "True".
        Select Case chkTemp.Name
            Case "_chkMExt_0"
                Index = 0
                Value = chkTemp.CheckState
            Case "_chkMExt_1"
                Index = 1
                Value = chkTemp.CheckState
            Case "_chkMExt_2"
                Index = 2
                Value = chkTemp.CheckState
            Case "_chkMExt_3"
                Index = 3
                Value = chkTemp.CheckState
        End Select

        If Value = 1 Then
            g_RegData.RemoteExt(Index) = "True"
        Else
            g_RegData.RemoteExt(Index) = "False"
        End If
        
        cmdOK.Enabled = True
        
    End Sub

    Private Sub sldOpe_Change(eventSender As System.Object, eventArgs As System.EventArgs) Handles _sldOpe_0.ValueChanged, _sldOpe_1.ValueChanged, _sldOpe_2.ValueChanged, _sldOpe_3.ValueChanged, _sldOpe_4.ValueChanged, _sldOpe_5.ValueChanged
        Dim Index As Short
        
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        
        ' The index is the number after "_sldOpe_". Sliders 0-2 are key speeds and 3-5 are mouse
        ' speeds; for example, _sldOpe_4 sets MouseSpeed(1).
        Index = Short.Parse(DirectCast(eventSender, TrackBar).Name.Substring("_sldOpe_".Length))
        
        If Index < 3 Then
            g_RegData.KeySpeed(Index) = CStr(sldOpe(Index).Value)
        Else
            g_RegData.MouseSpeed(Index - 3) = CStr(sldOpe(Index).Value)
        End If
        cmdOK.Enabled = True
        
    End Sub

    
    Private Sub chkKOMMICS_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles chkKOMMICS.CheckStateChanged
        Dim i As Short

        ' While this is checked, all four connection settings are unticked for send and receive
        ' and then disabled. Unchecking only re-enables them and does not restore their previous
        ' ticks.
        If (chkKOMMICS.CheckState = CheckState.Checked) Then
            g_KOMMICSflg = True
            For i = 0 To 3
                m_ConnectSettings(i).RecvCheck = False
                m_ConnectSettings(i).SendCheck = False
                m_ConnectSettings(i).Enabled = False
            Next
        Else
            g_KOMMICSflg = False
            For i = 0 To 3
                m_ConnectSettings(i).Enabled = True
            Next
        End If
        cmdOK.Enabled = True
        ' g_KOMMICSflg is the shared flag, and its Boolean.ToString ("True"/"False") is stored in
        ' KOMMICSConnect(0).
        g_RegData.KOMMICSConnect(0) = g_KOMMICSflg.ToString
        
    End Sub
    
    Private Sub chkSrch_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles chkSrch.CheckStateChanged
        Dim stValue As String
        
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        If chkSrch.CheckState = CheckState.Checked Then
            stValue = "True"
        Else
            stValue = "False"
        End If
        ' DummySearch follows the check box as "True"/"False".
        g_RegData.DummySearch = stValue
        cmdOK.Enabled = True
        
    End Sub

    Private Sub lblSrchVal_Change() Handles lblSrchValNum.ValueChanged
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        ' The search distance is stored as the spinner value in string form.
        g_RegData.DummySearchDistance = CStr(lblSrchValNum.Value)
        cmdOK.Enabled = True
        
    End Sub

    Private Sub optView_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs)
        Dim Index As Short
        
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        ' Only the radio button that becomes checked acts, so the one unchecked in the same switch
        ' is ignored. _optView_0 stores "1" and any other index stores "2".
        If eventSender.Checked Then
            Index = Short.Parse(DirectCast(eventSender, RadioButton).Name.Substring("_optView_".Length))
            
            If Index = 0 Then
                g_RegData.MultiViewMode = "1"
            Else
                g_RegData.MultiViewMode = "2"
            End If
            cmdOK.Enabled = True
        End If
        
    End Sub

    'D3DColor形式の値を取得する
    Private Function GetD3DColor(ByVal color As Long, ByVal trp As Integer) As String
        ' trp becomes two hex digits and color the low six hex digits (BBGGRR in OLE order). The
        ' byte pairs are then reversed to RGB after the alpha. For example, color 255 (OLE red)
        ' with trp 255 gives hcol "0000FF" and the result "&HFFFF0000". Strings.Right drops any
        ' higher digits, so only the low byte of trp and the low 24 bits of color are kept.
        GetD3DColor = ""
        Dim htrp As String
        Dim hcol As String

        htrp = Strings.Right("00" & Hex(trp), 2)
        hcol = Strings.Right("000000" & Hex(color), 6)
        GetD3DColor = "&H" & htrp & Mid(hcol, 5, 2) & Mid(hcol, 3, 2) & Mid(hcol, 1, 2)


    End Function

End Class
