Option Strict Off
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

''' <summary>
''' Handlers of the model editor's menus, tool bar, context menus, keys and side panels.
''' </summary>
Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

#Region "Layer menu"
    ''' <summary>The layer menu stays open (AutoClose off) until a click elsewhere closes it.</summary>
    Private Sub CloseLayerMenu(sender As Object, e As EventArgs) Handles _
            Label1.Click, Label2.Click, Label3.Click, Label4.Click, Label5.Click, Label6.Click, Label7.Click, Label8.Click,
            Label9.Click, Label10.Click, LabelFsize.Click, LayerCombo.Click, alphaCombo.Click, SplitContainer1.Click,
            SplitContainer2.Click, tlbMake.Click, _list_History.Click, _txtDistanceMark.Click, _txtMarkX.Click, _txtMarkY.Click,
            _txtMarkZ.Click, _txtMarkX2.Click, _txtMarkY2.Click, _txtMarkZ2.Click, _txtTag.Click, Me.Deactivate, Me.Move,
            mnDisp.DropDownOpening, mnDisp.DropDownOpened, mnFile.DropDownOpening, mnFile.DropDownOpened, mnHelp.DropDownOpened
        ' Wired to clicks on the labels, combos, split panels, tool bar, history list and mark
        ' text boxes, and to the form's Deactivate and Move and the opening of the other menus, so
        ' that any of these dismisses the layer drop-down.
        mnLayer.DropDown.Close()
    End Sub
#End Region

