' Draws a live preview of the robot path around the selected teach point, using the Eyeshot line
' entities this form holds. RealTimeCalcLine turns the robot's current joint angles into a
' Cartesian pose through the shared kinematic object for g_CommRobot, slot 1. It pairs that pose
' with neighbouring stored points from lstPos_List and runs each pair through a fresh clsTeachTool
' interpolator. Every interpolated point goes to SetRealtimeData, and SetRealTime3Dline is called
' once after all segments are done. Turning RealTimeCheck off only hides the existing lines, and a
' selection change in lstPos calls CalcLine rather than this preview.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds up to two segments that meet at the robot's current pose. In add mode they run from
    ''' the selected point to the pose and then to the next point; otherwise they run from the
    ''' previous point to the pose and then to the next point.
    ''' </summary>
    Public Sub RealTimeCalcLine()
        ' With an empty list this returns only while RealTimeCheck is on, so clearing RealTimeCheck
        ' still hides old lines.
        If lstPos.Items.Count = 0 AndAlso RealTimeCheck.Checked = True Then Exit Sub

        Dim TT As clsTeachTool
        Dim RefPos() As String
        Dim RefRPos() As String
        Dim ExistPos As Boolean
        Dim PosiCount As Boolean
        Dim MOther_idx As Integer
        Dim i As Integer, MinHokan As Integer
        Dim RealPoint() As String

        ' Unchecked: the entities are only made invisible and stay in RealTimeLineEntList and
        ' RealTimeAxisLineEntList; nothing is recomputed.
        If RealTimeCheck.Checked = False Then
            For Each ent As Line In RealTimeLineEntList
                ent.Visible = False
            Next
            For Each ent As Line In RealTimeAxisLineEntList
                ent.Visible = False
            Next
        Else
            ' A new interpolator is made on each call, so no interpolation state from an earlier
            ' preview is reused.
            TT = New clsTeachTool
            ' Both arrays use one 16-slot layout: 0 SP, 1-3 XYZ scaled by 1000, 4-6 ABC, 7-9 three
            ' extra robot axes, and six positioner values from TR_DIST up to 15. RefPos is a
            ' segment's start and RefRPos its end.
            ReDim RefPos(15)
            ReDim RefRPos(15)
            ExistPos = True

            ' Emptied before any segment is computed, so nothing from an earlier call stays in it.
            m_RealTimeTrajectList.Clear()
            ' MinHokan is passed to the interpolation call and is then the last index of each
            ' fetch loop, so each segment yields MinHokan+1 points.
            MinHokan = MIN_HOKAN
            ReDim RealPoint(15)

            ' In add mode with nothing selected (SelectedIndex -1), the first block is skipped and
            ' the second draws from the current pose to row 0.
            If RadioButtonAdd.Checked = True Then
                MOther_idx = lstPos.SelectedIndex
                If MOther_idx >= 0 Then

                    '最初の位置を求める
                    RefPos(0) = lstPos_List(MOther_idx).SP.ToString
                    ' The stored XYZ is multiplied by 1000, the same scaling applied to the
                    ' kinematic X, Y and Z below, so both ends of a segment are in the same units.
                    ' Late binding turns "1000" back into a number, and the product is kept as
                    ' text.
                    RefPos(1) = (lstPos_List(MOther_idx).Xyz(0) * 1000.ToString)
                    RefPos(2) = (lstPos_List(MOther_idx).Xyz(1) * 1000.ToString)
                    RefPos(3) = (lstPos_List(MOther_idx).Xyz(2) * 1000.ToString)
                    RefPos(4) = lstPos_List(MOther_idx).Abc(0).ToString
                    RefPos(5) = lstPos_List(MOther_idx).Abc(1).ToString
                    RefPos(6) = lstPos_List(MOther_idx).Abc(2).ToString
                    RefPos(7) = lstPos_List(MOther_idx).Rst(0).ToString
                    RefPos(8) = lstPos_List(MOther_idx).Rst(1).ToString
                    RefPos(9) = lstPos_List(MOther_idx).Rst(2).ToString

                    ' The positioner's six values fill the slots from TR_DIST onward, matching the
                    ' g_PositionerPosition loop used for the live pose.
                    RefPos(TR_DIST) = lstPos_List(MOther_idx).Posi(0).ToString
                    RefPos(11) = lstPos_List(MOther_idx).Posi(1).ToString
                    RefPos(12) = lstPos_List(MOther_idx).Posi(2).ToString
                    RefPos(13) = lstPos_List(MOther_idx).Posi(3).ToString
                    RefPos(14) = lstPos_List(MOther_idx).Posi(4).ToString
                    RefPos(15) = lstPos_List(MOther_idx).Posi(5).ToString

                    'ロボット１の場合
                    With g_RobotKinematic(g_CommRobot, 1)
                        '座標系
                        For i = 0 To 5
                            ' Joint angles 0-5 are loaded into the kinematic object before Cptob,
                            ' which refreshes the SP, X, Y, Z, a, b and c read just after. Without
                            ' this load, stale values from an earlier conversion would be read.
                            .angle(i) = g_RobotPosition(g_CommRobot, i)
                        Next
                        'データ作成
                        .Cptob()
                    End With
                    ' The live pose becomes the end of the first segment.
                    RefRPos(0) = g_RobotKinematic(g_CommRobot, 1).SP
                    RefRPos(1) = g_RobotKinematic(g_CommRobot, 1).X * 1000
                    RefRPos(2) = g_RobotKinematic(g_CommRobot, 1).Y * 1000
                    RefRPos(3) = g_RobotKinematic(g_CommRobot, 1).Z * 1000
                    RefRPos(4) = g_RobotKinematic(g_CommRobot, 1).a
                    RefRPos(5) = g_RobotKinematic(g_CommRobot, 1).b
                    RefRPos(6) = g_RobotKinematic(g_CommRobot, 1).c
                    ' Robot positions 6-8 go into slots 7-9, where a stored point keeps its Rst
                    ' values.
                    For i = 0 To 2
                        RefRPos(i + 7) = g_RobotPosition(g_CommRobot, i + 6)
                    Next
                    For i = 0 To 5
                        RefRPos(i + TR_DIST) = g_PositionerPosition(g_CommRobot, i)
                    Next

                    ' For this segment the user's choice in ComboBox1 picks the motion: "各軸" gives
                    ' joint interpolation and anything else linear. The stored row's own motion
                    ' type is not consulted.
                    If ComboBox1.Text = "各軸" Then
                        ExistPos = TT.ExMovej(RefPos, RefRPos, MinHokan)
                    Else
                        ExistPos = TT.ExMoveL(RefPos, RefRPos, MinHokan)
                    End If

                    ' The same ComboBox1 test chooses the getter, so points are read from the same
                    ' kind of motion that was just computed.
                    For i = 0 To MinHokan
                        If ComboBox1.Text = "各軸" Then
                            ExistPos = TT.GetMoveJPosi(i, RealPoint)
                            PosiCount = True
                        Else
                            ExistPos = TT.GetMoveLPosi(i, RealPoint)
                            PosiCount = False
                        End If
                        SetRealtimeData(RealPoint)
                    Next
                End If

                ' A next segment exists unless the last row is selected. For example, with 4 rows
                ' and row 3 selected it is skipped, while with row 1 selected it goes from the
                ' live pose to row 2.
                If lstPos.SelectedIndex <> lstPos.Items.Count - 1 Then
                    '次の位置を作成する
                    With g_RobotKinematic(g_CommRobot, 1)
                        '座標系
                        For i = 0 To 5
                            .angle(i) = g_RobotPosition(g_CommRobot, i)
                        Next
                        'データ作成
                        .Cptob()
                    End With
                    ' RefPos is overwritten with a freshly converted live pose, so the second
                    ' segment starts where the first one ended.
                    RefPos(0) = g_RobotKinematic(g_CommRobot, 1).SP
                    RefPos(1) = g_RobotKinematic(g_CommRobot, 1).X * 1000
                    RefPos(2) = g_RobotKinematic(g_CommRobot, 1).Y * 1000
                    RefPos(3) = g_RobotKinematic(g_CommRobot, 1).Z * 1000
                    RefPos(4) = g_RobotKinematic(g_CommRobot, 1).a
                    RefPos(5) = g_RobotKinematic(g_CommRobot, 1).b
                    RefPos(6) = g_RobotKinematic(g_CommRobot, 1).c
                    For i = 0 To 2
                        RefPos(i + 7) = g_RobotPosition(g_CommRobot, i + 6)
                    Next
                    For i = 0 To 5
                        RefPos(i + TR_DIST) = g_PositionerPosition(g_CommRobot, i)
                    Next

                    ' MOther_idx is reset to the selection so that +1 names the destination row;
                    ' with SelectedIndex -1 that is row 0.
                    MOther_idx = lstPos.SelectedIndex
                    RefRPos(0) = lstPos_List(MOther_idx + 1).SP.ToString
                    RefRPos(1) = (lstPos_List(MOther_idx + 1).Xyz(0) * 1000.ToString)
                    RefRPos(2) = (lstPos_List(MOther_idx + 1).Xyz(1) * 1000.ToString)
                    RefRPos(3) = (lstPos_List(MOther_idx + 1).Xyz(2) * 1000.ToString)
                    RefRPos(4) = lstPos_List(MOther_idx + 1).Abc(0).ToString
                    RefRPos(5) = lstPos_List(MOther_idx + 1).Abc(1).ToString
                    RefRPos(6) = lstPos_List(MOther_idx + 1).Abc(2).ToString
                    RefRPos(7) = lstPos_List(MOther_idx + 1).Rst(0).ToString
                    RefRPos(8) = lstPos_List(MOther_idx + 1).Rst(1).ToString
                    RefRPos(9) = lstPos_List(MOther_idx + 1).Rst(2).ToString

                    RefRPos(TR_DIST) = lstPos_List(MOther_idx + 1).Posi(0).ToString
                    RefRPos(11) = lstPos_List(MOther_idx + 1).Posi(1).ToString
                    RefRPos(12) = lstPos_List(MOther_idx + 1).Posi(2).ToString
                    RefRPos(13) = lstPos_List(MOther_idx + 1).Posi(3).ToString
                    RefRPos(14) = lstPos_List(MOther_idx + 1).Posi(4).ToString
                    RefRPos(15) = lstPos_List(MOther_idx + 1).Posi(5).ToString

                    'ロボット１の場合
                    If lstPos.Items.Item(MOther_idx + 1) = "EXMOVJ" Then
                        ' For the next segment the motion comes from the destination row's text:
                        ' "EXMOVJ" gives joint interpolation and anything else linear. ComboBox1
                        ' is not used here.
                        ExistPos = TT.ExMovej(RefPos, RefRPos, MinHokan)
                    Else
                        ExistPos = TT.ExMoveL(RefPos, RefRPos, MinHokan)
                    End If

                    ' The getter choice repeats the row-text test so it matches the interpolation
                    ' just run.
                    For i = 0 To MinHokan
                        If lstPos.Items.Item(MOther_idx + 1) = "EXMOVJ" Then
                            ExistPos = TT.GetMoveJPosi(i, RealPoint)
                            PosiCount = True
                        Else
                            ExistPos = TT.GetMoveLPosi(i, RealPoint)
                            PosiCount = False
                        End If
                        SetRealtimeData(RealPoint)
                    Next
                End If
            Else
                '前の位置を求める
                MOther_idx = lstPos.SelectedIndex - 1
                ' There is no previous segment when row 0 is selected or nothing is selected (-1 -
                ' 1 = -2).
                If MOther_idx >= 0 Then
                    ' The row before the selection is the start, laid out in the same slots as
                    ' RefPos in add mode.
                    RefPos(0) = lstPos_List(MOther_idx).SP.ToString
                    RefPos(1) = (lstPos_List(MOther_idx).Xyz(0) * 1000.ToString)
                    RefPos(2) = (lstPos_List(MOther_idx).Xyz(1) * 1000.ToString)
                    RefPos(3) = (lstPos_List(MOther_idx).Xyz(2) * 1000.ToString)
                    RefPos(4) = lstPos_List(MOther_idx).Abc(0).ToString
                    RefPos(5) = lstPos_List(MOther_idx).Abc(1).ToString
                    RefPos(6) = lstPos_List(MOther_idx).Abc(2).ToString
                    RefPos(7) = lstPos_List(MOther_idx).Rst(0).ToString
                    RefPos(8) = lstPos_List(MOther_idx).Rst(1).ToString
                    RefPos(9) = lstPos_List(MOther_idx).Rst(2).ToString

                    RefPos(TR_DIST) = lstPos_List(MOther_idx).Posi(0).ToString
                    RefPos(11) = lstPos_List(MOther_idx).Posi(1).ToString
                    RefPos(12) = lstPos_List(MOther_idx).Posi(2).ToString
                    RefPos(13) = lstPos_List(MOther_idx).Posi(3).ToString
                    RefPos(14) = lstPos_List(MOther_idx).Posi(4).ToString
                    RefPos(15) = lstPos_List(MOther_idx).Posi(5).ToString

                    'ロボット１の場合
                    With g_RobotKinematic(g_CommRobot, 1)
                        '座標系
                        For i = 0 To 5
                            .angle(i) = g_RobotPosition(g_CommRobot, i)
                        Next
                        'データ作成
                        .Cptob()
                    End With
                    ' The end is the live pose, converted again from the current joint angles.
                    RefRPos(0) = g_RobotKinematic(g_CommRobot, 1).SP
                    RefRPos(1) = g_RobotKinematic(g_CommRobot, 1).X * 1000
                    RefRPos(2) = g_RobotKinematic(g_CommRobot, 1).Y * 1000
                    RefRPos(3) = g_RobotKinematic(g_CommRobot, 1).Z * 1000
                    RefRPos(4) = g_RobotKinematic(g_CommRobot, 1).a
                    RefRPos(5) = g_RobotKinematic(g_CommRobot, 1).b
                    RefRPos(6) = g_RobotKinematic(g_CommRobot, 1).c
                    For i = 0 To 2
                        RefRPos(i + 7) = g_RobotPosition(g_CommRobot, i + 6)
                    Next
                    For i = 0 To 5
                        RefRPos(i + TR_DIST) = g_PositionerPosition(g_CommRobot, i)
                    Next

                    ' The previous-to-current segment follows ComboBox1, as the first segment in
                    ' add mode does.
                    If ComboBox1.Text = "各軸" Then
                        ExistPos = TT.ExMovej(RefPos, RefRPos, MinHokan)
                    Else
                        ExistPos = TT.ExMoveL(RefPos, RefRPos, MinHokan)
                    End If

                    For i = 0 To MinHokan
                        If ComboBox1.Text = "各軸" Then
                            ExistPos = TT.GetMoveJPosi(i, RealPoint)
                            PosiCount = True
                        Else
                            ExistPos = TT.GetMoveLPosi(i, RealPoint)
                            PosiCount = False
                        End If
                        SetRealtimeData(RealPoint)
                    Next
                End If

                '次の位置を求める
                MOther_idx = lstPos.SelectedIndex + 1
                ' The next row must exist. For example, with 5 rows and row 4 selected, MOther_idx
                ' is 5 and the segment is skipped.
                If MOther_idx <= lstPos.Items.Count - 1 Then
                    '次の位置を作成する
                    With g_RobotKinematic(g_CommRobot, 1)
                        '座標系
                        For i = 0 To 5
                            .angle(i) = g_RobotPosition(g_CommRobot, i)
                        Next
                        'データ作成
                        .Cptob()
                    End With
                    ' The live pose is converted once more and becomes the start, so this segment
                    ' begins where the previous one ended.
                    RefPos(0) = g_RobotKinematic(g_CommRobot, 1).SP
                    RefPos(1) = g_RobotKinematic(g_CommRobot, 1).X * 1000
                    RefPos(2) = g_RobotKinematic(g_CommRobot, 1).Y * 1000
                    RefPos(3) = g_RobotKinematic(g_CommRobot, 1).Z * 1000
                    RefPos(4) = g_RobotKinematic(g_CommRobot, 1).a
                    RefPos(5) = g_RobotKinematic(g_CommRobot, 1).b
                    RefPos(6) = g_RobotKinematic(g_CommRobot, 1).c
                    For i = 0 To 2
                        RefPos(i + 7) = g_RobotPosition(g_CommRobot, i + 6)
                    Next
                    For i = 0 To 5
                        RefPos(i + TR_DIST) = g_PositionerPosition(g_CommRobot, i)
                    Next

                    ' MOther_idx is put back to the selection so the +1 indexing below matches the
                    ' bound check above.
                    MOther_idx = lstPos.SelectedIndex
                    RefRPos(0) = lstPos_List(MOther_idx + 1).SP.ToString
                    RefRPos(1) = (lstPos_List(MOther_idx + 1).Xyz(0) * 1000.ToString)
                    RefRPos(2) = (lstPos_List(MOther_idx + 1).Xyz(1) * 1000.ToString)
                    RefRPos(3) = (lstPos_List(MOther_idx + 1).Xyz(2) * 1000.ToString)
                    RefRPos(4) = lstPos_List(MOther_idx + 1).Abc(0).ToString
                    RefRPos(5) = lstPos_List(MOther_idx + 1).Abc(1).ToString
                    RefRPos(6) = lstPos_List(MOther_idx + 1).Abc(2).ToString
                    RefRPos(7) = lstPos_List(MOther_idx + 1).Rst(0).ToString
                    RefRPos(8) = lstPos_List(MOther_idx + 1).Rst(1).ToString
                    RefRPos(9) = lstPos_List(MOther_idx + 1).Rst(2).ToString

                    RefRPos(TR_DIST) = lstPos_List(MOther_idx + 1).Posi(0).ToString
                    RefRPos(11) = lstPos_List(MOther_idx + 1).Posi(1).ToString
                    RefRPos(12) = lstPos_List(MOther_idx + 1).Posi(2).ToString
                    RefRPos(13) = lstPos_List(MOther_idx + 1).Posi(3).ToString
                    RefRPos(14) = lstPos_List(MOther_idx + 1).Posi(4).ToString
                    RefRPos(15) = lstPos_List(MOther_idx + 1).Posi(5).ToString

                    'ロボット１の場合
                    If lstPos.Items.Item(MOther_idx + 1) = "EXMOVJ" Then
                        ' The motion type comes from the destination row's text, the same way as
                        ' the add-mode next segment.
                        ExistPos = TT.ExMovej(RefPos, RefRPos, MinHokan)
                    Else
                        ExistPos = TT.ExMoveL(RefPos, RefRPos, MinHokan)
                    End If

                    For i = 0 To MinHokan
                        If lstPos.Items.Item(MOther_idx + 1) = "EXMOVJ" Then
                            ExistPos = TT.GetMoveJPosi(i, RealPoint)
                            PosiCount = True
                        Else
                            ExistPos = TT.GetMoveLPosi(i, RealPoint)
                            PosiCount = False
                        End If
                        SetRealtimeData(RealPoint)
                    Next
                End If
            End If

            ' Called once, after every segment's points have been passed to SetRealtimeData.
            SetRealTime3Dline()
        End If
    End Sub

    ''' <summary>
    ''' On each change of selection in lstPos, the path is recomputed through CalcLine and not
    ''' through RealTimeCalcLine.
    ''' </summary>
    Private Sub ChangeSle() Handles lstPos.SelectedIndexChanged
        ' SelectedIndex is -1 when the selection is cleared, and then no recomputation happens.
        If lstPos.SelectedIndex <> -1 Then CalcLine()
    End Sub
End Class
