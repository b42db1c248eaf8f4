' Declares the fields of a Windows Forms form that hosts an Eyeshot Design control named Model2.
' The fields are the form's buttons, text boxes, labels, check boxes, a combo box, a list box, a
' picture box and a toolbar button, together with plain state fields for coordinates, a backup
' list, flags and a selected entity. The class is marked DesignerGenerated, so the control fields
' are maintained by the Windows Forms designer.
Imports System.ComponentModel
Imports System.Net.Sockets
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Data.SqlClient
Imports ClosedXML
Imports ClosedXML.Excel
Imports System.Threading
Imports System.Xml.Serialization
Imports System

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmCAD
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls, and assigning a
    ''' different control to one of these fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents DimensionButton As Button
    Friend WithEvents emfButton As Button
    Friend WithEvents ZRotbutton As Button
    Friend WithEvents YRotbutton As Button
    Friend WithEvents XRotbutton As Button
    Friend WithEvents selectmini As Button
    Friend WithEvents ColorLabel As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents minsize As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents MakeArc As Button
    Friend WithEvents makeTree As Button
    Friend WithEvents BrefToEnt As Button
    Friend WithEvents weldPara As TextBox
    Friend WithEvents WeldMeshBtn As Button
    Friend WithEvents originRotChk As CheckBox
    Friend WithEvents LayerTextbox As TextBox
    Friend WithEvents Layer_Button As Button
    Friend WithEvents LabelSelte As System.Windows.Forms.Label
    Friend WithEvents selectionFilter As System.Windows.Forms.ComboBox
    Friend WithEvents splitPlaneBtn As System.Windows.Forms.Button
    Friend WithEvents nothideBtn As System.Windows.Forms.Button
    Friend WithEvents hideBtn As System.Windows.Forms.Button
    Friend WithEvents MergeBtn As System.Windows.Forms.Button
    Friend WithEvents PurgeBtn As System.Windows.Forms.Button
    Friend WithEvents SetEntdataBtn As System.Windows.Forms.Button
    Friend WithEvents EntdataTxt As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents mirrorbtn As System.Windows.Forms.Button
    Friend WithEvents saveTCHbtn As System.Windows.Forms.Button
    ''' <summary>
    ''' Model2 is an Eyeshot Design control declared with WithEvents, so its viewport events can be
    ''' handled the same way as the buttons' events.
    ''' </summary>
    Friend WithEvents Model2 As devDept.Eyeshot.Control.Design
    Friend WithEvents model2Visible As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents AddBtn As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label7 As Label
    Friend WithEvents LabelFsize As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents xmlReadBtn As Button
    Friend WithEvents csvReadBtn As Button
    Friend WithEvents ScaleBtn As Button
    Friend WithEvents Scaleval As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton1 As ToolStripButton

    ''' <summary>
    ''' Boolean fields start as False and Double fields start at 0 until code assigns them.
    ''' </summary>
    Dim refreshing As Boolean

    Dim SX As Double
    Dim SY As Double
    Dim SZ As Double
    Dim EX As Double
    Dim EY As Double
    Dim EZ As Double
    Dim CX As Double
    Dim CY As Double
    Dim CZ As Double
    ''' <summary>
    ''' back_up has no initializer, so it is Nothing until a list is created and assigned to it, and
    ''' calling Add before that throws. back_up_index starts at 0.
    ''' </summary>
    Dim back_up As List(Of devDept.Eyeshot.BlockKeyedCollection)
    Dim back_up_index As Integer

    Dim l_Sflg As Boolean
    Dim rotCnt_flg As Boolean

    Dim shtflg As Boolean
    ''' <summary>
    ''' Because _instance is Shared, every frmCAD object sees the same single value, which is
    ''' Nothing until it is assigned.
    ''' </summary>
    Private Shared _instance As frmCAD
    ''' <summary>
    ''' selEnt starts as Nothing, so code that reads it must check for Nothing first.
    ''' </summary>
    Dim selEnt As devDept.Eyeshot.Entities.Entity
    Dim EditingTCH As String

    Dim seledgeflg As Boolean
    Dim ChangeFlg As Boolean

End Class
