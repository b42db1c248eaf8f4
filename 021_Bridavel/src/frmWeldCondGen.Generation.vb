' Handles generating welding conditions on this form and keeps the input controls consistent with
' the chosen joint shape and welding position. The generate handler runs only after
' CheckInputInformation returns no message. It then maps the combo texts to the m_JointGeo and
' m_WeldingPos fields and passes them to one Calc routine. ReloadWeldingConditions then shows the
' result, and job output is enabled only if conditions were produced. Changing the joint shape or
' the position resets dependent inputs and calls ClearWeldingConditions, so a new generation is
' needed before job output. The position handler fills the default command current and recommended
' range from DefaultCurrentAndRecommend.
Imports System.IO
Imports System.Configuration
Imports System.Globalization

Partial Public Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

    '現場条件生成

    Private Sub ButtonConditionGeneration_Click(sender As Object, e As EventArgs) Handles ButtonConditionGeneration.Click

        ' CheckInputInformation returns a description of any input problems, and a blank result
        ' means the inputs passed; on failure nothing below runs, so earlier results stay in
        ' place.
        Dim a As String = CheckInputInformation()

        If Not String.IsNullOrWhiteSpace(a) Then

            ' Appends the returned details on a new line after the general generation error text.
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageGenerationError") & vbCrLf & a, My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return

        End If

        ' The lists are emptied before the combo texts are parsed, so any early Return below
        ' leaves them empty without calling ReloadWeldingConditions.
        WeldingConditionDataList.Clear()
        m_AstList.Clear()

        '開先形状取得

        Select Case ComboBoxJointShape.Text

            ' Cases compare against localized resource strings, so matching follows the current UI
            ' resources; Lap has no case here, so a Lap selection stops at Case Else without
            ' generating.
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeFillet") : m_JointGeo = JointShape.Fillet
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeL") : m_JointGeo = JointShape.L
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeJ") : m_JointGeo = JointShape.J
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeV") : m_JointGeo = JointShape.V
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeLPlusFillet") : m_JointGeo = JointShape.LPlusFillet
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeJPlusFillet") : m_JointGeo = JointShape.JPlusFillet
            Case Else : Return

        End Select

        '姿勢取得

        Select Case ComboBoxWeldingPotision.Text

            ' Only downward and horizontal are recognized; any other position text ends
            ' generation.
            Case My.Resources.ResourceManager.GetString("SettingDataWeldingPositionDownward") : m_WeldingPos = WeldingPosition.DownWard
            Case My.Resources.ResourceManager.GetString("SettingDataWeldingPositionHorizon") : m_WeldingPos = WeldingPosition.Horizon
            Case Else : Return

        End Select

        ' Horizontal is handled only for Fillet; every other shape paired with Horizon reaches the
        ' final Else and returns.
        If m_JointGeo = JointShape.Fillet AndAlso m_WeldingPos = WeldingPosition.DownWard Then

            CalcFilletDownward()

        ElseIf m_JointGeo = JointShape.Fillet AndAlso m_WeldingPos = WeldingPosition.Horizon Then

            CalcFilletHorizon()

        ElseIf m_JointGeo = JointShape.L AndAlso m_WeldingPos = WeldingPosition.DownWard Then

            ' CalcBevelFlat takes the shape as a parameter, so the same routine serves L here and
            ' LPlusFillet below.
            CalcBevelFlat(m_JointGeo, m_WeldingPos)

        ElseIf m_JointGeo = JointShape.J AndAlso m_WeldingPos = WeldingPosition.DownWard Then

            ' A root radius under 5 generates as an L bevel: radius 4.5 calls CalcBevelFlat with L
            ' while m_JointGeo stays J, and radius 5 goes to CalcJFlat.
            If CType(NumericUpDownRootRadius.Value, Double) < 5 Then

                CalcBevelFlat(JointShape.L, m_WeldingPos)

            Else

                CalcJFlat(m_JointGeo, m_WeldingPos)

            End If

        ElseIf m_JointGeo = JointShape.V AndAlso m_WeldingPos = WeldingPosition.DownWard Then

            CalcVFlat(m_JointGeo, m_WeldingPos)

        ElseIf m_JointGeo = JointShape.LPlusFillet AndAlso m_WeldingPos = WeldingPosition.DownWard Then

            CalcBevelFlat(m_JointGeo, m_WeldingPos)

        ElseIf m_JointGeo = JointShape.JPlusFillet AndAlso m_WeldingPos = WeldingPosition.DownWard Then

            If CType(NumericUpDownRootRadius.Value, Double) < 5 Then

                ' Same radius threshold as the J case, with LPlusFillet passed in place of
                ' JPlusFillet.
                CalcBevelFlat(JointShape.LPlusFillet, m_WeldingPos)

            Else

                CalcJFlat(m_JointGeo, m_WeldingPos)

            End If

        Else

            Return

        End If

        ' The job output button is only enabled here, never disabled, so it depends on other code
        ' to turn it off.
        ReloadWeldingConditions()

        If WeldingConditionDataList.Count <> 0 Then ButtonJobOutput.Enabled = True

    End Sub

    ''' <summary>
    ''' Requires at least one point; the caller's array is sorted in place by x. Example: points
    ''' (0,10) and (10,30) with x = 5 give slope 2 and return 10 + 2 × 5 = 20.
    ''' </summary>
    Public Function LinearInterpolation(points() As Tuple(Of Double, Double), x As Double) As Double

        Array.Sort(points, Function(a, b) a.Item1.CompareTo(b.Item1))

        ' Any x outside the sorted x range returns 0 without interpolating.
        If x < points(0).Item1 OrElse x > points(points.Length - 1).Item1 Then

            Return 0

        Else

            For i As Integer = 0 To points.Length - 2

                Dim p1 = points(i)

                Dim p2 = points(i + 1)

                ' Segments are scanned from the left, so an x equal to a shared endpoint is
                ' evaluated on the left segment.
                If x >= p1.Item1 AndAlso x <= p2.Item1 Then

                    Dim slope As Double = (p2.Item2 - p1.Item2) / (p2.Item1 - p1.Item1)

                    Return p1.Item2 + slope * (x - p1.Item1)

                End If

            Next

            ' Reached when only one point is given, because the loop runs zero times; also reached
            ' when x is NaN, because every comparison is false.
            Return 0

        End If

    End Function

    Private Sub StripMenuItemHelp_Click(sender As Object, e As EventArgs) Handles StripMenuItemHelp.Click

        ' The culture's three-letter language name selects the help path from AppSettings; when
        ' that file is missing, control falls through to the English file check after End Select.
        Select Case CultureInfo.CurrentCulture.ThreeLetterISOLanguageName

            Case "jpn"
                If File.Exists(ConfigurationManager.AppSettings("HelpJP")) Then

                    ' Process.Start on a document path opens it with the associated application.
                    System.Diagnostics.Process.Start(ConfigurationManager.AppSettings("HelpJP"))
                    Return

                End If

            Case "eng"
                If File.Exists(ConfigurationManager.AppSettings("HelpEN")) Then

                    System.Diagnostics.Process.Start(ConfigurationManager.AppSettings("HelpEN"))
                    Return

                End If

        End Select

        ' Fallback for other languages and for a missing Japanese file; shows an error only when
        ' the English file is also absent.
        If File.Exists(ConfigurationManager.AppSettings("HelpEN")) Then

            System.Diagnostics.Process.Start(ConfigurationManager.AppSettings("HelpEN"))

        Else

            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageHelpNotFound"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub StripMenuItemVersion_Click(sender As Object, e As EventArgs) Handles StripMenuItemVersion.Click

        ' Shown modeless with this form as owner.
        frmWeldCondGenVersion.Show(Me)

    End Sub

    '開先形状の選択

    Private Sub ComboBoxJointShape_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxJointShape.SelectedIndexChanged

        ' The position list is rebuilt for every shape, so any previous position selection,
        ' command current and recommended range are discarded.
        ComboBoxWeldingPotision.Items.Clear()

        TextBoxCommandCurrentValue.Text = ""

        LabelRecommendedRange.Text = ""

        Dim enableHeatInput As Boolean = False

        ' Each flag matches the same index in WeldCondGenSettingData.Instance.WeldingPositionList;
        ' only flagged entries are offered.
        Dim positionEnableList As New List(Of Boolean) From {False, False}

        Select Case ComboBoxJointShape.Text

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeFillet")

                ' EnableList indices follow the order applied below: thickness 1, thickness 2, leg
                ' 1, leg 2, groove angle, groove length, root gap, root face, root radius; Fillet
                ' uses thicknesses and legs only.
                EnableList(0) = True
                EnableList(1) = True
                EnableList(2) = True
                EnableList(3) = True
                EnableList(4) = False
                EnableList(5) = False
                EnableList(6) = False
                EnableList(7) = False
                EnableList(8) = False

                positionEnableList(0) = True
                positionEnableList(1) = True
                enableHeatInput = False

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeL")

                ' L and V use the thicknesses and groove parameters without legs or root radius,
                ' and allow the heat input limit.
                EnableList(0) = True
                EnableList(1) = True
                EnableList(2) = False
                EnableList(3) = False
                EnableList(4) = True
                EnableList(5) = True
                EnableList(6) = True
                EnableList(7) = True
                EnableList(8) = False

                positionEnableList(0) = True
                enableHeatInput = True

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeJ")

                ' J adds the root radius to the L inputs.
                EnableList(0) = True
                EnableList(1) = True
                EnableList(2) = False
                EnableList(3) = False
                EnableList(4) = True
                EnableList(5) = True
                EnableList(6) = True
                EnableList(7) = True
                EnableList(8) = True

                positionEnableList(0) = True
                enableHeatInput = True

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeV")

                EnableList(0) = True
                EnableList(1) = True
                EnableList(2) = False
                EnableList(3) = False
                EnableList(4) = True
                EnableList(5) = True
                EnableList(6) = True
                EnableList(7) = True
                EnableList(8) = False

                positionEnableList(0) = True
                enableHeatInput = True

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeLPlusFillet")

                ' The plus-fillet shapes add the leg lengths to the groove inputs but turn off the
                ' heat input limit.
                EnableList(0) = True
                EnableList(1) = True
                EnableList(2) = True
                EnableList(3) = True
                EnableList(4) = True
                EnableList(5) = True
                EnableList(6) = True
                EnableList(7) = True
                EnableList(8) = False

                positionEnableList(0) = True
                enableHeatInput = False

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeJPlusFillet")

                EnableList(0) = True
                EnableList(1) = True
                EnableList(2) = True
                EnableList(3) = True
                EnableList(4) = True
                EnableList(5) = True
                EnableList(6) = True
                EnableList(7) = True
                EnableList(8) = True

                positionEnableList(0) = True
                enableHeatInput = False

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeLap")

                ' Lap enables the same inputs as Fillet but offers only the second position entry.
                EnableList(0) = True
                EnableList(1) = True
                EnableList(2) = True
                EnableList(3) = True
                EnableList(4) = False
                EnableList(5) = False
                EnableList(6) = False
                EnableList(7) = False
                EnableList(8) = False

                positionEnableList(1) = True
                enableHeatInput = False

        End Select

        ' With shape text matching no case, EnableList keeps its previous values and the position
        ' list stays empty.
        NumericUpDownPlateThickness1.Enabled = EnableList(0)

        NumericUpDownPlateThickness2.Enabled = EnableList(1)

        NumericUpDownLegLength1.Enabled = EnableList(2)

        NumericUpDownLegLength2.Enabled = EnableList(3)

        NumericUpDownGrooveAngle.Enabled = EnableList(4)

        NumericUpDownGrooveLength.Enabled = EnableList(5)

        NumericUpDownRootGap.Enabled = EnableList(6)

        NumericUpDownRootFace.Enabled = EnableList(7)

        NumericUpDownRootRadius.Enabled = EnableList(8)

        ' Disabled inputs are shaded ControlDark, enabled ones Control.
        If EnableList(0) Then

            NumericUpDownPlateThickness1.BackColor = SystemColors.Control

        Else

            NumericUpDownPlateThickness1.BackColor = SystemColors.ControlDark

        End If

        If EnableList(1) Then

            NumericUpDownPlateThickness2.BackColor = SystemColors.Control

        Else

            NumericUpDownPlateThickness2.BackColor = SystemColors.ControlDark

        End If

        If EnableList(2) Then

            NumericUpDownLegLength1.BackColor = SystemColors.Control

        Else

            NumericUpDownLegLength1.BackColor = SystemColors.ControlDark

        End If

        If EnableList(3) Then

            NumericUpDownLegLength2.BackColor = SystemColors.Control

        Else

            NumericUpDownLegLength2.BackColor = SystemColors.ControlDark

        End If

        If EnableList(4) Then

            NumericUpDownGrooveAngle.BackColor = SystemColors.Control

        Else

            NumericUpDownGrooveAngle.BackColor = SystemColors.ControlDark

        End If

        If EnableList(5) Then

            NumericUpDownGrooveLength.BackColor = SystemColors.Control

        Else

            NumericUpDownGrooveLength.BackColor = SystemColors.ControlDark

        End If

        If EnableList(6) Then

            NumericUpDownRootGap.BackColor = SystemColors.Control

        Else

            NumericUpDownRootGap.BackColor = SystemColors.ControlDark

        End If

        If EnableList(7) Then

            NumericUpDownRootFace.BackColor = SystemColors.Control

        Else

            NumericUpDownRootFace.BackColor = SystemColors.ControlDark

        End If

        If EnableList(8) Then

            NumericUpDownRootRadius.BackColor = SystemColors.Control

        Else

            NumericUpDownRootRadius.BackColor = SystemColors.ControlDark

        End If

        ' Positions are added in list order, so index 0 of the combo is the first flagged entry.
        For i As Integer = 0 To positionEnableList.Count - 1

            If positionEnableList(i) Then

                Dim msg As String = WeldCondGenSettingData.Instance.WeldingPositionList(i)
                ComboBoxWeldingPotision.Items.Add(msg)

            End If

        Next

        ' Single-sided groove shapes cap the groove angle at 90 and others at 180; lowering
        ' Maximum below the current value makes NumericUpDown reduce the value to 90.
        If ComboBoxJointShape.Text = My.Resources.ResourceManager.GetString("SettingDataJointShapeL") OrElse
           ComboBoxJointShape.Text = My.Resources.ResourceManager.GetString("SettingDataJointShapeJ") OrElse
           ComboBoxJointShape.Text = My.Resources.ResourceManager.GetString("SettingDataJointShapeLPlusFillet") OrElse
           ComboBoxJointShape.Text = My.Resources.ResourceManager.GetString("SettingDataJointShapeJPlusFillet") Then

            NumericUpDownGrooveAngle.Maximum = 90

        Else

            NumericUpDownGrooveAngle.Maximum = 180

        End If

        If enableHeatInput Then

            CheckBoxHeatInputLimit.Enabled = True

        Else

            ' Unchecked before disabling, so a checked state cannot stay on a shape that does not
            ' offer the limit.
            CheckBoxHeatInputLimit.Checked = False
            CheckBoxHeatInputLimit.Enabled = False

        End If

        ' Any change of shape invalidates previously generated conditions.
        ClearWeldingConditions(sender, e)

        ' Redraws the drawing panel so it reflects the new shape.
        TableLayoutPanelDrawingInformation.Refresh()

    End Sub

    '姿勢の選択

    Private Sub ComboBoxWeldingPotision_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxWeldingPotision.SelectedIndexChanged

        ' With no position selected there is no range to show.
        If ComboBoxWeldingPotision.SelectedIndex = -1 Then

            LabelRecommendedRange.Text = ""
            Return

        End If

        ' A negative wire diameter setting cannot index the diameter table, so the range stays
        ' blank.
        If FacilitiesInformationSettingData.Instance.WireDiameter < 0 Then

            LabelRecommendedRange.Text = ""
            Return

        End If

        ' The setting is an index into the WireDiameter table; the value is converted to Decimal
        ' to match the first part of the dictionary key.
        Dim diameter As Decimal = CDec(FacilitiesInformationDataList.WireDiameter(FacilitiesInformationSettingData.Instance.WireDiameter))

        ' Both start at -1, so text matching no case puts -1 in the key instead of a real shape or
        ' position.
        Dim shape As JointShape = CType(-1, JointShape)
        Dim position As WeldingPosition = CType(-1, WeldingPosition)

        Select Case ComboBoxJointShape.Text

            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeFillet") : shape = JointShape.Fillet
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeL") : shape = JointShape.L
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeJ") : shape = JointShape.J
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeV") : shape = JointShape.V
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeLPlusFillet") : shape = JointShape.LPlusFillet
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeJPlusFillet") : shape = JointShape.JPlusFillet
            ' Unlike the generate handler, Lap is mapped here, so it can receive a recommended
            ' range.
            Case My.Resources.ResourceManager.GetString("SettingDataJointShapeLap") : shape = JointShape.Lap

        End Select

        Select Case ComboBoxWeldingPotision.Text

            Case My.Resources.ResourceManager.GetString("SettingDataWeldingPositionDownward") : position = WeldingPosition.DownWard
            Case My.Resources.ResourceManager.GetString("SettingDataWeldingPositionHorizon") : position = WeldingPosition.Horizon

        End Select

        Dim data As (Decimal, JointShape, WeldingPosition) = (diameter, shape, position)

        ' An absent key returns before the label update and before ClearWeldingConditions, leaving
        ' both untouched.
        If Not DefaultCurrentAndRecommend.ContainsKey(data) Then Return

        ' The value holds the default command current followed by the recommended lower and upper
        ' limits.
        Dim value = DefaultCurrentAndRecommend(data)

        Dim defaultCurrent As Integer = value.Item1

        Dim recommendedLowerLimit As Integer = value.Item2

        Dim recommendedUpperLimit As Integer = value.Item3

        ' A saved command current overrides the table default. If it does not parse,
        ' the table default is kept.
        If Not String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.CommandCurrentValue) Then

            Dim savedCurrent As Integer
            If Integer.TryParse(WeldCondGenSettingData.Instance.CommandCurrentValue, savedCurrent) Then defaultCurrent = savedCurrent

        End If

        ' The current is written only within CommandCurrentMin to CommandCurrentMax inclusive;
        ' otherwise the text box keeps its existing text.
        If CommandCurrentMin <= defaultCurrent AndAlso defaultCurrent <= CommandCurrentMax Then

            TextBoxCommandCurrentValue.Text = String.Format("{0}", defaultCurrent)

        End If

        ' Fills the {lower} and {upper} placeholders of the localized label template with the
        ' table limits.
        LabelRecommendedRange.Text = My.Resources.ResourceManager.GetString("LabelRecommendedRange").Replace("{lower}", recommendedLowerLimit.ToString).Replace("{upper}", recommendedUpperLimit.ToString)

        ' A new position makes earlier generated conditions obsolete.
        ClearWeldingConditions(sender, e)

    End Sub

End Class
