' Places, picks and deletes marks, which are Joint entities, and applies bulk edits to the
' selected entities on frmMake. The mark routines switch Model1 to Native assembly selection
' before calling GetItemUnderMouseCursor, so a pick can reach an entity inside a block, then
' switch back to Block mode. m_markList keeps the marks created or picked here, and m_currentMark
' is the one whose coordinates fill the _txtMark boxes and which is drawn in MarkColor(1), while
' the others are drawn in MarkColor(0). The bulk handlers rewrite fields of each selected
' non-Joint entity's comma-separated EntityData, then refresh the grid and tree and set UnderEdit.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports Microsoft.Win32
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports System.Drawing.Drawing2D
Imports devDept.Eyeshot.Translators
Imports System.Windows

Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans the entities of every block and reports True when a Joint already sits at exactly the
    ''' given coordinates; the match is exact, so a point that differs by any rounding amount counts
    ''' as new.
    ''' </summary>
    Public Function MarkIsSame(pos As Point3D) As Boolean
        For Each block As Block In Model1.Blocks
            For Each ent As Entities.Entity In block.Entities
                If TypeOf ent Is Joint Then
                    ' VB's And evaluates all three comparisons; the entity counts as a match only
                    ' when X, Y and Z are each equal.
                    If CType(ent, Joint).Position.X = pos.X And CType(ent, Joint).Position.Y = pos.Y And CType(ent, Joint).Position.Z = pos.Z Then Return True
                End If
            Next
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns True and stores the hit in m_clickedMark only when the item under the cursor is a
    ''' Joint; otherwise the function value is never assigned and stays at its default, False.
    ''' </summary>
    Public Function MarkOrNot(dp As System.Drawing.Point) As Boolean
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Native

        Dim cModel As Workspace = Model1
        Dim sel As SelectedItem = cModel.GetItemUnderMouseCursor(dp)
        If sel IsNot Nothing Then
            Dim ent As Entities.Entity = sel.Item
            If TypeOf ent Is Joint Then
                m_clickedMark = sel.Item
                MarkOrNot = True
            End If
        End If
        ' Restores Block selection whatever the pick found, so later clicks select whole block
        ' references again.
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block
    End Function
    ''' <summary>
    ''' Repaints every listed mark in MarkColor(0), then highlights the Joint under the cursor and
    ''' makes it current; returns True even when nothing is picked.
    ''' </summary>
    Public Function MarkSelect(dp As System.Drawing.Point) As Boolean
        For Each ele In m_markList
            ele.Color = clsCommFunc.StrColor(g_RegData.MarkColor(0))
        Next

        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Native

        Dim cModel As Workspace = Model1
        Dim sel As SelectedItem = cModel.GetItemUnderMouseCursor(dp)
        If sel IsNot Nothing Then
            Dim ent As Entities.Entity = sel.Item
            If TypeOf ent Is Joint Then
                ent.Color = clsCommFunc.StrColor(g_RegData.MarkColor(1))
                Dim index As Integer
                For index = 0 To m_markList.Count - 1
                    ' Removing the picked joint and re-adding it below keeps it listed once and
                    ' moves it to the end of m_markList, so the last item is the last one
                    ' selected.
                    If m_markList(index).Equals(ent) Then
                        m_markList.RemoveAt(index)
                        Exit For
                    End If
                Next
                m_markList.Add(ent)
                m_currentMark = ent

                ' The coordinates are shown with two decimals, so 12.345 appears as "12.35".
                _txtMarkX.Text = CType(ent, Joint).Position.X.ToString("0.00")
                _txtMarkY.Text = CType(ent, Joint).Position.Y.ToString("0.00")
                _txtMarkZ.Text = CType(ent, Joint).Position.Z.ToString("0.00")

                _txtMarkX.Refresh()
                _txtMarkY.Refresh()
                _txtMarkZ.Refresh()
            End If
        End If
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block
        ' Regen rebuilds the entities' drawing data after the colour change, and Refresh redraws
        ' the viewport.
        Model1.Entities.Regen()
        Model1.Refresh()
        Return True
    End Function
    ''' <summary>
    ''' Creates a Joint at targetPoint, places it in a block, makes it current and resizes every
    ''' earlier mark to the new radius.
    ''' </summary>
    Public Sub MarkCreate(targetPoint As Point3D) 'click한 point에 mark 생성
        If targetPoint Is Nothing Then Return

        'mew entitity make into certain Block
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Native
        ' With block filtering, the pick's Parents stack shows which block reference lies under
        ' the cursor; the top BlockReference's BlockName is then matched against Model1.Blocks.
        Model1.SelectionFilterMode = selectionFilterType.FilterBlock
        Dim dp As System.Drawing.Point = Model1.PointToClient(MousePosition)
        Dim sel As SelectedItem = Model1.GetItemUnderMouseCursor(dp)
        Dim block As Block = Nothing
        If sel IsNot Nothing Then
            Dim parents = sel.Parents
            If parents IsNot Nothing AndAlso parents.Count <> 0 Then

                Dim parent As Entities.BlockReference = parents.Peek
                For Each bl In Model1.Blocks
                    ' The loop has no early exit, so if several blocks matched, the last one would
                    ' be used.
                    If bl.Name = parent.BlockName Then
                        block = bl
                    End If
                Next
            End If
        End If

        Dim dia = g_RegData.MarkDiameter
        Dim dia0 As Double
        ' An unreadable diameter setting cancels creation after restoring Block selection mode,
        ' and no mark is made.
        If Double.TryParse(dia, dia0) = False Then

            Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block
            Return
        End If
        ' Small diameters are raised to 1: a setting of "0.4" gives dia0 = 1 and a radius of 0.5.
        If dia0 < 1 Then dia0 = 1
        Dim position As Point3D = targetPoint
        Dim rad = dia0 / 2
        Dim ent As New Joint(position, rad, 1)


        ent.ColorMethod = colorMethodType.byEntity

        ent.Color = clsCommFunc.StrColor(g_RegData.MarkColor(1))

        ' EntityData starts from the template that iniEntitydata returns, and two of its
        ' comma-separated fields are overwritten below.
        ent.EntityData = iniEntitydata(20)


        Dim sarr = ent.EntityData.ToString.Split(",")
        ' Field 19 is the same field that Change_Tag writes, so a mark carries the tag "Mark".
        sarr(19) = "Mark"
        sarr(1) = "Mark"

        ent.EntityData = String.Join(",", sarr)


        ' Placement order: the block under the cursor first; otherwise the block found by
        ' reversing the parent chain of the current mark and taking its first name; and when that
        ' chain is empty or there is no current mark, the block named m_RobotBlockName.
        If block IsNot Nothing Then
            block.Entities.Insert(0, ent)
        Else
            If m_currentMark IsNot Nothing Then
                Dim jni As New List(Of String)
                jni = UserUtility.GetParent(Model1.Blocks, m_currentMark)
                If jni IsNot Nothing Then
                    If jni.Count = 0 Then
                        Model1.Blocks(m_RobotBlockName).Entities.Insert(0, ent)
                    Else
                        jni.Reverse()
                        Model1.Blocks(jni(0)).Entities.Insert(0, ent)
                    End If
                End If
            Else

                Model1.Blocks(m_RobotBlockName).Entities.Insert(0, ent)
            End If
        End If

        ' Every earlier mark is dimmed to MarkColor(0) and given the new radius, so all marks
        ' share the latest diameter setting.
        For Each ele In m_markList

            ele.Color = clsCommFunc.StrColor(g_RegData.MarkColor(0))
            ele.Radius = rad

        Next

        m_markList.Add(ent)
        m_currentMark = ent
        _txtMarkX.Text = (CType(ent, Joint)).Position.X.ToString("0.00")
        _txtMarkY.Text = (CType(ent, Joint)).Position.Y.ToString("0.00")
        _txtMarkZ.Text = (CType(ent, Joint)).Position.Z.ToString("0.00")

        _txtMarkX.Refresh()
        _txtMarkY.Refresh()
        _txtMarkZ.Refresh()
        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block

        Model1.Entities.Regen()
        Model1.Refresh()

        TreeViewRefresh()
        UnderEdit = True
    End Sub

    ''' <summary>
    ''' Removes every Joint from every block, then clears the mark list, the current mark and the
    ''' mark text boxes.
    ''' </summary>
    Public Sub MarkAllRemove()
        Dim ent_List As New List(Of Entities.Entity)
        Dim block_List As New List(Of Block)
        For Each bl As Block In Model1.Blocks
            For Each ent As Entities.Entity In bl.Entities
                If TypeOf ent Is Joint Then

                    ' Joints and their owning blocks are collected in two parallel lists, paired
                    ' by index, because removing items from bl.Entities inside this For Each would
                    ' change the collection while it is being enumerated.
                    ent_List.Add(ent)
                    block_List.Add(bl)
                    m_markList.Remove(ent)
                End If
            Next
        Next
        Dim index As Integer

        For index = 0 To ent_List.Count - 1
            block_List(index).Entities.Remove(ent_List(index))
        Next

        Model1.Entities.Regen()
        Model1.Refresh()

        ' The list is cleared in full afterwards, which also drops listed marks that were not
        ' found in any block.
        m_markList.Clear()

        m_currentMark = Nothing
        ClearMarkInformation()
        TreeViewRefresh()
        UnderEdit = True

    End Sub
    ''' <summary>
    ''' The dp argument is replaced by the current mouse position converted to Model1 client
    ''' coordinates, so the value passed in does not affect the pick.
    ''' </summary>
    Public Sub MarkRemove(dp As System.Drawing.Point)

        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Native
        Model1.SelectionFilterMode = selectionFilterType.FilterBlock
        dp = Model1.PointToClient(MousePosition)
        Dim sel As SelectedItem = Model1.GetItemUnderMouseCursor(dp)
        Dim block As Block = Nothing
        If sel IsNot Nothing Then
            Dim parents = sel.Parents
            If parents IsNot Nothing AndAlso parents.Count <> 0 Then

                Dim parent As Entities.BlockReference = parents.Peek
                For Each bl In Model1.Blocks
                    If bl.Name = parent.BlockName Then
                        block = bl
                        Exit For
                    End If
                Next
            End If
        End If
        If sel IsNot Nothing Then
            Dim ent As Entities.Entity = sel.Item
            ' When the picked item is the current mark, the current mark is cleared first, which
            ' makes the check below empty the coordinate boxes.
            If ent.Equals(m_currentMark) Then m_currentMark = Nothing
            ' A Joint inside a block reference is removed from that block; otherwise it is removed
            ' from the model's top-level entities. In both cases it also leaves m_markList, and
            ' non-Joint picks are left untouched.
            If block IsNot Nothing Then

                If TypeOf ent Is Joint Then
                    block.Entities.Remove(ent)
                    m_markList.Remove(ent)
                End If

            Else

                If TypeOf ent Is Joint Then
                    Model1.Entities.Remove(ent)
                    m_markList.Remove(ent)
                End If
            End If
            Model1.Entities.Regen()
            Model1.Refresh()
            If m_currentMark Is Nothing Then

                ClearMarkInformation()

            End If
        End If

        Model1.AssemblySelectionMode = Workspace.assemblySelectionType.Block
    End Sub


    ''' <summary>
    ''' Each call moves one step round a four-state cycle: Wireframe, then Rendered without internal
    ''' wires, then Shaded without internal wires or edges, then Rendered with internal wires, then
    ''' back to Wireframe.
    ''' </summary>
    Private Sub SetDispType() 'rendering mode and set wireframe internal

        Dim displayMode = Model1.Viewports(0).DisplayMode
        Dim newMode As displayType

        If displayMode = displayType.Wireframe Then
            newMode = displayType.Rendered
            Model1.Rendered.ShowInternalWires = False
        ElseIf displayMode = displayType.Rendered And Model1.Rendered.ShowInternalWires = False Then
            newMode = displayType.Shaded
            Model1.Shaded.ShowInternalWires = False
            Model1.Shaded.ShowEdges = False
        ElseIf displayMode = displayType.Shaded Then
            newMode = displayType.Rendered
            Model1.Rendered.ShowInternalWires = True
        ElseIf displayMode = displayType.Rendered And Model1.Rendered.ShowInternalWires = True Then
            newMode = displayType.Wireframe
        End If

        ' Every viewport of Model1 and the first viewport of Model2 get the new mode, so the two
        ' views stay in step.
        For i As Integer = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(i).DisplayMode = newMode
        Next
        Model2.Viewports(0).DisplayMode = newMode
        Model1.Refresh()
    End Sub

    ''' <summary>
    ''' For each selected non-Joint entity, writes the label colour as hex into field 5 and the
    ''' alpha text into field 6, then sets the entity's drawing colour to match.
    ''' </summary>
    Private Sub Change_selectedColor(sender As Object, e As EventArgs) Handles _btn_bulk_color.Click
        mnLayer.DropDown.Close()
        Dim ent_list As New EntityList

        ent_list = GetSelEntityList()

        If ent_list.Count = 0 Then MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Make_253")) : Exit Sub
        If frmProgress.Instance.Visible = False Then frmProgress.Instance.Show()
        For i As Integer = 0 To ent_list.Count - 1
            If TypeOf ent_list(i) Is Joint Then Continue For
            Dim arr = Split(ent_list(i).EntityData, ",")
            Dim cola = ABGRtoBGR(ColorLabel.BackColor)
            arr(5) = getColorHex(cola.ToString)
            arr(5) = arr(5).Replace(" ", "")
            arr(6) = alphaCombo.Text
            ent_list(i).EntityData = String.Join(",", arr)
            ' The alpha text is a fraction: "0.5" gives 127.5, which Color.FromArgb receives as
            ' 128 after VB's round-half-to-even conversion.
            Dim blColor = 255 * Double.Parse(alphaCombo.Text)
            Dim temcolor = Color.FromArgb(blColor, ColorLabel.BackColor)
            ent_list(i).Color = temcolor
            frmProgress.Instance.Label1.Text = "Processing..."
            ' VB's / gives a fraction, so with four entities the bar shows 0, 25, 50 and 75.
            frmProgress.Instance.ProgressBar1.Value = i / ent_list.Count * 100
            frmProgress.Instance.Refresh()
        Next
        SetEntityDataToGrid()
        TreeViewRefresh()
        UnderEdit = True
        frmProgress.Instance.Visible = False

    End Sub


    ''' <summary>
    ''' Packs the colour with red in the low byte, green in the next and blue in the third; R=18,
    ''' G=52, B=86 gives 18 + 52*256 + 86*65536 = 5649426. Alpha is not included.
    ''' </summary>
    Public Function ABGRtoBGR(ByVal col As Color) As Integer
        Dim al As Long = col.A
        Dim r As Long = col.R
        Dim g As Long = col.G
        Dim b As Long = col.B
        g *= 256
        b *= 65536

        Return CInt(r Or g Or b)
    End Function
    ''' <summary>
    ''' Writes the selected index of _cmb_Colli into field 8 of each selected entity, skipping
    ''' Joints and the six kinds listed below; with no selection the index written is "-1".
    ''' </summary>
    Private Sub _btn_0_Click(sender As Object, e As EventArgs) Handles _btn_Colli.Click
        mnLayer.DropDown.Close()
        Dim col_index = _cmb_Colli.SelectedIndex.ToString
        Dim ent_list As New EntityList

        ent_list = GetSelEntityList()

        If ent_list.Count = 0 Then MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Make_253")) : Exit Sub
        If frmProgress.Instance.Visible = False Then frmProgress.Instance.Show()
        For i As Integer = 0 To ent_list.Count - 1
            If TypeOf ent_list(i) Is Joint Then Continue For
            Dim arr = Split(ent_list(i).EntityData, ",")
            If arr(enEnty.kind) = enKind.wireExt Or arr(enEnty.kind) = enKind.weldLine Or arr(enEnty.kind) = enKind.cutResult Or arr(enEnty.kind) = enKind.weldBead Or arr(enEnty.kind) = enKind.CableS Or arr(enEnty.kind) = enKind.CableE Then Continue For
            arr(8) = col_index
            ent_list(i).EntityData = String.Join(",", arr)

            frmProgress.Instance.Label1.Text = "Processing..."
            frmProgress.Instance.ProgressBar1.Value = i / ent_list.Count * 100
            frmProgress.Instance.Refresh()
        Next
        SetEntityDataToGrid()
        TreeViewRefresh()
        UnderEdit = True
        frmProgress.Instance.Visible = False

    End Sub

    ''' <summary>
    ''' Writes the selected index of LayerCombo into field 7 of each selected non-Joint entity, then
    ''' calls ChangeLayer once after all the entities are updated.
    ''' </summary>
    Private Sub _btn_bulk_layer_Click(sender As Object, e As EventArgs) Handles _btn_bulk_layer.Click
        mnLayer.DropDown.Close()
        Dim col_index = LayerCombo.SelectedIndex.ToString
        Dim ent_list As New EntityList

        ent_list = GetSelEntityList()

        If ent_list.Count = 0 Then MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Make_253")) : Exit Sub
        If frmProgress.Instance.Visible = False Then frmProgress.Instance.Show()
        For i As Integer = 0 To ent_list.Count - 1
            If TypeOf ent_list(i) Is Joint Then Continue For
            Dim arr = Split(ent_list(i).EntityData, ",")

            arr(7) = col_index
            ent_list(i).EntityData = String.Join(",", arr)

            frmProgress.Instance.Label1.Text = "Processing..."
            frmProgress.Instance.ProgressBar1.Value = i / ent_list.Count * 100
            frmProgress.Instance.Refresh()
        Next
        SetEntityDataToGrid()
        TreeViewRefresh()
        UnderEdit = True
        ChangeLayer()
        frmProgress.Instance.Visible = False

    End Sub

    Private Sub Change_Tag(sender As Object, e As EventArgs) Handles _btnTag.Click
        mnLayer.DropDown.Close()
        ' Commas are refused because EntityData is joined with commas; a comma in the tag would
        ' split into extra fields and shift every later index.
        If _txtTag.Text.Contains(",") Then MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Make_238")) : Exit Sub
        Dim ent_list As New EntityList

        ent_list = GetSelEntityList()

        If ent_list.Count = 0 Then MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Make_253")) : Exit Sub
        If frmProgress.Instance.Visible = False Then frmProgress.Instance.Show()
        For i As Integer = 0 To ent_list.Count - 1
            If TypeOf ent_list(i) Is Joint Then Continue For
            Dim arr = Split(ent_list(i).EntityData, ",")
            ' Field 19 holds the tag; marks are skipped, so their "Mark" tag is kept.
            arr(19) = _txtTag.Text
            ent_list(i).EntityData = String.Join(",", arr)

            frmProgress.Instance.Label1.Text = "Processing..."
            frmProgress.Instance.ProgressBar1.Value = i / ent_list.Count * 100
            frmProgress.Instance.Refresh()
        Next
        SetEntityDataToGrid()
        TreeViewRefresh()
        UnderEdit = True
        frmProgress.Instance.Visible = False


    End Sub

    ''' <summary>
    ''' Hides the palette form and shows it again with this form as its owner, placed at the cursor.
    ''' </summary>
    Private Sub ColorLabel_Click(sender As Object, e As EventArgs) Handles ColorLabel.Click
        mnLayer.DropDown.Close()
        Dim colorDiag As New ColorDialog()

        frmPalette.Instance.Visible = False

        frmPalette.Instance.Show(Me)

        frmPalette.Instance.Location = Windows.Forms.Cursor.Position

    End Sub

    ''' <summary>
    ''' Clicking the grid hides an open palette.
    ''' </summary>
    Private Sub dg_Click(sender As Object, e As EventArgs) Handles dg.Click
        mnLayer.DropDown.Close()
        If frmPalette.Instance.Visible = True Then
            frmPalette.Instance.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' A right click renames the selected history entry; the selection-change handler is detached
    ''' during the edit so that rewriting the item does not run it, and it is reattached at the end.
    ''' </summary>
    Private Sub _list_History_MouseDown(sender As Object, e As MouseEventArgs) Handles _list_History.MouseDown
        RemoveHandler _list_History.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged_1
        If _list_History.Items.Count <> 0 AndAlso _list_History.SelectedItem IsNot Nothing Then

            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                Dim itStr As String = _list_History.SelectedItem.ToString
                Dim itArr = _list_History.SelectedItem.ToString.Split(",")
                ' The prompt is pre-filled with the text before the first comma, with spaces
                ' removed.
                Dim GetName As String = InputBox(My.Resources.ResourceManager.GetString("FF_Make_245"), My.Resources.ResourceManager.GetString("FF_Make_246"), itArr(0).Replace(" ", ""), Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y)

                ' InputBox returns an empty string on Cancel or empty input, so the entry is left
                ' unchanged.
                If GetName <> "" Then
                    ' The new text keeps the part after the first comma and joins it to the new
                    ' name with m_ListSeparator.
                    Dim newStr As String = GetName & m_ListSeparator & itArr(1)
                    _list_History.Items(_list_History.SelectedIndex) = newStr
                End If

            End If
        End If
        AddHandler _list_History.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged_1
    End Sub

End Class
