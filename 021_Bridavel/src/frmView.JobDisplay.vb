' Drives the 3D display of robot jobs on this form. It aims the camera at a robot's kinematic
' point and lays out one to three viewports from the split sizes w_size and h_size. It sends new
' entities either to the model or into a block, and builds JOB label blocks and sphere-dotted
' paths. It also shows or hides weld meshes, JOB labels and mark labels by parsing block names and
' EntityData strings. JobText appends to both m_Block_list and m_BlockRef_list, which
' Model1Ent_Add, ClrTrajectLine and the visibility toggles then read. CollRead loads a saved model
' into Model2 and fills m_BlockRef_list2 and m_cd_blocks from it.
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Serialization
Imports Bridavel.WindowsApplication1

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These menu items are declared WithEvents so that the Handles clauses further down, such as
    ''' mnSub2Mark_Click and _mnSubDisp_9_Click, can bind to their Click events.
    ''' </summary>
    Public WithEvents _mnSubDisp_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnLayer As ToolStripMenuItem
    Public WithEvents _mnSub2Mark_0 As ToolStripMenuItem
    Public WithEvents _mnSub2Mark_2 As ToolStripMenuItem
    Public WithEvents _mnSub2Mark_4 As ToolStripMenuItem
    Public WithEvents _mnSub2Mark_6 As ToolStripMenuItem
    Public WithEvents _mnSub2Mark_7 As ToolStripMenuItem
    Public WithEvents _mnSub2Mark_9 As ToolStripMenuItem

    '****************************************************
    'ï\é¶çXêV
    '****************************************************
    Private Sub focus_camera()
        ' Static locals keep the same Point3D instances between calls; the coordinates of ip are
        ' rewritten on every call before they are used.
        Static ip As New Point3D
        Static gp As New Point3D
        Dim OffsetMatrix, souchiMatrix, sameMatrix As Transformation

        ' The position at index 1 of the current robot is scaled by 1000, so an X of 0.25 becomes
        ' 250.
        ip.X = g_RobotKinematic(g_CommRobot, 1).X * 1000
        ip.Y = g_RobotKinematic(g_CommRobot, 1).Y * 1000
        ip.Z = g_RobotKinematic(g_CommRobot, 1).Z * 1000

        'JTèIêîÇìKópÇ∑ÇÈ
        OffsetMatrix = New Transformation(1.0)
        ' The identity matrix is the default when no offset is stored for this robot; a stored
        ' offset is cloned so the product below works on a copy.
        If m_rbtOffsetMatrix(g_CommRobot) IsNot Nothing Then
            OffsetMatrix = DirectCast(m_rbtOffsetMatrix(g_CommRobot).Clone, Transformation)
        End If

        'ëïíuÇÃëIêîçsóÒ
        souchiMatrix = New Transformation(1.0)

        'îCà”éãì_ïœä∑çsóÒ
        sameMatrix = getOffsetSouchiMatrix(g_CommRobot, Nothing)
        ' The identity assigned to souchiMatrix just above is replaced by a clone of the matrix
        ' returned by getOffsetSouchiMatrix.
        souchiMatrix = DirectCast(sameMatrix.Clone, Transformation)

        Dim ntrans As Transformation = New Transformation(1.0)
        ' Matrix products do not commute, so swapping the two operands would move the focus point
        ' somewhere else.
        ntrans = souchiMatrix * OffsetMatrix
        ip.TransformBy(ntrans)
        ' The same transformed point becomes the target of the active viewport's camera and the
        ' rotation centre of viewport 0; these are different viewports whenever viewport 0 is not
        ' the active one.
        Model1.ActiveViewport.Camera.Target = ip
        Model1.Viewports(0).Rotate.RotationCenter = rotationCenterType.Point
        Model1.Viewports(0).Rotate.Center = ip
        gp = DirectCast(ip.Clone, Point3D)
    End Sub

    '****************************************************
    'îÕàÕÉtÉHÅ[ÉJÉXïœçX
    '****************************************************
    Private Sub focus_change() Handles wirefocus.CheckedChanged

        ' When checked, every viewport gets middle-button panning with value 25 and standard zoom,
        ' and first_focus is raised; when unchecked, the mouse setup is handed back to
        ' IniMouseButton.
        If wirefocus.Checked Then
            first_focus = True
            Dim fMouseButton As MouseButton = New MouseButton(mouseButtonsZPR.Middle, modifierKeys.None)
            Dim fpan As PanSettings = New PanSettings(fMouseButton, 25, True)
            For i As Integer = 0 To Model1.Viewports.Count - 1
                Model1.Viewports(i).Pan = fpan
                Model1.Viewports(i).Zoom.ZoomStyle = zoomStyleType.Standard
            Next
        Else
            IniMouseButton()
        End If

    End Sub
    '****************************************************
    'ÉtÉHÅ[ÉJÉXïœçXÉ`ÉFÉbÉNÉ{ÉbÉNÉXÉNÉäÉbÉN
    '****************************************************
    Private Sub ObjectManipulatorFlg_change() Handles ObjectManipulatorFlg.CheckedChanged
    End Sub
    '****************************************************
    '****************************************************
    Public Sub Model1Ent_Add(obj As Object)
        ' Routing order: while the error-trajectory form is visible, or while WorkAngle is
        ' unchecked, the entity goes straight into Model1; otherwise it goes into the
        ' second-to-last block of m_Block_list, which therefore needs at least two blocks (with
        ' one block the index would be -1).
        If frmErrorTraject.Instance.Visible = True Then
            Model1.Entities.Add(obj)

        ElseIf frmTraject.Instance.WorkAngle.Checked = False Then
            Model1.Entities.Add(obj)

        Else
            Dim c As Integer = m_Block_list.Count - 2
            m_Block_list(c).Entities.Add(obj)

        End If
    End Sub

    '****************************************************
    ' ì¸óÕÇµÇΩíºê¸çÌèú
    '****************************************************
    Public Sub ClrTrajectLine()
        Dim i As Integer
        Dim j As Integer

        ' The loops walk backwards so that removing an entity does not shift the indexes still to
        ' be visited; only entities tagged "line_plot" are removed, first from the model and then
        ' from every block.
        For i = Model1.Entities.Count - 1 To 0 Step -1
            If Model1.Entities(i).EntityData = "line_plot" Then
                Model1.Entities.Remove(Model1.Entities(i))
            End If
        Next
        For j = 0 To m_Block_list.Count - 1
            For i = m_Block_list(j).Entities.Count - 1 To 0 Step -1
                If m_Block_list(j).Entities(i).EntityData = "line_plot" Then
                    m_Block_list(j).Entities.Remove(m_Block_list(j).Entities(i))
                End If
            Next
        Next
    End Sub
    '****************************************************
    'â´ÉäÉTÉCÉY
    '****************************************************
    Private Sub Resize_viewport() Handles Me.SizeChanged

        ' Resizing is ignored until Message_txt holds "end".
        If Message_txt.Text <> "end" Then Exit Sub

        ' Negative split sizes are clamped to 0; because of ElseIf, h_size is checked only when
        ' w_size is not negative.
        If w_size < 0 Then
            w_size = 0
        ElseIf h_size < 0 Then
            h_size = 0
        End If

        ' The viewport count comes from the split sizes: w_size 0 gives 1; w_size 300 with h_size
        ' 0 gives 2; both positive give 3.
        Dim viewpoint_no As Integer = 1

        'âÊñ ï™äÑêîê›íË
        If w_size = 0 Then
            viewpoint_no = 1
        ElseIf (w_size <> 0 And h_size = 0) Then
            viewpoint_no = 2
        ElseIf (w_size > 0 And h_size > 0) Then
            viewpoint_no = 3
        End If

        ' Surplus viewports are removed from the end, and missing ones are added as clones of
        ' viewport 0, so new viewports inherit its settings.
        If Model1.Viewports.Count > viewpoint_no Then
            Do While Model1.Viewports.Count > viewpoint_no
                Model1.Viewports.RemoveAt(Model1.Viewports.Count - 1)   'ÉrÉÖÅ[ñ êîå∏ç
            Loop
        Else
            Do While Model1.Viewports.Count < viewpoint_no
                Model1.Viewports.Add(DirectCast(Model1.Viewports(0).Clone, Viewport))
            Loop
        End If

        '----------- âÊñ ï™äÑÇÃê›íË -----------
        If Model1.Viewports.Count = 2 Then
            Model1.LayoutMode = viewportLayoutType.HorizontalDynamic    '2ï™äÑ
        ElseIf Model1.Viewports.Count = 3 Then
            Model1.LayoutMode = viewportLayoutType.Triple               '3ï™äÑ
        ElseIf Model1.Viewports.Count = 1 Then
            Model1.LayoutMode = viewportLayoutType.Single               '1ï™äÑ
        ElseIf Model1.Viewports.Count = 4 Then
            Model1.LayoutMode = viewportLayoutType.Quad                 '1ï™äÑ
        End If

        Rem ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If w_size > Me.Model1.Size.Width Then                                   'âÊñ ÉTÉCÉYÇ´ÇíÉ¶í¥Ç¶ÇƒÇ¢ÇÈÇ»ÇÁèCê≥
            ' The split sizes are clamped to the size of Model1 so that the derived widths and
            ' heights below do not go negative; for example, w_size 1000 on an 800-wide control
            ' becomes 800 and leaves the right pane 0 wide.
            w_size = Me.Model1.Size.Width
        End If
        If h_size > Me.Model1.Size.Height Then                              'âÊñ ÉTÉCÉYÇ´ÇíÉ¶í¥Ç¶ÇƒÇ¢ÇÈÇ»ÇÁèCê≥
            h_size = Me.Model1.Size.Height
        End If

        'ÉrÉÖÅ[ä÷êîê›íË
        Dim v1 As New System.Drawing.Size(w_size, h_size)           'ç∂è„
        Dim v2 As New System.Drawing.Size(w_size, Me.Model1.Size.Height - h_size)  'ç∂â∫
        ' Example with Model1 at 800x600, w_size 300 and h_size 200: viewport 0 sits at (300,0)
        ' with size 500x600, viewport 1 at (0,200) with size 300x400, and viewport 2 at (0,0) with
        ' size 300x200.
        Dim v3 As New System.Drawing.Size(Me.Model1.Size.Width - w_size, Me.Model1.Size.Height) 'âE

        Dim p1 As New System.Drawing.Point(0, 0)
        Dim p2 As New System.Drawing.Point(0, h_size)
        Dim p3 As New System.Drawing.Point(w_size, 0)

        'éOòcãªê›íË
        Model1.Viewports(0).Size = v3            'âE
        ' Viewport 0 always takes the right-hand pane starting at x = w_size, so with w_size 0 it
        ' fills the whole control.
        Model1.Viewports(0).Location = p3

        If Model1.Viewports.Count = 2 Then
            Model1.Viewports(1).Size = v2        'ç∂è„
            Model1.Viewports(1).Location = p2

        ElseIf Model1.Viewports.Count = 3 Then
            Model1.Viewports(1).Size = v2        'ç∂è„
            Model1.Viewports(2).Size = v1        'ç∂â∫
            Model1.Viewports(1).Location = p2
            Model1.Viewports(2).Location = p1

        End If
        ' A visible frmWireExt follows this form's window state: it is minimized together with
        ' this form and otherwise restored to Normal, even when this form is maximized.
        If frmWireExt.Instance.Visible = True Then
            Select Case Me.WindowState
                Case FormWindowState.Normal, FormWindowState.Maximized
                    frmWireExt.Instance.WindowState = FormWindowState.Normal
                Case FormWindowState.Minimized
                    frmWireExt.Instance.WindowState = FormWindowState.Minimized
            End Select
        End If
    End Sub

    '****************************************************
    'çyçxìÆì≠óÒê›íË&ï\é¶
    '****************************************************
    Private Sub _mnSubDisp_3_Click(sender As Object, e As EventArgs) Handles _mnSubDisp_3.Click
        ' The recorder form toggles: it closes if shown; otherwise it opens, owned by this form,
        ' only when toolx of robot group entry 0 is set. A missing value or any exception shows
        ' the FF_View_01 error text instead.
        If frmRecorder.Instance.Visible = True Then
            frmRecorder.Instance.Close()
        Else
            Try
                If g_RobotKinematic(g_RobotGroup, 0).toolx IsNot Nothing Then
                    frmRecorder.Instance.Show(Me)
                Else
                    Dim msg As String = My.Resources.ResourceManager.GetString("FF_View_01")
                    MessageBox.Show(msg, "Error", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                End If
            Catch ex As Exception
                Dim msg As String = My.Resources.ResourceManager.GetString("FF_View_01")
                MessageBox.Show(msg, "Error", MessageBoxButtons.OK,
                                      MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

            End Try

        End If
    End Sub

    '****************************************************
    'Å@ÉfÅ[É^É|ÉCÉìÉgï\é¶&îÒï\é¶
    '****************************************************
    Private Sub mnSub2Mark_Click(sender As Object, e As EventArgs) Handles _mnSub2Mark_0.Click, _mnSub2Mark_2.Click, _mnSub2Mark_4.Click, _mnSub2Mark_6.Click, _mnSub2Mark_7.Click, _mnSub2Mark_9.Click
        ' The handler dispatches on which menu item raised the event; m_Vertexflg is True only
        ' around the vertex search and MarkCreate call.
        If sender Is Me._mnSub2Mark_2 Then
            m_Vertexflg = True
            Dim pt As Point3D = Point3D.Origin
            Dim nVector As Vector3D = Nothing
            If FindTriangleAndVertex(m_CursorPos, nVector, pt, Nothing) Then
                MarkCreate(m_CursorPos, nVector, pt, False)
            End If
            m_Vertexflg = False
        ElseIf sender Is Me._mnSub2Mark_4 Then
            MarkMidPoint()
        ElseIf sender Is Me._mnSub2Mark_6 Then
            MarkCircle()
        ElseIf sender Is Me._mnSub2Mark_7 Then
            ' Only a Yes answer goes on to MarkDelete; No leaves the marks untouched.
            Dim rtn As Integer = MsgBox(My.Resources.ResourceManager.GetString("str8800"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "")
            If rtn = MsgBoxResult.Yes Then     'ÇÕÇ¢(Yes)
                MarkDelete(99)
            Else                'Ç¢ÇÌÇ»Ç¢(No)

            End If

        ElseIf sender Is Me._mnSub2Mark_0 Then
            MarkVal()
        ElseIf sender Is Me._mnSub2Mark_9 Then
            MarkPitchWeld()

        End If

    End Sub

    '****************************************************
    'Å@JOB
    '****************************************************
    Private Sub JobPoint(ByRef mesh_list As List(Of Mesh),
                         ByVal Pos1 As Vector3D,
                         ByVal Pos2 As Vector3D,
                         ByVal r As Double)
        ' The sphere count is the distance divided by 10*r, rounded by CInt. A zero r gives an
        ' infinite or NaN len, which fails the Int32.MaxValue test and yields no spheres instead
        ' of an overflow.
        Dim dif As Vector3D = Pos1 - Pos2
        Dim len As Double = dif.Length
        Dim num1 As Integer
        len = len / (10 * r)
        If len < Int32.MaxValue Then
            num1 = CInt(len)          'ï™äÑå¬êî
        Else
            num1 = 0
        End If

        Dim p As Vector3D
        Dim j As Integer
        Dim mesh As Mesh
        If num1 > 0 Then
            ' dif becomes one step; for example, a length of 100 with r = 2 gives num1 = 5 and a
            ' step of 20.
            dif *= 1 / num1
            p = Pos2
            ' The loop from 1 to num1-1 leaves out both endpoints. With the numbers above it
            ' places spheres of radius 1 at Pos2 plus 20, 40, 60 and 80; a num1 of 1 places none.
            For j = 1 To num1 - 1
                p += dif
                mesh = Mesh.CreateSphere(r / 2, 20, 20)
                mesh.Translate(p.X, p.Y, p.Z)
                mesh_list.Add(mesh)
            Next                             'j
        End If
    End Sub
    '****************************************************
    ' JOBñºèëÇ´çûÇ›
    '****************************************************
    Private Sub JobText(Txt As String, posi As Vector3D, partsLayer As String, partsMount As String, parts_data As String, partsAxis As String)

        ' The label is billboard Text of height 5, facing the camera and not selectable, and it
        ' carries parts_data as its EntityData.
        Dim lb_block As Object = Nothing
        Dim bl_ref As BlockReference = Nothing
        Dim bl_name As String
        Dim can_empty As Boolean = False

        '----------------------------------------------------------------------
        ' JOBèëÇ´çûÇ›
        '----------------------------------------------------------------------
        Dim job_text As Text = New Text(posi.X, posi.Y, posi.Z, Txt, 5)
        job_text.Billboard = True
        job_text.EntityData = parts_data
        job_text.Selectable = False                      'íPóìëIëçÛ
        bl_name = CrtBlockName(partsMount, partsAxis, can_empty, lb_block)

        ' When lb_block comes back as a Block, the text goes into it through a late-bound call on
        ' Object. The last reference in m_BlockRef_list is then retagged, so that list must not be
        ' empty on this path.
        If TypeOf lb_block Is Block Then
            '------------------------------------------------
            ' add JOBç\ê¨Block
            '------------------------------------------------
            lb_block.Entities.Add(job_text)
            m_BlockRef_list(m_BlockRef_list.Count - 1).EntityData = parts_data
        Else
            '------------------------------------------------
            'èëÇ´çûÇ›ï∂éöÇ™ÇÕÇ›èoÇ∑ÇÃÇ≈ñœÇÃà íuÇ…í«â¡
            Dim taBlock As Block
            ' Otherwise a new block named bl_name, in millimetres, is registered in Model1.Blocks
            ' to hold the text, and a BlockReference to it is created.
            taBlock = New Block(bl_name, linearUnitsType.Millimeters)
            taBlock.Entities.Add(job_text)
            Model1.Blocks.Add(taBlock)
            '------------------------------------------------

            bl_ref = New BlockReference(bl_name)
            ' The first reference for m_RbtWork, or any reference when can_empty is set, goes to
            ' the top level and sets the flag. Later references nest into the block that
            ' SearchBlock finds; if none is found, the reference is not placed but is still
            ' recorded below.
            If m_RbtWorkEntity(m_RbtWork) = False Or can_empty = True Then
                Model1.Entities.Add(bl_ref)
                m_RbtWorkEntity(m_RbtWork) = True
            Else
                Dim bl_no As Integer = SearchBlock(m_RbtNo, m_Mount)
                If bl_no >= 0 Then
                    m_Block_list(bl_no).Entities.Add(bl_ref)
                End If
            End If
            ' On this path the new block and its reference are appended together, keeping
            ' m_Block_list and m_BlockRef_list in step.
            m_Block_list.Add(taBlock)                        'add JOBç\ê¨Block
            bl_ref.EntityData = parts_data
            m_BlockRef_list.Add(bl_ref)                       'JOB
            '----------------------------------------------------------

        End If

    End Sub

    '****************************************************
    'OpenGL ägëÂÇ‹Ç≈ï\é¶Ç≥ÇπÇ»Ç¢
    '****************************************************
    ''' <summary>
    ''' SendMessageAPIécØº—ÉØ≤¨Øº±Ø“ÇÃç»ï\é¶
    ''' </summary>
    ''' <param name="control"></param>
    Public Shared Sub BeginControlUpdate(ByVal control As System.Windows.Forms.Control)
        ' WM_SETREDRAW with wParam 0 stops the control from redrawing. It must be paired with
        ' EndControlUpdate, which passes 1 and then invalidates the control so the pending changes
        ' paint; otherwise the control stays frozen.
        frmView.SendMessage(New HandleRef(control, control.Handle), WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

    ''' <summary>
    ''' SendMessageAPI éØº—ÉØ≤¨Øº±Ø“ÇÃç»ï\é¶
    ''' </summary>
    ''' <param name="control"></param>
    Public Shared Sub EndControlUpdate(ByVal control As System.Windows.Forms.Control)
        frmView.SendMessage(New HandleRef(control, control.Handle), WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        control.Invalidate()
    End Sub
    ''' <summary>
    ''' SendMessageAPI éØº—ÉØ≤¨Øº±Ø“ÇÃç»ï\é¶
    ''' </summary>
    ''' <param name="control"></param>
    Public Shared Sub sendWM_PAINT(ByVal control As System.Windows.Forms.Control)
        ' WM_PAINT is sent synchronously through SendMessage, and Invalidate then queues a normal
        ' repaint as well.
        frmView.SendMessage(New HandleRef(control, control.Handle), WM_PAINT, New IntPtr(1), IntPtr.Zero)
        control.Invalidate()
    End Sub
    ''' <summary>
    ''' SendMessageAPI éØº—ÉØ≤¨Øº±Ø“ÇÃç»ï\é¶
    ''' </summary>
    ''' <param name="control"></param>
    Public Shared Sub sendWM_NCHITTEST(ByVal control As System.Windows.Forms.Control)
        ' The WM_NCHITTEST result is discarded; the call is followed by an invalidate like the
        ' other helpers.
        frmView.SendMessage(New HandleRef(control, control.Handle), WM_NCHITTEST, New IntPtr(1), IntPtr.Zero)
        control.Invalidate()
    End Sub
    '****************************************************
    'ïièmóp
    '****************************************************
    Private Sub model_simple(sender As Object, e As EventArgs) Handles mesh_weld.Click
        ' Weld(5.0) is applied to each Mesh inside every block of Model1; top-level meshes are not
        ' visited. Regen and Refresh then rebuild and redraw the scene.
        For Each b As Block In Model1.Blocks
            For Each ent As Entity In b.Entities
                If TypeOf (ent) Is Mesh Then
                    Dim m As Mesh = DirectCast(ent, Mesh)
                    m.Weld(5.0)
                End If
            Next
        Next
        Model1.Entities.Regen()
        Model1.Refresh()
    End Sub

    '****************************************************
    'åıÉÅÉjÉÖÅ[Çï¬Ç∂ÇÈ
    '****************************************************
    Private Sub Close_mnLayer() Handles Me.Deactivate, Me.Move
        ' The layer drop-down is closed whenever the form loses activation or moves, so it is not
        ' left open away from its menu.
        mnLayer.DropDown.Close()

    End Sub

    '****************************************************
    'ÉÅÉjÉÖÅ["í¿ê¸"ï\é¶èàóù
    '****************************************************
    Private Sub _mnSubDisp_9_Click(sender As Object, e As EventArgs) Handles _mnSubDisp_9.Click
        ' The check mark and the visibility of the weld meshes are switched together, so the menu
        ' state always reflects what DispWeldLine last applied.
        If _mnSubDisp_9.Checked = True Then
            DispWeldLine(False)
            _mnSubDisp_9.Checked = False
        Else
            DispWeldLine(True)
            _mnSubDisp_9.Checked = True
        End If

    End Sub
    Private Sub DispWeldLine(flg As Boolean)
        Dim i As Integer
        Dim bl As Block
        Dim dt As String()
        Dim num As Integer

        ' Only blocks whose name starts with a nonzero integer before the first "_" are processed:
        ' "3_A" is processed, while "tool_1" and "0_x" are skipped.
        For i = 0 To m_Block_list.Count - 1
            bl = m_Block_list(i)
            dt = bl.Name.Split("_")
            If Integer.TryParse(dt(0), num) = False Then num = 0
            If num = 0 Then             'ÉcÅ[Éãî≤ÇØÇÈ
                Continue For
            End If
            For Each ent As Entity In bl.Entities
                If ent.EntityData Is Nothing Then
                ElseIf TypeOf (ent) Is Mesh Then
                    dt = ent.EntityData.split(",")
                    ' A match needs a second comma field containing "JOB" whose text from the
                    ' fourth character on is numeric: "p,JOB12" gives "12" and matches, while
                    ' "p,XJOB1" gives "B1" and does not.
                    If dt.Length > 1 AndAlso dt(1).IndexOf("JOB") >= 0 And IsNumeric(Mid(dt(1), 4)) Then
                        ent.Visible = flg
                    End If
                End If
            Next
        Next

        '----------------------------------------------------------------------
    End Sub

    '****************************************************
    'ÉÅÉjÉÖÅ["ÉâÉxÉãï\é¶"èàóù
    '****************************************************
    Private Sub _mnSubDisp_11_Click(sender As Object, e As EventArgs) Handles _mnSubDisp_11.Click
        ' Both JOB labels and Mark labels follow the one menu check, and m_bDispMarkName stores
        ' the resulting state for other code to read.
        If _mnSubDisp_11.Checked = True Then
            DispJobMarkName(False)
            DispMarkName(False)
            _mnSubDisp_11.Checked = False
        Else
            DispJobMarkName(True)
            DispMarkName(True)
            _mnSubDisp_11.Checked = True
        End If
        m_bDispMarkName = _mnSubDisp_11.Checked             ''Èïèóºóp 20230322
    End Sub

    Private Sub DispJobMarkName(flg As Boolean)
        Dim i As Integer
        Dim bl As Block
        Dim dt As String()
        Dim num As Integer

        ' The filters are the same as in DispWeldLine, but applied to Text entities; EntityData
        ' with fewer than two comma fields is skipped before any index is taken.
        For i = 0 To m_Block_list.Count - 1
            bl = m_Block_list(i)
            dt = bl.Name.Split("_")
            If Integer.TryParse(dt(0), num) = False Then num = 0
            If num = 0 Then             'ÉcÅ[Éãî≤ÇØÇÈ
                Continue For
            End If
            For Each ent As Entity In bl.Entities
                If TypeOf (ent) Is Text AndAlso ent.EntityData IsNot Nothing Then
                    dt = ent.EntityData.split(",")
                    If dt.Length < 2 Then
                        Continue For
                    End If
                    If dt(1).IndexOf("JOB") >= 0 Then
                        If IsNumeric(Mid(dt(1), 4)) Then
                            ent.Visible = flg
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    Private Sub DispMarkName(flg As Boolean)
        Dim bl As Block
        ' Unlike the JOB toggles, every block is scanned with no name filter, and any Text whose
        ' EntityData contains "Mark" anywhere (case-sensitive) is switched.
        For Each bl In m_Block_list
            For Each ent As Entity In bl.Entities
                If ent.EntityData Is Nothing Then
                ElseIf TypeOf (ent) Is Text Then
                    If ent.EntityData.IndexOf("Mark") >= 0 Then
                        ent.Visible = flg
                    End If
                End If
            Next
        Next

    End Sub

    Private Function ChkImpJob() As Boolean
        Dim i As Integer
        Dim bl As Block
        Dim dt() As String
        Dim num As Integer

        ' Returns True at the first entity of any type in a numbered block that carries a
        ' JOB-number field. EntityData with a single field throws on dt(1); the empty Catch
        ' swallows this, so such entities count as no match.
        For i = 0 To m_Block_list.Count - 1
            bl = m_Block_list(i)
            dt = bl.Name.Split("_")
            If Integer.TryParse(dt(0), num) = False Then num = 0
            If num = 0 Then             'ÉcÅ[Éãî≤ÇØÇÈ
                Continue For
            End If
            For Each ent As Entity In bl.Entities
                If ent.EntityData Is Nothing Then
                Else
                    Try
                        dt = ent.EntityData.split(",")
                        If dt(1).IndexOf("JOB") >= 0 And IsNumeric(Mid(dt(1), 4)) Then
                            Return True
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Next
        Next
        Return False
    End Function
    '****************************************************
    '
    '****************************************************
    Private Function CollRead() As Boolean
        ' The model file is TMP\model2.eye under the application directory.
        Dim tmpDir As String
        tmpDir = My.Application.Info.DirectoryPath   'äJî≠ópÇ÷ïœçX
        tmpDir = System.IO.Path.Combine(tmpDir, "TMP")      'É‰Å[ÉJÉãÉtÉHÉãÉ_
        Dim f_nam As String
        f_nam = System.IO.Path.Combine(tmpDir, "model2.eye")
        Dim i As Integer
        Dim rf As Translators.ReadFile

        ' ReadFile loads geometry and tessellation, DoWork runs it synchronously, and AddTo places
        ' the result in Model2. On failure the resource message plus the path is shown, and False
        ' returns before any list is touched.
        Try
            rf = New Translators.ReadFile(f_nam, contentType.GeometryAndTessellation)
            Model2.DoWork(rf)
            rf.AddTo(Model2)
        Catch ex As Exception
            Dim msg As String = My.Resources.ResourceManager.GetString("FF_View_06")
            msg += vbCrLf & f_nam

            frmMsgBox.Instance.Disp(msg, MsgBoxStyle.Critical, "", False)
            Return False
        End Try

        Dim ent As Entity
        Dim bl As BlockReference
        Dim msh As Mesh

        ' Top-level references are collected, and the one named "work_root" is kept (the last one
        ' wins if there are several). Each top-level mesh is regenerated and gets an octree built
        ' for it.
        For Each ent In Model2.Entities
            If TypeOf (ent) Is BlockReference Then
                m_BlockRef_list2.Add(DirectCast(ent, BlockReference))
                bl = DirectCast(ent, BlockReference)
                If bl.BlockName = "work_root" Then
                    m_work_root = bl
                End If
            ElseIf TypeOf (ent) Is Mesh Then
                msh = DirectCast(ent, Mesh)
                msh.Regen(New RegenParams(0.0, Nothing))
                msh.BuildOctree(0)
            End If

        Next

        ' References nested inside blocks are appended after the top-level ones. Every call
        ' appends without clearing, so reading twice duplicates entries in m_BlockRef_list2 and
        ' m_cd_blocks.
        For i = 0 To Model2.Blocks.Count - 1
            Dim b As Block = Model2.Blocks(i)
            For Each ent In b.Entities
                If TypeOf (ent) Is BlockReference Then
                    m_BlockRef_list2.Add(DirectCast(ent, BlockReference))
                End If

            Next
        Next

        ' Clones of every Model2 block are kept in m_cd_blocks before changeLayer(True) runs.
        For Each bk As Block In Model2.Blocks
            m_cd_blocks.Add(DirectCast(bk.Clone, Block))
        Next
        changeLayer(True)

        Return True

    End Function


End Class
