' Implements part of the main view form: fitting a target tool position onto the current robot's
' external travel axes, menu handlers that toggle or sync auxiliary windows, restarting
' communication for the emulator, and a per-robot singularity check. OMP_AxisTip reads and writes
' the shared g_RobotKinematic model and the g_RobotPosition and g_PositionerPosition arrays for
' g_CommRobot, so g_CommRobot must be set before it is called. ConnectEmulator closes the remote
' link and the position stream, reopens the stream, and then calls TcpInitNo, which waits for the
' remote link to open. checkSingular updates g_Singular and feeds g_CaptureInfo.sngl through the
' m_SingularCaptureCount countdown.
Imports System.IO
Imports devDept.Geometry

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Countdown shared by all robots. checkSingular sets it to 10 on any singular hit and lowers
    ''' it once per robot checked.
    ''' </summary>
    Private m_SingularCaptureCount As Short

    ''' <summary>
    ''' Splits the translation of trans between the robot model and external axes 6, 7 and 8 (X, Y,
    ''' Z). For each axis, the part of the target the model does not cover is moved onto the axis,
    ''' the model coordinate is shifted to match, and rb.Cbtop is checked. If that check fails, the
    ''' shift shrinks by 10 per pass until Cbtop passes or about one second elapses. On timeout the
    ''' model coordinate is restored and the axis position is left unchanged.
    ''' </summary>
    Private Sub OMP_AxisTip(ByVal trans As Transformation)
        Dim rb As Object
        Dim p_out, m, wk9 As Double
        Dim p_In, b_to_pase As Single
        Dim k As Short
        Dim pos As Single
        Dim end_to_tip As Double
        Dim sh As New Stopwatch

        ' rb is late-bound (Object), so members such as X, x, Cbtop and cbtop resolve at run time.
        ' Its coordinates are multiplied by 1000 before they are compared with the transformation
        ' and the axis positions.
        rb = g_RobotKinematic(g_CommRobot, 1)
        ' m is the axis move needed and wk9 is the resulting axis position. For example, target
        ' 2500, rb.X 1.2 and an axis at 300 give m = 2500 − 1200 − 300 = 1000 and wk9 = 1300.
        m = trans.Matrix(0, 3) - (rb.X * 1000) - g_RobotPosition(g_CommRobot, 6)
        wk9 = m + g_RobotPosition(g_CommRobot, 6)
        With g_RobotAttribute(g_CommRobot, 6)
            If .existAxis = True Then
                ' Limits of 0 and 0 are treated as an unlimited axis, so any wk9 is accepted.
                If (.min <= wk9 And .max >= wk9) Or (.max = 0 And .min = 0) Then
                    pos = rb.X
                    ' The model moves opposite to the axis, so the sum of axis and model still
                    ' reaches the target.
                    rb.X = rb.X - (m / 1000)
                    If rb.Cbtop = True Then
                        g_RobotPosition(g_CommRobot, 6) = wk9
                    Else
                        ' Retries with a smaller move: m steps 10 toward zero per pass (1000, 990,
                        ' 980 …), and the axis is advanced by whatever m finally passes. Calling
                        ' Start on a running Stopwatch has no effect, so the timeout counts from
                        ' the first pass.
                        sh.Reset()
                        Do
                            sh.Start()
                            If sh.ElapsedMilliseconds > 1000 Then
                                rb.X = pos
                                Exit Do
                            End If
                            If m > 0 Then
                                m = m - 10
                            Else
                                m = m + 10
                            End If
                            rb.X = pos - (m / 1000)
                            If rb.cbtop = True Then
                                g_RobotPosition(g_CommRobot, 6) += m
                                Exit Do
                            End If
                        Loop
                    End If
                Else
                    ' The target lies outside the axis limits, so the axis is clamped to the
                    ' nearer limit and the model absorbs the remainder. With min 0, max 1000, wk9
                    ' 1300 and a current position of 300, m becomes 700 and b_to_pase becomes
                    ' 1000.
                    p_In = rb.x
                    If .min >= wk9 Then
                        m = .min - g_RobotPosition(g_CommRobot, 6)
                        b_to_pase = .min
                    Else
                        If .max <= wk9 Then
                            m = .max - g_RobotPosition(g_CommRobot, 6)
                            b_to_pase = .max
                        End If
                    End If
                    rb.X = rb.X - (m / 1000)
                    If rb.Cbtop = True Then
                        g_RobotPosition(g_CommRobot, 6) = b_to_pase
                    Else
                        sh.Reset()
                        Do
                            sh.Start()
                            If sh.ElapsedMilliseconds > 1000 Then
                                rb.X = p_In
                                Exit Do
                            End If
                            ' This is the same shrink-toward-zero retry as in the in-range branch,
                            ' with the comparison written the other way round.
                            If m < 0 Then
                                m = m + 10
                            Else
                                m = m - 10
                            End If
                            rb.X = p_In - m / 1000
                            If rb.cbtop = True Then
                                g_RobotPosition(g_CommRobot, 6) += m
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            End If
        End With

        ' The Y axis (index 7) repeats the X logic, with p_out as the move and end_to_tip as the
        ' resulting axis position.
        p_out = trans.Matrix(1, 3) - (rb.Y * 1000) - g_RobotPosition(g_CommRobot, 7)
        end_to_tip = p_out + g_RobotPosition(g_CommRobot, 7)
        With g_RobotAttribute(g_CommRobot, 7)
            If .existAxis = True Then
                If (.min <= end_to_tip And .max >= end_to_tip) Or (.max = 0 And .min = 0) Then
                    pos = rb.y
                    rb.y = rb.y - (p_out / 1000)
                    If rb.Cbtop = True Then
                        g_RobotPosition(g_CommRobot, 7) = end_to_tip
                    Else
                        sh.Reset()
                        Do
                            sh.Start()
                            If sh.ElapsedMilliseconds > 1000 Then
                                rb.y = pos
                                Exit Do
                            End If
                            If p_out > 0 Then
                                p_out = p_out - 10
                            Else
                                p_out = p_out + 10
                            End If
                            rb.y = pos - (p_out / 1000)
                            If rb.cbtop = True Then
                                g_RobotPosition(g_CommRobot, 7) += p_out
                                Exit Do
                            End If
                        Loop
                    End If
                Else
                    p_In = rb.y
                    If .min >= end_to_tip Then
                        p_out = .min - g_RobotPosition(g_CommRobot, 7)
                        b_to_pase = .min
                    Else
                        If .max <= end_to_tip Then
                            p_out = .max - g_RobotPosition(g_CommRobot, 7)
                            b_to_pase = .max
                        End If
                    End If
                    rb.Y = rb.Y - (p_out / 1000)
                    If rb.Cbtop = True Then
                        g_RobotPosition(g_CommRobot, 7) = b_to_pase
                    Else
                        sh.Reset()
                        Do
                            sh.Start()
                            If sh.ElapsedMilliseconds > 1000 Then
                                rb.y = p_In
                                Exit Do
                            End If
                            If p_out < 0 Then
                                p_out = p_out + 10
                            Else
                                p_out = p_out - 10
                            End If
                            rb.y = p_In - (p_out / 1000)
                            If rb.cbtop = True Then
                                g_RobotPosition(g_CommRobot, 7) += p_out
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            End If
        End With

        ' When axis 8's direction vector points downward, its current position is not subtracted,
        ' so m is the full difference between the target Z and the model Z.
        If g_RobotAttribute(g_CommRobot, 8).vec.Z < 0 Then
            m = trans.Matrix(2, 3) - (rb.Z * 1000)
        Else
            m = trans.Matrix(2, 3) - (rb.Z * 1000) - g_RobotPosition(g_CommRobot, 8)
        End If

        wk9 = m + g_RobotPosition(g_CommRobot, 8)
        With g_RobotAttribute(g_CommRobot, 8)
            If .existAxis = True Then
                If (.min <= wk9 And .max >= wk9) Or (.max = 0 And .min = 0) Then
                    pos = rb.z
                    rb.Z = rb.Z - (m / 1000)
                    If rb.Cbtop = True Then
                        g_RobotPosition(g_CommRobot, 8) = wk9
                    Else
                        sh.Reset()
                        Do
                            sh.Start()
                            If sh.ElapsedMilliseconds > 1000 Then
                                rb.z = pos
                                Exit Do
                            End If
                            If m > 0 Then
                                m = m - 10
                            Else
                                m = m + 10
                            End If
                            rb.z = pos - (m / 1000)
                            If rb.cbtop = True Then
                                g_RobotPosition(g_CommRobot, 8) += m
                                Exit Do
                            End If
                        Loop
                    End If
                Else
                    p_In = rb.z
                    If .min >= wk9 Then
                        m = .min - g_RobotPosition(g_CommRobot, 8)
                        b_to_pase = .min
                    Else
                        If .max <= wk9 Then
                            m = .max - g_RobotPosition(g_CommRobot, 8)
                            b_to_pase = .max
                        End If
                    End If
                    rb.z = rb.z - (m / 1000)

                    If rb.Cbtop = True Then
                        g_RobotPosition(g_CommRobot, 8) = b_to_pase
                    Else
                        sh.Reset()
                        Do
                            sh.Start()
                            If sh.ElapsedMilliseconds > 1000 Then
                                rb.z = p_In
                                Exit Do
                            End If
                            If m < 0 Then
                                m = m + 10
                            Else
                                m = m - 10
                            End If
                            rb.z = p_In - (m / 1000)
                            If rb.cbtop = True Then
                                g_RobotPosition(g_CommRobot, 8) += m
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            Else
                ' Without axis 8, each sliding positioner axis pointing up (vec.Z ≥ 0.99) takes
                ' the Z move instead. Here the model is raised by m rather than lowered. m is not
                ' reset between positioner axes, so each matching axis receives the m left by the
                ' previous one.
                For k = 0 To 5
                    With g_PositionerAttribute(g_CommRobot, k)
                        If .slide = True Then
                            If .vec.Z >= 0.99 Then
                                pos = rb.z
                                rb.Z = rb.Z + m / 1000
                                If rb.Cbtop = True Then
                                    g_PositionerPosition(g_CommRobot, k) += m
                                Else
                                    sh.Reset()
                                    Do
                                        sh.Start()
                                        If sh.ElapsedMilliseconds > 1000 Then
                                            rb.z = pos
                                            Exit Do
                                        End If
                                        If m > 0 Then
                                            m = m - 10
                                        Else
                                            m = m + 10
                                        End If
                                        rb.z = pos + (m / 1000)
                                        If rb.cbtop = True Then
                                            g_PositionerPosition(g_CommRobot, k) += m
                                            Exit Do
                                        End If
                                    Loop
                                End If
                            End If
                        End If
                    End With
                Next
            End If
        End With
        ' This only releases the local reference; the model stays in g_RobotKinematic with its
        ' shifted coordinates.
        rb = Nothing
    End Sub

    ''' <summary>
    ''' Toggles the tool-path window, opening it in pre-collision-check mode. Nothing happens when
    ''' the current robot has no kinematic model.
    ''' </summary>
    Private Sub PreColCheck_Click(sender As Object, e As EventArgs) Handles PreColCheck.Click
        If (g_RobotKinematic(g_CommRobot, 1) Is Nothing) Then Exit Sub
        If (frmToolPath.Instance.Visible) Then
            frmToolPath.Instance.Close()
        Else
            frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.PreColCheck
            frmToolPath.Instance.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Check marks are recomputed from window visibility on each opening rather than tracked
    ''' elsewhere.
    ''' </summary>
    Private Sub mnHelp_DropDownOpening(sender As Object, e As EventArgs) Handles mnHelp.DropDownOpening
        ToolStripMenu_ShortCut.Checked = frmShortcutList.Instance.Visible
        ToolStripMenu_Version.Checked = frmVersion.Instance.Visible
    End Sub

    Private Sub mnRemote_DropDownOpening(sender As Object, e As EventArgs) Handles mnRemote.DropDownOpening
        RemoteArcFailedRecover.Checked = frmErrorTraject.Instance.Visible
    End Sub

    ''' <summary>
    ''' Initialises the remote link for robot rbtno when its display is enabled. If the registry
    ''' flag at index 1 + rbtno*2 is "True" (robot 0 reads index 1, robot 2 reads index 5), it
    ''' starts the connection timer and waits for bOpen.
    ''' </summary>
    Private Sub TcpInitNo(rbtno As Integer)
        Dim stopwatch As New Stopwatch()

        If g_DispRobotEnable(rbtno) <> 0 Then
            g_CommRemote(rbtno).initRemote(rbtno)
            g_CommRemote(rbtno).bDisconnect = False
            g_CommRemote(rbtno).ChkState()
            If g_RegData.RobotConnect(1 + (rbtno * 2)) = "True" Then

                EnableConnTimer(rbtno, True)

                stopwatch.Start()
                ' DoEvents keeps the UI responsive while waiting. Elapsed.Seconds is the
                ' whole-second part of the elapsed time, so the wait ends once 6 seconds have
                ' passed, or earlier when bOpen becomes True.
                While (g_CommRemote(rbtno).bOpen = False)
                    If (stopwatch.Elapsed.Seconds > 5) Then
                        Exit While
                    End If
                    Application.DoEvents()
                End While
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restarts communication for robot rbtno in a fixed order: stop the connection timer, close
    ''' the remote link, close the position stream if it is open, reopen the stream in Position
    ''' mode, then reinitialise the remote link. bDisconnect is set to True here and cleared again
    ''' inside TcpInitNo.
    ''' </summary>
    Public Sub ConnectEmulator(rbtno As Integer)
        Sleep(1000)

        EnableConnTimer(rbtno, False)
        g_CommRemote(rbtno).bDisconnect = True
        g_CommRemote(rbtno).CloseComm()
        Sleep(2500)

        If m_Comm = True Then
            If g_DispRobotEnable(rbtno) <> 0 Then
                g_CommPosition(rbtno).ExitComm()
                g_CommPosition(rbtno).CloseComm()
            End If
            m_Comm = False
        End If
        ' This block always runs, because the block above leaves m_Comm False. The position stream
        ' is therefore reopened whether or not it was open before.
        If m_Comm = False Then
            If g_DispRobotEnable(rbtno) <> 0 Then
                g_CommPosition(rbtno).OpenComm(rbtno)
                g_CommPosition(rbtno).StartComm(CCommPosition.RecvDataModeEnum.Position, True, True)
            End If
            m_Comm = True
        End If

        TcpInitNo(rbtno)
    End Sub

    ''' <summary>
    ''' Shows the panel with this form as its owner, then calls CheckGetMode on the shown instance.
    ''' </summary>
    Public Sub PannelDispEmulator()
        frmPannel.Instance.Show(Me)
        frmPannel.Instance.CheckGetMode()
    End Sub

    ''' <summary>
    ''' Recomputes g_Singular for robots 0 to 3. A robot is flagged when its absolute axis 4
    ''' position is below Singularity(1); otherwise it is flagged when the model's wx, wy horizontal
    ''' distance × 1000 is below Singularity(0). Robots without a model stay False and do not
    ''' consume the capture countdown.
    ''' </summary>
    Private Sub checkSingular()
        Dim wk0 As Single
        Dim no As Short
        Dim k As Short

        For no = 0 To 3
            g_Singular(no) = False
            If Not g_RobotKinematic(no, 1) Is Nothing Then
                If Math.Abs(g_RobotPosition(no, 4)) < g_RegData.Singularity(1) Then
                    g_Singular(no) = True
                    m_SingularCaptureCount = 10
                Else
                    ' The robot's current joint values are loaded into the model before Cptob is
                    ' called, and wx and wy are read afterwards.
                    With g_RobotKinematic(no, 1)
                        For k = 0 To 5
                            .angle(k) = g_RobotPosition(no, k)
                        Next
                        .Cptob()

                        ' For example, wx 0.003 and wy 0.004 give 0.005 × 1000 = 5, which is
                        ' flagged when Singularity(0) is greater than 5.
                        wk0 = Math.Sqrt((.wx ^ 2 + .wy ^ 2)) * 1000
                        If wk0 < g_RegData.Singularity(0) Then
                            g_Singular(no) = True
                            m_SingularCaptureCount = 10
                        End If
                    End With
                End If
                ' The count is shared by all robots and counts down once per robot checked, not once
                ' per pass. After any singular hit, the next 10 robot checks copy that robot's
                ' g_ArcOn state into g_CaptureInfo.sngl.
                If m_SingularCaptureCount > 0 Then
                    g_CaptureInfo.sngl(no) = g_ArcOn(no)
                    m_SingularCaptureCount -= 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Toggles the air-cut trajectory window. Opening is refused in remote mode with the
    ''' ActualMachine sub-mode, and also while the error-trajectory window is open, which the
    ''' message treats as exclusive.
    ''' </summary>
    Private Sub ToolStripMenuItem_AirCut_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_AirCut.Click
        If frmTraject.Instance.Visible Then
            frmTraject.Instance.Close()
            Exit Sub
        End If
        If g_RegData.RemoteMode = "True" Then
            If g_RemoteSubMode = enRemoteSubMode.ActualMachine Then
                MessageBox.Show(My.Resources.FF_View_25)
                Exit Sub
            End If
        End If
        If frmErrorTraject.Instance.Visible Then
            MessageBox.Show(My.Resources.Traject_ExclusiveMessage)
        Else
            frmTraject.Instance.Show(Me)
        End If
    End Sub
    Private Sub ToolStripMenu_Help_Click(sender As Object, e As EventArgs) Handles ToolStripMenu_Help.Click
        ' The relative path resolves against the process working directory. Process.Start opens
        ' the PDF with its associated application, and nothing happens when the file is absent.
        If (File.Exists("help-JP.pdf")) Then
            System.Diagnostics.Process.Start("help-JP.pdf")
        End If
    End Sub
    ''' <summary>
    ''' Unlike the shortcut item, this only opens the window and never closes it, and it shows the
    ''' window without an owner.
    ''' </summary>
    Private Sub ToolStripMenu_Version_Click(sender As Object, e As EventArgs) Handles ToolStripMenu_Version.Click
        If (frmVersion.Instance.Visible = False) Then
            frmVersion.Instance.Show()
        End If
    End Sub

    ''' <summary>
    ''' Handles both the menu item and the ShortCut control, and both toggle the same window.
    ''' </summary>
    Private Sub ToolStripMenu_ShortCut_Click(sender As Object, e As EventArgs) Handles ToolStripMenu_ShortCut.Click, ShortCut.Click
        Dim visible As Boolean = frmShortcutList.Instance.Visible

        If (visible) Then
            frmShortcutList.Instance.Close()
        Else
            frmShortcutList.Instance.Show(Me)
        End If
    End Sub
    ''' <summary>
    ''' Check and enabled states are recomputed on every opening, with IsEmulatorMenuEnable deciding
    ''' whether the emulator item is enabled.
    ''' </summary>
    Private Sub mnTest_DropDownOpened(sender As Object, e As EventArgs) Handles mnTest.DropDownOpened
        ToolStripMenuItem_EmulatorExe.Checked = frmEmulator.Instance.Visible
        ToolStripMenuItem_EmulatorExe.Enabled = IsEmulatorMenuEnable()

        ToolStripMenuItem_AirCut.Checked = frmTraject.Instance.Visible
    End Sub

End Class
