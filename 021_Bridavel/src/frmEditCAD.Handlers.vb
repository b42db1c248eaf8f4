Imports System.Globalization
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' frmEditCAD's handlers: the CAD editor that Make opens to draw parts (sketch on the tool strip,
''' box and cylinder tabs, extrude, fillet, layout moves) and pastes them into Make's model
''' (Button8, through frmMake.CadToMe). The operations are CadTools'.
''' </summary>
Partial Public Class frmEditCAD

    ''' <summary>
    ''' Built on first read of Sketch and kept for the life of the form.
    ''' </summary>
    Private m_Sketch As CadSketcher
    ''' <summary>
    ''' Shared by OpenFile and saveTCHbtn_Click, which both pass it to CadTools; nothing else in
    ''' this class assigns it.
    ''' </summary>
    Private m_TchDir As String
    ''' <summary>
    ''' Travels with m_TchDir through CadTools.OpenModel and CadTools.SaveTchAsked.
    ''' </summary>
    Private m_TchEye As String

    ''' <summary>
    ''' Creates the sketcher once, hands it Model1, the tool-strip buttons, the snap settings and
    ''' back_upmodel as its backup callback, then attaches it; later reads return the same object.
    ''' </summary>
    Friend ReadOnly Property Sketch As CadSketcher
        Get
            If m_Sketch Is Nothing Then
                m_Sketch = New CadSketcher(Model1, tbLinechk, tbSquare, tbCircle, tbPointChk, tbMove, tbRot, tbPickbox, snapflg, SnapDiv, AddressOf back_upmodel)
                m_Sketch.Attach()
            End If
            Return m_Sketch
        End Get
    End Property

    Private Sub frmEditCAD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The property is read only for its side effect, so the sketcher is built and attached
        ' when the window loads rather than on first use.
        Dim s = Sketch
        Column1.HeaderText = "X" : Column2.HeaderText = "Y" : Column3.HeaderText = "Z"
        Model2.Visible = model2Visible.Checked
        GroupBox1.Visible = CheckBox2.Checked
        Model1.ActiveViewport.Grid.Visible = Gridchk.Checked
        ' An empty history gets the loaded model as its first step; a history that already holds
        ' steps is left as it is.
        If back_up.Count = 0 Then back_upmodel()
        ' Cleared after that first backup so Timer1_Tick finds nothing to autosave until the user
        ' changes something.
        ChangeFlg = False
    End Sub

    Private Sub Model1_SelectionChanged(sender As Object, e As EventArgs) Handles Model1.SelectionChanged
        ' Only the first selected item is shown in the grid; with nothing selected selEnt becomes
        ' Nothing and the grid is filled from that.
        Dim sel = CadTools.SelectedItems(Model1)
        selEnt = If(sel.Count > 0, sel(0).Ent, Nothing)
        FillGrid()
    End Sub

    Private Sub Model1_DoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.DoubleClick
        Model1.ZoomFit()
        Model1.Invalidate()
    End Sub

    Private Sub FillGrid()
        ' While this is set, DataGridView1_CellEndEdit returns at once, so cells written here are
        ' not sent back into the entity.
        refreshing = True
        CadTools.FillGrid(DataGridView1, selEnt)
        refreshing = False
    End Sub

    ''' <summary>An edited cell goes into the entity; the grid is filled again once it has ended the edit.</summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' Edits made while the grid is being filled, or with no entity selected, are ignored.
        If refreshing OrElse selEnt Is Nothing Then Return
        ' The work is posted with BeginInvoke so it runs after the grid has finished ending the
        ' edit. When SetGridCell reports a change the model is backed up; otherwise the grid is
        ' filled again from the entity.
        BeginInvoke(If(CadTools.SetGridCell(Model1, DataGridView1, selEnt, e), New Action(AddressOf back_upmodel), New Action(AddressOf FillGrid)))
    End Sub

    ' ---------------------------------------------------------------- drawing

    ''' <summary>"ボックス": box of boxX × boxY × boxZ with its corner at (Xposi, Yposi, Zposi).</summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' A backup is taken only when AddBox returns an entity, so a failed add leaves no undo
        ' step.
        If CadTools.AddBox(Model1, CadTools.Num(Xposi, 0), CadTools.Num(Yposi, 0), CadTools.Num(Zposi, 0),
                           CadTools.Num(boxX, 100), CadTools.Num(boxY, 100), CadTools.Num(boxZ, 100)) IsNot Nothing Then back_upmodel()
    End Sub

    ''' <summary>"シリンダ": cylinder (cone) of bottom radius R0, top radius R1 and height H from the bottom centre.</summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Same rule as the box: no undo step unless AddCylinder returns an entity.
        If CadTools.AddCylinder(Model1, CadTools.Num(CylinderPX, 0), CadTools.Num(CylinderPY, 0), CadTools.Num(CylinderPZ, 0),
                                CadTools.Num(CylinderR0, 50), CadTools.Num(CylinderR1, 50), CadTools.Num(CylinderH, 50)) IsNot Nothing Then back_upmodel()
    End Sub

    ''' <summary>"box": a cube of the Z= size at the origin.</summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Z_value is also the extrusion height read by Make3D_Click, so one box sets both the cube
        ' edge and the extrude depth.
        Dim a = CadTools.Num(Z_value, 10)
        If CadTools.AddBox(Model1, 0, 0, 0, a, a, a) IsNot Nothing Then back_upmodel()
    End Sub

    Private Sub Make3D_Click(sender As Object, e As EventArgs) Handles Make3D.Click
        ' ExtrudeSelected returns how many solids it made; zero means no closed outline was
        ' selected.
        If CadTools.ExtrudeSelected(Model1, CadTools.Num(Z_value, 10)) > 0 Then back_upmodel() Else MsgBox("閉じた輪郭を選択してください (select a closed outline)")
    End Sub

    Private Sub Fillet_button_Click(sender As Object, e As EventArgs) Handles Fillet_button.Click
        ' Fillet and chamfer share CornerSelected and the Fillet_value size; only the last
        ' argument tells them apart.
        If CadTools.CornerSelected(Model1, CadTools.Num(Fillet_value, 10), False) Then back_upmodel() Else MsgBox("2本の交わる線を選択してください (select two lines that meet)")
    End Sub

    Private Sub ChamferButton_Click(sender As Object, e As EventArgs) Handles ChamferButton.Click
        If CadTools.CornerSelected(Model1, CadTools.Num(Fillet_value, 10), True) Then back_upmodel() Else MsgBox("2本の交わる線を選択してください (select two lines that meet)")
    End Sub

    Private Sub RevolveButton_Click(sender As Object, e As EventArgs) Handles RevolveButton.Click
        ' As with extrude, a count of zero brings up the closed-outline message.
        If CadTools.RevolveSelected(Model1) > 0 Then back_upmodel() Else MsgBox("閉じた輪郭を選択してください (select a closed outline)")
    End Sub

    Private Sub split_Click(sender As Object, e As EventArgs) Handles split.Click
        ' Backed up only when at least one crossing was split.
        If CadTools.SplitAtCrossings(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub AutoPoint_Click(sender As Object, e As EventArgs) Handles AutoPoint.Click
        If CadTools.AutoPoints(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub MakeArc_Click(sender As Object, e As EventArgs) Handles MakeArc.Click
        ' Only selected Point entities are counted; any other selected kinds are dropped before
        ' the count test.
        Dim pts = CadTools.SelectedItems(Model1).Select(Function(s) TryCast(s.Ent, Entities.Point)).Where(Function(p) p IsNot Nothing).ToList()
        ' Anything other than exactly three points does nothing, with no message.
        If pts.Count <> 3 Then Return
        ' The arc runs through the three points in selection order.
        Dim ar As New Arc(pts(0).Position, pts(1).Position, pts(2).Position, False)
        ' byEntity makes the blue colour show whatever the layer colour is.
        ar.Color = Color.Blue : ar.ColorMethod = colorMethodType.byEntity
        Model1.Entities.Add(ar)
        ' CadTools.Finish runs before the backup so the stored step holds the finished model.
        CadTools.Finish(Model1)
        back_upmodel()
    End Sub

    ''' <summary>"和", "差", "積".</summary>
    Private Sub BoolButton_Click(sender As Object, e As EventArgs) Handles UnionButton.Click, DifButton.Click, IntersectionButton.Click
        ' Any sender that is neither UnionButton nor DifButton is taken as intersection.
        Dim op = If(sender Is UnionButton, CadTools.BoolOp.Union, If(sender Is DifButton, CadTools.BoolOp.Difference, CadTools.BoolOp.Intersection))
        If CadTools.Combine(Me, Model1, op) Then back_upmodel()
    End Sub

    ' ---------------------------------------------------------------- layout

    Private Sub movebutton_Click(sender As Object, e As EventArgs) Handles movebutton.Click
        ' Empty offsets count as no move along that axis; a backup is taken only if something
        ' moved.
        If CadTools.MoveSelected(Model1, CadTools.Num(DX_TXT, 0), CadTools.Num(DY_TXT, 0), CadTools.Num(DZ_TXT, 0)) > 0 Then back_upmodel()
    End Sub

    ''' <summary>"回転" by the typed angles; this window has no "原点回転" box, so the selection turns about its centre.</summary>
    Private Sub Rotbutton_Click(sender As Object, e As EventArgs) Handles Rotbutton.Click
        ' The False flag is the same one the X/Y/Z buttons pass.
        If CadTools.RotateSelected(Model1, CadTools.Num(DRX, 0), CadTools.Num(DRY, 0), CadTools.Num(DRZ, 0), False) > 0 Then back_upmodel()
    End Sub

    ''' <summary>X/Y/Z: 90° about that axis through the selection's centre.</summary>
    Private Sub XYZRotbutton_Click(sender As Object, e As EventArgs) Handles XRotbutton.Click, YRotbutton.Click, ZRotbutton.Click
        ' Only the clicked axis gets 90 degrees; the other two stay 0, so each click is a single
        ' quarter turn.
        Dim rx = If(sender Is XRotbutton, 90.0, 0.0), ry = If(sender Is YRotbutton, 90.0, 0.0), rz = If(sender Is ZRotbutton, 90.0, 0.0)
        If CadTools.RotateSelected(Model1, rx, ry, rz, False) > 0 Then back_upmodel()
    End Sub

    ''' <summary>"作図モデルを貼り付け": the drawn model goes into Make's model (as EditCAD parts).</summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        PasteToMake()
    End Sub

    ''' <summary>
    ''' Returns the number of non-reference entities handed to Make, or 0 when there are none or
    ''' Make's window is hidden.
    ''' </summary>
    Friend Function PasteToMake() As Integer
        Dim n As Integer = 0
        For Each ent As Entity In Model1.Entities
            If TypeOf ent Is BlockReference Then Continue For
            Dim d = If(ent.EntityData Is Nothing, "", ent.EntityData.ToString)
            ' A record with no more than enEnty.m33 fields lacks field m33, so it is replaced by a
            ' fresh EditCAD record; an empty or Nothing EntityData is handled the same way.
            If d.Split(","c).Length <= enEnty.m33 Then ent.EntityData = iniEntitydata(enKind.EditCAD)
            n += 1
        Next
        ' Records have already been rewritten by this point, even when Make is hidden and nothing
        ' is pasted.
        If n = 0 OrElse Not frmMake.Instance.Visible Then Return 0
        ' The paste comes first, then Make's history step tagged AddFile, then the tree, so the
        ' backup and the tree both include the new parts.
        frmMake.Instance.CadToMe(0, 0, 0)
        frmMake.Instance.BackUpModel(frmMake.HistoryPostfixEnum.AddFile)
        frmMake.Instance.TreeViewRefresh()
        Return n
    End Function

    ' ---------------------------------------------------------------- display and selection

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        CadTools.NextDisplayMode(Model1)
    End Sub

    Private Sub alpha_check_CheckedChanged(sender As Object, e As EventArgs) Handles alpha_check.CheckedChanged
        CadTools.SetSeeThrough(Model1, alpha_check.Checked)
    End Sub

    Private Sub Gridchk_CheckedChanged(sender As Object, e As EventArgs) Handles Gridchk.CheckedChanged
        Model1.ActiveViewport.Grid.Visible = Gridchk.Checked
        Model1.Invalidate()
    End Sub

    Private Sub ChgColor_Click(sender As Object, e As EventArgs) Handles ChgColor.Click
        ' Using disposes the dialog on every path, including Cancel.
        Using dlg As New System.Windows.Forms.ColorDialog
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
            ' The swatch takes the new colour even when nothing is selected.
            ColorLabel.BackColor = dlg.Color
            For Each s In CadTools.SelectedItems(Model1)
                s.Ent.Color = dlg.Color
                s.Ent.ColorMethod = colorMethodType.byEntity
            Next
            Model1.Invalidate()
        End Using
    End Sub

    Private Sub hideBtn_Click(sender As Object, e As EventArgs) Handles hideBtn.Click
        CadTools.HideSelected(Model1)
        ' Hidden entities may still be the grid's selection, so the selection handler is run again
        ' to refresh selEnt and the grid.
        Model1_SelectionChanged(Model1, EventArgs.Empty)
    End Sub

    Private Sub nothideBtn_Click(sender As Object, e As EventArgs) Handles nothideBtn.Click
        CadTools.ShowAll(Model1)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        CadTools.InvertSelection(Model1)
    End Sub

    Private Sub selectmini_Click(sender As Object, e As EventArgs) Handles selectmini.Click
        ' Example: with lim 50, a solid whose box is 30 × 80 × 20 has a largest side of 80 and is
        ' not selected.
        Dim lim = CadTools.Num(minsize, 50)
        For Each bl As Block In Model1.Blocks
            For Each ent As Entity In bl.Entities
                ' Only Brep and Mesh entities in every block are tested, and matches are added to
                ' the current selection; nothing is deselected.
                If (TypeOf ent Is Brep OrElse TypeOf ent Is Mesh) AndAlso ent.BoxSize.Max < lim Then ent.Selected = True
            Next
        Next
        Model1.Invalidate()
    End Sub

    Private Sub PurgeBtn_Click(sender As Object, e As EventArgs) Handles PurgeBtn.Click
        ' Backed up only when some hidden entity was actually purged.
        If CadTools.PurgeHidden(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub model2Visible_CheckedChanged(sender As Object, e As EventArgs) Handles model2Visible.CheckedChanged
        Model2.Visible = model2Visible.Checked
        ' Regenerated when its visibility changes so the view is current when shown.
        Model2.Entities.Regen()
        Model2.Invalidate()
    End Sub

    ''' <summary>"SkipsmallSize": while checked the model may leave small parts out to keep the frame rate.</summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' 10 lets the viewport drop small parts to hold the frame rate; 0 turns that off.
        Model1.MinimumFramerate = If(CheckBox1.Checked, 10, 0)
    End Sub

    ''' <summary>"デバック用": shows the Debug group.</summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        GroupBox1.Visible = CheckBox2.Checked
    End Sub

    Private Sub makeTree_Click(sender As Object, e As EventArgs) Handles makeTree.Click
        ' The environment must be set before the tree is populated from Model1's entities.
        frmTreeView2.Instance.AssemblyTreeViewEx1.Environment = Model1
        frmTreeView2.Instance.AssemblyTreeViewEx1.AssemblyTreeView.PopulateRecursively(Model1.Entities, Nothing)
        ' Shown owned by this form, and only when not already visible.
        If Not frmTreeView2.Instance.Visible Then frmTreeView2.Instance.Show(Me)
        frmTreeView2.Instance.AssemblyTreeViewEx1.InitializeContextMenu()
    End Sub

    ' ---------------------------------------------------------------- entity edits

    Private Sub DimensionButton_Click(sender As Object, e As EventArgs) Handles DimensionButton.Click
        If CadTools.AddDimensions(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub CalcVolumeButton_Click(sender As Object, e As EventArgs) Handles CalcVolumeButton.Click
        CadTools.ShowVolume(Model1)
    End Sub

    Private Sub SetEntdataBtn_Click(sender As Object, e As EventArgs) Handles SetEntdataBtn.Click
        CadTools.SetEntityData(Model1, EntdataTxt.Text)
        ' Sets ChangeFlg instead of backing up, so the new data is autosaved but adds no undo
        ' step.
        ChangeFlg = True
    End Sub

    Private Sub AddBtn_Click(sender As Object, e As EventArgs) Handles AddBtn.Click
        If CadTools.ToSolid(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub BrefToEnt_Click(sender As Object, e As EventArgs) Handles BrefToEnt.Click
        If CadTools.BakeBlockReferences(Model1) > 0 Then back_upmodel()
    End Sub

    ''' <summary>"小穴削除": circular edges of the selected solids become straight lines.</summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        CadTools.StraightenCircleEdges(Model1)
        ' Backed up unconditionally, even when no edge changed.
        back_upmodel()
    End Sub

    Private Sub MergeBtn_Click(sender As Object, e As EventArgs) Handles MergeBtn.Click
        If CadTools.MergeSelectedMeshes(Model1) > 0 Then back_upmodel()
    End Sub

    ''' <summary>"XY面分割": the first selected solid is cut by the XY plane into its two sides.</summary>
    Private Sub splitPlaneBtn_Click(sender As Object, e As EventArgs) Handles splitPlaneBtn.Click
        ' The cutting plane is z = 0, normal along +Z.
        Dim pl As New Plane(Point3D.Origin, Vector3D.AxisZ)
        For Each s In CadTools.SelectedItems(Model1)
            If TypeOf s.Ent Is Brep Then
                Dim front As Brep() = Nothing, back As Brep() = Nothing
                If CType(s.Ent, Brep).SplitBy(pl, front, back) Then
                    ' Both halves go into the same collection that held the original, which is
                    ' then removed.
                    s.Owner.AddRange(front) : s.Owner.AddRange(back) : s.Owner.Remove(s.Ent)
                End If
            ElseIf TypeOf s.Ent Is Mesh Then
                Dim pieces As Mesh() = Nothing
                ' The mesh pieces copy colour and EntityData so they keep the original's record.
                If CType(s.Ent, Mesh).SplitBy(pl, True, pieces) AndAlso pieces IsNot Nothing Then
                    For Each p In pieces
                        p.Color = s.Ent.Color : p.ColorMethod = s.Ent.ColorMethod : p.EntityData = s.Ent.EntityData
                    Next
                    s.Owner.AddRange(pieces) : s.Owner.Remove(s.Ent)
                End If
            Else
                ' Selected items that are neither Brep nor Mesh are passed over.
                Continue For
            End If
            ' The first Brep or Mesh reaches this point whether or not its split succeeded, so
            ' only one solid is ever processed per click.
            CadTools.Finish(Model1)
            back_upmodel()
            Return
        Next
        ' Reached only when the selection holds no Brep or Mesh.
        MsgBox("3Dモデルを選択してください (select a solid)")
    End Sub

    Private Sub RegenButton_Click(sender As Object, e As EventArgs) Handles RegenButton.Click
        ' RegenPara is passed through to CadTools.RegenAll.
        CadTools.RegenAll(Model1, CadTools.Num(RegenPara, 0.1))
    End Sub

    ' ---------------------------------------------------------------- undo / redo

    Private Sub Return_button_Click(sender As Object, e As EventArgs) Handles Return_button.Click, Foward_button.Click
        ' True steps back through back_up and False steps forward.
        If CadTools.StepTo(Model1, back_up, back_up_index, sender Is Return_button, Return_button, Foward_button) Then
            ' Marked as changed so Timer1_Tick autosaves the state stepped to, and the grid is
            ' refreshed for the new model.
            ChangeFlg = True
            Model1_SelectionChanged(Model1, EventArgs.Empty)
        End If
    End Sub

    ' ---------------------------------------------------------------- files

    Private Sub OpenButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click
        Dim file = CadTools.AskFile(Me, CadTools.OpenFilter, False)
        If file IsNot Nothing Then OpenFile(file)
    End Sub

    ''' <summary>Opens a .TCH package or an .eye model; the undo steps start again. A failed open changes nothing.</summary>
    Friend Sub OpenFile(file As String)
        ' A failed open returns before the title, history or flag are touched.
        If Not CadTools.OpenModel(Model1, file, EditingTCH, m_TchDir, m_TchEye) Then Return
        Me.Text = "frmEditCAD - " & Path.GetFileName(file)
        ' The old steps belong to the previous model, so the history is cleared and the opened
        ' model becomes its single first step.
        back_up.Clear() : back_up_index = 0
        back_upmodel()
        ' The freshly opened model is not treated as an unsaved change.
        ChangeFlg = False
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Dim file = CadTools.AskFile(Me, "Eyeshot (*.eye)|*.eye", True)
        ' Unlike saveTCHbtn_Click, saving an .eye leaves ChangeFlg as it is.
        If file IsNot Nothing Then CadTools.SaveEye(Model1, file)
    End Sub

    Private Sub saveTCHbtn_Click(sender As Object, e As EventArgs) Handles saveTCHbtn.Click
        ' ChangeFlg is cleared only when the package save reports success.
        If CadTools.SaveTchAsked(Me, Model1, EditingTCH, m_TchDir, m_TchEye) Then ChangeFlg = False
    End Sub

    Private Sub ImportButton_Click(sender As Object, e As EventArgs) Handles ImportButton.Click, _btn_Import_STEP.Click
        ' The STEP button limits the dialog to STEP files; the other import button offers STL,
        ' .eye or any file.
        Dim filter = If(sender Is _btn_Import_STEP, "STEP (*.stp;*.step)|*.stp;*.step", "STL (*.stl)|*.stl|Eyeshot (*.eye)|*.eye|All (*.*)|*.*")
        If CadTools.ImportAsked(Me, Model1, filter) > 0 Then back_upmodel()
    End Sub

    Private Sub Exbutton_Click(sender As Object, e As EventArgs) Handles Exbutton.Click
        Dim file = CadTools.AskFile(Me, "STL (*.stl)|*.stl", True)
        If file IsNot Nothing Then CadTools.ExportStl(Model1, file)
    End Sub

    Private Sub csvReadBtn_Click(sender As Object, e As EventArgs) Handles csvReadBtn.Click
        ' ReadCsvPoints is passed as the reader for the chosen file; XML import works the same way
        ' with ReadXmlPoints.
        If CadTools.ImportAsked(Me, Model1, "CSV (*.csv;*.txt)|*.csv;*.txt|All (*.*)|*.*", AddressOf CadTools.ReadCsvPoints) > 0 Then back_upmodel()
    End Sub

    Private Sub xmlReadBtn_Click(sender As Object, e As EventArgs) Handles xmlReadBtn.Click
        If CadTools.ImportAsked(Me, Model1, "XML (*.xml)|*.xml|All (*.*)|*.*", AddressOf CadTools.ReadXmlPoints) > 0 Then back_upmodel()
    End Sub

    ''' <summary>Every second: after a change the model is kept as CADHistory\autosave_edit.eye and the history size shown.</summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Nothing is saved while there is no change or the window is hidden; the flag is kept
        ' until the window is visible again.
        If Not ChangeFlg OrElse Not Me.Visible Then Return
        ' Cleared before saving, so a failed save is not retried until the next change.
        ChangeFlg = False
        Dim size = CadTools.AutoSave(Model1, "autosave_edit.eye")
        ' When AutoSave returns Nothing the label keeps its previous text.
        If size IsNot Nothing Then LabelFsize.Text = size
    End Sub

End Class
