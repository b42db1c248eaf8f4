' Keeps a taught position list in which lstPos shows a motion label for each entry and lstPos_List
' holds the matching Traject_Data at the same index, so the insert, overwrite and delete buttons
' change both lists together. A new or overwritten entry is built by loading the current joint
' values into g_RobotKinematic(g_CommRobot, 1), calling Cptob, and copying the resulting SP and X
' to C pose along with the joint, Rst and positioner values. Selecting an entry works the other
' way: MoveLstPos writes the stored values back into the global position arrays and refreshes the
' view and info forms. MakeMidPoint_ inserts approach points and interpolated points between two
' selected entries, using CalcTrajectData and CloneTrajectData. Edits to the list end with
' CalcLine.
Option Strict Off
Option Explicit On

Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    '「上書き」ボタンクリック、現在表示中の形態情報を選択された移動点に上書きする
    Private Sub OverWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ListBox1.SelectedIndex < 0 Then Exit Sub

        Dim i As Integer
        ' Fills the selected MidP_List entry from shared state: g_RobotPosition entries 0 to 5 end
        ' up in Rbt, entries 6 to 8 in Rst, and positioner axes in Posi.
        With g_RobotKinematic(g_CommRobot, 1)
            'データセット
            For i = 0 To 5
                MidP_List(ListBox1.SelectedIndex).Rbt(i) = CDbl(.angle(i))
            Next i
            .Cptob()
            For i = 0 To 5
                MidP_List(ListBox1.SelectedIndex).Rbt(i) = g_RobotPosition(g_CommRobot, i)
            Next
            For i = 6 To 8
                ' Index shift maps global entries 6, 7 and 8 to Rst 0, 1 and 2.
                MidP_List(ListBox1.SelectedIndex).Rst(i - 6) = g_RobotPosition(g_CommRobot, i)
            Next
            For i = 0 To 5
                MidP_List(ListBox1.SelectedIndex).Posi(i) = g_PositionerPosition(g_CommRobot, i)
            Next
        End With
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes each tick a one-shot, so sendAxis runs once until the
        ' timer is re-enabled.
        Timer1.Enabled = False
        frmInfo.Instance.sendAxis()
    End Sub

    '登録ボタンクリック
    Private Sub _tlbPos_Btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _tlbPos_Btn1.Click
        Dim i, index As Integer
        ' SelectedIndex + 1 puts the new point just below the selected row, so selecting row 2
        ' inserts at 3; with no selection the value is 0, but it is replaced below by the list
        ' count.
        index = lstPos.SelectedIndex + 1
        Dim td As New Traject_Data(0)

        ' Current joint values go into the kinematic object, and Cptob derives the SP and X to C
        ' pose that is copied into td next.
        With g_RobotKinematic(g_CommRobot, 1)
            'データセット
            For i = 0 To 5
                .angle(i) = g_RobotPosition(g_CommRobot, i)
            Next i
            .Cptob()
        End With
        td.SP = g_RobotKinematic(g_CommRobot, 1).SP
        td.Xyz(0) = g_RobotKinematic(g_CommRobot, 1).X
        td.Xyz(1) = g_RobotKinematic(g_CommRobot, 1).Y
        td.Xyz(2) = g_RobotKinematic(g_CommRobot, 1).Z
        td.Abc(0) = g_RobotKinematic(g_CommRobot, 1).A
        td.Abc(1) = g_RobotKinematic(g_CommRobot, 1).B
        td.Abc(2) = g_RobotKinematic(g_CommRobot, 1).C
        For i = 0 To 5
            td.Rbt(i) = CDbl(g_RobotKinematic(g_CommRobot, 1).angle(i))
        Next i
        For i = 0 To 2
            ' g_RobotPosition entries 6 to 8 are stored in Rst 0 to 2.
            td.Rst(i) = g_RobotPosition(g_CommRobot, i + 6)
        Next i
        For i = 0 To 5
            td.Posi(i) = g_PositionerPosition(g_CommRobot, i)
        Next i

        If lstPos.SelectedIndex < 0 Then '一覧が未選択の場合、末尾に追加する
            index = lstPos_List.Count
        End If

        'ラーニングタブでの登録点保存処理　保存データの追加位置を計算(移動点選択中の場合は「選択行の下」か「末尾」に追加する)
        lstPos_List.Insert(index, td)

        'ComboBox1.Text="各軸"の時の調整
        If ComboBox1.Text = "各軸" Then
            ' The label depends on ComboBox1 at insert time: "各軸" gives EXMOVJ and any other text
            ' gives EXMOVL, at the same index as the data.
            lstPos.Items.Insert(index, "EXMOVJ")
        Else
            lstPos.Items.Insert(index, "EXMOVL")
        End If

        ' Clearing first leaves only the new row selected, and MoveLstPos then moves the robot to
        ' the point just stored.
        lstPos.ClearSelected()
        lstPos.SelectedIndex = index
        CalcLine()
        Call MoveLstPos(lstPos.SelectedIndex)
    End Sub

    '上書きボタンクリック
    Private Sub _tlbPos_Btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _tlbPos_Btn2.Click
        If lstPos.SelectedIndex < 0 Then Exit Sub
        Dim i As Integer

        'ラーニングタブでの登録点保存処理　ラーニングのデータを更新
        Dim td As New Traject_Data(0)

        'データ更新
        With g_RobotKinematic(g_CommRobot, 1)
            'データセット
            For i = 0 To 5
                .angle(i) = g_RobotPosition(g_CommRobot, i)
            Next i
            .Cptob()
        End With
        td.SP = g_RobotKinematic(g_CommRobot, 1).SP
        td.Xyz(0) = g_RobotKinematic(g_CommRobot, 1).X
        td.Xyz(1) = g_RobotKinematic(g_CommRobot, 1).Y
        td.Xyz(2) = g_RobotKinematic(g_CommRobot, 1).Z
        td.Abc(0) = g_RobotKinematic(g_CommRobot, 1).A
        td.Abc(1) = g_RobotKinematic(g_CommRobot, 1).B
        td.Abc(2) = g_RobotKinematic(g_CommRobot, 1).C
        For i = 0 To 5
            td.Rbt(i) = g_RobotKinematic(g_CommRobot, 1).angle(i)
        Next i
        For i = 0 To 2
            td.Rst(i) = g_RobotPosition(g_CommRobot, i + 6)
        Next i
        For i = 0 To 5
            td.Posi(i) = g_PositionerPosition(g_CommRobot, i)
        Next i


        ' Replaces the entry at the same index, and the label is recomputed from the current
        ' ComboBox1 text.
        lstPos_List(lstPos.SelectedIndex) = td

        'ComboBox1.Text="各軸"の時の調整
        If ComboBox1.Text = "各軸" Then
            lstPos.Items(lstPos.SelectedIndex) = "EXMOVJ"
        Else
            lstPos.Items(lstPos.SelectedIndex) = "EXMOVL"
        End If

        CalcLine()
    End Sub

    '削除ボタンクリック
    Private Sub _tlbPos_Btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _tlbPos_Btn3.Click
        Dim index As Integer = lstPos.SelectedIndex
        If index < 0 Then Exit Sub

        ' Data and label are removed at the same index to keep the two lists aligned.
        lstPos_List.RemoveAt(lstPos.SelectedIndex)
        lstPos.Items.RemoveAt(lstPos.SelectedIndex)
        ' If the last row was deleted, the new last row is selected; with 3 items, deleting index
        ' 2 leaves 2 and selects index 1. An emptied list gets -1, which means no selection.
        If lstPos.Items.Count - 1 < index Then
            lstPos.SelectedIndex = lstPos.Items.Count - 1
        Else
            lstPos.SelectedIndex = index
        End If
        CalcLine()
    End Sub

    '一つ上へボタンクリック
    Private Sub _tlbPos_Btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _tlbPos_Btn4.Click
        ' Only the selection moves up; entries keep their order.
        If lstPos.SelectedIndex > 0 Then
            Dim index As Integer = lstPos.SelectedIndex

            lstPos.ClearSelected()
            lstPos.SelectedIndex = index - 1
        End If
        CalcLine()
    End Sub

    '一つ下へボタンクリック
    Private Sub _tlbPos_Btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _tlbPos_Btn5.Click
        ' With no selection (-1) and at least one item the test passes, and index + 1 selects row
        ' 0.
        If lstPos.SelectedIndex < lstPos.Items.Count - 1 Then
            Dim index As Integer = lstPos.SelectedIndex

            lstPos.ClearSelected()
            lstPos.SelectedIndex = index + 1
        End If
        CalcLine()
    End Sub

    Private Sub lstPos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPos.DoubleClick
        MoveLstPos(lstPos.SelectedIndex)
    End Sub

    Private Sub lstPos_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstPos.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 drops the key code and keeps the modifier bits, so Shift = 0
        ' means no Shift, Ctrl or Alt is held.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If Shift = 0 And KeyCode = System.Windows.Forms.Keys.Up Then
            ' Passes a target one row from the current selection; MoveLstPos clamps it, so -1
            ' becomes row 0.
            MoveLstPos(lstPos.SelectedIndex - 1)
        ElseIf Shift = 0 And KeyCode = System.Windows.Forms.Keys.Down Then
            MoveLstPos(lstPos.SelectedIndex + 1)
        End If
    End Sub

    Private Sub MoveLstPos(ByVal selectIndex As Integer)
        Dim i As Integer
        ' Nothing to move to when the data list is empty.
        If lstPos_List.Count = 0 Then Exit Sub

        ' Clamps against the label count; for 4 items, -1 becomes 0 and 4 becomes 3.
        If selectIndex < 0 Then
            selectIndex = 0
        ElseIf selectIndex > lstPos.Items.Count - 1 Then
            selectIndex = lstPos.Items.Count - 1
        End If

        'トラックバーの位置を移動（移動点の最初の矩形p1を選択する）
        Try
            ' Any failure in the EdgeNumList lookup or the TrackBar assignment is swallowed,
            ' leaving the trackbar where it was.
            TrackBar1.Value = EdgeNumList(selectIndex)
        Catch ex As Exception

        End Try

        'ロボットを移動点に移し変える
        With g_RobotKinematic(g_CommRobot, 1)
            For i = 0 To 5
                ' The stored Double values are narrowed with CSng for the global position arrays.
                g_RobotPosition(g_CommRobot, i) = CSng(lstPos_List(selectIndex).Rbt(i))
            Next
            For i = 6 To 8
                g_RobotPosition(g_CommRobot, i) = CSng(lstPos_List(selectIndex).Rst(i - 6))
            Next
            For i = 0 To 5
                g_PositionerPosition(g_CommRobot, i) = CSng(lstPos_List(selectIndex).Posi(i))
            Next
            For i = 0 To 5
                ' Loading the stored joints and calling Cptob keeps the kinematic pose consistent
                ' with the point just applied.
                .angle(i) = lstPos_List(selectIndex).Rbt(i)
            Next
            .Cptob()
        End With

        moved_flg = True

        'フォーム表示
        frmView.Instance.animationExe(True, True, False)
        frmView.Instance.animationExe(True, True, False)
        frmInfo.Instance.sendAxis()

    End Sub
    Private Sub ChangeJL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeJL.Click
        ' Indices are copied first because clearing SelectedIndices empties the live collection.
        Dim lst As New List(Of Integer)
        For Each i As Integer In lstPos.SelectedIndices
            lst.Add(i)
        Next

        lstPos.SelectedIndices.Clear()
        For Each i As Integer In lst
            ' Toggles each selected label between EXMOVJ and EXMOVL, then reselects the row.
            If lstPos.Items(i) = "EXMOVJ" Then lstPos.Items(i) = "EXMOVL" Else lstPos.Items(i) = "EXMOVJ"
            lstPos.SelectedIndices.Add(i)
        Next

        CalcLine()
    End Sub
    Private Sub MakeMidPoint__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeMidPoint_.Click
        ' Runs only with exactly two rows selected; ListBox SelectedIndices are ascending, so cnt
        ' is below cnt2.
        If lstPos.SelectedItems.Count <> 2 Then Exit Sub

        '間にポジションを2個追加する。
        'ポジション追加前の2ポジションを2つ用意する
        Dim P1 As Traject_Data = lstPos_List(lstPos.SelectedIndices(0))
        Dim P2 As Traject_Data = lstPos_List(lstPos.SelectedIndices(1))
        Dim cnt As Integer = lstPos.SelectedIndices(0)
        Dim cnt2 As Integer = lstPos.SelectedIndices(1)

        lstPos.Items(cnt2) = "EXMOVL"


        'ひとつめのポジションを作成する
        'ポジション自体の作成
        Dim JustLength As Double = 100 'ピッタリ到達するポジション間の距離
        Dim MidP1 As Traject_Data = CloneTrajectData(P1)
        ' Steps back from P1 by JustLength / 1000 = 0.1 units along the direction set by A (about
        ' Z) and B (elevation) in degrees; with A = 0 and B = 0 only X drops by 0.1, and with A =
        ' 90 and B = 0 only Y drops.
        MidP1.Xyz(0) = P1.Xyz(0) - JustLength * Math.Cos(P1.Abc(0) * Math.PI / 180) * Math.Cos(P1.Abc(1) * Math.PI / 180) / 1000
        MidP1.Xyz(1) = P1.Xyz(1) - JustLength * Math.Sin(P1.Abc(0) * Math.PI / 180) * Math.Cos(P1.Abc(1) * Math.PI / 180) / 1000
        MidP1.Xyz(2) = P1.Xyz(2) - JustLength * Math.Sin(P1.Abc(1) * Math.PI / 180) / 1000

        ' Solves joints for the offset pose; if that fails, the result is a copy of P1.
        MidP1 = CalcTrajectData(MidP1, P1)

        ' Inserting after P1 shifts P2 down by one, which is why cnt2 is incremented.
        lstPos.Items.Insert(cnt + 1, "EXMOVL")
        lstPos_List.Insert(cnt + 1, MidP1)

        cnt2 = cnt2 + 1

        'ふたつめのポジションを作成する
        Dim MidP2 As Traject_Data = CloneTrajectData(P2)
        MidP2.Xyz(0) = P2.Xyz(0) - JustLength * Math.Cos(P2.Abc(0) * Math.PI / 180) * Math.Cos(P2.Abc(1) * Math.PI / 180) / 1000
        MidP2.Xyz(1) = P2.Xyz(1) - JustLength * Math.Sin(P2.Abc(0) * Math.PI / 180) * Math.Cos(P2.Abc(1) * Math.PI / 180) / 1000
        MidP2.Xyz(2) = P2.Xyz(2) - JustLength * Math.Sin(P2.Abc(1) * Math.PI / 180) / 1000

        MidP2 = CalcTrajectData(MidP2, P2)

        ' MidP2 goes directly before P2 with an EXMOVJ label.
        lstPos.Items.Insert(cnt2, "EXMOVJ")
        lstPos_List.Insert(cnt2, MidP2)


        '大きな姿勢変化があればポジション追加の数を自動的に増やす
        Dim NeccessaryPNum As Integer = 1
        Dim i As Integer
        Dim ChangeExtent As Boolean = False
        ' Any A, B or C difference above 45 or positioner axis difference above 15 raises the
        ' number of interpolated points from 1 to 3.
        For i = 0 To 2
            If Math.Abs(MidP1.Abc(i) - MidP2.Abc(i)) > 45 Then '姿勢変化
                ChangeExtent = True
            End If
        Next
        For i = 0 To 5
            If Math.Abs(MidP1.Posi(i) - MidP2.Posi(i)) > 15 Then '姿勢変化
                ChangeExtent = True
            End If
        Next
        If Not ChangeExtent Then
            NeccessaryPNum = 1
        Else
            NeccessaryPNum = 3
        End If

        For i = 0 To NeccessaryPNum - 1
            Dim MidP3 As New Traject_Data(0)
            Dim j As Integer
            '位置情報計算
            For j = 0 To 2
                ' Linear interpolation at fraction (i + 1) / (N + 1); with N = 3 and a value going
                ' from 0 to 40, the points get 10, 20 and 30.
                MidP3.Rst(j) = MidP1.Rst(j) + (i + 1) * (MidP2.Rst(j) - MidP1.Rst(j)) / (NeccessaryPNum + 1)
            Next
            '姿勢情報計算
            For j = 0 To 5
                MidP3.Posi(j) = MidP1.Posi(j) + (i + 1) * (MidP2.Posi(j) - MidP1.Posi(j)) / (NeccessaryPNum + 1)
            Next
            '関節角情報計算
            For j = 0 To 5
                MidP3.Rbt(j) = MidP1.Rbt(j) + (i + 1) * (MidP2.Rbt(j) - MidP1.Rbt(j)) / (NeccessaryPNum + 1)
            Next

            ' The pose of each interpolated point comes from its joints via Cptob, so X to C are
            ' not interpolated directly.
            With g_RobotKinematic(g_CommRobot, 1)
                For j = 0 To 5
                    .angle(j) = MidP3.Rbt(j)
                Next
                .Cptob()
            End With
            MidP3.SP = g_RobotKinematic(g_CommRobot, 1).SP
            MidP3.Xyz(0) = g_RobotKinematic(g_CommRobot, 1).X
            MidP3.Xyz(1) = g_RobotKinematic(g_CommRobot, 1).Y
            MidP3.Xyz(2) = g_RobotKinematic(g_CommRobot, 1).Z
            MidP3.Abc(0) = g_RobotKinematic(g_CommRobot, 1).A
            MidP3.Abc(1) = g_RobotKinematic(g_CommRobot, 1).B
            MidP3.Abc(2) = g_RobotKinematic(g_CommRobot, 1).C

            ' Points go in after MidP1 at cnt + 1, in order, pushing MidP2 and P2 further down.
            lstPos.Items.Insert(cnt + i + 2, "EXMOVJ")
            lstPos_List.Insert(cnt + i + 2, MidP3)
        Next
        Call CalcLine()
    End Sub
    'ロボット移動(ロボット移動なし)でTrajectDataのクローンを作る (lstPosラーニングの新規ポジションにも応用可)
    Public Function CloneTrajectData(ByVal Tdata As Traject_Data) As Traject_Data
        ' Copies element by element into a new Traject_Data instead of returning Tdata itself.
        Dim returndata As New Traject_Data(0)
        Dim i As Integer
        returndata.SP = Tdata.SP
        For i = 0 To 2
            returndata.Xyz(i) = Tdata.Xyz(i)
            returndata.Abc(i) = Tdata.Abc(i)
            returndata.Rst(i) = Tdata.Rst(i)
        Next
        For i = 0 To 5
            returndata.Rbt(i) = Tdata.Rbt(i)
            returndata.Posi(i) = Tdata.Posi(i)
        Next
        Return returndata
    End Function
    '関節角計算済みのTrajectDataを作る
    Public Function CalcTrajectData(ByVal MidP1 As Traject_Data, ByVal P As Traject_Data) As Traject_Data
        '経由点の関節角計算
        With g_RobotKinematic(g_CommRobot, 1)
            ' Writes the pose into the shared kinematic object, which stays changed after return;
            ' Cbtop(True) then solves joint angles from it.
            .SP = MidP1.SP
            .X = MidP1.Xyz(0)
            .Y = MidP1.Xyz(1)
            .Z = MidP1.Xyz(2)
            .A = MidP1.Abc(0)
            .B = MidP1.Abc(1)
            .C = MidP1.Abc(2)
            ' On success the solved joints replace MidP1.Rbt; on failure the returned data is a
            ' copy of P, so the caller gets P's values unchanged.
            If .Cbtop(True) = True Then
                Dim i As Integer
                For i = 0 To 5
                    MidP1.Rbt(i) = .angle(i)
                Next
            Else
                'PTP動作に失敗した場合は直前のポジションを複写
                MidP1 = CloneTrajectData(P)
            End If
        End With
        Return MidP1
    End Function
End Class
