' Reacts to mouse movement and double-clicks over the Eyeshot 3D view `Model1`. On movement it
' shows tooltips for bars and joints and handles dragging of the viewport split lines. At most
' about once every 100 ms it also undoes camera turns that leave the ±90° Z range and shows where
' the cursor's surface hit lies relative to the robot point and to a mark. On double-click it
' either picks an edge in one-shot edge mode, or creates and deletes marks, joint marks and
' tool-path edge selections, depending on the entity kind under the cursor, the mouse button and
' the modifier keys. Both handlers switch `AssemblySelectionMode` to `TopLevelEntity` for picking
' and set it back to `SinglePart` before leaving. They share form state such as the split-drag
' flags, `m_bEdge`, `m_bArrowXYZ` and the `m_Cone` axis entities.
Imports System.Drawing.Drawing2D
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports ClosedXML.Excel

Imports devDept
Imports devDept.Eyeshot.Control
Imports devDept.Serialization
Imports System.Drawing.Imaging

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status strip whose item 1 shows the robot-to-cursor offset and item 0 the mark-to-cursor
    ''' offset, both written by `Model1_MouseMove`.
    ''' </summary>
    Public WithEvents stbInfo As System.Windows.Forms.StatusStrip

    ''' <summary>
    ''' Runs its cheap steps on every call: the tooltip, then the split-line hover or drag, which
    ''' returns early. The camera guard and the distance readout run only after the 100 ms throttle
    ''' passes.
    ''' </summary>
    Public Sub Model1_MouseMove(e As System.Windows.Forms.MouseEventArgs)
        Dim selItem As SelectedItem
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.TopLevelEntity
        selItem = Model1.GetItemUnderMouseCursor(e.Location, True)
        If selItem IsNot Nothing Then
            If TypeOf selItem.Item Is ConicalBar Then
                Dim teigi As Entity = CType(selItem.Item, Entity)
                ' `EntityData` is read as comma-separated text, and field 20 must hold an integer.
                ' For example, a value of 3 there gives the tooltip "Step3". Text with fewer than
                ' 21 fields or a non-numeric field 20 makes `Split` indexing or `CInt` throw.
                Dim w() As String = teigi.EntityData.ToString.Split(",")
                Dim w_ As String = "Step" & CInt(w(20)).ToString

                Me._ToolTipStep.ShowAlways = True
                Me._ToolTipStep.SetToolTip(Model1, w_)
            Else
                If TypeOf selItem.Item Is Joint Then
                    Dim selJoint As Joint = selItem.Item
                    Dim dats() As String = selJoint.EntityData.ToString.Split(",")
                    ' For joints, the second comma field is shown as-is as the tooltip text.
                    Dim msg As String = dats(1).ToString

                    Me._ToolTipStep.ShowAlways = True
                    Me._ToolTipStep.SetToolTip(Model1, msg)
                End If
            End If
        End If
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.SinglePart

        '見出し線
        Dim w_size_b As Integer = 5
        ' While no split line is being dragged, a cursor within 5 px of a line with no button held
        ' arms that line. For example, with `w_size` = 400, X from 396 to 404 shows `VSplit`. The
        ' horizontal line is armed only when the active viewport is not index 0. In that case
        ' `w_on` and `h_on` keep their earlier values, because neither reset branch runs.
        If w_drag = False And h_drag = False Then
            If e.X < w_size + w_size_b And e.X > w_size - w_size_b And e.Button = Windows.Forms.MouseButtons.None Then
                Model1.Cursor = Cursors.VSplit
                w_on = True
                Return
            Else
                If e.Y < h_size + w_size_b And e.Y > h_size - w_size_b And e.Button = Windows.Forms.MouseButtons.None Then
                    If Not Model1.ActiveViewportIndex() = 0 Then
                        Model1.Cursor = Cursors.HSplit
                        h_on = True
                        Return
                    End If
                Else
                    w_on = False
                    h_on = False
                End If
            End If
        Else
            ' During a drag the line follows the cursor, the viewports are re-laid-out and the
            ' method returns, so no picking or throttling happens while dragging.
            If w_drag = True Then
                w_size = e.X
            Else
                If h_drag = True Then
                    h_size = e.Y
                End If
            End If
            Resize_viewport()
            Return
        End If

        If m_CamMode <> "" Then
            Return
        End If

        ' `Static` locals keep their values between calls. `Start` on a running stopwatch has no
        ' effect, so the code below runs only when at least 100 ms have passed since the last
        ' `Reset`. The very first call only starts the watch and returns.
        Static sw As System.Diagnostics.Stopwatch = New System.Diagnostics.Stopwatch()
        Static Cam As Eyeshot.Camera
        sw.Start()
        If sw.ElapsedMilliseconds < 100 Then
            Return
        End If

        Model1.Cursor = Cursors.Arrow
        sw.Reset()
        sw.Start()

        Dim ax, ay, az As Double
        ' The camera's Z Euler angle is checked each throttled tick. If it is beyond ±π/2, the
        ' camera saved on the previous tick is put back, so the view cannot turn past ±90° about
        ' Z.
        Model1.ActiveViewport.Camera.Rotation.ToEulerAngles(ax, ay, az)


        If az < -Math.PI / 2 Or az > Math.PI / 2 Then
            If Not Cam Is Nothing Then
                Model1.ActiveViewport.Camera = Cam
            End If
        End If
        ' A clone is stored, not a reference, so later camera changes do not alter the saved copy.
        Cam = Model1.ActiveViewport.Camera.Clone

        If cube_drag = True Then
            Return
        End If

        Dim Tf_target, Tf_marksupp As Boolean
        Tf_target = False
        Tf_marksupp = False

        If m_CamMode <> "" Then
            Return
        End If

        '干渉チェック
        Dim curvePt As New Point3D()
        Dim curvePt_ As New Point3D()
        Dim vecVcrrect As New Vector3D()
        Dim isOk As Boolean = False
        ' `FindTriangleAndVertex` returns the surface point under the cursor in `curvePt`.
        ' `curvePt_` is a copy of it mapped through the inverse of `getOffsetSouchiMatrix` times
        ' the robot's `m_rbtOffsetMatrix`. Any exception is swallowed. If it happens inside the
        ' hit test, `isOk` stays False and no readout is drawn.
        Try
            isOk = FindTriangleAndVertex(e.Location, vecVcrrect, curvePt, Nothing)
            curvePt_ = New Point3D(curvePt.X, curvePt.Y, curvePt.Z)
            Dim currst As New Transformation(1)
            currst = m_rbtOffsetMatrix(CInt(g_CommRobot)).Clone
            Dim maest As New Transformation(1)
            maest = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
            Dim wt As New Transformation(1)
            wt = maest * currst
            wt.Invert()
            curvePt_.TransformBy(wt)
        Catch ex As Exception
            'ＶＰ枚数が少ない時　エラー発生。
        End Try
        Tf_target = isOk

        '参照点
        Dim p0 As Point3D = Point3D.Origin
        Dim p0c As Point3D = Point3D.Origin
        Dim p0x As Point3D = Point3D.Origin
        Dim p0xms As Point3D = Point3D.Origin
        Dim vecL1 As Double = 0
        Dim lenL1 As Double = 0
        Dim vecL2 As Double = 0
        Dim lenL2 As Double = 0
        Dim ang2 As Double = 0
        Dim ang1 As Double = 0
        Dim p0msup As Point3D = Point3D.Origin
        Dim wk_mark As String = ""

        If Tf_target = True Then
            ' A robot readout needs kinematic entry 1 of the current robot. Its coordinates are
            ' scaled by 1000, for example 0.25 becomes 250.
            If g_RobotKinematic(CInt(g_CommRobot), 1) Is Nothing Then
                Tf_target = False
            Else
                p0c = New Point3D(g_RobotKinematic(CInt(g_CommRobot), 1).X, g_RobotKinematic(CInt(g_CommRobot), 1).Y, g_RobotKinematic(CInt(g_CommRobot), 1).Z)
                p0c *= 1000
                p0.X = p0c.X
                p0.Y = p0c.Y
                p0.Z = p0c.Z

                Dim currst As New Transformation(1)
                currst = m_rbtOffsetMatrix(CInt(g_CommRobot)).Clone
                Dim maest As New Transformation(1)
                maest = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
                Dim wt As New Transformation(1)
                wt = maest * currst
                p0.TransformBy(wt)

                ' `p0c` is left untransformed, matching `curvePt_`, which was mapped back by the
                ' same combined matrix. The difference and length shown are therefore cursor minus
                ' robot in that shared frame.
                ToolMarkCmp(curvePt_, p0c, p0x, vecL1, vecL2, ang2)

                stbInfo.Items(1).Visible = True
                ' Distances are rounded to whole units by the "0" format, for example 123.6 is
                ' shown as 124.
                stbInfo.Items(1).Text = "Robot<->Cursor ( " & p0x.X.ToString("0") & ", " & p0x.Y.ToString("0") & ", " & p0x.Z.ToString("0") & " )  L " & vecL1.ToString("0")
                '2相対マーク
                Tf_marksupp = MarkPosiGet(p0msup)
                ' The mark is compared with the untransformed world hit `curvePt`, not with
                ' `curvePt_`.
                If Tf_marksupp = True Then
                    ToolMarkCmp(curvePt, p0msup, p0xms, lenL1, lenL2, ang1)

                    stbInfo.Items(0).Visible = True
                    stbInfo.Items(0).Text = "Mark<->Cursor ( " & p0xms.X.ToString("0") & ", " & p0xms.Y.ToString("0") & ", " & p0xms.Z.ToString("0") & " )  L " & lenL1.ToString("0")
                Else
                    stbInfo.Items(0).Visible = False
                End If
            End If

            'mark名の表示有無 フォーカス処理　2024.6.18
            wk_mark = CType(m_selEnt.EntityData, String)
            ' An entity whose data text contains "Mark" is passed with True. Otherwise the last
            ' stored `m_MarkName`, if it names a mark, is passed with False. This is the same call
            ' made when the cursor hits nothing.
            If wk_mark.IndexOf("Mark") >= 0 Then
                MarkNameDispCol(wk_mark, True)
            ElseIf m_MarkName.IndexOf("Mark") >= 0 Then
                MarkNameDispCol(m_MarkName, False)
            End If
        Else
            If m_MarkName.IndexOf("Mark") >= 0 Then
                MarkNameDispCol(m_MarkName, False)
            End If
        End If

        '人型モデル対応 2023.5.15
        If frmInfo.Instance.Visible = False Then
            Return
        End If

        Dim info_No As Integer = frmInfo.Instance.infoNo()
        If info_No = 1 Then
            frmInfo.Instance.DispMouse1(1, Tf_target, p0x.X, p0x.Y, p0x.Z, vecL1, vecL2, ang2)
            frmInfo.Instance.DispMouse1(2, Tf_marksupp, p0xms.X, p0xms.Y, p0xms.Z, lenL1, lenL2, ang1)
            frmInfo.Instance.DispMouse2(1, Tf_target, curvePt.X, curvePt.Y, curvePt.Z)
            ' Row 2 receives the hit point mapped back through the offset matrices, while row 1
            ' receives the raw world hit point.
            Dim curvePt__ As New Point3D(curvePt_.X, curvePt_.Y, curvePt_.Z)
            frmInfo.Instance.DispMouse2(2, Tf_target, curvePt__.X, curvePt__.Y, curvePt__.Z)
            frmInfo.Instance.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' 距離・角度算出
    ''' ※目標点－参照点　の方が描画時便利だから。
    ''' </summary>
    ''' <param name="mposi">　＊目標座標</param>
    ''' <param name="posi">　＊参照座標</param>
    ''' <param name="diff">　目標－参照点の差</param>
    ''' <param name="len">　（返す）２点間距離</param>
    ''' <param name="ang">　（返す）２点間の角度</param>
    Private Sub ToolMarkCmp(mposi As Point3D, posi As Point3D, ByRef diff As Point3D, ByRef len As Double, ByRef lxy As Double, ByRef ang As Double)
        ' `diff` is target minus reference. `len` is the 3D distance, `lxy` is the distance in the
        ' XY plane and `ang` is the elevation angle in degrees. For example, reference (0,0,0) and
        ' target (300,400,500) give `len` ≈ 707.1, `lxy` = 500 and `ang` = atan2(500, 500) = 45°.
        diff = mposi - posi
        len = Point3D.Distance(posi, mposi)
        lxy = Point2D.Distance(New Point2D(posi.X, posi.Y), New Point2D(mposi.X, mposi.Y))
        ang = Geometry.Utility.RadToDeg(System.Math.Atan2(diff.Z, lxy))
    End Sub

    ''' <summary>
    ''' Double-clicks are dispatched in a fixed order: toolbar check, one-shot edge mode, picking on
    ''' empty space, then per-button actions chosen by entity kind and modifier keys.
    ''' </summary>
    Private Sub Model1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.MouseDoubleClick
        Dim b As Eyeshot.Control.ToolBarButton
        ' Each toolbar button rectangle is moved into screen coordinates to be compared with
        ' `Cursor.Position`. A double-click strictly inside any button is ignored, so toolbar
        ' clicks create no marks.
        For Each b In Model1.ActiveViewport.ToolBar.Buttons
            Dim r As System.Drawing.Rectangle = b.Rectangle
            Dim p As System.Drawing.Point = New System.Drawing.Point(r.X, r.Y)
            p = Model1.PointToScreen(p)
            r.X = p.X
            r.Y = p.Y
            If Cursor.Position.X > r.Left And Cursor.Position.X < r.Right And Cursor.Position.Y > r.Top And Cursor.Position.Y < r.Bottom Then
                Return
            End If
        Next

        ' Edge mode serves exactly one double-click because the flag is cleared first. The
        ' weld-CSV edge pick is tried before the general edge pick, and the method returns if
        ' neither finds an edge or the curve is empty.
        If m_bEdge = True Then
            m_bEdge = False
            ClearSelectedEntity()
            Dim strNo As String = ""
            Dim oCur As ICurve = Nothing
            Dim iLayer As Integer = -1
            Dim bmousePickupflg As Boolean = True
            If EdgeMousePickOnlyWeldCsv(e.Location, strNo, oCur, iLayer) = False Then
                If EdgeMousePick(e.Location, strNo, oCur, iLayer) = False Then
                    bmousePickupflg = False
                    Return
                End If
            End If

            If oCur Is Nothing Then
                Return
            End If

            If bmousePickupflg Then
                'モデル図がカットモデルかチェック cast_jsonフォルダにファイルあればカットモデル
                CheckCutModel()
                TypeChange(oCur, e)
                ' Layers -1 and 15 get a new edge entity. Layer 16 has its existing edge deleted
                ' and then recreated. Any other layer skips creation but still becomes the sole
                ' selected key.
                Select Case iLayer
                    Case -1
                        EdgeCreate(strNo, CType(oCur, Entity), True, 0)
                    Case 15
                        EdgeCreate(strNo, CType(oCur, Entity), True, 0)
                    Case 16
                        EdgeDeleteEntity(strNo, CType(oCur, Entity))
                        EdgeCreate(strNo, CType(oCur, Entity), True, 0)
                End Select
                Dim strKey As String = EdgeGetKey(CType(oCur, Entity))
                ' The current selection is saved as "previous" before being replaced by this
                ' edge's key. The colours and both info displays are then refreshed.
                frmToolPath.Instance.CopySelKeyToPrevious()
                frmToolPath.Instance.ClearAndAddSelKey(strKey)
                frmToolPath.Instance.ReflectEdgeColorToEntity()
                frmToolPath.Instance.DispWeldInfo()
                frmToolPath.Instance.DispEdgeInfoToForm()
                Return
            End If
        End If

        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.TopLevelEntity
        Dim selItem As SelectedItem
        selItem = Model1.GetItemUnderMouseCursor(e.Location, True)
        ' On empty space, marks are created only if robot kinematics exist. Alt with the left
        ' button creates joint mark 2, and a plain left button creates a mark. Both pass no
        ' surface point, and the right button does nothing here.
        If selItem Is Nothing Then
            If Not g_RobotKinematic(CInt(g_CommRobot), 1) Is Nothing Then
                If (ModifierKeys And Keys.Alt) = Keys.Alt And e.Button = MouseButtons.Left Then
                    JointMarkCreate(2, e.Location, Nothing, Nothing, True)
                Else
                    If e.Button = MouseButtons.Left Then
                        MarkCreate(e.Location, Nothing, Nothing, True)
                    End If
                End If
            End If
            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.SinglePart
        Else
            ' Flags: 0 is a plain Brep or Mesh, 1 a Joint, 2 a Brep of kind 21 and 3 of kind 22.
            ' Flags 4, 5 and 7 are Meshes of kinds 23, 30–32 and 14, and flag 6 is a `ConicalBar`.
            ' The kind is the fourth comma field of `EntityData`. Entities with no data set no
            ' flag, so none of the flag-based actions run for them.
            Dim bDefine(7) As Boolean
            If TypeOf selItem.Item Is Joint Then
                bDefine(1) = True
            ElseIf TypeOf selItem.Item Is Brep Then
                Dim TempData As String
                TempData = If(CType(selItem.Item, Entity).EntityData Is Nothing, Nothing, CType(selItem.Item, Entity).EntityData.ToString)
                If TempData IsNot Nothing Then
                    Dim index As Integer = CInt(TempData.Split(",")(3))
                    Select Case index
                        Case 21
                            '21:BackCurtain
                            bDefine(2) = True
                        Case 22
                            '22:FrontCurtain
                            bDefine(3) = True
                        Case Else
                            bDefine(0) = True
                    End Select
                End If
            ElseIf TypeOf selItem.Item Is Eyeshot.Entities.Mesh Then
                Dim TempData As String
                TempData = If(CType(selItem.Item, Entity).EntityData Is Nothing, Nothing, CType(selItem.Item, Entity).EntityData.ToString)
                If TempData IsNot Nothing Then
                    Dim index As Integer = CInt(TempData.Split(",")(3))
                    Select Case index
                        Case 23
                            bDefine(4) = True
                        Case 30, 31, 32
                            bDefine(5) = True
                        Case 14
                            bDefine(7) = True
                        Case Else
                            bDefine(0) = True
                    End Select
                End If
            ElseIf TypeOf selItem.Item Is Eyeshot.Entities.ConicalBar Then
                bDefine(6) = True
            End If

            Dim curvePt As New Point3D()
            Dim vecVcrrect As Vector3D = Nothing

            If e.Button = MouseButtons.Left Then
                ' While the XYZ-arrow placement is pending, a left double-click on a plain surface
                ' with a valid normal creates joint marks 3, 4 and 5 at the hit point. It then
                ' switches the first four cones to frame 1. The pending flag is cleared and the
                ' method returns even when nothing was hit.
                If m_bArrowXYZ = True Then
                    'for Joint Robot 
                    If bDefine(0) = True Then
                        If FindTriangleAndVertex(e.Location, vecVcrrect, curvePt, Nothing) Then
                            If vecVcrrect IsNot Nothing Then
                                JointMarkCreate(3, e.Location, vecVcrrect, curvePt, False)
                                JointMarkCreate(4, e.Location, vecVcrrect, curvePt, False)
                                JointMarkCreate(5, e.Location, vecVcrrect, curvePt, False)
                                For i As Integer = 0 To 3
                                    If m_Cone(i) IsNot Nothing Then
                                        m_Cone(i).ChangeFrame(1)
                                        m_Cone(i).Regen()
                                    End If
                                Next
                            End If
                        End If
                    End If
                    m_bArrowXYZ = False
                    Model1.AssemblySelectionMode = Workspace.assemblySelectionType.SinglePart
                    Return
                End If

                If bDefine(6) = True Then
                    Dim CurIndex As Integer = CInt(CType(selItem.Item, Entity).EntityData.ToString.Split(",")(12) - 1)
                End If

                ' Modifier checks are separate `If` blocks, not alternatives. Shift+Ctrl, for
                ' example, creates both joint mark 0 and joint mark 1 from one double-click. Plain
                ' marks need no modifiers and a Joint or plain surface.
                If ModifierKeys = Keys.None Then
                    If bDefine(0) = True Or bDefine(1) = True Then
                        If FindTriangleAndVertex(e.Location, vecVcrrect, curvePt, Nothing) Then
                            MarkCreate(e.Location, vecVcrrect, curvePt, False)
                        End If
                    End If
                End If

                If (ModifierKeys And Keys.Shift) = Keys.Shift Then
                    If bDefine(0) = True Then
                        If FindTriangleAndVertex(e.Location, vecVcrrect, curvePt, Nothing) Then
                            If vecVcrrect IsNot Nothing Then
                                JointMarkCreate(0, e.Location, vecVcrrect, curvePt, False)
                            End If
                        End If
                    End If
                End If

                If (ModifierKeys And Keys.Control) = Keys.Control Then
                    If bDefine(0) = True Then
                        If FindTriangleAndVertex(e.Location, vecVcrrect, curvePt, Nothing) Then
                            If vecVcrrect IsNot Nothing Then
                                JointMarkCreate(1, e.Location, vecVcrrect, curvePt, False)
                            End If
                        End If
                    End If
                End If

                ' Joint mark 2 is created with Alt on a plain surface or a kind-23 mesh. It is
                ' also created without modifiers on a kind-23 mesh. On a kind-14 mesh, Alt creates
                ' it without a surface point.
                If (ModifierKeys And Keys.Alt) = Keys.Alt Then
                    If bDefine(0) = True Or bDefine(4) = True Then
                        If FindTriangleAndVertex(e.Location, vecVcrrect, curvePt, Nothing) Then
                            If vecVcrrect IsNot Nothing Then
                                JointMarkCreate(2, e.Location, vecVcrrect, curvePt, False)
                            End If
                        End If
                    ElseIf bDefine(7) = True Then
                        JointMarkCreate(2, e.Location, Nothing, Nothing, True)
                    End If
                Else
                    If ModifierKeys = Keys.None Then
                        If bDefine(4) = True Then
                            If FindTriangleAndVertex(e.Location, vecVcrrect, curvePt, Nothing) AndAlso vecVcrrect IsNot Nothing Then
                                JointMarkCreate(2, e.Location, vecVcrrect, curvePt, False)
                            End If
                        End If
                    End If
                End If

                Dim strNo As String = ""
                Dim oCur As ICurve = Nothing
                Dim iLayer As Integer = -1
                Dim szProcInfo As System.Windows.Forms.DialogResult = DialogResult.No
                ' After mark handling, an edge under the cursor is still picked. Only layer-16
                ' edges change the tool-path selection. Ctrl toggles the key in or out, and only
                ' the removal saves the previous selection. Without Ctrl the key replaces the
                ' whole selection.
                If EdgeMousePick(e.Location, strNo, oCur, iLayer) = True Then
                    Select Case iLayer
                        Case 15
                        Case 16
                            Dim strKey As String = EdgeGetKey(CType(oCur, Entity))
                            If (ModifierKeys And Keys.Control) = Keys.Control And e.Button = MouseButtons.Left Then
                                If frmToolPath.Instance.m_EdgeSelKeyList.Contains(strKey) = True Then
                                    frmToolPath.Instance.CopySelKeyToPrevious() 'Undo,Redo用に保存
                                    frmToolPath.Instance.RemoveSelKey(strKey)
                                Else
                                    frmToolPath.Instance.AddSelKey(strKey)
                                End If
                            Else
                                frmToolPath.Instance.CopySelKeyToPrevious() 'Undo,Redo用に保存
                                frmToolPath.Instance.ClearAndAddSelKey(strKey)
                            End If
                            frmToolPath.Instance.ReflectEdgeColorToEntity()
                            frmToolPath.Instance.DispEdgeInfoToForm()
                            frmToolPath.Instance.DispWeldInfo()
                    End Select
                End If

            End If

            ' Right double-clicks delete marks. Deletion pairs with creation: BackCurtain with
            ' joint mark 0, FrontCurtain with 1, a kind-23 mesh with 2 and kinds 30–32 with marks
            ' 3–5. Shift, Ctrl and Alt delete marks 0, 1 and 2 whatever was clicked.
            If e.Button = MouseButtons.Right Then
                ' Cancelling a pending XYZ-arrow placement removes marks 3–5 and sets the cones
                ' back to frame 0 before returning.
                If m_bArrowXYZ = True Then
                    'for Joint Robot
                    JointMarkDelete(3)
                    JointMarkDelete(4)
                    JointMarkDelete(5)
                    For i As Integer = 0 To 3
                        If m_Cone(i) IsNot Nothing Then
                            m_Cone(i).ChangeFrame(0) '座標軸の子エンティティ数から親エンティティのタイプを設定して処理を分ける
                            m_Cone(i).Regen()
                        End If
                    Next
                    m_bArrowXYZ = False
                    Model1.AssemblySelectionMode = Workspace.assemblySelectionType.SinglePart
                    Return
                End If

                If bDefine(1) = True Then
                    MarkDelete(0)
                ElseIf bDefine(2) = True Then
                    JointMarkDelete(0)
                ElseIf bDefine(3) = True Then
                    JointMarkDelete(1)
                ElseIf bDefine(4) = True Then
                    JointMarkDelete(2)
                ElseIf bDefine(5) = True Then
                    JointMarkDelete(3)
                    JointMarkDelete(4)
                    JointMarkDelete(5)
                    For i As Integer = 0 To 3
                        If m_Cone(i) IsNot Nothing Then
                            m_Cone(i).ChangeFrame(0) '座標軸の子エンティティ数から親エンティティのタイプを設定して処理を分ける
                            m_Cone(i).Regen()
                        End If
                    Next
                    m_bArrowXYZ = False
                End If
                If (ModifierKeys And Keys.Shift) = Keys.Shift Then
                    JointMarkDelete(0)
                End If
                If (ModifierKeys And Keys.Control) = Keys.Control Then
                    JointMarkDelete(1)
                End If
                If (ModifierKeys And Keys.Alt) = Keys.Alt Then
                    JointMarkDelete(2)
                End If
                Dim strNo As String = ""
                Dim oCur As ICurve = Nothing
                Dim iLayer As Integer = -1
                Dim szProcInfo As System.Windows.Forms.DialogResult = DialogResult.No
                ' A right double-click on a layer-16 edge removes its key from the edge store, the
                ' list box, the current selection and the saved previous selection. This keeps
                ' undo from bringing back a deleted edge.
                If EdgeMousePick(e.Location, strNo, oCur, iLayer) = True Then
                    Select Case iLayer
                        Case 15
                        Case 16
                            Dim tempkey As String = EdgeGetKey(CType(oCur, Entity))
                            frmToolPath.Instance.RemoveEdgeMain(tempkey)
                            frmToolPath.Instance.RemoveItemFromListBox(tempkey)
                            frmToolPath.Instance.RemoveSelKey(tempkey)
                            frmToolPath.Instance.RemovePreviousKey(tempkey)
                            frmToolPath.Instance.ReflectEdgeColorToEntity()
                            frmToolPath.Instance.DispWeldInfo()
                            frmToolPath.Instance.DispEdgeInfoToForm()
                    End Select
                End If

            End If
            ' Restores single-part picking for the entity-hit path. Every early return in this
            ' branch sets the same mode itself.
            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.SinglePart
        End If
    End Sub

End Class
