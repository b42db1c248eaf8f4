' Builds and localizes the frmMake form before it is shown. The constructor calls
' InitializeComponent first, then configures the Model1 renderer, registers three hidden axis
' lines as temporary entities, creates the grid objects and adds the CAD menu. OnLoad runs later:
' it sets up viewports and mouse buttons, replaces menu, context-menu and label texts with
' resource strings, rebuilds the data grid columns and hooks the assembly tree's mouse and key
' events. The shared Instance property hands out one live form and recreates it once the previous
' one is disposed, and UnderEdit mirrors the unsaved state into a leading "*" in the title. The C_
' constants are copied from menu Tags before the Texts are localized, because the Tags stay the
' same in every language.
Option Explicit On
Option Strict Off

Imports Bridavel.ClassAssy
Imports Bridavel.ClassCtrl
Imports Bridavel.ClassTorch
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Graphics
Imports Bridavel.ClassManufact
Imports ModuleIBB
Imports System.Threading


Partial Public Class frmMake

    Inherits System.Windows.Forms.Form

    '==========================================================
    Dim m_EndFlg As Boolean = False 'Model1のMouseDownで設定。03/13

    '面作成時に選択されたEntity全てをこのリストに保存 02/11 --->
    Dim m_selEntList As List(Of Entity) = New List(Of Entity) 'Cutter操作用のEntリスト
    Dim m_Cutting As Boolean '切断実行中はTrue
    Dim CellEditing As Boolean = False '編集中はTrue
    Dim ChangeFlg As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 6, so it holds seven flags (indices 0 to 6); OnLoad sets every one
    ''' of them to True.
    ''' </summary>
    Dim m_Layer(6) As Boolean
    Dim TmpEnt As New List(Of Entity) 'Lineなどの表示用　ボタン押下するたびにクリア
    Dim m_col As Boolean

    '定数定義 全ての特徴形状

    Dim cross_X As New Line(New Point3D(-5, 0, 0), New Point3D(+5, 0, 0))
    ''' <summary>
    ''' Each axis line is 10 units long and centred on the origin; the constructor styles all three
    ''' and adds them to TempEntities.
    ''' </summary>
    Dim cross_Y As New Line(New Point3D(0, -5, 0), New Point3D(0, +5, 0))
    Dim cross_Z As New Line(New Point3D(0, 0, -5), New Point3D(0, 0, +5))


    ''' <summary>
    ''' These field initializers run when the form is constructed, before the constructor body and
    ''' InitializeComponent, so each name is fixed in the UI culture active at that moment.
    ''' </summary>
    Dim N_TORCHPARTS As String = My.Resources.ResourceManager.GetString("FF_Make_230")
    Dim N_WIREEXT As String = My.Resources.ResourceManager.GetString("FF_Make_231")
    Dim N_WELDLINE As String = My.Resources.ResourceManager.GetString("FF_Make_232")
    Dim N_EDGE As String = My.Resources.ResourceManager.GetString("FF_Make_233")
    Dim N_GROUP As String = My.Resources.ResourceManager.GetString("FF_Make_234")
    Dim N_CUTRESULT As String = My.Resources.ResourceManager.GetString("FF_Make_235")
    Dim N_WELDSOLID As String = My.Resources.ResourceManager.GetString("FF_Make_259")

    ' スナップ
    Dim m_SnapPoint As Point3D = New Point3D(0.0, 0.0, 0.0)
    Dim m_markList As List(Of Joint) = New List(Of Joint)
    ' Grid debug追加 7/24
    Dim m_Grids(5) As Grid
    ''' <summary>
    ''' Starts False for every new form instance.
    ''' </summary>
    Private m_IsTorchWorkCheck As Boolean = False    ' RobotベースをTorch選択した場合のPath等のLine表示用
    ''' <summary>
    ''' Starts as an empty string.
    ''' </summary>
    Private m_HistoryPostfix As String = ""

    ' 複製用[Click event]中にMenuItemの存在を有効にする為
    Private m_OnCtrlKey As Boolean = False

    Private m_BlockDeleted As List(Of Block) = New List(Of Block)
    Private m_BlockDeletedEntityData As List(Of String) = New List(Of String)
    Private m_EntityDeleted As EntityList = New EntityList
    Private m_recursiveList As List(Of Block) = New List(Of Block)
    Private m_ChildrenList As List(Of BlockReference) = New List(Of BlockReference)

    ''' <summary>
    ''' Setting True prefixes the title with "*" only if it does not already contain one, so
    ''' repeated sets never stack asterisks. Setting False removes every "*" in the title, for
    ''' example "*Robot" becomes "Robot".
    ''' </summary>
    Public Property UnderEdit As Boolean
        Get
            Return m_UnderEdit
        End Get
        Set(value As Boolean) '2018 8/30
            If value = True Then
                m_UnderEdit = True
                If Not Text.Contains("*") Then
                    Text = "*" + Text
                End If
            Else
                m_UnderEdit = False
                If Text.Contains("*") Then
                    Text = Text.Replace("*", "")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazily creates the form on first access and again whenever the cached instance has been
    ''' closed and disposed, so callers get one live form.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmMake
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmMake()
            End If
            Return _instance
        End Get
    End Property

    '==========================================================

    Public Sub New()
        ' Field initializers, including the axis lines and resource names, run right after this
        ' base call and before InitializeComponent.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください。
        '
        Model1.Renderer = rendererType.OpenGL 'Rendererモード

        'Rendered FLAT表示では　境界線を表示しない 20180102
        Model1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None

        'Rendering　画面が灰色で四角くなる不具合 03/01_Model1_MouseMove によるものと思われる
        'AdvancedRendering→OpenGL は Direct　と比べ機能が制限されているため　03/01
        Model1.Rendered.PlanarReflections = False

        'シャドウの初期設定 無効 0721
        Model1.Rendered.ShadowMode = shadowType.None
        'VGAクラスでの陰作成は無効に 0729
        Model1.Rendered.RealisticShadowQuality = realisticShadowQualityType.None
        'Model Edgeの線を残す 20220622
        Model1.Rendered.ShowEdges = True

        'Propertyの登録
        Model1.MinimumFramerate = 0

        'IMEモードを無効にする
        Model1.ImeMode = ImeMode.Disable

        'Z軸X軸Y軸表示用
        cross_Z.Color = Color.Black
        ' Colour and line weight are taken from the entity itself rather than its layer, so the
        ' axes stay black and two units wide.
        cross_Z.ColorMethod = colorMethodType.byEntity
        cross_Z.LineWeight = 2
        cross_Z.LineWeightMethod = colorMethodType.byEntity
        ' The axes are not selectable, so picking in the viewport never returns them.
        cross_Z.Selectable = False
        cross_Y.Color = Color.Black
        cross_Y.ColorMethod = colorMethodType.byEntity
        cross_Y.LineWeight = 2
        cross_Y.LineWeightMethod = colorMethodType.byEntity
        cross_Y.Selectable = False
        cross_X.Color = Color.Black
        cross_X.ColorMethod = colorMethodType.byEntity
        cross_X.LineWeight = 2
        cross_X.LineWeightMethod = colorMethodType.byEntity
        cross_X.Selectable = False
        ' All three axes start hidden; they are already in TempEntities, so showing them later
        ' needs only a Visible change.
        cross_X.Visible = False
        cross_Y.Visible = False
        cross_Z.Visible = False

        ' TempEntities are drawn but kept apart from the model's regular entity collection.
        Model1.TempEntities.Add(cross_X)
        Model1.TempEntities.Add(cross_Y)
        Model1.TempEntities.Add(cross_Z)

        ' create new instance for grids  7/27
        Dim num As Integer
        ' m_Grids has upper bound 5, so this creates six Grid objects.
        For num = 0 To m_Grids.Length - 1
            m_Grids(num) = New Grid()
        Next
        ' Runs last, after Model1 and the axis entities are set up.
        AddCadMenu()
    End Sub


    ''' <summary>
    ''' Initialization here runs before MyBase.OnLoad, so handlers of the Load event already see
    ''' localized texts and a configured viewport.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        '///////////////////////////////////
        'Eyeshotの箇所
        InitViewport()
        'Mouse設定
        InitMouseButton()
        'ポインタを使用する処理。
        Model1.WaitCursorMode = waitCursorType.None

        Dim str As String
        '///////////////////////////////////
        mnFile.Text = My.Resources.ResourceManager.GetString("FF_Make_002")
        ' The menu items are numbered 0, 2, 3 and 1 in the order new, overwrite save, save as and
        ' open.
        _mnSubFile_0.Text = My.Resources.ResourceManager.GetString("FF_Make_100")  '新規作成
        _mnSubFile_2.Text = My.Resources.ResourceManager.GetString("FF_Make_257")  '上書き保存
        _mnSubFile_3.Text = My.Resources.ResourceManager.GetString("FF_Make_101")  '別途保存
        _mnSubFile_1.Text = My.Resources.ResourceManager.GetString("FF_Make_258")  '開く

        mnDisp.Text = My.Resources.ResourceManager.GetString("FF_Make_004")   '表示
        mnLayer.Text = My.Resources.ResourceManager.GetString("FF_Make_145")   'レイヤー
        '///////////////////////////////////
        mnHelp.Text = My.Resources.ResourceManager.GetString("FF_Make_007")   'ヘルプ
        _mnSubHelp_3.Text = My.Resources.ResourceManager.GetString("FF_Make_094")  'アプリケーション終了
        _mnSubHelp_0.Text = My.Resources.ResourceManager.GetString("FF_Make_092")　 'Make について
        _mnSubHelp_2.Text = My.Resources.ResourceManager.GetString("FF_Make_093")   'バージョン情報

        '///////////////////////////////////
        'ヘルプファイル指定、表示
        InitHelp()

        'Datagridのカラム初期化
        InitDataGrid()

        Dim ii As Integer

        '///////////////////////////////////
        For ii = 0 To m_Layer.Length - 1
            ' All seven layer flags start visible.
            m_Layer(ii) = True
        Next

        'DataGridの表示タイマー初期化
        Timer1.Interval = 1000
        ' With a 1000 ms interval the timer ticks about once a second from now on.
        Timer1.Enabled = True

        'Layerコンボボックスに背景色の設定（ACDの設定を流用）
        alphaCombo.SelectedIndex = 9

        ' Layer名Combobox       0328
        LayerCombo.Items(0) = My.Resources.ResourceManager.GetString("FF_Make_200")    'GUI
        ' Assigning by index replaces existing entries, so the combo box must already hold at
        ' least eight items; a missing index throws instead of adding an item.
        LayerCombo.Items(1) = My.Resources.ResourceManager.GetString("FF_Make_201")    'BASE
        LayerCombo.Items(2) = My.Resources.ResourceManager.GetString("FF_Make_202")    'WLD
        LayerCombo.Items(3) = My.Resources.ResourceManager.GetString("FF_Make_203")    'HND
        LayerCombo.Items(4) = My.Resources.ResourceManager.GetString("FF_Make_204")    'ARM
        LayerCombo.Items(5) = My.Resources.ResourceManager.GetString("FF_Make_205")    'PROXY
        LayerCombo.Items(6) = My.Resources.ResourceManager.GetString("FF_Make_206")
        LayerCombo.Items(7) = My.Resources.ResourceManager.GetString("FF_Make_207")
        ' Selecting index 0 after filling the items makes the first localized name the initial
        ' choice.
        LayerCombo.SelectedIndex = 0

        'basecombobox top collions combobox 03/29
        _cmb_Colli.Items(0) = My.Resources.ResourceManager.GetString("FF_Make_195")    '一覧表内選択項目を表示
        ' As with the layer combo, both items must already exist because they are replaced by
        ' index.
        _cmb_Colli.Items(1) = My.Resources.ResourceManager.GetString("FF_Make_196")    '一覧表内すべてを表示
        _cmb_Colli.SelectedIndex = 0

        'tool strip menu lost focus closes dropdown menu 7/26
        mnLayer.DropDown.AutoClose = False

        'ToolbarのString の設定
        ' レイヤー
        mnLayer.Text = My.Resources.ResourceManager.GetString("str430")
        ' Takes the third item of the main menu; its first six drop-down entries are renamed from
        ' resources str431 to str436.
        Dim m As ToolStripMenuItem = _MainMenu.Items(2)
        For ii = 0 To 5
            ' The key is built as "str" plus 431 + ii, so ii = 0 reads "str431" and ii = 5 reads
            ' "str436".
            str = My.Resources.ResourceManager.GetString("str" + (431 + ii).ToString)
            Dim position As Integer = str.IndexOf("Ctrl")
            ' Cuts the text at the first "Ctrl", so a resource such as "Layer A Ctrl+1" becomes
            ' "Layer A "; text without "Ctrl" is kept whole.
            str = If(position >= 0, str.Substring(0, position), str)
            m.DropDownItems(ii).Text = str
        Next

        ' 右クリックでの特徴形状 Start
        For ii = 0 To _ContextMenu.Items.Count - 1
            ' Each context-menu item's Tag is used as its resource key; items without a Tag keep
            ' their designer text.
            If (_ContextMenu.Items(ii).Tag IsNot Nothing) Then
                _ContextMenu.Items(ii).Text = My.Resources.ResourceManager.GetString(_ContextMenu.Items(ii).Tag)
            End If
        Next
        ' 右クリックでの特徴形状 End

        '定数にも代入　Start　01/23
        '############################################################
        'File読み込み前に定数にも代入しないと旧ファイルの文字列をそのまま  
        'Tag propertyの文字列というkeyで記録・復帰するため旧言語の文字列が残り続ける事になる  

        C_ADD = CStr(ToolStripMenuItem_ADD.Tag)
        ' These must be read before the Text assignments below, because the Tags are language
        ' independent while the Texts change with the culture.
        C_COPY = CStr(ToolStripMenuItem_COPY.Tag)
        C_CUT = CStr(ToolStripMenuItem_CUT.Tag)
        C_PASTE = CStr(ToolStripMenuItem_PASTE.Tag)
        C_DEL = CStr(ToolStripMenuItem_DEL.Tag)
        C_UNDO = CStr(ToolStripMenuItem_UNDO.Tag)
        C_TORCH = CStr(ToolStripMenuItem_TORCH.Tag)
        C_POSLAYOUT = CStr(ToolStripMenuItem_POSLAYOUT.Tag)
        C_SIMPLE = CStr(ToolStripMenuItem_SIMPLE.Tag)
        C_STL = CStr(ToolStripMenuItem_STL.Tag)
        C_MARKDEL = CStr(ToolStripMenuItem_MARKDEL.Tag)
        C_MARKEDIT = CStr(ToolStripMenuItem_MARKEDIT.Tag)
        C_VISIBLE = CStr(ToolStripMenuItem_VISIBLE.Tag)
        C_UNVISIBLE = CStr(ToolStripMenuItem_UNVISIBLE.Tag)
        C_GROUP = CStr(ToolStripMenuItem_GROUP.Tag)
        C_UNGROUP = CStr(ToolStripMenuItem_UNGROUP.Tag)
        C_EDITBOX = CStr(ToolStripMenuItem_EDITBOX.Tag)
        C_MERGE = CStr(ToolStripMenuItem_MERGE.Tag)
        C_EXPAND = CStr(ToolStripMenuItem_EXPAND.Tag)   'Expand添加 20180706
        C_SUVDIV = CStr(ToolStripMenuItem_SUVDIV.Tag)
        '############################################################
        '定数にも代入　End


        '右クリックでの特徴形状 Start
        ToolStripMenuItem_ADD.Text = My.Resources.ResourceManager.GetString("FF_Make_041")
        ' From here on each context-menu item shows a localized label, while its Tag, already
        ' copied into the C_ constant above, stays unchanged.
        ToolStripMenuItem_COPY.Text = My.Resources.ResourceManager.GetString("FF_Make_046")
        ToolStripMenuItem_CUT.Text = My.Resources.ResourceManager.GetString("FF_Make_045")
        ToolStripMenuItem_PASTE.Text = My.Resources.ResourceManager.GetString("FF_Make_047")
        ToolStripMenuItem_DEL.Text = My.Resources.ResourceManager.GetString("FF_Make_042")
        ToolStripMenuItem_UNDO.Text = My.Resources.ResourceManager.GetString("FF_Make_043")
        ToolStripMenuItem_SUVDIV.Text = My.Resources.ResourceManager.GetString("FF_Make_219")
        ToolStripMenuItem_TORCH.Text = My.Resources.ResourceManager.GetString("FF_Make_064")
        ToolStripMenuItem_POSLAYOUT.Text = My.Resources.ResourceManager.GetString("FF_Make_121")
        ToolStripMenuItem_EDITBOX.Text = My.Resources.ResourceManager.GetString("FF_Make_119")
        ToolStripMenuItem_SIMPLE.Text = My.Resources.ResourceManager.GetString("FF_Make_220")
        ToolStripMenuItem_MERGE.Text = My.Resources.ResourceManager.GetString("FF_Make_059")
        ToolStripMenuItem_VISIBLE.Text = My.Resources.ResourceManager.GetString("FF_Make_221")
        ToolStripMenuItem_UNVISIBLE.Text = My.Resources.ResourceManager.GetString("FF_Make_222")
        ToolStripMenuItem_GROUP.Text = My.Resources.ResourceManager.GetString("FF_Make_117")
        ToolStripMenuItem_UNGROUP.Text = My.Resources.ResourceManager.GetString("FF_Make_118")
        ToolStripMenuItem_MARKEDIT.Text = My.Resources.ResourceManager.GetString("FF_Make_223")
        ToolStripMenuItem_MARKDEL.Text = My.Resources.ResourceManager.GetString("FF_Make_224")
        ToolStripMenuItem_STL.Text = My.Resources.ResourceManager.GetString("FF_Make_225")
        ToolStripMenuItem_EXPAND.Text = My.Resources.ResourceManager.GetString("FF_Make_226")
        '右クリックでの特徴形状 End

        'History Text
        Label7.Text = My.Resources.ResourceManager.GetString("FF_Make_209")
        LabelFsize.Text = My.Resources.ResourceManager.GetString("FF_Make_210")
        SaveHistoryBtn.Text = My.Resources.ResourceManager.GetString("FF_Make_211")
        RemoveHistryBtn.Text = My.Resources.ResourceManager.GetString("FF_Make_212")


        'base layout 03/27
        Label1.Text = My.Resources.ResourceManager.GetString("FF_Make_213")
        Label3.Text = My.Resources.ResourceManager.GetString("FF_Make_214")
        _btn_Colli.Text = My.Resources.ResourceManager.GetString("FF_Make_215")              'Button
        _btn_bulk_color.Text = My.Resources.ResourceManager.GetString("FF_Make_216")         'Button
        _btn_bulk_layer.Text = My.Resources.ResourceManager.GetString("FF_Make_217")         'Button
        _btnTag.Text = My.Resources.ResourceManager.GetString("FF_Make_218")

        '7/17 カーソルOCS 2022July
        TSMItem_MidPoint.Text = My.Resources.ResourceManager.GetString("FF_Make_227")
        TSMItem_CirclePoint.Text = My.Resources.ResourceManager.GetString("FF_Make_228")

        TSMItem_MarkEditor.Text = My.Resources.ResourceManager.GetString("FF_Make_223")
        TSMItem_DeletMark.Text = My.Resources.ResourceManager.GetString("FF_Make_229")
        TSMItem_DeletAllMark.Text = My.Resources.ResourceManager.GetString("FF_Make_224")

        '### ShapeTreeのマウスクリックイベント ##--->
        AddHandler AssemblyTreeViewEx1.AssemblyTreeView.MouseClick, AddressOf TreeView_Click
        ' KeyDown and KeyUp both clear the grid, so moving the selection with the keyboard onto
        ' the root node empties it just as a click does.
        AddHandler AssemblyTreeViewEx1.AssemblyTreeView.KeyDown, AddressOf TreeView_KeyDown
        AddHandler AssemblyTreeViewEx1.AssemblyTreeView.KeyUp, AddressOf TreeView_KeyUp
        ' InitViewport hid the toolbar of every viewport earlier in OnLoad; this turns it back on
        ' for the first viewport only.
        Model1.Viewports(0).ToolBar.Visible = True  'ToolBar　表示
        _mnSubDisp_1.Text = My.Resources.ResourceManager.GetString("str2000")
        Model1.AmbientOcclusion.Enabled = False 'AmbientOcclusionの中断　11/28
        ' Header cells keep their normal background when selected, so clicking a header leaves no
        ' highlight.
        dg.ColumnHeadersDefaultCellStyle.SelectionBackColor = dg.ColumnHeadersDefaultCellStyle.BackColor  '20250313

        MyBase.OnLoad(e)

    End Sub
    ''' <summary>
    ''' The layer drop-down has AutoClose turned off, so it has to be closed explicitly whenever the
    ''' tree is clicked.
    ''' </summary>
    Private Sub TreeView_Click(sender As Object, e As MouseEventArgs)
        ClearGridRowsOnRootBlock()
        mnLayer.DropDown.Close()  'layer drop down close
        If e.Button = MouseButtons.Right Then
            ' MousePosition is in screen coordinates, which is what ContextMenuStrip.Show expects
            ' for this overload.
            _ContextMenu.Show(MousePosition)
        End If
    End Sub
    Private Sub TreeView_KeyDown(sender As Object, e As KeyEventArgs)
        ClearGridRowsOnRootBlock()
    End Sub
    Private Sub TreeView_KeyUp(sender As Object, e As KeyEventArgs)
        ClearGridRowsOnRootBlock()
    End Sub
    ''' <summary>
    ''' Clears the data grid only when exactly one node is selected and that node is the first
    ''' top-level node; with several nodes selected, or any other single node, the rows stay.
    ''' </summary>
    Private Sub ClearGridRowsOnRootBlock()
        With AssemblyTreeViewEx1.AssemblyTreeView
            If .SelectedNodes.Count = 1 AndAlso .SelectedNodes(0).Equals(.Nodes(0)) Then
                dg.Rows.Clear()
            End If
        End With
    End Sub

    '###############################################################################
    ' ファイルダイアログ
    '###############################################################################
    Private Sub SubFile_Click(sender As Object, e As EventArgs) _
            Handles _mnSubFile_0.Click, _mnSubFile_2.Click

        ' The cast throws if a non-ToolStripMenuItem ever raises this event; the handler is wired
        ' only to two menu items.
        Dim mnItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Select Case mnItem.Name

            Case "_mnSubFile_0"
                ' An empty path is passed to start a model with no file.
                Call CreateNewRobo("")
            Case "_mnSubFile_2"
                Dim fp As String = SelectTorch()
                ' An empty return from SelectTorch is treated as a cancel, so nothing is created
                ' and the edit flag stays unchanged.
                If fp <> "" Then
                    CreateNewRobo(fp)
                    ' Marks the form as edited, which adds the "*" to the title.
                    UnderEdit = True
                End If

            Case "_mnSubFile_18"
                Me.Close()
        End Select
    End Sub



    '****************************************************
    '初期設定処理
    '（１）ViewPortの設定
    '****************************************************
    Private Sub InitViewport()
        '//ViewPort　境界線の色・ViewPort間のgap
        Model1.ViewportBorder.Color = Color.Blue
        ' A gap of zero lets the viewports sit directly against each other, divided only by the
        ' blue border.
        Model1.ViewportsGap = 0
        '//FPSの表示
        Model1.ShowFps = True
        '//ProgressBarの非表示
        Model1.ProgressBar.Visible = False

        '//ToolBarを非表示
        Dim ii As Integer
        For ii = 0 To Model1.Viewports.Count - 1
            ' Hides the toolbar on every viewport; OnLoad afterwards shows it again for viewport
            ' 0.
            Model1.Viewports(ii).ToolBar.Visible = False
        Next ii

        '//原点表示
        Model1.ActiveViewport.OriginSymbol.Visible = True
        ' The origin is drawn as a ball of size 1 in the active viewport only.
        Model1.ActiveViewport.OriginSymbol.StyleMode = originSymbolStyleType.Ball
        Model1.ActiveViewport.OriginSymbol.Size = 1
        '//Cursorを非表示
        Model1.CursorTypes(cursorType.Axis) = Cursors.Arrow
        ' The axis, zoom-window and selection-window cursors all become the ordinary arrow, so no
        ' special cursor appears during these actions.
        Model1.CursorTypes(cursorType.RectZoom) = Cursors.Arrow
        Model1.CursorTypes(cursorType.RectWindowSelect) = Cursors.Arrow
        '//Projection初期値
        Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Orthographic
        '//Displayの初期値
        Model1.ActiveViewport.DisplayMode = displayType.Rendered  'DefaultはWireFrame　Shapeは白

    End Sub

    '****************************************************
    'マウス用ボタン設定変更
    '****************************************************
    Private Sub InitMouseButton()
        Dim ii As Integer
        ' Pan is bound to the right mouse button with no modifier key, and the same settings
        ' object is shared by every viewport.
        Dim pan As New PanSettings(New MouseButton(mouseButtonsZPR.Right, modifierKeys.None), 25, True)
        For ii = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(ii).Pan = pan
        Next ii

        ' Rotation needs the left and right buttons together, uses trackball rotation about the
        ' cursor location, and is shared by every viewport.
        Dim rotate As New RotateSettings(New MouseButton(mouseButtonsZPR.Left Or mouseButtonsZPR.Right, modifierKeys.None), 10, True, 1, rotationType.Trackball, rotationCenterType.CursorLocation, New Point3D(0, 0, 0), True)
        For ii = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(ii).Rotate = rotate
        Next

        ' Left-click picking is the default action in the viewport.
        Model1.ActionMode = actionType.SelectByPick
        'スクロール後ホイールを離してまた押しっぱなしで回転に戻す時enableだと試行錯誤の結果挙動がおかしくなることが判明 03/28
        Model1.Zoom.Speed = 1

    End Sub


    Private Sub InitHelp()

        Dim helpfileName As String
        ' The culture tag is compared exactly, so "ja-JP" and "zh-CN" get their own files while
        ' any other tag, such as "zh-TW" or "ja", falls back to BridavelEng.chm.
        If System.Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag = "ja-JP" Then
            helpfileName = "help\bridavel.chm"
        ElseIf System.Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag = "zh-CN" Then
            helpfileName = "help\BridavelChi.chm"
        Else
            helpfileName = "help\BridavelEng.chm"
        End If


        ' The help namespace is assigned only for cultures other than zh-CN; for example ja-JP
        ' gives the application directory joined with help\bridavel.chm.
        If System.Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag <> "zh-CN" Then
            'ヘルプファイル指定
            HelpProvider1.HelpNamespace =
            IO.Path.Combine(My.Application.Info.DirectoryPath, helpfileName)

        End If

    End Sub


    Private Sub InitDataGrid()
        Dim str As String
        Dim ii As Integer

        '既存のrore/colsの削除
        For ii = 0 To dg.Rows.Count - 1
            ' The loop bound is read once before the first pass, and each pass removes the current
            ' first row until that many rows are gone; the columns are cleared the same way.
            dg.Rows.RemoveAt(0)
        Next ii

        For ii = 0 To dg.Columns.Count - 1
            dg.Columns.RemoveAt(0)
        Next

        'Font設定
        dg.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        ' Column headers use the same font as the cells.
        dg.ColumnHeadersDefaultCellStyle.Font = dg.Font

        'セルの選択時に色を残さない 3/11---
        dg.DefaultCellStyle.SelectionForeColor = Color.Black
        dg.DefaultCellStyle.SelectionBackColor = Color.White
        dg.RowHeadersDefaultCellStyle.SelectionForeColor = Color.Black
        dg.RowHeadersDefaultCellStyle.SelectionBackColor = SystemColors.Control
        'End　マウスセレクトでセルに色が残ってしまう事への対策 3/11---

        'rowの"_"を削除
        dg.RowTemplate.HeaderCell = New myDataGridViewRowHeaderCell()
        ' A custom header cell is set as the row template, yet the row headers are then hidden.
        dg.RowHeadersVisible = False

        'column
        str = ""
        ' Creates 17 columns whose header text and name come from FF_Make_130 to FF_Make_146; the
        ' "000" format pads the number, so ii = 0 reads "FF_Make_130".
        For ii = 0 To 16
            str = My.Resources.ResourceManager.GetString("FF_Make_" + (ii + 130).ToString("000"))
            dg.Columns.Add(str, str)
            ' Every column is fixed in width and cannot be sorted by clicking its header.
            dg.Columns.Item(ii).Resizable = DataGridViewTriState.False
            dg.Columns.Item(ii).SortMode = DataGridViewColumnSortMode.NotSortable
            ' Column 0 is created but hidden, and columns 1 to 16 are shown.
            If ii = 0 Then
                dg.Columns.Item(ii).Visible = False
            Else
                dg.Columns.Item(ii).Visible = True
            End If
        Next ii

        'ComboBoxにreadonly Column---
        SetComboAxis()  'Axis Column初期化
        ' These setup calls run after all 17 columns exist, with SetGridForm last.
        SetComboCtrl()  'Ctrl Column初期化
        SetComboClsn()  ' Solid Column初期化　02/16
        SetComboAlpha()  'Alpha Column初期化

        SetComboLayer()  'Layer Column初期化

        '座標ルール
        SetGridForm()

    End Sub

End Class
