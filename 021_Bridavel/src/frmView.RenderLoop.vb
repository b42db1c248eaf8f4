' Keeps the 3D view of up to four robots running and links its display menu to the helper windows.
' Timer1_Tick starts renderloop, which runs inside that tick until m_bRender is cleared. Each pass
' receives robot data, updates the emulator and instant-calc windows, redraws at most about once a
' millisecond, and checks wire touches and collisions. It also records or plays back capture data
' and updates the frame rate shown in the title bar. The two GetEdgePoint functions turn a stored
' edge point, plus an optional offset vector, into world or robot coordinates using the block
' transforms of the edge's parent chain.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Management
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    Public WithEvents _mnSubDisp_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_11 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_12 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Value of timeGetTime at the end of the previous render pass. It is kept between passes, and
    ''' between runs of renderloop, so each pass can measure the real time since the one before.
    ''' </summary>
    Private m_PrevFrameTime As Integer

    ''' <summary>
    ''' Makes each display menu check mark match its window's visibility or setting, so the menu
    ''' stays correct after a window is closed some other way. The mark-name item is enabled only
    ''' when g_RegData.markName is the string "True"; otherwise m_bDispMarkName is also forced off,
    ''' so the item cannot stay checked while disabled.
    ''' </summary>
    Private Sub refreshMenu()
        _mnSubDisp_0.Checked = frmInfo.Instance.Visible
        _mnSubDisp_1.Checked = frmSetting.Instance.Visible
        ShortCut.Checked = frmShortcutList.Instance.Visible
        _mnSubDisp_5.Checked = frmPannel.Instance.Visible
        _mnSubDisp_3.Checked = frmRecorder.Instance.Visible
        _mnSubDisp_4.Checked = frmStatus.Instance.Visible
        _mnSubDisp_2.Checked = frmCapture.Instance.Visible
        _mnSubDisp_10.Checked = g_RegData.Marking
        If (g_RegData.markName = "True") Then
            _mnSubDisp_11.Enabled = True
        Else
            _mnSubDisp_11.Enabled = False
            m_bDispMarkName = False
        End If
        _mnSubDisp_11.Checked = m_bDispMarkName
        _mnSubDisp_12.Checked = frmToolPara.Instance.Visible

        Dim i As Integer
        For i = 0 To 3
            ' Robots without a cone object are skipped, so their menu items keep their previous
            ' check state.
            If (Not m_Cone(i) Is Nothing) Then
                m_ConeMarkMenuItemRobots(i).Checked = m_Cone(i).GlobalVisible
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the info window if it is hidden and closes it if it is shown.
    ''' </summary>
    Private Sub _mnSubDisp_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubDisp_0.Click
        Dim bVisible As Boolean = frmInfo.Instance.Visible
        If (bVisible = True) Then
            frmInfo.Instance.Close()
        Else
            frmInfo.Instance.Show(Me)

            Dim i As Integer
            ' When the window opens, the six joint values in g_RobotPosition for the current robot
            ' are copied into its kinematic model and Cptob is called, so the window starts from
            ' the present pose and not a stale one.
            If (g_RobotKinematic(g_CommRobot, 1) IsNot Nothing) Then
                With g_RobotKinematic(g_CommRobot, 1)
                    For i = 0 To 5
                        .angle(i) = g_RobotPosition(g_CommRobot, i)
                    Next i
                    .Cptob()
                End With
            End If
        End If
    End Sub

    Private Sub _mnSubDisp_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubDisp_1.Click
        Dim bVisible As Boolean = frmSetting.Instance.Visible
        If (bVisible = True) Then
            frmSetting.Instance.Close()
        Else
            frmSetting.Instance.Show(Me)
        End If
    End Sub

    Private Sub _mnSubDisp_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubDisp_4.Click
        If (frmStatus.Instance.Visible = True) Then
            frmStatus.Instance.Close()
        Else
            frmStatus.Instance.Show(Me)
        End If
    End Sub

    Private Sub _mnSubDisp_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubDisp_12.Click
        Dim bVisible As Boolean = frmToolPara.Instance.Visible
        If (bVisible = True) Then
            frmToolPara.Instance.Close()
        Else
            frmToolPara.Instance.Show(Me)
        End If
    End Sub

    Private Sub _mnSubDisp_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubDisp_2.Click
        Dim bVisible As Boolean = frmCapture.Instance.Visible
        If (bVisible = True) Then
            frmCapture.Instance.Close()
        Else
            frmCapture.Instance.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the panel window. The window is refused in remote mode, and the user is shown a
    ''' message instead.
    ''' </summary>
    Private Sub _mnSubDisp_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubDisp_5.Click
        If (g_RegData.RemoteMode = "True") Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_View_23"))
            Exit Sub
        End If
        If (frmPannel.Instance.Visible = True) Then
            frmPannel.Instance.Close()
        Else
            ' When robots are running in the emulator, only those robot numbers are shown. The
            ' panel is enabled in every mode except JobEdit. With no running robots, all four are
            ' shown and the panel is enabled.
            Dim RunningRobotNoList As List(Of Integer) = frmEmulator.Instance.RunningRobotNoList
            If RunningRobotNoList.Count > 0 Then
                Dim RobotNo As Integer
                For RobotNo = 0 To 3
                    frmPannel.Instance.ShowRobot(RobotNo) = RunningRobotNoList.Contains(RobotNo)
                Next

                Dim editmode As Boolean = If(JobModeSw.Mode = JobModeSwitch.ModeEnum.JobEdit, False, True)
                frmPannel.Instance.SetEnable(editmode)
            Else
                Dim RobotNo As Integer
                For RobotNo = 0 To 3
                    frmPannel.Instance.ShowRobot(RobotNo) = True
                Next
                frmPannel.Instance.SetEnable(True)
            End If

            ' CheckGetMode is called after Show, so it runs against the visible window.
            frmPannel.Instance.Show(Me)
            frmPannel.Instance.CheckGetMode()
        End If
    End Sub

    ''' <summary>
    ''' UpDateInfo runs on every tick. The render loop starts only if rendering is on and the loop
    ''' is not already running. Because renderloop does not return until m_bRender goes False, this
    ''' tick handler stays inside that call for the whole session.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        UpDateInfo()
        If (Not m_bRender) Then
            Exit Sub
        End If
        If (m_bRenderLoop) Then
            Exit Sub
        End If
        renderloop()
    End Sub


    ''' <summary>
    ''' Puts the edge point at index into posi and returns True. It returns False, leaving posi
    ''' unchanged, when there are no edges, the index is out of range, or positioner angles are
    ''' wanted but no parent block is found.
    ''' </summary>
    Public Function GetEdgePointWorldFrame(ByVal index As Integer, ByVal reflectPositionerAngle As Boolean, ByVal tipORbottomORPosi As String, ByRef posi As Point3D) As Boolean
        If m_Edges Is Nothing Then Return False
        If index < 0 Or index >= m_Edges.Length Then Return False

        Dim edge_pt As Point3D
        edge_pt = Point3D.Origin
        edge_pt = m_Edges(index)

        Dim tipBotomPosi_Array(3) As Double
        ' The selector picks the point: "tip" is the edge point itself, while "torch_bottom",
        ' "posi_bottom" and "kabe" add m_V1s, m_V2s or m_V3s at the same index. Any other string
        ' leaves X, Y and Z at zero, so the model origin is used. The m_V arrays must be at least
        ' as long as m_Edges.
        If tipORbottomORPosi = "tip" Then
            tipBotomPosi_Array(0) = edge_pt.X
            tipBotomPosi_Array(1) = edge_pt.Y
            tipBotomPosi_Array(2) = edge_pt.Z
        ElseIf tipORbottomORPosi = "torch_bottom" Then
            tipBotomPosi_Array(0) = edge_pt.X + m_V1s(index).X
            tipBotomPosi_Array(1) = edge_pt.Y + m_V1s(index).Y
            tipBotomPosi_Array(2) = edge_pt.Z + m_V1s(index).Z
        ElseIf tipORbottomORPosi = "posi_bottom" Then
            tipBotomPosi_Array(0) = edge_pt.X + m_V2s(index).X
            tipBotomPosi_Array(1) = edge_pt.Y + m_V2s(index).Y
            tipBotomPosi_Array(2) = edge_pt.Z + m_V2s(index).Z
        ElseIf tipORbottomORPosi = "kabe" Then
            tipBotomPosi_Array(0) = edge_pt.X + m_V3s(index).X
            tipBotomPosi_Array(1) = edge_pt.Y + m_V3s(index).Y
            tipBotomPosi_Array(2) = edge_pt.Z + m_V3s(index).Z
        End If

        ' A fourth component of 1 makes the 4x4 multiply below apply the translation part of the
        ' transform, not only rotation.
        tipBotomPosi_Array(3) = 1
        ' Without positioner angles, the point stays in the edge's local coordinates and no block
        ' lookup is done.
        If (reflectPositionerAngle = False) Then
            posi.X = tipBotomPosi_Array(0)
            posi.Y = tipBotomPosi_Array(1)
            posi.Z = tipBotomPosi_Array(2)
            Return True
        End If
        Dim parents_transform As New Transformation()
        Dim f As Boolean = True
        Dim NodeFromRoot() As String
        NodeFromRoot = Split(m_EdgeParent, ",")
        ' The parent path m_EdgeParent is a comma-separated list of block names. Every block in
        ' m_BlockRef_list whose name is on that list is multiplied in, in the order of
        ' m_BlockRef_list and not the order of the path. A name that appears twice in the path is
        ' applied twice. Flag f marks that the first match replaces the identity, not multiplies
        ' into it.
        For Each bx As BlockReference In m_BlockRef_list
            For i As Integer = 0 To NodeFromRoot.Length - 1
                If (bx.BlockName = NodeFromRoot(i)) Then
                    If (f = True) Then
                        parents_transform = bx.Transformation
                        f = False
                    Else
                        parents_transform *= bx.Transformation
                    End If
                End If
            Next
        Next
        If (f = True) Then Return False
        Dim posi_ar() As Double
        posi_ar = Matrix.Multiply4x(parents_transform.Matrix, tipBotomPosi_Array)
        posi.X = posi_ar(0)
        posi.Y = posi_ar(1)
        posi.Z = posi_ar(2)
        Return True
    End Function

    ''' <summary>
    ''' Works like GetEdgePointWorldFrame, with positioner angles always applied, and then moves the
    ''' result into the current robot's frame. The offset-vector selector here takes "hiraita", not
    ''' "kabe", for m_V3s. It has the same False returns for a missing edge list, a bad index or no
    ''' matching parent block.
    ''' </summary>
    Public Function GetEdgePointRobotFrame(ByVal index As Integer, ByRef posi As Point3D, ByVal tipORbottomORPosi As String) As Boolean
        If m_Edges Is Nothing Then Return False
        If index < 0 Or index >= m_Edges.Length Then Return False

        Dim edge_pt As Point3D
        edge_pt = Point3D.Origin
        edge_pt = m_Edges(index)

        Dim parents_transform As New Transformation()
        ' ======================================================================
        ' Positioner Transform
        Dim f As Boolean = True
        Dim NodeFromRoot() As String
        NodeFromRoot = Split(m_EdgeParent, ",")
        For Each bx As BlockReference In m_BlockRef_list
            For i As Integer = 0 To NodeFromRoot.Length - 1
                If (bx.BlockName = NodeFromRoot(i)) Then
                    If (f = True) Then
                        parents_transform = bx.Transformation
                        f = False
                    Else
                        parents_transform *= bx.Transformation
                    End If
                End If
            Next
        Next
        If (f = True) Then Return False

        Dim tipBotomPosi_Array(3) As Double
        If tipORbottomORPosi = "tip" Then
            tipBotomPosi_Array(0) = edge_pt.X
            tipBotomPosi_Array(1) = edge_pt.Y
            tipBotomPosi_Array(2) = edge_pt.Z
        ElseIf tipORbottomORPosi = "torch_bottom" Then
            tipBotomPosi_Array(0) = edge_pt.X + m_V1s(index).X
            tipBotomPosi_Array(1) = edge_pt.Y + m_V1s(index).Y
            tipBotomPosi_Array(2) = edge_pt.Z + m_V1s(index).Z
        ElseIf tipORbottomORPosi = "posi_bottom" Then
            tipBotomPosi_Array(0) = edge_pt.X + m_V2s(index).X
            tipBotomPosi_Array(1) = edge_pt.Y + m_V2s(index).Y
            tipBotomPosi_Array(2) = edge_pt.Z + m_V2s(index).Z
        ElseIf tipORbottomORPosi = "hiraita" Then
            tipBotomPosi_Array(0) = edge_pt.X + m_V3s(index).X
            tipBotomPosi_Array(1) = edge_pt.Y + m_V3s(index).Y
            tipBotomPosi_Array(2) = edge_pt.Z + m_V3s(index).Z
        End If

        tipBotomPosi_Array(3) = 1
        Dim posi_ar() As Double
        posi_ar = Matrix.Multiply4x(parents_transform.Matrix, tipBotomPosi_Array)
        posi.X = posi_ar(0)
        posi.Y = posi_ar(1)
        posi.Z = posi_ar(2)

        ' Positioner Transform
        ' ======================================================================

        ' ======================================================================
        ' ROBOT Transform
        Dim posiRTMatrix As Transformation = New Transformation(1.0)
        ' detectWireTouch maps robot points into the model with the product of the offset and base
        ' matrices. Here that same product is inverted to map the model point back into robot
        ' coordinates. The Clone calls keep the stored matrices unchanged.
        posiRTMatrix = m_rbtOffsetMatrix(g_CommRobot).Clone()

        Dim posiSHMatrix As Transformation = New Transformation(1.0)
        posiSHMatrix = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone()

        Dim posiPositiveMatrix As Transformation = New Transformation(1.0)
        posiPositiveMatrix = posiSHMatrix * posiRTMatrix
        posiPositiveMatrix.Invert()
        posi.TransformBy(posiPositiveMatrix)

        ' Values 6 and 7 of the robot position are then added to X and Y. Value 8 is added to Z
        ' only when the Z component of robot attribute 8 is not negative.
        posi.X = posi.X + g_RobotPosition(g_CommRobot, 6)
        posi.Y = posi.Y + g_RobotPosition(g_CommRobot, 7)

        If (g_RobotAttribute(g_CommRobot, 8).vec.Z < 0) Then
        Else
            posi.Z = posi.Z + g_RobotPosition(g_CommRobot, 8)
        End If

        ' ROBOT Transform
        ' ======================================================================

        Return True
    End Function

    ''' <summary>
    ''' The m_bRenderLoop flag stops a second loop from starting while one is running.
    ''' Application.DoEvents inside the loop lets other events run, and those events can reach this
    ''' method again. The flag is cleared only after m_bRender goes False and the loop leaves.
    ''' </summary>
    Public Sub renderloop()
        If (m_bRenderLoop = True) Then
            Exit Sub
        End If
        m_bRenderLoop = True

        animationExe(True, True, False)

        Dim frameRate As Integer
        Dim ElapsedTime As Integer

        Dim frame As Integer
        Dim frame2 As Integer

        ' tc and tc3 time the one-second frame-rate window, tc5 the receive work, tc6 the wire and
        ' IO checks, tc8 collision, and tc9 drawing. tc1 limits how often the view redraws, tc4
        ' limits how often bits are sent, and tc7 times the delay before movement is enabled.
        Dim tc As Stopwatch = New Stopwatch()
        Dim tc1 As Stopwatch = New Stopwatch()
        Dim tc2 As Stopwatch = New Stopwatch()
        Dim tc3 As Stopwatch = New Stopwatch()
        Dim tc4 As Stopwatch = New Stopwatch()
        Dim tc5 As Stopwatch = New Stopwatch()
        Dim tc6 As Stopwatch = New Stopwatch()
        Dim tc7 As Stopwatch = New Stopwatch()
        Dim tc8 As Stopwatch = New Stopwatch()
        Dim tc9 As Stopwatch = New Stopwatch()

        tc.Start()
        tc3.Start()
        tc5.Start()
        tc6.Start()
        tc9.Start()
        tc1.Start()
        tc8.Start()
        tc7.Start()
        tc4.Start()
        Dim tcInfo As Stopwatch = Stopwatch.StartNew()
        ' Both counters start at 10, not 0, so the first one-second window counts ten extra
        ' frames. From then on they restart at 0.
        frame = 10
        frame2 = 10
        animationExe(True, True, False)
        Dim searchTouched(3) As Boolean
        Dim collision As Boolean
        Dim remoteCount As Integer
        Dim ioC As Integer
        Dim vcGoL As Boolean = False
        Dim VcGoDelay As Integer = 0
        ' The delay before movement is enabled comes from the frmViewEnableTimer app setting. If
        ' that setting is missing, not an integer, or negative, 2000 ms is used. Zero is allowed
        ' and enables movement on the first pass.
        If (Integer.TryParse(System.Configuration.ConfigurationManager.AppSettings("frmViewEnableTimer"), VcGoDelay) = False) Then
            VcGoDelay = 2000
        Else
            If (VcGoDelay < 0) Then VcGoDelay = 2000
        End If
        Model1.Entities.Regen()
        Model1.Refresh()
        Application.DoEvents()
        While (m_bRender = True)
            Try
                ' While the form is minimized, each pass only sleeps 100 ms and pumps messages. No
                ' receiving, drawing or checks take place.
                If (Me.WindowState = FormWindowState.Minimized) Then
                    Sleep(100)
                    Application.DoEvents()
                    Continue While
                End If

                ' In remote mode this switches between sub-modes. It leaves ActualMachine when the
                ' current robot has stopped while the error-trajectory window is shown, or when
                ' its port is closed. It goes back to ActualMachine once the port is open and the
                ' robot is moving, or the error window is hidden.
                If (g_RegData.RemoteMode = "True") Then
                    If (g_RemoteSubMode = enRemoteSubMode.ActualMachine) Then
                        If (g_RobotMove(g_CommRobot) = False AndAlso frmErrorTraject.Instance.Visible = True) OrElse g_CommPosition(g_CommRobot).bOpen = False Then
                            g_RemoteSubMode = enRemoteSubMode.NoCommunicate
                            RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
                        End If
                    ElseIf (g_RemoteSubMode = enRemoteSubMode.NoCommunicate) Then
                        If (g_CommPosition(g_CommRobot).bOpen) Then
                            If (g_RobotMove(g_CommRobot)) Then
                                g_RemoteSubMode = enRemoteSubMode.ActualMachine
                                RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
                            Else
                                If (frmErrorTraject.Instance.Visible = True) Then
                                Else
                                    g_RemoteSubMode = enRemoteSubMode.ActualMachine
                                    RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
                                End If
                            End If
                        End If
                    End If
                End If
                tc5.Start()
                frame += 1

                If (g_RegData.RemoteMode = "True" AndAlso g_RemoteSubMode = enRemoteSubMode.NoCommunicate) Then 'ローカルモードでEmulation中にRemote通信試行は行わない
                    For remoteCount = 0 To 3
                        g_CommPosition(remoteCount).RecieveOnlyComm(frameRate)
                    Next
                Else
                    For remoteCount = 0 To 3
                        g_CommPosition(remoteCount).RecieveComm(frameRate)
                    Next
                End If

                If frmEmulator.Instance.Visible Then
                    frmEmulator.Instance.EnableSaveButton()
                    frmEmulator.Instance.UpdateCycleTime()
                End If

                If frmInstantCalc.Instance.Visible Then
                    frmInstantCalc.Instance.CheckInstantCalc()
                End If

                UpdateCableCurve(False)
                tc5.Stop()

                ' Runs on every pass. The heavier redraw below runs only once tc1 shows more than
                ' 1 ms since the last redraw.
                animationExe(False, True, False)
                If (tc1.ElapsedMilliseconds > 1) Then
                    frame2 += 1
                    tc1.Reset()
                    tc1.Start()
                    tc9.Start()

                    ' A mouse-move event is built from the current cursor position and the stored
                    ' button, so hover handling in Model1 stays current even when the mouse has
                    ' not moved.
                    Dim _pos1 As Point
                    Dim _pos2 As Point
                    _pos1 = Cursor.Position
                    _pos2 = Me.Model1.PointToClient(_pos1)
                    Dim e1 As MouseEventArgs = New MouseEventArgs(m_MouseDownbtn, 0, _pos2.X, _pos2.Y, 0)
                    Model1_MouseMove(e1)

                    For rNo As Integer = 0 To 3
                        Createwire(rNo)
                    Next
                    Model1.Invalidate()
                    Application.DoEvents()
                    tc9.Stop()

                    If (Model2.Visible) Then
                        Model2.Entities.Regen()
                        Model2.Refresh()
                    End If
                End If

                ' Wire-touch detection, search flags, the emulator RAM-out check, bit sending and
                ' collision run only while Message_txt holds the text "end".
                If (Me.Message_txt.Text = "end") Then
                    tc6.Start()
                    For rNo As Integer = 0 To 3
                        searchTouched(rNo) = False
                        If (detectWireTouch(rNo) = True) Then
                            searchTouched(rNo) = True
                        End If
                    Next

                    ' With dummy search on, ChkDumSearch handles the search state, and the touches
                    ' just found are not copied into m_SearchTouched.
                    If (g_RegData IsNot Nothing) Then
                        If (g_RegData.DummySearch = "True") Then
                            ChkDumSearch()
                        Else
                            For rNo As Integer = 0 To 3
                                m_SearchTouched(rNo) = searchTouched(rNo)
                            Next
                        End If
                    End If
                    CheckEmulatorRAMoutComplete()

                    ' Bits are sent to all four connections only after more than 11 ms, so at most
                    ' about 90 times a second, whatever the frame rate.
                    If (tc4.ElapsedMilliseconds > 11) Then
                        For ioC = 0 To 3
                            g_CommPosition(ioC).SendBitComm()
                        Next
                        tc4.Reset()
                        tc4.Start()
                    End If
                    tc6.Stop()

                    If (g_RegData IsNot Nothing) Then
                        If (g_RegData.EnableCollision = "True") Then
                            collision = False
                            tc8.Start()
                            ' While capture is recording, the frame-rate-aware collision check is
                            ' used and its result is also saved into the capture record.
                            If (frmCapture.Instance.Rec = True) Then
                                collision = checkCollision2(frameRate, True)
                                g_Collision = collision
                                g_CaptureInfo.cld = collision
                            Else
                                collision = checkCollision()
                                g_Collision = collision
                            End If
                            tc8.Stop()
                        Else
                            ' With collision checking off, any temporary entities are cleared, so
                            ' no markers from earlier frames stay on screen.
                            If (moved_flg) Then
                                move_collision2(False)
                            End If
                            If (Me.Model1.TempEntities.Count <> 0) Then
                                Me.Model1.TempEntities.Clear()
                            End If
                        End If
                    End If

                End If

                RegularRouteSearch()

                If (m_CamMode <> "") Then
                    CameraMove(frameRate)
                End If

                If (tc.ElapsedMilliseconds > 1000) Then
                    ' frameRate is the measured frame rate, not a clock. It is 0 until the
                    ' first one-second window ends, and that value is what the receive, collision
                    ' and camera calls are given. Example: 60 frames over 1000 ms gives 60.
                    frameRate = CInt(1000 * frame / tc3.ElapsedMilliseconds)
                    ' ElapsedTime set here is replaced below by the timeGetTime difference before
                    ' anything reads it. The per-stage averages use frame or frame2 as the
                    ' divisor.
                    ElapsedTime = CInt(tc3.ElapsedMilliseconds / frame)
                    Dim remotetime As Integer = CInt(tc5.ElapsedMilliseconds / frame)
                    Dim drawtime As Integer = CInt(tc9.ElapsedMilliseconds / frame2)
                    Dim ioCtime As Integer = CInt(tc6.ElapsedMilliseconds / frame)
                    Dim collisiontime As Integer = CInt(tc8.ElapsedMilliseconds / frame)

                    Dim sp_ As String = ""
                    If (g_RobotKinematic(g_CommRobot, 1) IsNot Nothing) Then
                        sp_ = "SP:" + g_RobotKinematic(g_CommRobot, 1).SP.ToString()
                    End If
                    ' Only the frame rate and the model path are shown in the title. The sp_ text
                    ' is built but not shown.
                    Me.Text = String.Format("{0}fps {1}", frameRate, m_ZipPath)
                    tc.Reset()
                    tc.Start()
                    tc3.Reset()
                    tc3.Start()
                    tc5.Reset()
                    tc6.Reset()
                    tc9.Reset()
                    tc8.Reset()
                    frame = 0
                    frame2 = 0
                End If
                checkSingular()
                Dim ct As Integer = timeGetTime()
                ' If timeGetTime has wrapped around and its value went down, that pass counts as
                ' zero elapsed time, not a negative one.
                If (ct < m_PrevFrameTime) Then
                    ElapsedTime = 0
                Else
                    ElapsedTime = ct - m_PrevFrameTime
                End If
                m_PrevFrameTime = ct

                ' The info window (jog panel) is refreshed here every 100 ms too: the loop runs
                ' inside Timer1's Tick, and Mono fires no further ticks of a timer whose Tick is
                ' still running.
                If (tcInfo.ElapsedMilliseconds >= 100) Then
                    UpDateInfo()
                    tcInfo.Restart()
                End If

                ' The real time of each pass drives the capture. When recording, it is saved with
                ' the frame. When playing, the stored frame is loaded and each arm's arc and
                ' search flags are taken from the capture record.
                If (frmCapture.Instance.Rec = True) Then
                    frmCapture.Instance.SaveData(ElapsedTime, False, False)
                ElseIf (frmCapture.Instance.Play = True) Then
                    frmCapture.Instance.LoadData(ElapsedTime, False)
                    Dim armC As Integer
                    For armC = 0 To 3
                        g_ArcOn(armC) = g_CaptureInfo.arcon(armC)
                        g_SearchOn(armC) = g_CaptureInfo.searchon(armC)
                    Next
                End If
                ' Movement is enabled once, the first time tc7 goes past VcGoDelay. After that
                ' vcGoL stops the check. Example: with the default 2000, SetMoveEnabled(True) runs
                ' on the first pass after two seconds.
                If vcGoL = False Then
                    If (tc7.ElapsedMilliseconds > VcGoDelay) Then
                        vcGoL = True
                        Instance.SetMoveEnabled(True)
                        tc7.Stop()
                    End If
                End If
            Catch ex As Exception
                ' Any exception only ends the current pass. Its stack trace is written to the
                ' console and the loop goes on with the next pass.
                Console.WriteLine(ex.StackTrace)
            End Try
        End While

        m_bRenderLoop = False
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns True when the wire segment of robot rNo meets any triangle of m_work_root. If the
    ''' robot has no kinematic model, Return Nothing gives the Boolean default, False.
    ''' </summary>
    Private Function detectWireTouch(ByVal rNo As Integer) As Boolean
        If (g_RobotKinematic(rNo, 1) Is Nothing) Then
            Return Nothing
        End If

        detectWireTouch = False
        ' The TCP coordinates of the kinematic model are scaled by 1000 before the wire offsets
        ' are applied.
        Dim rbtTcpX As Double = g_RobotKinematic(rNo, 1).X * 1000
        Dim rbtTcpY As Double = g_RobotKinematic(rNo, 1).Y * 1000
        Dim rbtTcpZ As Double = g_RobotKinematic(rNo, 1).Z * 1000

        Dim dirVec As New Vector3D
        dirVec.X = CDbl(g_RobotKinematic(rNo, 1).fax)
        dirVec.Y = CDbl(g_RobotKinematic(rNo, 1).fay)
        dirVec.Z = CDbl(g_RobotKinematic(rNo, 1).faz)
        dirVec.Normalize()

        Dim rbtTcpPosi As New Point3D
        ' The first point is moved back from the TCP against the normalized tool direction by wire
        ' value 0. The second point is moved forward from that point by wire value 1. Example:
        ' with the TCP at Z 100, direction (0,0,1), and values 15 and 10, the points are at Z 85
        ' and Z 95.
        Dim extofst1 As Double = g_WireExt(rNo, g_TorchNo(rNo), g_ToolNo(rNo), 0)
        rbtTcpPosi.X = rbtTcpX - (dirVec.X * extofst1)
        rbtTcpPosi.Y = rbtTcpY - (dirVec.Y * extofst1)
        rbtTcpPosi.Z = rbtTcpZ - (dirVec.Z * extofst1)

        Dim rbtTcpPosi10mmOfst As New Point3D
        Dim extofst2 As Double = g_WireExt(rNo, g_TorchNo(rNo), g_ToolNo(rNo), 1)
        rbtTcpPosi10mmOfst.X = rbtTcpPosi.X + (dirVec.X * extofst2)
        rbtTcpPosi10mmOfst.Y = rbtTcpPosi.Y + (dirVec.Y * extofst2)
        rbtTcpPosi10mmOfst.Z = rbtTcpPosi.Z + (dirVec.Z * extofst2)

        Dim positionerMatrix As Transformation = New Transformation(1.0)
        positionerMatrix = m_rbtOffsetMatrix(rNo).Clone()

        Dim SouchiMatrix As Transformation = New Transformation(1.0)
        SouchiMatrix = getOffsetSouchiMatrix(rNo, Nothing).Clone()

        Dim PositiveMatrix As Transformation = New Transformation(1.0)
        ' The product of the base and offset matrices maps both points from robot coordinates into
        ' the model, the reverse of the mapping in GetEdgePointRobotFrame.
        PositiveMatrix = SouchiMatrix * positionerMatrix

        rbtTcpPosi.TransformBy(PositiveMatrix)
        rbtTcpPosi10mmOfst.TransformBy(PositiveMatrix)
        Dim seg3d As New Segment3D(rbtTcpPosi10mmOfst, rbtTcpPosi)

        Dim dist As Double = seg3d.Length
        ' Model2's blocks are passed so block references under m_work_root can be resolved. Any
        ' triangle found counts as a touch, whatever its distance.
        Dim hits As IList(Of HitTriangle) = m_work_root.FindClosestTriangle(seg3d, Model2.Blocks)
        If (hits.Count > 0) Then
            detectWireTouch = True
        End If
    End Function
End Class
