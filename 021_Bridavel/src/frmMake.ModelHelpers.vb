Option Strict Off
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

''' <summary>
''' The model editor's tree and grid, selection, history (Editbackup), marks, paste, the
''' collision model and the handlers of its menus and side panels.
''' </summary>
Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of the last snapshot file (bN). ClearHistory resets it to 0.
    ''' </summary>
    Private m_HistoryCount As Integer

#Region "Tree, grid, selection"
    Public Sub TreeViewRefresh()
        ' The environment is set on every refresh before the tree is rebuilt and fully expanded.
        AssemblyTreeViewEx1.Environment = Model1
        AssemblyTreeViewEx1.RefreshTree()
        AssemblyTreeViewEx1.AssemblyTreeView.ExpandAll()
        Model1.Invalidate()
    End Sub

    ''' <summary>Entities selected in the model (every block), each once.</summary>
    Private Function SelectedEntities() As List(Of Entity)
        Dim list As New List(Of Entity)
        For Each blk As Block In Model1.Blocks
            For Each ent As Entity In blk.Entities
                ' Every block is scanned, not only the top level. The Contains check keeps an
                ' entity that appears in several blocks from being listed twice.
                If ent.Selected AndAlso Not list.Contains(ent) Then list.Add(ent)
            Next
        Next
        Return list
    End Function

    ''' <summary>
    ''' Shows the entity data of the selected entities in the grid, one row each (columns as
    ''' enmGrid), and keeps them in m_selEntList for dgCellChange.
    ''' </summary>
    Public Sub SetEntityDataToGrid()
        ' Detached while filling, so these programmatic cell writes don't run dgCellChange.
        ' Finally reattaches it even if filling throws.
        RemoveHandler dg.CellValueChanged, AddressOf dgCellChange
        Try
            dg.Rows.Clear()
            m_selEntList.Clear()
            For Each ent As Entity In SelectedEntities()
                ' Only entities whose data has comma-separated fields, with at least enEnty.Tag +
                ' 1 fields, get a row.
                If ent.EntityData Is Nothing OrElse Not CStr(ent.EntityData).Contains(",") Then Continue For
                Dim d() As String = CStr(ent.EntityData).Split(","c)
                If d.Length <= enEnty.Tag Then Continue For
                ' The row and the m_selEntList entry are added together after the checks, so the
                ' row index maps to the matching entity for dgCellChange.
                Dim row As Integer = dg.Rows.Add()
                m_selEntList.Add(ent)
                Dim kind As Integer
                ' Kind data that does not parse stays 0.
                Integer.TryParse(d(enEnty.kind), kind)
                With dg.Rows(row)
                    .Cells(enmGrid.Number).Value = row + 1
                    .Cells(enmGrid.DataCnt).Value = d.Length
                    .Cells(enmGrid.Name).Value = d(enEnty.name)
                    .Cells(enmGrid.Kind).Value = KindText(kind)
                    SetComboValue(.Cells(enmGrid.Axis), d(enEnty.axis))
                    SetComboValue(.Cells(enmGrid.Ctrl), d(enEnty.ctrlgrp))
                    .Cells(enmGrid.PosX).Value = d(enEnty.posX)
                    .Cells(enmGrid.PosY).Value = d(enEnty.posY)
                    .Cells(enmGrid.PosZ).Value = d(enEnty.posZ)
                    .Cells(enmGrid.VecX).Value = d(enEnty.vecX)
                    .Cells(enmGrid.VecY).Value = d(enEnty.vecY)
                    .Cells(enmGrid.VecZ).Value = d(enEnty.vecZ)
                    SetComboValue(.Cells(enmGrid.Clsn), d(enEnty.clsn))
                    .Cells(enmGrid.Color).Value = d(enEnty.color) & Space(20)
                    Dim alpha As Double
                    ' Alpha is shown only when positive, capped at 1 with one decimal. Example:
                    ' 1.7 becomes "1.0" and 0.5 stays "0.5".
                    If Double.TryParse(d(enEnty.alpha), alpha) AndAlso alpha > 0 Then
                        SetComboText(.Cells(enmGrid.Alpha), Math.Min(1, alpha).ToString("0.0"))
                    End If
                    SetComboValue(.Cells(enmGrid.Layer), d(enEnty.layer))
                    .Cells(enmGrid.Tag).Value = d(enEnty.Tag)
                End With
                ' Any kind-specific cells are filled after the common columns.
                SetEntityDataToGridSub(ent, row, kind)
            Next
        Finally
            AddHandler dg.CellValueChanged, AddressOf dgCellChange
        End Try
    End Sub

    ''' <summary>Text of the kind column for a kind code, as dgCellChange reads it back.</summary>
    Private Function KindText(kind As Integer) As String
        ' Resource keys come from offsets. Kinds 0–4 map to FF_Make_150–154, 9–11 to 155–157, and
        ' 39–41 to 260–262. Unlisted kinds fall back to the number as text.
        Select Case kind
            Case 0 To 4 : Return My.Resources.ResourceManager.GetString("FF_Make_" & (150 + kind).ToString("000"))
            Case 9 To 11 : Return My.Resources.ResourceManager.GetString("FF_Make_" & (146 + kind).ToString("000"))
            Case 13 : Return N_TORCHPARTS
            Case 14 : Return N_WIREEXT
            Case 15 : Return N_WELDLINE
            Case 16 : Return N_EDGE
            Case 26 : Return N_GROUP
            Case 38 : Return N_WELDSOLID
            Case 39 To 41 : Return My.Resources.ResourceManager.GetString("FF_Make_" & (221 + kind).ToString("000"))
        End Select
        Return kind.ToString
    End Function

    ''' <summary>Selects item number index (text) of a combo cell; out of range leaves it empty.</summary>
    Private Sub SetComboValue(cell As DataGridViewCell, index As String)
        Dim cb As DataGridViewComboBoxCell = TryCast(cell, DataGridViewComboBoxCell)
        Dim i As Integer
        ' Non-numeric, negative or too-large indexes leave the cell unchanged.
        If cb Is Nothing OrElse Not Integer.TryParse(index, i) OrElse i < 0 OrElse i >= cb.Items.Count Then Return
        cb.Value = cb.Items(i)
    End Sub

    Private Sub SetComboText(cell As DataGridViewCell, text As String)
        Dim cb As DataGridViewComboBoxCell = TryCast(cell, DataGridViewComboBoxCell)
        ' The value is set only to an existing item, because a combo cell whose value is not in
        ' Items raises DataError when the grid shows it.
        If cb IsNot Nothing AndAlso cb.Items.Contains(text) Then cb.Value = text
    End Sub

    Private Sub Model1_SelectionChanged(sender As Object, e As EventArgs) Handles Model1.SelectionChanged
        SetEntityDataToGrid()
    End Sub

    ''' <summary>Block chosen in the tree: the block a selected reference points at, or the block holding a selected part.</summary>
    Public Function GetSelectBlock() As Block
        ' Only the first selected tree item counts.
        Dim items = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems
        If items.Count = 0 Then Return Nothing
        Dim ent As Entity = TryCast(items(0).Item, Entity)
        If ent Is Nothing Then Return Nothing
        If TypeOf ent Is BlockReference Then
            Dim name As String = DirectCast(ent, BlockReference).BlockName
            Return If(Model1.Blocks.Contains(name), Model1.Blocks(name), Nothing)
        End If
        For Each blk As Block In Model1.Blocks
            ' RootBlock is skipped, so a part at the top level yields Nothing, and paste is then
            ' disabled.
            If blk.Name <> "RootBlock" AndAlso blk.Entities.Contains(ent) Then Return blk
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Selected parts, and for selected references every part of the referenced block and its
    ''' children (references themselves left out).
    ''' </summary>
    Private Function GetSelEntityList() As EntityList
        Dim elist As New EntityList
        For Each ent As Entity In SelectedEntities()
            If TypeOf ent Is BlockReference Then
                Dim name As String = DirectCast(ent, BlockReference).BlockName
                If Not Model1.Blocks.Contains(name) Then Continue For
                For Each blk As Block In New List(Of Block)(GetChildMain(Model1.Blocks(name), True))
                    For Each part As Entity In blk.Entities
                        ' Nested references are left out; their blocks are reached through
                        ' GetChildMain instead.
                        If Not TypeOf part Is BlockReference AndAlso Not elist.Contains(part) Then elist.Add(part)
                    Next
                Next
            ElseIf Not elist.Contains(ent) Then
                elist.Add(ent)
            End If
        Next
        Return elist
    End Function

    ''' <summary>References to parent (with IncludeMe) and every reference below it.</summary>
    Private Function GetChildren(ByVal parent As Block, ByVal IncludeMe As Boolean) As List(Of BlockReference)
        Dim list As New List(Of BlockReference)
        If IncludeMe Then
            For Each blk As Block In Model1.Blocks
                For Each ent As Entity In blk.Entities
                    ' With IncludeMe, references to parent are taken from every block, before the
                    ' references found inside parent's own subtree.
                    If TypeOf ent Is BlockReference AndAlso DirectCast(ent, BlockReference).BlockName = parent.Name Then list.Add(ent)
                Next
            Next
        End If
        For Each blk As Block In New List(Of Block)(GetChildMain(parent, True))
            For Each ent As Entity In blk.Entities
                If TypeOf ent Is BlockReference Then list.Add(ent)
            Next
        Next
        Return list
    End Function

    ''' <summary>Blocks above blk up to the top (outermost first), blk itself last with include.</summary>
    Public Function GetParentMain(ByVal blk As Block, ByVal include As Boolean) As List(Of Block)
        Dim list As New List(Of Block)
        If include Then list.Add(blk)
        Dim current As Block = blk
        Do
            Dim found As Block = Nothing
            For Each b As Block In Model1.Blocks
                ' RootBlock is never taken as a parent. The list check stops the climb if
                ' references loop back to a block already listed.
                If b.Name = "RootBlock" OrElse b Is current OrElse list.Contains(b) Then Continue For
                For Each ent As Entity In b.Entities
                    ' When several blocks refer to current, the first in Model1.Blocks order wins.
                    ' Example: RootBlock→A→B→C called with C and include gives A, B, C.
                    If TypeOf ent Is BlockReference AndAlso DirectCast(ent, BlockReference).BlockName = current.Name Then found = b
                Next
                If found IsNot Nothing Then Exit For
            Next
            If found Is Nothing Then Exit Do
            list.Insert(0, found)
            current = found
        Loop
        Return list
    End Function

    ''' <summary>True for a number; otherwise a message and False.</summary>
    Private Function checkNumeric(ByVal value As Object) As Boolean
        Dim num As Double
        ' Parsing follows the current culture. Nothing fails with the message.
        If value IsNot Nothing AndAlso Double.TryParse(value.ToString, num) Then Return True
        MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_008"))
        Return False
    End Function
#End Region

#Region "View"
    Public Sub DisplayXYZGrids()
        ' Skipped while the form is hidden.
        If Not Me.Visible Then Exit Sub
        DisplayXYZGridsSub(Model1, m_Grids)
    End Sub

    Public Sub SetPerspective()
        If Not Me.Visible Then Exit Sub
        ' One projection mode is applied to every viewport.
        Dim mode As projectionType = If(CType(g_RegData.Perspective, Boolean), projectionType.Perspective, projectionType.Parallel)
        For i As Integer = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(i).Camera.ProjectionMode = mode
        Next
        Model1.Entities.Regen()
        Model1.Refresh()
    End Sub

    Public Sub SetMarksVisble()
        ' Boolean.Parse accepts only "True" or "False" text and throws on anything else.
        Dim show As Boolean = Boolean.Parse(g_RegData.Marking)
        For Each mrk As Joint In m_markList
            mrk.Visible = show
        Next
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Motion of the axis block whose name field 3 is axisNo at value (degrees or mm), about or
    ''' along the axis in its entity data.
    ''' </summary>
    Public Function GetAxisTransform(ByVal axisNo As Integer, ByVal value As Double) As Transformation
        For Each blk As Block In Model1.Blocks
            For Each ent As Entity In blk.Entities
                Dim br As BlockReference = TryCast(ent, BlockReference)
                If br Is Nothing OrElse br.EntityData Is Nothing Then Continue For
                Dim parts() As String = br.BlockName.Split("_"c)
                ' The fourth name field is the axis number. Example: "R_1_2_5_0" matches axisNo 5.
                ' References without entity data are skipped, and with no match the identity is
                ' returned.
                If parts.Length >= 4 AndAlso parts(3) = axisNo.ToString Then Return AxisMotion(CStr(br.EntityData), value)
            Next
        Next
        Return New Transformation(1.0)
    End Function
#End Region

#Region "Marks"
    Private Sub MarkCreateSub(ByVal blkName As String, ByVal pos As Point3D, ByVal radius As Double, ByVal isCurrent As Boolean, ByVal name As String)
        ' Mark colour index 1 is for the current mark and 0 for the others. blkName must name an
        ' existing block.
        Dim mrk As New Joint(pos, radius, 1)
        mrk.ColorMethod = colorMethodType.byEntity
        Dim d() As String = iniEntitydata(enKind.sphmark).Split(","c)
        d(enEnty.name) = name
        mrk.EntityData = String.Join(",", d)
        mrk.Color = clsCommFunc.StrColor(g_RegData.MarkColor(If(isCurrent, 1, 0)))
        Model1.Blocks(blkName).Entities.Add(mrk)
        ' Appended, so Backspace removes marks in reverse order of creation.
        m_markList.Add(mrk)
        If isCurrent Then m_currentMark = mrk
    End Sub

    Private Sub ClearMarkInformation()
        For Each t As TextBox In {_txtMarkX, _txtMarkY, _txtMarkZ, _txtMarkX2, _txtMarkY2, _txtMarkZ2, _txtDistanceMark}
            t.Text = ""
        Next
    End Sub
#End Region

#Region "History"
    ''' <summary>
    ''' Keeps a snapshot of the model (Editbackup\bN.eye with its picture bN.jpg) and lists it in
    ''' the history.
    ''' </summary>
    Public Sub BackUpModel(ByVal postfix As HistoryPostfixEnum)
        Dim folder As String = Path.Combine(Application.StartupPath, "Editbackup")
        Directory.CreateDirectory(folder)
        ' The counter rises before the write, so a failed snapshot leaves a gap in the bN numbers.
        m_HistoryCount += 1
        Dim file As String = Path.Combine(folder, "b" & m_HistoryCount.ToString & ".eye")
        Try
            Model1.DoWork(New WriteFile(New WriteFileParams(Model1.Document, devDept.Serialization.contentType.GeometryAndTessellation), file, Nothing))
            ' At least 1×1 pixels, so a zero-sized control still gives a picture. The picture uses
            ' the .eye file's name with .jpg.
            Using bmp As New Bitmap(Math.Max(1, Model1.Width), Math.Max(1, Model1.Height))
                Model1.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                bmp.Save(file.Replace(".eye", ".jpg"), Imaging.ImageFormat.Jpeg)
            End Using
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            ' Any failure is written to the console and no history entry is added.
            Return
        End Try
        ' The label is the time as HH:mm:ss, followed by the postfix's name unless it is None.
        Dim label As String = Now.ToString("HH:mm:ss") & If(postfix = HistoryPostfixEnum.None, "", " " & postfix.ToString)
        ' The newest entry goes first as label, separator, then file path. Undo relies on index 1
        ' being the previous state.
        _list_History.Items.Insert(0, label & m_ListSeparator & file)
        Dim size As Double = 0
        For Each f As FileInfo In New DirectoryInfo(folder).GetFiles
            size += f.Length
        Next
        ' The whole folder is counted in units of 1000³ bytes. Example: 1,500,000,000 bytes shows
        ' as "1.50GB".
        LabelFsize.Text = (size / 1000 ^ 3).ToString("0.00") & "GB"
    End Sub

    ''' <summary>Forgets the history of the previous model (list and Editbackup files).</summary>
    Private Sub ClearHistory()
        ClosePicture()
        _list_History.Items.Clear()
        m_HistoryCount = 0
        Dim folder As String = Path.Combine(Application.StartupPath, "Editbackup")
        If Directory.Exists(folder) Then
            For Each f As String In Directory.GetFiles(folder)
                Try
                    ' Files that can't be deleted are left in place silently.
                    File.Delete(f)
                Catch ex As Exception
                End Try
            Next
        End If
        LabelFsize.Text = "0.00GB"
    End Sub

    ''' <summary>Takes a snapshot once a second while the model has changed since the last one.</summary>
    Private Sub SaveTimer_Tick(sender As Object, e As EventArgs) Handles SaveTimer.Tick
        ' Skipped when nothing changed, when the form is hidden, or when the model has at most one
        ' block.
        If Not ChangeFlg OrElse Not Visible OrElse Model1.Blocks.Count <= 1 Then Return
        ' Cleared before the snapshot, so a change made during it triggers the next tick.
        ChangeFlg = False
        BackUpModel(HistoryPostfixEnum.None)
    End Sub
#End Region

#Region "Paste, collision model, version"
    ''' <summary>Adds copies of entities to block.</summary>
    Public Sub PasteEntity(ByVal block As Block, ByVal entities As EntityList)
        For Each ent As Entity In entities
            ' Clones are added, so the same list can be pasted again.
            block.Entities.Add(CType(ent.Clone, Entity))
        Next
        TreeViewRefresh()
        UnderEdit = True
        ChangeFlg = True
    End Sub

    ''' <summary>
    ''' Puts copied blocks (names ending "*", the first one on top) under parent: each gets a free
    ''' name of parent's robot or work, their references follow, and parent gets a reference to
    ''' the top one with the copied entity data.
    ''' </summary>
    Public Sub PasteBlock_Insertly(ByVal parent As Block, ByVal blocks As List(Of Block), ByVal datas As List(Of String))
        If blocks Is Nothing OrElse blocks.Count = 0 Then Return
        Dim pp() As String = parent.Name.Split("_"c)
        Dim names As New Dictionary(Of String, String)
        For Each b As Block In blocks
            ' The trailing "*" is dropped before splitting. Example: parent "R_1_0_0_0" and copy
            ' "W_2_1_7_0*" give "R_1_1_7_0". With fewer than four fields on either side, the
            ' copy's own name is wanted. GetBlockName then returns a free name.
            Dim bp() As String = b.Name.TrimEnd("*"c).Split("_"c)
            Dim wanted As String = b.Name
            If pp.Length >= 4 AndAlso bp.Length >= 4 Then wanted = pp(0) & "_" & pp(1) & "_" & bp(2) & "_" & bp(3) & "_0"
            Dim newName As String = GetBlockName(wanted)
            ' Each old name is recorded before renaming, so the second pass can point references
            ' inside the copies at the new names.
            names(b.Name) = newName
            b.Name = newName
            Model1.Blocks.Add(b)
        Next
        For Each b As Block In blocks
            For Each ent As Entity In b.Entities
                Dim br As BlockReference = TryCast(ent, BlockReference)
                ' Only references to other pasted blocks are renamed; references to blocks outside
                ' the pasted set keep their names.
                If br IsNot Nothing AndAlso names.ContainsKey(br.BlockName) Then br.BlockName = names(br.BlockName)
            Next
        Next
        Dim top As New BlockReference(blocks(0).Name)
        ' The first copied entity data string is used, or the kaiten defaults when none was
        ' copied.
        top.EntityData = If(datas IsNot Nothing AndAlso datas.Count > 0, datas(0), iniEntitydata(enKind.kaiten))
        parent.Entities.Add(top)
        TreeViewRefresh()
        UnderEdit = True
        ChangeFlg = True
    End Sub

    ''' <summary>Builds the collision model Model2 from Model1, parts grown by expandSize mm.</summary>
    Private Sub init_collision_Rapid(ByVal expandSize As Double)
        BuildCollisionModel(Model1, Model2, expandSize)
    End Sub

    ''' <summary>Stamps the program version into the top references of the model (field 0).</summary>
    Private Sub setVersion()
        Dim ver As String = "V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        ' Only references at the top level of Model1.Entities are stamped.
        For Each ent As Entity In Model1.Entities
            If Not TypeOf ent Is BlockReference OrElse ent.EntityData Is Nothing Then Continue For
            Dim d() As String = CStr(ent.EntityData).Split(","c)
            d(enEnty.head) = ver
            ent.EntityData = String.Join(",", d)
        Next
    End Sub

    ''' <summary>
    ''' Puts the torch model TorchLibrary\torch.TCH on the robot base of a new model; returns the
    ''' torch reference (Nothing when the torch file can't be read).
    ''' </summary>
    Private Function AddTorchWorkInitialModel(ByVal torch As String, ByVal brRobot As BlockReference, ByVal brWork As BlockReference) As Entity
        Dim file As String = Path.Combine(frmTool.TorchFolder, torch & ".TCH")
        Dim tmp As String = Path.Combine(frmTool.TorchFolder, "TMP")
        Try
            ' An old TMP folder is removed first, because ZipFile.ExtractToDirectory throws when a
            ' file it would write already exists.
            If Directory.Exists(tmp) Then Directory.Delete(tmp, True)
            ' The package is extracted into the torch folder itself, and model1.eye is then read
            ' from its TMP folder. Entry names are decoded as Shift_JIS.
            IO.Compression.ZipFile.ExtractToDirectory(file, frmTool.TorchFolder, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim rf As New ReadFile(Path.Combine(tmp, "model1.eye"), devDept.Serialization.contentType.GeometryAndTessellation)
            rf.DoWork()
            Dim robotBlock As Block = Model1.Blocks(brRobot.BlockName)
            Dim torchRef As BlockReference = Nothing
            For Each b As Block In rf.Blocks
                ' Blocks whose names already exist in Model1 are not added; the existing blocks
                ' are used.
                If b.Name = "RootBlock" OrElse Model1.Blocks.Contains(b.Name) Then Continue For
                Model1.Blocks.Add(b)
            Next
            For Each ent As Entity In rf.Entities
                If TypeOf ent Is BlockReference Then
                    ' Every top-level reference in the file goes into the robot's block, and the
                    ' first one is returned.
                    robotBlock.Entities.Add(ent)
                    If torchRef Is Nothing Then torchRef = DirectCast(ent, BlockReference)
                End If
            Next
            Directory.Delete(tmp, True)
            Return torchRef
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            ' Any failure is written to the console and returns Nothing.
            Return Nothing
        End Try
    End Function
#End Region

End Class
