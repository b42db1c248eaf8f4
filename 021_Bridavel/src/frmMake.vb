' Holds the state fields of the frmMake form: controls declared WithEvents so Handles clauses can
' bind their events, Boolean flags for key, edit, mark-deletion and drag modes, the mark under
' construction, fixed block names and string fields prefixed C_. Option Strict Off permits late
' binding and implicit narrowing conversions throughout this file.
Option Strict Off
Option Explicit On

Imports Bridavel.WindowsApplication1
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Serialization
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Collections.Generic
Imports devDept.CustomControls
Imports Bridavel.MakeCmd

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMake
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses; assigning a new control to the
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents _mnSubFile_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _cmb_Colli As System.Windows.Forms.ComboBox
    Friend WithEvents _btn_Colli As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mnSubFile_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnSubHelp_3 As System.Windows.Forms.ToolStripMenuItem
    Private EventCount As Integer

    Private m_keyF9 As Boolean 'マーク入力キー入力中 on:マークをシフト押しながらマウス左ボタンで入力する。 off:通常のマウス移動状態

    Public m_currentMark As Joint 'マークの作成。ショートカットなどで作成した場合次にスナップした時に座標を得てMark, m_markListに反映される。
    Private m_NowMarkDeleting As Boolean
    Private Const m_ListSeparator As String = "                           ,"
    ''' <summary>
    ''' The robot and work block names differ only in their first character.
    ''' </summary>
    Private Const m_RobotBlockName As String = "0_0_0_0_0"
    Private Const m_WorkBlockName As String = "1_0_0_0_0"
    Private m_UnderEdit As Boolean
    ''' <summary>
    ''' None of the C_ strings has an initializer, so each is Nothing until assigned.
    ''' </summary>
    Private C_ADD As String
    Private C_COPY As String
    Private C_CUT As String
    Private C_PASTE As String
    Private C_DEL As String
    Private C_UNDO As String

    Private C_TORCH As String
    Private C_POSLAYOUT As String
    Private C_SIMPLE As String
    Private C_STL As String
    Private C_MARKDEL As String
    Private C_MARKEDIT As String
    Private C_VISIBLE As String
    Private C_UNVISIBLE As String
    Private C_GROUP As String
    Private C_UNGROUP As String
    Private C_EDITBOX As String
    Private C_MERGE As String
    Private C_EXPAND As String
    Private C_SUVDIV As String

    ''' <summary>
    ''' Shared, so every frmMake instance sees the same reference, which is Nothing until set.
    ''' </summary>
    Private Shared _instance As frmMake
    Private m_PositionWhenMouseDown As System.Drawing.Point
    Private m_BlockDeletedParent As Block

    Private m_ObjectManipulatorOnDrag As Boolean
    Private m_clickedMark As Joint

End Class
