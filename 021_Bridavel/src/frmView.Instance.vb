' The partial form is kept as a single shared window, holds per-robot state in arrays of four, and
' turns block references in the Eyeshot model into robot offset transforms. getOffsetSouchiMatrix
' finds the robot's base reference by its underscore-separated name and gets that reference's
' parent names from GetParents. With a position it composes axis motions; without one it
' multiplies the parents' placements. TimConn is filled only inside Instance, so the form must be
' obtained through Instance before EnableConnTimer is used.
Option Strict Off
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports Microsoft.Win32
Imports System.Management
Imports System.Math

Partial Public Class frmView
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The one shared form, created lazily and replaced after disposal.
  ''' </summary>
  Private Shared _instance As frmView
  ''' <summary>
  ''' Tags each timer with its slot number as text, so code holding only the timer can read its
  ''' index from Tag.
  ''' </summary>
  Private Sub CreateControlArrays()
    TimConn(0) = TimConn_0
    TimConn(1) = TimConn_1
    TimConn(2) = TimConn_2
    TimConn(3) = TimConn_3

    For i As Integer = 0 To TimConn.Length - 1
      TimConn(i).Tag = i.ToString
    Next
  End Sub
  Public Shared ReadOnly Property Instance() As frmView
    Get
      ' A disposed form gets a new instance. CreateControlArrays runs only on this path, so a
      ' frmView built directly with New keeps empty TimConn slots.
      If _instance Is Nothing OrElse _instance.IsDisposed Then
        _instance = New frmView()
        _instance.CreateControlArrays()
      End If
      Return _instance
    End Get
  End Property

  ''' <summary>
  ''' Valid indexes are 0 to 3; any other value throws.
  ''' </summary>
  Public Sub EnableConnTimer(index As Integer, value As Boolean)
    TimConn(index).Enabled = value
  End Sub


  ''' <summary>
  ''' オフセット総合置換行列
  ''' </summary>
  ''' <param name="RNo">1オリジンのRobotNo</param>
  ''' <returns>オフセット総合置換行列</returns>
  Public Function getOffsetSouchiMatrix(RNo As Integer, Optional p As CCone.Pos = Nothing) As Transformation
    ' Starts empty and is replaced by the parent list of the matching reference; if several
    ' references match, the last one found wins.
    Dim llist As New List(Of String)
    For Each b As Block In Model1.Blocks
      For Each entity As Entity In b.Entities
        If TypeOf entity Is BlockReference Then
          If DirectCast(entity, BlockReference).BlockName.Contains("_") Then
            Dim l() As String = DirectCast(entity, BlockReference).BlockName.Split("_"c)
            ' The name needs at least four underscore fields. With Option Strict Off the text
            ' fields are compared as numbers, so "0_2_a_1" matches RNo 2.
            If l(0) = "0" And l(1) = RNo And l(3) = 1 Then
              llist = GetParents(entity)
            End If
          End If
        End If
      Next
    Next
    ' Reached only when GetParents returns Nothing. An empty list passes on and yields identity
    ' from either branch below.
    If llist Is Nothing Then
      Return New Transformation(1)
    End If
    ' With a position, the result is only the motion that the axis values cause, not the static
    ' placement of the parents.
    If Not p Is Nothing Then
      'x,y,z
      Dim vc As New Transformation(1.0)
      ' Field 3 values 7 to 15 take the first element of p's R to L arrays. Values 16 to 30 index
      ' g_DevicePosition from 0, so field 3 = 18 reads g_DevicePosition(2).
      Dim offsetAxics = 16
      For Each b As Block In frmView.Instance.Model1.Blocks
        For Each entity As Entity In b.Entities
          If TypeOf entity Is BlockReference Then
            Dim bref As BlockReference = entity
            If llist.Contains(bref.BlockName) Then
              If bref.BlockName.Contains("_") Then
                Dim l() As String = bref.BlockName.Split("_"c)
                Dim MnAxis As Double = 0
                If l(3) = 7 Then
                  MnAxis = p.R_RF(0)
                ElseIf l(3) = 8 Then
                  MnAxis = p.S_RF(0)
                ElseIf l(3) = 9 Then
                  MnAxis = p.T_RF(0)
                ElseIf l(3) = 10 Then
                  MnAxis = p.U_RF(0)
                ElseIf l(3) = 11 Then
                  MnAxis = p.V_RF(0)
                ElseIf l(3) = 12 Then
                  MnAxis = p.W_RF(0)
                ElseIf l(3) = 13 Then
                  MnAxis = p.J_RF(0)
                ElseIf l(3) = 14 Then
                  MnAxis = p.K_RF(0)
                ElseIf l(3) = 15 Then
                  MnAxis = p.L_RF(0)
                ElseIf l(3) >= 16 And l(3) <= 30 Then
                  MnAxis = g_DevicePosition(l(3) - offsetAxics)
                End If
                ' An axis at zero adds nothing, and its EntityData is not parsed.
                If MnAxis <> 0 Then
                  ' EntityData is comma-separated text: field 3 is the kind, fields 13 to 15 a
                  ' point and fields 16 to 18 a vector. Both are stored in X, Z, Y order, hence
                  ' the swapped indexes below.
                  Dim ll() As String = DirectCast(bref, devDept.Eyeshot.Entities.Entity).EntityData.ToString.Split(","c)
                  If ll(3) = enKind.kaiten Then     'ROTABLE
                    Dim destinationBegin As New Point3D
                    destinationBegin.X = ll(13)
                    destinationBegin.Y = ll(15)
                    destinationBegin.Z = ll(14)
                    Dim vecAxis As New Vector3D
                    vecAxis.X = ll(16)
                    vecAxis.Y = ll(18)
                    vecAxis.Z = ll(17)
                    Dim tr As Transformation
                    tr = New Transformation(1)
                    ' The axis value is in degrees and turns about vecAxis through
                    ' destinationBegin. For example, 90 about (0,0,1) gives a quarter turn around
                    ' that point.
                    tr.Rotation(devDept.Geometry.Utility.DegToRad(MnAxis), vecAxis, destinationBegin)
                    ' Motions are chained in block iteration order, not in parent-chain order.
                    vc *= tr
                  ElseIf ll(3) = enKind.slide Then  'TRANSLATION
                    Dim offset As New Vector3D
                    offset.X = ll(16)
                    offset.Y = ll(18)
                    offset.Z = ll(17)

                    ' The distance is the stored vector scaled by the axis value, so (1,0,0) with
                    ' a value of 50 moves 50 along X.
                    Dim vecA As Vector3D = offset * MnAxis
                    Dim tr As Transformation = New Transformation(1)
                    tr.Translation(vecA)
                    vc *= tr
                  End If
                End If
              End If
            End If
          End If
        Next
      Next

      Return vc
    End If

    ' Each parent's placement is multiplied on the left, so later names in llist end up outermost.
    ' Every reference with that name, in any block, contributes.
    Dim global_offset_matrix As New Transformation(1)
    For Each parent As String In llist
      For Each syokiBlock As Block In Model1.Blocks
        For Each entity As Entity In syokiBlock.Entities
          If TypeOf entity Is BlockReference Then
            Dim iP1 As BlockReference = DirectCast(entity, BlockReference)
            If iP1.BlockName = parent Then
              global_offset_matrix = DirectCast(entity, BlockReference).Transformation * global_offset_matrix
            End If
          End If
        Next
      Next
    Next
    Return global_offset_matrix

  End Function
  ''' <summary>
  ''' One flag per robot, indexes 0 to 3. Because the property is Default, callers can write
  ''' form(i).
  ''' </summary>
  Private m_SearchTouched(3) As Boolean
  Default Public ReadOnly Property GetSearchTouched(ByVal iRobot As Integer) As Boolean
    Get
      Return m_SearchTouched(iRobot)
    End Get
  End Property
  Friend m_Layer(6) As Boolean
  Public Property JobEdit() As Boolean
    Get
      Return m_bJobEdit
    End Get
    Set(value As Boolean)
      m_bJobEdit = value
    End Set
  End Property
  ''' <summary>
  ''' An index outside 0 to 3 returns False instead of throwing.
  ''' </summary>
  Public ReadOnly Property GetRuler(ByVal index As Integer) As Boolean
    Get
      Try
        Return m_RulerExist(index)
      Catch ex As Exception
        Return False
      End Try
    End Get
  End Property

  ''' <summary>
  ''' The progress window opens only if this form is already visible and the progress window is not.
  ''' </summary>
  Public Sub New()
    If frmProgress.Instance.Visible = False And Me.Visible = True Then
      With frmProgress.Instance
        .Show(Me)
        .Label1.Text = "File Loading"
        .Label1.Refresh()
        .ProgressBar1.Value = 10
      End With
    End If

    ' この呼び出しは、Windows フォーム デザイナで必要です。
    InitializeComponent()

    ' InitializeComponent() 呼び出しの後で初期化を追加します。
    Model1.Renderer = devDept.Eyeshot.Control.rendererType.OpenGL
    ' Both viewports get their renderer before initRender runs.
    Model2.Renderer = devDept.Eyeshot.Control.rendererType.OpenGL


    initRender()
    m_bRender = False
    m_bRenderLoop = False

    ' Fills all six grid slots so later code can use them without a null check.
    For i As Integer = 0 To m_Grids.Length - 1
      m_Grids(i) = New devDept.Eyeshot.Control.Grid
    Next

  End Sub

  ''' <summary>
  ''' Four timer slots that CreateControlArrays binds to the designer timers.
  ''' </summary>
  Dim TimConn(3) As System.Windows.Forms.Timer
  Private m_RbtWork As Integer = 0
  Private m_RbtNo As Integer = 0
  Private m_Mount As Integer = 0 '0:ﾌﾛｱﾑﾝﾄ 1:ｳｫｰﾙﾏｳﾝﾄ 2:ﾀﾋﾟｵｶﾑﾑﾝﾄ
  Private m_Block_list As New List(Of devDept.Eyeshot.Block)
  Friend m_BlockRef_list As New List(Of devDept.Eyeshot.Entities.BlockReference)
  Private m_BlockRef_Translist As New List(Of devDept.Geometry.Transformation)

  Private m_BlockRef_list2 As New List(Of devDept.Eyeshot.Entities.BlockReference)
  Private m_BlockRef_Translist2 As New List(Of devDept.Geometry.Transformation)

  Private m_RbtWorkEntity() As Boolean = {False, False}

  Private m_Parents As New List(Of String)

  ''' <summary>
  ''' Records two pairs of previous and last joints with their joint numbers, together with the
  ''' mark's own entity and placement.
  ''' </summary>
  Friend Structure MarkData
    Dim Prev As Entities.Joint
    Dim Last As Entities.Joint
    Dim Prev2 As Entities.Joint
    Dim Last2 As Entities.Joint
    Dim JointNo As Integer
    Dim JointNo2 As Integer

    Dim PrevList As List(Of Entities.Joint)

    ' the joint mark itself: entity, position and direction in its block, world transform of that block
    Dim Entity As Entities.Entity
    Dim posi As Point3D
    Dim vec As Vector3D
    Dim fullTrans As Transformation
    Dim Exist As Boolean
    Dim OnRobot As Boolean
  End Structure
  Private m_markList As New List(Of Entities.Joint)
  ''' <summary>
  ''' Six mark slots, indexes 0 to 5.
  ''' </summary>
  Friend m_JointMark(5) As MarkData
  Private m_bEdge As Boolean = False
  Private m_bArrowXYZ As Boolean = False
  Private m_EdgeParent As String = ""
  Friend m_EdgeList As New List(Of Object)
  Friend m_V1s As New List(Of Vector3D)
  Friend m_V2s As New List(Of Vector3D)
  Friend m_V3s As New List(Of Vector3D)
  Friend m_V1List As New List(Of Object)
  Friend m_V2List As New List(Of Object)
  Friend m_V3List As New List(Of Object)
  Private MousePlist As New List(Of Double)
#Region " Menu Item defined "
  Public WithEvents _mnSubDisp_13 As System.Windows.Forms.ToolStripMenuItem
  Private m_work_root_block As New Block("work_root", devDept.Geometry.linearUnitsType.Millimeters)
  Private m_work_root As New devDept.Eyeshot.Entities.BlockReference("work_root")
  Private m_cd_blocks As New BlockKeyedCollection
  Public cube_size() As Double
  Private m_pColor As String = "0"
  Private m_pLayer As String = ""
  Private m_pRotCenter As New Point3D(0, 0, 0)
  Private m_pRotVec As New Point3D(0, 0, 0)
  Private m_pData As String = ""

#End Region
#Region " Main Menu defined "

  Dim sw_WM_PAINT As New System.Diagnostics.Stopwatch

#End Region
  ''' <summary>
  ''' Ruler flags and current ruler references are kept per robot, four slots each.
  ''' </summary>
  Private m_RulerExist(3) As Boolean, m_RulerCurrent(3) As Entities.BlockReference, m_CamMode As String = ""
  Private ToolPara(3) As Double
  Friend m_rbtOffsetMatrix(3) As devDept.Geometry.Transformation
  Private m_weldTorchBlock(3) As devDept.Eyeshot.Block
  Private m_wireMesh(3) As devDept.Eyeshot.Entities.Mesh
  Private m_wireTipAsBasicPosture As Point3D = New Point3D
  Private m_ArcSphere(3) As devDept.Eyeshot.Entities.Mesh
  Friend m_Cone(3) As CCone
  Private m_Grids(5) As devDept.Eyeshot.Control.Grid
  ''' <summary>
  ''' Menu items indexed by robot (0 to 3) and tool entry (0 to 7).
  ''' </summary>
  Private m_ToolMenuItems(3, 7) As ToolStripMenuItem
  Dim m_JobEditMenuItemRobots(3) As ToolStripMenuItem
  Dim m_ConeMarkMenuItemRobots(3) As ToolStripMenuItem
  Dim m_CableInfo(3) As CableInfo
  Public m_MarkDisp As Boolean = False
  Public m_MarkName As String = ""
  Public m_MarkPosi As New Point3D(0, 0, 0)
  Public m_Hosen As New Vector3D(0, 0, 0)
End Class
