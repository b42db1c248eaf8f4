' Declares the designer-managed fields of a Windows Forms dialog: a tool tip, an image list and
' many Button controls in left/right pairs, where each pair shares a numeric suffix within the
' Torch, Crdnt, Axis and Dev groups. Alongside them sit a shared instance slot, fixed speed,
' frame-rate, colour and range constants, and private state fields. The buttons are declared
' WithEvents, so handlers bound with Handles clauses follow whichever control is currently
' assigned to each field. The Eyeshot imports bring its graphics, geometry and entity types into
' scope for the whole partial class.
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports WinOp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmInfo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A WithEvents field is compiled as a property. Assigning a new Button to it detaches every
    ''' Handles-bound handler from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents _txtTorchBtnR_0 As System.Windows.Forms.Button
    Friend WithEvents _txtTorchBtnL_0 As System.Windows.Forms.Button
    Friend WithEvents _txtTorchBtnR_1 As System.Windows.Forms.Button
    Friend WithEvents _txtTorchBtnL_1 As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Crdnt pairs are declared out of numeric order, from 7 down to 0, then 8 and 9, then 20 down
    ''' to 10. Code refers to them by field name, so declaration order does not matter.
    ''' </summary>
    Friend WithEvents _txtCrdntBtnR_7 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_7 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_6 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_6 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_5 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_5 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_4 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_4 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_3 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_3 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_2 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_2 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_1 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_1 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_0 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_0 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_8 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_8 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_9 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_9 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_20 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_20 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_19 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_19 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_18 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_18 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_17 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_17 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_16 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_16 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_15 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_15 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_14 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_14 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_13 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_13 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_12 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_12 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_11 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_11 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnR_10 As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_10 As System.Windows.Forms.Button
    ''' <summary>
    ''' Axis pairs follow the same L/R naming, with suffixes declared as 0, 2, 1, then 14 down to 3.
    ''' </summary>
    Friend WithEvents _txtAxisBtnR_0 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_0 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_2 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_2 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_1 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_1 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_14 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_14 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_13 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_13 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_12 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_12 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_11 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_11 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_10 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_10 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_9 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_9 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_8 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_8 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_7 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_7 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_6 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_6 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_5 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_5 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_4 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_4 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnR_3 As System.Windows.Forms.Button
    Friend WithEvents _txtAxisBtnL_3 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_0 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_0 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_14 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_14 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_13 As System.Windows.Forms.Button

#Region "ユーザーーインフォフォーム フォームからのインスタンス生成"
    ''' <summary>
    ''' Because the field is Shared, a single slot serves every frmInfo instance. It is Nothing
    ''' until something assigns it, so any reader must handle that case.
    ''' </summary>
    Private Shared _instance As frmInfo
#End Region

#Region "定数"
    ''' <summary>
    ''' These are Short constants, whose range is -32768 to 32767. The values 50, 100, 1000 and 500
    ''' all fit inside it.
    ''' </summary>
    Private Const mc_StdFps As Short = 50
    Private Const mc_RotateAxisSpeed As Short = 100
    Private Const mc_SlideSpeed As Short = 1000
    Private Const mc_DeviceSpeed As Short = 500

    ''' <summary>
    ''' This is an Integer rather than a Short because &amp;HFFFF80 equals 16777088, far above
    ''' Short's limit of 32767.
    ''' </summary>
    Private Const mc_BackColorEdit As Integer = &HFFFF80

    Private Const mc_SearchInt As Short = 5

    ''' <summary>
    ''' With min 10, max 50 and step 1, stepping from min to max covers (50 - 10) / 1 + 1 = 41
    ''' values.
    ''' </summary>
    Private Const mc_WireMin As Short = 10
    Private Const mc_WireMax As Short = 50
    Private Const mc_WireInt As Short = 1
#End Region

#Region "変数"
    ''' <summary>
    ''' Integer fields start at 0 until they are set.
    ''' </summary>
    Private m_SelMenuWireExt As Integer
    Private m_SelMenuSearch As Integer

    ''' <summary>
    ''' Int16 is the same type as Short, so this field shares the range of the constants above.
    ''' </summary>
    Private m_ExtNum As Int16

    ''' <summary>
    ''' A Boolean field starts as False.
    ''' </summary>
    Private m_MouseFix As Boolean

    ''' <summary>
    ''' These Single fields start at 0. A floating-point division by one of them before it is set
    ''' yields Infinity or NaN rather than throwing.
    ''' </summary>
    Private m_FrameRate As Single
    Private m_XYZSpeed As Single
    Private m_FixSpeed As Single
    Private m_DevSpeed As Single

    ''' <summary>
    ''' This starts False, so any check on it sees the form as not yet initialised until code sets
    ''' it.
    ''' </summary>
    Private m_bInit As Boolean
    ''' <summary>
    ''' The dynamic array is Nothing until it is ReDim'd, and indexing it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private m_diBtn() As Byte

    ''' <summary>
    ''' These three fields keep one mouse event's integer kind, its sender and its arguments
    ''' together. They start as 0 and Nothing, so readers must check them before use.
    ''' </summary>
    Private m_eventKind As Integer
    Private m_eventSender As Object
    Private m_eventArgs As MouseEventArgs
#End Region

#Region "checkBox配列"
#End Region

#Region "ボタン配列"
#End Region

#Region "フレーム配列bk"
#End Region

#Region "ラベル配列bk"

#End Region

#Region "メニュー配列"
#End Region

#Region "RadioButton配列bk"

#End Region

#Region "TextBox配列"
#End Region
End Class
