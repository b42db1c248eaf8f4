' Holds the fixed lookup tables and per-section lists used for weld condition generation, along
' with the form's startup, save, settings and status-display logic. The constructor loads two
' settings singletons and then keeps the caller's form and selected rows. The Load handler
' localizes every caption, fills the combo boxes from the loaded settings, double-buffers the
' conditions grid, and then runs ReloadForm and CheckResisterStatus in that order. The Save menu
' writes WeldingConditionDataList to a Shift_JIS CSV file by reflecting over WeldingConditionData
' properties. The registration label turns blue or red depending on whether the facilities
' settings are complete.
Option Strict On
Option Explicit On

Partial Public Class frmWeldCondGen
    Inherits Form

    ' データリスト
    ReadOnly DefaultCurrentAndRecommend As New Dictionary(Of (板厚mm As Decimal, 継手 As JointShape, 姿勢 As WeldingPosition), (CenterCurrent As Integer, RecommendMin As Integer, RecommendMax As Integer)) From
    {
        {(1.2D, JointShape.Fillet, WeldingPosition.DownWard), (300, 250, 350)},
        {(1.2D, JointShape.Fillet, WeldingPosition.Horizon), (250, 200, 300)},
        {(1.2D, JointShape.L, WeldingPosition.DownWard), (300, 250, 350)},
        {(1.2D, JointShape.J, WeldingPosition.DownWard), (300, 250, 350)},
        {(1.2D, JointShape.V, WeldingPosition.DownWard), (300, 250, 350)},
        {(1.2D, JointShape.LPlusFillet, WeldingPosition.DownWard), (300, 250, 350)},
        {(1.2D, JointShape.JPlusFillet, WeldingPosition.DownWard), (300, 250, 350)},
        {(1.2D, JointShape.Lap, WeldingPosition.Horizon), (0, 0, 0)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.Fillet, WeldingPosition.DownWard), (400, 300, 500)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.Fillet, WeldingPosition.Horizon), (300, 250, 350)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.L, WeldingPosition.DownWard), (350, 300, 400)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.J, WeldingPosition.DownWard), (350, 300, 400)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.V, WeldingPosition.DownWard), (350, 300, 400)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.LPlusFillet, WeldingPosition.DownWard), (350, 300, 400)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.JPlusFillet, WeldingPosition.DownWard), (350, 300, 400)},
        {(mc_FilletDownWardMinSize * 0.1D, JointShape.Lap, WeldingPosition.Horizon), (0, 0, 0)},
        {(1.6D, JointShape.Fillet, WeldingPosition.DownWard), (400, 300, 500)},
        {(1.6D, JointShape.Fillet, WeldingPosition.Horizon), (300, 250, 350)},
        {(1.6D, JointShape.L, WeldingPosition.DownWard), (350, 300, 400)},
        {(1.6D, JointShape.J, WeldingPosition.DownWard), (350, 300, 400)},
        {(1.6D, JointShape.V, WeldingPosition.DownWard), (350, 300, 400)},
        {(1.6D, JointShape.LPlusFillet, WeldingPosition.DownWard), (350, 300, 400)},
        {(1.6D, JointShape.JPlusFillet, WeldingPosition.DownWard), (350, 300, 400)},
        {(1.6D, JointShape.Lap, WeldingPosition.Horizon), (0, 0, 0)}
    }
    ' <継手形状,下回り,上向き>, (h1D1,h1D2,h2D1)>
    ReadOnly WeldingHeightThreshold As New Dictionary(Of (継手形状 As JointShape, 下回り As Boolean, 上向き As Boolean), (h1D1 As Double, h1D2 As Double, h2D1 As Double)) From
    {
        {(JointShape.L, False, False), (9, 6, 3)},
        {(JointShape.L, False, True), (9, 4, 2)},
        {(JointShape.L, True, False), (6, 6, 4)},
        {(JointShape.L, True, True), (6, 4, 3)},
        {(JointShape.J, False, False), (6, 7, 4)},
        {(JointShape.J, False, True), (6, 5, 3)},
        {(JointShape.J, True, False), (4, 5, 4)},
        {(JointShape.J, True, True), (4, 3, 3)},
        {(JointShape.V, False, False), (8, 6, 4)},
        {(JointShape.V, False, True), (6, 4, 2)},
        {(JointShape.V, True, False), (6, 6, 4)},
        {(JointShape.V, True, True), (6, 4, 3)},
        {(JointShape.LPlusFillet, False, False), (9, 6, 3)},
        {(JointShape.LPlusFillet, True, False), (7, 6, 4)},
        {(JointShape.JPlusFillet, False, False), (6, 7, 4)},
        {(JointShape.JPlusFillet, True, False), (4, 5, 4)}
    }
    ''' <summary>
    ''' Correction factor per welding method, one entry for each of CO2, MAG, PMAG and CMT. CMT maps
    ''' to 0.0, so any product with its factor is zero. A method outside these four has no entry to
    ''' look up.
    ''' </summary>
    Friend ReadOnly SpatterLossCorrect As New Dictionary(Of FacilitiesInformationSettingData.WeldingMethod, Double) From
                {
                    {FacilitiesInformationSettingData.WeldingMethod.CO2, 0.936},
                    {FacilitiesInformationSettingData.WeldingMethod.MAG, 0.953},
                    {FacilitiesInformationSettingData.WeldingMethod.PMAG, 0.97},
                    {FacilitiesInformationSettingData.WeldingMethod.CMT, 0.0}
                }

    ''' <summary>
    ''' Correction value per welding position. Only DownWard (0.0) and Horizon (0.22) have entries,
    ''' which matches the positions used as keys in the other tables.
    ''' </summary>
    Friend ReadOnly ExcessLossCorrect As New Dictionary(Of WeldingPosition, Double) From
                {
                    {WeldingPosition.DownWard, 0.0},
                    {WeldingPosition.Horizon, 0.22}
                }
    ' 出力熱量 (Q/n),運棒速度 (cm/s),パス数,ビード断面積[mm2](定数)
    ReadOnly HeatInputLimitReferenceConditions As New Dictionary(Of Integer, (出力熱量 As Double, 運棒速度 As Double, パス数 As Double, ビード断面積 As Double)) From
                {
                    {10000, (300, 30, 60, 9000)},
                    {20000, (320, 30, 60, 9600)},
                    {30000, (350, 31, 50, 13020)},
                    {40000, (350, 31, 40, 16275)},
                    {50000, (350, 31, 30, 21700)}
                }
    ''' <summary>
    ''' Default arc sensor parameters keyed by the same eight joint/position pairs used for each
    ''' thickness in DefaultCurrentAndRecommend. Every pair gets (0, 15, 0, 15) except Lap/Horizon,
    ''' which is all zeros.
    ''' </summary>
    ReadOnly DefaultArcSensorPara As New Dictionary(Of (継手形状 As JointShape, 姿勢 As WeldingPosition), (PWSA As Integer, PWSD As Integer, PWSO As Integer, PWSF As Integer)) From
                {
                    {(JointShape.Fillet, WeldingPosition.DownWard), (0, 15, 0, 15)},
                    {(JointShape.Fillet, WeldingPosition.Horizon), (0, 15, 0, 15)},
                    {(JointShape.L, WeldingPosition.DownWard), (0, 15, 0, 15)},
                    {(JointShape.J, WeldingPosition.DownWard), (0, 15, 0, 15)},
                    {(JointShape.V, WeldingPosition.DownWard), (0, 15, 0, 15)},
                    {(JointShape.LPlusFillet, WeldingPosition.DownWard), (0, 15, 0, 15)},
                    {(JointShape.JPlusFillet, WeldingPosition.DownWard), (0, 15, 0, 15)},
                    {(JointShape.Lap, WeldingPosition.Horizon), (0, 0, 0, 0)}
                }
    ''' <summary>
    ''' Default crater parameters for the same eight joint/position pairs. Every entry is currently
    ''' (0, 0, 0), so the values come out the same whichever pair is looked up.
    ''' </summary>
    ReadOnly DefaultCraterPara As New Dictionary(Of (継手形状 As JointShape, 姿勢 As WeldingPosition), (CSAD0 As Integer, CSAD1 As Integer, CSAD2 As Integer)) From
                {
                    {(JointShape.Fillet, WeldingPosition.DownWard), (0, 0, 0)},
                    {(JointShape.Fillet, WeldingPosition.Horizon), (0, 0, 0)},
                    {(JointShape.L, WeldingPosition.DownWard), (0, 0, 0)},
                    {(JointShape.J, WeldingPosition.DownWard), (0, 0, 0)},
                    {(JointShape.V, WeldingPosition.DownWard), (0, 0, 0)},
                    {(JointShape.LPlusFillet, WeldingPosition.DownWard), (0, 0, 0)},
                    {(JointShape.JPlusFillet, WeldingPosition.DownWard), (0, 0, 0)},
                    {(JointShape.Lap, WeldingPosition.Horizon), (0, 0, 0)}
                }

    ''' <summary>
    ''' Output text lists: one head list, plus Mid and Bot lists for each of tool shift, power,
    ''' weaving, arc sensor and crater. ReadOnly fixes only the list references, so their contents
    ''' can still be cleared and refilled on each generation.
    ''' </summary>
    ReadOnly headList As New List(Of String)
    ReadOnly toolShiftMidList As New List(Of String)
    ReadOnly powerMidList As New List(Of String)
    ReadOnly weavingMidList As New List(Of String)
    ReadOnly arcSensorMidList As New List(Of String)
    ReadOnly craterMidList As New List(Of String)
    ReadOnly toolShiftBotList As New List(Of String)
    ReadOnly powerBotList As New List(Of String)
    ReadOnly weavingBotList As New List(Of String)
    ReadOnly arcSensorBotList As New List(Of String)
    ReadOnly craterBotList As New List(Of String)
    ''' <summary>
    ''' One flag per input row of TableLayoutPanelDrawingInformation. CellPaint reads EnableList(row
    ''' - 1) for rows 1 to 9, so the nine entries cover exactly those rows. A False entry paints
    ''' that row's value cell (column 1) dark.
    ''' </summary>
    ReadOnly EnableList As New List(Of Boolean) From {True, True, True, True, True, True, True, True, True}

    ' 生成条件値
    Public Property WeldingConditionDataList As New List(Of WeldingConditionData)
    ' 溶接電流最大値
    Public Property CommandCurrentMax As Integer = 0
    ' 溶接電流最小値
    Public Property CommandCurrentMin As Integer = 0

    ' ジョブエディット画面情報
    ' 選択ジョブ
    Private JobList As New List(Of DataGridViewRow)
    ''' <summary>
    ''' Colors and brush for drawing the path view: selected, normal and hover fills, text color,
    ''' background, and the plate fill.
    ''' </summary>
    Private ReadOnly mc_PathSelectedColor As Color = Color.Yellow
    Private ReadOnly mc_PathNormalColor As Color = Color.White
    Private ReadOnly mc_PathOnCorsorColor As Color = Color.LightGray
    Private ReadOnly mc_PathForeColor As Color = Color.Black
    Private ReadOnly mc_PathBackgroundColor As Color = Color.White
    Private ReadOnly mc_PathPlateBrush As Brush = Brushes.LightGray
    Private m_PathSelectedNumber As String = ""
    Private m_LaminateMethodSize As Integer = 0
    ' 生成条件結果を表示する画面を更新するため
    WithEvents WeldingConditionForm As New frmWeldingCondition(Me)

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist. The two settings loads come next,
    ''' before the job editor form and selected job rows are stored for later use.
    ''' </summary>
    Public Sub New(JobEditForm As FrmMain, list As List(Of DataGridViewRow))

        InitializeComponent()

        ' Must be loaded before the next line, because the facilities settings file path is read
        ' from WeldCondGenSettingData.Instance.
        WeldCondGenSettingData.Instance.Load()
        FacilitiesInformationSettingData.Instance.Load(WeldCondGenSettingData.Instance.FacilitiesFilePath)
        ' JOB編集画面から呼ばれる場合はJOB編集画面から取得する
        m_JobEditForm = JobEditForm

        ' JOB編集画面から呼ばれる場合は選択したJOB取得
        JobList = list

    End Sub

    '==================================================================================================
    ' 画面イベント
    Private Sub frmWeldCondGen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' メインメニュー
        Me.Text = My.Resources.ResourceManager.GetString("frmMain")
        ToolStripMenuItemFile.Text = My.Resources.ResourceManager.GetString("ToolStripMenuItemFile")
        ToolStripMenuItemDisplay.Text = My.Resources.ResourceManager.GetString("ToolStripMenuItemDisplay")
        ToolStripMenuItemHelp.Text = My.Resources.ResourceManager.GetString("ToolStripMenuItemHelp")
        StripMenuItemSave.Text = My.Resources.ResourceManager.GetString("StripMenuItemSave")
        StripMenuItemExit.Text = My.Resources.ResourceManager.GetString("StripMenuItemExit")
        StripMenuItemSettings.Text = My.Resources.ResourceManager.GetString("StripMenuItemSettings")
        StripMenuItemHelp.Text = My.Resources.ResourceManager.GetString("StripMenuItemHelp")
        StripMenuItemVersion.Text = My.Resources.ResourceManager.GetString("StripMenuItemVersion")

        ' Temporary caption only. CheckResisterStatus, called at the end of this handler, replaces
        ' this text with either the facility name or the NG message.
        LabelResisterStatus.Text = My.Resources.ResourceManager.GetString("LabelResisterStatus")
        LabelFacilitiesInfomation.Text = My.Resources.ResourceManager.GetString("LabelFacilitiesInfomation")


        LabelDrawingInformation.Text = My.Resources.ResourceManager.GetString("LabelDrawingInformation")
        LabelWeldingInformation.Text = My.Resources.ResourceManager.GetString("LabelWeldingInformation")
        LabelLaminatingMethod.Text = My.Resources.ResourceManager.GetString("LabelLaminatingMethod")
        LabelGenerationConditions.Text = My.Resources.ResourceManager.GetString("LabelGenerationConditions")

        LabelJointShape.Text = My.Resources.ResourceManager.GetString("LabelJointShape")
        LabelPlateThickness1.Text = My.Resources.ResourceManager.GetString("LabelPlateThickness1")
        LabelPlateThickness2.Text = My.Resources.ResourceManager.GetString("LabelPlateThickness2")
        LabelLegLength1.Text = My.Resources.ResourceManager.GetString("LabelLegLength1")
        LabelLegLength2.Text = My.Resources.ResourceManager.GetString("LabelLegLength2")
        LabelGrooveAngle.Text = My.Resources.ResourceManager.GetString("LabelGrooveAngle")
        LabelGrooveLength.Text = My.Resources.ResourceManager.GetString("LabelGrooveLength")
        LabelRootGap.Text = My.Resources.ResourceManager.GetString("LabelRootGap")
        LabelRootFace.Text = My.Resources.ResourceManager.GetString("LabelRootFace")
        LabelRootRadius.Text = My.Resources.ResourceManager.GetString("LabelRootRadius")

        LabelPowerSupply.Text = My.Resources.ResourceManager.GetString("LabelPowerSupply")
        LabelWeldingPosition.Text = My.Resources.ResourceManager.GetString("LabelWeldingPosition")

        LabelCommandCurrentValue.Text = My.Resources.ResourceManager.GetString("LabelCommandCurrentValue")
        CheckBoxHeatInputLimit.Text = My.Resources.ResourceManager.GetString("LabelHeatInputLimit")

        ' Starts blank. No recommended range is shown until one is worked out from the current
        ' input.
        LabelRecommendedRange.Text = ""

        LabelIncreaceLegLength.Text = My.Resources.ResourceManager.GetString("LabelIncreaceLegLength")

        LabelLaminatingMethodLeft.Text = My.Resources.ResourceManager.GetString("LabelLaminatingMethodLeft")
        LabelLaminatingMethodRight.Text = My.Resources.ResourceManager.GetString("LabelLaminatingMethodRight")

        ' ボタンの文字設定
        ButtonResister.Text = My.Resources.ResourceManager.GetString("ButtonResister")
        ButtonLoad.Text = My.Resources.ResourceManager.GetString("ButtonLoad")
        ButtonConditionGeneration.Text = My.Resources.ResourceManager.GetString("ButtonConditionGeneration")
        ButtonJobOutput.Text = My.Resources.ResourceManager.GetString("ButtonJobOutput")

        ' コンボボックスの生成条件設定
        ComboBoxJointShape.Items.AddRange(WeldCondGenSettingData.Instance.JointShapeList.Cast(Of Object).ToArray())
        ' AddRange takes an Object array, so each settings list is cast element by element. The
        ' combo box items are therefore the settings list entries themselves.
        ComboBoxIncreaceLegLength.Items.AddRange(WeldCondGenSettingData.Instance.IncreaceLegLengthList.Cast(Of Object).ToArray())
        ComboBoxWeldingPotision.Items.AddRange(WeldCondGenSettingData.Instance.WeldingPositionList.Cast(Of Object).ToArray())

        ' ダブルバッファ化
        Me.DataGridViewGenerationConditions.GetType().InvokeMember(
            "DoubleBuffered",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.SetProperty,
            Nothing, Me.DataGridViewGenerationConditions, New Object() {True})

        ' 設定の不整合チェック
        ReloadForm()
        ' Runs after ReloadForm so the status label reflects the settings as loaded, overwriting
        ' the caption set earlier in this handler.
        CheckResisterStatus()

    End Sub

    ' メニュー保存
    Private Sub StripMenuItemSave_Click(sender As Object, e As EventArgs) Handles StripMenuItemSave.Click

        ' 生成が実行されていない場合は処理なし
        If WeldingConditionDataList.Count = 0 Then
            ' Nothing has been generated yet, so no file dialog is shown and nothing is written.
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageNotGenerated"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim dialog As New SaveFileDialog
        ' The default name is the resource prefix followed by the date as yyyyMMdd and the time as
        ' HHmmss, for example "<prefix>_yyyyMMdd_HHmmss.csv".
        dialog.FileName = String.Format("{0}_{1:yyyyMMdd}_{2:HHmmss}.csv", My.Resources.ResourceManager.GetString("WeldingConditionFileName"), DateTime.Now, DateTime.Now)
        dialog.InitialDirectory = ""
        dialog.Filter = My.Resources.ResourceManager.GetString("FileFilterCSV")
        ' FilterIndex is one-based, so this preselects the second description/pattern pair in the
        ' FileFilterCSV resource string.
        dialog.FilterIndex = 2
        dialog.Title = My.Resources.ResourceManager.GetString("SaveFileDialogHeader")
        dialog.RestoreDirectory = True
        dialog.OverwritePrompt = True
        dialog.CheckPathExists = True

        If dialog.ShowDialog() = DialogResult.OK Then
            Try
                ' False means an existing file is overwritten, not appended to. The text is
                ' written in Shift_JIS so the Japanese resource header and comment lines are
                ' stored in that encoding.
                Using sw As New System.IO.StreamWriter(dialog.FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    ' Columns follow the order in which GetProperties returns the public
                    ' properties of WeldingConditionData. The fixed header line from the resource
                    ' has to line up with that order.
                    Dim properties = GetType(WeldingConditionData).GetProperties()
                    sw.WriteLine(My.Resources.ResourceManager.GetString("FileConditionHeader"))

                    For Each info In WeldingConditionDataList
                        ' Each generated condition becomes one line: the literal "value" followed
                        ' by every property value joined with commas. For example, properties
                        ' holding 1 and 2 produce "value,1,2".
                        sw.WriteLine(String.Format("value,{0}", String.Join(",", properties.Select(Function(x) x.GetValue(info)))))
                    Next
                    ' A fixed comment block from resources closes the file after the data lines.
                    sw.WriteLine(My.Resources.ResourceManager.GetString("FileConditionComment"))
                End Using
            Catch ex As Exception
                ' Any failure while creating or writing the file is reported with one generic
                ' message. The dialog and the generated data stay as they were.
                MessageBox.Show(My.Resources.ResourceManager.GetString("MessageFailedSave"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ' メニュー設定
    Private Sub StripMenuItemSettings_Click(sender As Object, e As EventArgs) Handles StripMenuItemSettings.Click
        Dim frm As New frmWeldCondGenSettings()
        ' The result is captured before the settings form is disposed. Only OK triggers a reload,
        ' so Cancel leaves the current inputs and grid untouched.
        Dim DialogResult = frm.ShowDialog(Me)
        frm.Dispose()

        If DialogResult = DialogResult.OK Then
            ReloadForm()
            ' Forces the grid to repaint right away with the values produced by the reload.
            DataGridViewGenerationConditions.Refresh()
        End If
    End Sub

    ' メニュー終了
    Private Sub StripMenuItemExit_Click(sender As Object, e As EventArgs) Handles StripMenuItemExit.Click
        Me.Close()
    End Sub


    ' テーブルレイアウトの描画は手動で行う　作図情報
    Private Sub TableLayoutPanelDrawingInformation_CellPaint(sender As Object, e As TableLayoutCellPaintEventArgs) Handles TableLayoutPanelDrawingInformation.CellPaint

        Dim backBrush As SolidBrush
        ' Shades only the value column (column 1) of a data row whose flag is off. For example,
        ' row 3 is drawn in ControlDark when EnableList(2) is False. Row 0 and column 0 always get
        ' the normal Control background.
        If e.Column = 1 AndAlso e.Row > 0 AndAlso Not EnableList(e.Row - 1) Then
            ' 背景色
            backBrush = New SolidBrush(SystemColors.ControlDark)
        Else
            ' 背景色
            backBrush = New SolidBrush(SystemColors.Control)
        End If
        e.Graphics.FillRectangle(backBrush, e.CellBounds)
        ' A new brush is created and disposed on every cell paint, so no GDI object is held
        ' between paints.
        backBrush.Dispose()

        ' 枠色
        Dim DrawRect = e.CellBounds
        If e.Row = 0 Then
            ' The top row's rectangle is shifted down one pixel so its upper border line falls
            ' inside the cell and is not clipped.
            DrawRect.Y += 1
        End If
        ' DrawRectangle covers Width + 1 pixels, so shrinking the width by one keeps the right
        ' border inside the cell bounds.
        DrawRect.Width -= 1
        ' Row 9 is treated as the last row. Its height is reduced so the bottom border line is
        ' drawn inside the panel.
        If e.Row = 9 Then
            DrawRect.Height -= 1
        End If

        If e.Column = 0 Then
            ' 上下左右
            e.Graphics.DrawRectangle(Pens.Black, DrawRect)
        Else
            e.Graphics.DrawRectangle(Pens.Black, DrawRect)
        End If

    End Sub

    Private Sub CheckResisterStatus()
        ' In VB, comparing a String with = Nothing is also true for an empty string. Either way, a
        ' facility with no name is shown as not registered.
        If FacilitiesInformationSettingData.Instance.FacilitiesName = Nothing OrElse FacilitiesInformationSettingData.Instance.FacilitiesName = "" Then
            ChangeResisterStatus(False)
        ElseIf FacilitiesInformationSettingData.Instance.WeldingRobot = -1 Then
            ChangeResisterStatus(False)
        ElseIf FacilitiesInformationSettingData.Instance.PowerSupply = -1 Then
            ChangeResisterStatus(False)
        ElseIf FacilitiesInformationSettingData.Instance.WireMaterial = -1 Then
            ChangeResisterStatus(False)
        ElseIf FacilitiesInformationSettingData.Instance.WireDiameter = -1 Then
            ChangeResisterStatus(False)
        Else

            ' 電源毎のチェック
            For index = 0 To 3
                ' Every Current and Feed entry for this power supply index must be non-empty. All
                ' returns True for an empty collection, so an empty list passes this check.
                Dim listValue = FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(index)
                If Not listValue.Current.All(Function(value) value <> "") Then
                    ChangeResisterStatus(False)
                    Exit For
                End If

                If Not listValue.Feed.All(Function(value) value <> "") Then
                    ChangeResisterStatus(False)
                    Exit For
                End If

                ' Each case also requires the welding method and wire extension for that index to
                ' be set (not -1). It then sets the status and returns, which ends the check.
                Select Case index
                    Case 0
                        If FacilitiesInformationSettingData.Instance.WeldingMethod1 = -1 Then
                            ChangeResisterStatus(False)
                        ElseIf FacilitiesInformationSettingData.Instance.WireExtension1 = -1 Then
                            ChangeResisterStatus(False)
                        Else
                            ChangeResisterStatus(True)
                        End If
                        Return
                    Case 1
                        If FacilitiesInformationSettingData.Instance.WeldingMethod2 = -1 Then
                            ChangeResisterStatus(False)
                        ElseIf FacilitiesInformationSettingData.Instance.WireExtension2 = -1 Then
                            ChangeResisterStatus(False)
                        Else
                            ChangeResisterStatus(True)
                        End If
                        Return
                    Case 2
                        If FacilitiesInformationSettingData.Instance.WeldingMethod3 = -1 Then
                            ChangeResisterStatus(False)
                        ElseIf FacilitiesInformationSettingData.Instance.WireExtension3 = -1 Then
                            ChangeResisterStatus(False)
                        Else
                            ChangeResisterStatus(True)
                        End If
                        Return
                    Case 3
                        If FacilitiesInformationSettingData.Instance.WeldingMethod4 = -1 Then
                            ChangeResisterStatus(False)
                        ElseIf FacilitiesInformationSettingData.Instance.WireExtension4 = -1 Then
                            ChangeResisterStatus(False)
                        Else
                            ChangeResisterStatus(True)
                        End If
                        Return
                End Select
            Next
        End If

    End Sub

    ''' <summary>
    ''' Shows whether the facilities registration is complete. When it is, the label shows the
    ''' facility name in blue; otherwise it shows the NG message in red.
    ''' </summary>
    Private Sub ChangeResisterStatus(status As Boolean)

        If status Then
            Dim NameText As String = FacilitiesInformationSettingData.Instance.FacilitiesName
            ' Names longer than eight characters keep their first seven characters plus "...". For
            ' example, the 10-character "ABCDEFGHIJ" becomes "ABCDEFG...", while an 8-character
            ' name is shown unchanged.
            If NameText.Length > 8 Then
                NameText = NameText.Substring(0, 7)
                NameText &= "..."
            End If
            LabelResisterStatus.Text = String.Format("{0} : {1}", My.Resources.ResourceManager.GetString("LabelFacilitiesName"), NameText)
            LabelResisterStatus.ForeColor = Color.Blue
        Else
            ' The LabelResisterStatus resource acts as a template, and its "{status}" placeholder
            ' is replaced with the NG text.
            LabelResisterStatus.Text = My.Resources.ResourceManager.GetString("LabelResisterStatus").Replace("{status}", My.Resources.ResourceManager.GetString("LabelResisterStatusNG"))
            LabelResisterStatus.ForeColor = Color.Red
        End If

    End Sub

End Class
