' Records and interpolates a robot trajectory for this form. Button1 clears m_TrajectList and
' seeds it with the live pose through Save_Now. Crt_Data and CP_Data append joint-space or
' Cartesian samples running from the last stored sample to the live pose. The track bar replays a
' stored sample into the shared state. Both interpolators take per-step increments from the last
' list entry, so at least one sample must be stored first. MakeMidPointFunc builds a seven-entry
' waypoint list, and selecting a waypoint restarts recording from the one before it; every pose
' goes through g_RobotKinematic, g_RobotPosition and g_PositionerPosition for g_CommRobot.
Imports System.Runtime.CompilerServices
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot

Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form


#Region "Variable"


#End Region

#Region "Code"

	Private Sub frmTraject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = My.Resources.ResourceManager.GetString("FF_View_04")
        Me.Button1.Text = My.Resources.ResourceManager.GetString("FF_Traject_01")
        Me.CheckBox1.Text = My.Resources.ResourceManager.GetString("FF_Traject_02")
        Me.CheckBox1.Checked = True
        Me.RealTimeCheck.Text = My.Resources.ResourceManager.GetString("TrajectRealtime")
        Me.VisibleAxis.Text = My.Resources.ResourceManager.GetString("TrajectShowArm")

        Me.MakeMidPoint_.Text = My.Resources.ResourceManager.GetString("TrajectMidPoint")
        Me.WorkAngle.Text = My.Resources.ResourceManager.GetString("FA_DisplayMode_04")
        Me.GroupBoxMotion.Text = My.Resources.ResourceManager.GetString("TrajectMotionType")
        Me.RadioButtonJMove.Text = My.Resources.ResourceManager.GetString("TrajectJMove")
        Me.RadioButtonSMove.Text = My.Resources.ResourceManager.GetString("TrajectSMove")
        Me.GroupBoxDisplayMode.Text = My.Resources.ResourceManager.GetString("TrajectDisplayMode")
        Me.RadioButtonCorrect.Text = My.Resources.ResourceManager.GetString("TrajectCorrect")
        Me.RadioButtonAdd.Text = My.Resources.ResourceManager.GetString("TrajectAdd")
        Me.CheckCollision2.Text = My.Resources.ResourceManager.GetString("TrajectCheckCollision")
        ' The track bar starts with a zero range and disabled because no trajectory samples exist
        ' until recording begins.
        TrackBar1.Minimum = 0
        TrackBar1.Maximum = 0
        TrackBar1.Enabled = False
        ' Setting SelectedIndex raises SelectedIndexChanged when the index changes, so the combo
        ' handler's redraw also runs once on load.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub frmTraject_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmView.Instance.ClrTrajectLine()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Nothing is recorded unless the kinematic object for the selected robot exists, since
        ' Save_Now reads the pose from it.
        If g_RobotKinematic(g_CommRobot, 1) Is Nothing Then Exit Sub

        ' Starts a new recording: the track bar shrinks to one disabled position, old samples are
        ' discarded, and the live pose becomes sample 0, which later interpolation starts from.
        m_StartFlg = True
        CheckBox1.Checked = True
        TrackBar1.Value = 0
        TrackBar1.Maximum = 0
        TrackBar1.Enabled = False
        m_TrajectList.Clear()
        Save_Now()
		frmView.Instance.ClrTrajectLine()
    End Sub


    ''' <summary>
    ''' Appends one new sample built from the live state: Xyz and Abc from the kinematic pose, six
    ''' joint angles, three Rst values from g_RobotPosition slots 6 to 8, and six positioner values.
    ''' </summary>
    Private Sub Save_Now()

        Dim dat As New Traject_Data(0)
        Dim Cnt As Integer

        dat.Xyz(0) = g_RobotKinematic(g_CommRobot, 1).X
        dat.Xyz(1) = g_RobotKinematic(g_CommRobot, 1).Y
        dat.Xyz(2) = g_RobotKinematic(g_CommRobot, 1).Z

        dat.Abc(0) = g_RobotKinematic(g_CommRobot, 1).A
        dat.Abc(1) = g_RobotKinematic(g_CommRobot, 1).B
        dat.Abc(2) = g_RobotKinematic(g_CommRobot, 1).C

        For Cnt = 0 To 5
            dat.Rbt(Cnt) = g_RobotKinematic(g_CommRobot, 1).angle(Cnt)
        Next

        For Cnt = 0 To 2
            dat.Rst(Cnt) = g_RobotPosition(g_CommRobot, Cnt + 6)
        Next

        For Cnt = 0 To 5
            dat.Posi(Cnt) = g_PositionerPosition(g_CommRobot, Cnt)
        Next

        m_TrajectList.Add(dat)

    End Sub

    ''' <summary>
    ''' Joint-space interpolation in cnt equal steps: cnt - 1 intermediate samples are appended,
    ''' then Save_Now appends the live state. With cnt = 4 and a joint going from 0 to 40, diff is
    ''' 10 and the values added are 10, 20, 30, then 40. With cnt = 1 only the live state is added.
    ''' Intermediate samples get only joint, Rst and positioner values; their Xyz and Abc stay as
    ''' Traject_Data(0) leaves them.
    ''' </summary>
    Private Sub Crt_Data(ByVal cnt As Integer)

        Dim diff(14) As Double

        Axis_Sub(cnt, diff)

        ' save_num is fixed before the loop, so every step offsets from the same original last
        ' sample, not from the sample just added.
        Dim save_num As Integer = m_TrajectList.Count
        Dim dat As Traject_Data
        Dim tmp As Integer

        For tmp1 = 1 To cnt - 1

            dat = New Traject_Data(0)

            For tmp = 0 To 5
                dat.Rbt(tmp) = m_TrajectList(save_num - 1).Rbt(tmp) + (diff(tmp) * tmp1)
            Next

            For tmp = 0 To 2
                dat.Rst(tmp) = m_TrajectList(save_num - 1).Rst(tmp) + (diff(tmp + 6) * tmp1)
            Next

            For tmp = 0 To 5
                dat.Posi(tmp) = m_TrajectList(save_num - 1).Posi(tmp) + (diff(tmp + 9) * tmp1)
            Next

            m_TrajectList.Add(dat)
        Next

        Save_Now()

    End Sub

    ''' <summary>
    ''' Cartesian interpolation: position and orientation move linearly from the last sample to the
    ''' live pose, and each step is solved into joint angles through Cbtop. Returns False at the
    ''' first rejected step; samples added before it stay in the list and the kinematic object keeps
    ''' the rejected pose. Rst and positioner values are still interpolated per axis.
    ''' </summary>
    Private Function CP_Data(ByVal cnt As Integer) As Boolean

        Dim diff(14) As Double
        Dim diff_abc(5) As Double

        ' Both difference calls must run before the loop, which overwrites the kinematic pose and
        ' angles they read as the end point.
        Axis_Sub(cnt, diff)
        XYZABC_Sub(cnt, diff_abc)

        Dim save_num As Integer = m_TrajectList.Count
        Dim dat As Traject_Data
        Dim tmp As Integer

        For tmp1 = 1 To cnt

            dat = New Traject_Data(0)

            For tmp = 0 To 2
                dat.Xyz(tmp) = m_TrajectList(save_num - 1).Xyz(tmp) + (diff_abc(tmp) * tmp1)
            Next

            For tmp = 0 To 2
                dat.Abc(tmp) = m_TrajectList(save_num - 1).Abc(tmp) + (diff_abc(tmp + 3) * tmp1)
            Next

            With g_RobotKinematic(g_CommRobot, 1)

                .X = dat.Xyz(0)
                .Y = dat.Xyz(1)
                .Z = dat.Xyz(2)

                .A = dat.Abc(0)
                .B = dat.Abc(1)
                .C = dat.Abc(2)

                If .Cbtop = True Then
                    For tmp = 0 To 5
                        dat.Rbt(tmp) = .angle(tmp)
                    Next
                Else
                    Return False
                End If


            End With


            For tmp = 0 To 2
                dat.Rst(tmp) = m_TrajectList(save_num - 1).Rst(tmp) + (diff(tmp + 6) * tmp1)
            Next

            For tmp = 0 To 5
                dat.Posi(tmp) = m_TrajectList(save_num - 1).Posi(tmp) + (diff(tmp + 9) * tmp1)
            Next


            ' The step tmp1 = cnt is still solved, which checks that the end pose is reachable,
            ' but Save_Now below records the final sample from the kinematic state after that
            ' step.
            If tmp1 < cnt Then m_TrajectList.Add(dat)
        Next

        Save_Now()

        Return True

    End Function

    ''' <summary>
    ''' Fills Diff with per-step changes of 15 values from the last sample to the live state: slots
    ''' 0 to 5 joints, 6 to 8 Rst, 9 to 14 positioner, each (end - begin) / cnt. A positioner axis
    ''' going from 2 to 8 with cnt = 3 gives 2 per step.
    ''' </summary>
    Private Sub Axis_Sub(ByVal cnt As Integer, ByRef Diff() As Double)
        Dim tmp As Integer
        Dim beg_data(14) As Double
        Dim end_data(14) As Double
        Dim Save_num As Integer = m_TrajectList.Count

        ' 最後の位置を記録する
        For tmp = 0 To 5
            beg_data(tmp) = m_TrajectList(Save_num - 1).Rbt(tmp)
        Next

        For tmp = 0 To 2
            beg_data(tmp + 6) = m_TrajectList(Save_num - 1).Rst(tmp)
        Next

        For tmp = 0 To 5
            beg_data(tmp + 9) = m_TrajectList(Save_num - 1).Posi(tmp)
        Next

        'Now

        For tmp = 0 To 5
            end_data(tmp) = g_RobotKinematic(g_CommRobot, 1).angle(tmp)
        Next

        For tmp = 6 To 8
            ' Here tmp already equals the g_RobotPosition slot, so no offset is added, unlike the
            ' Rst read above.
            end_data(tmp) = g_RobotPosition(g_CommRobot, tmp)
        Next

        For tmp = 0 To 5
            end_data(tmp + 9) = g_PositionerPosition(g_CommRobot, tmp)
        Next


        For tmp = 0 To 14

            Diff(tmp) = (end_data(tmp) - beg_data(tmp)) / cnt

        Next

    End Sub

    ''' <summary>
    ''' Slots 0 to 2 get (live - last) / cnt for X, Y, Z; slots 3 to 5 get the A, B, C change along
    ''' the shorter way round.
    ''' </summary>
    Private Sub XYZABC_Sub(ByVal cnt As Integer, ByRef Diff_abc() As Double)

        Dim Save_num As Integer = m_TrajectList.Count

        With g_RobotKinematic(g_CommRobot, 1)


            Diff_abc(0) = -(m_TrajectList(Save_num - 1).Xyz(0) - .x) / cnt
            Diff_abc(1) = -(m_TrajectList(Save_num - 1).Xyz(1) - .y) / cnt
            Diff_abc(2) = -(m_TrajectList(Save_num - 1).Xyz(2) - .z) / cnt


            Dim a_aft As Double
            Dim a_bef As Double

            Dim tmp As Integer
            For tmp = 0 To 2

                a_bef = m_TrajectList(Save_num - 1).Abc(tmp)
                ' A negative angle is shifted by one turn so both ends are compared in the 0 to
                ' 360 range.
                If a_bef < 0 Then
                    a_bef += 360
                End If

                If tmp = 0 Then
                    a_aft = .a
                ElseIf tmp = 1 Then
                    a_aft = .b
                Else
                    a_aft = .c
                End If

                If a_aft < 0 Then
                    a_aft += 360
                End If

                Dim dif_deg As Double = a_aft - a_bef

                ' Wrapping into -180 to 180 picks the shorter rotation: last = 170 and live = -170
                ' become 170 and 190, the difference is 20, and with cnt = 4 each step adds 5
                ' degrees through 180 rather than back through 0.
                If dif_deg > 180 Then
                    dif_deg -= 360
                ElseIf dif_deg < -180 Then
                    dif_deg += 360
                End If


                Diff_abc(tmp + 3) = dif_deg / cnt
            Next


        End With


    End Sub


    ''' <summary>
    ''' Replays the sample at the track bar position: joint angles into the kinematic object
    ''' followed by Cptob, joints and Rst into g_RobotPosition slots 0 to 8, positioner values, then
    ''' an animation redraw.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll

        Dim now_time As Integer = TrackBar1.Value
        If now_time < 0 Then now_time = 0

        With g_RobotKinematic(g_CommRobot, 1)

            Me.CheckBox1.Checked = False
            For tmp = 0 To 5
                .angle(tmp) = m_TrajectList(now_time).Rbt(tmp)
            Next
			.Cptob()
            For tmp = 0 To 5
                g_RobotPosition(g_CommRobot, tmp) = m_TrajectList(now_time).Rbt(tmp)
            Next
            For tmp = 6 To 8
                g_RobotPosition(g_CommRobot, tmp) = m_TrajectList(now_time).Rst(tmp - 6)
            Next

            For tmp = 0 To 5
                g_PositionerPosition(g_CommRobot, tmp) = m_TrajectList(now_time).Posi(tmp)
            Next

        End With


        frmView.Instance.animationExe(True, True, False)

        ' With do_send_axis False the axes are sent at once; otherwise Timer1 restarts at 500 ms
        ' on every scroll event, so continued scrolling keeps pushing its tick later.
        If do_send_axis = False Then
            frmInfo.Instance.sendAxis()
        Else
            Timer1.Enabled = False
            Timer1.Interval = 500
            Timer1.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Returns True only when the live position differs from both the first and last samples; with
    ''' one sample only that one is compared, and an empty list gives False. A live pose equal to
    ''' the start sample yields False even if it differs from the end.
    ''' </summary>
    Private Function Chk_Position() As Boolean

        Dim save_num As Integer = m_TrajectList.Count
        Dim ret_data(1) As Boolean

        If save_num <= 0 Then Return False

        ret_data(0) = PosiAt(0)

        If save_num = 1 Then
            ret_data(1) = True
        Else
            ret_data(1) = PosiAt(save_num - 1)
        End If

        If ret_data(0) = True And ret_data(1) = True Then Return True

        Return False

    End Function


    ''' <summary>
    ''' Returns True at the first difference: joints count only beyond 0.1, while Rst and positioner
    ''' values must match exactly. It compares g_RobotPosition, not the kinematic object's angles.
    ''' </summary>
    Private Function PosiAt(ByVal index As Integer) As Boolean

        With g_RobotKinematic(g_CommRobot, 1)
            For tmp = 0 To 5

                If Math.Abs(g_RobotPosition(g_CommRobot, tmp) - m_TrajectList(index).Rbt(tmp)) > 0.1 Then
                    Return True
                End If

            Next

            For tmp = 6 To 8
                If g_RobotPosition(g_CommRobot, tmp) <> m_TrajectList(index).Rst(tmp - 6) Then
                    Return True
                End If
            Next

            For tmp = 0 To 5
                If g_PositionerPosition(g_CommRobot, tmp) <> m_TrajectList(index).Posi(tmp) Then
                    Return True
                End If
            Next

        End With

        Return False

    End Function


    Private Sub send_posi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles send_posi.Click

        send_posi.Enabled = False

        frmInfo.Instance.sendAxis()

        send_posi.Enabled = True


    End Sub


    ''' <summary>
    ''' After a display-mode change the trajectory and real-time line are rebuilt, then the Eyeshot
    ''' entities regenerated and the viewport refreshed.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Disp_Traject(True)
        RealTimeCalcLine()
        frmView.Instance.Model1.Entities.Regen(Nothing)
        frmView.Instance.Model1.Refresh()

    End Sub


    Public Sub calc_Axis_Range()

    End Sub


    Private Sub WorkAngle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkAngle.CheckedChanged
        Disp_Traject(True)
    End Sub

