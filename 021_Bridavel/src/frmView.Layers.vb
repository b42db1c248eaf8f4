' Event handlers and helpers for the viewer form's display options, layer visibility, popup-menu
' robot moves and search-touch state. Menu and toolbar clicks update form fields such as m_Layer
' and the saved settings in g_RegData, then call changeLayer, which walks the entities of every
' block in m_Block_list and sets their visibility from comma-separated fields in EntityData.
' getEdgeList turns selected Model2 blocks into world-placed entities, extracts edge segments from
' their voxels in parallel, shuffles the segments and draws them as temporary lines. ChkDumSearch
' recomputes each robot's pose from g_RobotPosition, keeps m_SearchTouched in step with the search
' state, and enables or disables the info and setting forms to match.
Imports System.IO
Imports vb = Microsoft.VisualBasic
Imports Eyeshot = devDept.Eyeshot
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Threading.Tasks

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs frmInfo.Instance.sendAxis only when a manipulator drag set m_MoveObjectManipulator,
    ''' then clears the flag so the next mouse-up does not send again.
    ''' </summary>
    Private Sub L_MouseUP()
        '20191115
        If m_MoveObjectManipulator Then
            frmInfo.Instance.sendAxis()
        End If
        m_MoveObjectManipulator = False
    End Sub


    Private Sub ClearLine(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinePlot.Click

        Dim i As Integer
        ' Removes plot lines only when LinePlot has been unchecked. Entities tagged "line_plot" or
        ' "line_plot_mesh" are deleted, and the loop runs from the end so each removal leaves the
        ' indices still to be visited unchanged.
        If Not LinePlot.Checked = True Then
            Model1.Entities.ClearSelection()
            'top

            For i = Model1.Entities.Count - 1 To 0 Step -1
                If Model1.Entities(i).EntityData = "line_plot" _
                  Or Model1.Entities(i).EntityData = "line_plot_mesh" Then
                    Model1.Entities.Remove(Model1.Entities(i))
                End If
            Next i
        End If

    End Sub

    'top
    Private Sub wireframe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rendered_flg.Click, Shade_flg.Click, Wireframe_flg.Click

        Dim i As Integer


        ' Makes the three display buttons act as a radio group: checking one unchecks the other
        ' two, and clicking the checked one again re-checks it, so exactly one stays checked.
        If (sender.checked = True) Then
            If (sender.Name = "Rendered_flg") Then
                Shade_flg.Checked = False
                Wireframe_flg.Checked = False
            ElseIf (sender.Name = "Shade_flg") Then
                Rendered_flg.Checked = False
                Wireframe_flg.Checked = False
            ElseIf (sender.Name = "Wireframe_flg") Then
                Rendered_flg.Checked = False
                Shade_flg.Checked = False
            End If
        Else
            sender.checked = True
        End If


        ' Every Model1 viewport and only the first Model2 viewport receive the chosen mode.
        Dim ds As displayType

        If Rendered_flg.Checked = True Then
            ds = displayType.Rendered
        ElseIf Shade_flg.Checked = True Then
            ds = displayType.Shaded
        ElseIf Wireframe_flg.Checked = True Then
            ds = displayType.Wireframe
        End If


        For i = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(i).DisplayMode = ds
        Next

        Model2.Viewports(0).DisplayMode = ds

    End Sub
    'end top

    '###############################################################################

    '20200309
    Private Function getEdgeList() As List(Of Segment3D)
        ' Collects edge segments from Model2 blocks whose names split on "_" into exactly five
        ' parts with the first and third equal to "0". Each matching block's entities are exploded
        ' and moved by the transformation of the first BlockReference in Model2.Entities that uses
        ' that block, or by the identity when no reference is found. Returns an empty list when no
        ' block matches.
        Dim List = New List(Of Segment3D)

        Dim allElements() As Entity = Nothing
        Dim all As EntityList = New EntityList
        Dim i, j, k As Integer

        'block_reference offset
        Dim offsetRot As Transformation = New Transformation(1.0)
        Dim tmpBlock As Block
        For i = 0 To Model2.Blocks.Count - 1
            If Model2.Blocks.Item(i).Name.Contains("_") Then
                Dim nameParts() = Model2.Blocks.Item(i).Name.Split("_")
                If nameParts.Length = 5 Then
                    '' 20200330
                    If ((nameParts(0) = "0") And nameParts(2) = "0") Then
                        ' The clone taken before exploding is written back into the block slot
                        ' afterwards. Entries in m_BlockRef_list2 whose block name matches a
                        ' nested reference are then repointed to the clone's instances.
                        tmpBlock = Model2.Blocks(i).Clone
                        offsetRot = New Transformation(1.0)
                        For Each en As Entity In Model2.Entities
                            If TypeOf en Is BlockReference Then
                                If (CType(en, BlockReference).BlockName = Model2.Blocks(i).Name) Then
                                    offsetRot = CType(en, BlockReference).Transformation
                                    Exit For
                                End If
                            End If
                        Next
                        Dim tmpent As Entity() = Model2.Blocks.Item(i).Entities.Explode(False, False)
                        For j = 0 To tmpent.Length - 1
                            tmpent(j).TransformBy(offsetRot)
                        Next j
                        all.AddRange(tmpent)
                        Model2.Blocks.Item(i) = tmpBlock
                        For j = 0 To Model2.Blocks.Item(i).Entities.Count - 1
                            If TypeOf Model2.Blocks.Item(i).Entities(j) Is Entities.BlockReference Then
                                Dim en As Entities.BlockReference
                                en = Model2.Blocks.Item(i).Entities(j)
                                For k = 0 To m_BlockRef_list2.Count - 1
                                    If m_BlockRef_list2.Item(k).BlockName = en.BlockName Then
                                        m_BlockRef_list2.Item(k) = Model2.Blocks.Item(i).Entities(j)
                                    End If
                                Next k
                            End If
                        Next j
                        ' allElements is rebuilt from the growing list after each matching block,
                        ' so at the end it holds the entities of all matching blocks.
                        allElements = all.ToArray
                    End If
                End If
            End If
        Next i

        'end block_reference offset

        If allElements Is Nothing Then Return List

        Dim edge As List(Of Point3D) = New List(Of Point3D)

        Dim n As Integer = allElements.Length

        '====20200508====
        Static lockObj As Object = New Object()
        Parallel.For(0, n, New ParallelOptions() With
               {.MaxDegreeOfParallelism = System.Environment.ProcessorCount},
                    Sub(ii)

                        SyncLock lockObj
                            ' Each entity is voxelised at the m_SubTanniVoxel resolution, and
                            ' GetEdgeList derives its edge segments from that voxel set. A Nothing
                            ' result is skipped.
                            Dim Voxels As HashSet(Of intPoint3D) = allElements(ii).ConvertToVoxels(m_SubTanniVoxel)
                            Dim partEdges As Segment3D() = allElements(ii).GetEdgeList(Voxels)
                            If partEdges IsNot Nothing Then
                                List.AddRange(partEdges)
                            End If
                        End SyncLock

                    End Sub)

        ' Fisher–Yates shuffle. With 4 segments, k1 takes the values 3, 2 and 1, and each item at
        ' k1 is swapped with a random index from 0 to k1. This gives a uniformly random order
        ' without extra storage.
        Dim rnd As Random = New Random()
        Dim k1 As Integer
        Dim tmpSeg3d As Segment3D
        k1 = List.Count
        While (k1 > 1)
            k1 -= 1
            j = rnd.Next(k1 + 1)
            tmpSeg3d = List.Item(j)
            List.Item(j) = List.Item(k1)
            List.Item(k1) = tmpSeg3d
        End While

        Dim rtn As Segment3D
        ' The shuffled segments are drawn as temporary lines only while Model2 is shown. The list
        ' is returned either way.
        If Model2.Visible Then
            Model2.TempEntities.Clear()
            For i = 0 To List.Count - 1
                rtn = List.Item(i)
                Model2.TempEntities.Add(New Entities.Line(rtn))
            Next i
        End If

        Return List
    End Function


    Private Sub ShowCdModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCdModel.Click
        ' Model2's visibility and enabled state follow ShowCdModel only when Model1 holds at least
        ' one BlockReference. The assignments are repeated for each such reference, but the result
        ' is the same.
        For Each en As Entities.Entity In Model1.Entities
            If TypeOf en Is BlockReference Then
                Model2.Visible = ShowCdModel.Checked
                Model2.Enabled = ShowCdModel.Checked
                Model2.AmbientOcclusion.Enabled = False
                Model2.ZoomFit()
                Model2.Refresh()
            End If
        Next
        ' Runs whether or not any block reference was found.
        setMouseModel2()
    End Sub

    Public Sub mnSubPopup_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _mnSubPopup_0.Click, _mnSubPopup_2.Click, _mnSubPopup_3.Click, _mnSubPopup_4.Click, _mnSubPopup_5.Click, _mnSubPopup_6.Click, _mnSubPopup_7.Click, _mnSubPopup_8.Click, _mnSubPopup_9.Click, _mnSubPopup_10.Click, _mnSubPopup_11.Click, _mnSubPopup_13.Click, _mnSubPopup_14.Click, _mnSubPopup_15.Click, _mnSubPopup_17.Click, _mnSubPopup_19.Click

        ' Index stays -1 when the sender matches none of the items, and in that case no case in
        ' the Select runs.
        Dim Index As Short = -1
        On Error GoTo 0
        If eventSender Is _mnSubPopup_0 Then
            Index = 0
        ElseIf eventSender Is _mnSubPopup_1 Then
            Index = 1
        ElseIf eventSender Is _mnSubPopup_2 Then
            Index = 2
        ElseIf eventSender Is _mnSubPopup_3 Then
            Index = 3
        ElseIf eventSender Is _mnSubPopup_4 Then
            Index = 4
        ElseIf eventSender Is _mnSubPopup_5 Then
            Index = 5
        ElseIf eventSender Is _mnSubPopup_6 Then
            Index = 6
        ElseIf eventSender Is _mnSubPopup_7 Then
            Index = 7
        ElseIf eventSender Is _mnSubPopup_8 Then
            Index = 8
        ElseIf eventSender Is _mnSubPopup_9 Then
            Index = 9
        ElseIf eventSender Is _mnSubPopup_10 Then
            Index = 10
        ElseIf eventSender Is _mnSubPopup_11 Then
            Index = 11
        ElseIf eventSender Is _mnSubPopup_12 Then
            Index = 12

        ElseIf eventSender Is _mnSubPopup_13 Then
            Index = 13
        ElseIf eventSender Is _mnSubPopup_14 Then
            Index = 14
        ElseIf eventSender Is _mnSubPopup_15 Then
            Index = 15
        ElseIf eventSender Is _mnSubPopup_16 Then
            Index = 16
        ElseIf eventSender Is _mnSubPopup_17 Then
            Index = 17
        ElseIf eventSender Is _mnSubPopup_18 Then
            Index = 18
        ElseIf eventSender Is _mnSubPopup_19 Then
            Index = 19

        End If

        'ěSƑŻŕă`Ź‘ÉŰ†üłŕŇ¬ňŐŽ

        Select Case Index
            ' Index 0 and any index without a case below make no move. TAxisInWork still runs
            ' afterwards.
            Case 0
            Case 2

                ' remoteMose(down_up,left_right,direction)
                remoteMove(False, False, 0)

            Case 3
                remoteMove(False, True, 0)

            Case 4
                remoteMove(False, False, 31)
            'YŹŰ

            Case 5
                remoteMove(False, False, 12)
            'ZŹŰ

            Case 6
                remoteMove(False, False, 13)
            'ZŹŰ

            Case 7
                remoteMove(False, False, 15)
            'go to

            Case 8
                remoteMove(False, False, 1)
            'ěSŻ ŚŘäŰ

            Case 9
                remoteMove(False, False, 21)
            'Ż ŚŘäŰ

            Case 10
                remoteMove(False, False, 22)
            'ěSŻ ŚŘäŰ

            Case 11
                ' The position is resent only when UndoPosition reports success for the current
                ' robot connection.
                If (g_CommRemote(g_CommRobot).UndoPosition()) Then
                    g_CommRemote(g_CommRobot).SendMyPosition()
                End If
            Case 13
                MarkOrNot(m_CursorPos)
            Case 15
                MarkAddName()
        End Select

        ' Called after every popup choice, including those that do nothing.
        TAxisInWork()

    End Sub

    Private Sub _mnSubLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubLayer_0.Click, _mnSubLayer_1.Click, _mnSubLayer_2.Click, _mnSubLayer_3.Click, _mnSubLayer_4.Click, _mnSubLayer_5.Click
        Dim menu1 As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' -99 marks a sender that is not one of the six layer items, so the layer arrays are left
        ' untouched.
        Dim Index As Integer = -99
        Dim Instatus As Boolean = False

        If sender Is _mnSubLayer_0 Then
            ' Instatus is true when the item's CheckState is Unchecked, and the layer flag is set
            ' to its inverse.
            Instatus = _mnSubLayer_0.CheckState = 0
            Index = 0
        ElseIf sender Is _mnSubLayer_1 Then
            Instatus = _mnSubLayer_1.CheckState = 0
            Index = 1
        ElseIf sender Is _mnSubLayer_2 Then
            Instatus = _mnSubLayer_2.CheckState = 0
            Index = 2
        ElseIf sender Is _mnSubLayer_3 Then
            Instatus = _mnSubLayer_3.CheckState = 0
            Index = 3
        ElseIf sender Is _mnSubLayer_4 Then
            Instatus = _mnSubLayer_4.CheckState = 0
            Index = 4
        ElseIf sender Is _mnSubLayer_5 Then
            Instatus = _mnSubLayer_5.CheckState = 0
            Index = 5
        End If

        If Not Index = -99 Then
            m_Layer(Index) = Not Instatus
            g_RegData.LayerIndex(Index) = Not Instatus
        End If
        Dim strFile As String = My.Application.Info.DirectoryPath & "\" & "TMP" & "\" & "model1.INI"
        If IO.File.Exists(strFile) Then
            Call g_RegData.WriteRobotReg(strFile)
        End If

        ' After changeLayer recomputes visibility, SetLayerCheck resyncs all six menu items from
        ' m_Layer, so the menu shows the stored state.
        changeLayer()
        moved_flg = True

        SetLayerCheck()
        UpdateCableCurve(True) '20200101 čę ňŐÖŔ„ ÇęÇŻ ÇŮ past
    End Sub

    Private Sub SetLayerCheck()
        _mnSubLayer_0.Checked = m_Layer(0)
        _mnSubLayer_1.Checked = m_Layer(1)
        _mnSubLayer_2.Checked = m_Layer(2)
        _mnSubLayer_3.Checked = m_Layer(3)
        _mnSubLayer_4.Checked = m_Layer(4)
        _mnSubLayer_5.Checked = m_Layer(5)
    End Sub

    ''' <summary>
    ''' Layer visibility is rebuilt from each entity's comma-separated EntityData: field 3 is an
    ''' enKind value, field 7 the layer type and, for tools, field 20 the tool index. Entities with
    ''' eight or fewer fields are left as they are. Any parse or index error inside the Try skips
    ''' only that entity.
    ''' </summary>
    Public Sub changeLayer(Optional ByVal Model2Refresh As Boolean = True)

        Dim stringParameters() As String
        ' vśNĹ[Ç≥ÇÍÇ»Ç©Ç¡ÇΩÉčÅ[ÉéÅ[
        Dim intRobot As Integer
        Dim inttool As Integer

        For Each blocks As Eyeshot.Block In m_Block_list
            If blocks.Name.Contains("_") Then
                ' Block names start with a robot number. The tool slot is read only from robot-0
                ' blocks, so blocks of other robots reuse the last slot read.
                intRobot = CInt(blocks.Name.Split("_")(0))
                If intRobot = 0 Then
                    inttool = CInt(blocks.Name.Split("_")(1))
                End If
            End If
            For Each en As Entity In blocks.Entities
                Try
                    stringParameters = en.EntityData.split(",")
                    If stringParameters.Length > 7 Then
                        '20191029 layerType
                        Dim layerType As Integer = Integer.Parse(stringParameters(7))
                        If TypeOf en Is ConicalBar Then
                        ElseIf TypeOf en Is Joint Then
                        ElseIf TypeOf en Is BlockReference Then
                            ' Only the tool whose index equals g_ToolNo for the current slot is
                            ' shown. Its menu item is checked and its kind becomes
                            ' g_CurrentToolType, while the other tools are hidden and unchecked.
                            If stringParameters(3) = enKind.weldtorch OrElse stringParameters(3) = enKind.cutTorch OrElse stringParameters(3) = enKind.grinder OrElse stringParameters(3) = enKind.laserDis Then
                                Dim toolIndex As Integer = Integer.Parse(stringParameters(20))
                                If toolIndex = g_ToolNo(inttool) Then
                                    en.Visible = True
                                    m_ToolMenuItems(inttool, toolIndex).Checked = True
                                    g_CurrentToolType = CType(CInt(stringParameters(3)), enKind)
                                Else
                                    en.Visible = False
                                    m_ToolMenuItems(inttool, toolIndex).Checked = False
                                End If
                            End If
                        ElseIf TypeOf en Is Curve And stringParameters(3) = 0 Then
                            Continue For
                        Else

                            ' Layer type 0 is shown regardless of m_Layer. Weld beads follow the
                            ' weld-solid menu item, Setsu and Oshiyu kinds are hidden when their
                            ' display flags are off, and ArcSphere keeps its current visibility.
                            If layerType = 0 Then
                                If stringParameters(3) = enKind.weldBead Then
                                    en.Visible = mnTest_DispWeldSolid.Checked
                                ElseIf stringParameters(3) = enKind.Setsu AndAlso m_SetsudanDisp = False OrElse stringParameters(3) = enKind.Oshiyu AndAlso m_OshiyuDisp = False Then
                                    en.Visible = False
                                ElseIf stringParameters(3) <> enKind.ArcSphere Then
                                    en.Visible = True
                                End If
                                '20220207ÅyÉVÉáÉbÉgč≈ÉJÉpÉV>>ÉRÉtÇęÅzÉVÉJÉāä·ä∑
                            ElseIf layerType = 7 Then
                                ' Layer type 7 is always hidden.
                                en.Visible = False
                            Else
                                If stringParameters(3) = enKind.weldBead Then
                                    en.Visible = mnTest_DispWeldSolid.Checked And m_Layer(layerType - 1)
                                ElseIf stringParameters(3) = enKind.Setsu AndAlso m_SetsudanDisp = False OrElse stringParameters(3) = enKind.Oshiyu AndAlso m_OshiyuDisp = False Then
                                    en.Visible = False
                                Else
                                    ' Other layer types map to m_Layer(layerType - 1). For
                                    ' example, layer type 3 reads m_Layer(2), the third menu item.
                                    en.Visible = m_Layer(layerType - 1)
                                End If
                            End If
                        End If
                    End If
                Catch
                End Try
            Next en

        Next
        '20191112 changeLayerCableCurveÉÉÉCÉìÉčÉČÉÉĀ[Ć÷ŹÌŹúÇ»ăZÉbÉg
        changeLayerCableCurve()

        ' Model2 visibility is updated last and uses the same weld-solid setting. The optional
        ' argument is passed on to control whether Model2 is refreshed.
        changeLayerModel2(True, mnTest_DispWeldSolid.Checked, Model2Refresh)

    End Sub
    Public Sub SetPerspective()

        ' Nothing is changed while the form is hidden. The projection must be applied again once
        ' it is shown.
        If Not Me.Visible Then Exit Sub

        Dim iii As Integer
        Dim mode As projectionType
        If CType(g_RegData.Perspective, Boolean) Then
            mode = projectionType.Perspective
        Else
            mode = projectionType.Parallel
        End If
        'top

        For iii = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(iii).Camera.ProjectionMode = mode
        Next
        'top
        Model1.Entities.Regen()
        Model1.Refresh()
    End Sub

    Public Sub DisplayXYZGrids()
        ' Skipped while the form is hidden. The grids are drawn into Model1 through the shared
        ' helper.
        If Not Me.Visible Then Exit Sub

        'ěSŻŕ äÓ¬ís´óİíŤ ÉčÉZÉbÉg
        Call DisplayXYZGridsSub(Model1, m_Grids)

    End Sub

    Private Sub ChkDumSearch()
        ' These static arrays keep per-robot state between calls for robots 0 to 3. iLastCount
        ' holds the step number when tracking began, vLastPos the last position counted, and
        ' iNewCount the number of counted moves.
        Static iLastCount(3) As Integer
        Static vLastPos(3) As Vector3D
        Static iNewCount(3) As Integer

        Dim i As Integer
        Dim bTouch(3), b2Torch(3) As Boolean
        Dim fLength(3) As Double
        Dim v1 As New Vector3D(0, 0, 0)
        Dim v2 As New Vector3D(0, 0, 0)
        Dim timer As Integer

        For i = 0 To 3
            ' Robots with no kinematic model are skipped entirely, including the form enable logic
            ' below.
            If (g_RobotKinematic(i, 1) Is Nothing) Then Continue For

            With g_RobotKinematic(i, 1)
                Dim j As Integer
                For j = 0 To 5
                    '1761
                    .angle(j) = g_RobotPosition(i, j)
                Next
                ' Cptob is called after the six joint angles are loaded, and the X, Y and Z it
                ' yields are read below as the tool position.
                .Cptob()
            End With

            If (g_SearchOn(i)) Then
                If g_RegData.DummySearch = "True" Then
                    If m_SearchTouched(i) = False Then
                        v1.X = g_RobotKinematic(i, 1).X
                        v1.Y = g_RobotKinematic(i, 1).Y
                        v1.Z = g_RobotKinematic(i, 1).Z

                        ' The first call only records the position and step number. Later, each
                        ' move longer than DummySearchDistance (distance scaled by 1000) waits
                        ' about 50 ms and counts once. The counter starts at 1 and reaches 4 on
                        ' the third such move, which exceeds 3 and sets touched.
                        If (iNewCount(i) > 0) Then
                            v2 = v1 - vLastPos(i)
                            fLength(i) = v2.Length() * 1000
                            If (fLength(i) > g_RegData.DummySearchDistance) Then
                                timer = timeGetTime() + 50
                                Do Until timeGetTime > timer
                                Loop
                                iNewCount(i) += 1
                                If (iNewCount(i) > 3) Then
                                    m_SearchTouched(i) = True
                                End If
                                vLastPos(i) = v1
                            End If
                        Else
                            iNewCount(i) = 1
                            vLastPos(i) = v1

                            iLastCount(i) = g_StepNo(i)
                        End If
                    Else
                        'velmMODEBC
                        If Not (iLastCount(i) = g_StepNo(i)) Then
                            m_SearchTouched(i) = False
                            iNewCount(i) = 0
                        End If
                        'velmMODEBC
                    End If
                Else
                    ' With TandemAlter on, a non-tandem robot considers only its current torch,
                    ' and a tandem robot considers both. Without TandemAlter, both torches are
                    ' always considered.
                    If g_RegData.TandemAlter(i) = "True" Then

                        If (g_bTandem(i)) Then
                            b2Torch(0) = True
                            b2Torch(1) = True
                        Else
                            b2Torch(g_TorchNo(i)) = True
                        End If
                    Else
                        b2Torch(0) = True
                        b2Torch(1) = True
                    End If

                    If (b2Torch(0) And bTouch(0)) Or _
                        (b2Torch(1) And bTouch(1)) Then
                        If Not (m_SearchTouched(i)) Then
                            m_SearchTouched(i) = True
                        End If
                    Else
                        If (m_SearchTouched(i)) Then
                            m_SearchTouched(i) = False
                        End If
                    End If
                End If
            Else
                If (m_SearchTouched(i)) Then
                    m_SearchTouched(i) = False
                End If
                ' Leaving search mode clears touched and resets the counter, so the next search
                ' starts tracking again.
                iNewCount(i) = 0
            End If

            ' The info and setting forms are disabled while this robot is searching and enabled
            ' otherwise. Only forms that are visible are changed, and the robot checked last
            ' decides their final state.
            If g_SearchOn(i) Then
                If frmInfo.Instance.Visible Then
                    If frmInfo.Instance.Enabled Then frmInfo.Instance.Enabled = False
                End If

                If frmSetting.Instance.Visible Then
                    If (frmSetting.Instance.Enabled) Then frmSetting.Instance.Enabled = False
                End If
            Else
                If frmInfo.Instance.Visible Then
                    If frmInfo.Instance.Enabled = False Then frmInfo.Instance.Enabled = True
                End If

                If frmSetting.Instance.Visible Then
                    If (frmSetting.Instance.Enabled = False) Then frmSetting.Instance.Enabled = True
                End If
            End If

        Next

    End Sub

End Class