#Region "File, display, help"
    ''' <summary>
    ''' Opening a package: a cancelled dialog returns before anything changes, so the current model
    ''' and its history stay as they are.
    ''' </summary>
    Private Sub _mnSubFile_1_Click(sender As Object, e As EventArgs) Handles _mnSubFile_1.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "BRIDAVEL (*.TCH)|*.TCH"
            ' Starts in the folder of the open package only when a path is known and that file
            ' still exists; otherwise the dialog picks its own folder.
            If g_ModelPath.ZipPath <> "" AndAlso File.Exists(g_ModelPath.ZipPath) Then dlg.InitialDirectory = Path.GetDirectoryName(g_ModelPath.ZipPath)
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            ' The history goes first, so the list and the Editbackup folder no longer hold
            ' snapshots of the previous model, and snapshot numbering restarts at b1.
            ClearHistory()
            ShowParts(dlg.FileName)
        End Using
    End Sub

    ''' <summary>Save as: asks for the package file and the collision growth.</summary>
    Private Sub _mnSubFile_3_Click(sender As Object, e As EventArgs) Handles _mnSubFile_3.Click
        ' Same call as the parts menu's expand item (C_EXPAND).
        SaveTCH("", True)
    End Sub

    ''' <summary>Save: over the open package when it has its collision model, otherwise as a new file.</summary>
    Private Sub _tlsb_Save_Click(sender As Object, e As EventArgs) Handles _tlsb_Save.Click
        ' TMP\model2.eye under the program folder is what this handler takes as proof that a
        ' collision model exists.
        Dim tmp As String = Path.Combine(My.Application.Info.DirectoryPath, "TMP")
        ' Overwrites only when all three hold: a package path is known, model2.eye is present, and
        ' the window title without its leading '*' characters equals that path. For example, a
        ' title of "*model.TCH" matches a ZipPath of "model.TCH".
        If g_ModelPath.ZipPath <> "" AndAlso File.Exists(Path.Combine(tmp, "model2.eye")) AndAlso Text.TrimStart("*"c) = g_ModelPath.ZipPath Then
            ' UnderEdit is cleared only when SaveTCH reports success, so a failed save leaves the
            ' model marked as edited.
            If SaveTCH(g_ModelPath.ZipPath) Then UnderEdit = False
        Else
            ' Any other case is saved under a new name, with False where Save as passes True.
            SaveTCH("", False)
        End If
    End Sub

    Private Sub _mnSubDisp_1_Click(sender As Object, e As EventArgs) Handles _mnSubDisp_1.Click
        ' Shown with this form as owner, so the settings window stays in front of the editor.
        frmSetting.Instance.Show(Me)
    End Sub

    Private Sub _mnSubHelp_2_Click(sender As Object, e As EventArgs) Handles _mnSubHelp_2.Click
        frmVersion.Instance.Show()
    End Sub

    Private Sub Model1_WorkCompleted(sender As Object, e As devDept.WorkCompletedEventArgs) Handles Model1.WorkCompleted
        ' Redraws once a job run by the model has finished, so its result appears on screen.
        Model1.Invalidate()
    End Sub

    ''' <summary>Ctrl+F zoom to fit, Backspace deletes the last mark, Ctrl+Backspace all marks.</summary>
    Private Sub Model1_KeyDown(sender As Object, e As KeyEventArgs) Handles Model1.KeyDown
        If e.KeyCode = Keys.F AndAlso e.Control Then
            Model1.ZoomFit()
            Model1.Invalidate()
        ElseIf e.KeyCode = Keys.Back AndAlso e.Control Then
            MarkAllRemove()
        ElseIf e.KeyCode = Keys.Back AndAlso m_markList.Count > 0 Then
            ' The newest mark is last, because MarkCreateSub appends to m_markList.
            Dim last As Joint = m_markList(m_markList.Count - 1)
            ' The mark's block is not stored, so every block is searched and the mark is removed
            ' wherever it is found.
            For Each blk As Block In Model1.Blocks
                If blk.Entities.Contains(last) Then blk.Entities.Remove(last)
            Next
            m_markList.Remove(last)
            ' Removing the current mark leaves no current mark and empties the coordinate boxes.
            ' Midpoint and circle stay disabled until a new current mark exists, because LastMarks
            ' needs one.
            If last Is m_currentMark Then
                m_currentMark = Nothing
                ClearMarkInformation()
            End If
            Model1.Invalidate()
            UnderEdit = True
        End If
    End Sub
#End Region

#Region "Marks menu"
    Private Sub TSMItem_MidPoint_Click(sender As Object, e As EventArgs) Handles TSMItem_MidPoint.Click
        ' The current mark and the newest other mark; Nothing when there are fewer than two.
        Dim p() As Point3D = LastMarks(2)
        If p Is Nothing Then Return
        ' Example: marks at (0,0,0) and (10,4,0) give a new current mark at (5,2,0).
        AddMarkLikeCurrent((p(0) + p(1)) / 2)
    End Sub

    Private Sub TSMItem_CirclePoint_Click(sender As Object, e As EventArgs) Handles TSMItem_CirclePoint.Click
        ' The current mark and the two newest other marks.
        Dim p() As Point3D = LastMarks(3)
        If p Is Nothing Then Return
        Try
            ' Example: marks at (10,0,0), (0,10,0) and (-10,0,0) lie on a circle centred at
            ' (0,0,0), which becomes the new mark.
            AddMarkLikeCurrent(New Circle(p(0), p(1), p(2)).Center)
        Catch ex As Exception
            ' three marks in a line have no circle
        End Try
    End Sub

    Private Sub TSMItem_DeletMark_Click(sender As Object, e As EventArgs) Handles TSMItem_DeletMark.Click
        ' MousePosition is in screen coordinates, so it is converted to the model control's client
        ' coordinates before MarkRemove uses it.
        MarkRemove(Model1.PointToClient(MousePosition))
        ' Set whether or not a mark was actually removed.
        UnderEdit = True
    End Sub

    Private Sub TSMItem_DeletAllMark_Click(sender As Object, e As EventArgs) Handles TSMItem_DeletAllMark.Click
        MarkAllRemove()
    End Sub

    Private Sub TSMItem_MarkEditor_Click(sender As Object, e As EventArgs) Handles TSMItem_MarkEditor.Click
        FrmPaste3DPoint.Instance.Show(Me)
    End Sub

    ''' <summary>Positions of the current mark and the marks made before it (newest first), in the current mark's block.</summary>
    Private Function LastMarks(count As Integer) As Point3D()
        ' Needs a current mark and at least count marks in the list.
        If m_currentMark Is Nothing OrElse m_markList.Count < count Then Return Nothing
        ' The current mark is always first. The newest-first walk then skips it, so it is not
        ' counted twice.
        Dim list As New List(Of Point3D) From {m_currentMark.Position}
        For i As Integer = m_markList.Count - 1 To 0 Step -1
            If list.Count = count Then Exit For
            If m_markList(i) IsNot m_currentMark Then list.Add(m_markList(i).Position)
        Next
        ' Example: with marks A, B, C (C current) and count 3, the result is C, B, A. If the list
        ' still holds too few other marks, the result is Nothing.
        Return If(list.Count = count, list.ToArray, Nothing)
    End Function

    Private Sub AddMarkLikeCurrent(pos As Point3D)
        For Each blk As Block In Model1.Blocks
            ' The new mark goes into the block holding the current mark and takes its radius.
            ' isCurrent True makes it the current mark with the current-mark colour. If no block
            ' holds the current mark, nothing is created, but UnderEdit is still set.
            If blk.Entities.Contains(m_currentMark) Then
                MarkCreateSub(blk.Name, pos, m_currentMark.Radius, True, "Mark")
                Exit For
            End If
        Next
        Model1.Invalidate()
        UnderEdit = True
    End Sub

    Private Sub _ContextMenu2_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu2.Opening
        ' Uses the same LastMarks checks as the click handlers, so their own Nothing returns only
        ' act as a fallback.
        TSMItem_MidPoint.Enabled = LastMarks(2) IsNot Nothing
        TSMItem_CirclePoint.Enabled = LastMarks(3) IsNot Nothing
        TSMItem_DeletAllMark.Enabled = m_markList.Count > 0
    End Sub
