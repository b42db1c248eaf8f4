' Holds the declarations for the main 3D view form: the menu bar, context menu and status-bar
' items, several Windows Forms timers, two Eyeshot design controls, and the flags and cached
' values that the form's event handlers share. Every control field is declared WithEvents, so
' handler methods with Handles clauses anywhere in this partial class attach to whatever instance
' the field currently holds. Three Win32 functions are bound through platform invoke for timing,
' synthetic mouse input and raw window messages. The fields carry rendering, dragging, selection,
' job-editing and manipulator state between separate event calls, so their values depend on the
' order in which those events fire.
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Control
Imports System.Drawing.Imaging
Imports devDept.Eyeshot.Labels
Imports System.ComponentModel
Imports devDept.Eyeshot.Control.Design
Imports devDept.Graphics
Imports Bridavel.frmWelderMaster
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Logging
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new MenuStrip to it detaches Handles-bound
    ''' handlers from the old instance and attaches them to the new one; setting it to Nothing
    ''' silently disconnects them.
    ''' </summary>
    Friend WithEvents _MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubFile_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubFile_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubFile_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnDisp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubDisp_6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubDisp_7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubDisp_8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubSepartor_0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubSepartor_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubSepartor_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubLayer_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubLayer_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubLayer_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubLayer_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubLayer_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubLayer_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _stbInfo_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _stbInfo_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _stbInfo_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop, so its
    ''' handlers may touch controls directly, but a long handler delays painting and input until it
    ''' returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ShortCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' TimConn_0 to TimConn_3 are separate timers, each with its own interval and Enabled state, so
    ''' one can stop or restart without affecting the others.
    ''' </summary>
    Friend WithEvents TimConn_0 As System.Windows.Forms.Timer
    Friend WithEvents TimConn_1 As System.Windows.Forms.Timer
    Friend WithEvents mnTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinePlot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ObjectManipulatorFlg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Model2 and Model1 are two distinct viewport controls; Model1 is typed as the project's own
    ''' MyModel class, not the plain Eyeshot Design control.
    ''' </summary>
    Friend WithEvents Model2 As devDept.Eyeshot.Control.Design
    Friend WithEvents View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rendered_flg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Shade_flg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Wireframe_flg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCdModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnTest_DispWeldSolid As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Shown on demand as a context menu; its _mnSubPopup items are wired the same way as the main
    ''' menu items.
    ''' </summary>
    Friend WithEvents _PopupMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _mnSubPopup_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubPopup_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubPopup_13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSub2Mark_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSub2Mark_3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSub2Mark_5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSub2Mark_8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubPopup_15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubPopup_17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSub2Joint_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSub2Joint_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubPopup_18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubPopup_19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSub2PartsName_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSub2PartsName_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSub2PartsName_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RST_MOVE2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wirefocus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Message_txt As System.Windows.Forms.TextBox
    Friend WithEvents SP_Change As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_Version As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 画面分割ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mesh_weld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Model1 As Bridavel.WindowsApplication1.MyModel
    Friend WithEvents AddLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents 溶接線情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TechTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_EmulatorExe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnRemote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteArcFailedRecover As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRemoteSubMode As System.Windows.Forms.Label
    Friend WithEvents PreColCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _ToolTipStep As System.Windows.Forms.ToolTip
    Friend WithEvents TimConn_2 As System.Windows.Forms.Timer
    Friend WithEvents TimConn_3 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem_AirCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_ShortCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_ToolPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_weldToolPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_cutToolPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_preColCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnTool As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool1 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool2 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool3 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool4 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool5 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool6 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool7 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB1_Tool8 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool1 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool2 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool3 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool4 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool5 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool6 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool7 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB2_Tool8 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool1 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool2 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool3 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool4 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool5 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool6 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool7 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB3_Tool8 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool1 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool2 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool3 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool4 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool5 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool6 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool7 As ToolStripMenuItem
    Friend WithEvents _mnSubTool_RB4_Tool8 As ToolStripMenuItem
    Friend WithEvents _mnSubDisp_14 As ToolStripMenuItem
    Friend WithEvents JobEditMenuItemR1 As ToolStripMenuItem
    Friend WithEvents JobEditMenuItemR2 As ToolStripMenuItem
    Friend WithEvents JobEditMenuItemR3 As ToolStripMenuItem
    Friend WithEvents JobEditMenuItemR4 As ToolStripMenuItem
    ''' <summary>
    ''' A custom control type; it uses the same WithEvents binding as the standard controls.
    ''' </summary>
    Friend WithEvents JobModeSw As JobModeSwitch
    Friend WithEvents ConeMarkMenuItemR1 As ToolStripMenuItem
    Friend WithEvents ConeMarkMenuItemR2 As ToolStripMenuItem
    Friend WithEvents ConeMarkMenuItemR3 As ToolStripMenuItem
    Friend WithEvents ConeMarkMenuItemR4 As ToolStripMenuItem

    ''' <summary>
    ''' Returns elapsed system time in milliseconds. Because the return is a 32-bit signed Integer,
    ''' readings above Integer.MaxValue (2,147,483,647 ms, about 24.8 days of uptime) come back
    ''' negative.
    ''' </summary>
    Private Declare Function timeGetTime Lib "winmm.dll" Alias "timeGetTime" () As Integer
    ''' <summary>
    ''' Synthesizes mouse movement and button events at the OS level; dwFlags selects the action,
    ''' and dx and dy are relative moves unless the absolute flag is set, in which case they span 0
    ''' to 65535 across the screen.
    ''' </summary>
    <DllImport("USER32.DLL")>
    Private Shared Sub mouse_event(ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)
    End Sub
    ''' <summary>
    ''' HandleRef keeps its wrapper object reachable for the duration of the call, so the garbage
    ''' collector cannot release the window while the message is being sent.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function SendMessage(hWnd As HandleRef, msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    'Robot Connection Timer

    'フレームレート(frame / sec)
    Private Const FRAME_RATE As Single = 50

    'Blockデータリスト

    'ロボットについてのみリスト

    'Jointリスト
    Public m_currentMark As Joint
    ''' <summary>
    ''' Boolean field, False until set; no mark names are shown until it is turned on.
    ''' </summary>
    Private m_bDispMarkName As Boolean

    'Edge選択用変数
    Private selectFace As devDept.Eyeshot.Entities.Brep.Face

    ''' <summary>
    ''' Nothing until assigned, so code reading it must check for Nothing or an empty array before
    ''' indexing.
    ''' </summary>
    Public m_Edges() As Point3D

    Private m_Comm As Boolean

    ''' <summary>
    ''' Public so other forms can request rendering; m_bRenderLoop is private and can only be
    ''' changed from inside this class.
    ''' </summary>
    Public m_bRender As Boolean
    Private m_bRenderLoop As Boolean

    Public m_SetsudanDisp As Boolean    '接触判定表示

    Public m_OshiyuDisp As Boolean

    ''' <summary>
    ''' Starts False, so any first-focus handling runs before the flag is set.
    ''' </summary>
    Private first_focus As Boolean
    ''' <summary>
    ''' Counter starting at 0; its value persists between events until the code resets it.
    ''' </summary>
    Private init_collision2_count As Integer
    Private m_bJobEdit As Boolean       'ジョブ編集フラグ

    ''' <summary>
    ''' Holds a single Mesh reference; assigning a new mesh replaces the old reference but does not
    ''' remove an entity already added to a viewport.
    ''' </summary>
    Private m_wire_mesh As Mesh
    Private m_selEnt As Entity '選択したエンティティ
    Private m_Vertexflg As Boolean

    Private m_stp_ref As BlockReference    'ワークルート
    ''' <summary>
    ''' Public, so the manipulator move mode can be switched from outside the form.
    ''' </summary>
    Public m_MoveObjectManipulator As Boolean

    ''' <summary>
    ''' The w_ and h_ fields come in parallel pairs (size, on, drag) for width and height; a change
    ''' to one side usually needs the matching change to the other to keep them consistent.
    ''' </summary>
    Private w_size As Integer
    Private h_size As Integer
    Private w_on As Boolean
    Private h_on As Boolean
    Public w_drag As Boolean
    Public h_drag As Boolean
    ''' <summary>
    ''' Public drag flags, all False at start; keeping them separate lets code tell which of the
    ''' three drag kinds is in progress.
    ''' </summary>
    Public cube_drag As Boolean

    ''' <summary>
    ''' These five Public fields let another form pass values in before this form reads them; unset
    ''' strings are Nothing and unset numbers are 0, so readers must handle those defaults.
    ''' </summary>
    Public m_pName As String
    Public m_pMount As Integer
    Public m_pKind As String
    Public m_pAxis As String
    Public m_pAlpha As Double

    ''' <summary>
    ''' Integer counter, 0 by default.
    ''' </summary>
    Public Draw_blocknum As Integer

    ''' <summary>
    ''' A Line entity held so it can be updated in place rather than rebuilt each time.
    ''' </summary>
    Public cameraEnt As Line

    ''' <summary>
    ''' System.Drawing.Point is a value type, so before the first mouse-down this reads as (0, 0),
    ''' not Nothing.
    ''' </summary>
    Public MouseDownPosi As Point

    ''' <summary>
    ''' Defaults to MouseButtons.None (0) until a button press stores a value, so comparisons
    ''' against Left or Right fail before any click.
    ''' </summary>
    Public m_MouseDownbtn As MouseButtons

    'CONEマーク用変数

    Private m_ZipPath As String

    ''' <summary>
    ''' Separate from m_selEnt; both can hold different entities at once, so code must read the one
    ''' its handler set.
    ''' </summary>
    Private m_SelectedEntity As Entity

    ''' <summary>
    ''' False by default, so movement is allowed until something sets it.
    ''' </summary>
    Private moveDisabled As Boolean

