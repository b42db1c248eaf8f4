' Designer-generated half of the main form: the constructor builds the controls, and Dispose
' releases the component container before the base form. The fields hold menu items, layout
' constants and the job-editing state that the rest of the form works on. The lists, the data
' table and the selection-change timer are created when the form instance is created, so they
' exist before InitializeComponent runs. The other object fields start as Nothing until they are
' assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Form is disposed even if disposing the container throws.
        Try
            ' components stays Nothing when the designer added no container-owned components, and
            ' it is released only on an explicit Dispose, not during finalization.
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
    ''' WithEvents lets Handles clauses attach to these menu items, and assigning a new object moves
    ''' the handlers to it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem_2_18 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_2_19 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_2_20 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_2_21 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_3_3_2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_2_22 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator

    'タブ初期開始位置
    Private Const TAB_START_X As Integer = 10
    Private Const TAB_START_Y As Integer = 10

    Public Const CMD_PARAM_WIDTH As Integer = 600

    Private Const DISP_COLUM_MIN As Integer = 3

    Private Const SEC_EXCEL As String = "EXCEL_DIR"

    Private m_JobPath As String

    Private m_JobWorkPath As String
    Private m_RbtNo As Integer
    Private m_JobFile As ClsJobFile
    Private m_JobDefine As ClsJobDefine
    Private m_Data As New DataTable
    Private m_TabPageNo As Integer = 1

    Private m_JobTabList As New List(Of JOBNO_TAB)

    Private m_BeWidth As Integer
    Private m_Color As ClsColor

    Private m_StepHist As New List(Of STEP_HIST)
    Private m_CjobComm As New ClsJobEditCmm
    Private m_Ccorn As ClsCornMark
    Private m_JobFileCnt As Integer

    Private m_CopyProc As ClsCopyProc

    Private m_CmdMemory As ClsCmdMemory

    Private m_ShiftKey As Boolean = False
    Public m_SelChgRest As Boolean = False

    Private m_Kind As Integer
    Private m_JobDownloadFailed As Boolean = False


    Private m_LastSearchShiftMoveKey As String = ""
    Private m_SearchShiftMoveEndNext As Boolean = False


    Private m_ChangedJobList As New List(Of String)

    Private m_SkipSaveJobStepNo As Boolean = False
    Private m_SkipJobTextSelectChange As Boolean = False

    Public ShowChildWindow As Boolean = False

    'メインポジションのステップの変更処理保留用タイマー
    Private WithEvents m_JobTextSelectChgTimer As New Timer
    ''' <summary>
    ''' These flags are paired with the timer above and start cleared with no target grid, so
    ''' nothing is pending when the form opens.
    ''' </summary>
    Private m_JobTextSelectChgPending As Boolean = False
    Private m_JobTextSelectChgRunning As Boolean = False
    Private m_JobTextSelectTargetDgv As DataGridView = Nothing

    Private m_DispType As Integer

End Class
