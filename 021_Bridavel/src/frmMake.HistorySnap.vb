' Manages a history list of saved model backups and the mouse snapping used for placing marks in
' the 3D view. Selecting a list entry previews the .jpg stored beside its .eye file.
' Double-clicking the entry reloads the .eye into Model1, reapplies layer visibility through
' ChangeLayer and rebuilds the assembly tree. Removing an entry deletes every file with its base
' name and recomputes the backup folder size. Mouse movement runs SnappingVertex, which moves
' three temporary cross lines to the snapped point, stores it in m_SnapPoint and shows the offset
' to m_currentMark. A left double-click then creates a mark at m_SnapPoint or selects an existing
' one.
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Rectangle
Imports System.Drawing.Printing
Imports ClosedXML.Excel
Imports System.Drawing
Imports System.ComponentModel.ComponentResourceManager
Imports devDept
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Serialization
Imports devDept.Geometry
Imports System.Windows.Forms
Imports Bridavel.WindowsApplication1

Partial Public Class frmMake
    Inherits System.Windows.Forms.Form


    '表示更新
    Private Sub RestoreHistryfnc(sender As System.Object, e As System.EventArgs) Handles _list_History.DoubleClick
        ' A double-click with no entry selected does nothing.
        If _list_History.SelectedItem Is Nothing Then
            Exit Sub
        End If
        ' The second comma-separated field of the list text is taken as the backup file path.
        Dim Item As String = _list_History.SelectedItem.ToString.Split(",")(1)

        ' An entry whose file no longer exists on disk is ignored without a message.
        If File.Exists(Item) = False Then
            Exit Sub
        End If
        'ファイルを読み込む
        ' Create an instance of the ReadFile class and execute the WorkUnit
        Dim OpenWork As New ReadFile(Item, contentType.GeometryAndTessellation)
        ' The file is read through DoWork before Model1 is cleared, so the model is only emptied
        ' after reading has returned.
        Model1.DoWork(OpenWork)


        ' Clear the Model1
        Model1.Clear()
        ' Add the contents of the file to the current model
        ' Note: if you wish to replace the contents comment the previous line
        OpenWork.AddTo(Model1)

        ' ChangeLayer reapplies the current m_Layer flags to the freshly loaded entities.
        ChangeLayer()

        ' The tree is rebuilt from the new model, then expanded and scrolled to its first root
        ' node, which must exist for Nodes(0) to succeed.
        AssemblyTreeViewEx1.RefreshTree()
        AssemblyTreeViewEx1.AssemblyTreeView.ExpandAll()
        AssemblyTreeViewEx1.AssemblyTreeView.Nodes(0).EnsureVisible()

        Model1.Invalidate()
        Model1.Refresh()
    End Sub
    ''' <summary>
    ''' Runs on every selection change, including the reselection that RemoveHistryBtn_Click makes
    ''' after a delete.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles _list_History.SelectedIndexChanged
        ' The old preview is closed first, so a stale image is cleared even when no new image
        ' loads.
        ClosePicture()
        If _list_History.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Dim Item As String = _list_History.SelectedItem.ToString.Split(",")(1)

        If File.Exists(Item) AndAlso File.Exists(Item.Replace(".eye", ".jpg")) Then
            ' The preview is the backup path with ".eye" replaced by ".jpg". Both the .eye file
            ' and the .jpg file are checked for existence.
            Dim Bmp As Bitmap = Bitmap.FromFile(Item.Replace(".eye", ".jpg"))
            ' The inline box and the popup receive the same Bitmap, and Bitmap.FromFile keeps the
            ' .jpg open while that bitmap is alive.
            PictureBox1.Image = Bmp
            frmPicture.Instance.PictureBox1.Image = Bmp
        End If
    End Sub
    '表示更新
    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click, PictureBox1.DoubleClick
        ' Closes the layer menu dropdown so it does not stay open over the preview.
        mnLayer.DropDown.Close()
        ' An empty preview box means the selected entry had no usable .jpg, so no popup is opened.
        If PictureBox1.Image Is Nothing Then
            Exit Sub
        End If

        ' An item is assumed to be selected here, because only a selection puts an image into
        ' PictureBox1.
        Dim SelectedItem As String = _list_History.SelectedItem.ToString
        Dim SelectedItemDetail() As String = SelectedItem.Split(",")
        Dim Item As String = SelectedItemDetail(1)

        ' A separate bitmap is loaded for the popup instead of reusing the inline one.
        Dim Bmp As Bitmap = Bitmap.FromFile(Item.Replace(".eye", ".jpg"))
        Dim OldPopup As Image = frmPicture.Instance.PictureBox1.Image
        frmPicture.Instance.PictureBox1.Image = Bmp
        ' The previous popup image is disposed only when it is not the bitmap the inline box still
        ' shows, because the selection handler gives both boxes one shared Bitmap.
        If OldPopup IsNot Nothing AndAlso OldPopup IsNot PictureBox1.Image Then OldPopup.Dispose()
        ' The popup is shown owned by this form, and only if it is not already visible.
        If frmPicture.Instance.Visible = False Then
            frmPicture.Instance.Show(Me)
        End If
    End Sub

    Private Sub SaveHistoryBtn_Click(sender As System.Object, e As System.EventArgs) Handles SaveHistoryBtn.Click
        mnLayer.DropDown.Close()
        ' Only raises ChangeFlg; this handler writes no file itself.
        ChangeFlg = True
    End Sub
    Private Sub OpenHistoryBtn_Click(sender As System.Object, e As System.EventArgs) Handles OpenHistoryBtn.Click
        mnLayer.DropDown.Close()
        Dim startupPath As String
        startupPath = Application.StartupPath
        Dim FolderName As String = startupPath & "\Editbackup\"
        ' Passing a folder path to Process.Start opens that folder in the Windows shell.
        Process.Start(FolderName)

    End Sub

    Private Sub RemoveHistryBtn_Click(sender As System.Object, e As System.EventArgs) Handles RemoveHistryBtn.Click
        Dim startupPath As String
        mnLayer.DropDown.Close()

        startupPath = Application.StartupPath
        Dim FolderName As String = startupPath & "\Editbackup\"
        Dim FileNames() As String = Directory.GetFiles(FolderName)

        ' With nothing selected, the handler exits before touching the list or the disk.
        Dim Pos As Integer = _list_History.SelectedIndex
        If Pos < 0 Then
            Exit Sub
        End If

        ' The preview handler is detached so that removing the item and moving the selection do
        ' not reload a preview in the middle of the delete.
        RemoveHandler _list_History.SelectedIndexChanged, AddressOf Me.ListBox1_SelectedIndexChanged_1

        ' Both preview images are released before deletion so the .jpg is not held open by their
        ' bitmaps.
        ClosePicture()
        PictureBox1.Image = Nothing

        Dim SelectedItem As String = _list_History.Items(Pos).ToString
        Dim Item As String
        ' The path is taken after the first m_ListSeparator, and its extension is replaced by a
        ' wildcard; for example "...\b.eye" becomes "...\b.*", so Kill removes both b.eye and
        ' b.jpg.
        Dim Index As Integer = SelectedItem.IndexOf(m_ListSeparator)
        Item = SelectedItem.Substring(Index + m_ListSeparator.Length)
        Index = Item.LastIndexOf(".")
        Item = Item.Remove(Index) & ".*"

        _list_History.Items.RemoveAt(Pos)

        Try
            ' Any Kill error is swallowed, and the list entry is already removed by then.
            Kill(Item)
        Catch ex As Exception

        End Try

        AddHandler _list_History.SelectedIndexChanged, AddressOf Me.ListBox1_SelectedIndexChanged_1
        ' DoEvents lets pending window messages run before the selection is restored.
        Application.DoEvents()

        ' The same index is reselected, which now holds the next entry. If the last entry was
        ' removed, the new last entry is selected instead; for example, removing index 4 of 5
        ' entries gives Count 4 and Pos 3. An emptied list gives Pos -1, which closes the popup.
        If _list_History.Items.Count > Pos Then
        Else
            Pos = _list_History.Items.Count - 1
        End If
        If Pos < 0 Then
            If frmPicture.Instance.Visible Then
                frmPicture.Instance.Close()
            End If
        Else
            ' Setting SelectedIndex fires the reattached handler, which loads the preview of the
            ' new selection.
            _list_History.SelectedIndex = Pos
        End If


        ' Sums the sizes of the files directly in the backup folder and converts the total to
        ' decimal gigabytes; for example, 1,500,000,000 bytes shows as "1.50GB".
        Dim Bkup As DirectoryInfo = New DirectoryInfo(startupPath & "\Editbackup")
        Dim Bkups As FileInfo() = Bkup.GetFiles
        Dim BkupFile As FileInfo
        Dim TtlSize As Double
        For Each BkupFile In Bkups
            TtlSize += BkupFile.Length
        Next
        TtlSize = TtlSize / 1000 ^ 3
        LabelFsize.Text = TtlSize.ToString("0.00") & "GB"
    End Sub

    ''' <summary>
    ''' Converts the cursor to a world point and picks the entity under it. A Joint snaps to its own
    ''' position. A Mesh, Brep or Surface snaps to the nearest ray hit, or to a triangle corner
    ''' within 10 units of that hit. The result moves the cross, fills the tooltip and mark-offset
    ''' boxes, and is kept in m_SnapPoint.
    ''' </summary>
    Private Sub SnappingVertex(ByVal dp As System.Drawing.Point)
        Dim i As Integer
        'ロケーションを画面座標からワールド座標へ
        Dim mark As New Point3D
        mark = Model1.ActiveViewport.ScreenToWorld(dp)

        ' A Nothing result counts as empty space: the cross, the tooltip and the offset boxes are
        ' cleared.
        If mark Is Nothing Then
            Me.Model1.TempEntities.Clear()
            Me.ToolTip1.ShowAlways = False
            _txtMarkX2.Text = ""
            _txtMarkY2.Text = ""
            _txtMarkZ2.Text = ""
            _txtDistanceMark.Text = ""
            _txtMarkX2.Refresh()
            _txtMarkY2.Refresh()
            _txtMarkZ2.Refresh()
            _txtDistanceMark.Refresh()
            Model1.Entities.Regen()
            Model1.Refresh()

            Exit Sub
        End If

        ' Item mode is set so the pick returns the leaf entity together with its parent path.
        ' Every exit path after this line resets the mode to Nothing.
        Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.Item

        Dim sel As SelectedItem = Model1.GetItemUnderMouseCursor(dp, True)
        If sel Is Nothing Then
            Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.Nothing
            Exit Sub
        End If

        'ポイントとの距離を測定

        'スナップ元
        Dim Snap As New Point3D
        Snap = mark
        'マウスカーソル座標
        Dim ent As Entity = sel.Item
        ' A Joint snaps exactly to its position, with a blue tooltip prefixed "Mark" and a black
        ' cross.
        If TypeOf ent Is Joint Then
            Dim Jnt As Joint = ent
            'ジョイントの場合は表示しているマークなので遠慮なく頂点スナップ
            Snap = Jnt.Position.Clone
            Dim CoordinateSt As String = "Mark" & vbCrLf & Snap.X.ToString("0.00") & " , " & Snap.Y.ToString("0.00") & " , " & Jnt.Position.Z.ToString("0.00")
            Me.ToolTip1.ShowAlways = True
            Me.ToolTip1.ForeColor = Color.Blue
            Me.ToolTip1.SetToolTip(Me.Model1, CoordinateSt)
            cross_X.Color = Color.Black
            cross_Y.Color = Color.Black
            cross_Z.Color = Color.Black

        ElseIf TypeOf ent Is Mesh Or TypeOf ent Is Brep Or TypeOf ent Is Surface Then
            Dim s As Segment3D = New Segment3D(Model1.ActiveViewport.Camera.Location, 2 * Snap - Model1.ActiveViewport.Camera.Location)
            ' The segment runs from the camera to the picked world point and serves as the ray for
            ' the triangle search.
            s = New Segment3D(Model1.ActiveViewport.Camera.Location, Snap)

            Dim stackTransformation As New Transformation(1.0)
            ' The accumulated transformation of the parent block references places the ray test
            ' where the entity appears in the assembly.
            stackTransformation = CType(Model1.GetStackTransformation(sel.Parents).Clone(), Transformation)

            Dim IntersectionPoint As New Point3D()
            ' The entity is held as Object so that one late-bound FindClosestTriangle call serves
            ' Mesh, Brep and Surface alike.
            Dim itb As Object = ent
            Dim hitTriangles As System.Collections.Generic.IList(Of devDept.Eyeshot.Entities.HitTriangle) = Nothing

            hitTriangles = itb.FindClosestTriangle(stackTransformation, s)

            If hitTriangles Is Nothing Then
                Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.Nothing
                Exit Sub
            ElseIf hitTriangles.Count = 0 Then
                Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.Nothing
                Exit Sub
            End If

            ' Keeps the hit nearest the camera; because the test is "<=", an equal distance goes
            ' to the later hit.
            Dim distance As Double = Double.MaxValue

            Dim triangleIndexes As New List(Of IndexTriangle)()
            Dim bestIndex As Integer
            Dim dis As Double
            For i = 0 To hitTriangles.Count - 1
                dis = Point3D.Distance(Model1.ActiveViewport.Camera.Location, hitTriangles(i).IntersectionPoint)
                If dis <= distance Then
                    Snap = hitTriangles(i).IntersectionPoint
                    IntersectionPoint = hitTriangles(i).IntersectionPoint
                    distance = dis
                    bestIndex = i
                End If
            Next

            Dim ti As IndexTriangle = Nothing
            Dim v As Point3D() = Nothing

            ' is a face of a brep
            If TypeOf ent Is Brep Then
                ' For a Brep, the hit's face index selects a face, which is converted to a mesh so
                ' the hit's triangle index can be looked up in it.
                Dim brep As Brep = CType(ent, Brep)
                ti = brep.Faces(hitTriangles(bestIndex).FaceIndex).ConvertToMesh(Mesh.natureType.MulticolorSmooth, Nothing).Triangles(hitTriangles(bestIndex).TriangleIndex)
                v = brep.Faces(hitTriangles(bestIndex).FaceIndex).ConvertToMesh(Mesh.natureType.MulticolorSmooth, Nothing).Vertices

            ElseIf TypeOf ent Is Surface Then
                Dim sur As Surface = CType(ent, Surface)
                ti = sur.Triangles(hitTriangles(bestIndex).TriangleIndex)
                v = sur.Vertices
            ElseIf TypeOf ent Is Mesh Then
                Dim msh As Mesh = CType(ent, Mesh)
                ti = msh.Triangles(hitTriangles(bestIndex).TriangleIndex)
                v = msh.Vertices
            End If
            Dim tr As New Triangle(v(ti.V1), v(ti.V2), v(ti.V3))

            ' Snaps to the closest triangle corner within 10 units of the hit; otherwise the snap
            ' stays on the hit point. For corner distances 3, 12 and 8, corner 0 wins. Red marks a
            ' corner snap and black a surface point.
            Dim vDistance(2) As Double
            distance = Double.MaxValue
            Dim CloseP As Boolean
            For i = 0 To 2 Step 1
                vDistance(i) = IntersectionPoint.DistanceTo(tr.Vertices(i))
                If vDistance(i) <= 10.0 Then
                    If vDistance(i) <= distance Then
                        Snap = tr.Vertices(i)
                        distance = vDistance(i)
                        CloseP = True
                    End If
                End If
            Next

            If CloseP Then
                Me.ToolTip1.ForeColor = Color.Red
                cross_X.Color = Color.Red
                cross_Y.Color = Color.Red
                cross_Z.Color = Color.Red
            Else
                Me.ToolTip1.ForeColor = Color.Black
                cross_X.Color = Color.Black
                cross_Y.Color = Color.Black
                cross_Z.Color = Color.Black
            End If

            Dim CoordinateSt As String = Snap.X.ToString("0.00") & " , " & Snap.Y.ToString("0.00") & " , " & Snap.Z.ToString("0.00")
            Me.ToolTip1.ShowAlways = True
            Me.ToolTip1.SetToolTip(Me.Model1, CoordinateSt)
        End If

        ' Each arm of the cross is 10 units long and centred on the snap; for example, a snap at
        ' (100,0,0) draws its X arm from 95 to 105.
        cross_X.StartPoint = New Point3D(Snap.X - 5, Snap.Y, Snap.Z)
        cross_X.EndPoint = New Point3D(Snap.X + 5, Snap.Y, Snap.Z)
        cross_X.Visible = True

        cross_Y.StartPoint = New Point3D(Snap.X, Snap.Y - 5, Snap.Z)
        cross_Y.EndPoint = New Point3D(Snap.X, Snap.Y + 5, Snap.Z)
        cross_Y.Visible = True

        cross_Z.StartPoint = New Point3D(Snap.X, Snap.Y, Snap.Z - 5)
        cross_Z.EndPoint = New Point3D(Snap.X, Snap.Y, Snap.Z + 5)
        cross_Z.Visible = True

        ' The cross lines are added only when TempEntities is empty, which happens at startup and
        ' after the empty-space clear; later calls just move them.
        If Me.Model1.TempEntities.Count = 0 Then
            Me.Model1.TempEntities.Add(cross_X)
            Me.Model1.TempEntities.Add(cross_Y)
            Me.Model1.TempEntities.Add(cross_Z)
        End If
        ' A clone is stored because Model1DoubleClick later creates marks at m_SnapPoint.
        m_SnapPoint = Snap.Clone
        ' The boxes show the snap minus the current mark; for a snap at (10,5,0) and a mark at
        ' (4,1,0) they read 6.00, 4.00, 0.00 with a distance of 7.21.
        If Not m_currentMark Is Nothing Then
            _txtMarkX2.Text = (Snap.X - m_currentMark.Position.X).ToString("0.00")
            _txtMarkY2.Text = (Snap.Y - m_currentMark.Position.Y).ToString("0.00")
            _txtMarkZ2.Text = (Snap.Z - m_currentMark.Position.Z).ToString("0.00")
            _txtDistanceMark.Text = Point3D.Distance(Snap, m_currentMark.Position).ToString("0.00")
        Else
            _txtMarkX2.Text = ""
            _txtMarkY2.Text = ""
            _txtMarkZ2.Text = ""
            _txtDistanceMark.Text = ""
        End If

        Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.Nothing
        _txtMarkX2.Refresh()
        _txtMarkY2.Refresh()
        _txtMarkZ2.Refresh()
        _txtDistanceMark.Refresh()

        Model1.Entities.Regen()
        Model1.Refresh()

    End Sub
    Private Sub Mouse_Move(sender As Object, e As MouseEventArgs) Handles Model1.MouseMove
        Try
            '押している場合はカーソル移動とみなし
            If Not e.Button = Windows.Forms.MouseButtons.None Then
                Exit Sub
            End If
            SnappingVertex(e.Location)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds three 20-unit segments through the point, one along each of X, Y and Z, each running
    ''' from the negative to the positive end; a Nothing input returns Nothing.
    ''' </summary>
    Private Function CreateSearchSegment(ByVal world As Point3D) As Segment3D()
        If Not world Is Nothing Then
            Dim start1 As New Point3D(world.X + 10, world.Y, world.Z)
            Dim end1 As New Point3D(world.X - 10, world.Y, world.Z)

            Dim start2 As New Point3D(world.X, world.Y + 10, world.Z)
            Dim end2 As New Point3D(world.X, world.Y - 10, world.Z)

            Dim start3 As New Point3D(world.X, world.Y, world.Z + 10)
            Dim end3 As New Point3D(world.X, world.Y, world.Z - 10)

            Dim segments(2) As Segment3D
            segments(0) = New Segment3D(end1, start1)
            segments(1) = New Segment3D(end2, start2)
            segments(2) = New Segment3D(end3, start3)
            Return segments
        End If
        Return Nothing
    End Function
    Private Sub _mnSubLayer_Click(sender As Object, e As EventArgs) Handles _
        _mnSubLayer_0.Click,
        _mnSubLayer_1.Click,
        _mnSubLayer_2.Click,
        _mnSubLayer_3.Click,
        _mnSubLayer_4.Click,
        _mnSubLayer_5.Click

        Dim Menu As ToolStripMenuItem = sender
        ' The menu item's MergeIndex serves as the m_Layer index, so the six items must carry
        ' MergeIndex values 0 to 5. The flag is flipped, and then all six check marks are
        ' resynchronised.
        Dim Layer As Integer = Menu.MergeIndex
        m_Layer(Layer) = Not m_Layer(Layer)
        ChangeLayer()
        _mnSubLayer_0.Checked = m_Layer(0)
        _mnSubLayer_1.Checked = m_Layer(1)
        _mnSubLayer_2.Checked = m_Layer(2)
        _mnSubLayer_3.Checked = m_Layer(3)
        _mnSubLayer_4.Checked = m_Layer(4)
        _mnSubLayer_5.Checked = m_Layer(5)
    End Sub

    ''' <summary>
    ''' Uses the eighth comma field of each block entity's EntityData as a layer number. Layer 0 is
    ''' always shown, layer 7 is always hidden, and layers 1 to 6 follow m_Layer(n-1), so "3" reads
    ''' m_Layer(2). Entities with fewer fields keep their visibility, and parse or index errors are
    ''' swallowed.
    ''' </summary>
    Public Sub ChangeLayer()
        For Each Bl As Eyeshot.Block In Model1.Blocks
            For Each Ent As Eyeshot.Entities.Entity In Bl.Entities
                Try
                    Dim Dt() As String = Ent.EntityData.split(",")
                    If Dt.Length > 7 Then
                        Dim LayerNo As Integer = Integer.Parse(Dt(7))
                        If LayerNo = 0 Then
                            Ent.Visible = True
                        ElseIf LayerNo = 7 Then
                            Ent.Visible = False
                        Else
                            Ent.Visible = m_Layer(LayerNo - 1)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
        Next
        TreeViewRefresh()
    End Sub
    ''' <summary>
    ''' Copies the non-BlockReference entities of the edit CAD window, translated by X, Y and Z,
    ''' into the last block found holding a selected entity, or into the last block when none is
    ''' selected.
    ''' </summary>
    Public Sub CadToMe(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim TargetBlock As Block = Nothing
        For Each Bl As Eyeshot.Block In Model1.Blocks
            For Each Ent As Eyeshot.Entities.Entity In Bl.Entities
                If Ent.Selected Then
                    TargetBlock = Bl
                End If
            Next
        Next

        For Each Ent As Eyeshot.Entities.Entity In frmEditCAD.Instance.Model1.Entities
            If TryCast(Ent, Eyeshot.Entities.BlockReference) Is Nothing Then
                'ブロックレファレンスはダメ
                Dim NewEnt As Eyeshot.Entities.Entity = Ent.Clone
                NewEnt.Translate(X, Y, Z)
                NewEnt.Regen(New Eyeshot.RegenParams(0.1))
                If TargetBlock Is Nothing Then
                    Model1.Blocks(Model1.Blocks.Count - 1).Entities.Add(NewEnt)
                Else
                    TargetBlock.Entities.Add(NewEnt)
                End If
            End If
        Next
        Model1.Entities.Regen()
        Model1.Refresh()
        ' The near and far planes are adjusted after adding geometry so the new entities are not
        ' clipped.
        Model1.AdjustNearAndFarPlanes()
    End Sub
    Private Sub Model1DoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Model1.DoubleClick
        Dim btn As devDept.Eyeshot.Control.ToolBarButton
        Dim rect As System.Drawing.Rectangle = Model1.ActiveViewport.ViewCubeIcon.GetBounds(Model1.ActiveViewport)

        Dim pos As System.Drawing.Point = New System.Drawing.Point(rect.X, rect.Y)
        pos = Model1.PointToScreen(pos)
        rect.X = pos.X
        rect.Y = pos.Y
        ' Double-clicks over the view cube or a toolbar button are ignored; both rectangles are
        ' converted to screen coordinates and compared with strict inequalities, so their edges do
        ' not count.
        If Windows.Forms.Cursor.Position.X > rect.Left And Windows.Forms.Cursor.Position.X < rect.Right _
            And Windows.Forms.Cursor.Position.Y > rect.Top And Windows.Forms.Cursor.Position.Y < rect.Bottom Then
            Exit Sub
        End If

        For Each btn In Model1.ActiveViewport.ToolBar.Buttons
            rect = btn.Rectangle
            pos = New System.Drawing.Point(rect.X, rect.Y)
            pos = Model1.PointToScreen(pos)
            rect.X = pos.X
            rect.Y = pos.Y
            If Windows.Forms.Cursor.Position.X > rect.Left And Windows.Forms.Cursor.Position.X < rect.Right _
                And Windows.Forms.Cursor.Position.Y > rect.Top And Windows.Forms.Cursor.Position.Y < rect.Bottom Then
                Exit Sub
            End If
        Next

        ' Marking works only when the Marking setting holds the exact text "True".
        If g_RegData.Marking <> "True" Then
            Exit Sub
        End If

        Dim loc As New Point3D
        loc = Model1.ScreenToWorld(e.Location)

        If e.Button = Windows.Forms.MouseButtons.Left Then

            Dim result As Boolean = False
            If loc Is Nothing Then

                ' In empty space, the position comes from block references whose
                ' underscore-separated name matches the tested fields. EntityData fields 13, 15
                ' and 14 give X, Y and Z, and the last match wins. With no match, the default
                ' Point3D is used.
                Dim Out As New Point3D
                Dim us As New Point3D
                For Each bl As Block In Model1.Blocks
                    For Each ent As Entity In bl.Entities
                        If TypeOf ent Is BlockReference Then
                            Dim br As BlockReference = ent
                            If br.BlockName.Contains("_") Then
                                Dim BNam() As String = br.BlockName.Split("_")
                                Dim ent_dat() As String = ent.EntityData.ToString.Split(",")
                                ' The name needs at least four underscore-separated parts, and its
                                ' fourth part is compared against the listed numbers.
                                If BNam(3) = 31 OrElse BNam(3) = 34 OrElse BNam(3) = 35 OrElse BNam(3) = 36 Then
                                    If BNam(1) = "0" Then
                                        If CDbl(ent_dat(20)) = g_ToolNo(0) Then
                                            Out.X = ent.EntityData.ToString.Split(",")(13)
                                            Out.Y = ent.EntityData.ToString.Split(",")(15)
                                            Out.Z = ent.EntityData.ToString.Split(",")(14)
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    Next
                Next
                us = New Point3D(Out.X, Out.Y, Out.Z)
                ' A mark is created only when MarkIsSame reports no equal existing mark.
                result = MarkIsSame(us)
                If Not result Then
                    MarkCreate(us)
                End If
            Else
                ' Over geometry, an existing mark under the cursor is selected; otherwise a mark
                ' is created at the point the last SnappingVertex call stored.
                result = MarkOrNot(e.Location)
                If result Then
                    MarkSelect(e.Location)
                Else
                    MarkCreate(m_SnapPoint)
                End If

            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right double-click removes the mark under the cursor and sets m_NowMarkDeleting.
            MarkRemove(e.Location)
            m_NowMarkDeleting = True
        End If
    End Sub
End Class