#End Region

#Region "Parts context menu"
    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        Dim rbWork As String = "", axis As String = "", data As String = "", no As String = ""
        ' GetSelStatus fills axis (and the other strings) from the selection. Only its selection
        ' code and axis are used here.
        Dim sel As Integer = GetSelStatus(rbWork, axis, data, no)
        ' Edit items need one block, one entity or several blocks selected.
        Dim any As Boolean = sel = TSEL.ONEBLOCK OrElse sel = TSEL.ONEENT OrElse sel = TSEL.MULTIBLOCK
        For Each item As ToolStripItem In New ToolStripItem() {ToolStripMenuItem_COPY, ToolStripMenuItem_CUT, ToolStripMenuItem_DEL,
                                                              ToolStripMenuItem_VISIBLE, ToolStripMenuItem_UNVISIBLE, ToolStripMenuItem_STL,
                                                              ToolStripMenuItem_MERGE, ToolStripMenuItem_SIMPLE, ToolStripMenuItem_SUVDIV, ToolStripMenuItem_GROUP}
            item.Enabled = any
        Next
        ' Ungroup is offered only when one block is selected and its axis field is the group code.
        ToolStripMenuItem_UNGROUP.Enabled = sel = TSEL.ONEBLOCK AndAlso axis = enAxis.group.ToString
        ' Paste needs something on either copy list and a target block from the tree.
        ToolStripMenuItem_PASTE.Enabled = (sta_BlockCopied.Count > 0 OrElse sta_EntityCopied.Count > 0) AndAlso GetSelectBlock() IsNot Nothing
        ' The newest snapshot sits at index 0 (BackUpModel inserts there), so undo needs a second
        ' entry to go back to.
        ToolStripMenuItem_UNDO.Enabled = _list_History.Items.Count > 1
        ToolStripMenuItem_MARKDEL.Enabled = m_markList.Count > 0
    End Sub

    Private Sub _ContextMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles _ContextMenu.ItemClicked
        ' The menu is closed before any dialog or long operation starts.
        _ContextMenu.Close()
        Dim tag As String = CStr(e.ClickedItem.Tag)
        ' The target block is read before the selected action can change the tree.
        Dim target As Block = GetSelectBlock()
        Select Case tag
            Case C_ADD
                frmShape.Instance.Show(Me)
            Case C_TORCH
                frmRobotLib.Instance.Show(Me)
            Case C_POSLAYOUT
                frmDetailAlign.Instance.Show(Me)
            Case C_EDITBOX
                frmEditBoxCyli.Instance.Show(Me)
            Case C_MARKEDIT
                FrmPaste3DPoint.Instance.Show(Me)
            Case C_MARKDEL
                MarkAllRemove()
            Case C_EXPAND
                SaveTCH("", True)
            Case C_STL
                ExportSTLEntity(GetSelEntityList())
            ' For cut, the copy is taken before the delete, so the copy lists hold the parts
            ' before they leave the model.
            Case C_COPY, C_CUT
                CopySelection()
                If tag = C_CUT Then DeleteSelection()
            Case C_PASTE
                If target Is Nothing Then Return
                ' Copied blocks take precedence over copied entities.
                If sta_BlockCopied.Count > 0 Then
                    Dim blocks As New List(Of Block)
                    For Each b As Block In sta_BlockCopied
                        ' Fresh clones for each paste: PasteBlock_Insertly renames and adds the
                        ' blocks it receives, and sta_BlockCopied must stay reusable for the next
                        ' paste.
                        blocks.Add(CType(b.Clone, Block))
                    Next
                    PasteBlock_Insertly(target, blocks, New List(Of String)(sta_BlockCopiedEntityData))
                Else
                    PasteEntity(target, sta_EntityCopied)
                End If
            Case C_DEL
                DeleteSelection()
            Case C_UNDO
                If _list_History.Items.Count > 1 Then
                    ' Selecting index 1 and running the restore handler goes back to the snapshot
                    ' before the newest one.
                    _list_History.SelectedIndex = 1
                    RestoreHistryfnc(Me, EventArgs.Empty)
                End If
            Case C_VISIBLE, C_UNVISIBLE
                For Each ent As Entity In GetSelEntityList()
                    ent.Visible = (tag = C_VISIBLE)
                Next
            Case C_MERGE
                MergeSelection()
            Case C_SIMPLE
                For Each ent As Entity In GetSelEntityList()
                    ' Only meshes are welded; other entity types in the selection are left as they
                    ' are.
                    If TypeOf ent Is Mesh Then DirectCast(ent, Mesh).Weld(1.0, False)
                Next
            Case C_SUVDIV
                For Each ent As Entity In GetSelEntityList()
                    If TypeOf ent Is Mesh Then Subdivide(DirectCast(ent, Mesh))
                Next
            Case C_GROUP
                GroupSelection()
            Case C_UNGROUP
                If target IsNot Nothing Then UngroupBlock(target)
            Case Else
                ' Unknown tags return here, so there is no regeneration and no edit flag.
                Return
        End Select
        Model1.Entities.Regen()
        Model1.Invalidate()
        ' Opening tool forms, STL export and expand leave the model unchanged here. Every other
        ' item refreshes the tree and sets ChangeFlg, so SaveTimer takes a snapshot.
        If tag <> C_ADD AndAlso tag <> C_TORCH AndAlso tag <> C_POSLAYOUT AndAlso tag <> C_EDITBOX AndAlso tag <> C_MARKEDIT AndAlso tag <> C_STL AndAlso tag <> C_EXPAND Then
            TreeViewRefresh()
            UnderEdit = True
            ChangeFlg = True
        End If
    End Sub

    Private Sub CopySelection()
        Dim rbWork As String = "", axis As String = "", data As String = "", no As String = ""
        ' A single selected block is copied as a block. Any other selection is copied as clones of
        ' the parts GetSelEntityList flattens out of references.
        If GetSelStatus(rbWork, axis, data, no) = TSEL.ONEBLOCK Then
            CopyBlock(GetSelectBlock(), True)
        Else
            Dim list As New EntityList
            For Each ent As Entity In GetSelEntityList()
                list.Add(CType(ent.Clone, Entity))
            Next
            CopyEntity(list)
        End If
    End Sub

    ''' <summary>Removes the selected parts, and for selected references the reference with its blocks.</summary>
    Private Sub DeleteSelection()
        For Each ent As Entity In SelectedEntities()
            For Each blk As Block In Model1.Blocks
                ' Each selected entity is removed only from the first block found to contain it.
                If Not blk.Entities.Contains(ent) Then Continue For
                blk.Entities.Remove(ent)
                Dim br As BlockReference = TryCast(ent, BlockReference)
                If br IsNot Nothing AndAlso Model1.Blocks.Contains(br.BlockName) Then
                    ' The referenced block and everything below it are dropped, except RootBlock.
                    ' The list is copied first because Model1.Blocks changes inside the loop.
                    For Each child As Block In New List(Of Block)(GetChildMain(Model1.Blocks(br.BlockName), True))
                        If child.Name <> "RootBlock" Then Model1.Blocks.Remove(child)
                    Next
                End If
                Exit For
            Next
        Next
        ' Grid rows described the deleted entities, so they are cleared.
        dg.Rows.Clear()
    End Sub

    Private Sub MergeSelection()
        Dim meshes As New List(Of Mesh)
        For Each ent As Entity In SelectedEntities()
            If TypeOf ent Is Mesh Then meshes.Add(ent)
        Next
        ' Fewer than two selected meshes: nothing to merge.
        If meshes.Count < 2 Then Return
        For i As Integer = 1 To meshes.Count - 1
            ' Everything merges into the first selected mesh. Example: A, B, C end as A holding
            ' all three, with B and C taken out of their blocks.
            meshes(0).MergeWith(meshes(i), True, False)
            For Each blk As Block In Model1.Blocks
                If blk.Entities.Contains(meshes(i)) Then blk.Entities.Remove(meshes(i))
            Next
        Next
    End Sub

    ''' <summary>Splits every triangle of the mesh into four at its edge midpoints.</summary>
    Private Sub Subdivide(m As Mesh)
        Dim verts As New List(Of Point3D)(m.Vertices)
        Dim tris As New List(Of IndexTriangle)
        For Each t As IndexTriangle In m.Triangles
            ' Index of this triangle's first midpoint: a is the edge V1–V2, a+1 is V2–V3, a+2 is
            ' V3–V1.
            Dim a As Integer = verts.Count
            verts.Add((verts(t.V1) + verts(t.V2)) / 2)
            verts.Add((verts(t.V2) + verts(t.V3)) / 2)
            verts.Add((verts(t.V3) + verts(t.V1)) / 2)
            ' Three corner triangles keep the original vertex order, plus the centre one. Example:
            ' triangle (0,1,2) in a three-vertex mesh gives a=3 and the triangles (0,3,5),
            ' (3,1,4), (5,4,2), (3,4,5).
            tris.Add(New IndexTriangle(t.V1, a, a + 2))
            tris.Add(New IndexTriangle(a, t.V2, a + 1))
            tris.Add(New IndexTriangle(a + 2, a + 1, t.V3))
            tris.Add(New IndexTriangle(a, a + 1, a + 2))
        Next
        m.Vertices = verts.ToArray
        m.Triangles = tris.ToArray
        ' Each triangle adds its own midpoints, so an edge shared by two triangles gets two
        ' coincident vertices; the closing Weld call is what joins them.
        m.Weld()
    End Sub

    ''' <summary>Moves the selected parts of one block into a new group block (axis code 33) below it.</summary>
    Private Sub GroupSelection()
        Dim parts As List(Of Entity) = SelectedEntities()
        If parts.Count = 0 Then Return
        Dim parent As Block = Nothing
        For Each blk As Block In Model1.Blocks
            ' No Exit For, so the last block in Model1.Blocks that contains the first part becomes
            ' the parent.
            If blk.Entities.Contains(parts(0)) Then parent = blk
        Next
        ' Parts of RootBlock are never grouped.
        If parent Is Nothing OrElse parent.Name = "RootBlock" Then Return
        Dim pp() As String = parent.Name.Split("_"c)
        ' Block names are underscore fields: the first two are kept, the third is raised by one,
        ' the axis becomes the group code and the last is 0. Example: "R_1_2_5_0" gives
        ' "R_1_3_<group>_0". GetBlockName then returns a free name. A third field that is not a
        ' number makes CInt throw.
        Dim name As String = GetBlockName(pp(0) & "_" & pp(1) & "_" & (CInt(pp(2)) + 1).ToString & "_" & CInt(enAxis.group).ToString & "_0")
        Dim grp As New Block(name)
        For Each ent As Entity In parts
            ' Only parts that are in the parent block move; selected parts in other blocks stay
            ' where they are.
            If parent.Entities.Contains(ent) Then
                parent.Entities.Remove(ent)
                ent.Selected = False
                grp.Entities.Add(ent)
            End If
        Next
        Model1.Blocks.Add(grp)
        Dim br As New BlockReference(name)
        ' The reference takes the Group kind's default entity data, with its name field set to
        ' N_GROUP.
        Dim d() As String = iniEntitydata(enKind.Group).Split(","c)
        d(enEnty.name) = N_GROUP
        br.EntityData = String.Join(",", d)
        parent.Entities.Add(br)
    End Sub

    ''' <summary>Puts the parts of a group block back into the block above it and drops the group.</summary>
    Private Sub UngroupBlock(grp As Block)
        For Each blk As Block In Model1.Blocks
            ' A copy of the list is walked because the block's entities change inside the loop.
            For Each ent As Entity In New List(Of Entity)(blk.Entities)
                Dim br As BlockReference = TryCast(ent, BlockReference)
                If br Is Nothing OrElse br.BlockName <> grp.Name Then Continue For
                blk.Entities.Remove(br)
                For Each part As Entity In grp.Entities
                    Dim copy As Entity = CType(part.Clone, Entity)
                    ' Each clone is moved by the reference's transformation, so the parts keep
                    ' their place on screen. Two references to the group give two sets of parts.
                    copy.TransformBy(br.Transformation)
                    blk.Entities.Add(copy)
                Next
            Next
        Next
        ' The group block is dropped only after every reference to it has been replaced.
        Model1.Blocks.Remove(grp)
    End Sub
