' Prepares the tool-path form. A shared accessor lazily creates the form and keeps reusing it, and
' the Load handler sets the form up in a fixed order. Load first fills the captions from localized
' resources and copies the offset flags into check boxes. It then picks one of three layouts from
' the model type and open mode, and ends by setting the wire length and the axis-config caption.
' m_FormInitialized stays False for the whole of Load and turns True only at the end. This lets
' code that reads it tell setup changes from user edits.
Option Explicit On
Imports Bridavel.mdlGlobal.enKind
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Imports System.Drawing.Graphics
Imports Bridavel.mdlTool
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF
Imports NPOI.POIFS.FileSystem
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.Formula.Functions
Imports NPOI.Util
Imports System.Windows.Forms

Partial Public Class frmToolPath
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 自分自身のインスタンスを返す
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmToolPath
        Get
            ' A disposed instance, for example one whose window was closed, is replaced, so the
            ' accessor never hands back a disposed form.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmToolPath()
                ' Each newly created instance starts with one ColData already in m_ColResult, so
                ' that list is never empty right after creation.
                Dim colBuf As New ColData
                _instance.m_ColResult.Add(colBuf)
            End If
            Return _instance
        End Get
    End Property
    Private Sub frmToolPath_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Cleared before any control is touched, because the assignments below raise the controls'
        ' change events while the form is still loading.
        m_FormInitialized = False

        ' Each caption is looked up by resource key at load time. Some keys are used twice, so two
        ' controls show the same text.
        mnFile.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_23")
        mnFileOpen.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_24")
        mnFileSave.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_25")
        _StartP.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_26")
        _CenterP.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_27")
        _EndP.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_28")
        _btn_Basic.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_29")
        _group1.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_30")
        _RadioKotei.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_31")
        _RadioShita.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_32")
        _RadioSuihei.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_33")
        _btn_UVreverse.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_34")
        _group2.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_35")
        Lab6.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_36")
        Label6.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_37")
        Label7.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_38")
        Lab7.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_39")
        _group3.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_40")
        _Rfix.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_41")
        _Sfix.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_42")
        _Tfix.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_43")
        _ABCfix.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_44")
        _Cfix.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_45")
        _group4.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_46")
        Lab_4.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_47")
        Lab_5.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_48")
        _lblSft1.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_49")
        lblWeldLineList.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_50")
        _btn_Remove.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_52")
        grpCollCheckSetting.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_53")
        lblWireLength.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_54")
        lblWeaveWidth.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_55")
        ' These reuse the keys of the collision-check group and the target/forward angle labels,
        ' so the used-settings group mirrors their wording.
        grpUsedCollCheckedSetting.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_53")
        lblUsedWireLength.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_54")
        lblUsedWeaveWidth.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_55")
        lblUsedTargetAngle.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_47")
        lblUsedForwardAngle.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_48")
        grpOffset.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_49")
        _btn_WeldLineSearch.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_56")
        _btn_Collision.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_57")
        _btn_Stop.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_58")
        _btn_Split.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_83")

        ' Default title, which every branch below except the CutToolPath one overwrites.
        Me.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_01")

        Lab_Msg.Text = ""

        ' The flag is raised only while both legs are set to 7. Code that reads it can then skip
        ' its reaction to these programmatic changes.
        m_Numeric_LegEventStop = True
        _Numeric_Leg1.Value = 7
        _Numeric_Leg2.Value = 7
        m_Numeric_LegEventStop = False
        'オフセット
        'オフセットを考慮した座標計算の有無
        _Rfix.Checked = m_Rfix
        ' The m_ offset flags decide the initial check state. The pre-collision-check branch
        ' clears all of them again afterwards.
        _Sfix.Checked = m_Sfix
        _Tfix.Checked = m_Tfix
        _ABCfix.Checked = m_ABCfix
        _Cfix.Checked = m_Cfix
        '先にリストボックスの複数選択を有効にする
        _ListBox_Edge.SelectionMode = SelectionMode.MultiExtended
        SetSelectionOnListBoxItem(0)

        ' The global model type is tested first. For example, if g_ModelType is PreCollCheck and
        ' m_FormOpenMode is CutToolPath, the pre-collision-check layout still wins.
        If g_ModelType = PreCollCheck OrElse m_FormOpenMode = FormToolPathOpenMode.PreColCheck Then

            ' This layout hides the path-editing groups and the menu and shows weld-line search
            ' plus both collision-setting groups. It moves the settings group to (29, 122) and
            ' _group4 to the same left edge.
            Me.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_59")
            Me.Width = 558
            mnFile.Enabled = True
            mnFile.Visible = False
            _btn_Basic.Visible = False
            _group1.Visible = False
            _group2.Visible = False
            _group3.Visible = False
            grpCutSurface.Visible = False
            grpDeadHead.Visible = False
            _btn_WeldLineSearch.Visible = True
            grpCollCheckSetting.Visible = True
            grpCollCheckSetting.Left = 29
            grpCollCheckSetting.Top = 122
            _group4.Left = 29
            grpUsedCollCheckedSetting.Visible = True

            ' Each offset check box is forced off, overriding the m_ flags applied above.
            ' _RadioShita is selected and the other two radios are cleared.
            _Rfix.Checked = False
            _Sfix.Checked = False
            _Tfix.Checked = False
            _ABCfix.Checked = False
            _Cfix.Checked = False
            _RadioShita.Checked = True
            _RadioKotei.Checked = False
            _RadioShita.Checked = True
            _RadioSuihei.Checked = False
            _Rfix.Checked = False
            _Sfix.Checked = False
            _Tfix.Checked = False
            _ABCfix.Checked = False
            _Cfix.Checked = False

            ' Tilt and the other numeric fields are reset to fixed values, whatever they held
            ' before. The legs are again bracketed by the event-stop flag.
            _Numeric_PosiKatamuki.Value = 0
            m_Numeric_LegEventStop = True
            _Numeric_Leg1.Value = 7
            _Numeric_Leg2.Value = 7
            m_Numeric_LegEventStop = False
            _Numeric_PosiJokashin.Value = 0
            TrackBar1.Enabled = True

        ElseIf m_FormOpenMode = FormToolPathOpenMode.CutToolPath Then
            ' The cut layout relabels the list, groups and radios. Unlike the other two branches
            ' it does not hide grpCutSurface or grpDeadHead, so their visibility comes from the
            ' designer.
            Me.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_75")
            lblWeldLineList.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_76")
            _group4.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_77")
            grpDeadHead.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_78")
            grpCutSurface.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_79")
            radioDispDeadHead.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_80")
            radioNonDispDeadHead.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_81")
            radioDispCutSurface.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_80")
            radioNonDispCutSurface.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_81")
            Lab7.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_82")
            Me.Width = 558
            mnFile.Enabled = False
            mnFile.Visible = False
            _btn_Basic.Visible = True
            _group1.Visible = True
            _group2.Visible = True
            _group3.Visible = True
            _btn_WeldLineSearch.Visible = False
            grpCollCheckSetting.Visible = False
            _group4.Left = 349
            _group4.Top = 218
            grpUsedCollCheckedSetting.Visible = False
            TrackBar1.Enabled = True
            ' The leg and tilt inputs are hidden, and _group2 shrinks to 181 by 39. Lab7 and its
            ' numeric box move to the top of that smaller group.
            Lab6.Visible = False
            Label6.Visible = False
            Label7.Visible = False
            _Numeric_PosiKatamuki.Visible = False
            _Numeric_Leg2.Visible = False
            _Numeric_Leg1.Visible = False
            Lab7.Location = New Point(20, 18)
            _Numeric_PosiJokashin.Location = New Point(106, 15)
            _group2.Size = New Size(181, 39)
            grpCutSurface.Location = New Point(29, 298)
            grpDeadHead.Location = New Point(29, 258)

        Else

            ' The default layout shows the editing groups and weld-line search but hides the
            ' collision-setting, cut-surface and dead-head groups.
            Me.Text = My.Resources.ResourceManager.GetString("FF_ToolPath_01")
            Me.Width = 558
            mnFile.Enabled = False
            mnFile.Visible = False
            _btn_Basic.Visible = True
            _group1.Visible = True
            _group2.Visible = True
            _group3.Visible = True
            grpCutSurface.Visible = False
            grpDeadHead.Visible = False
            _btn_WeldLineSearch.Visible = True
            grpCollCheckSetting.Visible = False
            _group4.Left = 349
            _group4.Top = 218
            grpUsedCollCheckedSetting.Visible = False
            TrackBar1.Enabled = True

        End If

        'ワイヤー突き出し長さの初期表示
        If g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1) <> 0 Then
            numWireLength.Value = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)
        End If
        ' Only the grinder and laserDis tool types disable the wire length input. Every other type
        ' leaves it editable.
        If g_CurrentToolType = grinder OrElse g_CurrentToolType = laserDis Then
            numWireLength.Enabled = False
        Else
            numWireLength.Enabled = True
        End If

        Dim iUVkind As List(Of Integer) = New List(Of Integer)
        Dim pLoopVec As List(Of Vector3D) = New List(Of Vector3D)
        Dim pLoopPos As List(Of Point3D) = New List(Of Point3D)
        ' GetToolPathAxisConfig also fills the three lists, but only its returned string is used
        ' here.
        Dim sAxisConfig As String = GetToolPathAxisConfig(iUVkind, pLoopVec, pLoopPos)
        ' An empty result falls back to "UV", so the Replace below leaves the caption unchanged. A
        ' result such as "AB" would replace each "UV" in the caption with "AB".
        If sAxisConfig = "" Then sAxisConfig = "UV"
        _btn_UVreverse.Text = _btn_UVreverse.Text.Replace("UV", sAxisConfig)

        ' Set last, so only changes made after Load completes are seen as initialized-state
        ' changes.
        m_FormInitialized = True
    End Sub


End Class
