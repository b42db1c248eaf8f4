' Sets up the main 3D view form and loads a robot/work project into it. OnLoad runs the startup
' chain: SetViewportsLayout reduces Model1 to one viewport, SetMenu fills menu text from resources
' and builds the robot/tool menu arrays, and Initialize configures viewports, mouse actions and
' layers and then starts Timer1. initRender applies matching render flags to both Eyeshot controls
' and hides Model2. ShowParts clears the scene and shared lists and rebuilds everything in a fixed
' order: project data, cables, manipulator, layers, collision data, emulators, communication and
' menus. Much of the state it touches is form-level (m_*) or global (g_*), and g_RegData supplies
' the stored settings.
Option Strict Off
Option Explicit On
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.IO.Compression
Imports System.Threading


Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Model1 and Model2 both request hardware acceleration and have camera animation,
    ''' anti-aliasing, reflections and shadows turned off. In Rendered mode only Model1 shows edges.
    ''' Shaded mode has edges off, but its edge colour is fixed to a single black for when they are
    ''' turned on.
    ''' </summary>
    Public Sub initRender()
        '-------------------------------------------------------------
        '
        '       Rendered    設定
        '      (リアルシェーディング)
        '
        '-------------------------------------------------------------
        Me.Model1.AskForHardwareAcceleration = True
        ' These same control-level flags are repeated for Model2 further down, so both controls
        ' draw with identical settings.
        Me.Model1.AccurateTransparency = False
        Me.Model1.AnimateCamera = False
        Me.Model1.AntiAliasing = False
        Me.Model1.CameraChangedFrequency = 100


        '--------------------------
        '       Rendered    対象
        '--------------------------
        'エッジ表示
        Me.Model1.Rendered.SilhouettesDrawingMode = (0)
        Me.Model1.Rendered.PlanarReflections = False

        'シャドウ 表示
        Me.Model1.Rendered.ShadowMode = (0)

        ' Shadow mode and realistic shadow quality are both 0, so no shadow pass is requested in
        ' Rendered mode.
        Me.Model1.Rendered.RealisticShadowQuality = (0)
        'エッジ線の表示／非表示
        Me.Model1.Rendered.ShowEdges = True
        '隠線表示
        Me.Model1.Rendered.ShowInternalWires = False

        Me.Model1.Rendered.EnvironmentMapping = False
        '-------------------------------------------------------------
        '
        '       Shaded      設定
        '      (シェーディング)
        '
        '-------------------------------------------------------------

        Me.Model1.Shaded.SilhouettesDrawingMode = (0)               'エッジを表示
        ' Shaded mode keeps edges off, unlike Rendered mode above, where ShowEdges is True.
        Me.Model1.Shaded.ShadowMode = (0)              'シャドウ表示
        Me.Model1.Shaded.ShowEdges = False
        Me.Model1.Shaded.ShowInternalWires = False
        ' The colour and SingleColor method only matter once ShowEdges is switched on for Shaded
        ' mode. Every edge is then drawn black, whatever colour its entity has.
        Me.Model1.Shaded.EdgeColor = Color.Black
        Me.Model1.Shaded.EdgeColorMethod = devDept.Eyeshot.edgeColorMethodType.SingleColor


        '日本語入力停止操作
        '----------------------------------
        'CAD対応    2023/05/15
        Me.Model1.ImeMode = System.Windows.Forms.ImeMode.Disable   'Disable
        '-----------------------------↑CAD対応

        '-------------------------------------------------------------
        '
        '   Layer ビューポート設定
        '
        '-------------------------------------------------------------
        Dim view() As viewType = {8, 0, 1, 4}
        ' Each viewport takes the entry with its own index, so viewport 0 gets view(0) = 8,
        ' viewport 1 gets 0, and so on. The array holds four entries, so it covers at most four
        ' viewports.
        Dim i As Integer


        For i = 0 To Me.Model1.Viewports.Count - 1
            Me.Model1.Viewports(i).SetView(view(i))
        Next

        ' animation速度
        Me.Model1.MinimumFramerate = 0
        Me.Model1.MinimumFramerate = 0


        '-------------------------------------------------------------
        '
        '       Rendered    設定
        '      (リアルシェーディング)
        '
        '-------------------------------------------------------------
        Me.Model2.AskForHardwareAcceleration = True
        ' Model2 gets the same control-level flags as Model1, so switching between the two
        ' controls does not change how the scene is drawn.
        Me.Model2.AccurateTransparency = False
        Me.Model2.AnimateCamera = False
        Me.Model2.AntiAliasing = False
        Me.Model2.CameraChangedFrequency = 100


        '--------------------------
        '       Rendered    対象
        '--------------------------
        'エッジ表示
        Me.Model2.Rendered.SilhouettesDrawingMode = (0)
        Me.Model2.Rendered.PlanarReflections = False

        'シャドウ 表示
        Me.Model2.Rendered.ShadowMode = (0)
        Me.Model2.Rendered.RealisticShadowQuality = (0)
        'エッジ線の表示／非表示
        Me.Model2.Rendered.ShowEdges = False

        ' Model2 starts hidden. IniMouseButton still gives its viewports pan and rotate settings,
        ' so they are in place if it is shown later.
        Model2.Visible = False


    End Sub

    ''' <summary>
    ''' SetViewportsLayout runs first, so the single-viewport layout exists before Initialize
    ''' applies per-viewport settings. SetMenu then loads m_Layer from the registry before IniLayer
    ''' creates the layers. MyBase.OnLoad is called last, so Load event subscribers see a fully
    ''' configured form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)


        Call SetViewportsLayout()
        Call SetMenu()
        Call Initialize()         ' イベントハンドラ定義

        ' With the Delay mode on both controls, the wait cursor appears only for operations that
        ' take some time, not for every redraw.
        Me.Model1.WaitCursorMode = devDept.Eyeshot.Control.waitCursorType.Delay
        Me.Model2.WaitCursorMode = devDept.Eyeshot.Control.waitCursorType.Delay

        Model1.ObjectManipulator.ShowTransformationLabel = False

        Me.Model1.AmbientOcclusion.Enabled = False

        ' チェック機能のネスト用フラグ初期設定
        For ii As Integer = 0 To 3
            ' All four entries start True. The 0–3 range matches the four robot slots used by the
            ' menu arrays and loops elsewhere in this form.
            g_bCheckTool(ii) = True
        Next

        ' Raising the base Load event only after the setup above means handlers attached to Load
        ' find the menus, layers and timer already initialised.
        MyBase.OnLoad(e)
    End Sub

    '-------------------------------------------------------------------------------
    '
    '　処理名    ：メニュー設定
    '   機能     ：メニュー名を設定する
    '   備考     ：なし
    '　戻り値    ：なし
    '-------------------------------------------------------------------------------
    Private Sub SetMenu()

        'メニュー項目
        mnFile.Text = My.Resources.Resources.ResourceManager.GetString("str400")
        ' Menu entries are found by position in _MainMenu.Items and DropDownItems, so reordering
        ' items in the designer moves the resource text onto other items. Index 1 of the File menu
        ' is left untouched.
        Dim submnuF As System.Windows.Forms.ToolStripMenuItem = _MainMenu.Items(0)
        submnuF.DropDownItems(0).Text = My.Resources.Resources.ResourceManager.GetString("str401")
        submnuF.DropDownItems(2).Text = My.Resources.Resources.ResourceManager.GetString("str406")

        mnDisp.Text = My.Resources.Resources.ResourceManager.GetString("str410")

        Dim submnuV As System.Windows.Forms.ToolStripMenuItem = _MainMenu.Items(1)
        ' The key is built by concatenation: "str" & 411 gives "str411". Items 0–9 take
        ' str411–str420 and items 12–19 take str421–str428, while items 10 and 11 keep their
        ' designer text.
        submnuV.DropDownItems(0).Text = My.Resources.Resources.ResourceManager.GetString("str" & 411)
        submnuV.DropDownItems(1).Text = My.Resources.Resources.ResourceManager.GetString("str" & 412)
        submnuV.DropDownItems(2).Text = My.Resources.Resources.ResourceManager.GetString("str" & 413)
        submnuV.DropDownItems(3).Text = My.Resources.Resources.ResourceManager.GetString("str" & 414)
        submnuV.DropDownItems(4).Text = My.Resources.Resources.ResourceManager.GetString("str" & 415)
        submnuV.DropDownItems(5).Text = My.Resources.Resources.ResourceManager.GetString("str" & 416)
        submnuV.DropDownItems(6).Text = My.Resources.Resources.ResourceManager.GetString("str" & 417)
        submnuV.DropDownItems(7).Text = My.Resources.Resources.ResourceManager.GetString("str" & 418)
        submnuV.DropDownItems(8).Text = My.Resources.Resources.ResourceManager.GetString("str" & 419)
        submnuV.DropDownItems(9).Text = My.Resources.Resources.ResourceManager.GetString("str" & 420)
        submnuV.DropDownItems(12).Text = My.Resources.Resources.ResourceManager.GetString("str" & 421)
        submnuV.DropDownItems(13).Text = My.Resources.Resources.ResourceManager.GetString("str" & 422)
        submnuV.DropDownItems(14).Text = My.Resources.Resources.ResourceManager.GetString("str" & 423)
        submnuV.DropDownItems(15).Text = My.Resources.Resources.ResourceManager.GetString("str" & 424)
        submnuV.DropDownItems(16).Text = My.Resources.Resources.ResourceManager.GetString("str" & 425)
        submnuV.DropDownItems(17).Text = My.Resources.Resources.ResourceManager.GetString("str" & 426)
        submnuV.DropDownItems(18).Text = My.Resources.Resources.ResourceManager.GetString("str" & 427)
        submnuV.DropDownItems(19).Text = My.Resources.Resources.ResourceManager.GetString("str" & 428)

        mnLayer.Text = My.Resources.Resources.ResourceManager.GetString("str430")
        Dim submnuL As System.Windows.Forms.ToolStripMenuItem = _MainMenu.Items(2)
        ' The six Layer submenu items take keys str431–str436. For example, iCnt = 2 gives
        ' "str433". The same index copies the stored layer setting into m_Layer, which
        ' SetLayerCheck then shows as checkmarks.
        For iCnt As Integer = 0 To 5
            submnuL.DropDownItems(iCnt).Text = My.Resources.Resources.ResourceManager.GetString("str" & (431 + iCnt))
            m_Layer(iCnt) = g_RegData.LayerIndex(iCnt)
        Next
        mnLayer.DropDown.AutoClose = False   ' レイヤー設定メニュー表示の時はClose、OpenをしないようにAutoCloseをfalseにする。

        Call SetLayerCheck()

        'テーブルエントリー

        m_OshiyuDisp = True
        ' Both display flags start on every time the menus are rebuilt, whatever their earlier
        ' state.
        m_SetsudanDisp = True

        'ツール登録処理
        '------------------------------------------
        'ツール1　ラジオボタン用制御
        '------------------------------------------
        mnTool.Text = My.Resources.Resources.ResourceManager.GetString("TC_MenuItemTool")

        ' m_ToolMenuItems is a 4×8 grid whose first index is the robot (0–3) and second is the
        ' tool (0–7). Filling it here lets the nested loop below and other code reach any tool
        ' item by index instead of by field name.
        m_ToolMenuItems(0, 0) = _mnSubTool_RB1_Tool1
        m_ToolMenuItems(0, 1) = _mnSubTool_RB1_Tool2
        m_ToolMenuItems(0, 2) = _mnSubTool_RB1_Tool3
        m_ToolMenuItems(0, 3) = _mnSubTool_RB1_Tool4
        m_ToolMenuItems(0, 4) = _mnSubTool_RB1_Tool5
        m_ToolMenuItems(0, 5) = _mnSubTool_RB1_Tool6
        m_ToolMenuItems(0, 6) = _mnSubTool_RB1_Tool7
        m_ToolMenuItems(0, 7) = _mnSubTool_RB1_Tool8
        '------------------------------------------
        'ツール2　ラジオボタン用制御
        '------------------------------------------
        m_ToolMenuItems(1, 0) = _mnSubTool_RB2_Tool1
        m_ToolMenuItems(1, 1) = _mnSubTool_RB2_Tool2
        m_ToolMenuItems(1, 2) = _mnSubTool_RB2_Tool3
        m_ToolMenuItems(1, 3) = _mnSubTool_RB2_Tool4
        m_ToolMenuItems(1, 4) = _mnSubTool_RB2_Tool5
        m_ToolMenuItems(1, 5) = _mnSubTool_RB2_Tool6
        m_ToolMenuItems(1, 6) = _mnSubTool_RB2_Tool7
        m_ToolMenuItems(1, 7) = _mnSubTool_RB2_Tool8
        '------------------------------------------
        'ツール3　ラジオボタン用制御
        '------------------------------------------
        m_ToolMenuItems(2, 0) = _mnSubTool_RB3_Tool1
        m_ToolMenuItems(2, 1) = _mnSubTool_RB3_Tool2
        m_ToolMenuItems(2, 2) = _mnSubTool_RB3_Tool3
        m_ToolMenuItems(2, 3) = _mnSubTool_RB3_Tool4
        m_ToolMenuItems(2, 4) = _mnSubTool_RB3_Tool5
        m_ToolMenuItems(2, 5) = _mnSubTool_RB3_Tool6
        m_ToolMenuItems(2, 6) = _mnSubTool_RB3_Tool7
        m_ToolMenuItems(2, 7) = _mnSubTool_RB3_Tool8
        '------------------------------------------
        'ツール4　ラジオボタン用制御
        '------------------------------------------
        m_ToolMenuItems(3, 0) = _mnSubTool_RB4_Tool1
        m_ToolMenuItems(3, 1) = _mnSubTool_RB4_Tool2
        m_ToolMenuItems(3, 2) = _mnSubTool_RB4_Tool3
        m_ToolMenuItems(3, 3) = _mnSubTool_RB4_Tool4
        m_ToolMenuItems(3, 4) = _mnSubTool_RB4_Tool5
        m_ToolMenuItems(3, 5) = _mnSubTool_RB4_Tool6
        m_ToolMenuItems(3, 6) = _mnSubTool_RB4_Tool7
        m_ToolMenuItems(3, 7) = _mnSubTool_RB4_Tool8

        'ロボット作業項目
        '------------------------------------------
        'ロボット１　ロボット作業項目　ラジオボタン用制御
        '------------------------------------------

        m_JobEditMenuItemRobots(0) = JobEditMenuItemR1
        ' The job-edit and cone-mark menu items are stored per robot in the same 0–3 order as the
        ' rows of m_ToolMenuItems.
        m_JobEditMenuItemRobots(1) = JobEditMenuItemR2
        m_JobEditMenuItemRobots(2) = JobEditMenuItemR3
        m_JobEditMenuItemRobots(3) = JobEditMenuItemR4

        m_ConeMarkMenuItemRobots(0) = ConeMarkMenuItemR1
        m_ConeMarkMenuItemRobots(1) = ConeMarkMenuItemR2
        m_ConeMarkMenuItemRobots(2) = ConeMarkMenuItemR3
        m_ConeMarkMenuItemRobots(3) = ConeMarkMenuItemR4


        ' All four tool radio groups start disabled, so no tool can be picked until other code
        ' enables a robot's group.
        _mnSubTool_RB1.Enabled = False
        _mnSubTool_RB2.Enabled = False
        _mnSubTool_RB3.Enabled = False
        _mnSubTool_RB4.Enabled = False

        For RobotIndex As Integer = 0 To 3
            For ToolIndex As Integer = 0 To 7
                ' Each item's text is the "TC_MenuItemTool" resource followed by the 1-based tool
                ' number. For example, ToolIndex 2 appends "3". All 32 items are disabled here as
                ' well as their parent groups.
                m_ToolMenuItems(RobotIndex, ToolIndex).Text = My.Resources.Resources.ResourceManager.GetString("TC_MenuItemTool") + (ToolIndex + 1).ToString()
                m_ToolMenuItems(RobotIndex, ToolIndex).Enabled = False
            Next
        Next
        '------------------------------------------------------


        mnTest.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_15")
        ' These Test menu labels come from FF_View_* resource keys instead of the numbered str
        ' keys used above.
        ShowCdModel.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_16")
        ToolStripMenuItem_EmulatorExe.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_17") '-#5435
        PreColCheck.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_18")
        ToolStripMenuItem_AirCut.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_04")
        mnTest_DispWeldSolid.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_33") '-#5665
        ToolStripMenuItem_ToolPath.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_37") '-#5449
        ToolStripMenuItem_weldToolPath.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_38") '-#5449
        ToolStripMenuItem_cutToolPath.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_39") '-#5449
        ToolStripMenuItem_preColCheck.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_40") '-#5449
        '------------------------------------------
        mnHelp.Text = My.Resources.Resources.ResourceManager.GetString("str70")
        ToolStripMenu_ShortCut.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_02")
        ToolStripMenu_Help.Text = My.Resources.Resources.ResourceManager.GetString("str70")
        ToolStripMenu_Version.Text = My.Resources.Resources.ResourceManager.GetString("str73")
        ' The Help menu is made visible explicitly, so it shows whatever visibility the designer
        ' gave it.
        mnHelp.Visible = True
        'ポップアップメニュー
        Dim submnuP As System.Windows.Forms.ContextMenuStrip = _PopupMenu
        ' Popup items 0–19 take str500–str519 in order, so the popup menu must have at least 20
        ' items or indexing fails.
        For i As Integer = 0 To 19
            submnuP.Items(i).Text = My.Resources.Resources.ResourceManager.GetString("str" & (500 + i))
        Next

        'ポップアップ　可動領域マーク
        Dim submnuP2 As System.Windows.Forms.ToolStripMenuItem = CType(submnuP.Items(14), ToolStripMenuItem)
        ' Item 14 is cast to ToolStripMenuItem, and CType throws if it is some other item type.
        ' Its ten subitems take str540–str549.
        For i As Integer = 0 To 9
            submnuP2.DropDownItems(i).Text = My.Resources.Resources.ResourceManager.GetString("str" & (540 + i))
        Next

        'ポップアップ　中間点
        Dim submnuP3 As System.Windows.Forms.ToolStripMenuItem = CType(submnuP.Items(17), ToolStripMenuItem)
        ' Popup item 17 has two subitems, labelled str530 and str531.
        For i As Integer = 0 To 1
            submnuP3.DropDownItems(i).Text = My.Resources.Resources.ResourceManager.GetString("str" & (530 + i))
        Next

        'ポップアップ　現在解析中の加工プログラム
        Dim submnuP4 As System.Windows.Forms.ToolStripMenuItem = CType(submnuP.Items(19), ToolStripMenuItem)
        ' Popup item 19 has three subitems, labelled str550–str552.
        For i As Integer = 0 To 2
            submnuP4.DropDownItems(i).Text = My.Resources.Resources.ResourceManager.GetString("str" & (550 + i))
        Next

        '「ツール３」から先に表示する
        _mnSub2Mark_9.Visible = True

        ' Both items are forced visible at the end of menu setup, after their text has been
        ' assigned.
        _mnSubPopup_15.Visible = True
    End Sub

    '-------------------------------------------------------------------------------
    '
    '　処理名    ：初期処理
    '   機能     ：デフォルト設定、前回値を読み込む 
    '   備考     ：コントロールの状態を変更することでは対応しない
    '   戻り値    ：なし
    '-------------------------------------------------------------------------------
    Private Sub Initialize()

        ' The viewports, mouse actions and layers are set up before the timer is enabled. Timer1
        ' then raises Tick every 100 ms from the UI thread.
        IniViewport()
        IniMouseButton()
        IniLayer()

        'タイマ起動
        Timer1.Interval = 100
        Timer1.Enabled = True
    End Sub

    '-------------------------------------------------------------------------------
    '
    '　処理名    ：ビュー・スクリーン初期設定
    '   機能     ：ビュー・スクリーンの設定
    '   備考     ：なし
    '   戻り値    : なし
    '-------------------------------------------------------------------------------
    Private Sub IniViewport()

        ' Model1 shows a blue viewport border with no gap between viewports, shows the FPS counter
        ' and hides Eyeshot's own progress bar; loading progress is shown in frmProgress instead.
        Model1.ViewportBorder.Color = Color.Blue
        Model1.ViewportsGap = 0

        Model1.ShowFps = True

        Model1.ProgressBar.Visible = False

        ' m_Comm chooses the remote sub-mode: no communication when it is False, actual machine
        ' when it is True.
        If m_Comm = False Then
            g_RemoteSubMode = enRemoteSubMode.NoCommunicate
        Else
            g_RemoteSubMode = enRemoteSubMode.ActualMachine
        End If

        ' CultureInfo.Equals compares culture identity, so any current culture other than ja-JP
        ' counts as different, including other Japanese variants.
        Dim _prevC As System.Globalization.CultureInfo
        _prevC = System.Threading.Thread.CurrentThread.CurrentCulture

        Dim NewC As New System.Globalization.CultureInfo("ja-JP")

        '現在のカルチャーとja-JPの異なれば、リモート機能を隠す
        If Not Equals(_prevC, NewC) Then
            ' Outside ja-JP, the stored setting is overwritten with "False" and the Remote menu is
            ' hidden, so remote mode cannot be switched on in that session.
            g_RegData.RemoteMode = False.ToString
            mnRemote.Visible = False
        End If
        ' Boolean.Parse accepts only "True" or "False" (case-insensitive, surrounding spaces
        ' allowed); any other stored text throws FormatException here.
        RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)

    End Sub

    '-------------------------------------------------------------------------------
    '
    '　処理名    ：レイヤー設定
    '   機能     ：レイヤー作成 
    '   備考     ：右ボタン操作は標準対応
    '   戻り値    ：なし
    '-------------------------------------------------------------------------------
    Private Sub IniLayer()

        ' Eight layers, named "Layer0" to "Layer7", are added to whatever layers Model1 already
        ' holds. Other code can reach them by these names.
        Dim intCnt As Integer
        For intCnt = 0 To 7
            Model1.Layers.Add("Layer" & intCnt.ToString)
        Next

    End Sub

    '-------------------------------------------------------------------------------
    '
    '　処理名    ：マウス操作設定
    '   機能     ：マウス操作の設定
    '   備考     ：静的（初回のみの設定）
    '   戻り値    : なし
    '-------------------------------------------------------------------------------
    Private Sub IniMouseButton()
        ' Panning uses the right button with no modifier, and rotation uses left and right pressed
        ' together. The same pan1 and rotate2 instances are assigned to every Model2 viewport, so
        ' those viewports share one settings object.
        Dim i As Integer
        'パン(ビュー) -   右ボタン, ModifierKeys.None
        '回転(ビュー) -   左右ボタン, ModifierKeys.None

        '3333333333333333333333333333333333333333333333333
        '
        '           パン操作
        '
        '3333333333333333333333333333333333333333333333333
        Dim pan1 As New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Right, devDept.Eyeshot.Control.modifierKeys.None), 25, True)

        '-------------------------------------------------------------
        '   Model１
        '-------------------------------------------------------------

        For i = 0 To Model1.Viewports.Count - 1
        Next
        '-------------------------------------------------------------
        '   Model2
        '-------------------------------------------------------------
        'パン
        For i = 0 To Model2.Viewports.Count - 1
            'パン
            Model2.Viewports(i).Pan = pan1
        Next

        '-------------------------------------------------------------
        '   Model1&model2
        '-------------------------------------------------------------
        '
        '回転(ビュー) -   左右ボタン, ModifierKeys.None

        Dim rotate2 As New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Left Or devDept.Eyeshot.Control.mouseButtonsZPR.Right, devDept.Eyeshot.Control.modifierKeys.None), 10.0, True, 0.0, devDept.Eyeshot.rotationType.AllAxes, devDept.Eyeshot.rotationCenterType.Viewport, _
             New devDept.Geometry.Point3D(0.0, 0.0, 0.0), False)

        '-------------------------------------------------------------
        '   Model１
        '-------------------------------------------------------------

        For i = 0 To Model1.Viewports.Count - 1
        Next
        '-------------------------------------------------------------
        '   Model2
        '-------------------------------------------------------------
        For i = 0 To Model2.Viewports.Count - 1
            '回転
            Model2.Viewports(i).Rotate = rotate2
        Next

        ' With ActionMode None, Model1 starts with no interactive action selected. The zoom speed
        ' of 1.0 sets how strongly each wheel step zooms.
        Model1.ActionMode = devDept.Eyeshot.actionType.None

        'マウスホイール動作に関係する箇所
        '移動中の謎挙動を殺す
        Model1.[Zoom].Speed = 1.0

    End Sub

    ''' <summary>
    ''' Model1 is forced to exactly one viewport. Extra viewports are removed from the end, and
    ''' clones of viewport 0 are added if fewer exist. The view type and the projection read from
    ''' g_RegData are then applied to each remaining viewport.
    ''' </summary>
    Public Sub SetViewportsLayout()

        'ビュー設定は、ファイル毎の設定の為、次のタイミングで設定された値は無視されてしまう
        'レイアウト適応時１分割として設定する
        Dim layout As Integer
        Dim tmpViewType(3) As viewType
        'ビュー設定固定
        Dim pp As devDept.Eyeshot.projectionType

        ' With layout = 1 and four existing viewports, the loop removes indexes 3, 2 and 1 in
        ' turn, leaving only viewport 0.
        layout = 1

        If Model1.Viewports.Count > layout Then
            Do While Model1.Viewports.Count > layout
                Model1.Viewports.RemoveAt(Model1.Viewports.Count - 1)
            Loop
        Else
            Do While Model1.Viewports.Count < layout
                Model1.Viewports.Add(DirectCast(Model1.Viewports(0).Clone(), devDept.Eyeshot.Control.Viewport))
            Loop

        End If

        'プロジェクト    作成
        If CBool(g_RegData.Perspective) Then
            ' CBool converts the stored Perspective value: "True" gives perspective projection,
            ' and "False" or 0 gives orthographic.
            pp = devDept.Eyeshot.projectionType.Perspective
        Else
            pp = devDept.Eyeshot.projectionType.Orthographic
        End If
        '平行投影設定

        Dim i As Integer

        ' These are the same four view types as in initRender. After the reduction above, only
        ' tmpViewType(0) is read.
        tmpViewType(0) = 8
        tmpViewType(1) = 0
        tmpViewType(2) = 1
        tmpViewType(3) = 4


        For i = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(i).SetView(tmpViewType(i))
            Model1.Viewports(i).Camera.ProjectionMode = pp
            'カーソル非表示(デフォルトで表示になる)
            Model1.CursorTypes(devDept.Eyeshot.Control.cursorType.Camera) = Cursors.Arrow
            Model1.CursorTypes(devDept.Eyeshot.Control.cursorType.Pan) = Cursors.Arrow
            Model1.CursorTypes(devDept.Eyeshot.Control.cursorType.Zoom) = Cursors.Arrow
        Next

    End Sub

    '-------------------------------------------------------------------------------
    '
    '　処理名    ：パーツの表示
    '　機能      パーツファイルの取り込み
    '　引数      RbtFileNaeme    ロボットファイル
    '　　　　　　WorkFileNaeme   ワークファイル
    '　戻り値    TRUE:OK,FALSE:キャンセル
    '　備考      TRUE:OK,FALSE:キャンセル2
    '               TchZip:  bridavel2.zipファイル読込みフラグ
    '-------------------------------------------------------------------------------
    Function ShowParts(ByVal bEdt As Boolean, ByVal RobotPath As String, ByVal WorkPath As String, ByVal TchZip As Boolean) As Boolean
        ' The return value follows the chosen branch. It is False when zip extraction or project
        ' conversion fails. On the non-zip path it is CollCreate's result, returned right after
        ' the collision data is built, so the emulator, communication, cone and menu steps below
        ' run only for the zip path, which ends by returning True.
        Dim i As Integer
        Dim bRet As Boolean = False
        Dim bImpJob As Boolean

        sw_WM_PAINT.Start()

        frmEmulator.Instance.FinalizeAllEmulator(True) ' 再表示時にシミュレーターを強制停止

        ' The form is shown and messages are pumped before frmProgress opens over it. Disabling
        ' the form then blocks user input, while each DoEvents still lets the progress label and
        ' bar repaint.
        MyBase.Show()
        Application.DoEvents()
        frmProgress.Instance.Show(Me)
        frmProgress.Instance.ProgressBar1.Value = 0
        frmProgress.Instance.Label1.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_19")
        frmProgress.Instance.ProgressBar1.Refresh()
        Me.Enabled = False
        Application.DoEvents()

        '全ビューポートの消去とRobotModelへの-Nothing-登録
        'ファイル読込前　新然したデータとするため
        InitViewport()

        ' This message pump runs after the view reset, so it redraws before the data is cleared.
        Application.DoEvents()


        frmProgress.Instance.ProgressBar1.Value = 10
        frmProgress.Instance.ProgressBar1.Refresh()

        Message_txt.Text = "Loading...."

        Message_txt.Refresh()

        ' The block lists are cleared together with Model1.Blocks, so they never refer to blocks
        ' that no longer exist in the model.
        m_Block_list.Clear()           'データクリア時、ブロックリストもクリアする
        m_BlockRef_list.Clear()        'データクリア時、ブロックリストもクリアする
        Model1.Blocks.Clear()

        Model1.Entities.Clear()

        ' m_bRender stays False for the whole load and is set back to True only after the progress
        ' window closes, so anything that checks it sees the scene as not ready until then.
        m_bRender = False

        '----------------------------------------------------------
        'データクリア処理
        '----------------------------------------------------------
        frmInfo.Instance.ClearData()

        For RbtIndex As Integer = 0 To 3
            ' Display is turned off for all four robot slots. The loading steps below switch slots
            ' back on for the robots they find.
            g_DispRobotEnable(RbtIndex) = 0
        Next RbtIndex

        '--------------------インデックス初期化 ----------------------
        'RbtBody, RbtArm(), RbtMt()
        '----------------------------------------------------------

        Call InitPos()

        '----------------------------------------------------------
        '    1)プロジェクト(ロボット/ワーク)ファイル　読込み
        '    2)レジストリ動作確認
        '    3)ロボット/補助軸情報格納
        '    4)レイヤー設定
        '   convert_RbtWorkMain()
        '----------------------------------------------------------
        m_RbtWork = 0
        ' The non-zip branch converts the robot and work files. If conversion fails it re-enables
        ' the form before the early return, so the user is not left with a disabled window.
        ' ToolExistSet runs only on this branch.
        g_ModelPath.bEdit = False
        If TchZip = True Then
            bRet = ZipExtract()
        Else
            Me.Enabled = False
            bRet = convert_RbtWorkMain(RobotPath, WorkPath)
            If Not bRet Then Me.Enabled = True
            ToolExistSet()
        End If
        ' Nothing after this point runs when loading failed, so the scene stays cleared.
        If Not bRet Then Return bRet

        ' The progress bar jumps to 50 for a zip load and to 80 for a file conversion, before
        ' later steps set it to 70 and then 100.
        If TchZip = True Then
            frmProgress.Instance.Label1.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_07")
            frmProgress.Instance.ProgressBar1.Value = 50
            Application.DoEvents()
        Else

            frmProgress.Instance.Label1.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_08")
            frmProgress.Instance.ProgressBar1.Value = 80
            Application.DoEvents()
        End If

        'ケーブル情報の読込み
        InitCableInfo()                                        'ケーブルのレイヤー表示変更の為
        ' JobModeSw is moved onto the position of lblRemoteSubMode, so the two controls share one
        ' screen location.
        JobModeSw.Location = lblRemoteSubMode.Location

        DisplayXYZGrids()

        ' The UI elements are compiled both before and after the manipulator is configured, so the
        ' style, visibility, lighting and size changes made in between take effect.
        Model1.CompileUserInterfaceElements()


        Model1.ObjectManipulator.StyleMode = devDept.Eyeshot.Control.ObjectManipulator.styleType.Minimal
        Model1.ObjectManipulator.ShowDraggedItemOnly = True
        Model1.ObjectManipulator.ShowOriginalWhileEditing = False


        ' The manipulator is enabled with the identity transform (a scale of 1.0). Only the Z
        ' rotation handle is shown, and RotationStep = π/180 makes each rotation step one degree.
        Model1.ObjectManipulator.Enable(New devDept.Geometry.Transformation(1.0), True)
        Model1.ObjectManipulator.Ball.Visible = False
        Model1.ObjectManipulator.RotateX.Visible = False
        Model1.ObjectManipulator.RotateY.Visible = False
        Model1.ObjectManipulator.RotateZ.Visible = True

        Model1.ObjectManipulator.Lighting = False
        Model1.ObjectManipulator.Size = 5
        Model1.ObjectManipulator.RotationStep = Math.PI / 180
        Model1.CompileUserInterfaceElements()

        ' The manipulator stays hidden after setup until other code shows it. Its mouse-down, drag
        ' and mouse-up events go to this form's handlers.
        Model1.ObjectManipulator.Visible = False
        AddHandler Model1.ObjectManipulator.MouseDown, AddressOf Over_ObjectManipulator
        AddHandler Model1.ObjectManipulator.MouseDrag, AddressOf OMP_MouseDrag
        AddHandler Model1.ObjectManipulator.MouseUp, AddressOf L_MouseUP

        '------------------------------------------------------------------
        animationExe(True, True, False)
        ' Animation and a refresh run before the layer change, so the layers are applied to
        ' freshly placed geometry.
        Model1.Refresh()

        'レイヤーチェンジ
        Message_txt.Text = "init_collision..."
        Message_txt.Refresh()

        ' The layer change comes before the cable curves are updated, and both are repeated near
        ' the end once the viewport has been resized.
        changeLayer(True)

        '----------------------------------------------------------
        '   ケーブル処理
        '----------------------------------------------------------
        UpdateCableCurve(True)

        '----------------------------------------------------------
        '    4) 干渉情報格納
        '----------------------------------------------------------
        If TchZip = True Then
            ' A zip load reads stored collision data and continues with the remaining steps. Any
            ' other load builds the collision data, re-enables the form and returns at once.
            bRet = CollRead()
        Else
            bRet = CollCreate()
            Me.Enabled = True
            Return bRet
        End If

        '----------------------------------------------------------
        '    5)ケーブル初期化
        '----------------------------------------------------------
        frmProgress.Instance.ProgressBar1.Value = 70
        ' This progress step (70) is set after the zip path's earlier step (50).
        frmProgress.Instance.Label1.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_09")
        Application.DoEvents()

        Message_txt.Text = "Connecting..."
        Message_txt.Refresh()

        ' Regen(Nothing) regenerates all of Model1's entities before the refresh, so the scene is
        ' redrawn from up-to-date geometry.
        Model1.Entities.Regen(Nothing)
        Model1.Refresh()

        'エミュレータの初期化処理
        For i = 0 To 3
            ' Each of the four emulator slots is finalised before the marks, communication and
            ' cones are set up.
            frmEmulator.Instance.FinalizeEmulatorSetting(i)
        Next

        MarkIni(Model1, m_markList, False)
        ' The comparison is against the exact string "True", so any other spelling, such as
        ' "true", leaves this connection uninitialised.
        If g_RegData.KOMMICSConnect(0) = "True" Then

            g_KOMMICSflg = True
            g_KOMMICSreset = True
            g_KOMMICSPosition.initKOMMICS()
        End If

        TcpInit()

        setExtLimit()       '可動外形    追加

        'Cone初期設定
        For i = 0 To 3
            ' A cone is created only for robot slots that have a kinematic entry at (i, 0); other
            ' slots of m_Cone are not assigned here.
            If g_RobotKinematic(i, 0) IsNot Nothing Then
                m_Cone(i) = New CCone(i)
            End If
        Next

        'ロボット基本姿勢
        robotBasicPosture()
        For i = 0 To 3
            ' Position commands are enabled again for all four robots after the basic posture is
            ' applied.
            g_CommPosition(i).SkipPositionCommand = False
        Next

        Dim bEnable As Boolean = False
        ' The False call comes before the True call, so communication is stopped and then started,
        ' restarting from a stopped state.
        StartStopComm(bEnable)
        bEnable = True
        StartStopComm(bEnable)

        frmProgress.Instance.Label1.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_10")
        frmProgress.Instance.ProgressBar1.Value = 100
        Application.DoEvents()

        ' The one-second sleep keeps the 100% progress display on screen before the window closes.
        ' It blocks the UI thread for that time.
        Sleep(1000)
        frmProgress.Instance.Visible = False
        frmProgress.Instance.Close()

        m_bRender = True
        ' SetPerspective runs only after m_bRender is True again.
        Call SetPerspective()

        'ロボットジョブ入出力ボタン状態設定
        bImpJob = ChkImpJob()
        ' The job input/output item is both enabled and checked from the single ChkImpJob result,
        ' so it is either on and checked or off and unchecked.
        _mnSubDisp_9.Enabled = bImpJob
        _mnSubDisp_9.Checked = bImpJob

        Message_txt.Text = "end"
        Message_txt.Refresh()
        Message_txt.Visible = False

        '端末の解像度に応じたビューポート表示
        Resize_viewport()

        'レイヤーチェンジ
        Try
            changeLayer(True)
            UpdateCableCurve(False)

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        ' Re-enabling the form and activating it come after the last layer and cable update, so
        ' the user cannot act on a half-built scene. Errors in that update are only shown in a
        ' message box.
        Me.Enabled = True
        Me.Activate()

        refreshMenu()

        '結合・分離ボタンのEnable/Disable処理
        SetMarksVisble()

        ' The model type defaults to the standard kind and changes only if the block data below
        ' says otherwise.
        g_ModelType = enKind.rootRB           'PreColCheckフラグ初期化

        ' The type comes from the EntityData of the first entity in the first block, split on
        ' commas; field 3 decides it. For example, "a,b,c,7" gives tblLine(3) = "7". The code
        ' needs at least one block, a non-null EntityData and at least four fields, or it throws.
        Dim BName As devDept.Eyeshot.Block = Model1.Blocks(0)
        Dim strData As String = BName.Entities(0).EntityData.ToString()
        Dim tblLine() As String = strData.Split(","c)
        Dim dwBuf As Integer

        ' If field 3 is not an integer, the default set just above stays unchanged. A parsed value
        ' selects PreCollCheck only when it equals that enum value.
        If Integer.TryParse(tblLine(3), dwBuf) Then
            If dwBuf = enKind.PreCollCheck Then
                g_ModelType = enKind.PreCollCheck
            Else
                g_ModelType = enKind.rootRB
            End If
        End If

        'エミュレータの高速化可、不可をセット
        g_EmulatorHiSpeedEnable = UserUtility.CanTimeBeginPeriodEachProcess()
        'クラウドのように実行環境によってはタイマ分解能を上げることができないため、不可の場合は無条件でオフ
        If g_EmulatorHiSpeedEnable = False Then
            ' The high-speed flag is cleared whenever high timer resolution cannot be enabled, so
            ' g_EmulatorHiSpeed can stay True only where that resolution is available.
            g_EmulatorHiSpeed = False
        End If

        ' Only the zip path reaches this line, after every loading step has finished.
        Return True
    End Function

End Class
