<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Dim WeldingConditionDataList As List(Of WeldingConditionData)

    ''' <summary>
    ''' Both stay 0 until assigned, so a range check run before that accepts only 0.
    ''' </summary>
    Public CommandCurrentMax As Integer
    Public CommandCurrentMin As Integer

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
    ''' This is Nothing until a list is created, so reading it first throws NullReferenceException.
    ''' </summary>
    Public m_AstList As List(Of Double)

End Class
