Imports System.Math

''' <summary>
''' The pieces frmWeldCondGen calls and no other file holds: reloading the form from the settings,
''' filling the generation grid, the downward fillet calculation and the grid/table event handlers.
''' </summary>
Partial Public Class frmWeldCondGen

    ''' <summary>
    ''' Grid columns in the order of frmWeldingCondition: display flag, group (0 head, 1 tool shift,
    ''' 2 power, 3 weaving, 4 arc sensor, 5 crater), resource key stem and cell text.
    ''' </summary>
    Private Function ConditionColumns() As List(Of (Show As Boolean, Group As Integer, Key As String, Text As Func(Of WeldingConditionData, Integer, String)))
        ' Rebuilt from the settings on every call; the list order is the grid column order, as
        ' ReloadWeldingConditions writes cell c from entry c's Text and ReloadForm sizes and
        ' titles each column by its Group and Key.
        Dim s As WeldCondGenSettingData = WeldCondGenSettingData.Instance
        ' Arc sensor values are shown on the first row only, as in frmWeldingCondition.
        Dim firstRow = Function(v As Integer, r As Integer) If(r = 0, v.ToString(), "-")
        ' FindAll keeps only entries whose display flag (Item1) is set, in order; with only
        ' LayerCount and WeldingSpeed shown, the grid gets two columns, group 0 then group 2.
        Return New List(Of (Boolean, Integer, String, Func(Of WeldingConditionData, Integer, String))) From {
            (s.LayerCountDisplay, 0, "LayerCount", Function(d, r) d.Layer.ToString()),
            (s.PassCountDisplay, 0, "PassCount", Function(d, r) d.Pass.ToString()),
            (s.ToolShiftXDisplay, 1, "ToolShiftX", Function(d, r) d.ToolShiftX.ToString("0.00")),
            (s.ToolShiftYDisplay, 1, "ToolShiftY", Function(d, r) d.ToolShiftY.ToString("0.00")),
            (s.ToolShiftZDisplay, 1, "ToolShiftZ", Function(d, r) d.ToolShiftZ.ToString("0.00")),
            (s.ToolShiftBDisplay, 1, "ToolShiftB", Function(d, r) d.ToolShiftB.ToString("0.00")),
            (s.CommandCurrentValueDisplay, 2, "CommandCurrentValue", Function(d, r) d.Current.ToString()),
            (s.WireFeedRateDisplay, 2, "WireFeedRate", Function(d, r) d.Fead.ToString("0.0")),
            (s.CommandVoltageValueDisplay, 2, "CommandVoltage", Function(d, r) d.Voltage.ToString("0.0")),
            (s.WeldingSpeedDisplay, 2, "WeldingSpeed", Function(d, r) d.Speed.ToString()),
            (s.HeatIntakeDisplay, 2, "HeatIntake", Function(d, r) d.Intake.ToString()),
            (s.WeavingAmplitudeDisplay, 3, "WeavingAmplitude", Function(d, r) d.Amplitude.ToString("0.0")),
            (s.WeavingFrequencyDisplay, 3, "WeavingFrequency", Function(d, r) d.Frequency.ToString("0.0")),
            (s.WeavingTiltDisplay, 3, "WeavingTilt", Function(d, r) d.Tilt.ToString("0.0")),
            (s.WeavingRotationDisplay, 3, "WeavingRotation", Function(d, r) d.Rotation.ToString("0.0")),
            (s.ArcSensorXAimDisplay, 4, "ArcSensorXAim", Function(d, r) firstRow(d.ArcSensorXAim, r)),
            (s.ArcSensorXCorrectionDisplay, 4, "ArcSensorXCorrection", Function(d, r) firstRow(d.ArcSensorXCorrection, r)),
            (s.ArcSensorZAimDisplay, 4, "ArcSensorZAim", Function(d, r) firstRow(d.ArcSensorZAim, r)),
            (s.ArcSensorZCorrectionDisplay, 4, "ArcSensorZCorrection", Function(d, r) firstRow(d.ArcSensorZCorrection, r)),
            (s.CraterCurrentDisplay, 5, "CraterCurrent", Function(d, r) d.CraterCurrent.ToString()),
            (s.CraterVoltageDisplay, 5, "CraterVoltage", Function(d, r) d.CraterVoltage.ToString("0.0")),
            (s.CraterTimeDisplay, 5, "CraterTime", Function(d, r) d.CraterTime.ToString("0.0"))
        }.FindAll(Function(c) c.Item1)
    End Function

    '==================================================================================================
    ' 設定の読み直し: 設備情報、入力欄の初期値、生成条件一覧の列
    Public Sub ReloadForm()
        ' Loaded first, because the power supply items below are counted from this file.
        FacilitiesInformationSettingData.Instance.Load(WeldCondGenSettingData.Instance.FacilitiesFilePath)
        Dim s As WeldCondGenSettingData = WeldCondGenSettingData.Instance

        ' Items are the texts "1" to "n", added only while the box is empty; CalcFilletDownward
        ' parses the text and reads ListPowerSupplySettings at that number minus one.
        If ComboBoxPowerSupply.Items.Count = 0 Then
            For i As Integer = 1 To FacilitiesInformationSettingData.Instance.ListPowerSupplySettings.Count
                ComboBoxPowerSupply.Items.Add(i.ToString())
            Next
        End If
        If ComboBoxHeatInputLimit.Items.Count = 0 Then
            ComboBoxHeatInputLimit.Items.AddRange(s.HeatInputLimitList.Cast(Of Object).ToArray())
        End If

        ' 入力欄の初期値(設定に値があるものだけ)
        SetIndex(ComboBoxJointShape, s.JointShape)
        SetIndex(ComboBoxWeldingPotision, s.WeldingPosition)
        SetIndex(ComboBoxIncreaceLegLength, s.IncreaceLegLength)
        SetIndex(ComboBoxHeatInputLimit, s.HeatInputLimit)
        ' The selection is noted first: a change made by SetIndex raises SelectedIndexChanged
        ' itself, but an unchanged index raises nothing, so the handler is then called by hand.
        Dim supply As Integer = ComboBoxPowerSupply.SelectedIndex
        SetIndex(ComboBoxPowerSupply, s.PowerSupply)
        ' 同じ電源のままでも、読み直した設備の電流表から選び直した時と同じく指令電流の範囲と入力可否を決める
        If supply >= 0 AndAlso ComboBoxPowerSupply.SelectedIndex = supply Then ComboBoxPowerSupply_SelectedIndexChanged(ComboBoxPowerSupply, EventArgs.Empty)
        ' Settings hold text; SetValue skips text that does not parse and clamps the rest.
        SetValue(NumericUpDownPlateThickness1, s.PlateThickness1)
        SetValue(NumericUpDownPlateThickness2, s.PlateThickness2)
        SetValue(NumericUpDownLegLength1, s.LegLength1)
        SetValue(NumericUpDownLegLength2, s.LegLength2)
        SetValue(NumericUpDownGrooveAngle, s.GrooveAngle)
        SetValue(NumericUpDownGrooveLength, s.GrooveLength)
        SetValue(NumericUpDownRootGap, s.RootGap)
        SetValue(NumericUpDownRootFace, s.RootFace)
        SetValue(NumericUpDownRootRadius, s.RootRadius)

        ' 生成条件一覧の列
        For Each lst In {headList, toolShiftMidList, powerMidList, weavingMidList, arcSensorMidList, craterMidList,
                         toolShiftBotList, powerBotList, weavingBotList, arcSensorBotList, craterBotList}
            ' Each reload appends one header text per shown column, so the lists are emptied first
            ' to keep them from doubling.
            lst.Clear()
        Next
        ' Both arrays are indexed by Group; group 0 goes to headList directly, so slot 0 only
        ' keeps positions aligned. CellPainting rebuilds the same arrays and maps columns to
        ' groups by these counts.
        Dim mids() As List(Of String) = {headList, toolShiftMidList, powerMidList, weavingMidList, arcSensorMidList, craterMidList}
        Dim bots() As List(Of String) = {headList, toolShiftBotList, powerBotList, weavingBotList, arcSensorBotList, craterBotList}
        Dim widths() As Integer = {s.HeadWidth, s.ToolShiftWidth, s.PowerWidth, s.WeavingWidth, s.ArcSensorWidth, s.CraterWidth}
        DataGridViewGenerationConditions.Rows.Clear()
        DataGridViewGenerationConditions.Columns.Clear()
        For Each c In ConditionColumns()
            ' The header text set here is painted over by CellPainting; sorting is off so a grid
            ' row stays at its list index, which CellClick relies on.
            Dim col As Integer = DataGridViewGenerationConditions.Columns.Add(c.Key, c.Key)
            DataGridViewGenerationConditions.Columns(col).Width = widths(c.Group)
            DataGridViewGenerationConditions.Columns(col).SortMode = DataGridViewColumnSortMode.NotSortable
            ' Group 0 has one header text (key & "Header"); other groups have two, e.g.
            ' ToolShiftXMidHeader and ToolShiftXBotHeader, under a group title.
            If c.Group = 0 Then
                headList.Add(My.Resources.ResourceManager.GetString(c.Key & "Header"))
            Else
                mids(c.Group).Add(My.Resources.ResourceManager.GetString(c.Key & "MidHeader"))
                bots(c.Group).Add(My.Resources.ResourceManager.GetString(c.Key & "BotHeader"))
            End If
        Next

        ReloadWeldingConditions()
    End Sub

    ''' <summary>
    ''' An index outside the items, such as -1, leaves the selection as it is.
    ''' </summary>
    Private Sub SetIndex(ByVal box As ComboBox, ByVal index As Integer)
        If 0 <= index AndAlso index < box.Items.Count Then box.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Parsing uses the current culture; the clamp is needed because a Value outside
    ''' Minimum..Maximum throws. With Maximum 50, "80" sets 50.
    ''' </summary>
    Private Sub SetValue(ByVal box As NumericUpDown, ByVal text As String)
        Dim v As Decimal
        If Decimal.TryParse(text, v) Then box.Value = Min(Max(v, box.Minimum), box.Maximum)
    End Sub

    '==================================================================================================
    ' 生成条件一覧・積層図・編集画面を WeldingConditionDataList に合わせる
    Public Sub ReloadWeldingConditions()
        Dim cols = ConditionColumns()
        DataGridViewGenerationConditions.Rows.Clear()
        ' Row r shows list entry r; r is passed to Text so arc sensor columns show values on row 0
        ' only.
        For r As Integer = 0 To WeldingConditionDataList.Count - 1
            Dim row As Integer = DataGridViewGenerationConditions.Rows.Add()
            For c As Integer = 0 To cols.Count - 1
                DataGridViewGenerationConditions(c, row).Value = cols(c).Text(WeldingConditionDataList(r), r)
            Next
        Next

        ' Highest layer over pass count: layers 1, 2, 2 give "2 / 3".
        If WeldingConditionDataList.Count > 0 Then
            LabelLaminatingMethodRight.Text = String.Format("{0} / {1}", WeldingConditionDataList.Max(Function(d) d.Layer), WeldingConditionDataList.Count)
            PaintLaminateMethod(True)
        Else
            ClearLaminateMethod()
        End If

        ' The edit form gets the list even when it is empty.
        WeldingConditionForm.SetWeldingConditionDataList(WeldingConditionDataList)
        If WeldingConditionForm.Visible Then WeldingConditionForm.DataListRefresh()
    End Sub

    '==================================================================================================
    '隅肉 下向き: 1層1パス。層ごとに脚長を等分し、その増分の三角形断面を溶着する
    Private Sub CalcFilletDownward()
        ' The selected index itself is added to each leg before rounding; leg 8 with index 2 gives
        ' 10.
        Dim intLeg1 As Integer = CInt(Me.NumericUpDownLegLength1.Value + ComboBoxIncreaceLegLength.SelectedIndex)
        Dim intLeg2 As Integer = CInt(Me.NumericUpDownLegLength2.Value + ComboBoxIncreaceLegLength.SelectedIndex)
        ' Legs 10 and 10 give area 50, one layer; legs 14 and 6 give area 42, still one layer;
        ' legs 12 and 12 give area 72 and Ceiling(1.2) = 2 layers.
        Dim dblLeg As Double = Max(intLeg1, intLeg2)

        ' One pass reaches a leg of 10 (area 50); longer legs are split into equal layers.
        Dim intLayer As Integer = If(intLeg1 * intLeg2 * 0.5 <= 50, 1, CInt(Ceiling(dblLeg / 10)))

        Dim FS As FacilitiesInformationSettingData = FacilitiesInformationSettingData.Instance
        ' The 1-based supply number from the combo text; the table pairs its first seven current
        ' and feed entries, and Double.Parse throws on text that is not a number.
        Dim intPowerSupply As Integer = Integer.Parse(ComboBoxPowerSupply.Text)
        Dim table As Tuple(Of Double, Double)() = Enumerable.Range(0, 7).Select(
            Function(i) Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(intPowerSupply - 1).Current(i)), Double.Parse(FS.ListPowerSupplySettings(intPowerSupply - 1).Feed(i)))).ToArray()
        Dim intCurrent As Integer = Integer.Parse(TextBoxCommandCurrentValue.Text)
        Dim WireAutoSpeed As Double = LinearInterpolation(table, intCurrent)
        Dim method As Integer = FS.GetWeldingMethod(intPowerSupply)
        Dim SpatterLoss As Double = SpatterLossCorrect(CType(method, FacilitiesInformationSettingData.WeldingMethod))
        ' A zero feed or spatter factor would make every speed zero, so generation stops with the
        ' list cleared and job output disabled.
        If WireAutoSpeed = 0 OrElse SpatterLoss = 0 Then
            Me.WeldingConditionDataList.Clear()
            Me.ButtonJobOutput.Enabled = False
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The facility's supply, wire material and diameter plus this supply's method and wire
        ' extension select six factors, of which the last three are used here.
        Dim fdk As New FacilitiesInformationDataKey(
            FacilitiesInformationDataList.PowerSupply(FS.PowerSupply),
            FacilitiesInformationDataList.WireMaterial(FS.WireMaterial),
            FacilitiesInformationDataList.WireDiameter(FS.WireDiameter),
            FacilitiesInformationDataList.WeldingMethod(method),
            FacilitiesInformationDataList.WireExtension(FS.GetWireExtension(intPowerSupply)))
        Dim dataParameter As (Single, Single, Single, Single, Single, Single)
        FacilitiesInformationDataParameter.Factor.TryGetValue(fdk, dataParameter)
        ' Voltage is quadratic in the feed f: Item4·f² + Item5·f + Item6; factors 0, 1, 15 with f
        ' = 5 give 20.0.
        Dim Voltage As Double = dataParameter.Item4 * WireAutoSpeed ^ 2 + dataParameter.Item5 * WireAutoSpeed + dataParameter.Item6
        ' Diameter 1.2 gives 1.2² · π / 4 ≈ 1.131.
        Dim wireArea As Double = FacilitiesInformationDataList.WireDiameter(FS.WireDiameter) ^ 2 * PI / 4
        ' With ExcessLoss 0.1, an area of 18 needs 18 / 0.9 = 20 deposited.
        Dim ExcessLoss As Double = ExcessLossCorrect(WeldingPosition.DownWard)
        Dim ASR = GetCalcParameter(JointShape.Fillet, WeldingPosition.DownWard)

        For iLayer As Integer = 1 To intLayer
            ' Layer i fills the triangle between the legs reached by layers i-1 and i.
            Dim leg0 As Double = dblLeg * (iLayer - 1) / intLayer
            ' For a longer leg of 12 in two layers, layer 1 spans 0 to 6 and layer 2 spans 6 to
            ' 12.
            Dim leg1 As Double = dblLeg * iLayer / intLayer
            ' Scaling by short over long leg makes the layers sum to leg1 · leg2 / 2: legs 12 and
            ' 12 give 18 and 54, total 72.
            Dim area As Double = (leg1 ^ 2 - leg0 ^ 2) * 0.5 * Min(intLeg1, intLeg2) / dblLeg
            Dim applyArea As Double = area / (1 - ExcessLoss)
            ' Feed 5, wire area 1.131, applied area 20 and spatter factor 0.9 give 25.4, floored
            ' to 25; a speed of zero or less stops here, before heat intake divides by it.
            Dim Speed As Integer = CInt(Floor(WireAutoSpeed * wireArea * 100 / applyArea * SpatterLoss))
            If Speed <= 0 Then
                Me.WeldingConditionDataList.Clear()
                Me.ButtonJobOutput.Enabled = False
                MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The torch aims at the bisector, raised by half the throat already deposited; later
            ' layers weave across their own width.
            Dim data As New WeldingConditionData With {
                .Layer = iLayer,
                .Pass = 1,
                .ToolShiftX = CDec(Round(leg0 / Sqrt(2) / 2, 2, MidpointRounding.AwayFromZero)),
                .ToolShiftY = 0D,
                .ToolShiftZ = 0D,
                .ToolShiftB = 0D,
                .Current = intCurrent,
                .Fead = CDec(Round(WireAutoSpeed, 1, MidpointRounding.AwayFromZero)),
                .Voltage = CDec(Round(Voltage, 1, MidpointRounding.AwayFromZero)),
                .Speed = Speed,
                .Intake = CInt(Round(intCurrent * Voltage * 60 / Speed)),
                .Amplitude = CDec(Round(If(iLayer = 1, 0, (leg1 - leg0) / 2), 1, MidpointRounding.AwayFromZero)),
                .Frequency = If(iLayer = 1, 0D, 3D),
                .Tilt = 0D,
                .Rotation = 0D,
                .ArcSensorXAim = ASR.X_Target_Value,
                .ArcSensorXCorrection = ASR.X_Correction_Value,
                .ArcSensorZAim = ASR.Z_Target_Value,
                .ArcSensorZCorrection = ASR.Z_Correction_Value,
                .CraterCurrent = ASR.Craterl_Current_Value,
                .CraterVoltage = CDec(Round(ASR.Craterl_Voltage_Value, 1, MidpointRounding.AwayFromZero)),
                .CraterTime = CDec(Round(ASR.Craterl_Time, 1, MidpointRounding.AwayFromZero))
            }
            ' Failing data ends generation with earlier layers cleared, so no partial set remains.
            If Not CheckConditionData(data) Then
                MessageBox.Show(My.Resources.ResourceManager.GetString("MessageGenerationError"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.WeldingConditionDataList.Clear()
                Me.ButtonJobOutput.Enabled = False
                Exit Sub
            End If
            ' Data and area go in at matching positions; neither list is emptied at the start of
            ' this method.
            Me.WeldingConditionDataList.Add(data)
            m_AstList.Add(area)
        Next
    End Sub

    '==================================================================================================
    ' 画面イベント

    ' 設備登録: 登録画面で保存した設備ファイルを設定に残し、読み直す
    Private Sub ButtonResister_Click(sender As Object, e As EventArgs) Handles ButtonResister.Click
        ' Cancelling returns before any save or reload; Using disposes the dialog either way.
        Using frm As New frmFacilitiesRegistration()
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        ' Saved before ReloadForm, which reads the facilities path from the settings.
        WeldCondGenSettingData.Instance.Save()
        ReloadForm()
        CheckResisterStatus()
    End Sub

    ' 行をクリックするとそのパスを積層図で選び、編集画面を開く
    Private Sub DataGridViewGenerationConditions_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewGenerationConditions.CellClick
        If e.RowIndex < 0 Then Return
        ' Rows are 0-based in list order, so row 0 selects pass 1.
        PassSelectChange(e.RowIndex + 1)
        If Not WeldingConditionForm.Visible Then WeldingConditionForm.Show(Me)
    End Sub

    ' 選択は行の色で示すので、グリッドの選択は表示しない
    Private Sub DataGridViewGenerationConditions_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewGenerationConditions.SelectionChanged
        DataGridViewGenerationConditions.ClearSelection()
    End Sub

    ' 見出し3段: 1段目にグループ名(グループの列幅にわたって)、2段目・3段目に項目名
    Private Sub DataGridViewGenerationConditions_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGridViewGenerationConditions.CellPainting
        ' Only column header cells; the corner cell (column -1) and data cells paint by default.
        If e.RowIndex <> -1 OrElse e.ColumnIndex < 0 Then Return
        Dim dgv As DataGridView = DataGridViewGenerationConditions
        Dim groups() As List(Of String) = {headList, toolShiftMidList, powerMidList, weavingMidList, arcSensorMidList, craterMidList}
        Dim bots() As List(Of String) = {headList, toolShiftBotList, powerBotList, weavingBotList, arcSensorBotList, craterBotList}
        Dim titles() As String = {"", "ToolShiftHeader", "WeldingHeader", "WeavingHeader", "ArcSensorHeader", "CraterHeader"}

        ' 列の属するグループとその先頭列
        Dim g As Integer = 0, first As Integer = 0
        ' With 2 head, 4 tool shift and 5 power columns, column 7 moves first 0 → 2 → 6 and ends
        ' at g = 2, inGroup 1; an empty group is stepped over.
        Do While g < groups.Length - 1 AndAlso e.ColumnIndex >= first + groups(g).Count
            first += groups(g).Count
            g += 1
        Loop
        Dim inGroup As Integer = e.ColumnIndex - first

        ' Painting no parts and setting Handled suppresses the default header, so DrawHeaderCell
        ' draws all of it.
        e.Paint(e.CellBounds, DataGridViewPaintParts.None)
        e.Handled = True
        Dim font As Font = dgv.ColumnHeadersDefaultCellStyle.Font
        Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter
        ' Integer thirds: height 61 gives stripes of 20 and 20, the bottom taking the rest.
        Dim h As Integer = e.CellBounds.Height \ 3

        If g = 0 Then
            ' A group 0 header spans all three stripes; the one-pixel shift up and left lets its
            ' frame overlap the neighbour's.
            DrawHeaderCell(e.Graphics, New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y - 1, e.CellBounds.Width, e.CellBounds.Height), headList(inGroup), font, flags)
            Return
        End If

        ' 1段目: グループの先頭列の位置から、グループ全体の幅
        Dim top As New Rectangle(e.CellBounds.X, e.CellBounds.Y, 0, h)
        ' The title starts left of this cell by the widths of the group's earlier columns: second
        ' of two 60-wide columns starts 60 left and is 120 wide.
        For i As Integer = first To first + groups(g).Count - 1
            If i < e.ColumnIndex Then top.X -= dgv.Columns(i).Width
            top.Width += dgv.Columns(i).Width
        Next
        ' Every column in the group redraws the whole title clipped to its own cell, so the pieces
        ' join into one.
        e.Graphics.SetClip(e.CellBounds)
        DrawHeaderCell(e.Graphics, New Rectangle(top.X - 1, top.Y - 1, top.Width, top.Height), My.Resources.ResourceManager.GetString(titles(g)), font, flags)
        DrawHeaderCell(e.Graphics, New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y + h - 1, e.CellBounds.Width, h), groups(g)(inGroup), font, flags)
        DrawHeaderCell(e.Graphics, New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y + 2 * h - 1, e.CellBounds.Width, e.CellBounds.Height - 2 * h + 1), bots(g)(inGroup), font, flags)
        e.Graphics.ResetClip()
    End Sub

    Private Shared Sub DrawHeaderCell(ByVal gr As Graphics, ByVal rect As Rectangle, ByVal text As String, ByVal font As Font, ByVal flags As TextFormatFlags)
        gr.FillRectangle(SystemBrushes.Control, rect)
        gr.DrawRectangle(Pens.Black, rect)
        TextRenderer.DrawText(gr, text, font, rect, Color.Black, flags)
    End Sub

    ' 溶接情報の表も作図情報と同じく手動で描く(背景と枠)
    Private Sub TableLayoutPanelWeldingInformation_CellPaint(sender As Object, e As TableLayoutCellPaintEventArgs) Handles TableLayoutPanelWeldingInformation.CellPaint
        ' DrawRectangle draws the right and bottom edges at X + Width and Y + Height, so the width
        ' is cut by one, the last row's height likewise, and the first row moved down a pixel to
        ' stay inside the panel.
        e.Graphics.FillRectangle(SystemBrushes.Control, e.CellBounds)
        Dim rect As Rectangle = e.CellBounds
        If e.Row = 0 Then rect.Y += 1
        rect.Width -= 1
        If e.Row = TableLayoutPanelWeldingInformation.RowCount - 1 Then rect.Height -= 1
        e.Graphics.DrawRectangle(Pens.Black, rect)
    End Sub

    ' 閉じるときは生成結果の編集画面も閉じる
    Private Sub frmWeldCondGen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If WeldingConditionForm.Visible Then WeldingConditionForm.Close()
    End Sub

End Class
