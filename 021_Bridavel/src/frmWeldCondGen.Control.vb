' Builds the welding-condition rows for a J groove, with or without an added fillet, in one
' welding position. CalcJFlat copies the form's groove inputs into locals, computes the total area
' to fill and looks up three height thresholds to choose the number of layers. It then walks the
' layers, turning each layer's added area into current, wire feed, voltage, travel speed and heat
' input from the selected power-supply table. When the heat-input limit is on and reached, the
' layer is split into several side-by-side passes at reference conditions; otherwise one weaving
' pass fills it. Each row is checked and appended to WeldingConditionDataList, and its area to
' m_AstList, while any failure clears the list, disables ButtonJobOutput and stops.
Partial Public Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

#Region "条件表作成"

    ''' <param name="JointGeo">開先形状</param>
    ''' <param name="WeldingPos">溶接姿勢</param>
    ''' <remarks>2ブロックのみ</remarks>
    Private Sub CalcJFlat(JointGeo As JointShape, WeldingPos As WeldingPosition)

        '0909 計算に影響する変数を内部変数にコピーし、ユーザーインターフェイスと計算プロセスを分離する(計算誤差要因の調査のため)

        '計算用脚長①,②
        Dim LegLength1 As Integer = NumericUpDownLegLength1.Value + ComboBoxIncreaceLegLength.SelectedIndex
        ' The selected index of ComboBoxIncreaceLegLength is added straight to each leg length, so
        ' a leg of 6 with index 2 is calculated as 8. Both legs affect the result only through the
        ' fillet term of JPlusFillet.
        Dim LegLength2 As Integer = NumericUpDownLegLength2.Value + ComboBoxIncreaceLegLength.SelectedIndex
        '計算用開先角度
        Dim GrooveAngle As Double = NumericUpDownGrooveAngle.Value
        '計算用開先長
        Dim GrooveLength As Double = NumericUpDownGrooveLength.Value
        '計算用目違い
        Dim RootGap As Double = NumericUpDownRootGap.Value
        '計算用ルート面
        Dim RootFace As Double = NumericUpDownRootFace.Value
        'ルート半径
        Dim RootRadius As Double = NumericUpDownRootRadius.Value
        ' This copy of the groove length drives the layer-count split and the height of the top
        ' layer below.
        Dim temp_GrooveLength As Double = GrooveLength


        '開先角度をラジアンに変換
        Dim θa As Double = GrooveAngle / (180 / Math.PI)

        ' Jt is the total area to fill and becomes the cumulative area of the last layer. θa is in
        ' radians, so 45 degrees gives about 0.785. Both shapes share the gap rectangle, the wall
        ' triangle and the root-arc correction. JPlusFillet adds a leg1 × leg2 / 2 triangle, while
        ' J adds half of the opening width at the top. Any other JointShape leaves Jt at 0.
        Dim Jt As Double
        Select Case JointGeo
            Case JointShape.J
                Jt = GrooveLength * RootGap + (GrooveLength + RootRadius / Math.Sin(θa) - RootRadius) ^ 2 * Math.Tan(θa) / 2 - (RootRadius ^ 2 / Math.Tan(θa) / 2 - Math.PI * RootRadius ^ 2 * (90 - GrooveAngle) / 360) + (RootRadius / Math.Cos(θa) + (GrooveLength - RootRadius) * Math.Tan(θa) + RootGap) / 2


            Case JointShape.JPlusFillet
                Jt = GrooveLength * RootGap + (GrooveLength + RootRadius / Math.Sin(θa) - RootRadius) ^ 2 * Math.Tan(θa) / 2 - (RootRadius ^ 2 / Math.Tan(θa) / 2 - Math.PI * RootRadius ^ 2 * (90 - GrooveAngle) / 360) + LegLength1 * LegLength2 / 2


        End Select


        ' A zero root gap selects the gap-free threshold set here, and it also selects the
        ' zero-gap branches for weaving and tool shift further down.
        Dim boolGroove As Boolean
        If RootGap = 0 Then
            boolGroove = False
        Else
            boolGroove = True
        End If

        '開先寸法と目標値から検索する
        Dim key As (JointShape, boolGroove As Boolean, Heat As Boolean) = (JointGeo, boolGroove, CheckBoxHeatInputLimit.Checked)
        ' The threshold table is keyed on shape, on whether there is a gap and on whether the
        ' heat-input limit is on, so the combination must have an entry or nothing is generated.
        Dim TH As (Double, Double, Double)
        If WeldingHeightThreshold.ContainsKey(key) = False Then
            ' On a missing key the list is emptied and job output is disabled before returning.
            ' Every failure path below uses the same cleanup, so no partial table is left for
            ' output.
            MessageBox.Show(My.Resources.MessageGenerationError, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            WeldingConditionDataList.Clear()
            ButtonJobOutput.Enabled = False
            Return
        Else
            TH = WeldingHeightThreshold.Item(key)
        End If


        ' OW is the height one first layer may reach, WL is the height each middle layer may add
        ' and J1 is the height kept for the last layer, as the layer-count branches below use
        ' them.
        Dim OW As Double = TH.Item1
        Dim WL As Double = TH.Item2
        Dim J1 As Double = TH.Item3


        '【修正】0706 型式の確認
        'pass数の決定
        Dim PassNumber As Integer
        Dim Grooveheight As Double
        Dim Grooveheight_fix As Double
        Dim GrooveToe As Double

        ' Layer count from groove length: up to OW gives one layer and up to OW + WL gives two.
        ' Beyond that the middle share is divided by WL and rounded up. Example with OW 6, WL 4,
        ' J1 3 and length 20: (20 - 6 - 3) / 4 + 2 = 4.75, so there are 5 layers, the first is 6
        ' high and each middle layer adds 11 / 3 ≈ 3.67.
        If temp_GrooveLength <= OW Then
            PassNumber = 1
            Grooveheight = temp_GrooveLength
            GrooveToe = 0
            Grooveheight_fix = 0
        ElseIf OW < temp_GrooveLength AndAlso temp_GrooveLength <= OW + WL Then
            PassNumber = 2
            ' With two layers the first layer takes half of what is left above OW + J1. With OW 6,
            ' J1 3 and length 8 it is 6 + (8 - 6 - 3) / 2 = 5.5.
            Grooveheight = OW + (temp_GrooveLength - OW - J1) / 2
            GrooveToe = 0
            Grooveheight_fix = J1 + (temp_GrooveLength - OW - J1) / 2
        Else
            Dim PassNumberValue As Double = (temp_GrooveLength - OW - J1) / WL + 2
            PassNumber = CInt(Math.Ceiling(PassNumberValue))
            Grooveheight = OW
            GrooveToe = (temp_GrooveLength - OW - J1) / (PassNumber - 2)
            Grooveheight_fix = J1

        End If


        'ビード積み上げ時の画像および作成

        'まずは、三角形の高さより、何パス目が一段となるかを調べる。

        Dim LayerbyLayer As Integer          '何パス目で一段積み上げとなるか
        ' Finds the first layer whose top height Ti exceeds RootRadius, where the fill leaves the
        ' circular root for the straight wall; the last layer's top is the full groove length.
        ' Example: first height 6, step 3.67 and radius 8 give Ti 6 then 9.67, so LayerbyLayer is
        ' 2. If no layer exceeds the radius, the For loop ends with LayerbyLayer = PassNumber + 1,
        ' and every layer is treated as inside the arc.
        For LayerbyLayer = 1 To PassNumber
            Dim Ti As Double
            If LayerbyLayer < PassNumber Then
                Ti = Grooveheight + GrooveToe * (LayerbyLayer - 1)
            Else
                Ti = temp_GrooveLength
            End If

            If Ti > RootRadius Then
                Exit For
            End If
        Next

        'パスの数量、現在のパス面積、現在のパスの長さ、一つ前のパスとの面積差を整理
        Dim Buff_Grooveheight As Double = 0
        ' Area_Difference keeps the cumulative area of the previous layer, so Difference becomes
        ' the area added by the current layer alone.
        Dim Area_Difference As Double = 0
        Dim B_Area As Double = 0
        Dim Difference As Double = 0

        ' Previous_Grooveheight is the top height of the layer being built. After the layer it is
        ' copied to Buff_Grooveheight, the floor height used by the next layer's width, weave and
        ' shift formulas.
        Dim Previous_Grooveheight As Double = 0


        ' Each layer yields one row, or several when the heat-input limit splits it. PassX is the
        ' number of rows the Do loop must emit for the layer.
        For Layer As Integer = 1 To PassNumber

            ' EndTheLoop, PassCnt and PassX are reset for each layer. Once a split sets
            ' EndTheLoop, later passes skip the calculation block. VB keeps the value of a
            ' loop-body local declared without an initializer, so iv_Amp, Speed, Pass and the rest
            ' carry over from the first pass of the split.
            Dim EndTheLoop As Boolean = False
            Dim PassCnt As Integer = 0
            '各パス毎のカウント係数 Xi(ビード幅1mmは1ではない)
            Dim PassX As Integer = 1


            Do

                PassCnt = PassCnt + 1

                Dim iv_Amp As Integer
                Dim dbIv_Fed As Double
                Dim dbIv_Vol As Double
                Dim Speed As Double
                Dim dbIv_HI As Double  '入熱 カットオフ
                Dim Ad As Double
                Dim Pass As Integer

                '積層面積
                If EndTheLoop = False Then

                    ' Top height of this layer: the first-layer height plus one step for each
                    ' earlier layer.
                    Previous_Grooveheight = Grooveheight + (Layer - 1) * GrooveToe

                    '余盛面積計算
                    If Layer < PassNumber AndAlso Layer < LayerbyLayer Then
                        ' Still inside the root arc, α is the half-angle of the circular segment
                        ' filled to height h. S3 is that segment's area and S4 is the gap
                        ' rectangle. Example with radius 8 and height 4: α = 60°, and S3 = 64π / 6
                        ' - 16 · tan 60° / 2 ≈ 33.51 - 13.86 ≈ 19.65.
                        Dim α As Double = Math.Acos((RootRadius - Previous_Grooveheight) / RootRadius)
                        Dim DD_α As Double = α * (180 / Math.PI)
                        Dim S4 As Double = RootGap * Previous_Grooveheight
                        Dim S3 As Double = RootRadius ^ 2 * Math.PI * DD_α / 360 - (RootRadius - Previous_Grooveheight) ^ 2 * Math.Tan(α) / 2
                        B_Area = S3 + S4
                    ElseIf Layer < PassNumber AndAlso Layer >= LayerbyLayer Then
                        ' Above the arc the area is the wall strip and triangle above the radius
                        ' (S4 and S3), plus the full root sector and triangle (S2 and S1), plus
                        ' the gap rectangle S5.
                        Dim S4 As Double = (Previous_Grooveheight - RootRadius) * RootRadius / Math.Cos(θa)
                        Dim S3 As Double = (Previous_Grooveheight - RootRadius) ^ 2 * Math.Tan(θa) / 2
                        Dim S2 As Double = RootRadius ^ 2 * Math.PI * (90 - GrooveAngle) / 360
                        Dim S1 As Double = RootRadius ^ 2 * Math.Tan(θa) / 2
                        Dim S5 As Double = RootGap * Previous_Grooveheight
                        B_Area = S4 + S3 + S2 + S1 + S5
                    Else
                        ' The last layer takes the total Jt, so the layer increments add up to the
                        ' whole groove area.
                        B_Area = Jt

                    End If

                    '面積差
                    Difference = B_Area - Area_Difference
                    Area_Difference = B_Area


                    ' JK 施工要領書の引用
                    '1999年12月の動詞内容を参考に、電流と速度を決定する

                    '電源：NACおよびCO2

                    Dim SampleNumber As Integer = Integer.Parse(ComboBoxPowerSupply.Text)
                    'CO2
                    Dim FS = FacilitiesInformationSettingData.Instance
                    ' Seven current-to-feed points come from the power supply chosen in
                    ' ComboBoxPowerSupply. Its text is a 1-based number, hence the - 1 index. The
                    ' values are parsed from strings, so a non-numeric entry throws here.
                    Dim Table As Tuple(Of Double, Double)() = {Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Current(0)), Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Feed(0))),
Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Current(1)), Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Feed(1))),
Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Current(2)), Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Feed(2))),
 Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Current(3)), Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Feed(3))),
Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Current(4)), Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Feed(4))),
Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Current(5)), Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Feed(5))),
Tuple.Create(Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Current(6)), Double.Parse(FS.ListPowerSupplySettings(SampleNumber - 1).Feed(6)))
                                                  }

                    ' A power supply set to the PMAG method ends the calculation with an error.
                    If FS.GetWeldingMethod(SampleNumber) = FacilitiesInformationSettingData.WeldingMethod.PMAG Then

                        WeldingConditionDataList.Clear()
                        ButtonJobOutput.Enabled = False
                        MessageBox.Show(My.Resources.MessageErrorGenerationg, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub

                    End If

                    ' Wire feed is interpolated from the command current in the table, and a
                    ' result of 0 is treated as a failure that aborts generation.
                    iv_Amp = Integer.Parse(TextBoxCommandCurrentValue.Text)
                    dbIv_Fed = LinearInterpolation(Table, iv_Amp)    ' CO2 140Aの時　140m/min

                    If dbIv_Fed = 0 Then
                        WeldingConditionDataList.Clear()
                        ButtonJobOutput.Enabled = False
                        MessageBox.Show(My.Resources.MessageErrorGenerationg, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If


                    'NAC Bの時 電圧
                    Dim key_NAC As New FacilitiesInformationDataKey(
                        FacilitiesInformationDataList.PowerSupply(FS.PowerSupply),
                        FacilitiesInformationDataList.WireMaterial(FS.WireMaterial),
                        FacilitiesInformationDataList.WireDiameter(FS.WireDiameter),
                        FacilitiesInformationDataList.WeldingMethod(FS.GetWeldingMethod(SampleNumber)),
                        FacilitiesInformationDataList.WireExtension(FS.GetWireExtension(SampleNumber)))

                    ' The lookup key combines the facility-wide supply, wire material and wire
                    ' diameter with the selected supply's welding method and wire extension.
                    Dim Parameter As (Single, Single, Single, Single, Single, Single)
                    FacilitiesInformationDataParameter.Factor.TryGetValue(key_NAC, Parameter)


                    ' Voltage is a quadratic in wire feed whose coefficients are the fourth to
                    ' sixth items of the looked-up tuple.
                    dbIv_Vol = Parameter.Item4 * dbIv_Fed ^ 2 + Parameter.Item5 * dbIv_Fed + Parameter.Item6


                    'VBAプログラムのコードより引用

                    '    溶着面積＝双曲線近似((スパッタロス補正係数＊溶着係数),(ワイヤ断面積*100),時速補正係数)
                    Dim dbSampleSpatterLossCorrect = SpatterLossCorrect(FS.GetWeldingMethod(SampleNumber))
                    '    余盛り断面積＝双曲線近似((余盛ロス補正係数＊溶着係数),(ワイヤ断面積*100),時速補正係数)
                    Dim dbExcessLossCorrect = ExcessLossCorrect(WeldingPos)

                    ' Speed is the wire volume fed (feed × wire cross-section × 100) spread over
                    ' the layer area and scaled by the spatter-loss factor, then floored. Example:
                    ' feed 5, diameter 1.2 (Ad ≈ 1.131), area 25 and factor 1 give 5 × 1.131 × 100
                    ' / 25 ≈ 22.6, stored as 22. Only DownWard computes Speed here.
                    Select Case WeldingPos
                        Case WeldingPosition.DownWard
                            Ad = (FacilitiesInformationDataList.WireDiameter(FS.WireDiameter) ^ 2 * Math.PI) / 4
                            Speed = dbIv_Fed * Ad * 100 / Difference * dbSampleSpatterLossCorrect
                            Speed = Math.Floor(Speed)

                        Case WeldingPosition.Horizon

                    End Select


                    ' A speed of zero or less ends generation, which also keeps the heat-input
                    ' division below from dividing by zero.
                    If Speed <= 0.0 Then
                        WeldingConditionDataList.Clear()
                        ButtonJobOutput.Enabled = False
                        MessageBox.Show(My.Resources.MessageErrorGenerationg, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' Heat input is current × voltage × 60 / speed, so 200, 25 and 30 give 10000.
                    dbIv_HI = (iv_Amp * dbIv_Vol * 60 / Speed)

                    '入力制約
                    If EndTheLoop = False Then
                        ' With the limit on and the heat input at or above it, the layer is
                        ' rebuilt from reference conditions for that limit. Current and voltage
                        ' come from the reference, feed is interpolated for the reference current,
                        ' and the reference area sizes one pass.
                        If CheckBoxHeatInputLimit.Checked = True Then
                            Dim dbUpBound = Double.Parse(ComboBoxHeatInputLimit.Text)  'KJoul/cm

                            If (dbUpBound <= dbIv_HI) Then

                                Dim sampleCndte = HeatInputLimitReferenceConditions(dbUpBound)

                                Dim AMP As Double = sampleCndte.Item1
                                Dim VoL As Double = sampleCndte.Item2
                                Dim AreaRefer As Double = sampleCndte.Item3
                                'cm2

                                Dim dbIv_FedHI As Double = LinearInterpolation(Table, AMP)
                                If dbIv_FedHI = 0.0 Then
                                    WeldingConditionDataList.Clear()
                                    ButtonJobOutput.Enabled = False
                                    MessageBox.Show(My.Resources.MessageErrorGenerationg, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If


                                Dim SpeedHI As Double = dbIv_FedHI * Ad * 100 / AreaRefer * dbSampleSpatterLossCorrect   'cm/min

                                ' SpeedHI is the area one pass holds at the reference speed AreaRefer.
                                ' Math.Ceiling rounds up to the next whole number. Example: Difference
                                ' 60 and SpeedHI 25 give 2.4, which becomes 3 passes of 20 each.
                                Pass = Math.Ceiling(Difference / SpeedHI)

                                ' A layer that would still be one pass or fewer under the limit is
                                ' rejected. This also keeps Pass - 1 from being zero in the
                                ' tool-shift spreading below.
                                If Pass <= 1 Then
                                    WeldingConditionDataList.Clear()
                                    ButtonJobOutput.Enabled = False
                                    MessageBox.Show(My.Resources.MessageErrorGenerationg, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If

                                ' Each split pass takes an equal share of the layer area, and its
                                ' speed is recomputed for that share with the reference feed.
                                Dim NewDifference = Difference / Pass

                                Dim SpeedCutOff As Double

                                Select Case WeldingPos
                                    Case WeldingPosition.DownWard

                                        SpeedCutOff = dbIv_FedHI * Ad * 100 / NewDifference * dbSampleSpatterLossCorrect
                                        SpeedCutOff = Math.Floor(SpeedCutOff)

                                    Case WeldingPosition.Horizon

                                End Select

                                ' The reference values replace the layer's current, feed, voltage,
                                ' speed, heat input and area, so every row of the split carries
                                ' them.
                                Dim Intake As Double = AMP * VoL * 60 / SpeedCutOff
                                iv_Amp = AMP
                                dbIv_Fed = dbIv_FedHI
                                dbIv_Vol = VoL
                                Speed = SpeedCutOff
                                dbIv_HI = Intake
                                Difference = NewDifference

                                ' Setting EndTheLoop makes the Do loop emit Pass rows and selects
                                ' stepped tool shifts in place of weaving.
                                EndTheLoop = True
                                PassX = Pass

                            End If
                        End If

                    End If


                End If

                Dim iv_Freq As Double
                Dim iv_Ampl As Double
                Dim iv_Tilt As Double
                Dim iv_Rota As Double '摺動動作モード２の最大速度仮の値
                Dim iv_ToolShiftX As Double
                Dim iv_ToolShiftY As Double
                Dim iv_ToolShiftZ As Double
                Dim iv_ToolShiftB As Double ''V字で0.0, I字でBproとの加減を作成する
                ' Split passes use a fixed small weave and sit side by side. Pass 1 is 1 from the
                ' wall, the last pass is 1 short of the layer width at floor height, and the
                ' passes between are evenly spaced. Example with width 10 and 3 passes: shifts of
                ' 1, 5 and 9.
                If EndTheLoop = True Then

                    iv_Ampl = 1.0
                    iv_Freq = 3.0
                    iv_Tilt = 0.0
                    iv_Rota = 0.0

                    If RootGap = 0 Then
                        If (Layer = 1) Then
                            iv_ToolShiftX = 0
                            iv_ToolShiftZ = 0
                        Else
                            If Layer <= LayerbyLayer - 1 Then
                                If PassCnt = 1 Then
                                    iv_ToolShiftX = 1
                                ElseIf PassCnt < Pass Then
                                    ' Inside the arc the width is the half-chord sqrt(R² - (R -
                                    ' h)²) at floor height h. Above the arc it is R / cos θa + (h
                                    ' - R) · tan θa.
                                    iv_ToolShiftX = 1 + (((RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5) - 2) * (PassCnt - 1) / (Pass - 1)
                                Else
                                    iv_ToolShiftX = (RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5 - 1
                                End If
                            Else
                                If PassCnt = 1 Then
                                    iv_ToolShiftX = 1
                                ElseIf PassCnt < Pass Then
                                    iv_ToolShiftX = 1 + (RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa) - 2) * (PassCnt - 1) / (Pass - 1)
                                Else
                                    iv_ToolShiftX = RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa) - 1
                                End If
                            End If
                            ' Z rises to the previous layer's top, so the pass starts on the floor
                            ' already filled.
                            iv_ToolShiftZ = Buff_Grooveheight
                        End If
                    Else
                        If (Layer = 1) Then
                            ' With a gap, the first layer spreads its passes across the gap, from
                            ' 1 to RootGap - 1.
                            iv_ToolShiftX = 1 + (RootGap - 2) * (PassCnt - 1) / (Pass - 1)
                            iv_ToolShiftZ = 0
                        Else
                            If Layer <= LayerbyLayer - 1 Then
                                If PassCnt = 1 Then
                                    iv_ToolShiftX = 1
                                ElseIf PassCnt < Pass Then
                                    ' With a gap, half the gap is added to the width before the
                                    ' passes are spaced.
                                    iv_ToolShiftX = 1 + (((RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5) + RootGap / 2 - 2) * (PassCnt - 1) / (Pass - 1)
                                Else

                                    iv_ToolShiftX = (RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5 + RootGap / 2 - 1
                                End If
                            Else
                                If PassCnt = 1 Then
                                    iv_ToolShiftX = 1
                                ElseIf PassCnt < Pass Then
                                    iv_ToolShiftX = 1 + (RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa) + RootGap / 2 - 2) * (PassCnt - 1) / (Pass - 1)
                                Else

                                    iv_ToolShiftX = RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa) + RootGap / 2 - 1
                                End If

                            End If
                            iv_ToolShiftZ = Buff_Grooveheight
                        End If
                    End If

                    iv_ToolShiftY = 0.0
                    iv_ToolShiftB = 0.0

                Else

                    ' Without a split, one weaving pass fills the layer. Amplitude is the
                    ' available width less 2 and frequency is Speed / 18. The first layer of a
                    ' multi-layer joint uses a fixed frequency of 3 in its place.
                    If RootGap = 0 Then

                        If (Layer = 1) Then
                            iv_Ampl = 2
                            iv_Freq = 3.0
                        Else
                            If Layer <= LayerbyLayer - 1 Then
                                iv_Ampl = (RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5 - 2
                            Else
                                iv_Ampl = RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa) - 2
                            End If
                            iv_Freq = Speed / 18
                        End If

                    Else

                        ' A single-layer groove with a gap weaves across the gap at the
                        ' speed-based frequency; for example, speed 36 gives 2.0.
                        If PassNumber = 1 Then
                            iv_Ampl = RootGap - 2
                            iv_Freq = Speed / 18
                        Else
                            If (Layer = 1) Then
                                iv_Ampl = RootGap - 2
                                iv_Freq = 3.0
                            Else
                                If Layer <= LayerbyLayer - 1 Then
                                    iv_Ampl = (RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5 + RootGap - 2
                                Else
                                    iv_Ampl = RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa) + RootGap - 2
                                End If
                                iv_Freq = Speed / 18
                            End If
                        End If
                        ' The gap branches never go below an amplitude of 2, so a gap of 3 gives 2
                        ' and not 1.
                        If iv_Ampl < 2 Then
                            iv_Ampl = 2
                        End If

                    End If

                    iv_Tilt = 0.0
                    iv_Rota = 0.0

                    If RootGap = 0 Then
                        If (Layer = 1) Then
                            iv_ToolShiftX = 0
                            iv_ToolShiftZ = 0
                        Else
                            If Layer <= LayerbyLayer - 1 Then
                                ' A single weaving pass is centred at half the width of the floor
                                ' it sits on.
                                iv_ToolShiftX = (RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5 / 2
                            Else
                                iv_ToolShiftX = (RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa)) / 2
                            End If
                            iv_ToolShiftZ = Buff_Grooveheight
                        End If
                    Else
                        If (Layer = 1) Then
                            iv_ToolShiftX = 0
                            iv_ToolShiftZ = 0
                        Else
                            If Layer <= LayerbyLayer - 1 Then
                                iv_ToolShiftX = (RootRadius ^ 2 - (RootRadius - Buff_Grooveheight) ^ 2) ^ 0.5 / 2
                            Else
                                iv_ToolShiftX = (RootRadius / Math.Cos(θa) + (Buff_Grooveheight - RootRadius) * Math.Tan(θa)) / 2
                            End If
                            iv_ToolShiftZ = Buff_Grooveheight
                        End If

                    End If

                    iv_ToolShiftY = 0.0
                    iv_ToolShiftB = 0.0

                End If

                '摺動速度


                Dim CommandSetData = GetCalcParameter(JointGeo, WeldingPos)


                '実行
                Dim wcdt As New WeldingConditionData()
                wcdt.Layer = Layer
                wcdt.Pass = PassCnt

                ' Tool shifts are rounded to two decimals and the other values to one, with halves
                ' rounded away from zero. Speed and Intake are stored as computed.
                wcdt.ToolShiftX = Math.Round(iv_ToolShiftX, 2, MidpointRounding.AwayFromZero)   ' Ax
                wcdt.ToolShiftY = Math.Round(iv_ToolShiftY, 2, MidpointRounding.AwayFromZero)
                wcdt.ToolShiftZ = Math.Round(iv_ToolShiftZ, 2, MidpointRounding.AwayFromZero)
                wcdt.ToolShiftB = Math.Round(iv_ToolShiftB, 2, MidpointRounding.AwayFromZero)
                wcdt.Current = iv_Amp
                wcdt.Fead = Math.Round(dbIv_Fed, 1, MidpointRounding.AwayFromZero)
                wcdt.Voltage = Math.Round(dbIv_Vol, 1, MidpointRounding.AwayFromZero)
                wcdt.Speed = Speed
                wcdt.Intake = dbIv_HI
                wcdt.Amplitude = Math.Round(iv_Ampl, 1, MidpointRounding.AwayFromZero)
                wcdt.Frequency = Math.Round(iv_Freq, 1, MidpointRounding.AwayFromZero)
                wcdt.Tilt = Math.Round(iv_Tilt, 1, MidpointRounding.AwayFromZero)
                wcdt.Rotation = Math.Round(iv_Rota, 1, MidpointRounding.AwayFromZero)

                ' The arc-sensor targets, arc-sensor corrections and crater settings come from
                ' GetCalcParameter for this shape and position.
                wcdt.ArcSensorXAim = CommandSetData.X_Target_Value
                wcdt.ArcSensorXCorrection = CommandSetData.X_Correction_Value
                wcdt.ArcSensorZAim = CommandSetData.Z_Target_Value
                wcdt.ArcSensorZCorrection = CommandSetData.Z_Correction_Value
                wcdt.CraterCurrent = CommandSetData.Craterl_Current_Value
                wcdt.CraterVoltage = Math.Round(CommandSetData.Craterl_Voltage_Value, 1, MidpointRounding.AwayFromZero)
                wcdt.CraterTime = Math.Round(CommandSetData.Craterl_Time, 1, MidpointRounding.AwayFromZero)


                '検証
                If CheckConditionData(wcdt) = False Then
                    ' A row that fails CheckConditionData discards every row generated so far.
                    MessageBox.Show(My.Resources.MessageGenerationError, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    WeldingConditionDataList.Clear()
                    ButtonJobOutput.Enabled = False
                    Return
                End If


                WeldingConditionDataList.Add(wcdt)
                ' m_AstList receives the area assigned to each row, in step with the rows.
                m_AstList.Add(Difference)
            Loop Until PassCnt = PassX
            ' The finished layer's top height becomes the floor for the next layer's widths and
            ' shifts.
            Buff_Grooveheight = Previous_Grooveheight


        Next

    End Sub

#End Region


End Class
