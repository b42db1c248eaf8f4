<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Private m_JobEditForm As FrmMain

    Private Const mc_FliletHorizonMinSize As Integer = 30
    Private Const mc_FilletDownWardMinSize As Integer = 14

    Private Const mc_WallWidth As Integer = 20

    Private Const mc_Origin As Integer = 40

    ''' <summary>
    ''' These are public and start at the enum's zero value until code assigns them.
    ''' </summary>
    Public m_JointGeo As JointShape
    Public m_WeldingPos As WeldingPosition

    ''' <summary>
    ''' One bead area per generated pass, in the order of WeldingConditionDataList.
    ''' </summary>
    Public m_AstList As New List(Of Double)

End Class
