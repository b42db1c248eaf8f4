' Declares the designer half of a Windows Forms form: its child controls as WithEvents fields,
' plus the per-instance and Shared state that the rest of the partial class reads and writes. The
' constructor calls InitializeComponent so the controls are built when the form is created. Some
' state is per form: the collision results, the flags that suppress value-change events, the edge
' key lists and the entity cache. The Shared fields instead hold one value for the whole process.
' Dispose frees the designer's component container and always finishes with the base form's
' cleanup.
Imports Bridavel.Form1
Imports Bridavel.Form1.gINTERFACE_SELECT_METHOD
Imports devDept.Eyeshot
Imports System.Windows.Forms.VisualStyles
Imports System.Security.Cryptography
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports Apps.MODELING_ACTIVEPATH
Imports Bridavel.ComFunc
Imports Bridavel.Form1.GLOBAL_DEF_BODY
Imports Bridavel.Form1.INTERFACE_FORM_TO_GEOMETRY
Imports Bridavel.Form1.INTERFACE_KEY_CREATE
Imports Bridavel.Form1.INTERFACE_MODELING_ATTRIB
Imports Bridavel.Form1.TAG_BRIDGE_MODELING
Imports Bridavel.Form1.TAG_LAP_JOINT_DEFINE
Imports Bridavel.Form1.c_ExecManage
Imports Bridavel.Form1.c_OffsetManage
Imports System.Security.Policy
Imports Bridavel.MODELING_ACTIVEPATH
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmToolPath
    Inherits System.Windows.Forms.Form

    ''' <summary> 
    ''' 必要なデザイナー変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    '注記: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    Friend WithEvents _group3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class attach to these controls' events through
    ''' Handles clauses. Friend access means any code in the same assembly can also read or change
    ''' them.
    ''' </summary>
    Friend WithEvents _Rfix As System.Windows.Forms.CheckBox
    Friend WithEvents _Tfix As System.Windows.Forms.CheckBox
    Friend WithEvents _Sfix As System.Windows.Forms.CheckBox
    Friend WithEvents Lab_5 As System.Windows.Forms.Label
    Friend WithEvents _ABCfix As System.Windows.Forms.CheckBox
    Friend WithEvents _Cfix As System.Windows.Forms.CheckBox
    Friend WithEvents Lab_4 As System.Windows.Forms.Label
    Friend WithEvents Lab_Msg As System.Windows.Forms.Label
    Friend WithEvents _Numeric_TorchKatamuki As NumericUpDown
    Friend WithEvents _Numeric_TorchZenshinkaku As NumericUpDown
    ''' <summary>
    ''' This is a Windows Forms Timer, so its Tick event is raised on the UI thread and a handler
    ''' can touch the form's controls without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents _Numeric_PosiJokashin As NumericUpDown
    Friend WithEvents _Numeric_PosiKatamuki As NumericUpDown
    Friend WithEvents Lab7 As Label
    Friend WithEvents Lab6 As Label
    Friend WithEvents _btn_UVreverse As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents _btn_Remove As Button
    Friend WithEvents _ListBox_Edge As ListBox
    Friend WithEvents _CenterP As Button
    Friend WithEvents _StartP As Button
    Friend WithEvents _EndP As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents _Numeric_Leg2 As NumericUpDown
    Friend WithEvents _Numeric_Leg1 As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents _group4 As GroupBox
    Friend WithEvents _group2 As GroupBox
    Friend WithEvents _lblSft2 As Label
    Friend WithEvents _lblSft1 As Label
    Friend WithEvents _RadioKotei As RadioButton
    Friend WithEvents _RadioSuihei As RadioButton
    Friend WithEvents _RadioShita As RadioButton
    Friend WithEvents txtEPercent As TextBox
    Friend WithEvents _NumericUpDownPercent As NumericUpDown
    Friend WithEvents _lblPercent As Label
    Friend WithEvents _NumericUpDownCount As NumericUpDown
    Friend WithEvents _lblCount As Label
    Friend WithEvents TrackBar1 As TrackBar
    Friend WithEvents _group1 As GroupBox
    Friend WithEvents _btn_Collision As Button
    Friend WithEvents _btn_Basic As Button
    Friend WithEvents _btn_Stop As Button
    Friend WithEvents lblWeldLineList As Label
    Friend WithEvents _btn_WeldLineSearch As Button
    Friend WithEvents grpCollCheckSetting As GroupBox
    Friend WithEvents numWeaveWidth As NumericUpDown
    Friend WithEvents numWireLength As NumericUpDown
    Friend WithEvents lblWeaveWidth As Label
    Friend WithEvents lblWeaveWidthUint As Label
    Friend WithEvents lblWireLengthUnit As Label
    Friend WithEvents lblWireLength As Label
    Friend WithEvents grpUsedCollCheckedSetting As GroupBox
    Friend WithEvents grpOffset As GroupBox
    Friend WithEvents lblOffsetXYZ As Label
    Friend WithEvents lblUsedWireLength As Label
    Friend WithEvents lblUsedWeaveWidth As Label
    Friend WithEvents lblUsedTargetAngle As Label
    Friend WithEvents lblUsedForwardAngle As Label
    Friend WithEvents lblUsedForwardAngleValue As Label
    Friend WithEvents lblUsedTargetAngleValue As Label
    Friend WithEvents lblUsedWeaveWidthValue As Label
    Friend WithEvents lblUsedWireLengthValue As Label
    Friend WithEvents txtUsedOffsetValueX As TextBox
    Friend WithEvents txtUsedOffsetValueY As TextBox
    Friend WithEvents txtUsedOffsetValueZ As TextBox
    Friend WithEvents MenuStrip1 As Windows.Forms.MenuStrip
    Friend WithEvents mnFile As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnFileOpen As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnFileSave As Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpCutSurface As Windows.Forms.GroupBox
    Friend WithEvents radioNonDispCutSurface As Windows.Forms.RadioButton
    Friend WithEvents radioDispCutSurface As Windows.Forms.RadioButton
    Friend WithEvents grpDeadHead As Windows.Forms.GroupBox
    Friend WithEvents radioNonDispDeadHead As Windows.Forms.RadioButton
    Friend WithEvents radioDispDeadHead As Windows.Forms.RadioButton
    Friend WithEvents _quarterP As Windows.Forms.Button
    Friend WithEvents _threeQuarterP As Windows.Forms.Button
    Friend WithEvents _btn_Up As Windows.Forms.Button
    Friend WithEvents _btn_Down As Windows.Forms.Button
    Friend WithEvents _btn_Split As Windows.Forms.Button
    Friend WithEvents _Numeric_SftX As Windows.Forms.NumericUpDown
    Friend WithEvents _Numeric_SftZ As Windows.Forms.NumericUpDown
    Friend WithEvents _Numeric_SftY As Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Because this field is Shared, there is one slot for the whole process rather than one per
    ''' form, and it keeps its value after a form closes until something overwrites it.
    ''' </summary>
    Private Shared _instance As frmToolPath

    ''' <summary>
    ''' The list is created along with the form, so code can add to or enumerate it without a
    ''' Nothing check unless something later assigns Nothing to this public field.
    ''' </summary>
    Public m_ColResult As New List(Of ColData)     '連続衝突チェック結果

    ''' <summary>
    ''' Dim at class level makes this field Private, and it starts as False for every new form.
    ''' </summary>
    Dim m_InProcess As Boolean = False

#Region "イベント捕捉抑止メンバ"
    '数値変更イベントで捕捉を抑止する場合に有効にする（結構な量なので、使う場合はマクロ以外で）
    Public m_NumCountEventStop As Boolean = False
    ''' <summary>
    ''' All four suppression flags start as False, so value-change events are handled normally until
    ''' a caller sets a flag True. Each flag is independent of the others, so turning one on leaves
    ''' the other controls' events working.
    ''' </summary>
    Public m_NumPercentEventStop As Boolean = False
    Public m_Numeric_LegEventStop As Boolean = False
    Public m_Numeric_TorchKatamukiEventStop As Boolean = False