#End Region

#Region "CAD tools"
    ''' <summary>
    ''' The Display menu's entries for the CAD tools: the CAD editor (frmEditCAD) draws parts and
    ''' pastes them into this model (frmMake.CadToMe), the CAD tool (frmCAD) edits sketches and
    ''' packages of its own.
    ''' </summary>
    Private Sub AddCadMenu()
        ' Each call appends another separator and another pair of items to the Display menu.
        Dim sep As New ToolStripSeparator
        Dim editCad As New ToolStripMenuItem("CAD作図 (CAD editor)...") With {.Name = "_mnSubDisp_CadEdit"}
        Dim cad As New ToolStripMenuItem("CADツール (CAD tool)...") With {.Name = "_mnSubDisp_Cad"}
        AddHandler editCad.Click, Sub(s, e) ShowCadForm(frmEditCAD.Instance)
        AddHandler cad.Click, Sub(s, e) ShowCadForm(frmCAD.Instance)
        mnDisp.DropDownItems.AddRange(New ToolStripItem() {sep, editCad, cad})
    End Sub

    Private Sub ShowCadForm(f As Form)
        ' A hidden form is shown with this form as owner. Activate then brings it to the front
        ' whether it was hidden or already open.
        If Not f.Visible Then f.Show(Me)
        f.Activate()
    End Sub
#End Region

End Class
