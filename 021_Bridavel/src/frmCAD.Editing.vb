Imports System.Globalization
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' frmCAD's handlers: sketching with the tool strip, the edit buttons (through CadTools), the
''' point grid of the selected entity, undo/redo and the files.
''' </summary>
Partial Public Class frmCAD

    ''' <summary>
    ''' This sketch object is made in Load. The Sketch property also makes it, with the same
    ''' arguments, if a tool or mouse event arrives first.
    ''' </summary>
    Private m_Sketch As CadSketcher
    ''' <summary>Folder an opened .TCH was unpacked into, and its model file.</summary>
    Private m_TchDir As String
    ''' <summary>
    ''' Both the unpack folder and the model file are handed to CadTools.OpenModel and SaveTchAsked,
    ''' so a .TCH save goes back to the package that was opened.
    ''' </summary>
    Private m_TchEye As String

    Private Sub frmCAD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The sketcher gets the model, the six drawing buttons, the pick box, the snap settings
        ' and back_upmodel as a delegate, so sketch steps can record undo steps.
        m_Sketch = New CadSketcher(Model1, tbLinechk, tbSquare, tbCircle, tbPointChk, tbMove, tbRot, tbPickbox, snapflg, SnapDiv, AddressOf back_upmodel)
        Column1.HeaderText = "X" : Column2.HeaderText = "Y" : Column3.HeaderText = "Z"
        Model2.Visible = model2Visible.Checked
        ' When the history is empty, the model as loaded becomes its first step, which gives undo
        ' a state to go back to.
        If back_up.Count = 0 Then back_upmodel()
        ' The flag is cleared last, so the load alone does not lead Timer1 to autosave an
        ' untouched model.
        ChangeFlg = False
    End Sub

    ''' <summary>The edited model, for callers outside the form.</summary>
    Friend ReadOnly Property Sketch As CadSketcher
        Get
            If m_Sketch Is Nothing Then m_Sketch = New CadSketcher(Model1, tbLinechk, tbSquare, tbCircle, tbPointChk, tbMove, tbRot, tbPickbox, snapflg, SnapDiv, AddressOf back_upmodel)
            Return m_Sketch
        End Get
    End Property

    ' ---------------------------------------------------------------- tool strip and mouse

    Private Sub tbTool_Click(sender As Object, e As EventArgs) Handles tbLinechk.Click, tbSquare.Click, tbCircle.Click, tbPointChk.Click, tbMove.Click, tbRot.Click
        ' One handler serves the six drawing tools; the sender tells the sketcher which button was
        ' clicked.
        Sketch.ToolClicked(sender)
    End Sub

    Private Sub tbPickbox_Click(sender As Object, e As EventArgs) Handles tbPickbox.Click
        Sketch.PickBoxClicked()
    End Sub

    Private Sub tbPickbox_CheckedChanged(sender As Object, e As EventArgs) Handles tbPickbox.CheckedChanged
        Sketch.UpdateAction()
    End Sub

    Private Sub Model1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.MouseDown
        Sketch.MouseDown(e)
    End Sub

    Private Sub Model1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.MouseMove
        Sketch.MouseMove(e)
    End Sub

    Private Sub Model1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.MouseUp
        Sketch.MouseUp(e)
    End Sub

    ''' <summary>Shows the XY-plane coordinates of the click in the title.</summary>
    Private Sub Model1_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.Click
        ' PlanePoint may give Nothing, and then the title is left as it is.
        Dim p = Sketch.PlanePoint(e.Location)
        ' InvariantCulture keeps "." as the decimal sign. The format keeps at most three decimals,
        ' so 12.34567 is shown as 12.346.
        If p IsNot Nothing Then Me.Text = String.Format(CultureInfo.InvariantCulture, "frmCAD  X={0:0.###} Y={1:0.###}", p.X, p.Y)
    End Sub

    Private Sub Model1_DoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.DoubleClick
        Model1.ZoomFit()
        Model1.Invalidate()
    End Sub

    ''' <summary>The first selected entity goes into the grid (its points, a circle's centre and radius).</summary>
    Private Sub Model1_SelectionChanged(sender As Object, e As EventArgs) Handles Model1.SelectionChanged
        Dim sel = CadTools.SelectedItems(Model1)
        ' Only the first selected entity goes into the grid; with nothing selected selEnt becomes
        ' Nothing.
        selEnt = If(sel.Count > 0, sel(0).Ent, Nothing)
        FillGrid()
    End Sub

    Private Sub FillGrid()
        ' The refreshing flag makes DataGridView1_CellEndEdit ignore events raised while the grid
        ' is being refilled.
        refreshing = True
        CadTools.FillGrid(DataGridView1, selEnt)
        refreshing = False
    End Sub

    ''' <summary>An edited cell goes into the entity; the grid is filled again once it has ended the edit.</summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' Edits are ignored while the grid is being refilled or when no entity is selected.
        If refreshing OrElse selEnt Is Nothing Then Return
        ' BeginInvoke runs the chosen action after the grid has finished ending the edit. If
        ' SetGridCell returns True an undo step is recorded; otherwise the grid is refilled from
        ' the entity.
        BeginInvoke(If(CadTools.SetGridCell(Model1, DataGridView1, selEnt, e), New Action(AddressOf back_upmodel), New Action(AddressOf FillGrid)))
    End Sub

    ' ---------------------------------------------------------------- edit buttons

    Private Sub AutoPoint_Click(sender As Object, e As EventArgs) Handles AutoPoint.Click
        ' An undo step is recorded only when AutoPoints reports at least one change.
        If CadTools.AutoPoints(Model1) > 0 Then back_upmodel()
    End Sub

    ''' <summary>"box": a box over the selection's XY extent (100 × 100 at the origin without one), Z= high.</summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim h = CadTools.Num(Z_value, 10)
        Dim sel = CadTools.SelectedItems(Model1)
        ' These defaults apply when nothing usable is selected: a 100 × 100 base at the origin, at
        ' z 0.
        Dim mnX = 0.0, mnY = 0.0, mxX = 100.0, mxY = 100.0, z = 0.0
        Dim first As Boolean = True
        For Each s In sel
            Dim a = s.Ent.BoxMin, b = s.Ent.BoxMax
            ' Entities without a bounding box do not count toward the extent.
            If a Is Nothing Then Continue For
            If first Then
                ' The first usable box replaces the defaults so they do not widen the result. For
                ' example, boxes (0,0)-(10,5) and (20,-5)-(30,0) give a base at (0,-5) of size 30
                ' × 10, at the lower Z.
                mnX = a.X : mnY = a.Y : mxX = b.X : mxY = b.Y : z = a.Z : first = False
            Else
                mnX = Math.Min(mnX, a.X) : mnY = Math.Min(mnY, a.Y) : mxX = Math.Max(mxX, b.X) : mxY = Math.Max(mxY, b.Y) : z = Math.Min(z, a.Z)
            End If
        Next
        ' The box stands on the lowest Z found. It is as wide and deep as the extent and as high
        ' as h.
        If CadTools.AddBox(Model1, mnX, mnY, z, mxX - mnX, mxY - mnY, h) IsNot Nothing Then back_upmodel()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        CadTools.NextDisplayMode(Model1)
    End Sub

    Private Sub CalcVolumeButton_Click(sender As Object, e As EventArgs) Handles CalcVolumeButton.Click
        CadTools.ShowVolume(Model1)
    End Sub

    Private Sub ChamferButton_Click(sender As Object, e As EventArgs) Handles ChamferButton.Click
        ' Chamfer and fillet both read their size from Fillet_value; True asks for a chamfer.
        If CadTools.CornerSelected(Model1, CadTools.Num(Fillet_value, 10), True) Then back_upmodel() Else MsgBox("2本の交わる線を選択してください (select two lines that meet)")
    End Sub

    Private Sub Fillet_button_Click(sender As Object, e As EventArgs) Handles Fillet_button.Click
        If CadTools.CornerSelected(Model1, CadTools.Num(Fillet_value, 10), False) Then back_upmodel() Else MsgBox("2本の交わる線を選択してください (select two lines that meet)")
    End Sub

    ''' <summary>"和", "差", "積".</summary>
    Private Sub BoolButton_Click(sender As Object, e As EventArgs) Handles UnionButton.Click, DifButton.Click, IntersectionButton.Click
        ' The sender picks the operation: UnionButton gives union, DifButton gives difference, and
        ' any other sender gives intersection.
        Dim op = If(sender Is UnionButton, CadTools.BoolOp.Union, If(sender Is DifButton, CadTools.BoolOp.Difference, CadTools.BoolOp.Intersection))
        If CadTools.Combine(Me, Model1, op) Then back_upmodel()
    End Sub

    Private Sub Make3D_Click(sender As Object, e As EventArgs) Handles Make3D.Click
        If CadTools.ExtrudeSelected(Model1, CadTools.Num(Z_value, 10)) > 0 Then back_upmodel() Else MsgBox("閉じた輪郭を選択してください (select a closed outline)")
    End Sub

    Private Sub RevolveButton_Click(sender As Object, e As EventArgs) Handles RevolveButton.Click
        If CadTools.RevolveSelected(Model1) > 0 Then back_upmodel() Else MsgBox("閉じた輪郭を選択してください (select a closed outline)")
    End Sub

    Private Sub split_Click(sender As Object, e As EventArgs) Handles split.Click
        If CadTools.SplitAtCrossings(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub movebutton_Click(sender As Object, e As EventArgs) Handles movebutton.Click
        If CadTools.MoveSelected(Model1, CadTools.Num(DX_TXT, 0), CadTools.Num(DY_TXT, 0), CadTools.Num(DZ_TXT, 0)) > 0 Then back_upmodel()
    End Sub

    Private Sub Rotbutton_Click(sender As Object, e As EventArgs) Handles Rotbutton.Click
        If CadTools.RotateSelected(Model1, CadTools.Num(DRX, 0), CadTools.Num(DRY, 0), CadTools.Num(DRZ, 0), originRotChk.Checked) > 0 Then back_upmodel()
    End Sub

    Private Sub XYZRotbutton_Click(sender As Object, e As EventArgs) Handles XRotbutton.Click, YRotbutton.Click, ZRotbutton.Click
        ' Each of these buttons turns the selection 90 degrees about its own axis only.
        Dim rx = If(sender Is XRotbutton, 90.0, 0.0), ry = If(sender Is YRotbutton, 90.0, 0.0), rz = If(sender Is ZRotbutton, 90.0, 0.0)
        If CadTools.RotateSelected(Model1, rx, ry, rz, originRotChk.Checked) > 0 Then back_upmodel()
    End Sub

    Private Sub ScaleBtn_Click(sender As Object, e As EventArgs) Handles ScaleBtn.Click
        Dim f = CadTools.Num(Scaleval, 1)
        ' A factor of 1 would change nothing, and a factor of 0 or below is not applied.
        If f <= 0 OrElse f = 1 Then Return
        Dim sel = CadTools.SelectedItems(Model1)
        Dim c = CadTools.SelectionCenter(sel)
        For Each s In sel
            ' Moving to the centre, scaling and moving back scales about the selection centre
            ' rather than the origin. For example, x 12 with centre 10 and f 2 becomes 2, then 4,
            ' then 14.
            s.Ent.Translate(-c.X, -c.Y, -c.Z) : s.Ent.Scale(f) : s.Ent.Translate(c.X, c.Y, c.Z)
        Next
        ' Finish runs once, after all entities have been scaled.
        CadTools.Finish(Model1)
        ' An undo step is recorded only when something was selected.
        If sel.Count > 0 Then back_upmodel()
    End Sub

    Private Sub alpha_check_CheckedChanged(sender As Object, e As EventArgs) Handles alpha_check.CheckedChanged
        CadTools.SetSeeThrough(Model1, alpha_check.Checked)
    End Sub

    Private Sub RegenButton_Click(sender As Object, e As EventArgs) Handles RegenButton.Click
        CadTools.RegenAll(Model1, CadTools.Num(RegenPara, 0.1))
    End Sub

    Private Sub BrefToEnt_Click(sender As Object, e As EventArgs) Handles BrefToEnt.Click
        If CadTools.BakeBlockReferences(Model1) > 0 Then back_upmodel()
    End Sub

    ' ---------------------------------------------------------------- undo / redo

    Private Sub Return_button_Click(sender As Object, e As EventArgs) Handles Return_button.Click, Foward_button.Click
        ' The sender gives the direction. Only a successful step marks the model as changed, which
        ' leads to an autosave.
        If CadTools.StepTo(Model1, back_up, back_up_index, sender Is Return_button, Return_button, Foward_button) Then
            ChangeFlg = True
            ' Calling the selection handler directly sets selEnt and the grid again from the model
            ' as restored.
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
        ' A failed open returns here, before the title, the history or the flag change.
        If Not CadTools.OpenModel(Model1, file, EditingTCH, m_TchDir, m_TchEye) Then Return
        Me.Text = "frmCAD - " & Path.GetFileName(file)
        ' The history is restarted so that undo cannot go back to the model that was loaded before
        ' this file.
        back_up.Clear() : back_up_index = 0
        back_upmodel()
        ' A freshly opened model counts as unchanged, so it is not autosaved until it is edited.
        ChangeFlg = False
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Dim file = CadTools.AskFile(Me, "Eyeshot (*.eye)|*.eye", True)
        If file IsNot Nothing Then CadTools.SaveEye(Model1, file)
    End Sub

    ''' <summary>"Save[.TCH]": back into the opened package, or into a new one.</summary>
    Private Sub saveTCHbtn_Click(sender As Object, e As EventArgs) Handles saveTCHbtn.Click
        ' The flag is cleared only when SaveTchAsked returns True, so a cancelled save still
        ' leaves the autosave pending.
        If CadTools.SaveTchAsked(Me, Model1, EditingTCH, m_TchDir, m_TchEye) Then ChangeFlg = False
    End Sub

    Private Sub ImportButton_Click(sender As Object, e As EventArgs) Handles ImportButton.Click
        If CadTools.ImportAsked(Me, Model1, "STL (*.stl)|*.stl|Eyeshot (*.eye)|*.eye|STEP (*.stp;*.step)|*.stp;*.step|All (*.*)|*.*") > 0 Then back_upmodel()
    End Sub

    Private Sub Exbutton_Click(sender As Object, e As EventArgs) Handles Exbutton.Click
        Dim file = CadTools.AskFile(Me, "STL (*.stl)|*.stl", True)
        If file IsNot Nothing Then CadTools.ExportStl(Model1, file)
    End Sub

    Private Sub csvReadBtn_Click(sender As Object, e As EventArgs) Handles csvReadBtn.Click
        ' This uses the same import path as ImportButton, with a point reader passed in for CSV
        ' and text files.
        If CadTools.ImportAsked(Me, Model1, "CSV (*.csv;*.txt)|*.csv;*.txt|All (*.*)|*.*", AddressOf CadTools.ReadCsvPoints) > 0 Then back_upmodel()
    End Sub

    Private Sub xmlReadBtn_Click(sender As Object, e As EventArgs) Handles xmlReadBtn.Click
        If CadTools.ImportAsked(Me, Model1, "XML (*.xml)|*.xml|All (*.*)|*.*", AddressOf CadTools.ReadXmlPoints) > 0 Then back_upmodel()
    End Sub

    ''' <summary>Every second: after a change the model is kept as CADHistory\autosave.eye and the history size shown.</summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' While the form is hidden the flag stays set, so the change is saved on the first tick
        ' after the form is shown again.
        If Not ChangeFlg OrElse Not Me.Visible Then Return
        ' The flag is cleared before saving, so each change leads to one save attempt. When
        ' AutoSave returns Nothing, the label keeps its old text.
        ChangeFlg = False
        Dim size = CadTools.AutoSave(Model1, "autosave.eye")
        If size IsNot Nothing Then LabelFsize.Text = size
    End Sub

End Class
