' Builds a fresh robot-and-work model in the Eyeshot viewport, exports Mesh and Brep entities as
' one STL file each, and handles viewport mouse clicks, the help menu, a one-shot timer and form
' closing for frmMake. CreateNewRobo clears the previous model, tree and temporary folder, then
' adds one block reference for the robot and one for the work. If a torch name is given, it
' attaches the torch and selects the returned entity in the assembly tree. ExportSTLEntity and
' ExportSTLBlock share the same flow: pick a folder, then write each qualifying entity with a
' running "#n" prefix while frmProgress shows the progress. MouseDown stores the cursor position
' so MouseUp can tell a click from a drag.
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports Bridavel.mdlGlobal
Imports Bridavel.WindowsApplication1
Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ツールの選択
    ''' </summary>
    ''' <returns></returns>
    Private Function SelectTorch() As String
        'ツールの種類を設定し、ツールを取得
        frmTool.Instance.m_ToolType = enToolKind.WeldTorch
        ' m_ToolType is set on the shared frmTool instance before the list is fetched, so the tool
        ' kind is in place when the selectable torches are gathered.
        Dim vTorchList As List(Of String) = frmTool.Instance.GetSelectableTorches(enToolKind.WeldTorch)
        'ツールの選択
        Dim vDialog As New frmComboBoxDialog
        vDialog.Caption = My.Resources.ResourceManager.GetString("FF_Make_239")
        vDialog.Title = My.Resources.ResourceManager.GetString("FF_Make_240")
        vDialog.Selection = vTorchList.ToArray
        ' The first torch is preselected; with an empty list nothing is preselected, and the
        ' caller gets "" back unless the dialog supplies text.
        vDialog.SelectedText = If(vTorchList.Count > 0, vTorchList(0), "")

        ' The dialog was created before this block, but Using still disposes it on every exit
        ' path, including the early Return.
        Using vDialog
            Dim vResult As DialogResult = vDialog.ShowDialog
            If vResult = Windows.Forms.DialogResult.OK Then
                Return vDialog.SelectedText
            End If
        End Using
        ' Cancel or any result other than OK yields "", which CreateNewRobo treats as "no torch".
        Return ""
    End Function

    ''' <summary>
    ''' ロボットと溶接ベースの部品を画面上に置く
    ''' また、ロボット(ロボットガン)のみの設定の場合はそれも実施する
    ''' </summary>
    ''' <param name="torch"> Optional トーチ名</param>
    Public Sub CreateNewRobo(Optional torch As String = "")
        Dim iniModel As Entity = Nothing
        ' An empty torch name means a plain robot-and-work setup; any other value turns on the
        ' torch-work mode that later picks different entity data for the robot reference.
        m_IsTorchWorkCheck = If(torch = "", False, True)
        ClearHistory()
        Text = "New Model"
        ''一時ファイルを作成
        Dim vPath As String = My.Application.Info.DirectoryPath & "\TMP"
        ' The TMP folder under the application directory is deleted with its contents and then
        ' recreated, so every new model starts with an empty temporary folder.
        If System.IO.Directory.Exists(vPath) Then
            System.IO.Directory.Delete(vPath, True)
        End If
        If Not System.IO.Directory.Exists(vPath) Then
            System.IO.Directory.CreateDirectory(vPath)
        End If
        m_markList.Clear()
        Model1.Blocks.Clear()
        Model1.Entities.Clear()
        ' Selections are cleared before ClearTree so the tree holds no selected nodes or items
        ' that point at removed entities.
        AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes.Clear()
        AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Clear()
        AssemblyTreeViewEx1.AssemblyTreeView.ClearTree()
        Dim vRobotBlock As New Block(m_RobotBlockName)
        Dim vWorkBlock As New Block(m_WorkBlockName)

        Dim brRobot As New BlockReference(vRobotBlock.Name)
        ' The robot reference takes a different iniEntitydata entry in torch mode than in plain
        ' mode; the work reference always takes the same one.
        If m_IsTorchWorkCheck Then
            brRobot.EntityData = iniEntitydata(37)
        Else
            brRobot.EntityData = iniEntitydata(28)
        End If
        Dim brWork As New BlockReference(vWorkBlock.Name)
        brWork.EntityData = iniEntitydata(29)
        ' The block definitions are added before the references that name them, so each
        ' BlockReference resolves to a block already in Model1.Blocks.
        Model1.Blocks.Add(vRobotBlock)
        Model1.Blocks.Add(vWorkBlock)
        Model1.Entities.Add(brRobot)
        Model1.Entities.Add(brWork)
        '完成品図面の時はトーチの取り付け
        If torch <> "" Then
            ' iniModel stays Nothing when no torch is given, which skips the tree selection step
            ' further down.
            iniModel = AddTorchWorkInitialModel(torch, brRobot, brWork)
        End If
        Model1.Invalidate()
        Model1.Refresh()
        Model1.ActiveViewport.ZoomFit()

        'Treeの作成
        AssemblyTreeViewEx1.Environment = Model1
        ' The tree is filled only after all entities are in place, so torch parts added by
        ' AddTorchWorkInitialModel appear in it too.
        AssemblyTreeViewEx1.AssemblyTreeView.PopulateRecursively(Model1.Entities, Nothing)
        AssemblyTreeViewEx1.InitializeContextMenu()

        'Treeの展開
        AssemblyTreeViewEx1.AssemblyTreeView.ExpandAll()
        ' At least one node exists here because two block references were just added to
        ' Model1.Entities.
        AssemblyTreeViewEx1.AssemblyTreeView.Nodes(0).EnsureVisible()

        'Treeの選択
        If Not iniModel Is Nothing Then
            Model1.Entities.ClearSelection()
            AssemblyTreeViewEx1.AssemblyTreeView.ClearTreeSelection()
            Dim vNode As TreeNode
            ' SelectParts returns True once it has selected the node for iniModel, and the loop
            ' stops at the first top-level node that holds it.
            For Each vNode In AssemblyTreeViewEx1.AssemblyTreeView.Nodes
                If SelectParts(vNode, iniModel) Then Exit For
            Next
            ChangeLayer()
        End If
        DisplayXYZGrids()
        dg.Rows.Clear()
    End Sub

    ''' <summary>
    ''' レイヤー名とMeshモデル名でSTLファイル出力
    ''' </summary>
    ''' <param name="targetEntityList">出力対象のEntityList</param>
    Private Sub ExportSTLEntity(targetEntityList As EntityList)
        If targetEntityList Is Nothing Then Exit Sub
        If targetEntityList.Count = 0 Then Exit Sub
        Dim vFolder As String = ""
        ' An OpenFileDialog stands in for a folder picker: with CheckFileExists off, the user can
        ' confirm the dummy name "Folder" in any existing directory, and only the directory part
        ' of the result is kept.
        Using Dialog As New OpenFileDialog
            Dialog.Title = ""
            Dialog.DefaultExt = ""
            Dialog.AddExtension = False
            Dialog.FileName = "Folder" ' name doesn't matter
            ' The dialog opens in the directory of the path currently shown in frmControl's
            ' ComboBox1.
            Dialog.InitialDirectory = IO.Path.GetDirectoryName(frmControl.Instance.ComboBox1.Text)
            Dialog.CheckFileExists = False
            Dialog.CheckPathExists = True
            Dialog.Multiselect = False
            Dialog.Filter = My.Resources.ResourceManager.GetString("FF_Make_241")

            Dim vResult As DialogResult = Dialog.ShowDialog()
            If vResult = Windows.Forms.DialogResult.OK Then
                vFolder = IO.Path.GetDirectoryName(Dialog.FileName)
            Else
                Exit Sub
            End If
        End Using

        Dim blocks As BlockKeyedCollection = New BlockKeyedCollection(Model1.Blocks)
        Dim layer As LayerKeyedCollection = New LayerKeyedCollection(Model1.Layers)
        Dim vCount = 1
        For vIndex = 0 To targetEntityList.Count - 1
            ' Only Mesh and Brep entities whose EntityData text contains a comma are exported; all
            ' other entities are skipped and do not advance the file counter.
            If TypeOf targetEntityList(vIndex) Is Mesh _
            Or TypeOf targetEntityList(vIndex) Is Brep Then
                If targetEntityList(vIndex).EntityData.ToString.Contains(",") Then
                    Dim vChangeVisible As Boolean = False
                    ' A hidden entity is made visible for the write and hidden again right after
                    ' it, so the model's visibility is the same once the loop ends.
                    If targetEntityList(vIndex).Visible = False Then
                        targetEntityList(vIndex).Visible = True
                        vChangeVisible = True
                    End If
                    ' The EntityData text must split into at least 20 comma-separated fields,
                    ' because field 1 gives the layer part and field 19 the mesh part of the file
                    ' name.
                    Dim vIdString() As String = targetEntityList(vIndex).EntityData.ToString.Split(CChar(","))
                    Dim vLayerName As String = vIdString(1)
                    Dim vMeshName As String = vIdString(19)
                    ' vCount counts only exported files, so with three qualifying entities the
                    ' names run "#1 …", "#2 …", "#3 …" even when skipped entities lie between
                    ' them.
                    Dim vFilename As String = "#" & vCount.ToString & " " & vMeshName & " " & vLayerName & ".stl"

                    '進捗状況の表示
                    Dim vStep As Integer = CType(CDbl((vIndex / targetEntityList.Count) * 100), Integer)
                    frmProgress.Instance.Show()
                    RefreshProgressBar(vFilename, vStep)
                    '取込み対象ファイルの設定
                    Dim vExportFileName As String = vFolder & "\" & vFilename
                    Dim vWriteList = New EntityList()
                    vWriteList.Add(targetEntityList(vIndex))
                    ' Each file gets a list holding just this one entity, together with the
                    ' model's full layer and block collections.
                    Dim writeParams As WriteParams = New WriteParams(vWriteList, layer, blocks, False)
                    Dim vSTL As WriteSTL = New WriteSTL(writeParams, vExportFileName, True)
                    vSTL.DoWork()
                    vCount = vCount + 1
                    If vChangeVisible Then targetEntityList(vIndex).Visible = False
                End If
            End If
        Next vIndex
        ' The bar is set to 100 and the progress form is hidden once all entities are written.
        RefreshProgressBar("", 100)
        frmProgress.Instance.Visible = False
    End Sub

    ''' <summary>
    ''' Blocke内のMeshを出力する
    ''' </summary>
    ''' <param name="targetBlock"></param>
    Private Sub ExportSTLBlock(targetBlock As Block)
        If targetBlock Is Nothing Then Exit Sub
        Dim vFolder As String = ""
        Using Dialog As New OpenFileDialog
            Dialog.Title = ""
            Dialog.DefaultExt = ""
            Dialog.AddExtension = False
            Dialog.FileName = "Folder" ' name doesn't matter
            Dialog.InitialDirectory = IO.Path.GetDirectoryName(frmControl.Instance.ComboBox1.Text)
            Dialog.CheckFileExists = False
            Dialog.CheckPathExists = True
            Dialog.Multiselect = False
            Dialog.Filter = My.Resources.ResourceManager.GetString("FF_Make_241")

            Dim vResult As DialogResult = Dialog.ShowDialog()
            If vResult = Windows.Forms.DialogResult.OK Then
                vFolder = IO.Path.GetDirectoryName(Dialog.FileName)
            Else
                Exit Sub
            End If
        End Using

        ' GetChildMain is called with True and returns the blocks to scan; the result replaces the
        ' shared m_recursiveList, which is cleared again at the end of the method.
        m_recursiveList.Clear()
        m_recursiveList = GetChildMain(targetBlock, True)
        If m_recursiveList Is Nothing Then Exit Sub
        If m_recursiveList.Count = 0 Then Exit Sub
        Dim blocks As BlockKeyedCollection = New BlockKeyedCollection(Model1.Blocks)
        Dim layer As LayerKeyedCollection = New LayerKeyedCollection(Model1.Layers)
        Dim vCount = 1
        For vIndex = 0 To m_recursiveList.Count - 1
            ' Entities are taken from each collected block's own entity list, so one block can
            ' produce several files while vCount keeps running across blocks.
            For Each ele In m_recursiveList(vIndex).Entities
                If TypeOf ele Is Mesh _
                Or TypeOf ele Is Brep Then
                    If ele.EntityData.ToString.Contains(",") Then
                        Dim vChangeVisible As Boolean = False
                        If ele.Visible = False Then
                            ele.Visible = True
                            vChangeVisible = True
                        End If
                        Dim vIdString() As String = ele.EntityData.ToString.Split(CChar(","))
                        Dim vLayerName As String = vIdString(1)
                        Dim vMeshName As String = vIdString(19)
                        Dim vFilename As String = "#" & vCount.ToString & " " & vMeshName & " " & vLayerName & ".stl"

                        '進捗状況の表示
                        Dim vStep As Integer = CType(CDbl((vIndex / m_recursiveList.Count) * 100), Integer)
                        frmProgress.Instance.Show()
                        RefreshProgressBar(vFilename, vStep)
                        '取込み対象ファイルの設定
                        Dim vExportFileName As String = vFolder & "\" & vFilename
                        Dim vWriteList = New EntityList()
                        vWriteList.Add(ele)
                        Dim writeParams As WriteParams = New WriteParams(vWriteList, layer, blocks, False)
                        Dim vSTL As WriteSTL = New WriteSTL(writeParams, vExportFileName, True)
                        vSTL.DoWork()
                        vCount = vCount + 1
                        If vChangeVisible Then ele.Visible = False
                    End If
                End If
            Next
        Next vIndex
        RefreshProgressBar("", 100)
        frmProgress.Instance.Visible = False
        m_recursiveList.Clear()
    End Sub


    ''' <summary>
    ''' ヘルプの表示
    ''' </summary>
    Private Sub SubHelp_Click(sender As Object, e As EventArgs) Handles _mnSubHelp_0.Click, _mnSubHelp_1.Click
        If sender Is _mnSubHelp_0 Then
            ' The PDF is looked up relative to the current working directory and opened with the
            ' program associated with its type; if the file is missing, nothing happens.
            If System.IO.File.Exists("help-JP.pdf") Then
                System.Diagnostics.Process.Start("help-JP.pdf")
            End If
        End If

    End Sub

    ''' <summary>
    ''' マウスダウン時点のカーソル位置を記憶する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Model1_MouseDown(sender As Object, e As MouseEventArgs) Handles Model1.MouseDown
        ' This position is compared in MouseUp to tell a click from a drag.
        m_PositionWhenMouseDown.X = e.X
        m_PositionWhenMouseDown.Y = e.Y
    End Sub

    ''' <summary>
    ''' マウスボタンを離した時点の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Model1_MouseUp(sender As Object, e As MouseEventArgs) Handles Model1.MouseUp
        For Each vBtn As devDept.Eyeshot.Control.ToolBarButton In Model1.ActiveViewport.ToolBar.Buttons
            Dim vRect As Drawing.Rectangle = vBtn.Rectangle
            ' Button rectangles are in viewport coordinates and Cursor.Position is in screen
            ' coordinates, so the rectangle's corner is converted to screen coordinates before the
            ' test.
            Dim vLT As New Drawing.Point(vRect.X, vRect.Y)
            vLT = Model1.PointToScreen(vLT)
            vRect.X = vLT.X
            vRect.Y = vLT.Y
            ' The strict comparisons leave out the button's border pixels; a hit on the ZoomFit
            ' button zooms and ends the handler before any other processing.
            If (Windows.Forms.Cursor.Position.X > vRect.Left) And (Windows.Forms.Cursor.Position.X < vRect.Right) _
            And (Windows.Forms.Cursor.Position.Y > vRect.Top) And (Windows.Forms.Cursor.Position.Y < vRect.Bottom) Then
                If vBtn.Name = "ZoomFit" Then
                    Model1.ZoomFit()
                    Exit Sub
                End If

            End If

        Next

        '出会い点がある場合は削除
        If MarkOrNot(e.Location) = True Then
            If m_PositionWhenMouseDown.X = e.X And m_PositionWhenMouseDown.Y = e.Y Then
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    _ContextMenu2.Show(MousePosition)
                End If
            End If
            Exit Sub
        End If

        '出会い点削除中の場合は回転操作(左トレース)抑止
        If m_NowMarkDeleting Then
            m_NowMarkDeleting = False
            Exit Sub
        End If

        ' A right button released at the same position where it was pressed counts as a click and
        ' opens the general context menu; a drag opens nothing.
        If m_PositionWhenMouseDown.X = e.X And m_PositionWhenMouseDown.Y = e.Y Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                _ContextMenu.Show(MousePosition)
            End If
        End If

        ' Every other path ends here, setting the viewport back to visible-pick selection at
        ' normal zoom speed.
        Model1.ActionMode = actionType.SelectVisibleByPick
        Model1.Zoom.Speed = 1
    End Sub


    Private Sub renderloop()
        Dim stopwatch As New Stopwatch
        Dim totaltime As New Stopwatch
        stopwatch.Start()
        totaltime.Start()
    End Sub


    ''' <summary>
    ''' Timerを停止する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer turns itself off on its first tick, so it fires only once each time it is
        ' enabled.
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' フォームを閉じる時のリソースの開放等を行う
    ''' </summary>
    Private Sub CloseWindows() Handles Me.Closed
        'リソースの開放に使用する
        m_EndFlg = True
    End Sub

End Class
