' For each pair of consecutive teaching points in lstPos_List, builds two 16-value string arrays
' and picks a step count from the segment's length. It has clsTeachTool interpolate a joint or
' linear move, as the next lstPos entry selects, and passes every interpolated point to SetData,
' which fills m_TrajectList. EdgeNumList records where each segment ends. The trajectory is then
' drawn, the TrackBar range is set to match it, and the 3D view is redrawn.
Imports devDept
Imports devDept.Geometry

Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 補間軌跡計算関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CalcLine()
        Dim teach = New clsTeachTool
        Dim tgt_pos(15) As String
        Dim nxt_pos(15) As String
        Dim result As Boolean
        Dim IsTP As Boolean = True

        ' Both lists are cleared so each call rebuilds them, and 0 marks the start of the first
        ' segment.
        m_TrajectList.Clear()
        EdgeNumList.Clear()
        EdgeNumList.Add(0)

        ' Each pass pairs point i with point i+1, so fewer than two points gives no segments.
        For i = 0 To lstPos_List.Count - 2
            ' Array layout: 0 is SP, 1-3 are Xyz times 1000, 4-6 Abc, 7-9 Rst, and 10-15 the six
            ' Posi values.
            tgt_pos(0) = lstPos_List(i).SP.ToString
            tgt_pos(1) = (lstPos_List(i).Xyz(0) * 1000.ToString)
            tgt_pos(2) = (lstPos_List(i).Xyz(1) * 1000.ToString)
            tgt_pos(3) = (lstPos_List(i).Xyz(2) * 1000.ToString)
            tgt_pos(4) = lstPos_List(i).Abc(0).ToString
            tgt_pos(5) = lstPos_List(i).Abc(1).ToString
            tgt_pos(6) = lstPos_List(i).Abc(2).ToString
            tgt_pos(7) = lstPos_List(i).Rst(0).ToString
            tgt_pos(8) = lstPos_List(i).Rst(1).ToString
            tgt_pos(9) = lstPos_List(i).Rst(2).ToString
            tgt_pos(10) = lstPos_List(i).Posi(0).ToString
            tgt_pos(11) = lstPos_List(i).Posi(1).ToString
            tgt_pos(12) = lstPos_List(i).Posi(2).ToString
            tgt_pos(13) = lstPos_List(i).Posi(3).ToString
            tgt_pos(14) = lstPos_List(i).Posi(4).ToString
            tgt_pos(15) = lstPos_List(i).Posi(5).ToString

            nxt_pos(0) = lstPos_List(i + 1).SP.ToString
            nxt_pos(1) = (lstPos_List(i + 1).Xyz(0) * 1000.ToString)
            nxt_pos(2) = (lstPos_List(i + 1).Xyz(1) * 1000.ToString)
            nxt_pos(3) = (lstPos_List(i + 1).Xyz(2) * 1000.ToString)
            nxt_pos(4) = lstPos_List(i + 1).Abc(0).ToString
            nxt_pos(5) = lstPos_List(i + 1).Abc(1).ToString
            nxt_pos(6) = lstPos_List(i + 1).Abc(2).ToString
            nxt_pos(7) = lstPos_List(i + 1).Rst(0).ToString
            nxt_pos(8) = lstPos_List(i + 1).Rst(1).ToString
            nxt_pos(9) = lstPos_List(i + 1).Rst(2).ToString
            nxt_pos(10) = lstPos_List(i + 1).Posi(0).ToString
            nxt_pos(11) = lstPos_List(i + 1).Posi(1).ToString
            nxt_pos(12) = lstPos_List(i + 1).Posi(2).ToString
            nxt_pos(13) = lstPos_List(i + 1).Posi(3).ToString
            nxt_pos(14) = lstPos_List(i + 1).Posi(4).ToString
            nxt_pos(15) = lstPos_List(i + 1).Posi(5).ToString

            Dim line1 = New Eyeshot.Entities.Point(lstPos_List(i).Xyz(0) * 1000.0, lstPos_List(i).Xyz(1) * 1000.0, lstPos_List(i).Xyz(2) * 1000.0)
            Dim line2 = New Eyeshot.Entities.Point(lstPos_List(i + 1).Xyz(0) * 1000.0, lstPos_List(i + 1).Xyz(1) * 1000.0, lstPos_List(i + 1).Xyz(2) * 1000.0)
            ' Each point is rotated by the negative of its six Posi angles about the positioner
            ' axes, in order 0 to 5, so the segment length reflects positioner motion.
            For j = 0 To 5
                line1.Rotate(utility.DegToRad(-lstPos_List(i).Posi(j)), g_PositionerPosition_vec(0, j), g_PositionerPosition_center(0, j))
                line2.Rotate(utility.DegToRad(-lstPos_List(i + 1).Posi(j)), g_PositionerPosition_vec(0, j), g_PositionerPosition_center(0, j))
            Next

            Dim TemLin As New Eyeshot.Entities.Line(line1.StartPoint, line2.StartPoint)
            ' Length divided by 50, clamped to between 5 and MAX_HOKAN; for example, a length of
            ' 420 gives 8, while 100 gives 2, which is raised to 5.
            Dim hokan_cnt As Integer = TemLin.Length() / 50.0
            If hokan_cnt < 5 Then
                hokan_cnt = 5
            ElseIf hokan_cnt > MAX_HOKAN Then
                hokan_cnt = MAX_HOKAN
            End If

            ' The move type of a segment comes from the entry of its end point.
            If lstPos.Items(i + 1) = "EXMOVJ" Then
                result = teach.ExMovej(tgt_pos, nxt_pos, hokan_cnt)
            Else
                result = teach.ExMoveL(tgt_pos, nxt_pos, hokan_cnt)
            End If

            Dim rtn = New String(15) {}
            ' Inclusive loop, so a segment yields hokan_cnt+1 points; IsTP tells SetData whether
            ' the point came from a joint move.
            For j = 0 To hokan_cnt
                If lstPos.Items(i + 1) = "EXMOVJ" Then
                    result = teach.GetMoveJPosi(j, rtn)
                    IsTP = True
                Else
                    result = teach.GetMoveLPosi(j, rtn)
                    IsTP = False
                End If
                SetData(IsTP, rtn)
            Next
            ' Index of the segment's last entry; two segments of 5 steps give 0, 5, 11.
            EdgeNumList.Add(m_TrajectList.Count - 1)
        Next
        Call Set3Dline(False)
        TrackBar1.Minimum = 0
        TrackBar1.Maximum = m_TrajectList.Count - 1
        TrackBar1.Enabled = True

        ' Regenerate and refresh so the new trajectory lines appear.
        frmView.Instance.Model1.Entities.Regen()
        frmView.Instance.Model1.Refresh()

    End Sub



End Class