#End Region

#Region "WeldLineSearch"
    ''' <summary>
    ''' WeldLineSearch実行中を判定する
    ''' </summary>
    Public m_InWeldLineSearch As Boolean = False
    ''' <summary>
    ''' WeldLineSearch中に選択したEdgeKey情報を保持する
    ''' </summary>
    Public m_EdgeSelKeyList As New List(Of String)
    ''' <summary>
    ''' WeldLineSearch前のEdge色情報を保持する
    ''' </summary>
    Public m_EdgePreviousKeyList As New List(Of String)

    ''' <summary>
    ''' This list is created empty with the form and is public, so other classes can fill or clear
    ''' it directly.
    ''' </summary>
    Public m_AngleList As New List(Of Angle)        '角度リスト

#End Region

    ''' <summary>フォームが初期化を完了しているか</summary>
    Private m_FormInitialized As Boolean = False
    ''' <summary>フォームを開いた時のモード</summary>
    Public m_FormOpenMode As FormToolPathOpenMode = FormToolPathOpenMode.WeldToolPath
    ''' <summary>
    ''' These Shared flags start as False once per process and are not reset when a form is created.
    ''' A new form therefore sees whatever the last form set.
    ''' </summary>
    Private Shared m_Rfix As Boolean  'R固定
    Private Shared m_Sfix As Boolean  '傾斜角Sxyz固定
    Private Shared m_Tfix As Boolean  '傾斜角Txyz固定
    ''' <summary>
    ''' The two flags below carry no comment of their own; they follow the same Shared,
    ''' default-False rule as the ones above.
    ''' </summary>
    Private Shared m_ABCfix As Boolean
    Private Shared m_Cfix As Boolean

    ''' <summary>
    ''' The dictionary uses the default string comparer, so key lookups are ordinal and
    ''' case-sensitive, and each key maps to a list of entities. Adding a key that is already
    ''' present with Add throws, while assigning through the indexer replaces that key's list.
    ''' </summary>
    Dim m_ColorKeyCache As New Dictionary(Of String, List(Of Entity))  ' キャッシュされたオブジェクト
    ''' <summary>
    ''' Caching is on by default for every new form, and this field can be switched per instance.
    ''' </summary>
    Dim m_UseColorCache As Boolean = True  ' キャッシュ機能のON/OFF
    Dim m_LastActiveKey As String = ""     '前回のアクティブキー
    ''' <summary>
    ''' This field is not given an initializer, so it starts as False when the form is constructed.
    ''' </summary>
    Dim m_ForceStop As Boolean

    ''' <summary>
    ''' InitializeComponent must run first, because until it does every control field above is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 使用されているリソースをすべてクリーンアップします。
    ''' </summary>
    ''' <param name="disposing">マネージドリソースを破棄する場合は true でなければ、False です。</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose runs even when disposing the component
        ' container throws.
        Try
            ' Container components are released only on the explicit disposal path (disposing
            ' True). On the finalizer path (disposing False) other managed objects may already be
            ' gone, so this branch is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' MyBase.Dispose releases the form's window handle and the child controls owned by the
            ' base form, so the call has to run on both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
