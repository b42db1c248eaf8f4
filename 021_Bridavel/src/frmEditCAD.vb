' Declares the designer-side half of a Windows Forms editor built around an Eyeshot Design
' control: its child controls as WithEvents fields, plus the private state that the form's other
' partial code shares. The controls are tool-strip buttons, buttons, text boxes, labels, check
' boxes, a list box, a picture box, a split container, a tooltip and a timer. The private state
' consists of three triples of Double coordinates, a list of block-collection snapshots with an
' integer index, several Boolean flags, a selected entity, a string and one form reference shared
' by all instances.
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports System.CodeDom
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Security.Cryptography
Imports devDept.Serialization
Imports devDept.Graphics
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Collections
Imports devDept.Eyeshot.Translators.StlImport
Imports System.Runtime.Remoting.Messaging


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditCAD
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so any procedure in this class whose Handles
    ''' clause names it receives that control's events, and assigning a different object to the
    ''' field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents tbCircle As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button7 As Button
    Friend WithEvents LabelFsize As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Button6 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents tbLinechk As ToolStripButton
    Friend WithEvents selectBox As ToolStrip
    Friend WithEvents tbSquare As ToolStripButton
    Friend WithEvents tbPointChk As ToolStripButton
    Friend WithEvents tbMove As ToolStripButton
    Friend WithEvents tbRot As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPickbox As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch Model1 and the
    ''' other controls directly without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' The Eyeshot Design control, which holds the model's entities, blocks and layers and draws
    ''' them in the viewport.
    ''' </summary>
    Friend WithEvents Model1 As devDept.Eyeshot.Control.Design
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents mirrorbtn As Button
    Friend WithEvents MergeBtn As Button
    Friend WithEvents LayerTextbox As TextBox
    Friend WithEvents originRotChk As CheckBox
    Friend WithEvents MakeArc As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents IntersectionButton As Button
    Friend WithEvents DifButton As Button
    Friend WithEvents UnionButton As Button
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Label6 As Label
    Friend WithEvents minsize As TextBox
    Friend WithEvents ColorLabel As Label
    Friend WithEvents selectmini As Button
    Friend WithEvents emfButton As Button
    Friend WithEvents Gridchk As CheckBox
    Friend WithEvents ChgColor As Button
    Friend WithEvents weldPara As TextBox
    Friend WithEvents RegenPara As TextBox
    Friend WithEvents Layer_Button As Button
    Friend WithEvents WeldMeshBtn As Button
    Friend WithEvents RegenButton As Button
    Friend WithEvents DRZ As TextBox
    Friend WithEvents DRY As TextBox
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Exbutton As Button
    Friend WithEvents ImportButton As Button
    Friend WithEvents ChamferButton As Button
    Friend WithEvents RevolveButton As Button
    Friend WithEvents AutoPoint As Button
    Friend WithEvents DRX As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents DZ_TXT As TextBox
    Friend WithEvents DY_TXT As TextBox
    Friend WithEvents DX_TXT As TextBox
    Friend WithEvents _lblTrans_0 As Label
    Friend WithEvents boxY As TextBox
    Friend WithEvents boxZ As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Xposi As TextBox
    Friend WithEvents Yposi As TextBox
    Friend WithEvents Zposi As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents CylinderPX As TextBox
    Friend WithEvents CylinderPY As TextBox
    Friend WithEvents CylinderPZ As TextBox
    Friend WithEvents CylinderR0 As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents CylinderH As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents CylinderR1 As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents _btn_Import_STEP As Button
    Friend WithEvents ToolStripButton1 As ToolStripButton

    ''' <summary>
    ''' Form Editor
    ''' </summary>
    ''' <remarks></remarks>
    Private SX, SY, SZ As Double
    ''' <summary>
    ''' Like the S fields above, these Doubles read 0 until some code assigns them.
    ''' </summary>
    Private EX, EY, EZ As Double
    Private CX, CY, CZ As Double
    ''' <summary>
    ''' Starts False, as every Boolean field declared here does.
    ''' </summary>
    Private refreshing As Boolean
    ''' <summary>
    ''' UNDO REDO
    ''' </summary>
    ''' <remarks></remarks>
    Private back_up As List(Of BlockKeyedCollection)
    ''' <summary>
    ''' back_up is declared without New, so it stays Nothing until code creates the list, and any
    ''' use must come after that; this index starts at 0 either way.
    ''' </summary>
    Private back_up_index As Integer
    Private l_Sflg As Boolean
    Private rotCnt_flg As Boolean '100
    Private shtflg As Boolean 'コンテキスト Sheetの処理中　Eyeshotのイベントを読み込まない。

    ''' <summary>
    ''' Shared, so there is one reference for the whole application rather than one per form, and it
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Private Shared _instance As frmEditCAD
    ''' <summary>
    ''' A single Eyeshot Entity reference, Nothing until assigned.
    ''' </summary>
    Private selEnt As Entity
    Private EditingTCH As String
    Private seledgeflg As Boolean
    Private ChangeFlg As Boolean

End Class
