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

    Private m_Sketch As CadSketcher
    Private m_TchDir As String
    Private m_TchEye As String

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
        Dim s = Sketch
        Column1.HeaderText = "X" : Column2.HeaderText = "Y" : Column3.HeaderText = "Z"
        Model2.Visible = model2Visible.Checked
        GroupBox1.Visible = CheckBox2.Checked
        Model1.ActiveViewport.Grid.Visible = Gridchk.Checked
        If back_up.Count = 0 Then back_upmodel()
        ChangeFlg = False
    End Sub

    Private Sub Model1_SelectionChanged(sender As Object, e As EventArgs) Handles Model1.SelectionChanged
        Dim sel = CadTools.SelectedItems(Model1)
        selEnt = If(sel.Count > 0, sel(0).Ent, Nothing)
        FillGrid()
    End Sub

    Private Sub Model1_DoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.DoubleClick
        Model1.ZoomFit()
        Model1.Invalidate()
    End Sub

    Private Sub FillGrid()
        refreshing = True
        DataGridView1.Rows.Clear()
        For Each r In CadTools.GridRows(selEnt)
            DataGridView1.Rows.Add(r(0).ToString("0.###", CultureInfo.InvariantCulture), r(1).ToString("0.###", CultureInfo.InvariantCulture), r(2).ToString("0.###", CultureInfo.InvariantCulture))
        Next
        refreshing = False
    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If refreshing OrElse selEnt Is Nothing Then Return
        Dim v As Double
        Dim cell = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        If cell IsNot Nothing AndAlso Double.TryParse(cell.ToString, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then
            If CadTools.SetGridValue(selEnt, e.RowIndex, e.ColumnIndex, v) Then
                Model1.Entities.Regen()
                Model1.Invalidate()
                back_upmodel()
            End If
        End If
        FillGrid()
    End Sub

    ' ---------------------------------------------------------------- drawing

    ''' <summary>"ボックス": box of boxX × boxY × boxZ with its corner at (Xposi, Yposi, Zposi).</summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If CadTools.AddBox(Model1, CadTools.Num(Xposi, 0), CadTools.Num(Yposi, 0), CadTools.Num(Zposi, 0),
                           CadTools.Num(boxX, 100), CadTools.Num(boxY, 100), CadTools.Num(boxZ, 100)) IsNot Nothing Then back_upmodel()
    End Sub

    ''' <summary>"シリンダ": cylinder (cone) of bottom radius R0, top radius R1 and height H from the bottom centre.</summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If CadTools.AddCylinder(Model1, CadTools.Num(CylinderPX, 0), CadTools.Num(CylinderPY, 0), CadTools.Num(CylinderPZ, 0),
                                CadTools.Num(CylinderR0, 50), CadTools.Num(CylinderR1, 50), CadTools.Num(CylinderH, 50)) IsNot Nothing Then back_upmodel()
    End Sub

    ''' <summary>"box": a cube of the Z= size at the origin.</summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim a = CadTools.Num(Z_value, 10)
        If CadTools.AddBox(Model1, 0, 0, 0, a, a, a) IsNot Nothing Then back_upmodel()
    End Sub

    Private Sub Make3D_Click(sender As Object, e As EventArgs) Handles Make3D.Click
        If CadTools.ExtrudeSelected(Model1, CadTools.Num(Z_value, 10)) > 0 Then back_upmodel() Else MsgBox("閉じた輪郭を選択してください (select a closed outline)")
    End Sub

    Private Sub Fillet_button_Click(sender As Object, e As EventArgs) Handles Fillet_button.Click
        If CadTools.CornerSelected(Model1, CadTools.Num(Fillet_value, 10), False) Then back_upmodel() Else MsgBox("2本の交わる線を選択してください (select two lines that meet)")
    End Sub

    Private Sub ChamferButton_Click(sender As Object, e As EventArgs) Handles ChamferButton.Click
        If CadTools.CornerSelected(Model1, CadTools.Num(Fillet_value, 10), True) Then back_upmodel() Else MsgBox("2本の交わる線を選択してください (select two lines that meet)")
    End Sub

    Private Sub RevolveButton_Click(sender As Object, e As EventArgs) Handles RevolveButton.Click
        If CadTools.RevolveSelected(Model1, 36) > 0 Then back_upmodel()
    End Sub

    Private Sub split_Click(sender As Object, e As EventArgs) Handles split.Click
        If CadTools.SplitAtCrossings(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub AutoPoint_Click(sender As Object, e As EventArgs) Handles AutoPoint.Click
        If CadTools.AutoPoints(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub MakeArc_Click(sender As Object, e As EventArgs) Handles MakeArc.Click
        Dim pts = CadTools.SelectedItems(Model1).Select(Function(s) TryCast(s.Ent, Entities.Point)).Where(Function(p) p IsNot Nothing).ToList()
        If pts.Count <> 3 Then Return
        Dim ar As New Arc(pts(0).Position, pts(1).Position, pts(2).Position, False)
        ar.Color = Color.Blue : ar.ColorMethod = colorMethodType.byEntity
        Model1.Entities.Add(ar)
        CadTools.Finish(Model1)
        back_upmodel()
    End Sub

    Private Sub UnionButton_Click(sender As Object, e As EventArgs) Handles UnionButton.Click
        Combine(CadTools.BoolOp.Union)
    End Sub

    Private Sub DifButton_Click(sender As Object, e As EventArgs) Handles DifButton.Click
        Combine(CadTools.BoolOp.Difference)
    End Sub

    Private Sub IntersectionButton_Click(sender As Object, e As EventArgs) Handles IntersectionButton.Click
        Combine(CadTools.BoolOp.Intersection)
    End Sub

    Private Sub Combine(op As CadTools.BoolOp)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            If CadTools.BooleanSelected(Model1, op) Then back_upmodel() Else MsgBox("2つ以上の3Dモデルを選択してください (select two or more solids)")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ' ---------------------------------------------------------------- layout

    Private Sub movebutton_Click(sender As Object, e As EventArgs) Handles movebutton.Click
        If CadTools.MoveSelected(Model1, CadTools.Num(DX_TXT, 0), CadTools.Num(DY_TXT, 0), CadTools.Num(DZ_TXT, 0)) > 0 Then back_upmodel()
    End Sub

    Private Sub Rotbutton_Click(sender As Object, e As EventArgs) Handles Rotbutton.Click
        If CadTools.RotateSelected(Model1, CadTools.Num(DRX, 0), CadTools.Num(DRY, 0), CadTools.Num(DRZ, 0), originRotChk.Checked) > 0 Then back_upmodel()
    End Sub

    Private Sub XRotbutton_Click(sender As Object, e As EventArgs) Handles XRotbutton.Click
        If CadTools.RotateSelected(Model1, 90, 0, 0, originRotChk.Checked) > 0 Then back_upmodel()
    End Sub

    Private Sub YRotbutton_Click(sender As Object, e As EventArgs) Handles YRotbutton.Click
        If CadTools.RotateSelected(Model1, 0, 90, 0, originRotChk.Checked) > 0 Then back_upmodel()
    End Sub

    Private Sub ZRotbutton_Click(sender As Object, e As EventArgs) Handles ZRotbutton.Click
        If CadTools.RotateSelected(Model1, 0, 0, 90, originRotChk.Checked) > 0 Then back_upmodel()
    End Sub

    ''' <summary>"作図モデルを貼り付け": the drawn model goes into Make's model (as EditCAD parts).</summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        PasteToMake()
    End Sub

    Friend Function PasteToMake() As Integer
        Dim n As Integer = 0
        For Each ent As Entity In Model1.Entities
            If TypeOf ent Is BlockReference Then Continue For
            Dim d = If(ent.EntityData Is Nothing, "", ent.EntityData.ToString)
            If d.Split(","c).Length <= enEnty.m33 Then ent.EntityData = iniEntitydata(enKind.EditCAD)
            n += 1
        Next
        If n = 0 OrElse Not frmMake.Instance.Visible Then Return 0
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
        Using dlg As New System.Windows.Forms.ColorDialog
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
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
    End Sub

    Private Sub nothideBtn_Click(sender As Object, e As EventArgs) Handles nothideBtn.Click
        CadTools.ShowAll(Model1)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        CadTools.InvertSelection(Model1)
    End Sub

    Private Sub selectmini_Click(sender As Object, e As EventArgs) Handles selectmini.Click
        Dim lim = CadTools.Num(minsize, 50)
        For Each bl As Block In Model1.Blocks
            For Each ent As Entity In bl.Entities
                If (TypeOf ent Is Brep OrElse TypeOf ent Is Mesh) AndAlso ent.BoxSize.Max < lim Then ent.Selected = True
            Next
        Next
        Model1.Invalidate()
    End Sub

    Private Sub PurgeBtn_Click(sender As Object, e As EventArgs) Handles PurgeBtn.Click
        If CadTools.PurgeHidden(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub model2Visible_CheckedChanged(sender As Object, e As EventArgs) Handles model2Visible.CheckedChanged
        Model2.Visible = model2Visible.Checked
        Model2.Entities.Regen()
        Model2.Invalidate()
    End Sub

    ''' <summary>"SkipsmallSize": while checked the model may leave small parts out to keep the frame rate.</summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Model1.MinimumFramerate = If(CheckBox1.Checked, 10, 0)
    End Sub

    ''' <summary>"デバック用": shows the Debug group.</summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        GroupBox1.Visible = CheckBox2.Checked
    End Sub

    Private Sub makeTree_Click(sender As Object, e As EventArgs) Handles makeTree.Click
        frmTreeView2.Instance.AssemblyTreeViewEx1.Environment = Model1
        frmTreeView2.Instance.AssemblyTreeViewEx1.AssemblyTreeView.PopulateRecursively(Model1.Entities, Nothing)
        If Not frmTreeView2.Instance.Visible Then frmTreeView2.Instance.Show(Me)
        frmTreeView2.Instance.AssemblyTreeViewEx1.InitializeContextMenu()
    End Sub

    ' ---------------------------------------------------------------- entity edits

    Private Sub DimensionButton_Click(sender As Object, e As EventArgs) Handles DimensionButton.Click
        If CadTools.AddDimensions(Model1) > 0 Then back_upmodel()
    End Sub

    Private Sub CalcVolumeButton_Click(sender As Object, e As EventArgs) Handles CalcVolumeButton.Click
        Dim n As Integer
        Dim v = CadTools.VolumeOfSelection(Model1, n)
        MsgBox(String.Format(CultureInfo.InvariantCulture, "体積 (Volume): {0:0.###} mm³ ({1} models)", v, n))
    End Sub

    Private Sub SetEntdataBtn_Click(sender As Object, e As EventArgs) Handles SetEntdataBtn.Click
        CadTools.SetEntityData(Model1, EntdataTxt.Text)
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
        back_upmodel()
    End Sub

    Private Sub MergeBtn_Click(sender As Object, e As EventArgs) Handles MergeBtn.Click
        If CadTools.MergeSelectedMeshes(Model1) > 0 Then back_upmodel()
    End Sub

    ''' <summary>"XY面分割": the first selected solid is cut by the XY plane into its two sides.</summary>
    Private Sub splitPlaneBtn_Click(sender As Object, e As EventArgs) Handles splitPlaneBtn.Click
        Dim pl As New Plane(Point3D.Origin, Vector3D.AxisZ)
        For Each s In CadTools.SelectedItems(Model1)
            If TypeOf s.Ent Is Brep Then
                Dim front As Brep() = Nothing, back As Brep() = Nothing
                If CType(s.Ent, Brep).SplitBy(pl, front, back) Then
                    s.Owner.AddRange(front) : s.Owner.AddRange(back) : s.Owner.Remove(s.Ent)
                End If
            ElseIf TypeOf s.Ent Is Mesh Then
                Dim pieces As Mesh() = Nothing
                If CType(s.Ent, Mesh).SplitBy(pl, True, pieces) AndAlso pieces IsNot Nothing Then
                    For Each p In pieces
                        p.Color = s.Ent.Color : p.ColorMethod = s.Ent.ColorMethod : p.EntityData = s.Ent.EntityData
                    Next
                    s.Owner.AddRange(pieces) : s.Owner.Remove(s.Ent)
                End If
            Else
                Continue For
            End If
            CadTools.Finish(Model1)
            back_upmodel()
            Return
        Next
        MsgBox("3Dモデルを選択してください (select a solid)")
    End Sub

    Private Sub RegenButton_Click(sender As Object, e As EventArgs) Handles RegenButton.Click
        CadTools.RegenAll(Model1, CadTools.Num(RegenPara, 0.1))
    End Sub

    ' ---------------------------------------------------------------- undo / redo

    Private Sub Return_button_Click(sender As Object, e As EventArgs) Handles Return_button.Click
        If back_up_index > 1 Then
            back_up_index -= 1
            CadTools.Restore(Model1, back_up(back_up_index - 1))
            ChangeFlg = True
        End If
    End Sub

    Private Sub Foward_button_Click(sender As Object, e As EventArgs) Handles Foward_button.Click
        If back_up_index < back_up.Count Then
            CadTools.Restore(Model1, back_up(back_up_index))
            back_up_index += 1
            ChangeFlg = True
        End If
    End Sub

    ' ---------------------------------------------------------------- files

    Private Sub OpenButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click
        Using dlg As New System.Windows.Forms.OpenFileDialog
            dlg.Filter = "TCH (*.TCH)|*.TCH;*.tch|Eyeshot (*.eye)|*.eye|All (*.*)|*.*"
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
            OpenFile(dlg.FileName)
        End Using
    End Sub

    Friend Sub OpenFile(file As String)
        Try
            If Path.GetExtension(file).Equals(".eye", StringComparison.OrdinalIgnoreCase) Then
                CadTools.LoadEye(Model1, file)
                m_TchDir = Nothing : m_TchEye = Nothing : EditingTCH = Nothing
            Else
                m_TchDir = CadTools.OpenTch(Model1, file, m_TchEye)
                EditingTCH = file
            End If
            Me.Text = "frmEditCAD - " & Path.GetFileName(file)
            back_up.Clear() : back_up_index = 0
            back_upmodel()
            ChangeFlg = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Using dlg As New System.Windows.Forms.SaveFileDialog
            dlg.Filter = "Eyeshot (*.eye)|*.eye"
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
            CadTools.SaveEye(Model1, dlg.FileName)
        End Using
    End Sub

    Private Sub saveTCHbtn_Click(sender As Object, e As EventArgs) Handles saveTCHbtn.Click
        Dim target = EditingTCH
        If String.IsNullOrEmpty(target) Then
            Using dlg As New System.Windows.Forms.SaveFileDialog
                dlg.Filter = "TCH (*.TCH)|*.TCH"
                If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
                target = dlg.FileName
            End Using
        End If
        Try
            CadTools.SaveTch(Model1, target, m_TchDir, m_TchEye)
            EditingTCH = target
            ChangeFlg = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ImportButton_Click(sender As Object, e As EventArgs) Handles ImportButton.Click, _btn_Import_STEP.Click
        Using dlg As New System.Windows.Forms.OpenFileDialog
            dlg.Filter = If(sender Is _btn_Import_STEP, "STEP (*.stp;*.step)|*.stp;*.step", "STL (*.stl)|*.stl|Eyeshot (*.eye)|*.eye|All (*.*)|*.*")
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
            Try
                If CadTools.Import(Model1, dlg.FileName) > 0 Then back_upmodel()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End Using
    End Sub

    Private Sub Exbutton_Click(sender As Object, e As EventArgs) Handles Exbutton.Click
        Using dlg As New System.Windows.Forms.SaveFileDialog
            dlg.Filter = "STL (*.stl)|*.stl"
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
            CadTools.ExportStl(Model1, dlg.FileName)
        End Using
    End Sub

    Private Sub csvReadBtn_Click(sender As Object, e As EventArgs) Handles csvReadBtn.Click
        ReadPoints("CSV (*.csv;*.txt)|*.csv;*.txt|All (*.*)|*.*", AddressOf CadTools.ReadCsvPoints)
    End Sub

    Private Sub xmlReadBtn_Click(sender As Object, e As EventArgs) Handles xmlReadBtn.Click
        ReadPoints("XML (*.xml)|*.xml|All (*.*)|*.*", AddressOf CadTools.ReadXmlPoints)
    End Sub

    Private Sub ReadPoints(filter As String, reader As Func(Of String, List(Of Point3D)))
        Using dlg As New System.Windows.Forms.OpenFileDialog
            dlg.Filter = filter
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
            Try
                If CadTools.AddPointPath(Model1, reader(dlg.FileName)) > 0 Then back_upmodel()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End Using
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Not ChangeFlg OrElse Not Me.Visible Then Return
        ChangeFlg = False
        Try
            Dim dir = Path.Combine(My.Application.Info.DirectoryPath, "CADHistory")
            Directory.CreateDirectory(dir)
            CadTools.SaveEye(Model1, Path.Combine(dir, "autosave_edit.eye"))
            Dim size As Long = 0
            For Each f In Directory.GetFiles(dir)
                size += New FileInfo(f).Length
            Next
            LabelFsize.Text = (size / 1048576.0).ToString("0.0", CultureInfo.InvariantCulture) & "MB"
        Catch
            ' Tried again after the next change.
        End Try
    End Sub

End Class
