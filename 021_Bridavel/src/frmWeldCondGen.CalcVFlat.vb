' Turns the drawing inputs for a V groove welded in the flat position into a list of welding
' conditions, one record per layer and pass, and keeps the command-current and drawing inputs in
' step with that list. CalcVFlat works out the groove's cross-section and splits its depth into
' layers, using thresholds looked up by joint shape, gap and heat-limit choice. It then derives
' the speed, voltage and heat input of each pass from the selected power supply's current/feed
' table, and appends each record to WeldingConditionDataList and its area to m_AstList.
' GetCalcParameter supplies the arc sensor and crater values for every record. The event handlers
' bound the command current to the selected supply's range and call ClearWeldingConditions when an
' input changes, so a changed input discards the generated list; CheckInputInformation reports
' which input groups are incomplete.
Imports System.ComponentModel
Imports Bridavel.FacilitiesInformationSettingData
Partial Public Class frmWeldCondGen
	Inherits Form

	''' <summary>
	''' CalcVFlat
	''' </summary>
	Private Sub CalcVFlat(ByVal JointGeo As JointShape, ByVal WeldingPos As WeldingPosition)
		Dim L1 As Integer = CInt(NumericUpDownLegLength1.Value + ComboBoxIncreaceLegLength.SelectedIndex)
		Dim L2 As Integer = CInt(NumericUpDownLegLength2.Value + ComboBoxIncreaceLegLength.SelectedIndex)
		Dim GrooveAngle As Double = CDbl(NumericUpDownGrooveAngle.Value)
		Dim GrooveLength As Double = CDbl(NumericUpDownGrooveLength.Value)
		Dim RootGap As Double = CDbl(NumericUpDownRootGap.Value)
		Dim RootFace As Double = CDbl(NumericUpDownRootFace.Value)
		Dim RootRadius As Double = CDbl(NumericUpDownRootRadius.Value)

		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'''断面積計算
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Dim L As Double
		L = GrooveLength

		'開先下端角度をラジアン変換
		GrooveAngle = GrooveAngle / (180.0R / Math.PI)

		Dim jointarea As Double
		Dim openingFlag As Boolean
		' A zero root gap chooses the branch that uses the full groove depth. A non-zero gap
		' subtracts RootFace from the depth before the tapered term. openingFlag records which
		' branch ran and becomes part of the threshold lookup key.
		If RootGap = 0.0R Then
			jointarea = (GrooveLength * RootGap) + (GrooveLength ^ 2 * Math.Tan(GrooveAngle / 2)) +
							((2 * GrooveLength * Math.Tan(GrooveAngle / 2) + RootGap) / 2)
			openingFlag = False
		Else
			jointarea = (GrooveLength * RootGap) + ((GrooveLength - RootFace) ^ 2 * Math.Tan(GrooveAngle / 2)) +
							((2 * (GrooveLength - RootFace) * Math.Tan(GrooveAngle / 2) + RootGap) / 2)
			openingFlag = True
		End If

		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'''計算部
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

		' 計算結果を取得
		Dim kind As (JointShape, Boolean, Boolean) = (JointGeo, openingFlag, CheckBoxHeatInputLimit.Checked)

		' The key combines joint shape, whether the groove has a root gap, and whether heat input
		' is limited. If no threshold tuple exists for that combination, nothing is generated and
		' any earlier results are discarded.
		If Not WeldingHeightThreshold.ContainsKey(kind) Then
			System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("MessageGenerationError"), My.Resources.ResourceManager.GetString("MessageError"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
			WeldingConditionDataList.Clear()
			ButtonJobOutput.Enabled = False
		Else
			' Item1 is the depth limit for the first layer, Item2 the depth limit for each later
			' layer, and Item3 the bridge length reserved for the final layer.
			Dim taskThreshold = WeldingHeightThreshold(kind)
			Dim HeightLimit1 As Double = taskThreshold.Item1
			Dim HeightLimit2 As Double = taskThreshold.Item2
			Dim BridgeLen As Double = taskThreshold.Item3

			' ④ ブリッジ先付け長さの算出
			Dim numLayer As Integer
			Dim bridgeLength As Double
			Dim passPitch As Double
			Dim latterBridgeLength As Double
			' Chooses the layer count from the depth. Example with limits 6 and 4 and bridge
			' length 2: a depth of 5 gives one layer. A depth of 8 gives two layers with
			' bridgeLength = 6 + ((8-6)-2)/2 = 6. A depth of 15 gives (15-6-2)/4+2 = 3.75, rounded
			' up to 4 layers, with passPitch = 7/2 = 3.5.
			If GrooveLength <= HeightLimit1 Then
				numLayer = 1
				bridgeLength = GrooveLength
				passPitch = 0.0R
				latterBridgeLength = 0.0R
			ElseIf (HeightLimit1 < GrooveLength) AndAlso (GrooveLength <= (HeightLimit1 + HeightLimit2)) Then
				numLayer = 2
				bridgeLength = HeightLimit1 + (((GrooveLength - HeightLimit1) - BridgeLen) / 2)
				passPitch = 0.0R
				latterBridgeLength = (BridgeLen + (GrooveLength - HeightLimit1 - BridgeLen) / 2)
			Else
				Dim numLayer_emp As Double = (GrooveLength - HeightLimit1 - BridgeLen) / HeightLimit2 + 2
				numLayer = CInt(Math.Ceiling(numLayer_emp))
				bridgeLength = HeightLimit1
				passPitch = (GrooveLength - HeightLimit1 - BridgeLen) / (numLayer - 2)
				latterBridgeLength = BridgeLen
			End If

			' ④ ブリッジ先付け長さの算出 終わり

			' ⑤ パス数の算出
			Dim previousBridgeLength As Double = 0.0R
			Dim currentBridgeLength As Double = 0.0R
			Dim currentArea As Double = 0.0R
			Dim previousArea As Double = 0.0R
			Dim currentAreaDif As Double = 0.0R

			Dim commandcurrent As Integer
			Dim wireFeedSpeed As Double
			Dim Voltage As Double
			Dim TOUKUNYU_S As Double
			Dim TOUKUNYU_J As Double
			Dim crossSectionalArea As Double
			Dim passCount As Integer
			Dim passSpeed As Double

			' Each layer's depth grows by passPitch from bridgeLength, so the four-layer example
			' gives layer depths of 6, 9.5 and 13. The last layer always uses the whole joint area
			' instead.
			For iLayer As Integer = 1 To numLayer

				Dim maxPassNumFixedFlag As Boolean = False
				Dim iPass As Integer = 0
				Dim maxPassNum As Integer = 1
				' Without a heat input limit, maxPassNum stays 1 and each layer gets a single
				' pass. When the limit applies, maxPassNum is set to passCount, and the loop runs
				' until iPass reaches it.
				Do
					iPass += 1
					Dim passHeatInput As Double

					'パス数と溶接金属量が確定したという判定をしてない場合
					If Not maxPassNumFixedFlag Then

						' ① 各層のブリッジ長寸法算出
						currentBridgeLength = bridgeLength + (iLayer - 1) * passPitch

						' ② 各層の溶接金属量の算出
						If (iLayer < numLayer) AndAlso (RootGap = 0.0R) Then
							currentArea = (currentBridgeLength * RootGap) + (currentBridgeLength ^ 2 * Math.Tan(GrooveAngle / 2))
						ElseIf (iLayer < numLayer) AndAlso (RootGap <> 0.0R) Then
							currentArea = (currentBridgeLength * RootGap) + ((currentBridgeLength - RootFace) ^ 2 * Math.Tan(GrooveAngle / 2))
						Else
							' 最上層の時
							currentArea = jointarea
						End If

						' ③ パス当り溶接金属量算出
						currentAreaDif = currentArea - previousArea
						previousArea = currentArea

						'パラメータの算出
						Dim powerSupplyNumber As Integer = Integer.Parse(ComboBoxPowerSupply.Text)
						Dim FF As FacilitiesInformationSettingData = FacilitiesInformationSettingData.Instance
						' Seven current/feed pairs from the selected supply's settings form the
						' table that LinearInterpolation reads. Each entry is parsed from text, so
						' a blank or non-numeric entry throws here.
						Dim Cur() As Tuple(Of Double, Double) = {
							Tuple.Create(Of Double, Double)(Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Current(0)), Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Feed(0))),
							Tuple.Create(Of Double, Double)(Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Current(1)), Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Feed(1))),
							Tuple.Create(Of Double, Double)(Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Current(2)), Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Feed(2))),
							Tuple.Create(Of Double, Double)(Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Current(3)), Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Feed(3))),
							Tuple.Create(Of Double, Double)(Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Current(4)), Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Feed(4))),
							Tuple.Create(Of Double, Double)(Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Current(5)), Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Feed(5))),
							Tuple.Create(Of Double, Double)(Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Current(6)), Double.Parse(FF.ListPowerSupplySettings(powerSupplyNumber - 1).Feed(6)))
						}

						commandcurrent = Integer.Parse(TextBoxCommandCurrentValue.Text)
						wireFeedSpeed = LinearInterpolation(Cur, commandcurrent)
						' A feed speed of exactly 0 from the interpolation is treated as a
						' failure. Generation stops and the partial list is cleared.
						If wireFeedSpeed = 0 Then
							WeldingConditionDataList.Clear()
							ButtonJobOutput.Enabled = False
							System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
							Exit Sub
						End If

						' The lookup key combines the facility's power supply, wire material, wire
						' diameter, and the welding method and wire extension of the chosen supply
						' number.
						Dim jka As FacilitiesInformationDataKey = New FacilitiesInformationDataKey(
							FacilitiesInformationDataList.PowerSupply(FF.PowerSupply),
							FacilitiesInformationDataList.WireMaterial(FF.WireMaterial),
							FacilitiesInformationDataList.WireDiameter(FF.WireDiameter),
							FacilitiesInformationDataList.WeldingMethod(FF.GetWeldingMethod(powerSupplyNumber)),
							FacilitiesInformationDataList.WireExtension(FF.GetWireExtension(powerSupplyNumber))
						)

						Dim FL As (Single, Single, Single, Single, Single, Single)
						' If the key is absent, TryGetValue leaves FL at its default of all zeros,
						' so the voltage below comes out as 0.
						FacilitiesInformationDataParameter.Factor.TryGetValue(jka, FL)

						' y = ax^2 + bx + c
						Voltage = (FL.Item4 * (wireFeedSpeed ^ 2)) + (FL.Item5 * wireFeedSpeed) + FL.Item6

						Dim spatterLossVariable As Double = SpatterLossCorrect(CType(FF.GetWeldingMethod(powerSupplyNumber), WeldingMethod))
						Dim excessLossVariable As Double = ExcessLossCorrect(WeldingPos)
						Select Case WeldingPos
							Case WeldingPosition.DownWard
								' The wire's cross-sectional area is πd²/4, e.g. a diameter of 1.2
								' gives about 1.131.
								crossSectionalArea = ((FacilitiesInformationDataList.WireDiameter(FF.WireDiameter) ^ 2) * Math.PI / 4)
								' Speed is the metal the wire deposits per unit time divided by
								' the area the pass must fill. Example: feed 10, wire area 1.131,
								' layer area 30 and spatter factor 0.95 give 10 × 1.131 × 100 / 30
								' × 0.95 ≈ 35.8, floored to 35. Flooring makes a slightly slower
								' travel speed.
								TOUKUNYU_S = wireFeedSpeed * crossSectionalArea * 100 / currentAreaDif * spatterLossVariable
								TOUKUNYU_S = Math.Floor(TOUKUNYU_S)
							Case WeldingPosition.Horizon
						End Select
						' A speed of zero or below would make the heat input division below
						' meaningless, so generation stops here.
						If TOUKUNYU_S <= 0 Then
							WeldingConditionDataList.Clear()
							ButtonJobOutput.Enabled = False
							System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
							Exit Sub
						End If

						' Heat input is current times voltage times 60, divided by speed. For
						' example, 200 × 21 × 60 / 35 = 7200.
						TOUKUNYU_J = commandcurrent * Voltage * 60 / TOUKUNYU_S

						'入熱量制限がある場合
						If Not maxPassNumFixedFlag AndAlso CheckBoxHeatInputLimit.Checked Then
							Dim heatInputLimit As Double = Double.Parse(ComboBoxHeatInputLimit.Text)
							' The limit is reached when the computed heat input is at or above it.
							' The pass then switches to the reference condition stored for that
							' limit value, and the layer is split into several passes.
							If heatInputLimit <= TOUKUNYU_J Then
								Dim referenceCondition As (Double, Double, Double, Double) = HeatInputLimitReferenceConditions(CInt(heatInputLimit))
								Dim referenceCurrent As Double = referenceCondition.Item1
								Dim referenceVoltage As Double = referenceCondition.Item2
								Dim referenceSpeed As Double = referenceCondition.Item3
								Dim referenceFeed As Double = LinearInterpolation(Cur, referenceCurrent)
								If referenceFeed = 0 Then
									WeldingConditionDataList.Clear()
									ButtonJobOutput.Enabled = False
									System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
									Exit Sub
								End If

								' The area one pass fills at the reference feed and speed is
								' computed with the same formula as the speed above, rearranged.
								Dim referencePassArea As Double = referenceFeed * crossSectionalArea * 100 / referenceSpeed * spatterLossVariable
								' Math.Ceiling rounds up to the next whole number. For example, a
								' layer area of 60 with a reference pass area of 25 gives 2.4, so 3
								' passes of 20 each.
								passCount = CInt(Math.Ceiling(currentAreaDif / referencePassArea))
								' A layer that fits in one reference pass is rejected, not emitted
								' as a single pass.
								If passCount = 1 Then
									WeldingConditionDataList.Clear()
									ButtonJobOutput.Enabled = False
									System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
									Exit Sub
								End If

								' Each pass fills an equal share, so the speed is recomputed for
								' that share and then floored. The result is therefore not exactly
								' the reference speed.
								Dim passArea As Double = currentAreaDif / passCount
								Select Case WeldingPos
									Case WeldingPosition.DownWard
										passSpeed = referenceFeed * crossSectionalArea * 100 / passArea * spatterLossVariable
										passSpeed = Math.Floor(passSpeed)
									Case WeldingPosition.Horizon
								End Select

								' These overwrite the loop-level values so that the remaining
								' passes of this layer reuse them while the block above is
								' skipped. Setting maxPassNum makes the Do loop stop after
								' passCount passes.
								passHeatInput = referenceCurrent * referenceVoltage * 60 / passSpeed
								commandcurrent = CInt(referenceCurrent)
								wireFeedSpeed = referenceFeed
								Voltage = referenceVoltage
								TOUKUNYU_S = passSpeed
								TOUKUNYU_J = passHeatInput
								currentAreaDif = passArea
								maxPassNumFixedFlag = True
								maxPassNum = passCount
							End If
						End If

					End If

					'パス形状の算出
					Dim amplitude As Double
					Dim frequency As Double
					Dim tilt As Double
					Dim rotation As Double
					Dim toolShiftX As Double
					Dim toolShiftY As Double
					Dim toolShiftZ As Double
					Dim toolShiftB As Double

					' With several passes per layer, each pass uses a narrow weave of amplitude 1
					' and is shifted sideways across the groove. With a single pass, the tool
					' stays centred and the weave spans the groove width instead.
					If maxPassNumFixedFlag Then
						amplitude = 1.0R
						frequency = 3.0R
						tilt = 0.0R
						rotation = 0.0R
						If RootGap = 0.0R Then
							If iLayer = 1 Then
								toolShiftX = 0.0R
								toolShiftZ = 0.0R
							Else
								If iPass = 1 Then
									' The previous layer's top width is 2·h·tan(θ/2); passes run
									' from 1 inside its left edge to 1 inside its right edge.
									' Example: width 8 and passCount 3 place passes at -3, 0 and
									' 3.
									toolShiftX = -(previousBridgeLength * 2 * Math.Tan(GrooveAngle / 2)) / 2 + 1
								ElseIf Not (iPass > passCount) Then
									toolShiftX = -(previousBridgeLength * 2 * Math.Tan(GrooveAngle / 2)) / 2 + 1 +
										((previousBridgeLength * 2 * Math.Tan(GrooveAngle / 2) - 2) * (iPass - 1) / (passCount - 1))
								End If
								toolShiftZ = previousBridgeLength
							End If
						Else
							If iLayer = 1 Then
								' In the first layer the width is the root gap itself. Example:
								' gap 6 and passCount 3 give shifts of -2, 0 and 2.
								toolShiftX = -RootGap / 2 + 1 + ((RootGap - 2) * (iPass - 1) / (passCount - 1))
								toolShiftZ = 0.0R
							Else
								If iPass = 1 Then
									' For later layers the width is the tapered part above the
									' root face plus the root gap.
									toolShiftX = -((previousBridgeLength - RootFace) * 2 * Math.Tan(GrooveAngle / 2) + RootGap) / 2 + 1
								ElseIf Not (iPass > passCount) Then
									toolShiftX = -((previousBridgeLength - RootFace) * 2 * Math.Tan(GrooveAngle / 2) + RootGap) / 2 + 1 +
										(((previousBridgeLength - RootFace) * 2 * Math.Tan(GrooveAngle / 2) + RootGap - 2) * (iPass - 1) / (passCount - 1))
								End If
								' Each layer after the first is raised by the depth the previous
								' layer reached.
								toolShiftZ = previousBridgeLength
							End If
						End If
						toolShiftY = 0.0R
						toolShiftB = 0.0R
					Else
						If RootGap = 0.0R Then
							If iLayer = 1 Then
								amplitude = 2.0R
								frequency = 3.0R
							Else
								' The weave spans the groove width less 1 on each side. Frequency
								' scales with speed, e.g. a speed of 36 gives 2.
								amplitude = previousBridgeLength * 2 * Math.Tan(GrooveAngle / 2) - 2
								frequency = TOUKUNYU_S / 18
							End If
						Else
							If numLayer = 1 Then
								amplitude = RootGap - 2
								frequency = TOUKUNYU_S / 18
							Else
								If iLayer = 1 Then
									amplitude = RootGap - 2
									frequency = 3.0R
								Else
									amplitude = (previousBridgeLength - RootFace) * 2 * Math.Tan(GrooveAngle / 2) + RootGap - 2
									frequency = TOUKUNYU_S / 18
								End If
							End If
							' With a root gap, the single-pass weave is never narrower than 2.
							If amplitude < 2 Then
								amplitude = 2.0R
							End If
						End If
						tilt = 0.0R
						rotation = 0.0R
						If iLayer = 1 Then
							toolShiftX = 0.0R
							toolShiftZ = 0.0R
						Else
							toolShiftX = 0.0R
							toolShiftZ = previousBridgeLength
						End If
						toolShiftY = 0.0R
						toolShiftB = 0.0R
					End If

					' Called once per pass. Its result does not depend on the layer, so every
					' record gets the same sensor and crater values.
					Dim calcParameter = GetCalcParameter(JointGeo, WeldingPos)

					' パラメータセット
					Dim AWelding As WeldingConditionData = New WeldingConditionData()
					AWelding.Layer = iLayer
					AWelding.Pass = iPass
					' Shifts are rounded to two decimals and the other values to one, with halves
					' rounded away from zero, e.g. 2.25 becomes 2.3.
					AWelding.ToolShiftX = CDec(Math.Round(toolShiftX, 2, MidpointRounding.AwayFromZero))
					AWelding.ToolShiftY = CDec(Math.Round(toolShiftY, 2, MidpointRounding.AwayFromZero))
					AWelding.ToolShiftZ = CDec(Math.Round(toolShiftZ, 2, MidpointRounding.AwayFromZero))
					AWelding.ToolShiftB = CDec(Math.Round(toolShiftB, 2, MidpointRounding.AwayFromZero))
					AWelding.Current = commandcurrent
					AWelding.Fead = CDec(Math.Round(wireFeedSpeed, 1, MidpointRounding.AwayFromZero))
					AWelding.Voltage = CDec(Math.Round(Voltage, 1, MidpointRounding.AwayFromZero))
					' TOUKUNYU_S is already whole after flooring. CInt rounds the heat input to
					' the nearest integer, with halves going to the even neighbour.
					AWelding.Speed = CInt(TOUKUNYU_S)
					AWelding.Intake = CInt(TOUKUNYU_J)
					AWelding.Amplitude = CDec(Math.Round(amplitude, 1, MidpointRounding.AwayFromZero))
					AWelding.Frequency = CDec(Math.Round(frequency, 1, MidpointRounding.AwayFromZero))
					AWelding.Tilt = CDec(Math.Round(tilt, 1, MidpointRounding.AwayFromZero))
					AWelding.Rotation = CDec(Math.Round(rotation, 1, MidpointRounding.AwayFromZero))
					AWelding.ArcSensorXAim = calcParameter.Item1
					AWelding.ArcSensorXCorrection = calcParameter.Item2
					AWelding.ArcSensorZAim = calcParameter.Item3
					AWelding.ArcSensorZCorrection = calcParameter.Item4
					AWelding.CraterCurrent = calcParameter.Item5
					AWelding.CraterVoltage = CDec(Math.Round(calcParameter.Item6, 1, MidpointRounding.AwayFromZero))
					AWelding.CraterTime = CDec(Math.Round(calcParameter.Item7, 1, MidpointRounding.AwayFromZero))

					'戻り値のチェック
					If Not CheckConditionData(AWelding) Then
						System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("MessageGenerationError"), My.Resources.ResourceManager.GetString("MessageError"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
						WeldingConditionDataList.Clear()
						ButtonJobOutput.Enabled = False
						Exit Sub
					End If

					WeldingConditionDataList.Add(AWelding)
					' The area is appended in step with each record, so matching indexes in the
					' two lists describe the same pass.
					m_AstList.Add(currentAreaDif)
				Loop While iPass <> maxPassNum
				' ⑥ 各パスの溶接条件出力 終わり
				previousBridgeLength = currentBridgeLength
			Next

		End If

	End Sub

	''' <summary>
	''' Takes the arc sensor and crater values for the joint shape and welding position from the
	''' default tables. Any setting in WeldCondGenSettingData that is not blank overrides the
	''' matching default. If either default table lacks the key, it returns Nothing, so every field
	''' is zero. Settings that are not numeric make Integer.Parse or Double.Parse throw.
	''' </summary>
	Private Function GetCalcParameter(ByVal jointShape As JointShape, ByVal weldingPosition As WeldingPosition) As (X_Target_Value As Integer, X_Correction_Value As Integer, Z_Target_Value As Integer, Z_Correction_Value As Integer, Craterl_Current_Value As Integer, Craterl_Voltage_Value As Double, Craterl_Time As Double)

		Dim arcSensorXAim As Integer = 0
		Dim arcSensorXCorrection As Integer = 0
		Dim arcSensorZAim As Integer = 0
		Dim arcSensorZCorrection As Integer = 0
		Dim craterCurrent As Integer = 0
		Dim craterVoltage As Double = 0
		Dim craterTime As Double = 0

		Dim kind As (JointShape, WeldingPosition) = (jointShape, weldingPosition)

		If Not (DefaultArcSensorPara.ContainsKey(kind)) Then
			Return Nothing
		End If
		If Not (DefaultCraterPara.ContainsKey(kind)) Then
			Return Nothing
		End If

		Dim tmpArcSenDef = DefaultArcSensorPara(kind)
		Dim tmpCraDef = DefaultCraterPara(kind)
		arcSensorXAim = tmpArcSenDef.Item1
		arcSensorXCorrection = tmpArcSenDef.Item2
		arcSensorZAim = tmpArcSenDef.Item3
		arcSensorZCorrection = tmpArcSenDef.Item4
		craterCurrent = tmpCraDef.Item1
		craterVoltage = tmpCraDef.Item2
		craterTime = tmpCraDef.Item3

		' Settings override individually: blank ones keep the table default.
		If Not (String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.ArcSensorXAim)) Then
			arcSensorXAim = Integer.Parse(WeldCondGenSettingData.Instance.ArcSensorXAim)
		End If
		If Not (String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.ArcSensorXCorrection)) Then
			arcSensorXCorrection = Integer.Parse(WeldCondGenSettingData.Instance.ArcSensorXCorrection)
		End If
		If Not (String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.ArcSensorZAim)) Then
			arcSensorZAim = Integer.Parse(WeldCondGenSettingData.Instance.ArcSensorZAim)
		End If
		If Not (String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.ArcSensorZCorrection)) Then
			arcSensorZCorrection = Integer.Parse(WeldCondGenSettingData.Instance.ArcSensorZCorrection)
		End If
		If Not (String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.CraterCurrent)) Then
			craterCurrent = Integer.Parse(WeldCondGenSettingData.Instance.CraterCurrent)
		End If
		If Not (String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.CraterVoltage)) Then
			craterVoltage = Double.Parse(WeldCondGenSettingData.Instance.CraterVoltage)
		End If
		If Not (String.IsNullOrWhiteSpace(WeldCondGenSettingData.Instance.CraterTime)) Then
			craterTime = Double.Parse(WeldCondGenSettingData.Instance.CraterTime)
		End If

		Return (arcSensorXAim, arcSensorXCorrection, arcSensorZAim, arcSensorZCorrection, craterCurrent, craterVoltage, craterTime)

	End Function

	''' <summary>
	''' Finds the lowest and highest current in the newly selected supply's table; these become the
	''' bounds for the command current box.
	''' </summary>
	Private Sub ComboBoxPowerSupply_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxPowerSupply.SelectedIndexChanged
		Dim maxow As Integer
		Dim minmin As Integer
		maxow = Integer.MinValue
		minmin = Integer.MaxValue
		Dim parseerr As Boolean = False
		' Starting at the opposite extremes lets the first parsed value set both the minimum and
		' the maximum.
		For Each idx As String In FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(ComboBoxPowerSupply.SelectedIndex).Current
			Try
				Dim curr As Integer = Integer.Parse(idx)
				If minmin > curr Then
					minmin = curr
				End If
				If maxow < curr Then
					maxow = curr
				End If
			Catch ex As Exception
				parseerr = True
			End Try
		Next

		' If any entry fails to parse, the box is made read-only and cleared. The bounds are
		' inverted so that no value can fall between them.
		If parseerr Then
			Me.TextBoxCommandCurrentValue.ReadOnly = True
			CommandCurrentMax = Integer.MinValue
			CommandCurrentMin = Integer.MaxValue
			Me.TextBoxCommandCurrentValue.Text = ""
		Else
			Me.TextBoxCommandCurrentValue.ReadOnly = False
			CommandCurrentMax = maxow
			CommandCurrentMin = minmin
			' Passing Nothing for both arguments runs the position handler's logic directly,
			' without a real event.
			Me.ComboBoxWeldingPotision_SelectedIndexChanged(Nothing, Nothing)
		End If
		Me.ClearWeldingConditions(sender, e)

	End Sub

	''' <summary>
	''' Setting sender.Text raises TextChanged again, so a clamped value passes through this handler
	''' a second time and then stays in range. sender is typed Object, so these property accesses
	''' are late-bound.
	''' </summary>
	Private Sub TextBoxCommandCurrentValue_TextChanged(sender As Object, e As EventArgs) Handles TextBoxCommandCurrentValue.TextChanged
		Dim curr As Integer

		' 入力文字列を数値に変換できる場合
		If Integer.TryParse(sender.Text, curr) Then
			' 数値が最大値より大きい場合
			If curr > CommandCurrentMax Then
				sender.text = CommandCurrentMax.ToString()
				'末尾にカーソルを移動する
				sender.SelectionStart = sender.Text.Length
			End If
			'数値が最小値より小さい場合
			If curr < 0 Then
				sender.text = CommandCurrentMin.ToString()
				'末尾にカーソルを移動する
				sender.SelectionStart = sender.Text.Length
			End If
			'数値ではない場合
		ElseIf sender.Text <> "" Then
			sender.text = ""
		End If
		Me.ClearWeldingConditions(sender, e)
	End Sub

	Private Sub TextBoxCommandCurrentValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxCommandCurrentValue.KeyPress
		'数字と制御キーがおされたときだけ許可してそれ以外は無視する
		If Char.IsDigit(e.KeyChar) = False AndAlso Char.IsControl(e.KeyChar) = False Then
			'押されたキーが0～9でない場合はイベントをキャンセルする
			e.Handled = True
		End If

	End Sub

	''' <summary>
	''' Any change to the drawing dimensions or these selections empties the grid and the generated
	''' list, closes the conditions form and disables job output. Generation must then run again
	''' before a job can be written.
	''' </summary>
	Private Sub ClearWeldingConditions(sender As Object, e As EventArgs) Handles _
		NumericUpDownPlateThickness1.ValueChanged,
		NumericUpDownPlateThickness2.ValueChanged,
		NumericUpDownLegLength1.ValueChanged,
		NumericUpDownLegLength2.ValueChanged,
		NumericUpDownGrooveAngle.ValueChanged,
		NumericUpDownGrooveLength.ValueChanged,
		NumericUpDownRootGap.ValueChanged,
		NumericUpDownRootFace.ValueChanged,
		NumericUpDownRootRadius.ValueChanged,
		ComboBoxIncreaceLegLength.SelectedIndexChanged,
		ComboBoxHeatInputLimit.SelectedIndexChanged
		DataGridViewGenerationConditions.Rows.Clear()
		WeldingConditionDataList.Clear()
		ClearLaminateMethod()
		LabelLaminatingMethodRight.Text = ""
		If WeldingConditionForm.Visible Then
			WeldingConditionForm.Close()
		End If
		ButtonJobOutput.Enabled = False
	End Sub

	Private Sub NumericUpDown_Leave(sender As Object, e As EventArgs) Handles _
		NumericUpDownPlateThickness1.Leave,
		NumericUpDownPlateThickness2.Leave,
		NumericUpDownLegLength1.Leave,
		NumericUpDownLegLength2.Leave,
		NumericUpDownGrooveAngle.Leave,
		NumericUpDownGrooveLength.Leave,
		NumericUpDownRootGap.Leave,
		NumericUpDownRootFace.Leave,
		NumericUpDownRootRadius.Leave
		' An emptied control shows blank text while still holding a value, so both are reset to 0
		' and repainted to keep the display and Value in agreement.
		If String.IsNullOrWhiteSpace(sender.Text) Then
			sender.value = 0
			sender.Text = 0
			sender.Invalidate()
		End If
	End Sub

	''' <summary>
	''' On leaving the box the value is clamped to the full range, from CommandCurrentMin to
	''' CommandCurrentMax.
	''' </summary>
	Private Sub TextBoxCommandCurrentValue_Leave(sender As Object, e As EventArgs) Handles _
		TextBoxCommandCurrentValue.Leave
		Dim curr As Integer

		' 入力文字列を数値に変換できる場合
		If Integer.TryParse(sender.Text, curr) Then
			' 数値が最大値より大きい場合
			If curr > CommandCurrentMax Then
				sender.text = CommandCurrentMax.ToString()
				'末尾にカーソルを移動する
				sender.SelectionStart = sender.Text.Length
			End If
			'数値が最小値より小さい場合
			If curr < CommandCurrentMin Then
				sender.text = CommandCurrentMin.ToString()
				'末尾にカーソルを移動する
				sender.SelectionStart = sender.Text.Length
			End If
			'数値ではない場合
		ElseIf sender.Text <> "" Then
			sender.text = ""
		End If

		Me.ClearWeldingConditions(sender, e)
	End Sub

	Private Sub DataGridViewGenerationConditions_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridViewGenerationConditions.Scroll
		' Forces a repaint of the grid on every scroll.
		Me.DataGridViewGenerationConditions.Invalidate()

	End Sub

	''' <summary>
	''' Returns an empty string when all checks pass. Otherwise it returns the labels of the failing
	''' groups in parentheses, joined by commas, e.g. "(A, B)".
	''' </summary>
	Private Function CheckInputInformation() As String

		Dim errorFacInfo As Boolean = False
		Dim errorDrawInfo As Boolean = False
		Dim errorWeldInfo As Boolean = False
		Dim errorHeatInfo As Boolean = False

		''設備情報
		If String.IsNullOrWhiteSpace(FacilitiesInformationSettingData.Instance.FacilitiesName) Then
			errorFacInfo = True
		ElseIf FacilitiesInformationSettingData.Instance.WeldingRobot = -1 Then
			errorFacInfo = True
		ElseIf FacilitiesInformationSettingData.Instance.PowerSupply = -1 Then
			errorFacInfo = True
		ElseIf FacilitiesInformationSettingData.Instance.WireMaterial = -1 Then
			errorFacInfo = True
		ElseIf FacilitiesInformationSettingData.Instance.WireDiameter = -1 Then
			errorFacInfo = True
		ElseIf Not FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(ComboBoxPowerSupply.SelectedIndex).Current.
					All(Function(value)
							  Return Not String.IsNullOrWhiteSpace(value)
						  End Function) Then
			errorFacInfo = True
		End If
		' Each supply slot from 0 to 3 has its own welding method and wire extension settings. Any
		' other index, including -1 when nothing is selected, marks the welding group as
		' incomplete.
		Select Case ComboBoxPowerSupply.SelectedIndex
			Case 0
				If FacilitiesInformationSettingData.Instance.WeldingMethod1 = -1 Then
					errorFacInfo = True
				ElseIf FacilitiesInformationSettingData.Instance.WireExtension1 = -1 Then
					errorFacInfo = True
				End If
			Case 1
				If FacilitiesInformationSettingData.Instance.WeldingMethod2 = -1 Then
					errorFacInfo = True
				ElseIf FacilitiesInformationSettingData.Instance.WireExtension2 = -1 Then
					errorFacInfo = True
				End If
			Case 2
				If FacilitiesInformationSettingData.Instance.WeldingMethod3 = -1 Then
					errorFacInfo = True
				ElseIf FacilitiesInformationSettingData.Instance.WireExtension3 = -1 Then
					errorFacInfo = True
				End If
			Case 3
				If FacilitiesInformationSettingData.Instance.WeldingMethod4 = -1 Then
					errorFacInfo = True
				ElseIf FacilitiesInformationSettingData.Instance.WireExtension4 = -1 Then
					errorFacInfo = True
				End If
			Case Else
				errorWeldInfo = True
		End Select

		''図面情報
		If NumericUpDownPlateThickness1.Enabled AndAlso NumericUpDownPlateThickness1.Value = 0 Then
			errorDrawInfo = True
		End If
		If NumericUpDownPlateThickness2.Enabled AndAlso NumericUpDownPlateThickness2.Value = 0 Then
			errorDrawInfo = True
		End If
		If NumericUpDownLegLength1.Enabled AndAlso NumericUpDownLegLength1.Value = 0 Then
			errorDrawInfo = True
		End If
		If NumericUpDownLegLength2.Enabled AndAlso NumericUpDownLegLength2.Value = 0 Then
			errorDrawInfo = True
		End If
		If NumericUpDownGrooveAngle.Enabled AndAlso NumericUpDownGrooveAngle.Value = 0 Then
			errorDrawInfo = True
		End If
		If NumericUpDownGrooveLength.Enabled AndAlso NumericUpDownGrooveLength.Value = 0 Then
			errorDrawInfo = True
		End If
		If NumericUpDownRootRadius.Enabled AndAlso NumericUpDownRootRadius.Value = 0 Then
			errorDrawInfo = True

		End If

		''溶接条件情報
		If ComboBoxWeldingPotision.SelectedIndex = -1 Then
			errorWeldInfo = True
		End If
		' OrElse skips the conversion when the text is blank. Otherwise the text must convert to a
		' number, and a value of 0 counts as missing.
		If String.IsNullOrWhiteSpace(TextBoxCommandCurrentValue.Text) OrElse CType(TextBoxCommandCurrentValue.Text, Double) = 0 Then
			errorWeldInfo = True
		End If
		If ComboBoxIncreaceLegLength.SelectedIndex = -1 Then
			errorWeldInfo = True
		End If

		''入熱量制限データ情報
		If CheckBoxHeatInputLimit.Checked Then
			If ComboBoxHeatInputLimit.SelectedIndex = -1 Then
				errorHeatInfo = True
			End If
		End If

		Dim msg As String = ""
		Dim errObj As New System.Collections.Generic.List(Of String)
		If errorFacInfo Then
			errObj.Add(My.Resources.ResourceManager.GetString("LabelFacilitiesInfomation"))
		End If
		If errorDrawInfo Then
			errObj.Add(My.Resources.ResourceManager.GetString("LabelDrawingInformation"))
		End If
		If errorWeldInfo Then
			errObj.Add(My.Resources.ResourceManager.GetString("LabelWeldingInformation"))
		End If
		If errorHeatInfo Then
			errObj.Add(My.Resources.ResourceManager.GetString("JO_MessageHeatInputNotEntered"))
		End If
		msg = String.Join(", ", errObj)
		If msg <> "" Then
			msg = "(" & msg & ")"
		End If

		Return msg
	End Function

End Class
