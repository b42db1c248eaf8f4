' Builds the editing grid's combo-box columns and layout, handles closing of the form, and loads a
' TCH zip into the Eyeshot model. Each SetCombo method swaps an existing grid column, found by a
' header name read from resources, for a new combo-box column at a fixed index, and fills its
' items from a numbered run of resource keys. SetGridForm then styles columns purely by index, so
' it must run after those swaps. ShowParts clears the model, copies the zip into TMP2, extracts it
' into the application folder, and reads TMP\model1.eye plus its INI settings. It then rebuilds
' the assembly tree and can select a given entity through the recursive SelectParts and
' IsSameEntity search.
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators

Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the column whose name comes from resource FF_Make_133 with a combo column at index
    ''' 3 holding eight items. The loop builds keys by zero-padding: i = 0 gives "FF_Make_150" and i
    ''' = 7 gives "FF_Make_157".
    ''' </summary>
    Private Sub SetComboKind()        'Whole

        Dim Grid_Coordinate As String          '座標
        Dim Grid_Tool As String             'ツール
        Dim Grid_Nantei As String          '軸方向
        Dim Grid_Axis As String          '軸

        Grid_Coordinate = My.Resources.ResourceManager.GetString("FF_Make_133")  ' 座標
        Dim c1 As New DataGridViewComboBoxColumn()  '座標
        For i = 0 To 7
            Grid_Tool = "FF_Make_" + (150 + i).ToString("000")  'ツール01～08番
            c1.Items.Add(My.Resources.ResourceManager.GetString(Grid_Tool))
        Next

        ' Columns are removed by name, so the grid must already contain a column named exactly as
        ' the resource string. The new column takes the same index and name, so code that refers
        ' to it either way keeps working.
        dg.Columns.Remove(Grid_Coordinate)
        dg.Columns.Insert(3, c1)
        c1.Name = Grid_Coordinate
        ' The drop-down button is drawn only in the current cell; other cells of the column show
        ' plain text.
        c1.DisplayStyleForCurrentCellOnly = True

    End Sub

    ''' <summary>
    ''' Builds the column at index 4: a leading "-" entry, then 30 items from keys FF_Make_160
    ''' through FF_Make_189, for 31 entries in all.
    ''' </summary>
    Private Sub SetComboAxis()        'Whole
        Dim Grid_wait As String          '待機
        Dim Grid_Tool As String             'ツール
        Dim Grid_Nantei As String          '軸方向
        Dim Grid_axis As String          '軸

        Grid_axis = My.Resources.ResourceManager.GetString("FF_Make_134")  ' 軸
        Dim c2 As New DataGridViewComboBoxColumn()  '軸
        c2.Items.Add("-")
        For i = 0 To 29
            Grid_Tool = "FF_Make_" + (160 + i).ToString("000")
            c2.Items.Add(My.Resources.ResourceManager.GetString(Grid_Tool))
        Next
        dg.Columns.Remove(Grid_axis)
        dg.Columns.Insert(4, c2)
        c2.Name = Grid_axis
        c2.DisplayStyleForCurrentCellOnly = True
    End Sub

    ''' <summary>
    ''' Builds the column at index 5: a leading "-" entry, then four items from keys FF_Make_190
    ''' through FF_Make_193.
    ''' </summary>
    Private Sub SetComboCtrl()        'Whole

        Dim Grid_Ctrl As String          '制御軸
        Dim Grid_Tool As String             'ツール
        Dim Grid_axis As String          '軸

        Grid_Ctrl = My.Resources.ResourceManager.GetString("FF_Make_135")  ' 制御軸
        Dim c2 As New DataGridViewComboBoxColumn()  '制御軸
        c2.Items.Add("-")
        For i = 0 To 3
            Grid_Tool = "FF_Make_" + (190 + i).ToString("000")

            c2.Items.Add(My.Resources.ResourceManager.GetString(Grid_Tool))
        Next
        dg.Columns.Remove(Grid_Ctrl)

        dg.Columns.Insert(5, c2)

        c2.Name = Grid_Ctrl
        c2.DisplayStyleForCurrentCellOnly = True

    End Sub

    ''' <summary>
    ''' Builds the column at index 12 from only two items, keys FF_Make_195 and FF_Make_196. Unlike
    ''' the axis columns, it has no "-" entry.
    ''' </summary>
    Private Sub SetComboClsn()        'Whole

        Dim Grid_Clsn As String        '衝突
        Dim Grid_Tool As String             'ツール(クラッシュBOXファイル名)

        Grid_Clsn = My.Resources.ResourceManager.GetString("FF_Make_142")  '衝突
        Dim c1 As New DataGridViewComboBoxColumn()  '座標
        For i = 0 To 1
            '特殊処理
            Grid_Tool = "FF_Make_" + (195 + i).ToString("000")  'ツール01～

            c1.Items.Add(My.Resources.ResourceManager.GetString(Grid_Tool))
        Next
        dg.Columns.Remove(Grid_Clsn)
        dg.Columns.Insert(12, c1)
        c1.Name = Grid_Clsn
        c1.DisplayStyleForCurrentCellOnly = True
    End Sub

    ''' <summary>
    ''' Fills the column at index 14 with ten text items, "0.1" through "1.0". Because the items are
    ''' strings, cell values must match these exact texts.
    ''' </summary>
    Private Sub SetComboAlpha()        '"Alpha値選択用

        Dim Grid_Alpha As String      'Alpha

        Dim alpha As Double

        Grid_Alpha = My.Resources.ResourceManager.GetString("FF_Make_144")  'Alpha
        Dim c1 As New DataGridViewComboBoxColumn()  'Alpha

        alpha = 0.1
        For i = 0 To 9
            ' The "0.0" format hides the error that builds up from repeatedly adding 0.1. For
            ' example, the third value is 0.30000000000000004 but is listed as "0.3".
            c1.Items.Add(alpha.ToString("0.0"))
            alpha += 0.1
        Next

        dg.Columns.Remove(Grid_Alpha)
        dg.Columns.Insert(14, c1)
        c1.Name = Grid_Alpha
        c1.DisplayStyleForCurrentCellOnly = True
    End Sub

    ''' <summary>
    ''' Builds the column at index 15 from eight items, keys FF_Make_200 through FF_Make_207, under
    ''' the name from resource FF_Make_145.
    ''' </summary>
    Private Sub SetComboLayer()        'Whole

        Dim Grid_Layer As String        'レイアー
        Dim Grid_lay_nam As String        '実態ファイル

        Grid_Layer = My.Resources.ResourceManager.GetString("FF_Make_145")  '色
        Dim c1 As New DataGridViewComboBoxColumn()  '座標
        For i = 0 To 7
            Grid_lay_nam = "FF_Make_" + (200 + i).ToString("000")  '8ゲイガタのクラッシュボックス
            c1.Items.Add(My.Resources.ResourceManager.GetString(Grid_lay_nam))
        Next
        dg.Columns.Remove(Grid_Layer)
        dg.Columns.Insert(15, c1)
        c1.Name = Grid_Layer
        c1.DisplayStyleForCurrentCellOnly = True
    End Sub

    ''' <summary>
    ''' Applies widths, alignment and number formats by column position. Each SetCombo method
    ''' inserts a new column object, which discards any style set on the old one, so this method
    ''' must run after all of them.
    ''' </summary>
    Private Sub SetGridForm()        'Whole

        Dim pnt As Point

        '表示不能
        dg.Columns(13).ReadOnly = True
        '数値書式設定
        dg.Columns(6).DefaultCellStyle.Format = "N3"
        ' "N3" applies only to numeric cell values: 1234.5 shows as "1,234.500", with the
        ' separators set by the current culture. String values are shown unchanged.
        dg.Columns(7).DefaultCellStyle.Format = "N3"
        dg.Columns(8).DefaultCellStyle.Format = "N3"
        dg.Columns(9).DefaultCellStyle.Format = "N3"
        dg.Columns(10).DefaultCellStyle.Format = "N3"
        dg.Columns(11).DefaultCellStyle.Format = "N3"

        'header の配置
        dg.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  '実態ファイルＮＯ
        dg.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  '座標
        dg.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  '軸
        dg.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  '制御軸
        dg.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        dg.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  'Alpha
        dg.Columns(15).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  'レイヤー

        'cellの配置
        'データグリッド列の幅

        dg.Columns(0).Width = 36     '実態ファイルＮＯ
        dg.Columns(2).Width = 133    '実態ファイル名
        dg.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft  '実態ファイル名
        dg.Columns(3).Width = 93    '座標
        dg.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft  '座標
        dg.Columns(4).Width = 83    '軸
        dg.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft  '軸
        dg.Columns(5).Width = 53    '制御軸
        dg.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft  '制御軸
        dg.Columns(6).Width = 66
        dg.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(7).Width = 66
        dg.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(8).Width = 66
        dg.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(9).Width = 66
        dg.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(10).Width = 66
        dg.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(11).Width = 66
        dg.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(12).Width = 66    '衝突
        dg.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight  '衝突
        dg.Columns(13).Width = 66
        dg.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(14).Width = 73    'Alpha
        dg.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft   'Alpha
        dg.Columns(15).Width = 100    'レイヤー
        dg.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft   'レイヤー

        ' Freezing a column also freezes every column to its left, so columns 0 to 2 stay in view
        ' while the rest scroll horizontally.
        dg.Columns(2).Frozen = True

    End Sub

    ''' <summary>
    ''' フォーム終了処理
    ''' </summary>
    Private Sub FrmMake_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The edited model is repackaged only when both TMP\model1.eye and TMP\model2.eye exist.
        ' If either file is missing, bEdit stays True and ReZipCreate is not called.
        If g_ModelPath.bEdit Then

            Dim bTmp As Boolean = True
            Dim StartPath As String = My.Application.Info.DirectoryPath
            StartPath = Path.Combine(StartPath, "TMP")
            For i As Integer = 1 To 2
                Dim strModelName As String = String.Format("{0}\model{1}.eye", StartPath, i)
                If Not File.Exists(strModelName) Then
                    bTmp = False
                    Exit For
                End If
            Next i
            If bTmp Then
                frmProgress.Instance.Label1.Text = My.Resources.ResourceManager.GetString("FF_Make_236")   'Tchファイルの後始末
                frmProgress.Instance.ProgressBar1.Value = 0
                frmProgress.Instance.Show(Me)
                ' Lets the progress window paint before the blocking ReZipCreate call runs on the
                ' UI thread.
                Application.DoEvents()

                frmRbtWorkCnv.Instance.ReZipCreate("")

                frmProgress.Instance.Close()
                g_ModelPath.bEdit = False
            End If
        End If

        ' Yes saves through SaveTCH, and a failed save cancels the close. No closes without
        ' saving. Cancel keeps the form open. The repackaging above has already happened in every
        ' case.
        If UnderEdit Then
            Dim result As DialogResult = MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Make_237") _
                                                         , "", _
                         MessageBoxButtons.YesNoCancel, _
                         MessageBoxIcon.Exclamation, _
                         MessageBoxDefaultButton.Button1)
            If result = Windows.Forms.DialogResult.Yes Then
                Dim bRet As Boolean = SaveTCH("", False)
                If bRet = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            ElseIf result = Windows.Forms.DialogResult.No Then
            ElseIf result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Before closing, the viewer window is restored if it is visible; otherwise the control
        ' window is shown again.
        If frmView.Instance.Visible Then
            frmView.Instance.WindowState = FormWindowState.Normal
        Else
            frmControl.Instance.Show()
        End If
        ClosePicture()

        Dim filePath As String = Application.StartupPath
        Dim backupFolder As String = filePath + "\Editbackup\"
        ' Deletes every file directly inside Editbackup and leaves subfolders alone. A file that
        ' fails to delete is skipped, so it cannot block the close.
        If Directory.Exists(backupFolder) Then
            Dim fileCount() As String = Directory.GetFiles(backupFolder)
            For Each fileName As String In fileCount
                Try
                    File.Delete(fileName)
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Disposes each picture-box image to free its GDI resources, then clears the reference so
    ''' nothing draws a disposed image. This covers both this form's box and frmPicture's.
    ''' </summary>
    Private Sub ClosePicture()
        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If

        If frmPicture.Instance.PictureBox1.Image IsNot Nothing Then
            frmPicture.Instance.PictureBox1.Image.Dispose()
            frmPicture.Instance.PictureBox1.Image = Nothing
        End If

    End Sub

    ''' <summary>
    ''' TCHZipから該当するeyeファイルの展開、GLへ転送
    ''' </summary>
    ''' <param name="TchZip">TCHファイルのファイルPath</param>
    ''' <param name="selEntity"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowParts(ByVal TchZip As String, Optional ByVal selEntity As Entity = Nothing) As Boolean
        ' Base error text; each failure path below appends the path involved, shows the message,
        ' closes the form and returns False.
        Dim strMsg As String = My.Resources.ResourceManager.GetString("FF_View_06")  'ファイルのオープンに失敗しました。

        '編集中のモデルをすべて削除
        Model1.Blocks.Clear()
        ' Blocks are cleared together with entities so the loaded file's block definitions do not
        ' clash with names left from the previous model.
        Model1.Entities.Clear()

        Me.Show()
        Me.Text = TchZip

        Dim StartPath As String = My.Application.Info.DirectoryPath
        Dim strTmpDir As String = Path.Combine(StartPath, "TMP")

        ' TMP is removed before extraction. ExtractToDirectory throws on files that already exist,
        ' and stale files from an earlier TCH would otherwise remain.
        Try
            If clsCommFunc.DirExist(strTmpDir) Then
                Directory.Delete(strTmpDir, True)
            End If
        Catch ex As Exception
            strMsg &= ControlChars.NewLine & strTmpDir
            frmMsgBox.Instance.Disp(strMsg, MsgBoxStyle.Critical, "", False)
            Me.Close()
            Return (False)
        End Try

        g_ModelPath.ZipPath = TchZip        'Tchファイル設定

        '前回分tmp2の削除
        Dim strDELTMP2 As String = My.Application.Info.DirectoryPath & "\TMP2"
        If Directory.Exists(strDELTMP2) Then
            ' File attributes under TMP2 are reset before the recursive delete, since
            ' Directory.Delete throws on read-only files.
            UserUtility.SetDirectoryAttributesNormal(strDELTMP2, True)
            Directory.Delete(strDELTMP2, True)
        End If
        Directory.CreateDirectory(strDELTMP2)

        ' The zip is extracted from a working copy in TMP2, not from the user's TCH file.
        Dim strWkPath As String = strDELTMP2 & "\" & System.IO.Path.GetFileName(TchZip)

        '"\TMP2"にコピー
        File.Copy(TchZip, strWkPath, True)

        Try
            ' Extracts into the application folder itself, not into TMP. The entries must
            ' therefore carry their own TMP\ paths for model1.eye to be found. Entry names are
            ' decoded as Shift_JIS.
            System.IO.Compression.ZipFile.ExtractToDirectory(strWkPath, StartPath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            strMsg &= ControlChars.NewLine & TchZip
            frmMsgBox.Instance.Disp(strMsg, MsgBoxStyle.Critical, "", False)
            Me.Close()
            Return (False)
        End Try

        '① GLへロードするeyeファイルの設定
        'eyeファイル名は"model1.eye"固定
        Dim strFname As String = Path.Combine(StartPath, "TMP")
        strFname = Path.Combine(strFname, "model1.eye")
        ' Reads geometry with its tessellation. DoWork runs the reader synchronously, and AddTo
        ' then moves its blocks and entities into Model1.
        Dim Read1 As ReadFile = New ReadFile(strFname, devDept.Serialization.contentType.GeometryAndTessellation)

        Model1.DoWork(Read1)
        Read1.AddTo(Model1, Nothing)
        MarkLoad()

        'ZipファイルからG.L.へロード
        Dim fName As String = My.Application.Info.DirectoryPath & "\TMP\model1.INI"
        ' If the zip holds no model1.INI, the defaults from defbridavel.ini are loaded and written
        ' out as TMP\model1.INI, so the file exists from then on.
        If File.Exists(fName) Then
            g_RegData.ReadRobotReg(fName)       '実験装置情報Read
        Else
            g_RegData.ReadAllReg(My.Application.Info.DirectoryPath & "\defbridavel.ini") 'デフォルトのINIファイルをロード
            g_RegData.WriteRobotReg(fName)      'eyeモデルファイル名の設定ファイル（model1.ini）としてセーブ
        End If
        ' Invalidate, ZoomFit and Refresh redraw the newly loaded entities and fit the view to
        ' their extents.
        Model1.Invalidate()
        Model1.ActiveViewport.ZoomFit()
        Model1.Refresh()

        MarkIni(Model1, m_markList, False)
        DisplayXYZGrids()
        AssemblyTreeViewEx1.Environment = Model1
        ' The tree is built from the freshly loaded entities, so it must follow the file load.
        ' Nodes(0) is the first root after population.
        AssemblyTreeViewEx1.AssemblyTreeView.PopulateRecursively(Model1.Entities, Nothing)
        AssemblyTreeViewEx1.InitializeContextMenu()
        AssemblyTreeViewEx1.AssemblyTreeView.ExpandAll()
        AssemblyTreeViewEx1.AssemblyTreeView.Nodes(0).EnsureVisible()

        frmControl.Instance.Enabled = True
        frmControl.Instance.Hide()


        ChangeFlg = True
        SetPerspective()

        ' When a target entity is passed, the roots are searched in order, and the search stops at
        ' the first subtree that selects a match.
        If Not selEntity Is Nothing Then
            For Each Parents As TreeNode In AssemblyTreeViewEx1.AssemblyTreeView.Nodes
                If Me.SelectParts(Parents, selEntity) Then
                    Exit For
                End If
            Next
        End If

        'ロボットブロック
        m_IsTorchWorkCheck = False
        Dim robot As BlockReference = FindBlock(m_RobotBlockName, Model1)
        If Not robot Is Nothing Then
            Dim arr As String()
            arr = robot.EntityData.split(",")
            ' The robot block's EntityData is split on commas and the fourth field is tested. For
            ' example, "a,b,c,37" gives arr(3) = "37", which sets the torch-work flag. Data with
            ' fewer than four fields leaves the flag False.
            If arr.Length > 3 Then
                If arr(3) = 37 Then
                    'トーチワーク
                    m_IsTorchWorkCheck = True
                End If
            End If
        End If

        ChangeLayer()

        ' Each viewport's camera is reset after the load, so no view keeps the position from the
        ' previous model.
        For i = 0 To Model1.Viewports.Count - 1
            UserUtility.iniCamPosition(Model1.Viewports(i))
        Next

        Return (True)
    End Function
    ''' <summary>
    ''' Searches the tree depth-first, checking the node itself before its children. On a match it
    ''' marks the entity selected, updates the grid, adds it to the tree selection and syncs the
    ''' screen. Returning True stops the search at the first match.
    ''' </summary>
    Private Function SelectParts(ByVal node As System.Windows.Forms.TreeNode, ByVal target As Entity) As Boolean
        If Not node.Tag Is Nothing Then
            ' Tag is read late-bound: any tagged node must expose Entity and Parents members.
            ' Nodes with no tag are never matched, but their children are still searched.
            Dim nodeEntity As Entity = node.Tag.Entity
            If IsSameEntity(target, nodeEntity) Then
                Dim blocks As Stack(Of BlockReference) = node.Tag.Parents
                ' The item is built from the node's chain of parent block references, so the same
                ' entity inside different block instances is selected in the right context.
                Dim selectedItem As New devDept.Eyeshot.SelectedItem(blocks, nodeEntity)
                selectedItem.Item.Selected = True
                SetEntityDataToGrid()

                AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Add(selectedItem)
                ' Passes a new stack built from Model1.Parents, so the tree control does not share
                ' Model1's own stack object.
                AssemblyTreeViewEx1.AssemblyTreeView.SynchScreenSelection(New Stack(Of BlockReference)(Model1.Parents))
                Return True
            End If
        End If

        For Each subnode As System.Windows.Forms.TreeNode In node.Nodes
            If SelectParts(subnode, target) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Two entities count as the same when their EntityData strings are equal. For a
    ''' BlockReference, that check alone decides. Any other entity must also have the same vertex
    ''' count, with each vertex equal in order. For example, two lines with the same data but
    ''' swapped endpoints do not match.
    ''' </summary>
    Private Function IsSameEntity(ByVal entity1 As Entity, ByVal entity2 As Entity) As Boolean

        If entity1.EntityData <> entity2.EntityData Then
            Return False
        End If
        If TypeOf entity1 Is BlockReference Then
            Return True
        End If
        If entity1.Vertices.Length <> entity2.Vertices.Length Then
            Return (False)
        Else
            For i As Integer = 0 To entity1.Vertices.Length - 1
                If Not entity1.Vertices(i).Equals(entity2.Vertices(i)) Then
                    Return False
                End If
            Next
            Return (True)
        End If
    End Function

    ''' <summary>
    ''' Block名からEntityデータの取得
    ''' </summary>
    ''' <param name="BlName">BlockReferenceの名前 [IN]</param>
    ''' <param name="Data">EntityDataの名前      [OUT]</param>
    ''' <remarks></remarks>
    Private Sub GetEntData(ByVal BlName As String, ByRef Data As String)

        ' Scans every block's entities for a BlockReference with the given BlockName. Exit For
        ' leaves only the inner loop, so a match in a later block overwrites Data. If nothing
        ' matches, Data keeps the caller's value.
        For Each blk As Block In Model1.Blocks
            For Each ent As Entity In blk.Entities
                If TypeOf (ent) Is BlockReference Then
                    Dim Temp As BlockReference = ent
                    If Temp.BlockName = BlName Then
                        Data = Temp.EntityData
                        Exit For
                    End If
                End If
            Next
        Next

    End Sub
End Class
