' Builds and looks up the parts-drawing blocks that make up each robot, records which axes,
' positioner axes and devices each robot has, and loads each robot's torch offsets and kinematic
' model. CrtBlockName and ChkMountAxis work out a block name "work_robot_mount_axis_suffix" for
' each part as parts arrive in order, sharing m_RbtWork, m_RbtNo and m_Mount across calls. A mount
' number lower than the previous one starts the next robot. SearchBlock finds an earlier block for
' a robot by mount, and SetDispFlg turns one CSV part row into axis-existence flags.
' setRobotAttribute reads torch data from the model's block references and joint data from
' master+robot.csv; its trch = 0 call must come before its trch = 1 call for the same robot.
Option Explicit On

Imports devDept.DxfReader
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Control
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Tessellation
Imports Bridavel.WindowsApplication1
Imports System.IO
Imports ClosedXML.Excel
Imports devDept.Eyeshot.Translators
Imports ColorFactory
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Drawing.Printing
Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    'CSV形式の部品図を使用する、Followerログイン用

    '部品図別
    Private Function CrtBlockName(ByVal strMount As String,
                          ByVal strAxis As String, ByRef NewRbt As Boolean, ByRef bl As Object) As String
        Dim crtName As String = ""

        Dim int_mount As Integer
        ' Integer.Parse throws on a non-numeric mount, and nothing here catches it.
        int_mount = Integer.Parse(strMount)
        ' Parts must arrive in order with mounts rising within each robot. A drop such as mounts
        ' 0, 1, 2 followed by 0 moves m_RbtNo to the next robot and tells the caller through
        ' NewRbt.
        If int_mount < m_Mount Then
            m_RbtNo += 1
            NewRbt = True
        End If

        '2019/11/6 FOR BUG 後で描画する場合表示されない
        If m_RbtWork = 0 Then
            ' For the parts-drawing mode (m_RbtWork = 0), the current robot is marked displayable
            ' as soon as any of its parts is named.
            g_DispRobotEnable(m_RbtNo) = CShort(&HFF)
        End If
        'End 2019/11/6
        m_Mount = int_mount

        'Moving axis
        If strAxis = "0" And strMount <> "0" Then
            ' A moving-axis part (axis 0 on a non-zero mount) reuses an existing block of the same
            ' work type and robot instead of building a new name.
            For Each bl1 In Model1.Blocks
                Dim rbName As String = bl1.Name
                'block name is R1_0_0_0_0,RN_MNTノウムーNo_Axis番号_Shitei
                If rbName.Contains("_") Then
                    'R1,2,3のブロック名を分割、。
                    Dim rbt As String = rbName.Split("_")(0)
                    Dim rbtNo As String = rbName.Split("_")(1)
                    ' The third name segment is converted to Integer implicitly, so every block
                    ' name that contains "_" must have at least four segments and a numeric mount.
                    Dim mt As Integer = rbName.Split("_")(2)
                    Dim axis As String = rbName.Split("_")(3)
                    Dim max_mount As Integer = 0
                    Dim max_axis As String = ""

                    'g_RW,m_RbtNo,一致確認その一致なかったら、最大番号がほしい、もしなかったら、Nothingにする。
                    If rbt = m_RbtWork.ToString And rbtNo = m_RbtNo.ToString Then
                        ' max_mount is declared inside the loop and starts at 0 for each block. So
                        ' any matching block with a mount above 0 passes, and the last such block
                        ' in Model1.Blocks is the one returned in bl and crtName.
                        If max_mount < mt Then
                            max_mount = mt
                            max_axis = axis
                            bl = bl1
                            crtName = bl1.Name
                        End If
                    End If
                End If
            Next
            ' An empty string comes back when no block of this robot has a mount above 0. bl then
            ' keeps whatever the caller passed in.
            Return crtName

            'Final-Tip
        Else
            ' Tip parts get the full name with suffix "0", e.g. work 0, robot 1, mount 3, axis 2
            ' gives "0_1_3_2_0".
            crtName = m_RbtWork.ToString + "_" + m_RbtNo.ToString + "_" + strMount + "_" + strAxis + "_0"
            ' If a block with that exact name exists it is handed back through bl, so the caller
            ' can reuse it rather than create one.
            For Each bl1 In Model1.Blocks
                If bl1.Name = crtName Then
                    bl = bl1
                End If
            Next

            Dim axisCnt As Integer = 0
            If TypeOf bl Is Block Then
                ' ChkMountAxis counts earlier blocks that share the first four name segments.
                axisCnt = ChkMountAxis(crtName)
                If axisCnt > 0 Then
                    bl = Nothing
                    ' A non-zero count means a new, separate block is needed. bl is cleared and
                    ' the count becomes the suffix, e.g. "0_1_3_2_0" with count 2 becomes
                    ' "0_1_3_2_2".
                    crtName = m_RbtWork.ToString + "_" + m_RbtNo.ToString + "_" + strMount + "_" + strAxis + "_" + axisCnt.ToString
                End If
            End If
            Return crtName

        End If

    End Function

    ''' <summary>
    ''' Returns how many blocks in m_Block_list share every name segment except the last with
    ''' blockname, or 0 when the pairing of this part's axis with the previous block reference's
    ''' kind says the existing block should be reused.
    ''' </summary>
    Private Function ChkMountAxis(ByVal blockname As String) As Integer
        Dim retMax As Integer = 0

        Dim rtncnt As Boolean = False

        Dim len As Integer
        Dim rbt_info() As String = Strings.Split(blockname, "_")
        ' Names with fewer than five segments have no suffix to compare, so they count as no
        ' duplicates.
        If rbt_info.Length < 5 Then
            Return retMax
        End If

        ' The text up to the last "_" is the prefix, e.g. "0_1_3_2_0" gives "0_1_3_2".
        len = blockname.LastIndexOf("_")
        Dim rbnShibou As String = blockname.Substring(0, len)

        Dim ChkName As String = ""
        Dim k As Integer
        ' Every name in m_Block_list must contain "_", because Substring with a length of -1 would
        ' throw.
        For k = 0 To m_Block_list.Count - 1
            len = m_Block_list(k).Name.LastIndexOf("_")
            ChkName = m_Block_list(k).Name.Substring(0, len)
            If rbnShibou = ChkName Then
                retMax = retMax + 1
                rtncnt = True
            End If
        Next

        If rtncnt = False Then
            retMax = 0
            Return retMax
        ElseIf rtncnt = True Then
            Dim axis As Integer = Integer.Parse(rbt_info(3))
            ' Once a match is found, m_BlockRef_list must hold at least one entry. Field 3 of its
            ' last entry's EntityData is the previously placed part's kind.
            Dim strBef As String = m_BlockRef_list(m_BlockRef_list.Count - 1).EntityData
            Dim befData() As String = Strings.Split(strBef, ",")
            Dim chkMnt As String = befData(3)
            ' The count is kept when a non-zero axis follows kind "0", or when axis 0 follows kind
            ' "11". Axis 0 after kind "0" is reset to 0, and any other pairing also ends in 0
            ' below.
            If axis <> 0 And chkMnt = "0" Then
                Return retMax
            ElseIf axis = 0 And chkMnt = "0" Then
                retMax = 0
                Return retMax
            ElseIf axis = 0 And chkMnt = "11" Then
                Return retMax
            End If
        End If
        Return 0

    End Function
    ''' <summary>
    ''' Returns the index in m_Block_list of the block for this work type and robot whose mount is
    ''' one below the given mount. If no such block exists, it returns the highest-mounted block,
    ''' but only when that block sits below the target. Otherwise it returns -1.
    ''' </summary>
    Private Function SearchBlock(ByVal rbtNo As Integer, ByVal mount As Integer) As Integer
        Dim block_num As Integer = -1

        Dim k As Integer
        Dim kname() As String
        Dim max_mnt As Integer = -1
        Dim max_num As Integer = -1
        ' The target is the previous mount, clamped at 0, so mounts 0 and 1 both look for mount 0.
        mount = mount - 1
        If mount < 0 Then mount = 0
        For k = 0 To m_Block_list.Count - 1
            ' Each block name needs at least three numeric "_" segments, or Integer.Parse throws.
            kname = Strings.Split(m_Block_list(k).Name, "_")
            Dim rno As Integer = Integer.Parse(kname(0))
            Dim no As Integer = Integer.Parse(kname(1))
            Dim mnt As Integer = Integer.Parse(kname(2))

            ' On duplicates the later index wins.
            If rno = m_RbtWork And no = rbtNo And mnt = mount Then
                block_num = k
            End If
            If rno = m_RbtWork And no = rbtNo Then
                ' The >= sign lets the later of equal-mount blocks win here too.
                If mnt >= max_mnt Then
                    max_mnt = mnt
                    max_num = k
                End If
            End If
        Next

        If block_num = -1 Then
            ' Example: target 3 with blocks on mounts 0 and 1 returns the mount-1 block. With only
            ' a mount-5 block, it returns -1.
            If max_mnt < mount And max_num <> -1 Then block_num = max_num
        End If

        Return block_num
    End Function
    'exis_flagを設定する（機種変更機能で使用）
    Private Sub SetDispFlg(ByVal parts_data As String, ByVal axis As Integer)
        ' Any parse or index failure is dropped silently, leaving whatever flags were already set
        ' before the failure.
        Try
            Dim robot As Integer = 0
            If parts_data.Contains(",") Then
                Dim arr() As String = parts_data.Split(",")
                ' Field 12 holds a 1-based robot number that becomes a 0-based index. A row
                ' without commas or with an unreadable number falls back to robot 0.
                Dim s_robotNo As String = arr(12)
                Dim robotNo As Integer
                If Integer.TryParse(s_robotNo, robotNo) = True Then robot = robotNo - 1
            End If

            'FL用設定 FL用はロボットメーカータイプから軸情報を取得
            If m_RbtWork = 0 Then
                ' Only robot axes 1 to 9 are flagged, stored at index axis - 1.
                If axis >= 1 And axis <= 9 Then '1軸～9軸のみ対応
                    g_RobotAttribute(robot, axis - 1).existAxis = True
                    g_RobotAttribute(robot, axis - 1).existAxisDisp = True
                End If

                'ロボットのベクトル
                Dim parts_arr() As String = parts_data.Split(",")
                If axis >= 7 And axis <= 9 Then
                    Dim vec As Vector3D
                    ' The direction vector takes X from field 16, Y from field 18 and Z from field
                    ' 17, so fields 17 and 18 are swapped.
                    vec = New Vector3D(Double.Parse(parts_arr(16)),
                                   Double.Parse(parts_arr(18)),
                                   Double.Parse(parts_arr(17)))
                    g_RobotAttribute(robot, axis - 1).vec = vec
                End If
                If axis >= 10 And axis <= 15 Then
                    ' Axes 10 to 15 belong to positioner 0, at index axis - 10, e.g. axis 12 goes
                    ' to slot 2. They are not tied to the robot from field 12.
                    g_PositionerAttribute(0, axis - 10).existAxis = True
                    g_PositionerAttribute(0, axis - 10).vec = New Vector3D(Double.Parse(parts_arr(16)),
                                                                       Double.Parse(parts_arr(18)),
                                                                       Double.Parse(parts_arr(17)))
                    ' A slide-type positioner axis is flagged so that its movement in the XY plane
                    ' can be detected later.
                    If parts_arr(3) = enKind.slide Then g_PositionerAttribute(0, axis - 10).slide = True '2021.01.29 スライドタイプのXY平面の移動を検知するためのフラグを追加
                End If
                ' Axes 16 to 30 map to device slots 0 to 14.
                If axis >= 16 And axis <= 30 Then
                    g_DeviceAttribute(axis - 16).existAxis = True
                End If

            End If
            ' The Follower mode (m_RbtWork = 1) applies exactly the same mapping. Any other
            ' m_RbtWork value sets nothing.
            If m_RbtWork = 1 Then
                If axis >= 1 And axis <= 9 Then
                    g_RobotAttribute(robot, axis - 1).existAxis = True
                    g_RobotAttribute(robot, axis - 1).existAxisDisp = True
                End If

                'ロボットのベクトル
                Dim parts_arr() As String = parts_data.Split(",")
                If axis >= 7 And axis <= 9 Then
                    Dim vec As Vector3D
                    vec = New Vector3D(Double.Parse(parts_arr(16)),
                                   Double.Parse(parts_arr(18)),
                                   Double.Parse(parts_arr(17)))
                    g_RobotAttribute(robot, axis - 1).vec = vec
                End If
                If axis >= 10 And axis <= 15 Then
                    g_PositionerAttribute(0, axis - 10).existAxis = True
                    g_PositionerAttribute(0, axis - 10).vec = New Vector3D(Double.Parse(parts_arr(16)),
                                                                       Double.Parse(parts_arr(18)),
                                                                       Double.Parse(parts_arr(17)))
                    If parts_arr(3) = enKind.slide Then g_PositionerAttribute(0, axis - 10).slide = True '2021.01.29 スライドタイプのXY平面の移動を検知するためのフラグを追加
                End If

                If axis >= 16 And axis <= 30 Then
                    g_DeviceAttribute(axis - 16).existAxis = True
                End If
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Fills g_TorchInfo, g_WireExt, the joint limits and, when trch is 0, the two g_RobotKinematic
    ''' slots for robot rbt. When trch is 1, it then merges the two torches into one shared tool at
    ''' slot 1.
    ''' </summary>
    Private Sub setRobotAttribute(ByRef rbt As Integer, ByRef trch As Integer)
        Dim rtn As Boolean = False
        Dim str_toolTip(7) As String
        Try
            Dim buff_str As String = ""


            ' Scans every named block for two things: the torch reference of this robot's current
            ' tool, and a wire-extension mesh.
            For Each bl As Block In Model1.Blocks
                If bl.Name.Contains("_") = True Then
                    For Each ent As Entity In bl.Entities
                        If TypeOf ent Is BlockReference Then
                            Dim buff As BlockReference = CType(ent, BlockReference)
                            Dim rbtNo() As String = buff.BlockName.Split("_")
                            Dim ent_st() As String = ent.EntityData.ToString.Split(",")
                            If ent_st(3) <> "" Then

                                ' Robot numbers in block names are compared directly with rbt, and
                                ' messages show rbt + 1.
                                If CInt(rbtNo(1)) = rbt Then
                                    If ent_st(3) = enKind.weldtorch OrElse ent_st(3) = enKind.cutTorch OrElse ent_st(3) = enKind.grinder OrElse ent_st(3) = enKind.laserDis Then 'ent_st(20)=g_ToolNo(rbt)を入れたけど
                                        ' Only the reference whose field 20 equals the robot's
                                        ' current g_ToolNo is used. If several match, the last one
                                        ' seen supplies the data.
                                        If ent_st(20) = g_ToolNo(rbt) Then
                                            buff_str = buff.BlockName
                                            ' The slots hold: 0 = model key from field 22, 1 to 3
                                            ' = X/Y/Z offsets from fields 23 to 25, 4 = b from 27,
                                            ' 5 = wire extension from 29, 6 = a from 26, 7 = c
                                            ' from 28.
                                            str_toolTip(0) = ent_st(22) '特殊変換
                                            str_toolTip(1) = ent_st(23)
                                            str_toolTip(2) = ent_st(24)
                                            str_toolTip(3) = ent_st(25)
                                            str_toolTip(4) = ent_st(27)
                                            str_toolTip(5) = ent_st(29)
                                            str_toolTip(6) = ent_st(26)
                                            str_toolTip(7) = ent_st(28)
                                        End If

                                    End If

                                End If
                            End If
                        ElseIf TypeOf ent Is Mesh Then
                            Dim temp() As String = ent.EntityData.ToString.Split(",")
                            Dim rbtNo() As String = bl.Name.Split("_")
                            '追加 2021 04 12
                            If temp(3) <> "" Then
                                ' Here the robot number comes from the enclosing block's name, not
                                ' from a referenced block.
                                If CInt(rbtNo(1)) = rbt And temp(3) = enKind.wireExt Then
                                    rtn = True
                                End If
                            End If

                        End If
                    Next
                End If
            Next

            ' A robot without a wire-extension mesh is reported and gets no torch or kinematic
            ' data at all.
            If rtn = False Then
                Dim msg As String = My.Resources.ResourceManager.GetString("FF_View_35")
                MessageBox.Show(msg & " R" & (rbt + 1).ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Exit Sub
            End If

            ' The torch block is stored only when a matching reference was found. Otherwise the
            ' previous entry stays.
            If Not String.IsNullOrEmpty(buff_str) Then
                m_weldTorchBlock(rbt) = Model1.Blocks(buff_str)
            End If

            Dim w As Integer
            Dim ii As Short
            Dim jj As Short
            Dim aa As Single
            Dim radAry() As Single
            Dim stmp As Vector3D

            'RobotInitファイル内にタレットNoも含まれるノデ流用不可
            Dim wk() As String
            '2019/7/26 ADD TO UPDATE ACUTORY EYEShOT TO 2016 FOR BUG
            If File.Exists(My.Application.Info.DirectoryPath & "\master+robot.csv") = False Then
                frmMsgBox.Instance.Disp(My.Resources.Resources.str9029, vbCritical, "", False)
                Exit Sub
            End If

            'X,Y移動軸を求める
            ReDim radAry(1)
            stmp = New Vector3D
            ' The first line is read and skipped as a header. The loop then stops at the first row
            ' whose column 0 equals the torch's model key.
            Using sr As StreamReader = New StreamReader(My.Application.Info.DirectoryPath & "\master+robot.csv")
                Dim line As String
                line = sr.ReadLine()
                Do While sr.Peek() <> -1
                    line = sr.ReadLine()
                    wk = Strings.Split(line, ",")
                    If wk(0) = str_toolTip(0) Then
                        For ii = 0 To 5
                            With g_RobotAttribute(rbt, ii)
                                .limitCheck = True
                                ' Joint limits come in min/max pairs: joint i uses columns 12 + 2i
                                ' and 13 + 2i, so joint 5 uses columns 22 and 23.
                                .min = CSng(wk(ii * 2 + 12))
                                .max = CSng(wk((ii * 2) + 13))
                            End With
                        Next ii

                        With g_TorchInfo(rbt, trch, 0)
                            .attach = True

                            ' Offsets are divided by 1000 here, e.g. a field value of 350 becomes
                            ' 0.35.
                            .toolx = CSng(str_toolTip(1) / 1000)    'X
                            .tooly = CSng(str_toolTip(2) / 1000)    'Y
                            .toolz = CSng(str_toolTip(3) / 1000)    'Z
                            .toola = CSng(str_toolTip(6))
                            .toolb = CSng(str_toolTip(4))
                            .toolc = CSng(str_toolTip(7))

                            '2013/6/5 ADD WIRE EXSTEN
                            .extWire = CSng(str_toolTip(5))
                            '2013/6/5 END

                            .robotName = str_toolTip(0)
                        End With


                        ' The wire extension is stored in both slots 0 and 1 for the current tool.
                        g_WireExt(rbt, trch, g_ToolNo(rbt), 0) = Double.Parse(str_toolTip(5))
                        g_WireExt(rbt, trch, g_ToolNo(rbt), 1) = Double.Parse(str_toolTip(5))

                        With g_TorchInfo(rbt, trch, 0)
                            ' These repeat the a and c assignments above, but with a fallback of 0
                            ' for non-numeric text.
                            If IsNumeric(str_toolTip(6)) = True Then
                                .toola = CSng(str_toolTip(6))
                            Else
                                .toola = 0
                            End If

                            If IsNumeric(str_toolTip(7)) = True Then
                                .toolc = CSng(str_toolTip(7))
                            Else
                                .toolc = 0
                            End If
                        End With

                        ' Kinematic objects are created only in the trch = 0 call. A later trch =
                        ' 1 call depends on them already existing.
                        If trch = 0 Then
                            For w = 0 To 1
                                ' Column 1 is the robot type code. A code outside the listed ones
                                ' leaves the slot as it was before.
                                Select Case wk(1)
                                    Case 11, 31
                                        g_RobotKinematic(rbt, w) = New CKinematicG
                                    Case 12, 32
                                        g_RobotKinematic(rbt, w) = New CKinematicS
                                    Case 21
                                        g_RobotKinematic(rbt, w) = New CKinematicEG
                                    Case 22
                                        g_RobotKinematic(rbt, w) = New CKinematicES
                                    Case 13
                                        g_RobotKinematic(rbt, w) = New CKinematicW
                                End Select

                                g_RobotAttribute(rbt, w).m_RobotType = CInt(wk(1))

                                With g_RobotKinematic(rbt, w)
                                    .toolx = g_TorchInfo(rbt, 0, 0).toolx
                                    .tooly = g_TorchInfo(rbt, 0, 0).tooly
                                    .toolz = g_TorchInfo(rbt, 0, 0).toolz
                                    .toola = g_TorchInfo(rbt, 0, 0).toola
                                    .toolb = g_TorchInfo(rbt, 0, 0).toolb
                                    .toolc = g_TorchInfo(rbt, 0, 0).toolc

                                    'CkinematicWの該当する箇所を変数に格納
                                    For ii = 0 To 5
                                        ' The kinematic model takes the same joint-limit columns
                                        ' as g_RobotAttribute.
                                        .min(ii) = wk(ii * 2 + 12)
                                        .max(ii) = wk((ii * 2) + 13)
                                    Next ii

                                    '2006.11.07
                                    For ii = 0 To 10
                                        ' Columns 24 to 34 are divided by 1000, while column 35 is
                                        ' stored unscaled as jiku(11).
                                        .jiku(ii) = wk(ii + 24) / 1000
                                    Next
                                    .jiku(11) = wk(35)

                                    For ii = 0 To 5
                                        ' Columns 36 to 41 fill slfchk, each divided by 1000.
                                        .slfchk(ii) = wk(ii + 36) / 1000
                                    Next ii
                                End With
                            Next w
                        End If
                        Exit Do
                    End If
                Loop
                ' No matching row, or an unsupported type code on a first load, leaves slot 0
                ' empty and is reported.
                If g_RobotKinematic(rbt, 0) Is Nothing Then
                    Dim msg As String = My.Resources.ResourceManager.GetString("FF_View_22")
                    MessageBox.Show(msg & " R" & (rbt + 1).ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                End If
                Dim eof As Boolean
                ' Peek is -1 both when no row matched and when the match was the file's last line.
                ' In both cases the two-torch merge below is skipped.
                eof = sr.Peek() = -1     '2007/11/14   

                sr.Close()

                If eof = True Then Exit Sub
            End Using

            ' The trch = 1 call merges torches 0 and 1 into a common tool orientation in slot 1.
            ' It needs slot 0 of torch 0 from an earlier trch = 0 call.
            If trch = 1 Then
                For jj = 0 To 1
                    ' Positions are copied unchanged into slot 1; only the angles are recomputed.
                    g_TorchInfo(rbt, jj, 1) = g_TorchInfo(rbt, jj, 0)
                Next
                With g_TorchInfo(rbt, 0, 1)
                    ' The difference in a between the two torches is wrapped into (-180, 180], so
                    ' that halving it gives the shorter bisector.
                    aa = g_TorchInfo(rbt, 1, 0).toola - g_TorchInfo(rbt, 0, 0).toola
                    '2021.05.26 ADD
                    'なるべく負の値にする必要がある
                    Do Until aa > -180
                        ' Example: a0 = 170 and a1 = -170 give -340, which wraps to 20, so the
                        ' shared a becomes 170 + 10 = 180.
                        aa = aa + 360
                    Loop
                    Do Until aa <= 180
                        aa = aa - 360
                    Loop

                    '2021.05.26 END
                    .toola = g_TorchInfo(rbt, 0, 0).toola + (aa / 2)

                    ' aa is reused here as half the difference, converted to radians.
                    aa = ((aa / 2) * 3.1415926535897 / 180)
                    For ii = 0 To 1
                        radAry(ii) = g_TorchInfo(rbt, ii, 0).toolb * 3.1415926535897 / 180
                        ' Each torch's b tilt is recomputed through Atn2 from cos(half) · sin(b)
                        ' and cos(b). The shared b below is the mean of the two results.
                        radAry(ii) = Atn2(CSng(Math.Cos(aa) * Math.Sin(radAry(ii))), CSng(Math.Cos(radAry(ii))))
                    Next
                    .toolb = (radAry(0) + radAry(1)) / 2 * 180 / 3.1415926535897
                    .toolc = 0
                End With

                ' Torch 1 takes the same shared angles, so both torches differ only in position.
                With g_TorchInfo(rbt, 1, 1)
                    .toola = g_TorchInfo(rbt, 0, 1).toola
                    .toolb = g_TorchInfo(rbt, 0, 1).toolb
                    .toolc = g_TorchInfo(rbt, 0, 1).toolc
                End With
                ' With all joint angles at zero, Cptob is run once for each torch's tip offset.
                ' The difference of the two resulting X, Y and z values gives the direction from
                ' torch 0's tip to torch 1's tip.
                With g_RobotKinematic(rbt, 0)
                    .toolx = g_TorchInfo(rbt, 0, 1).toolx   'X(左溶接の先端TCP)
                    .tooly = g_TorchInfo(rbt, 0, 1).tooly   'Y(左溶接の先端TCP)
                    .toolz = g_TorchInfo(rbt, 0, 1).toolz   'Z(左溶接の先端TCP)
                    .toola = g_TorchInfo(rbt, 0, 1).toola   '(左溶接の先端TCP)
                    .toolb = g_TorchInfo(rbt, 0, 1).toolb
                    .toolc = g_TorchInfo(rbt, 0, 1).toolc
                    For ii = 0 To 5
                        .angle(ii) = 0
                    Next
                    .Cptob()
                    stmp.X = .X
                    stmp.Y = .Y
                    stmp.Z = .z
                    .toolx = g_TorchInfo(rbt, 1, 1).toolx   'X(左溶接の先端TCP)
                    .tooly = g_TorchInfo(rbt, 1, 1).tooly   'Y(左溶接の先端TCP)
                    .toolz = g_TorchInfo(rbt, 1, 1).toolz   'Z(左溶接の先端TCP)
                    .Cptob()

                    ' After this step the kinematic model's tool X/Y/Z are left at torch 1's
                    ' offsets.
                    stmp.X = .X - stmp.X
                    stmp.Y = .Y - stmp.Y
                    stmp.Z = .z - stmp.Z

                    'ｔｏｏｌｃは左右の向く角度
                    aa = Atn2(CSng(stmp.X), CSng(stmp.Y)) * 180 / 3.1415926535897
                    ' The heading of the tip-to-tip line is folded into (-90, 90], because a line
                    ' pointing either way is the same. For example, 135 becomes -45.
                    Do Until aa > -90
                        aa = aa + 180
                    Loop
                    Do Until aa <= 90
                        aa = aa - 180
                    Loop

                    ' toolc was set to 0 above, so c becomes the folded heading, wrapped into
                    ' (-180, 180] and shared by both torches.
                    aa = g_TorchInfo(rbt, 0, 1).toolc + aa
                    Do Until aa > -180
                        aa = aa + 360
                    Loop
                    Do Until aa <= 180
                        aa = aa - 360
                    Loop

                    g_TorchInfo(rbt, 0, 1).toolc = aa
                    g_TorchInfo(rbt, 1, 1).toolc = aa '19/08/02 

                End With
            End If
        Catch ex As Exception
            frmMsgBox.Instance.Disp(My.Resources.Resources.str9200, vbCritical, "", False)
            Exit Sub
        End Try
    End Sub

End Class
