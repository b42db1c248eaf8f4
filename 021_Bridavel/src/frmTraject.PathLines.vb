' Turns text position records into trajectory entries and draws them in the 3D view as chains of
' Eyeshot Line segments, one for the planned path and one for the real-time path. SetData and
' SetRealtimeData load each pose into the shared robot kinematic object, call Cbtop, and copy its
' joint angles into a new Traject_Data entry. Set3Dline and SetRealTime3Dline then join each pair
' of neighbouring entries into a line. Line entities are reused by index across calls, so the
' entity lists and the trajectory lists must stay in step.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators

Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

#End Region

    ' アニメーション用座標データを保持

    ' 3D軌跡用座標データを保持

    Private Sub SetData(ByVal SpFlg As Boolean, ByVal strPos() As String)
        ' Expects strPos with index 0 as SP, 1 to 3 as XYZ in millimetres, 4 to 6 as ABC, 7 to 9
        ' as Rst, and six positioner values starting at TR_DIST.
        Dim i As Integer
        Dim robot As Object = mdlGlobal.g_RobotKinematic(mdlGlobal.g_RobotGroup, 0)

        robot.sp = CByte(strPos(0))
        ' Millimetres become metres here, so "1500" gives 1.5; Set3Dline multiplies by 1000 to get
        ' back to millimetres.
        robot.x = CDbl(strPos(1)) / 1000
        robot.y = CDbl(strPos(2)) / 1000
        robot.z = CDbl(strPos(3)) / 1000
        robot.a = CDbl(strPos(4))
        robot.b = CDbl(strPos(5))
        robot.c = CDbl(strPos(6))

        Dim data As Traject_Data
        ' Cbtop runs before robot.angle is read below; its Boolean result does not change the
        ' flow.
        If robot.Cbtop(SpFlg) Then
        End If

        data = New Traject_Data(0)
        ' The text goes through CDbl first, so a value such as "2.0" is accepted; CByte above
        ' already throws on values outside 0 to 255.
        data.SP = CInt(CDbl(strPos(0)))
        For i = 0 To 2
            data.Xyz(i) = CDbl(strPos(i + 1)) / 1000
        Next
        For i = 0 To 2
            data.Abc(i) = CDbl(strPos(i + 4))
        Next
        For i = 0 To 2
            data.Rst(i) = CDbl(strPos(i + 7))
        Next
        For i = 0 To 5
            ' Joint angles come from the kinematic object, not from strPos; positioner values are
            ' read from TR_DIST up to TR_DIST+5.
            data.Rbt(i) = robot.angle(i)
            data.Posi(i) = CDbl(strPos(i + TR_DIST))
        Next

        m_TrajectList.Add(data)
        robot = Nothing
    End Sub

    ''' <summary>
    ''' With CollisionFlg set and WorkAngle checked, each segment's pose is replayed and checked for
    ''' collision, and colliding segments are marked red in the line and in a timeline strip in
    ''' PictureBox1.
    ''' </summary>
    Private Sub Set3Dline(Optional ByVal CollisionFlg As Boolean = False)
        Dim i As Integer
        Dim pt1 As Point3D = Point3D.Origin
        Dim pt2 As Point3D = Point3D.Origin
        Dim bmp As Bitmap

        ' Every line is hidden first so that entities left over from a longer earlier trajectory
        ' stay hidden; only indices redrawn below become visible again.
        For Each ent As Line In LineEntList
            ent.Visible = False
        Next

        ' A fresh bitmap is drawn each call and swapped in at the end; with collision checking off
        ' it stays blank.
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)

        ' With n entries there are n-1 segments, so zero or one entry draws nothing.
        For i = 0 To m_TrajectList.Count - 2
            ' Metres go back to millimetres plus the Rst offset; Xyz(0)=0.25 and Rst(0)=100 give
            ' X=350.
            pt1.X = m_TrajectList(i).Xyz(0) * 1000 + m_TrajectList(i).Rst(0)
            pt1.Y = m_TrajectList(i).Xyz(1) * 1000 + m_TrajectList(i).Rst(1)
            ' When attribute 8's vector points down (negative Z), the Rst Z offset is left out of
            ' the height.
            If mdlGlobal.g_RobotAttribute(mdlGlobal.g_CommRobot, 8).vec.Z < 0 Then
                pt1.Z = m_TrajectList(i).Xyz(2) * 1000
            Else
                pt1.Z = m_TrajectList(i).Xyz(2) * 1000 + m_TrajectList(i).Rst(2)
            End If
            pt2.X = m_TrajectList(i + 1).Xyz(0) * 1000 + m_TrajectList(i + 1).Rst(0)
            pt2.Y = m_TrajectList(i + 1).Xyz(1) * 1000 + m_TrajectList(i + 1).Rst(1)
            If mdlGlobal.g_RobotAttribute(mdlGlobal.g_CommRobot, 8).vec.Z < 0 Then
                pt2.Z = m_TrajectList(i + 1).Xyz(2) * 1000
            Else
                pt2.Z = m_TrajectList(i + 1).Xyz(2) * 1000 + m_TrajectList(i + 1).Rst(2)
            End If

            Dim ln As New Line(pt1, pt2)

            If WorkAngle.Checked Then
                Dim j As Integer = 0
                Dim startPt As New devDept.Eyeshot.Entities.Point(ln.StartPoint)
                Dim endPt As New devDept.Eyeshot.Entities.Point(ln.EndPoint)
                For j = 0 To 5
                    ' Each end is rotated about all six positioner axes in order 0 to 5, by the
                    ' negative of that entry's positioner angle, so the path is shown in the work
                    ' frame; the start uses entry i and the end uses entry i+1.
                    startPt.Rotate(Utility.DegToRad(-m_TrajectList(i).Posi(j)), mdlGlobal.g_PositionerPosition_vec(0, j), mdlGlobal.g_PositionerPosition_center(0, j))
                    endPt.Rotate(Utility.DegToRad(-m_TrajectList(i + 1).Posi(j)), mdlGlobal.g_PositionerPosition_vec(0, j), mdlGlobal.g_PositionerPosition_center(0, j))
                Next
                ln.StartPoint = startPt.StartPoint
                ln.EndPoint = endPt.StartPoint
                ln.LineWeight = 5
                ln.LineWeight = Convert.ToSingle(LineWeightVal.Value)
                ln.LineWeightMethod = colorMethodType.byLayer

                If CollisionFlg Then
                    Dim k As Integer
                    For k = 0 To 5
                        ' The pose of entry i is written into the global position arrays: joints
                        ' in slots 0 to 5, Rst in 6 to 8, and the positioner values. The animation
                        ' step then applies it before the collision check.
                        mdlGlobal.g_RobotPosition(mdlGlobal.g_CommRobot, k) = CSng(m_TrajectList(i).Rbt(k))
                    Next
                    For k = 6 To 8
                        mdlGlobal.g_RobotPosition(mdlGlobal.g_CommRobot, k) = CSng(m_TrajectList(i).Rst(k - 6))
                    Next
                    For k = 0 To 5
                        mdlGlobal.g_PositionerPosition(mdlGlobal.g_CommRobot, k) = CSng(m_TrajectList(i).Posi(k))
                    Next
                    frmView.Instance.animationExe(False, False, True)

                    ' Segment i maps to a horizontal band of the strip. With width 300 and 4
                    ' entries, the divisor is 3 and i=1 covers x 100 to 200. The last band ends at
                    ' 300, which the next lines clamp to 299.
                    Dim x1 As Integer = CInt(PictureBox1.Width * i / (m_TrajectList.Count - 1))
                    Dim x2 As Integer = CInt(PictureBox1.Width * (i + 1) / (m_TrajectList.Count - 1))
                    If Not x1 < bmp.Width Then x1 = bmp.Width - 1
                    If Not x2 < bmp.Width Then x2 = bmp.Width - 1

                    ' A hit paints the whole band height red and colours the segment red;
                    ' otherwise the segment is black.
                    If frmView.Instance.checkCollision2(20, False) Then
                        ln.Color = Color.Red
                        For y As Integer = 0 To PictureBox1.Height - 1
                            For x As Integer = x1 To x2
                                bmp.SetPixel(x, y, Color.Red)
                            Next
                        Next
                    Else
                        ln.Color = Color.Black
                    End If
                End If
                ln.ColorMethod = colorMethodType.byLayer
            End If

            ' Every element of EdgeNumList is checked. Segments that match one, plus the first and
            ' last segment, get a weight 5 above the slider value.
            For Each edgeNum As Integer In EdgeNumList
                If edgeNum = i Or i = m_TrajectList.Count - 2 Or i = 0 Then
                    ln.LineWeight = 10
                    ln.LineWeight = Convert.ToSingle(LineWeightVal.Value + 5)
                End If

                ' The lstPos neighbours are clamped to the list bounds and then mapped through
                ' EdgeNumList to segment indices, so the selection must index within EdgeNumList.
                Dim prevIdx As Integer = lstPos.SelectedIndex - 1
                Dim curIdx As Integer = lstPos.SelectedIndex
                Dim nextIdx As Integer = lstPos.SelectedIndex + 1
                If prevIdx < 0 Then prevIdx = 0
                If nextIdx > lstPos.Items.Count - 1 Then nextIdx = lstPos.Items.Count - 1
                prevIdx = EdgeNumList(prevIdx)
                curIdx = EdgeNumList(curIdx)
                nextIdx = EdgeNumList(nextIdx)

                ' Segments strictly between edges are greyed at alpha 125. With prev=10, cur=20
                ' and next=30, Correct greys 11 to 19 and 21 to 29, while Add greys only 21 to 29.
                If RadioButtonCorrect.Checked Then
                    If prevIdx < i And i < curIdx Or curIdx < i And i < nextIdx Then ln.Color = Color.FromArgb(125, Color.Gray)
                ElseIf RadioButtonAdd.Checked Then
                    If curIdx < i And i < nextIdx Then ln.Color = Color.FromArgb(125, Color.Gray)
                End If
            Next

            Dim lnCopy As Line = CType(ln.Clone(), Line)
            lnCopy.EntityData = "line_plot"
            ' New indices add the clone to the view; existing entities get only its geometry,
            ' colour and weight, and are shown again.
            If i > LineEntList.Count - 1 Then
                frmView.Instance.Model1Ent_Add(lnCopy)
                LineEntList.Add(lnCopy)
            Else
                LineEntList(i).StartPoint = lnCopy.StartPoint
                LineEntList(i).EndPoint = lnCopy.EndPoint
                LineEntList(i).Color = lnCopy.Color
                LineEntList(i).LineWeight = lnCopy.LineWeight
                LineEntList(i).Visible = True
            End If
        Next

        ' The old image is disposed after the swap so that each redraw does not leak a bitmap.
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = bmp
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    ''' <summary>
    ''' Same parsing and strPos layout as SetData, without the SpFlg argument to Cbtop, appending to
    ''' m_RealTimeTrajectList.
    ''' </summary>
    Private Sub SetRealtimeData(ByVal strPos() As String)
        Dim i As Integer
        Dim robot As Object = mdlGlobal.g_RobotKinematic(mdlGlobal.g_RobotGroup, 0)

        robot.sp = CByte(strPos(0))
        robot.x = CDbl(strPos(1)) / 1000
        robot.y = CDbl(strPos(2)) / 1000
        robot.z = CDbl(strPos(3)) / 1000
        robot.a = CDbl(strPos(4))
        robot.b = CDbl(strPos(5))
        robot.c = CDbl(strPos(6))

        If robot.Cbtop() Then
        End If

        Dim data As Traject_Data = New Traject_Data(0)
        data.SP = CInt(CDbl(strPos(0)))
        For i = 0 To 2
            data.Xyz(i) = CDbl(strPos(i + 1)) / 1000
        Next
        For i = 0 To 2
            data.Abc(i) = CDbl(strPos(i + 4))
        Next
        For i = 0 To 2
            data.Rst(i) = CDbl(strPos(i + 7))
        Next
        For i = 0 To 5
            data.Rbt(i) = robot.angle(i)
            data.Posi(i) = CDbl(strPos(i + TR_DIST))
        Next

        m_RealTimeTrajectList.Add(data)
        robot = Nothing
    End Sub

    ''' <summary>
    ''' Draws the real-time path as fixed blue lines of weight 6, reusing RealTimeLineEntList by
    ''' index, and hides axis markers so only those recomputed this call reappear.
    ''' </summary>
    Private Sub SetRealTime3Dline()
        Dim i As Integer
        Dim pt1 As Point3D = Point3D.Origin
        Dim pt2 As Point3D = Point3D.Origin

        For Each ent As Line In RealTimeLineEntList
            ent.Visible = False
        Next
        For Each axisEnt As Line In RealTimeAxisLineEntList
            axisEnt.Visible = False
        Next

        For i = 0 To m_RealTimeTrajectList.Count - 2
            pt1.X = m_RealTimeTrajectList(i).Xyz(0) * 1000 + m_RealTimeTrajectList(i).Rst(0)
            pt1.Y = m_RealTimeTrajectList(i).Xyz(1) * 1000 + m_RealTimeTrajectList(i).Rst(1)
            If mdlGlobal.g_RobotAttribute(mdlGlobal.g_CommRobot, 8).vec.Z < 0 Then
                pt1.Z = m_RealTimeTrajectList(i).Xyz(2) * 1000
            Else
                pt1.Z = m_RealTimeTrajectList(i).Xyz(2) * 1000 + m_RealTimeTrajectList(i).Rst(2)
            End If
            pt2.X = m_RealTimeTrajectList(i + 1).Xyz(0) * 1000 + m_RealTimeTrajectList(i + 1).Rst(0)
            pt2.Y = m_RealTimeTrajectList(i + 1).Xyz(1) * 1000 + m_RealTimeTrajectList(i + 1).Rst(1)
            If mdlGlobal.g_RobotAttribute(mdlGlobal.g_CommRobot, 8).vec.Z < 0 Then
                pt2.Z = m_RealTimeTrajectList(i + 1).Xyz(2) * 1000
            Else
                pt2.Z = m_RealTimeTrajectList(i + 1).Xyz(2) * 1000 + m_RealTimeTrajectList(i + 1).Rst(2)
            End If

            Dim ln As New Line(pt1, pt2)
            Dim lnCopy As Line

            If WorkAngle.Checked Then
                Dim j As Integer = 0
                For j = 0 To 5
                    ' Each pass rebuilds the points from the line left by the previous pass, so
                    ' the six rotations build up in order 0 to 5, as in Set3Dline.
                    Dim startPt As New devDept.Eyeshot.Entities.Point(ln.StartPoint)
                    Dim endPt As New devDept.Eyeshot.Entities.Point(ln.EndPoint)
                    startPt.Rotate(Utility.DegToRad(-m_RealTimeTrajectList(i).Posi(j)), mdlGlobal.g_PositionerPosition_vec(0, j), mdlGlobal.g_PositionerPosition_center(0, j))
                    endPt.Rotate(Utility.DegToRad(-m_RealTimeTrajectList(i + 1).Posi(j)), mdlGlobal.g_PositionerPosition_vec(0, j), mdlGlobal.g_PositionerPosition_center(0, j))
                    ln.StartPoint = startPt.StartPoint
                    ln.EndPoint = endPt.StartPoint
                Next
            End If

            ln.LineWeight = 6
            ln.LineWeightMethod = colorMethodType.byLayer
            ln.Color = Color.Blue
            ln.ColorMethod = colorMethodType.byLayer

            lnCopy = CType(ln.Clone(), Line)
            lnCopy.EntityData = "line_plot"

            ' Only every fifth segment (0, 5, 10, ...) gets axis markers when VisibleAxis is
            ' checked.
            If VisibleAxis.Checked And i Mod 5 = 0 Then CalcAxisPosi(i)

            ' Colour and weight never change here, so a reused entity needs only new endpoints and
            ' visibility.
            If i > RealTimeLineEntList.Count - 1 Then
                frmView.Instance.Model1Ent_Add(lnCopy)
                RealTimeLineEntList.Add(lnCopy)
            Else
                RealTimeLineEntList(i).StartPoint = lnCopy.StartPoint
                RealTimeLineEntList(i).EndPoint = lnCopy.EndPoint
                RealTimeLineEntList(i).Visible = True
            End If
        Next
    End Sub

    Private Sub CheckCollision2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckCollision2.Click
        ' Redraws the planned path with the per-segment collision check turned on.
        Set3Dline(True)
    End Sub

    Private Sub RadioButtonJMove_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonJMove.CheckedChanged
        ' Fires when JMove is checked or unchecked; JMove picks combo index 0, and SMove being
        ' checked picks index 1.
        If RadioButtonJMove.Checked Then
            ComboBox1.SelectedIndex = 0
        ElseIf RadioButtonSMove.Checked Then
            ComboBox1.SelectedIndex = 1
        End If
    End Sub
End Class
