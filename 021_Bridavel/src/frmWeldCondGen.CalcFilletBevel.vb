' Builds the per-layer, per-pass welding condition rows for two joint types, a horizontal fillet
' and a groove joint, from the form's leg, groove and power-supply inputs. Both routines split the
' joint into layers and work out the area each pass must fill. Each reads wire feed from the
' selected power supply's seven-point current/feed table through LinearInterpolation, takes
' voltage as a quadratic in feed, and sets travel speed so the wire fed matches that area. Each
' row is checked by CheckConditionData, then appended to WeldingConditionDataList while its area
' is appended to m_AstList in the same order. Any failure clears WeldingConditionDataList,
' disables ButtonJobOutput, shows an error and leaves the routine.
Imports System.Math

Partial Public Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

    '溶接高さの判定値は下から高さ [, 幅 , 切り石]

    '入熱量制限判定用の基準溶接条件テーブル

    '隅肉足長 水平固定
    Private Sub CalcFilletHorizon()
        ' The selected index of ComboBoxIncreaceLegLength is added to the entered leg, so index 2
        ' with a leg of 8 gives 10; CInt then turns the Decimal sum into an Integer.
        Dim intLeg1 As Integer = CInt(Me.NumericUpDownLegLength1.Value + ComboBoxIncreaceLegLength.SelectedIndex)

        Dim intLeg2 As Integer = CInt(Me.NumericUpDownLegLength2.Value + ComboBoxIncreaceLegLength.SelectedIndex)

        ' Half of leg1 times leg2, the fillet triangle area, only decides between one layer and
        ' several; legs 10 and 10 give 50.
        Dim dblSectionArea As Double = intLeg1 * intLeg2 * 0.5

        Dim dblLeg As Double = intLeg1

        Dim intLayer As Integer = 0

        Dim intPathCount As Integer = 0

        ' Up to an area of 32 the fillet is laid in one layer; above that the count is leg1 over 8
        ' rounded up, so leg 10 gives 2 layers and leg 17 gives 3. Only leg1 sets the count.
        If dblSectionArea <= 32 Then
            intLayer = 1
        Else
            intLayer = CInt(Math.Ceiling(dblLeg / 8))
        End If

        ' The leg is shared equally by the layers: leg 10 with 2 layers gives an applied leg of
        ' 16, a ratio of 0.625 and an effective per-layer leg dblEff of 5.
        Dim dblApplyLeg As Double = intLayer * 8

        Dim dblLegRatio As Double = dblLeg / dblApplyLeg

        Dim dblEff As Double = 8 * dblLegRatio

        Dim dblApplySectionArea As Double = dblApplyLeg * dblLegRatio

        ' Layer n holds n^2 - (n-1)^2 = 2n - 1 passes, so layers 1, 2 and 3 get 1, 3 and 5 passes.
        For iLayer = 1 To intLayer
            Dim intPath As Integer = CInt(iLayer ^ 2 - (iLayer - 1) ^ 2)

            For iPath = 1 To intPath
                ' Every pass uses the same triangle area, half of dblEff squared. With dblEff 5
                ' this is 12.5, and this is the value stored in m_AstList for the pass.
                Dim dblApplyAROfTrapezoid As Double = 0.5 * dblEff ^ 2

                ' Integer.Parse throws if the power-supply text is not a number; the value is
                ' 1-based, so it is reduced by one to index ListPowerSupplySettings.
                Dim intPowerSupply As Integer = Integer.Parse(ComboBoxPowerSupply.Text)

                ' Seven current/feed points of the selected power supply, each parsed from text,
                ' form the table that LinearInterpolation reads; it is rebuilt on every pass from
                ' the same settings, so every pass gets the same feed.
                Dim CurrentandFead As Tuple(Of Double, Double)() =
                        {Tuple.Create(Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Current(0)), Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Feed(0))),
                         Tuple.Create(Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Current(1)), Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Feed(1))),
                         Tuple.Create(Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Current(2)), Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Feed(2))),
                         Tuple.Create(Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Current(3)), Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Feed(3))),
                         Tuple.Create(Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Current(4)), Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Feed(4))),
                         Tuple.Create(Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Current(5)), Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Feed(5))),
                         Tuple.Create(Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Current(6)), Double.Parse(FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(intPowerSupply - 1).Feed(6)))}

                Dim intCurrent As Integer = Integer.Parse(TextBoxCommandCurrentValue.Text)

                ' A feed of 0 from the interpolation is treated as a failed lookup and ends the
                ' whole generation, clearing the list so rows from earlier passes cannot be
                ' output.
                Dim WireAutoSpeed As Double = LinearInterpolation(CurrentandFead, intCurrent)

                If WireAutoSpeed = 0 Then
                    Me.WeldingConditionDataList.Clear()
                    Me.ButtonJobOutput.Enabled = False
                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' Welding method and wire extension come from the numbered setting fields that
                ' match the power supply. The spatter factor scales speed: methods 0, 1 and 2 give
                ' 0.936, 0.953 and 0.97, while method 3 gives 0, which makes Speed 0 and stops
                ' generation at the speed check below.
                Dim WeldingMethod As Integer = 0
                Dim WireExtension As Integer = 0
                Dim SpatterLoss As Double
                Select Case intPowerSupply
                    Case 1
                        WeldingMethod = FacilitiesInformationSettingData.Instance.WeldingMethod1
                        WireExtension = FacilitiesInformationSettingData.Instance.WireExtension1
                        Select Case FacilitiesInformationSettingData.Instance.WeldingMethod1
                            Case 0
                                SpatterLoss = 0.936
                            Case 1
                                SpatterLoss = 0.953
                            Case 2
                                SpatterLoss = 0.97
                            Case 3
                                SpatterLoss = 0
                        End Select
                    Case 2
                        WeldingMethod = FacilitiesInformationSettingData.Instance.WeldingMethod2
                        WireExtension = FacilitiesInformationSettingData.Instance.WireExtension2
                        Select Case FacilitiesInformationSettingData.Instance.WeldingMethod2
                            Case 0
                                SpatterLoss = 0.936
                            Case 1
                                SpatterLoss = 0.953
                            Case 2
                                SpatterLoss = 0.97
                            Case 3
                                SpatterLoss = 0
                        End Select
                    Case 3
                        WeldingMethod = FacilitiesInformationSettingData.Instance.WeldingMethod3
                        WireExtension = FacilitiesInformationSettingData.Instance.WireExtension3
                        Select Case FacilitiesInformationSettingData.Instance.WeldingMethod3
                            Case 0
                                SpatterLoss = 0.936
                            Case 1
                                SpatterLoss = 0.953
                            Case 2
                                SpatterLoss = 0.97
                            Case 3
                                SpatterLoss = 0
                        End Select
                    Case 4
                        WeldingMethod = FacilitiesInformationSettingData.Instance.WeldingMethod4
                        WireExtension = FacilitiesInformationSettingData.Instance.WireExtension4
                        Select Case FacilitiesInformationSettingData.Instance.WeldingMethod4
                            Case 0
                                SpatterLoss = 0.936
                            Case 1
                                SpatterLoss = 0.953
                            Case 2
                                SpatterLoss = 0.97
                            Case 3
                                SpatterLoss = 0
                        End Select
                End Select

                ' The lookup key combines the global power supply, wire material and wire diameter
                ' with this supply's welding method and extension, each mapped through
                ' FacilitiesInformationDataList.
                Dim fdk As New FacilitiesInformationDataKey(
                    FacilitiesInformationDataList.PowerSupply.Item(FacilitiesInformationSettingData.Instance.PowerSupply),
                    FacilitiesInformationDataList.WireMaterial.Item(FacilitiesInformationSettingData.Instance.WireMaterial),
                    FacilitiesInformationDataList.WireDiameter.Item(FacilitiesInformationSettingData.Instance.WireDiameter),
                    FacilitiesInformationDataList.WeldingMethod.Item(WeldingMethod),
                    FacilitiesInformationDataList.WireExtension.Item(WireExtension)
                    )

                Dim dataParameter As (Single, Single, Single, Single, Single, Single)
                ' If the key has no entry, TryGetValue leaves all six factors at 0, so Voltage
                ' below comes out 0.
                FacilitiesInformationDataParameter.Factor.TryGetValue(fdk, dataParameter)

                ' Voltage is a quadratic in feed built from factors 4 to 6: Item4 times feed
                ' squared, plus Item5 times feed, plus Item6.
                Dim Voltage As Double = (dataParameter.Item4 * WireAutoSpeed ^ 2 + dataParameter.Item5 * WireAutoSpeed + dataParameter.Item6)

                Dim ExcessLoss As Double = 0.22

                ' With a loss of 0.22 the extra area is 0.22/0.78 of the pass area, about 3.53 for
                ' 12.5. Times 2 times the layer count minus 1, it gives the bead height, 10.58 for
                ' two layers.
                Dim SectionArea1 As Double = ExcessLoss * dblApplyAROfTrapezoid / (1 - ExcessLoss)

                Dim BeadHeight As Double = SectionArea1 * (intLayer * 2 - 1)

                ' Dividing by (layers - 1) squared gives an infinite or NaN Double when there is
                ' one layer, with no exception thrown; that case takes the single-layer branch
                ' below and never reads Gradient. With two layers Gradient equals the bead height,
                ' 10.58.
                Dim Gradient As Double = BeadHeight / (intLayer - 1) ^ 2

                Dim FrontLeg As Double = 0

                Dim BackLeg As Double = 0

                Dim FrontTripLeg As Double = 0

                Dim BackTripLeg As Double = 0

                Dim Speed As Integer = 0

                ' Inner layers fill the pass area plus Gradient, and the top layer of a
                ' multi-layer fillet fills the bare pass area. A single-layer fillet fills the
                ' pass area divided by 0.78. For example, 12.5 becomes 23.08 for the inner layer
                ' of a two-layer fillet.
                If iLayer = intLayer Then
                    If iLayer = 1 Then
                        BackLeg = dblApplyAROfTrapezoid / (1 - ExcessLoss)
                        FrontLeg = 0
                    Else
                        BackLeg = dblApplyAROfTrapezoid
                        FrontLeg = dblApplyAROfTrapezoid + Gradient
                    End If

                    ' Travel speed is feed times the wire cross-section (half the diameter squared
                    ' times pi) times 100, divided by the area to fill, times the spatter factor,
                    ' and floored to an Integer; a larger area gives a slower speed.
                    Speed = CInt(Floor(WireAutoSpeed * ((FacilitiesInformationDataList.WireDiameter(FacilitiesInformationSettingData.Instance.WireDiameter) / 2)) ^ 2 * Math.PI * 100 / BackLeg * SpatterLoss))
                Else
                    FrontLeg = dblApplyAROfTrapezoid + Gradient
                    Speed = CInt(Floor(WireAutoSpeed * ((FacilitiesInformationDataList.WireDiameter(FacilitiesInformationSettingData.Instance.WireDiameter) / 2)) ^ 2 * Math.PI * 100 / FrontLeg * SpatterLoss))
                End If

                ' The square root of twice an area is the leg of a right isosceles triangle of
                ' that area, so 23.08 gives about 6.79; this leg scales the torch shifts below.
                FrontTripLeg = (2 * FrontLeg) ^ 0.5

                BackTripLeg = (2 * BackLeg) ^ 0.5

                ' A speed of 0 or less ends generation here, so the heat-input division below
                ' never divides by 0.
                If Speed <= 0 Then
                    Me.WeldingConditionDataList.Clear()
                    Me.ButtonJobOutput.Enabled = False
                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' Heat input for the pass is current times voltage times 60, divided by speed.
                Dim AveArcPower As Double = intCurrent * Voltage * 60 / Speed

                ' These fixed fillet values go into differently named row fields: LegStretch into
                ' Amplitude, EndCurrent into Frequency, TandemOffset into Tilt and Amplitude into
                ' Rotation.
                Dim LegStretch As Double = 2.0R

                Dim EndCurrent As Double = 3

                Dim TandemOffset As Double = 45

                Dim Amplitude As Double = 0

                ' OffsetZ, sent as ToolShiftX, starts at (layer - 1) times the leg plus 0.1464
                ' times the leg and falls by half a leg per pass. Swing, sent as ToolShiftZ, rises
                ' from 0 by half a leg per pass; VB's / is floating division, so (iPath - 1) / 2
                ' steps by 0.5. For leg 6.79 in layer 2, passes 1 and 2 get 7.78 with 0 and 4.39
                ' with 3.39.
                Dim OffsetX As Double = 0.1464 * FrontTripLeg

                Dim OffsetZ As Double = (iLayer - 1) * FrontTripLeg - (iPath - 1) * 0.5 * FrontTripLeg + OffsetX

                Dim OffsetY As Double = 0

                Dim Swing As Double = (iPath - 1) / 2 * FrontTripLeg

                Dim RotOffsetZ As Double = -22.5

                ' The last pass of each layer, pass 2n - 1, is forced to a shift of 1 and a
                ' rotation of 0; in layer 1 this is the only pass. For example, layer 2 pass 3
                ' gets 1 while Swing stays 6.79.
                If iPath = iLayer ^ 2 - (iLayer - 1) ^ 2 Then
                    OffsetZ = 1.0R
                    RotOffsetZ = 0
                End If

                ' Arc-sensor and crater settings depend only on joint and position, so every
                ' fillet row gets the same seven values.
                Dim ASR As (Integer, Integer, Integer, Integer, Integer, Double, Double) = GetCalcParameter(JointShape.Fillet, WeldingPosition.Horizon)

                ' Shifts are rounded to 2 decimals and electrical values to 1, with halves away
                ' from zero; Intake uses Math.Round with no mode, which rounds halves to even.
                Dim WeldingConditionDataResult As New WeldingConditionData With {
                        .Layer = iLayer,
                        .Pass = iPath,
                        .ToolShiftX = Math.Round(OffsetZ, 2, MidpointRounding.AwayFromZero),
                        .ToolShiftY = Math.Round(OffsetY, 2, MidpointRounding.AwayFromZero),
                        .ToolShiftZ = Math.Round(Swing, 2, MidpointRounding.AwayFromZero),
                        .ToolShiftB = Math.Round(RotOffsetZ, 2, MidpointRounding.AwayFromZero),
                        .Current = intCurrent,
                        .Fead = Math.Round(WireAutoSpeed, 1, MidpointRounding.AwayFromZero),
                        .Voltage = Math.Round(Voltage, 1, MidpointRounding.AwayFromZero),
                        .Speed = Speed,
                        .Intake = Math.Round(AveArcPower),
                        .Amplitude = Math.Round(LegStretch, 1, MidpointRounding.AwayFromZero),
                        .Frequency = Math.Round(EndCurrent, 1, MidpointRounding.AwayFromZero),
                        .Tilt = Math.Round(TandemOffset, 1, MidpointRounding.AwayFromZero),
                        .Rotation = Math.Round(Amplitude, 1, MidpointRounding.AwayFromZero),
                        .ArcSensorXAim = ASR.Item1,
                        .ArcSensorXCorrection = ASR.Item2,
                        .ArcSensorZAim = ASR.Item3,
                        .ArcSensorZCorrection = ASR.Item4,
                        .CraterCurrent = ASR.Item5,
                        .CraterVoltage = Math.Round(ASR.Item6, 1, MidpointRounding.AwayFromZero),
                        .CraterTime = Math.Round(ASR.Item7, 1, MidpointRounding.AwayFromZero)
                        }

                ' A row that fails CheckConditionData ends the whole run; otherwise the row and
                ' its pass area are appended together, so WeldingConditionDataList and m_AstList
                ' grow in step.
                If CheckConditionData(WeldingConditionDataResult) = False Then
                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageGenerationError"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.WeldingConditionDataList.Clear()
                    Me.ButtonJobOutput.Enabled = False
                    Exit Sub
                Else
                    Me.WeldingConditionDataList.Add(WeldingConditionDataResult)
                    m_AstList.Add(dblApplyAROfTrapezoid)
                End If
            Next iPath
        Next iLayer
    End Sub

    '開先継手
    Private Sub CalcBevelFlat(JointGeo As JointShape, WeldingPos As WeldingPosition)

        ' The legs get the same increase as in the fillet routine; here they only add the fillet
        ' triangle to an L-plus-fillet joint's total area.
        Dim intLeg1 As Integer = CInt(Me.NumericUpDownLegLength1.Value + ComboBoxIncreaceLegLength.SelectedIndex)

        Dim intLeg2 As Integer = CInt(Me.NumericUpDownLegLength2.Value + ComboBoxIncreaceLegLength.SelectedIndex)

        Dim dblOpenAngle As Double = CDbl(Me.NumericUpDownGrooveAngle.Value)

        Dim dblOpenLength As Double = CDbl(Me.NumericUpDownGrooveLength.Value)

        Dim dblOpenGap As Double = CDbl(Me.NumericUpDownRootGap.Value)

        Dim dblRootFace As Double = CDbl(Me.NumericUpDownRootFace.Value)

        Dim dblRootRadius As Double = CDbl(Me.NumericUpDownRootRadius.Value)

        Dim dblLegStretch As Double

        Dim dblEndCurrent As Double

        Dim dblTandemOffset As Double

        Dim dblAmplitude As Double

        Dim dblRotation As Double

        Dim dblOffsetY As Double

        Dim dblOpenLength1 As Double = dblOpenLength

        ' Dividing by 180/pi converts the groove angle from degrees to radians for Tan, so 45
        ' becomes about 0.785.
        dblOpenAngle /= 180.0 / Math.PI

        Dim TangentOffset As Double

        Dim TangentOffsetag As Double

        Dim dblCross As Double

        Dim intPlateSide As Boolean

        ' The total area computed here becomes the last layer's area. With no gap, the slope is
        ' measured over the whole groove length; with a gap, over the groove length minus the root
        ' face. An L joint adds half of slope width plus gap, and an L-plus-fillet adds leg1 times
        ' leg2 over 2. An L joint with gap 0, length 10 and 45 degrees gives 0 + 50 + 5 = 55.
        ' Other shapes leave 0 and no gap flag.
        Select Case JointGeo

            Case JointShape.L

                If dblOpenGap = 0 Then
                    dblCross = dblOpenLength * dblOpenGap + dblOpenLength ^ 2 * Tan(dblOpenAngle) / 2 + (dblOpenLength * Tan(dblOpenAngle) + dblOpenGap) / 2
                    intPlateSide = False
                Else
                    dblCross = dblOpenLength * dblOpenGap + (dblOpenLength - dblRootFace) ^ 2 * Tan(dblOpenAngle) / 2 + ((dblOpenLength - dblRootFace) * Tan(dblOpenAngle) + dblOpenGap) / 2
                    intPlateSide = True
                End If

            Case JointShape.LPlusFillet

                If dblOpenGap = 0 Then
                    dblCross = dblOpenLength * dblOpenGap + dblOpenLength ^ 2 * Tan(dblOpenAngle) / 2 + (intLeg1 * intLeg2) / 2
                    intPlateSide = False
                Else
                    dblCross = dblOpenLength * dblOpenGap + (dblOpenLength - dblRootFace) ^ 2 * Tan(dblOpenAngle) / 2 + (intLeg1 * intLeg2) / 2
                    intPlateSide = True
                End If

        End Select

        ' The threshold key is the shape, whether a root gap is present, and whether heat input
        ' limiting is on, so the same groove can split into layers differently when limiting is
        ' on.
        Dim OpenShape As (JointShape, Boolean, Boolean) = (JointGeo, intPlateSide, Me.CheckBoxHeatInputLimit.Checked)

        Dim PhiBorderLine, PhiBorderWidth, PhiBorderCut As Double

        Dim intLayer As Integer = 0

        Dim dblLayerDec As Double

        Dim dblCut As Double

        Dim intCurrent As Integer

        Dim WireAutoSpeed As Double

        Dim Voltage As Double

        Dim Speed As Double

        Dim AveArcPower As Double

        Dim AstPath As Double

        Dim PassCount As Integer

        Dim SpeedC As Double

        ' The three thresholds are read as the depth for one layer (Line), the depth band per
        ' added layer (Width) and a cut; a key with no entry ends generation with an error.
        If Me.WeldingHeightThreshold.ContainsKey(OpenShape) Then
            Dim WeldingHeightThreshold As (Double, Double, Double) = Me.WeldingHeightThreshold(OpenShape)

            PhiBorderLine = WeldingHeightThreshold.Item1
            PhiBorderWidth = WeldingHeightThreshold.Item2
            PhiBorderCut = WeldingHeightThreshold.Item3
        Else

            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageGenerationError"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)

            Me.WeldingConditionDataList.Clear()

            Me.ButtonJobOutput.Enabled = False

            Exit Sub

        End If

        ' A groove no deeper than Line is one layer at full depth with no step.
        If dblOpenLength1 <= PhiBorderLine Then
            intLayer = 1

            dblOpenLength = dblOpenLength1

            dblLayerDec = 0.0R

            dblCut = 0.0R
        ElseIf (PhiBorderLine < dblOpenLength1 AndAlso dblOpenLength1 <= PhiBorderLine + PhiBorderWidth) Then
            intLayer = 2

            dblOpenLength = PhiBorderLine + (dblOpenLength1 - PhiBorderLine - PhiBorderCut) / 2

            dblLayerDec = 0.0R

            dblCut = PhiBorderCut + (dblOpenLength1 - PhiBorderLine - PhiBorderCut) / 2
        Else
            Dim OpenLengthAveDec As Double = (dblOpenLength1 - PhiBorderLine - PhiBorderCut) / PhiBorderWidth + 2

            intLayer = CInt(Math.Ceiling(OpenLengthAveDec))

            dblOpenLength = PhiBorderLine

            dblLayerDec = (dblOpenLength1 - PhiBorderLine - PhiBorderCut) / (intLayer - 2)

            dblCut = PhiBorderCut
        End If

        ' These carry from layer to layer: dblOpenLengthag holds the previous layer's groove depth
        ' and dblCrossag the cumulative area up to it.
        Dim dblLayerOpenLength As Double = 0

        Dim dblOpenLengthag As Double = 0

        Dim dblLayerCross As Double = 0

        Dim dblCrossag As Double = 0

        Dim Ast As Double = 0


        ' Each layer starts as a single pass; if heat input limiting splits it, intPath becomes
        ' the pass count and later passes reuse the values set on the first pass.
        For iLayer = 1 To intLayer

            Dim Judge As Boolean = False

            Dim iPass As Integer = 0

            Dim intPath As Integer = 1

            ' The loop body runs before its test, so every layer yields at least one row.
            Do
                iPass = iPass + 1

                If Judge = False Then

                    ' Cumulative area up to this layer's depth is the groove triangle, plus the
                    ' gap strip when there is a gap; the last layer always takes the full joint
                    ' area dblCross, which includes the top.
                    dblLayerOpenLength = dblOpenLength + (iLayer - 1) * dblLayerDec

                    If iLayer < intLayer AndAlso dblOpenGap = 0 Then
                        dblLayerCross = dblLayerOpenLength * dblOpenGap + dblLayerOpenLength ^ 2 * Tan(dblOpenAngle) / 2
                    ElseIf iLayer < intLayer AndAlso dblOpenGap <> 0 Then
                        dblLayerCross = dblLayerOpenLength * dblOpenGap + (dblLayerOpenLength - dblRootFace) ^ 2 * Tan(dblOpenAngle) / 2
                    Else
                        dblLayerCross = dblCross
                    End If

                    ' Ast is only the area this layer adds: the cumulative area minus the previous
                    ' one. At 45 degrees with no gap, depths 6 and 10 give 18 and 50, so the
                    ' layers add 18 and 32.
                    Ast = dblLayerCross - dblCrossag

                    dblCrossag = dblLayerCross

                    ' Feed and voltage follow the fillet routine, except that welding method and
                    ' extension come from GetWeldingMethod and GetWireExtension for this supply.
                    Dim intPowerSupply As Integer = Integer.Parse(Me.ComboBoxPowerSupply.Text)

                    Dim SettingData As FacilitiesInformationSettingData = FacilitiesInformationSettingData.Instance

                    Dim CurrentandFead As Tuple(Of Double, Double)() =
                        {Tuple.Create(Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Current(0)), Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Feed(0))),
                         Tuple.Create(Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Current(1)), Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Feed(1))),
                         Tuple.Create(Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Current(2)), Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Feed(2))),
                         Tuple.Create(Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Current(3)), Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Feed(3))),
                         Tuple.Create(Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Current(4)), Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Feed(4))),
                         Tuple.Create(Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Current(5)), Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Feed(5))),
                         Tuple.Create(Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Current(6)), Double.Parse(SettingData.ListPowerSupplySettings(intPowerSupply - 1).Feed(6)))
                        }

                    ' Integer.Parse throws if the command current text is not a whole number.
                    intCurrent = Integer.Parse(TextBoxCommandCurrentValue.Text)

                    WireAutoSpeed = LinearInterpolation(CurrentandFead, intCurrent)

                    If WireAutoSpeed = 0 Then
                        Me.WeldingConditionDataList.Clear()
                        Me.ButtonJobOutput.Enabled = False
                        MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    Dim fdk As New FacilitiesInformationDataKey(
                            FacilitiesInformationDataList.PowerSupply.Item(SettingData.PowerSupply),
                            FacilitiesInformationDataList.WireMaterial.Item(SettingData.WireMaterial),
                            FacilitiesInformationDataList.WireDiameter.Item(SettingData.WireDiameter),
                            FacilitiesInformationDataList.WeldingMethod.Item(SettingData.GetWeldingMethod(intPowerSupply)),
                            FacilitiesInformationDataList.WireExtension.Item(SettingData.GetWireExtension(intPowerSupply))
                            )

                    Dim dataParameter As (Single, Single, Single, Single, Single, Single)
                    ' If the key has no entry, all factors stay 0 and the voltage comes out 0.
                    FacilitiesInformationDataParameter.Factor.TryGetValue(fdk, dataParameter)

                    Voltage = (dataParameter.Item4 * WireAutoSpeed ^ 2 + dataParameter.Item5 * WireAutoSpeed + dataParameter.Item6)

                    ' The spatter factor comes from a table keyed by welding method instead of
                    ' fixed per-method values.
                    Dim SpatterLoss As Double = Me.SpatterLossCorrect.Item(SettingData.GetWeldingMethod(intPowerSupply))

                    Dim ExcessLoss As Double = Me.ExcessLossCorrect.Item(WeldingPos)

                    ' For downward welding, speed is the wire area (d squared times pi over 4)
                    ' times feed times 100, divided by the layer area, times spatter, then
                    ' floored. AstPath set here is also used by the heat-input split below.
                    Select Case WeldingPos
                        Case WeldingPosition.DownWard

                            AstPath = FacilitiesInformationDataList.WireDiameter(SettingData.WireDiameter) ^ 2 * Math.PI / 4.0

                            Speed = WireAutoSpeed * AstPath * 100.0 / Ast * SpatterLoss

                            Speed = Math.Floor(Speed)

                        Case WeldingPosition.Horizon

                    End Select

                    ' A speed of 0 or less ends generation before the heat-input line can divide
                    ' by it.
                    If Speed <= 0 Then
                        Me.WeldingConditionDataList.Clear()
                        Me.ButtonJobOutput.Enabled = False
                        MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    AveArcPower = intCurrent * Voltage * 60 / Speed

                    ' With limiting on, a layer whose heat input reaches the selected limit is
                    ' rebuilt from the reference condition stored for that limit as an Integer.
                    ' Its current, voltage and area give a reference feed and a per-pass figure,
                    ' and these set how many passes the layer needs.
                    If Judge = False Then
                        If CheckBoxHeatInputLimit.Checked = True Then
                            ' Double.Parse throws if the selected limit text is not a number.
                            Dim HeatInputLimit As Double = Double.Parse(Me.ComboBoxHeatInputLimit.Text)

                            If HeatInputLimit <= AveArcPower Then
                                Dim HeatInputLimitReferenceCondition As (Double, Double, Double, Double) = Me.HeatInputLimitReferenceConditions.Item(CInt(HeatInputLimit))

                                Dim intCurrentC As Double = HeatInputLimitReferenceCondition.Item1

                                Dim ReferenceVoltage As Double = HeatInputLimitReferenceCondition.Item2

                                Dim ReferenceAst As Double = HeatInputLimitReferenceCondition.Item3

                                ' The reference feed is read from the same seven-point table at
                                ' the reference current; a result of 0 aborts as before.
                                Dim ReferenceAead As Double = LinearInterpolation(CurrentandFead, intCurrentC)

                                If ReferenceAead = 0 Then
                                    Me.WeldingConditionDataList.Clear()
                                    Me.ButtonJobOutput.Enabled = False
                                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If

                                Dim PassAst As Double = ReferenceAead * AstPath * 100.0 / ReferenceAst * SpatterLoss

                                ' Math.Ceiling rounds up, so 2.2 gives 3 and no pass holds more
                                ' than PassAst. E.g. Ast 120 and PassAst 43.1 give 2.78, which
                                ' becomes 3 passes.
                                PassCount = CInt(Math.Ceiling(Ast / PassAst))

                                ' A layer that is over the limit but still fits in one pass ends
                                ' generation; this also keeps PassCount - 1 at 1 or more in the
                                ' offset spreads below.
                                If PassCount <= 1 Then
                                    Me.WeldingConditionDataList.Clear()
                                    Me.ButtonJobOutput.Enabled = False
                                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If

                                ' Each pass fills an equal share, so 120 over 3 passes gives 40
                                ' each, and the speed is worked out again for that share with the
                                ' reference feed.
                                Dim LayerAst As Double = Ast / PassCount

                                Select Case WeldingPos
                                    Case WeldingPosition.DownWard

                                        SpeedC = ReferenceAead * AstPath * 100.0 / LayerAst * SpatterLoss

                                        SpeedC = Math.Floor(SpeedC)

                                    Case WeldingPosition.Horizon

                                End Select

                                ' The reference current, feed and voltage replace the layer's
                                ' values, along with the new speed, heat input and per-pass area.
                                ' Judge = True then makes the remaining passes skip the whole
                                ' calculation and reuse these values.
                                Dim AveArcPowerC As Double = intCurrentC * ReferenceVoltage * 60 / SpeedC

                                intCurrent = CInt(intCurrentC)

                                WireAutoSpeed = ReferenceAead

                                Voltage = ReferenceVoltage

                                Speed = SpeedC

                                AveArcPower = AveArcPowerC

                                Ast = LayerAst

                                Judge = True

                                ' With intPath set to the pass count, Loop Until runs exactly
                                ' PassCount passes for this layer.
                                intPath = PassCount

                            End If
                        End If
                    End If

                End If

                ' Split layers use fixed values of 1.0 and 3.0 for Amplitude and Frequency and
                ' spread their passes across the layer width.
                If Judge = True Then

                    dblLegStretch = 1.0

                    dblEndCurrent = 3.0

                    dblTandemOffset = 0.0R
                    dblAmplitude = 0.0R

                    ' With no gap, every split pass in layer 1 gets offset 0 and ToolShiftZ 0.
                    If dblOpenGap = 0 Then
                        If iLayer = 1 Then
                            TangentOffset = 0
                            TangentOffsetag = 0
                        Else
                            ' The first pass sits at 1 and the last pass sits 1 short of the
                            ' width at the top of the layer below. E.g. width 10 with 3 passes
                            ' gives 1, 5 and 9.
                            If iPass = 1 Then
                                TangentOffset = 1
                            ElseIf iPass < PassCount Then
                                TangentOffset = 1 + (dblOpenLengthag * Tan(dblOpenAngle) - 2) * (iPass - 1) / (PassCount - 1)
                            Else
                                TangentOffset = dblOpenLengthag * Tan(dblOpenAngle) - 1
                            End If

                            ' ToolShiftZ gets the previous layer's groove depth.
                            TangentOffsetag = dblOpenLengthag
                        End If
                    Else
                        ' With a gap, layer 1 spreads its passes from 1 to gap - 1, so gap 6 with
                        ' 3 passes gives 1, 3 and 5. Higher layers take the width as the slope
                        ' above the root face plus half the gap.
                        If iLayer = 1 Then
                            TangentOffset = 1 + (dblOpenGap - 2) * (iPass - 1) / (PassCount - 1)
                            TangentOffsetag = 0
                        Else
                            If iPass = 1 Then
                                TangentOffset = 1
                            ElseIf iPass < PassCount Then
                                TangentOffset = 1 + ((dblOpenLengthag - dblRootFace) * Tan(dblOpenAngle) + dblOpenGap / 2 - 2) * (iPass - 1) / (PassCount - 1)
                            Else
                                TangentOffset = (dblOpenLengthag - dblRootFace) * Tan(dblOpenAngle) + dblOpenGap / 2 - 1
                            End If

                            TangentOffsetag = dblOpenLengthag
                        End If
                    End If

                    dblOffsetY = 0.0R

                    dblRotation = 0.0R
                Else

                    ' An unsplit pass spans a width via dblLegStretch, sent as Amplitude, with
                    ' dblEndCurrent, sent as Frequency, at speed over 18, so speed 36 gives 2.0.
                    ' With no gap, layer 1 uses fixed 2.0 and 3.0, and later layers use the
                    ' previous layer's width minus 2.
                    If dblOpenGap = 0 Then
                        If iLayer = 1 Then
                            dblLegStretch = 2.0R
                            dblEndCurrent = 3.0R
                        Else
                            dblLegStretch = dblOpenLengthag * Tan(dblOpenAngle) - 2
                            dblEndCurrent = Speed / 18
                        End If
                    Else
                        ' A one-layer gapped joint uses gap - 2 and speed over 18. In a
                        ' multi-layer joint, layer 1 uses gap - 2 and 3.0, and later layers use
                        ' the slope above the root face plus the full gap, minus 2.
                        If intLayer = 1 Then
                            dblLegStretch = dblOpenGap - 2
                            dblEndCurrent = Speed / 18
                        Else
                            If iLayer = 1 Then
                                dblLegStretch = dblOpenGap - 2
                                dblEndCurrent = 3.0R
                            Else
                                dblLegStretch = (dblOpenLengthag - dblRootFace) * Tan(dblOpenAngle) + dblOpenGap - 2
                                dblEndCurrent = Speed / 18
                            End If
                        End If

                        ' Only gapped joints are raised to at least 2, so gap 3 gives 1, which
                        ' becomes 2.
                        If dblLegStretch < 2 Then
                            dblLegStretch = 2
                        End If
                    End If

                    dblTandemOffset = 0.0R

                    dblAmplitude = 0.0R

                    ' An unsplit pass is centred: it is offset by half the previous layer's sloped
                    ' width, measured above the root face when there is a gap, and by 0 in layer
                    ' 1.
                    If dblOpenGap = 0 Then
                        If iLayer = 1 Then
                            TangentOffset = 0
                            TangentOffsetag = 0
                        Else
                            TangentOffset = dblOpenLengthag * Tan(dblOpenAngle) / 2
                            TangentOffsetag = dblOpenLengthag
                        End If
                    Else
                        If iLayer = 1 Then
                            TangentOffset = 0
                            TangentOffsetag = 0
                        Else
                            TangentOffset = (dblOpenLengthag - dblRootFace) * Tan(dblOpenAngle) / 2
                            TangentOffsetag = dblOpenLengthag
                        End If
                    End If

                    dblOffsetY = 0.0R

                    dblRotation = 0.0R

                End If

                ' Row fields and rounding follow the fillet routine; Speed is already floored, and
                ' CInt on AveArcPower rounds halves to even.
                Dim Asr As (Integer, Integer, Integer, Integer, Integer, Double, Double) = GetCalcParameter(JointGeo, WeldingPos)

                Dim weldingConditionDataResult As New WeldingConditionData With {
                    .Layer = iLayer,
                    .Pass = iPass,
                    .ToolShiftX = Math.Round(TangentOffset, 2, MidpointRounding.AwayFromZero),
                    .ToolShiftY = Math.Round(dblOffsetY, 2, MidpointRounding.AwayFromZero),
                    .ToolShiftZ = Math.Round(TangentOffsetag, 2, MidpointRounding.AwayFromZero),
                    .ToolShiftB = Math.Round(dblRotation, 2, MidpointRounding.AwayFromZero),
                    .Current = intCurrent,
                    .Fead = Math.Round(WireAutoSpeed, 1, MidpointRounding.AwayFromZero),
                    .Voltage = Math.Round(Voltage, 1, MidpointRounding.AwayFromZero),
                    .Speed = CInt(Speed),
                    .Intake = CInt(AveArcPower),
                    .Amplitude = Math.Round(dblLegStretch, 1, MidpointRounding.AwayFromZero),
                    .Frequency = Math.Round(dblEndCurrent, 1, MidpointRounding.AwayFromZero),
                    .Tilt = Math.Round(dblTandemOffset, 1, MidpointRounding.AwayFromZero),
                    .Rotation = Math.Round(dblAmplitude, 1, MidpointRounding.AwayFromZero),
                    .ArcSensorXAim = Asr.Item1,
                    .ArcSensorXCorrection = Asr.Item2,
                    .ArcSensorZAim = Asr.Item3,
                    .ArcSensorZCorrection = Asr.Item4,
                    .CraterCurrent = Asr.Item5,
                    .CraterVoltage = Math.Round(Asr.Item6, 1, MidpointRounding.AwayFromZero),
                    .CraterTime = Math.Round(Asr.Item7, 1, MidpointRounding.AwayFromZero)
                }

                ' When the layer was split, Ast is the per-pass share, so m_AstList gets one entry
                ' per pass, matching the rows.
                If CheckConditionData(weldingConditionDataResult) = False Then
                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageGenerationError"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.WeldingConditionDataList.Clear()
                    Me.ButtonJobOutput.Enabled = False
                    Exit Sub
                Else
                    Me.WeldingConditionDataList.Add(weldingConditionDataResult)
                    m_AstList.Add(Ast)
                End If
            Loop Until iPass = intPath

            ' Only after all passes does this layer's depth become the previous depth used for the
            ' next layer's widths and ToolShiftZ.
            dblOpenLengthag = dblLayerOpenLength
        Next iLayer
    End Sub

End Class
