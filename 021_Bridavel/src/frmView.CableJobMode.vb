' Draws a simulated cable for each of four robots (slots 0–3) and drives the switch between job
' editing and emulation. InitCableInfo reads start/end marker spheres and an axis-4 centre from
' model blocks into m_CableInfo. UpdateCableCurve later uses those to rebuild each cable curve
' from g_RobotPosition through CreateCableCurve, and changeLayerCableCurve sets each curve's
' visibility. On the job-mode side, UpdateJobModeSwitch picks the switch mode and
' JobModeSw_Clicked can veto a change. JobModeSw_ModeChanged closes the old mode and opens the new
' one, either directly or, when emulator RAM output is pending, later through
' CheckEmulatorRAMoutComplete and then SwitchToJobEditting.
Imports System.IO
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    '---------------------------
    ' ケーブルリーダー
    '---------------------------

    '=========================================================================
    '   機能: 
    '   返値: なし
    '   引数: なし
    ' メモ  :
    '=========================================================================
    Private Sub InitCableInfo()

        ' Builds a CableInfoSub from a comma-split EntityData array. Field 13 becomes X, field 15
        ' becomes Y and field 14 becomes Z, so the stored Y and Z are swapped relative to the
        ' field order. Field 7 is the layer. Callers pass arrays of at least 16 fields.
        Dim cableinfo_sphere As Func(Of String(), devDept.Eyeshot.Entities.Entity, CableInfoSub) = Function(en, ent)
            Dim cs As CableInfoSub
            cs.xyz = New devDept.Geometry.Point3D(CDbl(en(13)), CDbl(en(15)), CDbl(en(14)))
            cs.sphere = ent
            cs.layer = CInt(en(7))
            Return cs
        End Function

        ' Each curve is taken out of its block before Initialize resets the slot. Otherwise the
        ' old curve would stay in that block's entity list with no reference left to remove it.
        For i = 0 To 3
            If Not m_CableInfo(i).cableCurve Is Nothing Then
                m_CableInfo(i).blkAxis3.Entities.Remove(m_CableInfo(i).cableCurve)
            End If
            m_CableInfo(i).Initialize()
        Next

        ' Only block names with at least four "_" parts, first part "0" and fourth part "3" are
        ' used; the second part is the robot slot. For example, "0_2_a_3" fills m_CableInfo(2).
        ' The slot is parsed before the fourth part is checked, so a numeric second part is needed
        ' on every name that passes the first two tests.
        For Each blk As devDept.Eyeshot.Block In Model1.Blocks
            Dim sArray As String() = blk.Name.Split("_"c)
            If sArray.Length <= 3 Then Continue For
            If sArray(0) <> "0" Then
                Continue For
            End If
            Dim index As Integer = CInt(sArray(1))
            If sArray(3) <> "3" Then Continue For

            For Each ent As devDept.Eyeshot.Entities.Entity In blk.Entities
                ' Block references are skipped. Only entities whose EntityData has 16 or more
                ' fields are examined, and field 3 selects start or end. If a block holds several
                ' start (or end) entities, the last one enumerated is the one kept.
                If TypeOf ent Is BlockReference Then Continue For
                Dim sArray2 As String() = ent.EntityData.ToString.Split(","c)
                If sArray2.Length <= 15 Then Continue For

                If CDbl(sArray2(3)) = enKind.CableS Then       ' 5側は、同期するため、S1の数値を見る
                    m_CableInfo(index).startPoint = cableinfo_sphere(sArray2, ent)
                ElseIf CDbl(sArray2(3)) = enKind.CableE Then   ' 6側は、同期するため、S1の数値を見る
                    m_CableInfo(index).endPoint = cableinfo_sphere(sArray2, ent)
                Else
                    Continue For
                End If
                ' The curve is later added to this same block, so it follows whatever
                ' transformation places the block.
                m_CableInfo(index).blkAxis3 = blk
            Next
        Next

        ' Second pass: block references whose name has "4" as its fourth part give the axis-4
        ' centre. It is read from fields 13/15/14 with the same Y/Z swap as the spheres, so all
        ' three points share one frame.
        For Each m_BlockRef As BlockReference In m_BlockRef_list
            Dim sArray As String() = m_BlockRef.BlockName.Split("_"c)
            If sArray.Length <= 3 Then Continue For
            If sArray(0) <> "0" Then
                Continue For
            End If
            If sArray(3) <> "4" Then Continue For        ' 4軸のブロック右に
            Dim index As Integer = CInt(sArray(1))

            Dim sArray2 As String() = CType(m_BlockRef, devDept.Eyeshot.Entities.Entity).EntityData.ToString.Split(","c)
            Dim x As Double = CDbl(sArray2(13))
            Dim y As Double = CDbl(sArray2(15))
            Dim z As Double = CDbl(sArray2(14))
            m_CableInfo(index).axis4Center = New devDept.Geometry.Point3D(x, y, z)
        Next
    End Sub

    '=========================================================================
    '   機能: ケーブルカーブを更新する
    '   返値: なし
    '   引数: なし
    ' メモ  :
    '=========================================================================
    Public Sub UpdateCableCurve(ByVal force As Boolean)
        ' The marker spheres are hidden on every call, even for slots that are then skipped. A
        ' curve is built only when the block, the axis-4 centre and both spheres were all found.
        For i = 0 To 3
            If m_CableInfo(i).startPoint.sphere Is Nothing = False Then
                m_CableInfo(i).startPoint.sphere.Visible = False
            End If
            If m_CableInfo(i).endPoint.sphere Is Nothing = False Then
                m_CableInfo(i).endPoint.sphere.Visible = False
            End If
            If m_CableInfo(i).blkAxis3 Is Nothing Then
                Continue For
            End If
            If m_CableInfo(i).axis4Center Is Nothing Then
                Continue For
            End If
            If m_CableInfo(i).startPoint.sphere Is Nothing Then
                Continue For
            End If
            If m_CableInfo(i).endPoint.sphere Is Nothing Then
                Continue For
            End If

            '==================================================
            ' 座標更新
            '==================================================
            Dim bChange As Boolean = force
            ' Column 3 holds axis 4 and column 5 holds axis 6; the cable is rebuilt only when
            ' either differs from the last call or force is set.
            If Not g_RobotPosition(i, 3) = m_CableInfo(i).prevAxis4 Then
                bChange = True
            End If
            If Not g_RobotPosition(i, 5) = m_CableInfo(i).prevAxis6 Then
                bChange = True
            End If

            ' The previous values are stored before the display checks. So if DisplayCable or show
            ' turns on while the robot is still, no curve appears until an axis moves or force is
            ' True.
            m_CableInfo(i).prevAxis4 = g_RobotPosition(i, 3)
            m_CableInfo(i).prevAxis6 = g_RobotPosition(i, 5)

            If bChange = False Then Continue For

            '==================================================
            ' ケーブルカーブの作成
            '==================================================
            If Not m_CableInfo(i).cableCurve Is Nothing Then
                ' The old curve is removed and disposed whenever a rebuild is due, before the
                ' display checks. A change with display off therefore leaves no curve in the
                ' block.
                If m_CableInfo(i).blkAxis3.Entities.Contains(m_CableInfo(i).cableCurve) Then
                    m_CableInfo(i).blkAxis3.Entities.Remove(m_CableInfo(i).cableCurve)
                    m_CableInfo(i).cableCurve.Dispose()
                    m_CableInfo(i).cableCurve = Nothing
                End If
            End If

            If g_RegData.DisplayCable <> "True" Then Continue For

            If m_CableInfo(i).show = False Then Continue For

            ' The new curve goes into blkAxis3, the block that holds the spheres it was derived
            ' from.
            m_CableInfo(i).cableCurve = CreateCableCurve(i)
            m_CableInfo(i).blkAxis3.Entities.Add(m_CableInfo(i).cableCurve)
        Next
    End Sub

    '=========================================================================
    '   機能:	ケーブルカーブを作成する 
    '   返値:	なし
    '   引数:	なし
    ' 備考  :	
    '=========================================================================
    Private Function CreateCableCurve(ByVal rbtno As Integer) As devDept.Eyeshot.Entities.Entity

        ' Points are moved into the robot's frame with the inverted offset, shaped there, and
        ' moved back with offsetMtx at the end. Clones leave the stored matrix and points
        ' unchanged.
        Dim offsetMtx As devDept.Geometry.Transformation = CType(m_rbtOffsetMatrix(rbtno).Clone, devDept.Geometry.Transformation)
        Dim rvsOffset As devDept.Geometry.Transformation = CType(offsetMtx.Clone, devDept.Geometry.Transformation)
        rvsOffset.Invert()

        Dim startPoint As devDept.Geometry.Point3D = CType(m_CableInfo(rbtno).startPoint.xyz.Clone, devDept.Geometry.Point3D)
        startPoint.TransformBy(rvsOffset)
        Dim endPoint As devDept.Geometry.Point3D = CType(m_CableInfo(rbtno).endPoint.xyz.Clone, devDept.Geometry.Point3D)
        endPoint.TransformBy(rvsOffset)
        ' The rotation axis for the twist runs from start to end in the robot frame and is
        ' normalized.
        Dim AxisVect As New devDept.Geometry.Vector3D(startPoint, endPoint)
        AxisVect.Normalize()

        Dim axis4Center As devDept.Geometry.Point3D = CType(m_CableInfo(rbtno).axis4Center.Clone, devDept.Geometry.Point3D)
        axis4Center.TransformBy(rvsOffset)

        ' DIV_CNT 20 gives 21 points (indices 0–20) on the straight start-to-end line in the XZ
        ' plane, with Y forced to 0. For example, start X=0 and end X=100 give stepX=5, so point 7
        ' has X=35.
        Const DIV_CNT As Integer = 20
        Dim points(DIV_CNT) As devDept.Geometry.Point3D

        Dim stepX As Double = (endPoint.X - startPoint.X) / DIV_CNT
        Dim stepZ As Double = (endPoint.Z - startPoint.Z) / DIV_CNT
        Dim px, pz As Double
        For i As Integer = 0 To DIV_CNT Step 1
            px = startPoint.X + stepX * i
            pz = startPoint.Z + stepZ * i
            ' The last point is set to the end coordinates directly, so summed steps cannot leave
            ' it short because of rounding.
            If i = DIV_CNT Then
                px = endPoint.X
                pz = endPoint.Z
            End If
            points(i) = New devDept.Geometry.Point3D(px, 0, pz)
        Next


        Dim ang, ay, az As Double
        ' The twist angle grows linearly along the cable up to the sum of axes 4 and 6. For
        ' example, axis4=30 and axis6=60 give 90: point 10 turns 45°, point 20 turns 90°, and
        ' point 0 is not rotated.
        Dim totalAxis As Double = g_RobotPosition(rbtno, 3) + g_RobotPosition(rbtno, 5)
        ay = axis4Center.Y
        az = axis4Center.Z
        For i As Integer = 1 To DIV_CNT Step 1
            ang = devDept.Geometry.Utility.DegToRad(totalAxis * i / DIV_CNT)
            Dim ax As Double = points(i).X
            ' Each point turns about a line parallel to AxisVect passing through its own X at the
            ' axis-4 centre's Y and Z.
            Dim apt As New devDept.Geometry.Point3D(ax, ay, az)
            Dim rbt As New devDept.Geometry.Transformation(1)
            rbt.Rotation(ang, AxisVect, apt)
            points(i).TransformBy(rbt)
        Next

        For i As Integer = 0 To DIV_CNT
            points(i).TransformBy(offsetMtx)
        Next

        ' A degree-3 Eyeshot curve is built from the 21 twisted points, now back in model
        ' coordinates.
        Dim cableCurve As New devDept.Eyeshot.Entities.Curve(3, points)

        cableCurve.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
        cableCurve.Color = System.Drawing.Color.FromArgb(255, 255, 165, 0)
        cableCurve.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
        cableCurve.LineWeight = 5
        cableCurve.EntityData = iniEntitydata(0)
        ' Making the curve non-selectable keeps picks in the view from landing on the cable.
        cableCurve.Selectable = False

        Return cableCurve
    End Function

    '=========================================================================
    '   機能:	ケーブルカーブの表示を切り替える 
    '   返値:	なし
    '   引数:	なし
    ' 備考  :	
    '=========================================================================
    Private Sub changeLayerCableCurve()
        ' show is True only when both spheres exist and are visible at this moment. Sphere
        ' visibility must therefore be set by the caller's layer change before this runs, because
        ' the second loop hides the spheres again.
        For i = 0 To 3
            m_CableInfo(i).show = False
            If m_CableInfo(i).startPoint.sphere Is Nothing Then Continue For
            If m_CableInfo(i).endPoint.sphere Is Nothing Then Continue For

            If Not m_CableInfo(i).startPoint.sphere.Visible Then Continue For
            If Not m_CableInfo(i).endPoint.sphere.Visible Then Continue For

            m_CableInfo(i).show = True
        Next

        For i = 0 To 3
            ' The spheres act only as carriers of the layer visibility state; after the curve
            ' takes that state they are hidden.
            If Not m_CableInfo(i).cableCurve Is Nothing Then m_CableInfo(i).cableCurve.Visible = m_CableInfo(i).show
            If Not m_CableInfo(i).startPoint.sphere Is Nothing Then
                m_CableInfo(i).startPoint.sphere.Visible = False
            End If
            If Not m_CableInfo(i).endPoint.sphere Is Nothing Then
                m_CableInfo(i).endPoint.sphere.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Bit 1 means at least one job editor is open; bit 2 means the emulator window is shown and
    ''' not closed. In remote mode both stay clear. With both bits set (flag 3) no branch runs, so
    ''' the switch keeps its current mode and visibility.
    ''' </summary>
    Public Sub UpdateJobModeSwitch()
        Dim flag As Short = 0
        If g_RegData.RemoteMode <> "True" Then
            For i = 0 To 3
                If ClsEditorMgr.Instance(i) = True Then
                    flag = flag Or 1S
                    Exit For
                End If
            Next
            If frmEmulator.Instance.Visible And Not frmEmulator.Instance.WindowClosed Then
                flag = flag Or 2S
            End If
        End If

        If flag = 0 Then
            JobModeSw.Visible = False
            JobModeSw.Mode = JobModeSwitch.ModeEnum.None
        ElseIf flag = 1 Then
            JobModeSw.Mode = JobModeSwitch.ModeEnum.JobEdit
            JobModeSw.UpdateControl()
            JobModeSw.Visible = True
        ElseIf flag = 2 Then
            JobModeSw.Mode = JobModeSwitch.ModeEnum.Emulate
            JobModeSw.UpdateControl()
            JobModeSw.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Mode is still the current mode here; setting cancel to True keeps the switch from changing.
    ''' </summary>
    Private Sub JobModeSw_Clicked(ByRef cancel As Boolean) Handles JobModeSw.Clicked
        Dim msg As String = ""

        If JobModeSw.Mode = JobModeSwitch.ModeEnum.JobEdit Then
            For i As Integer = 0 To 3
                ' Leaving job editing is refused while any open editor reports changed jobs; the
                ' first such message is shown.
                If ClsEditorMgr.Instance(i) = False Then Continue For

                msg = ClsEditorMgr.Instance.EditMain(i).CheckChangedJobExisis
                If msg <> "" Then
                    MessageBox.Show(
                        msg,
                        "Warning",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                    cancel = True
                    Exit Sub
                End If
            Next

            ' If the emulator window is not yet open, it must be allowed to open: a robot must be
            ' displayed with its job checked, and CanOpenEmulatorWindow must return an empty
            ' string.
            If frmEmulator.Instance.Visible = False Then
                Dim errMsg As String = ""
                If IsEmulatorMenuEnable() = False Then
                    errMsg = My.Resources.ResourceManager.GetString("FF_View_44")
                Else
                    errMsg = frmEmulator.Instance.CanOpenEmulatorWindow()
                End If

                If errMsg <> "" Then
                    frmMsgBox.Instance.Disp(errMsg, MsgBoxStyle.Exclamation, "", False)
                    cancel = True
                    Exit Sub
                End If

            End If
        ElseIf JobModeSw.Mode = JobModeSwitch.ModeEnum.Emulate Then
            ' Leaving emulation needs no check when an editor is already open or robots are
            ' running. Otherwise there must be a non-empty, conflict-free list of job folders.
            Dim jobEditExists As Boolean = False
            For i As Integer = 0 To 3
                If ClsEditorMgr.Instance(i) = True Then
                    jobEditExists = True
                    Exit For
                End If
            Next
            If jobEditExists = True Then Exit Sub

            Dim runningList As New List(Of Integer)(frmEmulator.Instance.RunningRobotNoList)
            If runningList.Count > 0 Then Exit Sub

            Dim errMsg As String = ""
            runningList = GetJobFolderValidRobotList(errMsg)
            If runningList Is Nothing OrElse runningList.Count = 0 Then
                frmMsgBox.Instance.Disp(errMsg, MsgBoxStyle.Exclamation, "", False)
                cancel = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' A change to None does nothing. Coming from None, no progress dialog is shown and the switch
    ''' is not disabled. Otherwise the previous mode is shut down first, then the new one is
    ''' started.
    ''' </summary>
    Private Sub JobModeSw_ModeChanged(ByVal before As JobModeSwitch.ModeEnum) Handles JobModeSw.ModeChanged
        If JobModeSw.Mode = JobModeSwitch.ModeEnum.None Then Exit Sub

        If before <> JobModeSwitch.ModeEnum.None Then
            frmProgress.Instance.Label1.Text = My.Resources.ResourceManager.GetString("JO_JobCopyProgress")
            frmProgress.Instance.ProgressBar1.Maximum = 100
            frmProgress.Instance.ProgressBar1.Value = 50
            frmProgress.Instance.Show()
            frmProgress.Instance.Refresh()
            EnableJobModeSwitch(False)
        End If

        Me.Refresh()

        ' The running-robot list is copied once, so every step below works on the same set of
        ' robots.
        Dim runningRobotList As New List(Of Integer)(frmEmulator.Instance.RunningRobotNoList)

        If before = JobModeSwitch.ModeEnum.JobEdit Then
            For i As Integer = 0 To 3
                If ClsEditorMgr.Instance(i) = False Then Continue For
                ' Editors are disabled and their cone marks cleared while emulation takes over.
                ClsEditorMgr.Instance.EditMain(i).SetEnable(False, False)
                ClsEditorMgr.Instance.EditMain(i).Refresh()

                ClsEditorMgr.Instance.EditMain(i).ClearConeMark()
            Next

        ElseIf before = JobModeSwitch.ModeEnum.Emulate Then
            If frmEmulator.Instance.Visible Then
                frmEmulator.Instance.SetEnable(False)
            End If
            If frmInstantCalc.Instance.Visible Then
                frmInstantCalc.Instance.Enabled = False
            End If
            If frmPannel.Instance.Visible Then
                frmPannel.Instance.SetEnable(False)
            End If
            For Each idx In runningRobotList
                ' Each running robot receives SendMode(7) as emulation is left.
                g_CommRemote(idx).SendMode(7)
            Next
        End If

        ' Each open editor saves its job index, and the changed jobs of running robots are sent.
        ' One failed send stops the loop and empties the summary, so no summary box appears.
        If before = JobModeSwitch.ModeEnum.JobEdit Then
            Dim changedJob As String = ""
            For i As Integer = 0 To 3
                If ClsEditorMgr.Instance(i) = False Then Continue For
                ClsEditorMgr.Instance.EditMain(i).SaveJobIndexFile()
                If runningRobotList.Contains(i) = False Then Continue For
                Dim ret As DialogResult = ClsEditorMgr.Instance.EditMain(i).SendChangedJobs(False, True)
                If ret <> DialogResult.OK Then
                    changedJob = ""
                    Exit For
                End If
                ' ここではエラーに関する警告を表示する必要はない
                ' 前画面で警告済み。
                Dim jobList As List(Of String) = ClsEditorMgr.Instance.EditMain(i).ChangedJobList
                If jobList Is Nothing OrElse jobList.Count <= 0 Then Continue For
                If changedJob <> "" Then
                    changedJob += vbCrLf
                End If
                changedJob += String.Format("R{0}:  ", i + 1)
                For k As Integer = 0 To jobList.Count - 1
                    ' The summary wraps after every tenth job name onto a new line indented by six
                    ' spaces. For 12 jobs, names 1–10 are on the "R1:" line and names 11–12 on the
                    ' next.
                    If k > 0 And (k Mod 10) = 0 Then
                        changedJob += vbCrLf
                        changedJob += "      "
                    End If
                    changedJob += jobList(k)
                    If k <> (jobList.Count - 1) Then
                        changedJob += ", "
                    End If
                Next
            Next

            If changedJob <> "" Then
                Dim caption As String = ClsResource.Instance.GetString("FJ_JobComm_02")
                Dim msg As String = ClsResource.Instance.GetString("FJ_JobComm_05")
                msg += vbCrLf
                msg += changedJob

                MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.None)
            End If
            For i As Integer = 0 To 3
                If ClsEditorMgr.Instance(i) = False Then Continue For
                If runningRobotList.Contains(i) = False Then Continue For
                ' Stored job and step numbers below 1 are raised to 1 before being sent; a stored
                ' 0 becomes 1.
                Dim jobNo As Integer = Math.Max(CInt(g_RegData.EmulatorJobNo(i)), 1)
                Dim stepNo As Integer = Math.Max(CInt(g_RegData.EmulatorStepNo(i)), 1)
                g_CommRemote(i).sendJobStepNo(CUShort(jobNo), CUShort(stepNo))
            Next

        ElseIf before = JobModeSwitch.ModeEnum.Emulate Then

            ' With robots running, each one starts RAM output: status Start, bit command sent,
            ' status Waiting. The method then returns with the progress dialog open and the switch
            ' disabled. CheckEmulatorRAMoutComplete finishes the switch later through
            ' SwitchToJobEditting.
            If runningRobotList.Count > 0 Then
                For Each idx In runningRobotList
                    g_EmulatorRAMout(idx).status = EmulatorRAMOutStatus.Start
                    g_CommPosition(idx).SendBitComm()
                    g_EmulatorRAMout(idx).status = EmulatorRAMOutStatus.Waiting
                Next
                Exit Sub
            End If
        End If

        If JobModeSw.Mode = JobModeSwitch.ModeEnum.JobEdit Then
            SwitchToJobEditting(before)
        ElseIf JobModeSw.Mode = JobModeSwitch.ModeEnum.Emulate Then
            ' An open emulator window is re-enabled; otherwise it is shown.
            If frmEmulator.Instance.Visible Then
                frmEmulator.Instance.SetEnable(True)
            Else
                frmEmulator.Instance.Show()
            End If
            If frmInstantCalc.Instance.Visible Then
                frmInstantCalc.Instance.Enabled = True
            End If
            If frmPannel.Instance.Visible Then
                frmPannel.Instance.SetEnable(True)
            End If

            '   エミュレータに自動モードに切り替えるため、コマンドを送信エラー回避
            For i As Integer = 0 To 3
                ' Position commands resume for all four robots; SwitchToJobEditting sets
                ' SkipPositionCommand back to True.
                g_CommPosition(i).SkipPositionCommand = False
            Next
        End If

        If frmProgress.Instance.Visible = True Then frmProgress.Instance.Close()
        EnableJobModeSwitch(True)
    End Sub

    ''' <summary>
    ''' Re-enables open editors, refreshing their job windows when coming from emulation. If no
    ''' editor is open, it starts editors for running robots or, failing that, for the robots with
    ''' valid job folders. It closes the progress dialog and re-enables the switch, which also
    ''' completes a deferred switch from JobModeSw_ModeChanged.
    ''' </summary>
    Private Sub SwitchToJobEditting(ByVal before As JobModeSwitch.ModeEnum)
        Dim jobEditFound As Boolean = False
        For i As Integer = 0 To 3
            If ClsEditorMgr.Instance(i) = False Then Continue For
            If before = JobModeSwitch.ModeEnum.Emulate Then
                ClsEditorMgr.Instance.EditMain(i).UpdateJobWindow()
            End If
            ClsEditorMgr.Instance.EditMain(i).SetEnable(True, False)
            jobEditFound = True
        Next

        Dim runningRobotList As New List(Of Integer)(frmEmulator.Instance.RunningRobotNoList)
        If jobEditFound = False Then
            '実行中のRobotNoがなければ、ジョブフォルダを開く
            If runningRobotList.Count = 0 Then
                Dim errMsg As String = Nothing
                runningRobotList = GetJobFolderValidRobotList(errMsg)
                ' 起動する前にチェック済み
            End If
            For Each idx In runningRobotList
                frmControl.Instance.StartJobEditor(idx)
            Next
        End If

        Dim jn As New ClsJobEditCmm
        Dim port As String() = Nothing
        ' Ports are indexed by robot slot. For slot 2 the section is COMM_3 with port 3031. Only
        ' robots in runningRobotList get their IP and port written to JobEditor.ini.
        port = New String() {"3011", "3021", "3031", "3041"}
        For idx As Integer = 0 To 3
            g_CommPosition(idx).SkipPositionCommand = True
            If ClsEditorMgr.Instance(idx) = True Then
                ClsEditorMgr.Instance.EditMain(idx).ClearChangedJobList()
            End If

            If Not runningRobotList.Contains(idx) Then Continue For
            Dim sec As String = "COMM_" & (idx + 1).ToString
            jn.WriteIniStr(sec, "IP", "127.0.0.1", ".\JobEditor.ini")
            jn.WriteIniStr(sec, "Port", port(idx), ".\JobEditor.ini")
        Next

        If frmStatus.Instance.Visible = True Then frmStatus.Instance.TurnOffAllLamp()
        If frmProgress.Instance.Visible = True Then frmProgress.Instance.Close()

        EnableJobModeSwitch(True)
    End Sub

    ''' <summary>
    ''' The emulator's running robots are returned as they are. Otherwise every robot with a
    ''' non-empty job folder is listed. It returns Nothing with errMsg set when a folder does not
    ''' exist or two robots share one; with no folders configured it returns an empty list and an
    ''' empty errMsg.
    ''' </summary>
    Public Function GetJobFolderValidRobotList(ByRef errMsg As String) As List(Of Integer)
        errMsg = ""

        Dim runningList As New List(Of Integer)(frmEmulator.Instance.RunningRobotNoList)
        If runningList.Count > 0 Then Return runningList


        Dim folder(3) As String

        For i As Integer = 0 To 3
            Dim jobFolder As String = frmControl.Instance(i)
            If jobFolder = "" Then
                folder(i) = ""
                Continue For
            End If
            ' GetFullPath resolves relative paths against the current directory, so two spellings
            ' of one folder compare equal below. The comparison itself is a case-sensitive string
            ' match.
            folder(i) = Path.GetFullPath(jobFolder)
            If Directory.Exists(folder(i)) = False Then
                errMsg = "R" & (i + 1).ToString
                errMsg += " "
                errMsg += My.Resources.ResourceManager.GetString("FF_Control_05")
                Return Nothing
            End If

            runningList.Add(i)
        Next

        ' Each pair is checked once. If R1 and R3 share a folder, errMsg becomes "R1,R3 " followed
        ' by the resource text.
        For a As Integer = 0 To runningList.Count - 1
            For b As Integer = a + 1 To runningList.Count - 1
                If folder(runningList(a)) = folder(runningList(b)) Then
                    errMsg = "R" & (runningList(a) + 1).ToString + ","
                    errMsg += "R" & (runningList(b) + 1).ToString
                    errMsg += " "
                    errMsg += My.Resources.ResourceManager.GetString("FF_Control_06")
                    Return Nothing
                End If
            Next
        Next

        Return runningList
    End Function

    Public Sub EnableJobModeSwitch(ByVal enable As Boolean)
        Dim oldEnable As Boolean = JobModeSw.Enabled

        ' Nothing changes while the switch is hidden. A request to enable is overridden when any
        ' open editor has a child window showing.
        If JobModeSw.Visible = True Then
            If enable = True Then
                For i As Integer = 0 To 3
                    If ClsEditorMgr.Instance(i) And ClsEditorMgr.Instance.EditMain(i).ShowChildWindow = True Then
                        enable = False
                    End If
                Next
            End If
            ' Pending window messages are processed before a disabled switch becomes enabled
            ' again.
            If oldEnable = False And enable = True Then
                Application.DoEvents()
            End If
            JobModeSw.Enabled = enable
            JobModeSw.Refresh()
        End If
    End Sub

    Public Sub CheckEmulatorRAMoutComplete()
        ' msg is Static, so the names of robots whose job-folder update failed build up across
        ' calls. It is reset when no robot is running or none has RAM-output status left.
        Static msg As String = ""

        Dim runningRobotNoList As List(Of Integer) = frmEmulator.Instance.RunningRobotNoList

        If runningRobotNoList.Count = 0 Then
            msg = ""
            Return
        End If


        Dim bNotComplete As Boolean = False
        For Each rbtno As Integer In runningRobotNoList
            If Not g_EmulatorRAMout(rbtno).status = EmulatorRAMOutStatus.None Then bNotComplete = True
            ' A Waiting robot stays Waiting while its response is Execute. On Complete it moves to
            ' Complete, and UpdateJobFolder decides whether its name is added to msg.
            If g_EmulatorRAMout(rbtno).status = EmulatorRAMOutStatus.Waiting Then
                If g_EmulatorRAMout(rbtno).response = EmulatorRAMOutResponse.Execute Then
                    g_EmulatorRAMout(rbtno).status = EmulatorRAMOutStatus.Waiting
                ElseIf g_EmulatorRAMout(rbtno).response = EmulatorRAMOutResponse.Complete Then
                    g_EmulatorRAMout(rbtno).status = EmulatorRAMOutStatus.Complete
                    ' RAMoutのキーワード取得し、成功か失敗を判断する
                    If frmEmulator.Instance.UpdateJobFolder(rbtno) = False Then
                        If msg <> "" Then msg += ","
                        msg += String.Format("R{0}", rbtno + 1)
                    End If
                End If
            End If
        Next

        If bNotComplete = False Then
            msg = ""
            Return
        End If

        Dim completeCount As Integer = 0

        For Each rbtno As Integer In runningRobotNoList
            If g_EmulatorRAMout(rbtno).status = EmulatorRAMOutStatus.Complete Then
                completeCount = completeCount + 1
            End If
        Next

        ' Nothing more happens until every running robot is Complete. For example, with robots 0
        ' and 2 running, a failed robot 0 leaves msg "R1" and returns. When robot 2 completes
        ' later, "R1" plus the failure text is shown.
        If completeCount < runningRobotNoList.Count Then
            Exit Sub
        End If

        If msg <> "" Then
            Dim m As String = msg + " " + My.Resources.ResourceManager.GetString("EmulatorConvertFailed")
            frmMsgBox.Instance.Disp(m, MsgBoxStyle.Exclamation, "", False)
        End If

        '   エミュレータ用倒錯変数のクリア
        For Each rbtno As Integer In runningRobotNoList
            ' RAM-output state is cleared and the current job/step numbers are stored for the next
            ' emulation. After that, the next call finds no status and resets msg.
            g_EmulatorRAMout(rbtno).Clear()
            g_RegData.EmulatorJobNo(rbtno) = CType(g_JobNo(rbtno), UShort)
            g_RegData.EmulatorStepNo(rbtno) = CType(g_StepNo(rbtno), UShort)
        Next

        SwitchToJobEditting(JobModeSwitch.ModeEnum.Emulate)
    End Sub

    ''' <summary>
    ''' Returns True when at least one displayed robot has its job checked in the control form.
    ''' </summary>
    Private Function IsEmulatorMenuEnable() As Boolean
        For i As Integer = 0 To 3
            If Not g_DispRobotEnable(i) Then Continue For
            If frmControl.Instance.isJobChecked(i) = True Then Return True
        Next
        Return False
    End Function


    Public Sub EnableDispPannelMenu(ByVal enable As Boolean)
        Me._mnSubDisp_5.Enabled = enable
    End Sub

    Public Sub SetMoveEnabled(ByVal enabled As Boolean)
        ' moveDisabled is read by WndProc below.
        moveDisabled = Not enabled
    End Sub

    ' Windowsメッセージ（[移動]など）のキャンセル
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' For WM_SYSCOMMAND (&H112), the low four bits of WParam are masked off before comparing.
        ' While moveDisabled is set, move, size, maximize, minimize, restore, close and
        ' keyboard-menu commands are dropped. All other messages go to the base handler.
        If moveDisabled Then
            If m.Msg = &H112 Then
                Select Case m.WParam.ToInt32() And &HFFF0
                    Case &HF010 'SC_MOVE
                        Return
                    Case &HF000 'SC_SIZE
                        Return
                    Case &HF030 'SC_MAXIMIZE
                        Return
                    Case &HF020 'SC_MINIMIZE
                        Return
                    Case &HF120 'SC_RESTORE
                        Return
                    Case &HF060 'SC_CLOSE
                        Return
                    Case &HF100 'SC_KEYMENU
                        Return
                End Select
            End If
        End If
        MyBase.WndProc(m)
    End Sub

End Class