#End Region

#Region "mid_point"

    ''' <summary>
    ''' Builds seven waypoints from the first and last samples: 0 start, 1 an approach point behind
    ''' it, 2 to 4 joint-space steps, 5 an approach point behind the end, 6 the end. With one stored
    ''' sample, start and end coincide.
    ''' </summary>
    Private Sub MakeMidPointFunc(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeMidPoint.Click

        MidP_List.Clear()

        Console.WriteLine("")


        Dim dat As New Traject_Data()

        AddMidList(m_TrajectList(0))
        AddMidList(m_TrajectList(0))

        ' The offset is Way_length / 1000 = 0.1 in Xyz units along (cos A cos B, sin A cos B, sin
        ' B), with A and B in degrees, subtracted from the start. For A = 0 and B = 0, point 1
        ' lies 0.1 below point 0 in X.
        Dim Way_length As Double = 100.0
        MidP_List(1).Xyz(0) = MidP_List(0).Xyz(0) - (Way_length * Math.Cos(MidP_List(0).Abc(0) * Math.PI / 180) * Math.Cos(MidP_List(0).Abc(1) * Math.PI / 180) / 1000.0)
        MidP_List(1).Xyz(1) = MidP_List(0).Xyz(1) - (Way_length * Math.Sin(MidP_List(0).Abc(0) * Math.PI / 180) * Math.Cos(MidP_List(0).Abc(1) * Math.PI / 180) / 1000.0)
        MidP_List(1).Xyz(2) = MidP_List(0).Xyz(2) - (Way_length * Math.Sin(MidP_List(0).Abc(1) * Math.PI / 180) / 1000.0)

        ' Entries 2 to 4 begin as copies of point 1; only their joint, Rst and positioner values
        ' change below, so their Xyz and Abc stay at point 1.
        AddMidList(MidP_List(1))
        AddMidList(MidP_List(1))
        AddMidList(MidP_List(1))


        AddMidList(m_TrajectList(m_TrajectList.Count - 1))
        AddMidList(m_TrajectList(m_TrajectList.Count - 1))

        MidP_List(5).Xyz(0) = MidP_List(6).Xyz(0) - (Way_length * Math.Cos(MidP_List(6).Abc(0) * Math.PI / 180) * Math.Cos(MidP_List(6).Abc(1) * Math.PI / 180) / 1000.0)
        MidP_List(5).Xyz(1) = MidP_List(6).Xyz(1) - (Way_length * Math.Sin(MidP_List(6).Abc(0) * Math.PI / 180) * Math.Cos(MidP_List(6).Abc(1) * Math.PI / 180) / 1000.0)
        MidP_List(5).Xyz(2) = MidP_List(6).Xyz(2) - (Way_length * Math.Sin(MidP_List(6).Abc(1) * Math.PI / 180) / 1000.0)

        ' Each waypoint's pose is solved through Cbtop; a rejected pose keeps the joint angles
        ' copied from its source. The kinematic object is left at the last waypoint.
        For tmp = 0 To MidP_List.Count - 1

            With g_RobotKinematic(g_CommRobot, 1)

                .X = MidP_List(tmp).Xyz(0)
                .Y = MidP_List(tmp).Xyz(1)
                .Z = MidP_List(tmp).Xyz(2)

                .A = MidP_List(tmp).Abc(0)
                .B = MidP_List(tmp).Abc(1)
                .C = MidP_List(tmp).Abc(2)

                If .Cbtop = True Then
                    For tmp1 = 0 To 5
                        MidP_List(tmp).Rbt(tmp1) = .angle(tmp1)
                    Next
                End If

            End With

        Next


        ' Points 2 to 4 split the span from point 1 to point 5 into four equal parts, each built
        ' from the one before: point k = point 1 + (k - 1) × (point 5 - point 1) / 4, so a joint
        ' from 0 to 40 gives 10, 20, 30.
        For sect = 0 To 2

            For tmp = 0 To 2
                ' 最後の距離から計算する
                MidP_List(sect + 2).Rst(tmp) = MidP_List(sect + 1).Rst(tmp) + ((MidP_List(5).Rst(tmp) - MidP_List(1).Rst(tmp)) / 4.0)
            Next


            For tmp = 0 To 5
                MidP_List(sect + 2).Rbt(tmp) = MidP_List(sect + 1).Rbt(tmp) + ((MidP_List(5).Rbt(tmp) - MidP_List(1).Rbt(tmp)) / 4.0)
            Next


            For tmp = 0 To 5
                MidP_List(sect + 2).Posi(tmp) = MidP_List(sect + 1).Posi(tmp) + ((MidP_List(5).Posi(tmp) - MidP_List(1).Posi(tmp)) / 4.0)
            Next


        Next


        ' The list box holds the MidP_List objects in order, so a selected index is also the
        ' MidP_List index.
        ListBox1.Items.Clear()

        For tmp = 0 To MidP_List.Count - 1
            ListBox1.Items.Add(MidP_List(tmp))
        Next


    End Sub

    ''' <summary>
    ''' For any entry after the first, the previous waypoint is loaded into the shared state,
    ''' Button1's click restarts recording from it, and the selected waypoint is then loaded as the
    ''' live pose. For entry 0 recording starts from whatever state was live.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        If ListBox1.SelectedIndex < 0 Then Exit Sub

        With g_RobotKinematic(g_CommRobot, 1)

            Me.CheckBox1.Checked = True

            '' start end を反映する・・・・

            If ListBox1.SelectedIndex > 0 Then


                For tmp = 0 To 5
                    .angle(tmp) = MidP_List(ListBox1.SelectedIndex - 1).Rbt(tmp)
                Next
                .Cptob()
                For tmp = 0 To 5
                    g_RobotPosition(g_CommRobot, tmp) = MidP_List(ListBox1.SelectedIndex - 1).Rbt(tmp)  ' angle
                Next
                For tmp = 6 To 8
                    g_RobotPosition(g_CommRobot, tmp) = MidP_List(ListBox1.SelectedIndex - 1).Rst(tmp - 6)
                Next

                For tmp = 0 To 5
                    g_PositionerPosition(g_CommRobot, tmp) = MidP_List(ListBox1.SelectedIndex - 1).Posi(tmp)
                Next

            End If


            ' PerformClick runs Button1_Click synchronously, so Save_Now captures the previous
            ' waypoint before the selected one overwrites the shared state.
            Button1.PerformClick()
            For tmp = 0 To 5
                .angle(tmp) = MidP_List(ListBox1.SelectedIndex).Rbt(tmp)
            Next


            .Cptob()

            For tmp = 0 To 5

                g_RobotPosition(g_CommRobot, tmp) = MidP_List(ListBox1.SelectedIndex).Rbt(tmp)  ' angle

            Next
            For tmp = 6 To 8
                g_RobotPosition(g_CommRobot, tmp) = MidP_List(ListBox1.SelectedIndex).Rst(tmp - 6)
            Next

            For tmp = 0 To 5

                g_PositionerPosition(g_CommRobot, tmp) = MidP_List(ListBox1.SelectedIndex).Posi(tmp)

            Next


        End With

    End Sub

    ''' <summary>
    ''' Copies each field element by element into a new Traject_Data rather than adding Tdata
    ''' itself, so waypoints are separate objects from the samples and from each other;
    ''' MakeMidPointFunc relies on this when it edits entries 1 and 5.
    ''' </summary>
    Private Sub AddMidList(ByVal Tdata As Traject_Data)

        Dim tmpdata As New Traject_Data(0)

        For tmp = 0 To 2
            tmpdata.Xyz(tmp) = Tdata.Xyz(tmp)
            tmpdata.Abc(tmp) = Tdata.Abc(tmp)
            tmpdata.Rst(tmp) = Tdata.Rst(tmp)
        Next

        For tmp = 0 To 5
            tmpdata.Rbt(tmp) = Tdata.Rbt(tmp)
            tmpdata.Posi(tmp) = Tdata.Posi(tmp)
        Next

        MidP_List.Add(tmpdata)

    End Sub

    Private Sub Collisionchk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Collisionchk.CheckedChanged
    End Sub

    ''' <summary>
    ''' Redraws the trajectory with Collisionchk checked only for that one call, making sure
    ''' CheckBox1 is checked first.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        Collisionchk.Checked = True
        If CheckBox1.Checked = False Then
            CheckBox1.Checked = True
        End If
        Disp_Traject(True)
        Collisionchk.Checked = False

    End Sub

#End Region

End Class
