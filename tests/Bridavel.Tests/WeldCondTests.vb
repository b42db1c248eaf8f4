Imports System.Windows.Forms
Imports Bridavel
Imports Xunit

''' <summary>
''' The weld-condition generator (frmWeldCondGen) as a user drives it: registered equipment,
''' joint, position, leg lengths, current, then "generate". Needs a display (xvfb-run).
''' </summary>
<Collection("Bridavel")>
Public Class WeldCondTests

    Private Shared Function OpenGenerator() As frmWeldCondGen
        If g_RegData Is Nothing Then Bridavel.My.MyApplication.InitializeGlobals()
        RegisterEquipment()
        Dim f As New frmWeldCondGen(Nothing, New List(Of DataGridViewRow))
        f.Show()
        Application.DoEvents()
        f.ComboBoxPowerSupply.SelectedIndex = 0
        f.ComboBoxJointShape.SelectedIndex = 0                    ' fillet
        f.ComboBoxIncreaceLegLength.SelectedIndex = 0
        f.NumericUpDownPlateThickness1.Value = 12
        f.NumericUpDownPlateThickness2.Value = 12
        Return f
    End Function

    <Fact>
    Public Sub HorizontalFilletOfLeg10IsTwoLayersOfOneAndThreePasses()
        Dim f As frmWeldCondGen = OpenGenerator()
        Try
            f.ComboBoxWeldingPotision.SelectedIndex = 1           ' horizontal
            f.NumericUpDownLegLength1.Value = 10
            f.NumericUpDownLegLength2.Value = 10
            f.TextBoxCommandCurrentValue.Text = "250"
            f.ButtonConditionGeneration.PerformClick()

            Dim list As List(Of WeldingConditionData) = f.WeldingConditionDataList
            Assert.Equal({1, 2, 2, 2}, list.Select(Function(d) d.Layer).ToArray())
            Assert.Equal({1, 1, 2, 3}, list.Select(Function(d) d.Pass).ToArray())
            ' 250 A on the table: 7.5 m/min; speed from feed × wire area × 100 / bead area × spatter loss.
            Assert.Equal(7.5D, list(0).Fead)
            Assert.True(list.All(Function(d) d.Speed > 0 AndAlso d.Current = 250))
            ' The grid shows one row per pass and the output button is enabled.
            Assert.Equal(4, f.DataGridViewGenerationConditions.RowCount)
            Assert.True(f.ButtonJobOutput.Enabled)

            ' A changed leg length discards the result.
            f.NumericUpDownLegLength1.Value = 12
            Assert.Empty(f.WeldingConditionDataList)
            Assert.False(f.ButtonJobOutput.Enabled)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ZoomingTheMapReleasesTheButtonsAndDrawingItReplaces()
        Dim f As frmWeldCondGen = OpenGenerator()
        Try
            f.ComboBoxWeldingPotision.SelectedIndex = 1           ' horizontal
            f.NumericUpDownLegLength1.Value = 10
            f.NumericUpDownLegLength2.Value = 10
            f.TextBoxCommandCurrentValue.Text = "250"
            f.ButtonConditionGeneration.PerformClick()
            Dim before() As Control = f.PanelFront.Controls.Cast(Of Control)().ToArray()
            Dim drawing As Drawing.Image = before.OfType(Of PictureBox)().Single().Image
            f.ButtonPlus.PerformClick()
            Assert.All(before, Sub(c) Assert.True(c.IsDisposed))
            Assert.Throws(Of ArgumentException)(Function() drawing.Width)
            Assert.Equal(before.Length, f.PanelFront.Controls.Count)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DownwardFilletIsOnePassPerLayerAndLongerLegsSplitIntoLayers()
        Dim f As frmWeldCondGen = OpenGenerator()
        Try
            f.ComboBoxWeldingPotision.SelectedIndex = 0           ' downward
            f.NumericUpDownLegLength1.Value = 8
            f.NumericUpDownLegLength2.Value = 8
            f.TextBoxCommandCurrentValue.Text = "300"
            f.ButtonConditionGeneration.PerformClick()
            Assert.Single(f.WeldingConditionDataList)
            Dim one As WeldingConditionData = f.WeldingConditionDataList(0)
            Assert.Equal(0D, one.ToolShiftX)
            Assert.Equal(0D, one.Amplitude)

            f.NumericUpDownLegLength1.Value = 16
            f.NumericUpDownLegLength2.Value = 16
            f.TextBoxCommandCurrentValue.Text = "300"
            f.ButtonConditionGeneration.PerformClick()
            Dim list As List(Of WeldingConditionData) = f.WeldingConditionDataList
            Assert.Equal({1, 2}, list.Select(Function(d) d.Layer).ToArray())
            Assert.True(list.All(Function(d) d.Pass = 1))
            ' The second layer fills three times the first one's area, so it travels slower, aims
            ' higher and weaves.
            Assert.True(list(1).Speed < list(0).Speed)
            Assert.True(list(1).ToolShiftX > 0D)
            Assert.True(list(1).Amplitude > 0D)
            Assert.Equal(2, f.DataGridViewGenerationConditions.RowCount)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub HeatInputLimitSplitsGroovesIntoEvenlySpacedPassesUnderTheLimit()
        Dim f As frmWeldCondGen = OpenGenerator()
        Try
            ' A 45° L bevel without and with a root gap of 4 and a 60° V groove with that gap, 18 deep,
            ' downward at 250 A and limited to 10000 J/cm: the layers are split into passes.
            For Each groove As (Shape As Integer, Angle As Integer, Gap As Integer) In {(1, 45, 0), (1, 45, 4), (3, 60, 4)}
                f.ComboBoxJointShape.SelectedIndex = groove.Shape
                f.ComboBoxWeldingPotision.SelectedIndex = 0
                f.NumericUpDownGrooveAngle.Value = groove.Angle
                f.NumericUpDownGrooveLength.Value = 18
                f.NumericUpDownRootGap.Value = groove.Gap
                f.CheckBoxHeatInputLimit.Checked = True
                f.ComboBoxHeatInputLimit.SelectedIndex = 0
                f.TextBoxCommandCurrentValue.Text = "250"
                f.ButtonConditionGeneration.PerformClick()

                Dim list As List(Of WeldingConditionData) = f.WeldingConditionDataList
                Assert.Contains(list, Function(d) d.Pass >= 3)
                ' No pass holds more metal than the reference pass, so none exceeds the limit.
                Assert.All(list, Sub(d) Assert.InRange(d.Intake, 1, 10000))
                ' The passes of a layer are evenly spaced across it.
                For Each layer In list.GroupBy(Function(d) d.Layer)
                    Dim x() As Decimal = layer.Select(Function(d) d.ToolShiftX).ToArray()
                    For i As Integer = 2 To x.Length - 1
                        Assert.InRange(x(i) - x(i - 1) - (x(1) - x(0)), -0.02D, 0.02D)
                    Next
                Next
            Next
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub JGrooveLayersAboveTheRootRadiusAndHeatInputSplitsStayUnderTheLimit()
        Dim f As frmWeldCondGen = OpenGenerator()
        Try
            f.ComboBoxJointShape.SelectedIndex = 2                ' J groove
            f.ComboBoxWeldingPotision.SelectedIndex = 0           ' downward
            f.NumericUpDownPlateThickness1.Value = 25
            f.NumericUpDownPlateThickness2.Value = 25
            f.NumericUpDownGrooveAngle.Value = 35
            f.NumericUpDownRootGap.Value = 0
            ' Radius 6, groove 24: layer tops 6, 13, 20, 24; the second layer is the first one above
            ' the radius, and its top lies above twice the radius.
            f.NumericUpDownRootRadius.Value = 6
            f.NumericUpDownGrooveLength.Value = 24
            f.TextBoxCommandCurrentValue.Text = "250"
            f.ButtonConditionGeneration.PerformClick()
            Dim list As List(Of WeldingConditionData) = f.WeldingConditionDataList
            Assert.Equal({1, 2, 3, 4}, list.Select(Function(d) d.Layer).ToArray())
            Assert.True(list.All(Function(d) d.Speed > 0))

            ' With the limit 10000 J/cm each layer is split into passes of at most the reference
            ' bead area (300 A, 30 V, 60 cm/min: 9000 J/cm), so no pass reaches the limit.
            f.NumericUpDownRootRadius.Value = 10
            f.NumericUpDownGrooveLength.Value = 30
            f.CheckBoxHeatInputLimit.Checked = True
            f.ComboBoxHeatInputLimit.SelectedIndex = 0
            f.TextBoxCommandCurrentValue.Text = "300"
            f.ButtonConditionGeneration.PerformClick()
            list = f.WeldingConditionDataList
            Assert.Equal({1, 2, 3}, list.Where(Function(d) d.Layer = 1).Select(Function(d) d.Pass).ToArray())
            Assert.True(list.All(Function(d) d.Intake < 10000))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Equipment registration, OK and No (kept without a file of its own), while the generator's settings file
    ''' cannot be written (a folder stands in its place): the user is told that the settings were not saved.
    ''' </summary>
    <Fact>
    Public Sub RegistrationWhoseSettingsCannotBeSavedSaysSo()
        Dim f As frmWeldCondGen = OpenGenerator()
        Dim setting As String = WeldCondGenSettingData.Instance.SettingFileFullPath
        IO.Directory.CreateDirectory(setting)
        Dim told As String = Nothing, box As Timer = Nothing
        Answer(Of frmFacilitiesRegistration)(Sub(r)
                                                 Answer(Of Form)(Sub(q)
                                                                     q.DialogResult = DialogResult.No
                                                                     box = Answer(Of Form)(Sub(m)
                                                                                         told = m.Text
                                                                                         m.DialogResult = DialogResult.OK
                                                                                     End Sub, "MessageBoxForm")
                                                                 End Sub, "MessageBoxForm")
                                                 r.ButtonOK.PerformClick()
                                             End Sub)
        Try
            f.ButtonResister.PerformClick()
            Assert.Equal(Bridavel.My.Resources.ResourceManager.GetString("MessageError"), told)
        Finally
            box?.Dispose()
            f.Close()
            IO.Directory.Delete(setting)
        End Try
    End Sub

    <Fact>
    Public Sub EditWithTheLayerColumnHiddenGreysTheLockedToolShiftColumn()
        Dim s As WeldCondGenSettingData = WeldCondGenSettingData.Instance
        s.LayerCountDisplay = False
        Dim f As frmWeldCondGen = OpenGenerator()
        Try
            f.ComboBoxWeldingPotision.SelectedIndex = 1           ' horizontal
            f.NumericUpDownLegLength1.Value = 10
            f.NumericUpDownLegLength2.Value = 10
            f.TextBoxCommandCurrentValue.Text = "250"
            f.ButtonConditionGeneration.PerformClick()
            ' A click on a row opens the result window; Edit unlocks only the current column.
            Dim click As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            click.Invoke(f.DataGridViewGenerationConditions, {New DataGridViewCellEventArgs(0, 0)})
            Dim w As frmWeldingCondition = Application.OpenForms.OfType(Of frmWeldingCondition).Single()
            w.ButtonEdit.PerformClick()
            ' Column 0 is the pass, column 1 the tool shift X, which stays locked.
            Assert.True(w.DataGridView.Columns(1).ReadOnly)
            Assert.Equal(System.Drawing.SystemColors.ControlDark, w.DataGridView(1, 1).Style.BackColor)
        Finally
            f.Close()
            s.LayerCountDisplay = True
        End Try
    End Sub

End Class
