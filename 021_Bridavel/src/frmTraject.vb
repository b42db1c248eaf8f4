' Declares the designer half of a Windows Forms class: the control fields, the disposal override
' and the trajectory state lists. Every control is a Friend WithEvents field, so other code in the
' assembly can reach it and Handles clauses can attach to it. The generic lists hold trajectory
' points as Traject_Data and drawable Eyeshot Line entities, with separate lists for the real-time
' data.
Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' Managed components are disposed only when called through Dispose rather than from
            ' the finalizer, where disposing is False; the container is Nothing if the designer
            ' never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new control to a field
    ''' moves its handlers over to the new object.
    ''' </summary>
    Friend WithEvents TrackBar1 As TrackBar
    Friend WithEvents Button1 As Button
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents send_posi As Button
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Collisionchk As CheckBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Msg As Label
    Friend WithEvents MsgLabel As Label
    Friend WithEvents minCT As Label
    Friend WithEvents WorkAngle As CheckBox
    Friend WithEvents MakeMidPoint As Button
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents nowCT As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TrackBarLAxis As TrackBar
    Friend WithEvents TrackBarKAxis As TrackBar
    Friend WithEvents TrackBarJAxis As TrackBar
    Friend WithEvents TrackBarWAxis As TrackBar
    Friend WithEvents TrackBarVAxis As TrackBar
    Friend WithEvents TrackBarUAxis As TrackBar
    Friend WithEvents TrackBarTAxis As TrackBar
    Friend WithEvents TrackBarSAxis As TrackBar
    Friend WithEvents TrackBarRAxis As TrackBar
    Friend WithEvents TrackBar6Axis As TrackBar
    Friend WithEvents _tlbPos_Btn5 As Button
    Friend WithEvents _tlbPos_Btn4 As Button
    Friend WithEvents _tlbPos_Btn3 As Button
    Friend WithEvents _tlbPos_Btn2 As Button
    Friend WithEvents _tlbPos_Btn1 As Button
    Friend WithEvents ChangeJL As Button
    Friend WithEvents GroupBoxDisplayMode As GroupBox
    Friend WithEvents RadioButtonCorrect As RadioButton
    Friend WithEvents RadioButtonAdd As RadioButton
    Friend WithEvents MakeMidPoint_ As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents CheckCollision2 As Button
    Friend WithEvents RealTimeCheck As CheckBox
    Friend WithEvents GroupBoxMotion As GroupBox
    Friend WithEvents RadioButtonJMove As RadioButton
    Friend WithEvents RadioButtonSMove As RadioButton
    Friend WithEvents VisibleAxis As CheckBox
    Friend WithEvents LineWeightVal As NumericUpDown

#Region "変数宣言"

    ''' <summary>
    ''' Because it is Shared, one reference exists for the whole class rather than one per form
    ''' instance.
    ''' </summary>
    Private Shared _instance As frmTraject

    ''' <summary>トラジェクトリーの点数</summary>
    Private Const TR_DIST As Integer = 10

    ''' <summary>保管最小の点数</summary>
    Private Const MIN_HOKAN As Integer = 20

    ''' <summary>保管最大の点数</summary>
    Private Const MAX_HOKAN As Integer = 100

    '教示データ構造体
    Private m_StartFlg As Boolean
    ''' <summary>
    ''' Friend opens this list and lstPos_List to other code in the same assembly, unlike the
    ''' Private real-time and midpoint lists beside them.
    ''' </summary>
    Friend m_TrajectList As System.Collections.Generic.List(Of Traject_Data)
    Private m_RealTimeTrajectList As System.Collections.Generic.List(Of Traject_Data)
    Private MidP_List As System.Collections.Generic.List(Of Traject_Data)
    Friend lstPos_List As System.Collections.Generic.List(Of Traject_Data)
    ''' <summary>
    ''' Holds Eyeshot Line entities, while the two real-time lists below keep their own lines in
    ''' separate collections.
    ''' </summary>
    Friend LineEntList As System.Collections.Generic.List(Of devDept.Eyeshot.Entities.Line)
    Private RealTimeLineEntList As System.Collections.Generic.List(Of devDept.Eyeshot.Entities.Line)
    Private RealTimeAxisLineEntList As System.Collections.Generic.List(Of devDept.Eyeshot.Entities.Line)
    Private EdgeNumList As List(Of Integer)

#End Region

End Class
