' Event handlers on the CAD form that edit the Eyeshot model Model1 in place. They add dimension
' text and arcs; split, mirror, merge, weld and convert solids; and change visibility, color,
' selection and entity data. Most handlers find their targets by scanning Model1.Entities, or the
' entities of every block in Model1.Blocks, for the Selected flag. They finish with Regen,
' Invalidate or Refresh so the viewport redraws. Several loops walk indexes from the end toward
' zero, so items added at the end or removed at the current index do not disturb the entities
' still to be visited.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Serialization
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Logging

Partial Public Class frmCAD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows or hides the active viewport's grid to match the checkbox; any exception from the
    ''' viewport is swallowed, so the toggle then does nothing.
    ''' </summary>
    Private Sub Gridchk_CheckedChanged(sender As Object, e As EventArgs) Handles Gridchk.CheckedChanged
        Try
            Model1.ActiveViewport.Grid.Visible = Gridchk.Checked
            Model1.Refresh()
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Adds a 10-unit, non-billboarded text at each selected line's midpoint giving its length, and
    ''' at each selected circle's center giving its diameter after φ. A selected Brep gets the same
    ''' labels for each edge whose curve is a line or circle, and other curve types get none. The
    ''' loop bound is taken once at the start and labels are appended at the end, so new labels are
    ''' never visited.
    ''' </summary>
    Private Sub DimensionButton_Click(sender As Object, e As EventArgs) Handles DimensionButton.Click
        For i As Integer = Model1.Entities.Count - 1 To 0 Step -1
            Dim ent = Model1.Entities(i)

            If ent.Selected Then
                If TypeOf ent Is Line Then

                    Dim ln As Line = TryCast(ent, Line)
                    ' CStr keeps full precision, so a line from (0,0,0) to (3,4,0) is labelled 5.
                    Dim txt As New Text(ln.MidPoint, CStr(ln.Length), 10.0)
                    txt.Billboard = False
                    Model1.Entities.Add(txt)

                ElseIf TypeOf ent Is Circle Then

                    Dim c As Circle = TryCast(ent, Circle)
                    ' Str puts a leading space before a non-negative number, so a circle of radius
                    ' 2.5 is labelled "φ 5".
                    Dim txt As New Text(c.Center, "φ" & Str(c.Radius * 2.0), 10.0)
                    txt.Billboard = False
                    Model1.Entities.Add(txt)
                ElseIf TypeOf ent Is Brep Then
                    Dim br As Brep = TryCast(ent, Brep)

                    For Each ed As Brep.Edge In br.Edges
                        If TypeOf ed.Curve Is Line Then
                            Dim ln As Line = TryCast(ed.Curve, Line)
                            Dim txt As New Text(ln.MidPoint, CStr(ln.Length), 10.0)
                            txt.Billboard = False
                            Model1.Entities.Add(txt)

                        ElseIf TypeOf ed.Curve Is Circle Then

                            Dim c As Circle = TryCast(ed.Curve, Circle)
                            Dim txt As New Text(c.Center, "φ" & Str(c.Radius * 2.0), 10.0)
                            txt.Billboard = False
                            Model1.Entities.Add(txt)

                        End If
                    Next
                End If
            End If
        Next
        Model1.Refresh()


    End Sub

    Private Sub Save_vectorimg(sender As Object, e As EventArgs) Handles emfButton.Click
        Model1.CopyToClipboardVector(False)
    End Sub

    ''' <summary>
    ''' Builds an arc through the selected Point entities only when exactly three are selected; any
    ''' other count does nothing. The backward scan collects them in reverse list order, so ll(1),
    ''' the arc's middle point, is the second one found.
    ''' </summary>
    Private Sub MakeArc_Click(sender As Object, e As EventArgs) Handles MakeArc.Click
        Dim ll As New List(Of Point)
        For i As Integer = Model1.Entities.Count - 1 To 0 Step -1
            Dim ent = Model1.Entities(i)
            ' The TypeOf test is what keeps ll to Point entities only, since And evaluates both
            ' sides without short-circuiting.
            If ent.Selected And TypeOf ent Is Point Then
                ll.Add(ent)
            End If

        Next
        If ll.Count = 3 Then
            Dim ar As New Arc(ll(0).StartPoint, ll(1).StartPoint, ll(2).StartPoint, False)
            ' The arc is blue with weight 3, and a gray weight-10 point marks its center. Both use
            ' by-entity color and weight, so their own values override the layer's.
            ar.Color = Color.Blue
            ar.ColorMethod = colorMethodType.byEntity
            ar.LineWeight = 3.0F
            ar.LineWeightMethod = colorMethodType.byEntity
            Model1.Entities.Add(ar)

            Dim p As New Point(ar.Center)
            p.Color = Color.Gray
            p.ColorMethod = colorMethodType.byEntity
            p.LineWeight = 10.0F
            p.LineWeightMethod = colorMethodType.byEntity
            Model1.Entities.Add(p)
            Model1.Invalidate()
            Model1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Points the tree window's control at Model1 and rebuilds its nodes from Model1.Entities on
    ''' every click. The window is shown, owned by this form, only when it is not yet visible, and
    ''' its context menu is initialized each time.
    ''' </summary>
    Private Sub makeTree_Click(sender As Object, e As EventArgs) Handles makeTree.Click
        If Not frmTreeView2.Instance.Visible Then
            frmTreeView2.Instance.AssemblyTreeViewEx1.Environment = Model1
            frmTreeView2.Instance.AssemblyTreeViewEx1.AssemblyTreeView.PopulateRecursively(Model1.Entities, Nothing)
            frmTreeView2.Instance.Show(Me)
        Else
            frmTreeView2.Instance.AssemblyTreeViewEx1.Environment = Model1
            frmTreeView2.Instance.AssemblyTreeViewEx1.AssemblyTreeView.PopulateRecursively(Model1.Entities, Nothing)
        End If
        frmTreeView2.Instance.AssemblyTreeViewEx1.InitializeContextMenu()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)
        ' Finds selected BlockReference entities inside every block and duplicates the content of
        ' the block each one names; Regen runs after each reference is handled.
        For Each bl As Block In Model1.Blocks
            For e2 As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(e2)
                If ent.Selected Then
                    If TypeOf ent Is BlockReference Then
                        Dim br As BlockReference = ent
                        ' bl2 is a copy of the block's content; it is raised by 10 and appended,
                        ' so the block holds its content twice, the copy 10 higher.
                        Dim bl2 As Block = CType(Model1.Blocks(br.BlockName).Clone(), Block)
                        For Each ent2 As Entity In bl2.Entities
                            ent2.Translate(0.0, 0.0, 10.0)
                        Next
                        Model1.Blocks(br.BlockName).Entities.AddRange(bl2.Entities)
                        Model1.Entities.Regen()
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Welds each selected Mesh in any block using the tolerance typed in weldPara and logs the
    ''' triangle counts before and after. CDbl throws when that text is not a number, and nothing
    ''' here catches it. Selected block references are passed over.
    ''' </summary>
    Private Sub WeldMeshBtn_Click(sender As Object, e As EventArgs) Handles WeldMeshBtn.Click
        For Each bl As Block In Model1.Blocks

            For e2 As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(e2)
                If ent.Selected And TypeOf ent Is Mesh Then
                    Dim m As Mesh = CType(ent, Mesh)
                    Dim p As Integer = m.Triangles.Length
                    m.Weld(CDbl(weldPara.Text), False)
                    Dim s As Integer = m.Triangles.Length

                    Console.WriteLine("変換前：{0},変換後：{1},削減数:{2}", p, s, s - p)
                ElseIf ent.Selected And TypeOf ent Is BlockReference Then

                End If
            Next
        Next
        Model1.Entities.Regen()
        Model1.Refresh()
        back_upmodel()
    End Sub
    ''' <summary>
    ''' On OK, shows the chosen color in ColorLabel and applies it to every selected entity in every
    ''' block. Switching ColorMethod to byEntity makes the entity color override the layer's. Cancel
    ''' leaves everything unchanged, and no refresh is made.
    ''' </summary>
    Private Sub ChgColor_Click(sender As Object, e As EventArgs) Handles ChgColor.Click
        Dim dialog As ColorDialog = New ColorDialog()
        Dim selected_color_name As String

        If dialog.ShowDialog() = DialogResult.OK Then
            selected_color_name = dialog.Color.Name

            ColorLabel.BackColor = dialog.Color
            For Each bl As Block In Model1.Blocks
                For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                    Dim ent = bl.Entities(i)
                    If ent.Selected Then

                        ent.Color = dialog.Color
                        ent.ColorMethod = colorMethodType.byEntity
                    End If
                Next
            Next

        End If
        Return

    End Sub

    ''' <summary>
    ''' Shows only the Mesh and Brep entities whose layer field matches LayerTextbox, with layer 0
    ''' always shown and layer 7 always hidden. For example, with 3 in the textbox, layers 3 and 0
    ''' are shown while layers 5 and 7 are hidden.
    ''' </summary>
    Private Sub Layer_Button_Click(sender As Object, e As EventArgs) Handles Layer_Button.Click

        For Each bl As Block In Model1.Blocks
            For Each ent As Entity In bl.Entities
                Dim spl = Convert.ToString(ent.EntityData).split(",")
                ' EntityData is read as comma-separated fields, and field index 7 is the layer
                ' number. Entities with no EntityData or fewer than eight fields keep their visibility. Only Mesh
                ' and Brep entities are changed.
                If spl.Length > 7 Then
                    ' Integer.Parse throws on a non-numeric field. LayerTextbox is parsed only
                    ' when the layer is neither 0 nor 7, and it is parsed again for every such
                    ' entity.
                    Dim lay = Integer.Parse(spl(7))
                    If TypeOf ent Is Mesh Or TypeOf ent Is Brep Then
                        If lay = 0 Then
                            ent.Visible = True
                        ElseIf lay = 7 Then
                            ent.Visible = False
                        ElseIf lay = Integer.Parse(LayerTextbox.Text) Then
                            ent.Visible = True

                        Else
                            ent.Visible = False
                        End If
                    End If

                End If
            Next
        Next
        Model1.Refresh()
    End Sub

    ''' <summary>
    ''' Splits a selected Brep by the XY plane through the origin, adds the front and back pieces to
    ''' Model1.Entities and removes the original. With several Breps selected, the backward scan
    ''' keeps overwriting spbrep, so the one nearest the start of the list is used.
    ''' </summary>
    Private Sub splitPlane(sender As Object, e As EventArgs) Handles splitPlaneBtn.Click

        Dim spbrep As Brep = Nothing
        Dim pl As Plane = New Plane(Point3D.Origin, Vector3D.AxisZ)
        For e2 As Integer = Model1.Entities.Count - 1 To 0 Step -1
            Dim ent = Model1.Entities(e2)
            If ent.Selected And TypeOf ent Is Brep Then
                spbrep = ent
            End If

        Next
        ' With no selected Brep, a message is shown and the model is left unchanged.
        If spbrep Is Nothing Or pl Is Nothing Then
            MsgBox("モデルか法線がない")
            Return
        End If

        Dim front1 As Brep() = Nothing
        Dim back1 As Brep() = Nothing
        ' SplitBy fills front1 and back1 through its ByRef arguments; both are added before the
        ' original is removed.
        spbrep.SplitBy(pl, front1, back1)
        Model1.Entities.AddRange(front1)
        Model1.Entities.AddRange(back1)

        Model1.Entities.Remove(spbrep)
        Model1.Entities.Regen()
        Model1.Refresh()
        MsgBox("面を分割")
    End Sub
    ''' <summary>
    ''' Hides and deselects every selected entity in every block. It then calls
    ''' Model1_SelectionChanged directly, so that handler sees the cleared selection.
    ''' </summary>
    Private Sub hideBtn_Click(sender As Object, e As EventArgs) Handles hideBtn.Click
        For Each bl As Block In Model1.Blocks
            For e2 As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(e2)
                If ent.Selected Then
                    ent.Visible = False
                    ent.Selected = False
                End If

            Next
        Next
        Model1_SelectionChanged(Model1, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Makes every entity in every block visible again, undoing both hideBtn and Layer_Button.
    ''' </summary>
    Private Sub nothideBtn_Click(sender As Object, e As EventArgs) Handles nothideBtn.Click
        For Each bl As Block In Model1.Blocks
            For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(i)
                ent.Visible = True
            Next
        Next
        Model1.Refresh()
    End Sub

    ''' <summary>
    ''' Within each block, merges all selected meshes into the first one found, which is the one
    ''' nearest the end of the list, and removes each of them from the block. It then welds the
    ''' result and adds it back at the end. Meshes in different blocks are never merged together,
    ''' and selected Breps are left as they are.
    ''' </summary>
    Private Sub MergeBtn_Click(sender As Object, e As EventArgs) Handles MergeBtn.Click
        For Each bl As Block In Model1.Blocks
            Dim tem_mesh As Mesh = Nothing
            Dim tem_brep As Brep = Nothing
            For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(i)
                If ent.Selected And TypeOf ent Is Mesh Then
                    If tem_mesh Is Nothing Then
                        tem_mesh = TryCast(ent, Mesh)
                        ' Removing at the current index is harmless because the loop moves on to
                        ' lower indexes, which the removal does not shift.
                        bl.Entities.Remove(ent)
                    Else
                        Dim m As Mesh = TryCast(ent, Mesh)
                        tem_mesh.MergeWith(m, False, False)
                        bl.Entities.Remove(ent)
                    End If
                ElseIf ent.Selected And TypeOf ent Is Brep Then

                End If
            Next
            If tem_mesh Is Nothing = False Then
                tem_mesh.Weld(0, False)

                bl.Entities.Add(tem_mesh)

            End If
        Next
        Model1.Entities.Regen()
        Model1.Refresh()
        back_upmodel()
    End Sub

    ''' <summary>
    ''' Disposes and deletes every hidden entity in every block. The loop walks a ToArray copy, so
    ''' removing from blk.Entities does not break the enumeration.
    ''' </summary>
    Private Sub PurgeFnc(sender As Object, e As EventArgs) Handles PurgeBtn.Click
        Model1.Entities.Regen()
        For Each blk In Model1.Blocks
            For Each ent In blk.Entities.ToArray()
                If ent.Visible = False Then
                    ent.Dispose()
                    blk.Entities.Remove(ent)
                End If
            Next
        Next
        Model1.Refresh()
    End Sub

    ''' <summary>
    ''' Stores EntdataTxt's text as the EntityData of each selected entity in every block;
    ''' Layer_Button later reads field 7 of this text as the layer number.
    ''' </summary>
    Private Sub SetEntdataBtn_Click(sender As Object, e As EventArgs) Handles SetEntdataBtn.Click
        For Each bl As Block In Model1.Blocks
            For Each ent In bl.Entities
                If ent.Selected Then
                    ent.EntityData = EntdataTxt.Text
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Adds to the selection each Brep or Mesh whose largest bounding-box size is below minsize.
    ''' For example, with minsize 5, a 4 x 2 x 1 part is selected and a 6 x 1 x 1 part is not.
    ''' Entities already selected stay selected, and minsize is parsed again for each entity.
    ''' </summary>
    Private Sub selectmini_Click(sender As Object, e As EventArgs) Handles selectmini.Click
        For Each bl As Block In Model1.Blocks
            For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(i)
                If TypeOf ent Is Brep Or TypeOf ent Is Mesh Then
                    If ent.BoxSize.Max < CDbl(minsize.Text) Then
                        ent.Selected = True
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Inverts the selection of every entity in every block.
    ''' </summary>
    Private Sub Button4_Click_3(sender As Object, e As EventArgs) Handles Button4.Click
        For Each bl As Block In Model1.Blocks
            For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(i)
                If ent.Selected Then
                    ent.Selected = False

                Else
                    ent.Selected = True

                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Adds to Model1.Entities the mirror image of each selected Brep in any block, across a plane
    ''' built from the Z normal; the originals stay. An exception silently ends the loop, but the
    ''' regen, refresh and backup below still run.
    ''' </summary>
    Private Sub mirrorbtn_Click(sender As Object, e As EventArgs) Handles mirrorbtn.Click
        Try
            For Each bl As Block In Model1.Blocks
                For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                    Dim ent = bl.Entities(i)
                    If ent.Selected And TypeOf ent Is Brep Then
                        Dim br As Brep = TryCast(ent, Brep)
                        Dim nbr As Brep() = Brep.Mirror(New devDept.Geometry.Plane(New devDept.Geometry.Vector3D(0, 0, 1)), br)
                        For Each r In nbr

                            Model1.Entities.Add(r)
                        Next


                    End If
                Next
            Next
        Catch

        End Try

        Model1.Entities.Regen()
        Model1.Refresh()
        back_upmodel()
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Replaces the curve of each circular edge of a selected Brep with a straight line from the
    ''' circle's start point to its end point. The Brep is then regenerated so its display follows
    ''' the new edges.
    ''' </summary>
    Private Sub remove_miniArc(sender As Object, e As EventArgs) Handles Button2.Click
        For i As Integer = Model1.Entities.Count - 1 To 0 Step -1
            Dim ent = Model1.Entities(i)
            If TypeOf ent Is Brep And ent.Selected Then
                Dim br As Brep = TryCast(ent, Brep)

                For Each ed As Brep.Edge In br.Edges
                    Dim en As Entity = ed.Curve
                    If TypeOf en Is Circle Then
                        Dim tmc As Circle = TryCast(en, Circle)
                        Dim tml As New Line(tmc.StartPoint, tmc.EndPoint)
                        ed.Curve = tml
                    End If
                Next
                ent.Regen(New RegenParams(0.0, Nothing))
            End If
        Next
        Model1.Entities.Regen()

        Model1.Invalidate()
        Model1.Refresh()
    End Sub
    ''' <summary>
    ''' Shows or hides the second model control with the checkbox and regenerates its entities.
    ''' </summary>
    Private Sub model2Visible_CheckedChanged(sender As Object, e As EventArgs) Handles model2Visible.CheckedChanged
        Model2.Visible = model2Visible.Checked
        Model2.Entities.Regen()
        Model2.Invalidate()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Model1.MinimumFramerate = 0
        Else
            Model1.MinimumFramerate = 0

        End If

    End Sub

    ''' <summary>
    ''' Converts each selected Brep in any block to a solid, appends the solid to the same block,
    ''' and then deletes the selected entities if at least one Brep was found. The form is disabled
    ''' while this runs. Appended solids lie beyond the backward loop's starting index, so they are
    ''' not converted again.
    ''' </summary>
    Private Sub AddBtn_Click(sender As Object, e As EventArgs) Handles AddBtn.Click
        Me.Enabled = False
        Dim br As Brep = Nothing
        For Each bl As Block In Model1.Blocks
            For i As Integer = bl.Entities.Count - 1 To 0 Step -1
                Dim ent = bl.Entities(i)
                If ent.Selected Then
                    If TypeOf ent Is Brep Then
                        Dim bri = TryCast(ent, Brep)
                        Dim sol = bri.ConvertToSolid(0, 0)
                        bl.Entities.Add(sol)
                        br = bri
                    End If
                End If
            Next
        Next
        If br Is Nothing = False Then
            Model1.Entities.DeleteSelected()
        End If
        Model1.Entities.Regen()
        Model1.Invalidate()
        Me.Enabled = True
    End Sub



End Class
