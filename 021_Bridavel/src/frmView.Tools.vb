' Provides the viewer form's menu handlers for tools, display and job editing, and applies tool
' and search data to the 3D model and robot state. Tool menus carry a robot/tool pair that flows
' into ToolChange, which updates the shared tool globals and then calls setToolParam to copy
' offsets from the tool's block data into g_TorchInfo and both g_RobotKinematic entries;
' ToolParamUpdate reapplies the stored values without rescanning blocks. ToolExistSet must run
' over loaded blocks before tool menus are usable, since it fills g_ToolExist, which ToolChange
' checks. RegularRouteSearch serves pending per-robot search requests, runs the search and reports
' its status through g_CommPosition.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Text.RegularExpressions

Partial Public Class frmView
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Turns on the weld-bead display only if at least one block entity of kind weldBead sits on
    ''' layer 0 or on a layer whose m_Layer flag is set; otherwise it shows an error and clears the
    ''' menu check.
    ''' </summary>
    Private Sub mnTest_DispWeldSolid_Click(sender As Object, e As EventArgs) Handles mnTest_DispWeldSolid.Click

        Dim bk1 As Block
        For Each bk1 In Model1.Blocks
            For Each m_ent As Entity In bk1.Entities
                Dim buff() As String
                ' EntityData is a comma-separated record: field 3 holds the entity kind and field
                ' 7 a layer number, where 0 means no layer and N means m_Layer(N-1).
                buff = m_ent.EntityData.ToString.Split(",")

                Dim layerNo As Integer
                ' Integer.Parse throws if field 7 is missing or not numeric, so every block entity
                ' must carry this record.
                layerNo = Integer.Parse(buff(7))

                If layerNo = 0 Then
                    If buff(3) = enKind.weldBead Then
                        ' The first match is enough: the layer switch is applied once and the scan
                        ' stops.
                        changeLayer(True)
                        Exit Sub
                    End If
                Else
                    ' Converts the 1-based layer number to the 0-based index of m_Layer, e.g.
                    ' layer 3 reads m_Layer(2).
                    layerNo -= 1
                    If m_Layer(layerNo) Then
                        If buff(3) = enKind.weldBead Then
                            changeLayer(True)
                            Exit Sub
                        End If
                    End If
                End If
            Next

        Next


        ' Reached only when no visible weld bead was found in any block.
        MessageBox.Show(My.Resources.ResourceManager.GetString("FF_View_34"), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.mnTest_DispWeldSolid.Checked = False
        Exit Sub

    End Sub


    Private Sub _mnSubDisp_10_Click(sender As Object, e As EventArgs) Handles _mnSubDisp_10.Click
        ' Marking is toggled by parsing its current value, so it must hold text Boolean.Parse
        ' accepts; the new Boolean is then stored back.
        g_RegData.Marking = Not Boolean.Parse(g_RegData.Marking)
        ' Applies the toggled setting to the marks in the view.
        SetMarksVisble()
    End Sub

    ''' <summary>
    ''' Sets up every viewport: keeps only the Home and ZoomFit toolbar buttons and shows a
    ''' ball-style origin symbol of size 1.
    ''' </summary>
    Private Sub InitViewport()
        Dim i As Integer
        For i = 0 To Model1.Viewports.Count - 1

            '  viewport toolbar support
            Model1.Viewports(i).ToolBar.Visible = True
            ' remove all buttons but leave 'Home' and 'ZoomFit'
            Dim j As Integer
            ' Walks the buttons from last to first so removing one does not shift the indexes
            ' still to be visited.
            For j = Model1.Viewports(i).ToolBar.Buttons.Count - 1 To 0 Step -1
                If Model1.Viewports(i).ToolBar.Buttons(j).Name = "Home" Or Model1.Viewports(i).ToolBar.Buttons(j).Name = "ZoomFit" Then
                Else
                    Model1.Viewports(i).ToolBar.Buttons.Remove(Model1.Viewports(i).ToolBar.Buttons(j))
                End If
            Next

            ' The origin symbol is shown in every viewport, whatever its toolbar held.
            Model1.Viewports(i).OriginSymbol.Visible = True
            Model1.Viewports(i).OriginSymbol.StyleMode = originSymbolStyleType.Ball
            Model1.Viewports(i).OriginSymbol.Size = 1
        Next
    End Sub

    ''' <summary>
    ''' Shared handler for three menu items that open frmToolPath in weld, cut or
    ''' pre-collision-check mode; clicking the item whose mode is already open closes the window
    ''' instead.
    ''' </summary>
    Private Sub ToolStripMenuItem_ToolPath_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_weldToolPath.Click, ToolStripMenuItem_cutToolPath.Click, ToolStripMenuItem_preColCheck.Click

        ' Without the kinematics of the current communication robot the tool path window has
        ' nothing to work with, so nothing opens.
        If g_RobotKinematic(g_CommRobot, 1) Is Nothing Then
            Return
        End If

        If frmToolPath.Instance.Visible = True Then
            ' And binds tighter than Or here, so the test is true only when the sender is paired
            ' with the mode that is already open, e.g. weld item while in WeldToolPath mode.
            If sender Is Me.ToolStripMenuItem_weldToolPath And frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.WeldToolPath _
                Or sender Is Me.ToolStripMenuItem_cutToolPath And frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.CutToolPath _
                Or sender Is Me.ToolStripMenuItem_preColCheck And frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.PreColCheck Then
                ' Same item clicked again: act as a toggle and close.
                frmToolPath.Instance.Close()
                Return
            Else
                ' Another mode is open: close it so the window can be reopened below in the new
                ' mode.
                frmToolPath.Instance.Close()
            End If
        End If
        ' The mode is set before Show so the window opens in the chosen mode.
        If sender Is Me.ToolStripMenuItem_weldToolPath Then
            frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.WeldToolPath
        ElseIf sender Is Me.ToolStripMenuItem_cutToolPath Then
            frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.CutToolPath
        ElseIf sender Is Me.ToolStripMenuItem_preColCheck Then
            frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.PreColCheck
        End If

        frmToolPath.Instance.Show(Me)

    End Sub


    ''' <summary>
    ''' All robot/tool menu items share this handler; their Tag holds "robot_tool", both 1-based.
    ''' </summary>
    Private Sub _mnSubTool_Click(sender As Object, e As EventArgs) Handles _
        _mnSubTool_RB1_Tool1.Click, _mnSubTool_RB1_Tool2.Click, _mnSubTool_RB1_Tool3.Click, _mnSubTool_RB1_Tool4.Click, _
        _mnSubTool_RB1_Tool5.Click, _mnSubTool_RB1_Tool6.Click, _mnSubTool_RB1_Tool7.Click, _mnSubTool_RB1_Tool8.Click, _
        _mnSubTool_RB2_Tool1.Click, _mnSubTool_RB2_Tool2.Click, _mnSubTool_RB2_Tool3.Click, _mnSubTool_RB2_Tool4.Click, _
        _mnSubTool_RB2_Tool5.Click, _mnSubTool_RB2_Tool6.Click, _mnSubTool_RB2_Tool7.Click, _mnSubTool_RB2_Tool8.Click, _
        _mnSubTool_RB3_Tool1.Click, _mnSubTool_RB3_Tool2.Click, _mnSubTool_RB3_Tool3.Click, _mnSubTool_RB3_Tool4.Click, _
        _mnSubTool_RB3_Tool5.Click, _mnSubTool_RB3_Tool6.Click, _mnSubTool_RB3_Tool7.Click, _mnSubTool_RB3_Tool8.Click, _
        _mnSubTool_RB4_Tool1.Click, _mnSubTool_RB4_Tool2.Click, _mnSubTool_RB4_Tool3.Click, _
        _mnSubTool_RB4_Tool4.Click, _mnSubTool_RB4_Tool5.Click, _mnSubTool_RB4_Tool6.Click, _
        _mnSubTool_RB4_Tool7.Click, _mnSubTool_RB4_Tool8.Click
        Dim buf() As String
        ' Example: Tag "2_5" splits to ("2","5"), giving rbtNo 1 and toolNo 4 after the -1 below.
        buf = Split(sender.Tag, "_")
        Dim rbtNo, toolNo As Integer
        rbtNo = Integer.Parse(buf(0)) - 1
        toolNo = Integer.Parse(buf(1)) - 1
        ToolChange(rbtNo, toolNo)
    End Sub


    ''' <summary>
    ''' Switches robot RbtNo (0-based) to tool ToolNo (0-based), reloads its tool offsets from block
    ''' data, redraws the model, and refreshes any open tool windows; a tool not marked in
    ''' g_ToolExist is ignored.
    ''' </summary>
    Sub ToolChange(ByVal RbtNo As Integer, ByVal ToolNo As Integer)
        Dim i As Integer
        If g_ToolExist(RbtNo, ToolNo) = False Then
            Exit Sub
        End If

        ' Both the working tool number and the saved selection change, so ToolExistSet later
        ' restores this tool as the checked menu item.
        g_ToolNo(RbtNo) = ToolNo
        g_RegData.SelectedTool(RbtNo) = ToolNo

        ' Slot 0 of g_WireExt holds the stored wire extension and slot 1 the working value; a tool
        ' change resets the working value to the stored one.
        g_WireExt(RbtNo, g_TorchNo(RbtNo), ToolNo, 1) = g_WireExt(RbtNo, g_TorchNo(RbtNo), ToolNo, 0)

        changeWireExt(RbtNo, g_WireExt(RbtNo, g_TorchNo(RbtNo), ToolNo, 1))

        ' changeLayer is called with False here, unlike the weld-bead handler, which passes True.
        changeLayer(False)

        ' True makes setToolParam rescan the model blocks for this robot's torch with the new
        ' g_ToolNo before updating the kinematics.
        setToolParam(RbtNo, True)

        ' One flag per robot (indexes 0 to 3); only the changed robot is flagged for RulerMove.
        Dim b(3) As Boolean
        b(RbtNo) = True
        Call RulerMove(b)
        ' Regen rebuilds the entities after the moves; Refresh then redraws the view.
        Model1.Entities.Regen()

        Model1.Refresh()

        ' In Monitor mode a collision check runs at once with the new tool geometry.
        If JobModeSw.Mode = JobModeSwitch.ModeEnum.Monitor Then
            move_collision2()
        End If
        If frmToolPara.Instance.Visible = True Then
            frmToolPara.Instance.ToolParaUpdate()
        End If

        ' In pre-collision-check use the tool path window's wire length field follows the tool:
        ' disabled for grinder and laser tools, and reloaded from the working wire extension of
        ' the communication robot.
        If g_ModelType = enKind.PreCollCheck Or frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.PreColCheck Then
            If frmToolPath.Instance.Visible Then
                If g_CurrentToolType = enKind.grinder Or g_CurrentToolType = enKind.laserDis Then
                    frmToolPath.Instance.numWireLength.Enabled = False
                Else
                    frmToolPath.Instance.numWireLength.Enabled = True
                End If
                frmToolPath.Instance.numWireLength.Value = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)
            End If
        End If

        ' Stops here when the editor manager reports false for this robot, so the job tool check
        ' below is skipped.
        If Not frmControl.Instance.m_CEditorMgr(RbtNo) Then Return
        Dim JToolNo As Integer = frmControl.Instance.m_CEditorMgr.EditMain(RbtNo).GetJobToolNo()
        ' GetJobToolNo returns -1 when the job carries no tool number; otherwise the job number is
        ' 1-based, so job tool 3 matches ToolNo 2.
        If (JToolNo <> -1) Then
            If ToolNo <> JToolNo - 1 Then
                ' not change ToolNo here
                ' error message: Please Jobtoollength is not the same, Do PreColCheck.
                Dim msg As String = My.Resources.TC_Error_7
                ' Only warns: the new tool stays selected even when it differs from the job's
                ' tool.
                frmMsgBox.Instance.Disp(msg, MsgBoxStyle.Exclamation, "")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reapplies the stored tool offsets to the robot's kinematics without rescanning blocks, then
    ''' redraws and refreshes the tool parameter window.
    ''' </summary>
    Sub ToolParamUpdate(ByVal RbtNo As Integer)
        Dim i As Integer
        ' False skips the block scan, so g_TorchInfo must already hold the wanted tool from an
        ' earlier ToolChange.
        setToolParam(RbtNo, False)
        Dim b(3) As Boolean
        b(RbtNo) = True
        Call RulerMove(b)

        Model1.Entities.Regen()

        Model1.Refresh()

        If frmToolPara.Instance.Visible = True Then
            frmToolPara.Instance.ToolParaUpdate()
        End If

    End Sub

    ''' <summary>
    ''' Loads tool offsets for robot rbt into g_TorchInfo(rbt,0,0) from block data (only when
    ''' ToolChange is True) and copies them into both kinematics entries 0 and 1, taking them from
    ''' g_MoniToolPara instead when UseMoniToolPara is True.
    ''' </summary>
    Private Sub setToolParam(ByVal rbt As Integer, ByVal ToolChange As Boolean, Optional UseMoniToolPara As Boolean = False)
        Dim buff() As String
        Dim BlockBuff As String
        Dim j As Integer
        Dim bk1 As Block
        ' Without kinematics for this robot there is nothing to update.
        If g_RobotKinematic(rbt, 0) Is Nothing Then
            Exit Sub
        End If
        ' Eight slots for the fields copied from a matching torch reference, in the order the
        ' assignments below read them.
        ReDim buff(7)
        Try
            If ToolChange Then
                BlockBuff = ""
                For Each bk1 In Model1.Blocks
                    ' Only blocks whose names contain "_" are scanned; their references name robot
                    ' blocks as "<x>_<robot>...", with the robot index in the second segment.
                    If bk1.Name.Contains("_") Then

                        For Each m_ent As Entity In bk1.Entities
                            If TypeOf m_ent Is devDept.Eyeshot.Entities.BlockReference Then
                                Dim bk2 As BlockReference = m_ent
                                Dim bufBkName() As String
                                Dim bufEntData() As String
                                bufBkName = bk2.BlockName.Split("_")
                                bufEntData = bk2.EntityData.ToString.Split(",")
                                ' An empty kind field marks a reference that is not a tool and is
                                ' skipped.
                                If Not bufEntData(3) = "" Then
                                    If CInt(bufBkName(1)) = rbt Then
                                        If bufEntData(3) = enKind.weldtorch _
                                             Or bufEntData(3) = enKind.cutTorch Or bufEntData(3) = enKind.grinder Or bufEntData(3) = enKind.laserDis Then
                                            ' Field 20 is the tool group number; it must equal the
                                            ' current g_ToolNo. If several references match, the
                                            ' last one scanned wins.
                                            If bufEntData(20) = g_ToolNo(rbt) Then
                                                BlockBuff = bk2.BlockName
                                                buff(0) = bufEntData(22) 'Robot Name
                                                buff(1) = bufEntData(23)  'ToolX
                                                buff(2) = bufEntData(24) 'ToolY
                                                buff(3) = bufEntData(25) 'ToolZ
                                                buff(4) = bufEntData(27) 'ToolB
                                                buff(5) = bufEntData(29)  'ExtWire
                                                buff(6) = bufEntData(26)  'ToolA
                                                buff(7) = bufEntData(28)  'ToolC
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next

                ' The torch block is replaced only if a match was found; otherwise
                ' m_weldTorchBlock keeps its previous block.
                If Not String.IsNullOrEmpty(BlockBuff) Then
                    m_weldTorchBlock(rbt) = Model1.Blocks(BlockBuff)
                End If
                With g_TorchInfo(rbt, 0, 0)
                    .attach = True

                    ' Offsets are divided by 1000 before use, e.g. a stored ToolZ of 350 becomes
                    ' 0.35.
                    .toolx = CDbl(buff(1)) / 1000
                    .tooly = CDbl(buff(2)) / 1000
                    .toolz = CDbl(buff(3)) / 1000
                    .toola = buff(6) ' A Axis
                    .toolb = buff(4) ' B
                    .toolc = buff(7) ' C
                    .extWire = buff(5)
                    .robotName = buff(0)

                    ' Both the stored and the working wire extension are reset to the block's
                    ' value, so any manual wire change is lost on a tool change.
                    g_WireExt(rbt, 0, g_ToolNo(rbt), 0) = Double.Parse(buff(5))
                    g_WireExt(rbt, 0, g_ToolNo(rbt), 1) = Double.Parse(buff(5))

                    ' A non-numeric A or C field becomes 0 rather than failing the whole load.
                    If IsNumeric(buff(6)) Then
                        .toola = buff(6)
                    Else
                        .toola = 0
                    End If
                    If IsNumeric(buff(7)) Then
                        .toolc = buff(7)
                    Else
                        .toolc = 0
                    End If

                End With
                ' Kinematics entries 0 and 1 get the same offsets.
                For j = 0 To 1
                    With g_RobotKinematic(rbt, j)

                        If UseMoniToolPara Then
                            .toolx = g_MoniToolPara(rbt).toolx
                            .tooly = g_MoniToolPara(rbt).tooly
                            .toolz = g_MoniToolPara(rbt).toolz
                            .toola = g_MoniToolPara(rbt).toola
                            .toolb = g_MoniToolPara(rbt).toolb
                            .toolc = g_MoniToolPara(rbt).toolc
                        Else
                            .toolx = g_TorchInfo(rbt, 0, 0).toolx
                            .tooly = g_TorchInfo(rbt, 0, 0).tooly
                            .toolz = g_TorchInfo(rbt, 0, 0).toolz
                            .toola = g_TorchInfo(rbt, 0, 0).toola
                            .toolb = g_TorchInfo(rbt, 0, 0).toolb
                            .toolc = g_TorchInfo(rbt, 0, 0).toolc
                        End If
                    End With
                Next

            Else
                ' Same copy as above, but from the g_TorchInfo values already held.
                For j = 0 To 1
                    With g_RobotKinematic(rbt, j)

                        If UseMoniToolPara Then
                            .toolx = g_MoniToolPara(rbt).toolx
                            .tooly = g_MoniToolPara(rbt).tooly
                            .toolz = g_MoniToolPara(rbt).toolz
                            .toola = g_MoniToolPara(rbt).toola
                            .toolb = g_MoniToolPara(rbt).toolb
                            .toolc = g_MoniToolPara(rbt).toolc
                        Else
                            .toolx = g_TorchInfo(rbt, 0, 0).toolx
                            .tooly = g_TorchInfo(rbt, 0, 0).tooly
                            .toolz = g_TorchInfo(rbt, 0, 0).toolz
                            .toola = g_TorchInfo(rbt, 0, 0).toola
                            .toolb = g_TorchInfo(rbt, 0, 0).toolb
                            .toolc = g_TorchInfo(rbt, 0, 0).toolc
                        End If
                    End With
                Next
            End If
        Catch ex As Exception
            ' Any conversion or indexing failure, such as a missing record field or an unparsable
            ' number, ends here with a critical message; assignments made before the failure keep
            ' their new values.
            frmMsgBox.Instance.Disp(My.Resources.str9200, MsgBoxStyle.Critical, "")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds which tools exist from the model blocks, then enables the tool menus and picks a
    ''' current tool for each robot.
    ''' </summary>
    Private Sub ToolExistSet()
        Dim bk As Block
        Dim i As Integer
        Dim j As Integer
        Dim rbtNo As Integer
        Dim toolNo As Integer
        Dim lastToolNo(3) As Integer
        Dim buf() As String
        ' Starts from a clean state: no tools exist, tool 0 is current, and -1 in lastToolNo means
        ' none found yet.
        For i = 0 To 3
            For j = 0 To 7
                g_ToolExist(i, j) = False
            Next
            g_ToolNo(i) = 0
            lastToolNo(i) = -1
        Next

        For Each bk In Model1.Blocks
            If bk.Name.Contains("_") Then
                ' Only blocks whose first name segment is 0 are examined; their second name
                ' segment gives the row used in g_ToolExist and lastToolNo below.
                rbtNo = CInt(bk.Name.Split("_")(0))
                If rbtNo = 0 Then
                    toolNo = CInt(bk.Name.Split("_")(1))

                Else
                    Continue For
                End If

                For Each ent As Entity In bk.Entities
                    buf = ent.EntityData.split(",")
                    ' Entities whose EntityData has fewer than 47 fields are not tool records and
                    ' are skipped.
                    If buf.Length < 47 Then
                        Continue For
                    End If
                    Dim edVal As Integer = Integer.Parse(buf(7))
                    If buf(3) = enKind.weldtorch _
                                               Or buf(3) = enKind.cutTorch Or buf(3) = enKind.grinder Or buf(3) = enKind.laserDis Then
                        ' Field 20 is the tool group number, marked as existing in that row.
                        Dim groupNo As Integer = CInt(buf(20))
                        g_ToolExist(toolNo, groupNo) = True
                        ' Keeps the first group found, used as the default tool when the saved
                        ' selection does not exist.
                        If lastToolNo(toolNo) = -1 Then
                            lastToolNo(toolNo) = groupNo
                        End If
                    End If
                Next
            End If
        Next

        For rbtNo = 0 To 3
            For j = 0 To 7
                m_ToolMenuItems(rbtNo, j).Enabled = g_ToolExist(rbtNo, j)
            Next
            ' A robot's parent tool menu is enabled only if at least one of its tools exists.
            m_ToolMenuItems(rbtNo, 0).OwnerItem.Enabled = lastToolNo(rbtNo) <> -1
            If Not lastToolNo(rbtNo) = -1 Then
                ' The saved selection is preferred when that tool exists; e.g. saved 3 with tools
                ' 1 and 3 present gives 3, while saved 5 falls back to the first found, 1.
                If g_ToolExist(rbtNo, g_RegData.SelectedTool(rbtNo)) Then
                    lastToolNo(rbtNo) = g_RegData.SelectedTool(rbtNo)
                End If
                g_ToolNo(rbtNo) = lastToolNo(rbtNo)
                m_ToolMenuItems(rbtNo, lastToolNo(rbtNo)).Checked = True
            End If

        Next
    End Sub



    ''' <summary>
    ''' FIXROBOT において 同一sの異なる機種が存在する場合 機種名をここで置き換える
    ''' </summary>
    Private Function convert_FixRobotName(ByVal src As String) As String
        ' Maps a robot model name to a replacement name; the first pattern that matches wins, so
        ' the order of the checks decides the result.
        Dim ret As String
        Try
            ' Word boundaries and the negative lookahead let a bare name match while the same name
            ' followed by "-t" or "-tm" falls to its own pattern.
            Dim ptnMA2010_GA_MA3100 As New Regex("\bma2010\b(?!-(?:t|tm))", RegexOptions.IgnoreCase)
            Dim ptnMA2010_TA As New Regex("\bma2010-(?:tm|t)\b", RegexOptions.IgnoreCase)
            Dim ptnMA1440_GM As New Regex("\bma1440\b(?!-(?:t|tm))", RegexOptions.IgnoreCase)
            Dim ptnMA1440_TM As New Regex("\bma1440-(?:tm|t)\b", RegexOptions.IgnoreCase)
            Dim ptnMA3100 As New Regex("\bma3100\b(?!-(?:t|tm))", RegexOptions.IgnoreCase)

            If ptnMA2010_GA_MA3100.IsMatch(src) Then
                ret = "RAL12L-6GA"
            ElseIf ptnMA2010_TA.IsMatch(src) Then
                ret = "RAL12L-6TA"
            ElseIf ptnMA1440_GM.IsMatch(src) Then
                ret = "RAL06-6GM"
            ElseIf ptnMA1440_TM.IsMatch(src) Then
                ret = "RAL06-6TM"
            ElseIf ptnMA3100.IsMatch(src) Then
                ret = "RAL03B-5GM"
            Else
                ' A name matching no pattern is returned unchanged, as it is when a regex error
                ' occurs.
                ret = src
            End If
        Catch ex As Exception
            ret = src
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Serves pending route search requests for robots 0 to 3: skips robots with no request, a step
    ''' already searched or an unsupported type, runs the matching search, writes the result fields,
    ''' and reports status through g_CommPosition.
    ''' </summary>
    Private Sub RegularRouteSearch()
        For RbtNo = 0 To 3
            Dim sendFlg As Boolean
            sendFlg = False
            ' Only a request in the Request state is served; other robots go straight to the next
            ' loop pass.
            If (g_RegRouteSearchParameter(RbtNo).sFlg <> enSearchSequence.Request) Then
                GoTo nextRobot
            End If

            ' A search is not repeated on the job and step where the last one ran.
            If (g_RegRouteSearchJobStep(RbtNo).JobNo = g_JobNo(RbtNo)) And
               (g_RegRouteSearchJobStep(RbtNo).StepNo = g_StepNo(RbtNo)) Then
                GoTo nextRobot
            End If

            Dim TypeNo As Integer = g_RegRouteSearchParameter(RbtNo).TypeNo
            ' Types 1 to 9 and 11 are supported; type 10 and every other value are skipped.
            Select Case TypeNo
                Case 10
                    sendFlg = True
                Case 1 To 9, 11
                Case Else
                    sendFlg = True
            End Select

            Dim TorchNo As Byte
            Dim refP As New Point3D
            Dim refPoffset As New Point3D
            ' When the robot's current position cannot be read, the search is skipped.
            If Not Instance.srch_getCurrentPosition(RbtNo, TorchNo, refP, refPoffset) Then
                sendFlg = True
            End If

            If sendFlg Then GoTo nextRobot

            ' The job and step are recorded before the search runs, so a failed search is not
            ' retried on the same step.
            g_RegRouteSearchJobStep(RbtNo).JobNo = g_JobNo(RbtNo)
            g_RegRouteSearchJobStep(RbtNo).StepNo = g_StepNo(RbtNo)

            Dim ExeSearchResult As Boolean
            ' Signals that the search is running before it starts.
            g_RegRouteSearchResult(RbtNo).sFlg = enSearchSequence.Execute
            Call g_CommPosition(RbtNo).SendBitComm()

            Dim errText As String
            errText = ""
            Dim refVec As New Vector3D
            Dim refVecO As New Vector3D
            Dim refPO As New Point3D
            Dim MaxDown As Double
            Dim Width As Double
            Dim TripCount As Integer
            TripCount = 0
            ' Parameters are stored in hundredths, so they are divided by 100 here and the results
            ' are multiplied by 100 below, e.g. sVecX 150 becomes 1.5.
            refVec.X = g_RegRouteSearchParameter(RbtNo).sVecX / 100
            refVec.Y = g_RegRouteSearchParameter(RbtNo).sVecY / 100
            refVec.Z = g_RegRouteSearchParameter(RbtNo).sVecZ / 100

            ' Types 1-5 and 8 use srch_Execute1, types 6-7 srch_Execute2 (which also returns a
            ' trip count), and types 9 and 11 srch_Execute3.
            Select Case TypeNo
                Case 1, 2, 3, 4, 5, 8
                    ExeSearchResult = Instance.srch_Execute1(RbtNo, TorchNo, refP, refPoffset,
                                                    TypeNo,
                                                    refVec, g_RegRouteSearchParameter(RbtNo).sSpeed,
                                                    g_RegRouteSearchParameter(RbtNo).sBack,
                                                    g_RegRouteSearchParameter(RbtNo).sRange, refPO, refVecO, MaxDown, Width, errText)
                Case 6, 7
                    ExeSearchResult = Instance.srch_Execute2(RbtNo, TorchNo, refP, refPoffset,
                                                    TypeNo,
                                                    refVec, g_RegRouteSearchParameter(RbtNo).sSpeed,
                                                    g_RegRouteSearchParameter(RbtNo).sMaxDown,
                                                    g_RegRouteSearchParameter(RbtNo).sBack,
                                                    g_RegRouteSearchParameter(RbtNo).sDetect,
                                                    g_RegRouteSearchParameter(RbtNo).sFeed,
                                                    g_RegRouteSearchParameter(RbtNo).sMaxFeed,
                                                    g_RegRouteSearchParameter(RbtNo).sCheck,
                                                    refPO, refVecO, MaxDown, errText, TripCount)
                Case 9, 11
                    ExeSearchResult = Instance.srch_Execute3(RbtNo, TorchNo, refP, refPoffset,
                                                    TypeNo,
                                                    refVec, g_RegRouteSearchParameter(RbtNo).sSpeed,
                                                    g_RegRouteSearchParameter(RbtNo).sMaxDown,
                                                    g_RegRouteSearchParameter(RbtNo).sMaxFeed,
                                                    g_RegRouteSearchParameter(RbtNo).sDetect,
                                                    refPO, refVecO, MaxDown, errText)
            End Select

            g_RegRouteSearchResult(RbtNo).sRefPosX = refPO.X * 100
            g_RegRouteSearchResult(RbtNo).sRefPosY = refPO.Y * 100
            g_RegRouteSearchResult(RbtNo).sRefPosZ = refPO.Z * 100
            ' Only type 8 returns a width.
            If TypeNo = 8 Then
                g_RegRouteSearchResult(RbtNo).sWidth = Width * 100
            End If
            ' Timing, error code and final status are reported only while the communication
            ' channel is open; the Clear calls below run either way.
            If g_CommPosition(RbtNo).bOpen Then

                ' Time setting 2021.10.18
                If ExeSearchResult = True Then
                    Dim speed As Double
                    speed = Convert.ToDouble(g_RegRouteSearchParameter(RbtNo).sSpeed)
                    Dim cycletime As Double
                    ' Search time is MaxDown divided by speed, scaled by 1000, plus a per-type
                    ' count of MD910 terms. Example: MaxDown 50, speed 10 gives 5000; for type 1
                    ' with MD910 3 this adds 3*2*6 = 36, giving 5036.
                    cycletime = (MaxDown) / speed
                    Dim cycletime_ul As UInt64 = (cycletime * 1000)

                    Select Case TypeNo
                        Case 1
                            cycletime_ul = cycletime_ul + (g_RegRouteSearchParameter(RbtNo).MD910 * 2 * 6)
                        Case 2, 3, 4, 5, 8
                            cycletime_ul = cycletime_ul + (g_RegRouteSearchParameter(RbtNo).MD910 * 2 * 10)
                        Case 6
                            ' Types 6 and 7 add four more MD910 steps for each trip counted by the
                            ' search.
                            cycletime_ul = cycletime_ul + (g_RegRouteSearchParameter(RbtNo).MD910 * 2 * (4 + (4 * TripCount)))
                        Case 7
                            cycletime_ul = cycletime_ul + (g_RegRouteSearchParameter(RbtNo).MD910 * 2 * (6 + (4 * TripCount)))
                        Case 9
                            cycletime_ul = cycletime_ul + (g_RegRouteSearchParameter(RbtNo).MD910 * 2 * 6)
                        Case 11
                            cycletime_ul = cycletime_ul + (g_RegRouteSearchParameter(RbtNo).MD910 * 2 * 8)
                    End Select

                    frmEmulator.Instance.UpdateCycleTimeSearch(RbtNo, cycletime_ul)
                Else
                    Dim errNo As Short = 0
                    ' Error text shaped like "E12 message" yields code 12, the digits between "E"
                    ' and the first space; other text leaves code 0.
                    If errText.StartsWith("E") Then
                        Dim spacePos As Integer = errText.IndexOf(" ")
                        If spacePos >= 0 Then
                            errNo = Short.Parse(errText.Substring(1, spacePos - 1))
                        End If
                    End If
                    g_RegRouteSearchResult(RbtNo).sErr = errNo
                    Console.WriteLine(String.Format("err:{0}", errNo))
                End If
                ' Complete or Abort is sent as the final status after Execute.
                If ExeSearchResult = True Then
                    g_RegRouteSearchResult(RbtNo).sFlg = enSearchSequence.Complete
                Else
                    g_RegRouteSearchResult(RbtNo).sFlg = enSearchSequence.Abort
                End If
                Call g_CommPosition(RbtNo).SendBitComm()
            End If

            ' Clearing the parameters drops the Request state, so the robot is not served again
            ' until a new request arrives.
            g_RegRouteSearchParameter(RbtNo).Clear()
            g_RegRouteSearchResult(RbtNo).Clear()
nextRobot:
        Next

    End Sub

    ''' <summary>
    ''' Each robot's job edit item is disabled while that robot's job check flag is set.
    ''' </summary>
    Private Sub _mnSubDisp_14_DropDownOpening(sender As Object, e As EventArgs) Handles _mnSubDisp_14.DropDownOpening
        For i As Integer = 0 To 3
            Me.m_JobEditMenuItemRobots(i).Enabled = Not g_JobCheckBoxList(i)
        Next
    End Sub

    ''' <summary>
    ''' Opens the job editor for the robot numbered by the last character of the menu item's name;
    ''' editing is refused in Emulate mode.
    ''' </summary>
    Private Sub JobEditMenuItemRobot_Click(sender As Object, e As EventArgs) Handles _
        JobEditMenuItemR1.Click _
            , JobEditMenuItemR2.Click _
            , JobEditMenuItemR3.Click _
            , JobEditMenuItemR4.Click
        If Me.JobModeSw.Mode = JobModeSwitch.ModeEnum.Emulate Then
            Dim msgText As String = My.Resources.ResourceManager.GetString("FF_View_43")
            'Show Error Message
            frmMsgBox.Instance.Disp(msgText, MsgBoxStyle.Exclamation, "")
            Exit Sub
        End If

        ' The mode switch is locked while the editor starts and unlocked afterwards, then brought
        ' back in line with the current state.
        Me.EnableJobModeSwitch(False)

        Dim name As String = DirectCast(sender, ToolStripMenuItem).Name
        ' Example: "JobEditMenuItemR3" ends in 3, giving robot index 2.
        Dim RbtNo As Integer = Integer.Parse(name.Substring(name.Length - 1)) - 1
        frmControl.Instance.StartJobEditor(RbtNo)
        Me.EnableJobModeSwitch(True)
        Me.UpdateJobModeSwitch()
    End Sub


    ''' <summary>
    ''' Shows or hides the cone mark of one robot; does nothing while the form is hidden, for an
    ''' index outside m_Cone, or when that robot has no cone.
    ''' </summary>
    Public Sub SetConeMarkVisible(rbtNo As Integer, show As Boolean)
        If Not Me.Visible Then Return
        If rbtNo < 0 Then Return
        If rbtNo >= m_Cone.Length Then Return
        If m_Cone(rbtNo) Is Nothing Then Return
        m_Cone(rbtNo).GlobalVisible = show
        Me.Model1.Refresh()
    End Sub

    ''' <summary>
    ''' Each cone mark menu item maps to a robot by the last character of its name, e.g.
    ''' ConeMarkMenuItemR1 to index 0, and passes on its checked state.
    ''' </summary>
    Private Sub ConeMarkMenuItemRobot_CheckedChanged(sender As Object, e As EventArgs) Handles _
            ConeMarkMenuItemR1.CheckedChanged, ConeMarkMenuItemR2.CheckedChanged _
            , ConeMarkMenuItemR3.CheckedChanged, ConeMarkMenuItemR4.CheckedChanged
        Dim tsmi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim RbtNo As Integer = Integer.Parse(tsmi.Name.Substring(tsmi.Name.Length - 1)) - 1

        SetConeMarkVisible(RbtNo, tsmi.Checked)
    End Sub

End Class