#Region "Window message"
    ' WindowsMessage の定数
    Const WM_SETREDRAW = 11 ' コントロールの再描画を禁止・許可します
    ''' <summary>
    ''' WM_PAINT asks the control to repaint its invalid region.
    ''' </summary>
    Const WM_PAINT = 15     ' コントロールを再描画します
    ''' <summary>
    ''' WM_NCHITTEST carries the cursor position in screen coordinates and is sent so the window can
    ''' report which part of it lies under the cursor.
    ''' </summary>
    Const WM_NCHITTEST As Int32 = &H84  ' マウス座標が移動した場合、またはマウスのボタンが押された、または離された場合、発生します。
#End Region

    ' Object Manipulator Position Mode
    Private m_OMPMode As Integer

    ''' <summary>
    ''' EDGE and EDGE_POINT keep these two strings spelled in one place, so comparisons against them
    ''' cannot drift apart through a typo.
    ''' </summary>
    Private Const EDGE As String = "Edge"
    Private Const EDGE_POINT As String = "EdgePoint"
    ''' <summary>
    ''' Like MouseDownPosi, a value-type Point that reads (0, 0) before it is first stored.
    ''' </summary>
    Private m_CursorPos As Point

    Private m_keyF9 As Boolean                  'Keyboard(F9)
    ''' <summary>
    ''' Integer mode value, 0 until assigned.
    ''' </summary>
    Private m_ArrowMode As Integer

End Class
