' Moves the current robot's torch to the path point under TrackBar1 and keeps the torch-editing
' controls tied to that move. ToolPathMoveRobot reads the tip, torch bottom and next tip points
' from frmView and offsets the target for wire extension, weave and the per-line shift. It then
' gets A/B/C from GetEuler and splits each translation between external axes 6–8 (clamped to their
' limits) and the base X/Y/Z of g_RobotKinematic(g_CommRobot, 1). Last it calls Cbtop, and if that
' fails and C is free it retries with C stepped by 10°. Each numeric handler writes its value into
' m_AngleList for the line under the slider, then calls ToolPathMovePositioner("Wide") before
' ToolPathMoveRobot, so the positioner is placed first. g_RobotPosition is saved first and
' restored when no solution is found, and Timer1 delays sendAxis when do_send_axis is set.
Option Explicit On
Imports devDept.Geometry
Imports devDept.Geometry.Utility
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports HASP
Imports ClosedXML.Excel
Imports System.Data.OleDb

Partial Public Class frmToolPath
    Inherits Form

    Private Function ToolPathMoveRobot(Optional WeaveWidth As Double = 0) As Boolean
        '指定スライダーバーでのトーチ座標を取得する。

        'TeachingData更新
        '    TcpTransDialogの姿勢で、ＪｏｉｎｔＰｏｓｉｔｉｏｎ姿勢変換計算する。
        '      　現状のPosi角度をの姿勢と同じにしてから計算する。
        'TeachingData→ＪｏｉｎｔＰｏｓｉｔｉｏｎシュミレーションに反映
        'ＪｏｉｎｔＰｏｓｉｔｉｏｎシュミレーション

        '指定スライダーバーの現在のX方向のトーチ座標を、teaching dataとする。
        'TCP座標点のx軸を数値表示

        Dim En_ToolPath As New Point3D
        ' All three points are filled by frmView.GetEdgePointRobotFrame for slider positions in
        ' the robot frame: "tip" at the current and neighbouring index, "torch_bottom" at the
        ' current one.
        Dim En_ToolBottom As New Point3D
        Dim En_ToolTipNext As New Point3D

        '指定スライダーバーの現在のX方向のトーチ座標を、teaching dataとする。

        'Tip座標を取得
        frmView.Instance.GetEdgePointRobotFrame(TrackBar1.Value, En_ToolPath, "tip")
        'Torch Bottom座標を取得
        frmView.Instance.GetEdgePointRobotFrame(TrackBar1.Value, En_ToolBottom, "torch_bottom")
        'Tip Next座標を取得
        If TrackBar1.Value = TrackBar1.Maximum Then
            ' The last slider position has no next point, so the previous point, mirrored through
            ' the tip, sets the path direction.
            frmView.Instance.GetEdgePointRobotFrame(TrackBar1.Value - 1, En_ToolTipNext, "tip")
            En_ToolTipNext = En_ToolPath + (En_ToolPath - En_ToolTipNext)
        Else
            ' The next tip sets the travel direction, so TrackBar1.Value + 1 must stay within the
            ' edge data; the Maximum case is handled above.
            frmView.Instance.GetEdgePointRobotFrame(TrackBar1.Value + 1, En_ToolTipNext, "tip")
        End If
        ' Normal_Z is the unnormalized tip-to-next-tip step along the path.
        Dim Normal_Z As New Vector3D(En_ToolTipNext.X - En_ToolPath.X, En_ToolTipNext.Y - En_ToolPath.Y, En_ToolTipNext.Z - En_ToolPath.Z)
        ' Bottom2Tip points from the torch bottom to the tip along the torch axis; it is taken
        ' before both points are shifted below, so later uses see the unshifted axis.
        Dim Bottom2Tip As New Vector3D(En_ToolPath.X - En_ToolBottom.X, En_ToolPath.Y - En_ToolBottom.Y, En_ToolPath.Z - En_ToolBottom.Z)

        ' Normal_Y is perpendicular to both the torch axis and the travel direction. It is not
        ' normalized, so its length is |Bottom2Tip|·|Normal_Z|·sinθ and the weave offset scales
        ' with it.
        Dim Normal_Y As Vector3D = Vector3D.Cross(Bottom2Tip, Normal_Z)
        Dim ZasshinVec As New Vector3D
        ZasshinVec = Bottom2Tip.Clone
        ZasshinVec.Normalize()
        ' Tip and bottom both move along the unit torch axis by g_WireExt index 0 minus index 1
        ' for the current robot, torch and tool. For example, values 15 and 10 move both points 5
        ' toward the tip and keep the torch direction unchanged.
        ZasshinVec = ZasshinVec * CSng(g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 0) - g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1))
        En_ToolPath = En_ToolPath + ZasshinVec
        En_ToolBottom = En_ToolBottom + ZasshinVec

        ' A zero WeaveWidth, the default, leaves the tip on the path. The torch-angle handlers
        ' pass ±half of numWeaveWidth.
        If WeaveWidth <> 0 Then
            Dim WeaveVec As Vector3D
            WeaveVec = Normal_Y * WeaveWidth
            En_ToolPath = En_ToolPath + WeaveVec
        End If

        ' The copy of g_RobotPosition made here is written back when no joint solution is found,
        ' so a failed move leaves the axes as they were.
        Dim loc_RobotPosition(3, 8) As Single


        'NCで扱う　現在の位置を退避:FF_NC_768：現在位置は保存しておきます。
        loc_RobotPosition = g_RobotPosition.Clone

        'NCで扱う　アラームテキストの待避:FF_NC_770：アラームテキストはブランク。
        Dim loc_str As String
        loc_str = ""
        'NCで扱う　移動距離上限チェックの定義:FF_NC_774：どの位置移動か分からないので、全て1°で制限をかけます
        Dim LimitmoveX As Single = 10
        Dim LimitmoveY As Single = 10
        Dim LimitmoveZ As Single = 10

        With g_RobotKinematic(g_CommRobot, 1)
            ' The six joint angles are loaded before Cptob is called, and the fn/fo/fa members
            ' read below are used after that call.
            For i As Integer = 0 To 5

                .angle(i) = g_RobotPosition(g_CommRobot, i)
            Next
            .Cptob()
            ':FF_NC_892

            Dim fo(2) As Vector3D
            Dim x As Double
            Dim y As Double
            Dim z As Double

            ' The Y and Z components are swapped when building fo and
            ' Robot_OriginalPosition_Vector, so GetEuler works in X, Z, Y order.
            fo(0) = New Vector3D(.fnx, .fnz, .fny)
            fo(1) = New Vector3D(.fox, .foz, .foy)
            fo(2) = New Vector3D(.fax, .faz, .fay)

            Dim Robot_OriginalPosition_Vector As New Vector3D(Bottom2Tip.X, Bottom2Tip.Z, Bottom2Tip.Y)

            'FF_NC_894
            Dim fo_(2) As Vector3D
            Dim ang(2) As Single

            'NC：ロボの向きを計算する　　ここ
            GetEuler(fo, Robot_OriginalPosition_Vector, fo_, ang)

            ' ang(0..2) from GetEuler become x, y, z in degrees. They drive both the shift below
            ' and A, B, C.
            x = ang(0)
            y = ang(1)
            z = ang(2)


            '演算TPシフト量FrameToolTipShiftを加味:FF_NC_877
            '頂点変わればシフト量も変わるので（表引き）
            Dim Indexi As Integer
            Dim IndexSubj As Integer

            ' The shift is applied only when the slider maps to a line in m_AngleList. SftX acts
            ' in the XY plane at angle x, SftY along the direction given by x and y, and SftZ is
            ' added straight to Z. With x = 90 and SftX = 5, X stays put and Y drops by 5.
            If GetLineIndexUnderTrackBar(TrackBar1.Value, Indexi, IndexSubj) Then
                En_ToolPath.X -= Math.Cos(DegToRad(x)) * m_AngleList(Indexi).SftX
                En_ToolPath.Y -= Math.Sin(DegToRad(x)) * m_AngleList(Indexi).SftX

                En_ToolPath.X -= Math.Cos(DegToRad(y)) * Math.Cos(DegToRad(x)) * m_AngleList(Indexi).SftY
                En_ToolPath.Y -= Math.Cos(DegToRad(y)) * Math.Sin(DegToRad(x)) * m_AngleList(Indexi).SftY
                En_ToolPath.Z -= Math.Sin(DegToRad(y)) * m_AngleList(Indexi).SftY
                En_ToolPath.Z += m_AngleList(Indexi).SftZ
            End If

            ' ABCfix keeps the previous A, B, C. Cfix updates A and B only. Otherwise all three
            ' come from GetEuler.
            If _ABCfix.Checked = True Then
                'これまでの値を採用する
            ElseIf _Cfix.Checked = True Then


                .A = x
                .B = y

            Else

                .A = x
                .B = y
                .C = z
            End If
            ':FF_NC_896


            'FF_NC_899
            'X軸
            If _Rfix.Checked = False And g_RobotAttribute(g_CommRobot, 6).existAxis = True Then
                'NC移動元：x軸位置を求める
                Dim xpos As Single, xRpos As Single
                ' Kinematic X is in metres and positions in mm. The axis takes what the base does
                ' not reach: tool X 1500 with base 0.2 m gives xpos 1300.
                xpos = (En_ToolPath.X - (g_RobotKinematic(g_CommRobot, 1).X * 1000)) 'Translate mm <-> m
                xRpos = xpos
                Dim MaxF As Boolean = False
                '        'X軸の上下限リミットチェックは定数を用いている
                If g_RobotAttribute(g_CommRobot, 6).limitCheck = True Then
                    Dim MaxXposi As Single
                    Dim MinXposi As Single
                    MaxXposi = CSng(g_RobotAttribute(g_CommRobot, 6).max) - LimitmoveX
                    MinXposi = CSng(g_RobotAttribute(g_CommRobot, 6).min) + LimitmoveX
                    If xRpos > MaxXposi Then
                        xRpos = MaxXposi
                        MaxF = True
                    ElseIf xRpos < MinXposi Then
                        xRpos = MinXposi
                        MaxF = True
                    End If
                End If
                ' The clamped value is stored, even when it differs from xpos.
                g_RobotPosition(g_CommRobot, 6) = xRpos
                If MaxF = True Then
                    ' When clamped, the base X is recomputed so base plus axis still reaches the
                    ' tool X. With max 1200 the axis is 1190 and the base becomes (1500 −
                    ' 1190)/1000 = 0.31 m.
                    g_RobotKinematic(g_CommRobot, 1).X = (En_ToolPath.X - g_RobotPosition(g_CommRobot, 6)) / 1000 'Translate mm <-> m
                    ' X sets the message first. Y and Z set theirs only while loc_str is still
                    ' blank, so the first clamped axis is the one reported.
                    loc_str = My.Resources.FF_ToolPath_60
                End If
            Else
                ' With the axis fixed or absent, its stored value is kept and the base X covers
                ' the rest.
                g_RobotKinematic(g_CommRobot, 1).X = (En_ToolPath.X - g_RobotPosition(g_CommRobot, 6)) / 1000 'Translate mm <-> m
            End If

            'Y軸
            If _Sfix.Checked = False And g_RobotAttribute(g_CommRobot, 7).existAxis = True Then
                'NC移動先:y軸位置を求める
                Dim ypos As Single, yRpos As Single
                ypos = (En_ToolPath.Y - (g_RobotKinematic(g_CommRobot, 1).Y * 1000)) 'Translate mm <-> m
                yRpos = ypos
                Dim MaxF As Boolean = False
                If g_RobotAttribute(g_CommRobot, 7).limitCheck = True Then 'リミットリーチチェックは定数を用いている
                    Dim MaxYposi As Single
                    Dim MinYposi As Single
                    MaxYposi = CSng(g_RobotAttribute(g_CommRobot, 7).max) - LimitmoveY
                    MinYposi = CSng(g_RobotAttribute(g_CommRobot, 7).min) + LimitmoveY
                    If yRpos > MaxYposi Then
                        yRpos = MaxYposi
                        MaxF = True
                    ElseIf yRpos < MinYposi Then
                        yRpos = MinYposi
                        MaxF = True
                    End If
                End If
                g_RobotPosition(g_CommRobot, 7) = yRpos
                If MaxF = True Then
                    g_RobotKinematic(g_CommRobot, 1).Y = (En_ToolPath.Y - g_RobotPosition(g_CommRobot, 7)) / 1000 'Translate mm <-> m
                    If loc_str = "" Then
                        loc_str = My.Resources.FF_ToolPath_61
                    End If
                End If
            Else
                g_RobotKinematic(g_CommRobot, 1).Y = (En_ToolPath.Y - g_RobotPosition(g_CommRobot, 7)) / 1000 'Translate mm <-> m
            End If

            'Z軸
            If _Tfix.Checked = False And g_RobotAttribute(g_CommRobot, 8).existAxis = True Then
                ' ZDOWN is chosen by the sign of axis 8's direction vector. It decides whether the
                ' axis value is adjusted relative to its current value or computed absolutely.
                Dim ZDOWN As Boolean = g_RobotAttribute(g_CommRobot, 8).vec.Z < 0
                Dim Pz As Single
                Dim dz As Double
                If ZDOWN = True Then
                    'Zの基準がワークにあるとき
                    dz = ((En_ToolPath.Z) - (g_RobotKinematic(g_CommRobot, 1).Z * 1000)) 'Translate mm <-> m
                    ' In the ZDOWN case the axis moves by the gap between tool Z and base Z,
                    ' starting from its current value.
                    Pz = g_RobotPosition(g_CommRobot, 8) + dz
                Else
                    'Zの基準がトーチ基部で下のとき
                    Pz = ((En_ToolPath.Z) - (g_RobotKinematic(g_CommRobot, 1).Z * 1000)) 'Translate mm <-> m
                End If
                Dim zRpos As Single = Pz
                Dim MaxF As Boolean = False

                If g_RobotAttribute(g_CommRobot, 8).limitCheck = True Then
                    Dim MaxZposi As Single
                    Dim MinZposi As Single
                    MaxZposi = CSng(g_RobotAttribute(g_CommRobot, 8).max) - LimitmoveZ
                    MinZposi = CSng(g_RobotAttribute(g_CommRobot, 8).min) + LimitmoveZ
                    If zRpos > MaxZposi Then
                        zRpos = MaxZposi
                        MaxF = True
                    ElseIf zRpos < MinZposi Then
                        zRpos = MinZposi
                        MaxF = True
                    End If
                End If
                g_RobotPosition(g_CommRobot, 8) = zRpos
                If MaxF = True Then
                    If ZDOWN = True Then
                        ' In the ZDOWN case a clamp moves the base by the clamped amount. Pz 500
                        ' clamped to 490 raises base Z by 0.01 m.
                        g_RobotKinematic(g_CommRobot, 1).Z -= (zRpos - Pz) / 1000 'Translate mm <-> m
                    Else
                        g_RobotKinematic(g_CommRobot, 1).Z = (En_ToolPath.Z - g_RobotPosition(g_CommRobot, 8)) / 1000 'Translate mm <-> m
                    End If
                    If loc_str = "" Then
                        loc_str = My.Resources.FF_ToolPath_62
                    End If
                End If
            Else
                ' When axis 8 is fixed or absent and points down, base Z takes the whole tool Z
                ' and the stored axis 8 value is not used.
                If g_RobotAttribute(g_CommRobot, 8).vec.Z < 0 Then
                    g_RobotKinematic(g_CommRobot, 1).Z = En_ToolPath.Z / 1000 'トーチ基部で下のとき
                Else
                    g_RobotKinematic(g_CommRobot, 1).Z = (En_ToolPath.Z - g_RobotPosition(g_CommRobot, 8)) / 1000 'Translate mm <-> m
                End If
            End If
            'Loopで計算して、その計算結果を反映する
            'Backとの差異判定などせず。
            'Viewに反映して、ループ内で描画してもらう。
            '常に描画するようにする。

            If .Cbtop = True Then

                'FF_NC_947
                'Robot Positionに反映する。
                For i As Integer = 0 To 5 Step 1
                    ' Cbtop returning True is taken as success, and its six joint angles replace
                    ' the stored ones. loc_str is blank unless an axis was clamped.
                    g_RobotPosition(g_CommRobot, i) = .angle(i)
                Next i
                'FF_NC_960
                Lab_Msg.Text = loc_str

                'NC以外のMove時も動作中Msg表示と同じ
                Lab_Msg.Refresh()

            Else

                Dim Move_Ang_flg = False

                'FF_NC_973
                If _ABCfix.Checked = False And _Cfix.Checked = False Then
                    '        'TCPのC軸：ROT Z:+=10で逐次試行するループを設ける
                    z = .C

                    ' Nineteen tries, used only when C is free: offsets 0, −10, +10, −20, …, −90,
                    ' +90 around the original C. The first success copies the angles and ends the
                    ' loop.
                    For i As Integer = 0 To 18 Step 1 'Loop回数
                        If i Mod 2 = 0 Then
                            .C = z + ((10 * i) / 2)
                        Else
                            .C = z - ((10 * (i + 1)) / 2)
                        End If

                        'Zの回転角があり得る場合

                        If .Cbtop Then
                            For i2 As Integer = 0 To 5 Step 1
                                g_RobotPosition(g_CommRobot, i2) = .angle(i2)
                            Next i2

                            Move_Ang_flg = True
                            Exit For
                        End If
                    Next i
                End If 'Loopここまで


                If Move_Ang_flg = False Then
                    ' Only g_RobotPosition is restored from the saved copy. The model is
                    ' regenerated so the arm shows the old pose before the failure message
                    ' appears.
                    g_RobotPosition = loc_RobotPosition

                    'ロボットの3D腕は更新
                    frmView.Instance.Model1.Entities.Regen()
                    Lab_Msg.Text = My.Resources.FF_ToolPath_63
                    Lab_Msg.Refresh()

                    Return False

                Else

                    Lab_Msg.Text = loc_str

                    Lab_Msg.Refresh()
                End If
            End If
        End With
        ' Reached only after a solution: the view is animated and moved_flg records that the robot
        ' was moved.
        Call frmView.Instance.animationExe(True, True, False)
        moved_flg = True

        ' When do_send_axis is set, each move restarts Timer1 at 500 ms, so a run of quick moves
        ' sends the axes once after the last one.
        If do_send_axis = False Then
            frmInfo.Instance.sendAxis()
        Else
            Timer1.Enabled = False
            Timer1.Interval = 500
            Timer1.Enabled = True
        End If
        Return True

    End Function
    ''' <summary>
    ''' The timer is disabled first so each restart gives only one tick, then the label and slider
    ''' are redrawn and the axes are sent.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Lab_Msg.Refresh()
        TrackBar1.Refresh()
        frmInfo.Instance.sendAxis()
    End Sub

    ''' <summary>
    ''' As in the other numeric handlers, m_AngleList is indexed by the line number while the edge
    ''' list and m_ColResult use index + 1.
    ''' </summary>
    Private Sub _Numeric_PosiKatamuki_ValueChanged(sender As Object, e As EventArgs)
        If IsTargetPathNothing() = True Then Exit Sub

        Dim index As Integer
        Dim IndexSubj As Integer
        If GetLineIndexUnderTrackBar(TrackBar1.Value, index, IndexSubj) Then
            frmView.Instance.EdgeReMake(_ListBox_Edge.Items(index + 1))
            m_AngleList(index).PosiKatamuki = _Numeric_PosiKatamuki.Value
            ToolPathMovePositioner("Wide")
            ToolPathMoveRobot()
        End If
    End Sub

    Private Sub _Numeric_Leg1_ValueChanged(sender As Object, e As EventArgs)
        ' m_Numeric_LegEventStop and m_FormInitialized block this handler during programmatic
        ' updates and before the form is ready.
        If m_Numeric_LegEventStop Then Return
        If m_FormInitialized = False Then Return
        If IsTargetPathNothing() = True Then Exit Sub

        Dim Leg1 As Double
        Dim Leg2 As Double
        Leg1 = _Numeric_Leg1.Value
        Leg2 = _Numeric_Leg2.Value
        Dim Angle As Double
        ' The tilt is 45° minus the leg angle. Equal legs give 0; Leg1 = 10 and Leg2 = 5 give
        ' atan2 ≈ 63.43°, so −18.43°. The result goes to both tilt controls.
        Angle = System.Math.Atan2(Leg1, Leg2)
        Angle = RadToDeg(Angle) - 45
        Angle = -Angle
        _Numeric_PosiKatamuki.Value = Angle
        _Numeric_TorchKatamuki.Value = Angle
        Dim index As Integer
        Dim IndexSubj As Integer
        If GetLineIndexUnderTrackBar(TrackBar1.Value, index, IndexSubj) Then
            frmView.Instance.EdgeReMake(_ListBox_Edge.Items(index + 1))
            m_AngleList(index).Leg1 = _Numeric_Leg1.Value
            ToolPathMovePositioner("Wide")
            ToolPathMoveRobot()
        End If
    End Sub

    ''' <summary>
    ''' The same tilt calculation as for Leg1; only Leg2 is saved into m_AngleList here.
    ''' </summary>
    Private Sub _Numeric_Leg2_ValueChanged(sender As Object, e As EventArgs)
        If m_Numeric_LegEventStop Then Return
        If m_FormInitialized = False Then Return
        If IsTargetPathNothing() = True Then Exit Sub

        Dim Leg1 As Double
        Dim Leg2 As Double
        Leg1 = _Numeric_Leg1.Value
        Leg2 = _Numeric_Leg2.Value
        Dim Angle As Double
        Angle = System.Math.Atan2(Leg1, Leg2)
        Angle = RadToDeg(Angle) - 45
        Angle = -Angle
        _Numeric_PosiKatamuki.Value = Angle
        _Numeric_TorchKatamuki.Value = Angle
        Dim index As Integer
        Dim IndexSubj As Integer
        If GetLineIndexUnderTrackBar(TrackBar1.Value, index, IndexSubj) Then
            frmView.Instance.EdgeReMake(_ListBox_Edge.Items(index + 1))
            m_AngleList(index).Leg2 = _Numeric_Leg2.Value
            ToolPathMovePositioner("Wide")
            ToolPathMoveRobot()
        End If
    End Sub

    ''' <summary>
    ''' The same sequence as the other numeric handlers: rebuild the edge, save the value, place the
    ''' positioner, then the robot.
    ''' </summary>
    Private Sub _Numeric_PosiJokashin_ValueChanged(sender As Object, e As EventArgs)
        If IsTargetPathNothing() = True Then Exit Sub

        Dim index As Integer
        Dim IndexSubj As Integer
        If GetLineIndexUnderTrackBar(TrackBar1.Value, index, IndexSubj) Then
            frmView.Instance.EdgeReMake(_ListBox_Edge.Items(index + 1))
            m_AngleList(index).PosiJokashin = _Numeric_PosiJokashin.Value
            ToolPathMovePositioner("Wide")
            ToolPathMoveRobot()
        End If
    End Sub


    Public Sub _Numeric_TorchKatamuki_ValueChanged(sender As Object, e As EventArgs)
        If IsTargetPathNothing() = True Then Exit Sub
        Dim index As Integer
        Dim IndexSubj As Integer
        If GetLineIndexUnderTrackBar(TrackBar1.Value, index, IndexSubj) Then
            frmView.Instance.EdgeReMake(_ListBox_Edge.Items(index + 1))
            Dim WeaveWidth2 As Double = 0
            ' Weave applies only when this line has interference and the sub-index has a position.
            ' Then it is half of numWeaveWidth, negated for Left: a width of 6 gives +3, or −3 on
            ' the left.
            Select Case m_ColResult(index + 1).interference
                Case InterfereceType.None
                Case Else
                    If m_ColResult(index + 1).InterferencePos(IndexSubj) = InterferecePosType.None Then
                    Else
                        WeaveWidth2 = CDbl(numWeaveWidth.Value) / 2
                        '垂直方向移動量
                        If m_ColResult(index + 1).InterferencePos(IndexSubj) = InterferecePosType.Left Then
                            WeaveWidth2 = WeaveWidth2 * -1
                        End If
                    End If
            End Select
            m_AngleList(index).TorchKatamuki = _Numeric_TorchKatamuki.Value
            ToolPathMovePositioner("Wide")
            ToolPathMoveRobot(WeaveWidth2)
        End If
    End Sub

    Private Sub _Numeric_TorchZenshinkaku_ValueChanged(sender As Object, e As EventArgs)
        If IsTargetPathNothing() = True Then Exit Sub

        Dim index As Integer
        Dim IndexSubj As Integer
        If GetLineIndexUnderTrackBar(TrackBar1.Value, index, IndexSubj) Then
            frmView.Instance.EdgeReMake(_ListBox_Edge.Items(index + 1))
            Dim WeaveWidth2 As Double = 0
            Select Case m_ColResult(index + 1).interference
                Case InterfereceType.None
                Case Else
                    If m_ColResult(index + 1).InterferencePos(IndexSubj) = InterferecePosType.None Then
                    Else
                        WeaveWidth2 = CDbl(numWeaveWidth.Value) / 2
                        '垂直方向移動量
                        If m_ColResult(index + 1).InterferencePos(IndexSubj) = InterferecePosType.Left Then
                            WeaveWidth2 = WeaveWidth2 * -1
                        End If
                    End If
            End Select
            ' Same weave rule as the torch tilt handler, so changing the advance angle keeps the
            ' sideways offset.
            m_AngleList(index).TorchZenshinkaku = _Numeric_TorchZenshinkaku.Value
            ToolPathMovePositioner("Wide")
            ToolPathMoveRobot(WeaveWidth2)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three shift controls and rewrites all three values. It does not call
    ''' EdgeReMake before moving.
    ''' </summary>
    Private Sub _Numeric_Sft_ValueChanged(sender As Object, e As EventArgs) Handles _Numeric_SftX.ValueChanged, _Numeric_SftZ.ValueChanged, _Numeric_SftY.ValueChanged
        If IsTargetPathNothing() = True Then Exit Sub

        Dim index As Integer
        Dim IndexSubj As Integer
        If GetLineIndexUnderTrackBar(TrackBar1.Value, index, IndexSubj) Then
            m_AngleList(index).SftX = _Numeric_SftX.Value
            m_AngleList(index).SftY = _Numeric_SftY.Value
            m_AngleList(index).SftZ = _Numeric_SftZ.Value
            ToolPathMovePositioner("Wide")
            ToolPathMoveRobot()
        End If
    End Sub

    ''' <summary>
    ''' Index 0 of the edge list returns early. Kotei hides the positioner controls and disables UV
    ''' reverse, Shita shows both, and Suihei hides the positioner controls but keeps UV reverse.
    ''' </summary>
    Private Sub Radio_CheckedChanged(sender As Object, e As EventArgs) Handles _RadioKotei.CheckedChanged, _RadioShita.CheckedChanged, _RadioSuihei.CheckedChanged
        If _ListBox_Edge.SelectedIndex = 0 Then Return
        If _RadioKotei.Checked = True Then

            PositionerUISwitch(False)
            _btn_UVreverse.Enabled = False

        ElseIf _RadioShita.Checked = True Then
            PositionerUISwitch(True)
            _btn_UVreverse.Enabled = True
            _btn_UVreverse.Visible = True
        ElseIf _RadioSuihei.Checked = True Then
            PositionerUISwitch(False)
            _btn_UVreverse.Enabled = True
            _btn_UVreverse.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' In CutToolPath mode the tilt and leg controls are left as they are. The PosiJokashin control
    ''' always follows b.
    ''' </summary>
    Private Sub PositionerUISwitch(b As Boolean)
        If m_FormOpenMode <> FormToolPathOpenMode.CutToolPath Then
            Lab6.Visible = b
            _Numeric_PosiKatamuki.Enabled = b
            _Numeric_PosiKatamuki.Visible = b

            Label6.Visible = b
            _Numeric_Leg1.Enabled = b
            _Numeric_Leg1.Visible = b

            Label7.Visible = b
            _Numeric_Leg2.Enabled = b
            _Numeric_Leg2.Visible = b
        End If

        Lab7.Visible = b
        _Numeric_PosiJokashin.Enabled = b
        _Numeric_PosiJokashin.Visible = b
    End Sub

    ''' <summary>
    ''' getJoint fills AXIS_LINK, Axis and RotVec, which getJointAngle then takes as input, so the
    ''' order of the two calls matters.
    ''' </summary>
    Sub BevelCmp()
        Dim Axis(1) As Boolean
        Dim AXIS_LINK(3) As Boolean
        Dim RotVec(2) As Vector3D
        Dim Angle(3) As Single
        Dim bRev As Boolean
        Dim Dist(2) As Single
        Dim PosVec(2) As Vector3D
        Dim RotVec0(2) As Vector3D
        'TCP Position:エネルギーポイントをワールド座標にて求める
        frmView.Instance.getJoint(AXIS_LINK, Axis, RotVec)
        'NC:Position(A_enePT位置決め位置計算:関節角求める
        frmView.Instance.getJointAngle(AXIS_LINK, RotVec, Angle, bRev, Dist, PosVec)
    End Sub

    ''' <summary>
    ''' The first block whose fourth "_"-separated name token equals Axis supplies a comma-separated
    ''' EntityData read through the enEnty indices. If none matches, ret stays Nothing and the parse
    ''' lines throw. Otherwise the result is True.
    ''' </summary>
    Private Function getAxisCenter(Axis As Integer, ByRef Center As Point3D, ByRef RotVec As Vector3D) As Boolean

        Dim ret() As String = Nothing
        Dim ret2() As String
        For i As Integer = 0 To frmView.Instance.m_BlockRef_list.Count - 1

            ret2 = frmView.Instance.m_BlockRef_list(i).BlockName.Split("_"c)
            If ret2(3) = Axis Then
                ret = frmView.Instance.m_BlockRef_list(i).EntityData.Split(",")
                Exit For
            End If
        Next
        ' Double.Parse uses the current culture, so the stored numbers must match its decimal
        ' separator.
        Center.X = Double.Parse(ret(enEnty.posX))
        Center.Y = Double.Parse(ret(enEnty.posY))
        Center.Z = Double.Parse(ret(enEnty.posZ))
        RotVec.X = Double.Parse(ret(enEnty.vecX))
        RotVec.Y = Double.Parse(ret(enEnty.vecY))
        RotVec.Z = Double.Parse(ret(enEnty.vecZ))

        Return True
    End Function

End Class
