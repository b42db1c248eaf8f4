' Handles the main form's menu and grid events for a robot job editor: deleting, receiving,
' sending and bulk-editing job files from the job list grid, editing steps on the per-job tab
' grids, and opening helper forms. DataGridView1 rows line up by index with m_Data rows and
' m_JobTabList entries. An entry's TabNo is its tab page index plus one, and 0 means the job has
' no open tab. Page 0 is left out of tab closing, recolouring and m_Ccorn, and every other page's
' first control is taken as its job grid. Grid selection changes are debounced through a 100 ms
' timer before m_Ccorn is rebuilt. The current job and step are mirrored into g_RegData unless
' m_SkipSaveJobStepNo is set.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected job files after a per-row confirmation. The confirmation dialog is
    ''' created once and reused for every row. It offers its extra button only when more than one
    ''' row is selected.
    ''' </summary>
    Private Sub TSMenuItem_1_4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_1_4.Click
        Dim Mgs As String = ""

        'エミュレータ動作中は実行不可
        If CheckCantExecuteBecauseEmulator(sender) Then Exit Sub

        'データーテーブルにデータが存在しない
        If m_Data.Rows.Count <= 0 Then Exit Sub

        '行が選択されていない場合、選択されていない行をクリア
        If ChkSelRow(DataGridView1, True, False) = False Then Exit Sub

        'USER FILEが存在しない
        If ChkJobFile() = False Then
            Exit Sub
        End If

        Dim AllBut As Boolean = False
        Dim SelCnt As Integer = DataGridView1.SelectedRows.Count
        If SelCnt > 1 Then AllBut = True
        Mgs = ClsResource.Instance.GetString("FJ_Main_67")
        Dim Msg As New FrmComFirm

        Msg.SetMsg = Mgs
        Msg.AllBut = AllBut

        Dim SaveDiaResult As DialogResult = DialogResult.None
        ' One flag per m_Data row, indexed by the row position before anything is removed.
        ' DelJobTabList later uses these flags to drop the matching m_JobTabList entries.
        Dim DelSave(m_Data.Rows.Count - 1) As Boolean
        m_CjobComm.ArrayClear(False, DelSave)
        Dim DeletedFileCount As Integer = 0
        Dim FailedCount As Integer = 0
        Dim FailedEmptyDirCount As Integer = 0

        ' m_JobTabList(i) is read with the grid row index, so the list must stay aligned with the
        ' grid rows for the open-tab check to hit the right job.
        For i As Integer = 0 To m_Data.Rows.Count - 1
            '非選択行であれば次行
            If (Not DataGridView1.Rows(i).Selected) Then Continue For

            ' Once the dialog has returned Ignore, no more prompts are shown and every remaining
            ' selected row goes straight to deletion. Cancel stops the whole loop, and No skips
            ' only this row.
            If SaveDiaResult <> DialogResult.Ignore Then
                ' The prompt shows column 1 (job number) and column 2 of the row. Column 0 holds
                ' the file path that is deleted below.
                Mgs = String.Format(ClsResource.Instance.GetString("FJ_JobComm_09"), DataGridView1.Rows(i).Cells(1).Value.ToString, DataGridView1.Rows(i).Cells(2).Value.ToString)
                Msg.MsgDetail = Mgs
                SaveDiaResult = Msg.ShowDialog()
                If SaveDiaResult = DialogResult.Cancel Then Exit For 'キャンセル

                'いいえ
                If SaveDiaResult = DialogResult.No Then
                    Continue For
                End If
            End If
            'TabNo <> 0 エミュレータ中ファイル名リスト削除NG
            If m_JobTabList(i).TabNo <> 0 Then
                Mgs = ClsResource.Instance.GetString("FJ_Main_66")
                MessageBox.Show(Mgs, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Continue For
            End If
            Dim FileName As String = DataGridView1.Rows(i).Cells(0).Value.ToString()
            Dim CanDeleteFile As Boolean = True
            Try
                ' When RemoveUserFile returns False, the local file is left in place and the row
                ' only counts as a failure.
                CanDeleteFile = RemoveUserFile(FileName)
                If Not CanDeleteFile Then
                    FailedCount += 1
                    Continue For
                End If
                ' A file that is already missing still counts as deleted, so m_JobFileCnt and
                ' DelSave are updated in both cases.
                If System.IO.File.Exists(FileName) Then
                    'UserUtilityのメソッドを使用してReadOnly解除
                    UserUtility.ClearReadOnlyAttribute(FileName)
                    System.IO.File.Delete(FileName)
                End If
                m_JobFileCnt -= 1
                DelSave(i) = True
                DeletedFileCount += 1
            Catch ex As Exception
                Console.WriteLine("{0} L{1} {2}", System.Reflection.MethodBase.GetCurrentMethod().Name, mdlFunc.GetLineNumber(), ex.Message)
                FailedCount += 1
                Continue For
            End Try

            ' Removing the now-empty folder runs in its own Try, so a failure there does not undo
            ' or hide the file deletion already counted.
            Try
                Dim deleteDir As String = System.IO.Path.GetDirectoryName(FileName)
                If Not String.IsNullOrEmpty(deleteDir) Then
                    Dim deleted As Boolean = UserUtility.RemoveFolderIfEmpty(deleteDir, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    If Not deleted Then FailedEmptyDirCount += 1
                End If
            Catch ex As Exception
                FailedEmptyDirCount += 1
            End Try
        Next
        Msg.Dispose()
        ' If nothing was deleted, the list is not rebuilt. For example, answering No to all three
        ' selected rows gives 0 deleted and 0 failed and exits silently. A warning appears only
        ' when at least one deletion failed.
        If DeletedFileCount = 0 Then
            If FailedCount > 0 Then MessageBox.Show(My.Resources.ResourceManager.GetString("JO_JobRemoveFailed"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The file list is rebuilt first, and then the tab list is trimmed with the flags gathered
        ' above.
        CrtJobFileList(False)
        DelJobTabList(DelSave)

        If FailedCount > 0 Then MessageBox.Show(My.Resources.ResourceManager.GetString("JO_JobRemoveFailed"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ShowJobMustSaveMessage()
    End Sub
    ''' <summary>
    ''' Receives a job into the work folder through FrmJobComm with ProcType 0. When the list has
    ''' rows, the job number of the current row is passed in as the starting JobNo. With no rows, an
    ''' empty string is passed.
    ''' </summary>
    Private Sub TSMenuItem_1_5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_1_5.Click
        Dim Msg As String = ""

        'エミュレータ動作中は実行不可
        If CheckCantExecuteBecauseEmulator(sender) Then Exit Sub

        If m_Data.Rows.Count > 0 Then
            ' CurrentCell is read before ChkSelRow, so the job number comes from the cursor row
            ' even if the selection is adjusted afterwards.
            Dim RowNo As Integer = DataGridView1.CurrentCell.RowIndex
            Msg = DataGridView1.Rows(RowNo).Cells(1).Value.ToString

            '行が選択されていない場合、選択されていない行をクリア
            If ChkSelRow(DataGridView1, False, False) = False Then Exit Sub

            'USER FILEが存在しない
            If ChkJobFile() = False Then
                Exit Sub
            End If
        End If

        Dim ProgForm As New FrmJobComm
        ProgForm.JobPath = m_JobWorkPath
        ProgForm.RbtNo = m_RbtNo
        ProgForm.ProcType() = 0
        ProgForm.JobNo = Msg
        ProgForm.TabList = m_JobTabList
        ProgForm.ReceiveJobFile = ""

        Dim DiaRslt As DialogResult = ProgForm.ShowDialog()
        ProgForm.Dispose()

        ' Only an OK result changes anything. The returned JobNo and ReceiveJobFile describe the
        ' job actually received, which can differ from the one passed in.
        If DiaRslt = DialogResult.OK Then
            Msg = ProgForm.JobNo

            Dim Rslt As Boolean = CopyToUserFolder(ProgForm.ReceiveJobFile, Nothing)
            ' A failed copy into the user folder is handed to OnUploadJobFailed with both the work
            ' path and the job path, but the steps that follow still run.
            If Not Rslt Then ClsJobEditCmm.OnUploadJobFailed(m_JobWorkPath, m_JobPath)

            Dim ChkMixed As ClsC4_C5Mgr = New ClsC4_C5Mgr
            ChkMixed.SetRbtNo = m_RbtNo
            ' m_Kind is recomputed from the work folder after each receive. The limit check menu
            ' later uses it to choose between the machine file and the system file.
            m_Kind = ChkMixed.ChkMixed(m_JobWorkPath)
            ClsMachineDataModelCheck.Check(m_RbtNo, m_JobWorkPath, m_Kind, Me)

            CrtJobFileList(False)
            AddJobTabList(Msg)
            ShowJobMustSaveMessage()

        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Sends the selected jobs with FrmJobComm using ProcType 1. Unlike deletion, a single selected
    ''' job that is open in a tab cancels the whole send rather than being skipped.
    ''' </summary>
    Private Sub TSMenuItem_1_6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_1_6.Click
        Dim Msg As String = ""

        If m_Data.Rows.Count <= 0 Then Exit Sub

        '行が選択されていない場合、選択されていない行をクリア
        If ChkSelRow(DataGridView1, True, False) = False Then Exit Sub

        'USER FILEが存在しない
        If ChkJobFile() = False Then
            Exit Sub
        End If
        Dim SendJobs As List(Of String) = New List(Of String)
        ' JobMap is keyed by job number (column 1) and holds column 2 of the row. A repeated job
        ' number overwrites its map entry, while SendJobs keeps every occurrence.
        Dim JobMap As Dictionary(Of String, String) = New Dictionary(Of String, String)
        For i As Integer = 0 To m_Data.Rows.Count - 1
            '非選択行であれば次行
            If (Not DataGridView1.Rows(i).Selected) Then Continue For

            'TabNo <> 0 エミュレータ中ファイル名リスト削除NG
            If m_JobTabList(i).TabNo <> 0 Then
                Msg = ClsResource.Instance.GetString("FJ_Main_66")
                MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim JobNo As String = DataGridView1.Rows(i).Cells(1).Value.ToString()
            SendJobs.Add(JobNo)
            JobMap(JobNo) = DataGridView1.Rows(i).Cells(2).Value.ToString()
        Next

        Dim ProgForm As New FrmJobComm
        ProgForm.JobPath = m_JobWorkPath
        ProgForm.RbtNo = m_RbtNo
        ProgForm.ProcType() = 1
        ProgForm.SendJobs = SendJobs
        ProgForm.JobMap = JobMap
        ProgForm.SendInterval = ReadJobSendInterval()
        ProgForm.ShowDialog()
        ProgForm.Dispose()
    End Sub
    ''' <summary>
    ''' Opens the job text list without blocking. The main form stays disabled through
    ''' SetEnable(False, True) until the FormClosed handler turns it back on.
    ''' </summary>
    Private Sub TSMenuItem_1_7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_1_7.Click
        If m_Data.Rows.Count <= 0 Then Exit Sub

        Dim fj As New FrmJobTextList
        fj.RbtNo = m_RbtNo

        SetEnable(False, True)

        fj.SetDataTbl = m_Data
        fj.Show(Me)
        AddHandler fj.FormClosed, AddressOf FrmJobText_FormClosed
    End Sub
    ''' <summary>
    ''' Re-enables the main form and detaches itself, so a closed list form keeps no handler that
    ''' points back to this form.
    ''' </summary>
    Public Sub FrmJobText_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)

        Dim FrmJobText As FrmJobTextList = CType(sender, FrmJobTextList)

        SetEnable(True, True)

        RemoveHandler FrmJobText.FormClosed, AddressOf FrmJobText_FormClosed
    End Sub

    Private Sub TSMenuItem_1_8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_1_8.Click
        Dim FrmSetIpAddr As New FrmSetIpAddr
        FrmSetIpAddr.RbtNo = m_RbtNo
        FrmSetIpAddr.ShowDialog()
        FrmSetIpAddr.Dispose()
    End Sub
    ''' <summary>
    ''' Lets FrmKomMicsInsert edit jobs in bulk and takes back its possibly replaced DataTbl.
    ''' ChangedList holds file names matched against column 0, and any changed files are copied into
    ''' the user folder with a progress bar sized to their count.
    ''' </summary>
    Private Sub ToolStripMenuItem_1_9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_1_9.Click
        'エミュレータ動作中は実行不可
        If CheckCantExecuteBecauseEmulator(sender) Then Exit Sub

        Dim f As New FrmKomMicsInsert
        f.DataTbl = m_Data
        f.TabList = m_JobTabList
        f.RbtNo = m_RbtNo
        f.ShowDialog()
        m_Data = f.DataTbl
        If f.ChangedList.Count > 0 Then
            Dim frmProgressX As New frmProgress
            frmProgressX.Label1.Text = My.Resources.ResourceManager.GetString("JO_JobCopyProgress")
            frmProgressX.ProgressBar1.Maximum = f.ChangedList.Count
            frmProgressX.ProgressBar1.Value = 0
            frmProgressX.Show()
            frmProgressX.Refresh()

            Dim Rslt As Boolean = CopyToUserFolder(f.ChangedList, frmProgressX)
            frmProgressX.Close()
            If Not Rslt Then ClsJobEditCmm.OnUploadJobFailed(m_JobWorkPath, m_JobPath)
            ' 書き換えたジョブも保存したジョブと同じく、ジョブモード切替でロボットへ送る
            For Each r As DataRow In m_Data.Rows
                If f.ChangedList.Contains(CStr(r(0))) AndAlso Not m_ChangedJobList.Contains(CStr(r(1))) Then m_ChangedJobList.Add(CStr(r(1)))
            Next

            ' AcceptChanges marks the edited rows as unchanged, so later change tracking on m_Data
            ' starts from this state.
            m_Data.AcceptChanges()
            ShowJobMustSaveMessage()
        End If
        f.Dispose()
    End Sub
    ''' <summary>
    ''' The flag is raised around SaveJobFile, so any SaveJobStepNo call made while saving returns
    ''' at once and leaves the emulator job and step in g_RegData as they were.
    ''' </summary>
    Private Sub TSMenuItem_2_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_1.Click
        m_SkipSaveJobStepNo = True
        SaveJobFile()
        m_SkipSaveJobStepNo = False
    End Sub
    ''' <summary>
    ''' Copy: the selection and step checks must both pass before StepCopy(False) fills the copy
    ''' buffer and CpClipboard puts it on the clipboard.
    ''' </summary>
    Private Sub TSMenuItem_2_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_2.Click
        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)
        Dim Rslt As Boolean

        '行が選択されていない場合、選択されていない行をクリア
        Rslt = ChkSelRow(Dgv, True, True)
        If Rslt = False Then Exit Sub

        'ポイントチェック(OFF-ON又はON-OFF)
        Rslt = ChkStepOpe(Dgv, True, False, False)
        If Rslt = False Then Exit Sub

        StepCopy(False)
        CpClipboard()
    End Sub
    ''' <summary>
    ''' Same checks as copy, then StepCopy(True) with no clipboard step.
    ''' </summary>
    Private Sub TSMenuItem_2_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_3.Click
        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)
        Dim Rslt As Boolean

        '行が選択されていない場合、選択されていない行をクリア
        Rslt = ChkSelRow(Dgv, True, True)
        If Rslt = False Then Exit Sub

        'ポイントチェック(OFF-ON又はON-OFF)
        Rslt = ChkStepOpe(Dgv, True, False, False)
        If Rslt = False Then Exit Sub

        StepCopy(True)
    End Sub
    ''' <summary>
    ''' Paste needs a non-empty step buffer, a valid insertion row, no ARC_SET3 conflict found by
    ''' ChkArc3, and room for the steps.
    ''' </summary>
    Private Sub TSMenuItem_2_4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_4.Click
        Dim Index As Integer
        Dim Rslt As Boolean

        If m_CopyProc.GetStepCnt <= 0 Then Exit Sub

        Index = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)

        '行が選択されていない場合、選択されていない行をクリア
        Rslt = ChkSelRow(Dgv, False, True)
        If Rslt = False Then Exit Sub

        'ポイントチェック(OFF-ON又はON-OFF)
        Rslt = ChkStepOpe(Dgv, False, False, False)
        If Rslt = False Then Exit Sub

        'ARC_SET3存在チェック
        Rslt = ChkArc3(Dgv)
        If Rslt = True Then
            Dim Msg As String = ClsResource.Instance.GetString("FJ_Main_70")
            MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'ステップ数オーバーしてないかチェック
        Dim EndStepNo As Integer = GetJobEndStepNo(Dgv)
        EndStepNo = EndStepNo + m_CopyProc.GetStepCnt
        If EndStepNo > STEPNO_MAX Then
            Dim Msg As String = ClsResource.Instance.GetString("FJ_Main_84")
            MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Paste(Dgv)

        ' Scrolls so the current row appears at the top after the paste.
        Dgv.FirstDisplayedScrollingRowIndex = Dgv.CurrentCell.RowIndex

    End Sub
    Private Sub TSMenuItem_2_5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_5.Click
        Dim Index As Integer
        Dim Rslt As Boolean

        Index = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)

        '行が選択されていない場合、選択されていない行をクリア
        Rslt = ChkSelRow(Dgv, False, True)
        If Rslt = False Then Exit Sub

        'ポイントチェック(OFF-ON又はON-OFF)
        Rslt = ChkStepOpe(Dgv, False, False, False)
        If Rslt = False Then Exit Sub


        ReversPaste(Dgv)
    End Sub
    ''' <summary>
    ''' Delete splits the selected rows at GetJobEndPos. Rows before it count as steps and rows from
    ''' it onward count as points. Row 0 is never counted.
    ''' </summary>
    Private Sub TSMenuItem_2_6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_6.Click
        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)
        Dim Rslt As Boolean

        '行が選択されていない場合、選択されていない行をクリア
        Rslt = ChkSelRow(Dgv, True, True)
        If Rslt = False Then Exit Sub


        'ポイントチェック(OFF-ON又はON-OFF)
        Rslt = ChkStepOpe(Dgv, True, True, False)
        If Rslt = False Then Exit Sub

        Dim EndPos As Integer = GetJobEndPos(Dgv)
        Dim DelPnt(1) As Integer

        For i As Integer = 1 To Dgv.Rows.Count - 1
            If Dgv.Rows(i).Selected = False Then
                Continue For
            End If
            ' Example: with EndPos 10 and rows 3, 4 and 12 selected, DelPnt becomes {2, 1}.
            If i < EndPos Then
                DelPnt(0) += 1
            Else
                DelPnt(1) += 1
            End If
        Next

        ' Points are deleted first, and then StepDelete receives False so it knows points went in
        ' the same operation. When only steps are selected, it receives True.
        Dim DelOnly As Boolean = True
        If DelPnt(1) <> 0 Then
            DeletePoint()
            DelOnly = False
        End If
        If DelPnt(0) <> 0 Then StepDelete(DelOnly)
    End Sub
    Private Sub TSMenuItem_2_7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_7.Click
        UndoProc()
    End Sub
    Private Sub ToolStripMenuItem_2_8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_2_8.Click
        RedoProc()
    End Sub
    ''' <summary>
    ''' Closes the current job tab. Page 0 can never be closed. A "* " prefix on the tab text marks
    ''' unsaved edits and leads to an offer to save first.
    ''' </summary>
    Private Sub TSMenuItem_2_13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_13.Click
        If TabControl1.SelectedIndex = 0 Then Exit Sub

        Dim JnoTxt As String = TabControl1.TabPages(TabControl1.SelectedIndex).Text

        If JnoTxt.IndexOf("* ") = 0 Then
            Dim Msg As String = ClsResource.Instance.GetString("FJ_Main_62")
            Dim res As DialogResult = MessageBox.Show(Msg, "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If res = DialogResult.Yes Then
                SaveJobFile()
            End If
        End If

        ' The tab list stores page index plus one. For example, page 2 is looked up as TabNo 3.
        Dim Index As Integer = TabControl1.SelectedIndex + 1
        Dim TabNo As Integer
        Dim JobNo As Integer
        Dim Row As Integer = m_JobTabList.FindIndex(Function(f) f.TabNo = Index)
        If Row < 0 Then Exit Sub

        TabNo = m_JobTabList(Row).TabNo
        JobNo = m_JobTabList(Row).JobNo
        ' The entry is read out, changed and written back to the list so that the job is marked as
        ' having no open tab.
        Dim tab As JOBNO_TAB = m_JobTabList(Row)
        tab.TabNo = 0                                               'エミュレータ起動中ではない
        m_JobTabList(Row) = tab

        ' Later tabs are renumbered down by one to match their new page positions. For example,
        ' closing TabNo 3 turns TabNo 4 into 3.
        For i As Integer = 0 To m_JobTabList.Count - 1
            If m_JobTabList(i).TabNo > TabNo Then
                tab = m_JobTabList(i)
                tab.TabNo -= 1
                m_JobTabList(i) = tab
            End If
        Next

        ' The page before is selected first: Mono fails removing the selected last page.
        Dim Page As TabPage = TabControl1.SelectedTab
        TabControl1.SelectedIndex -= 1
        TabControl1.TabPages.Remove(Page)

        ' The closed job's step history entry is dropped and m_Ccorn is cleared, so nothing refers
        ' to the removed grid.
        Row = m_StepHist.FindIndex(Function(f) f.JobNo = JobNo)
        If Row >= 0 Then m_StepHist.RemoveAt(Row)
        m_Ccorn.Clear()
    End Sub
    ''' <summary>
    ''' When the colour dialog reports a change, the colours are reapplied to every job grid from
    ''' page 1 onward.
    ''' </summary>
    Private Sub TSMenuItem_2_14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_14.Click
        Dim frmColor As New FrmJobColor
        Dim TbCnt As Integer
        Dim Dgv As DataGridView

        frmColor.RbtNo = m_RbtNo
        frmColor.ShowDialog()

        TbCnt = TabControl1.TabCount
        If frmColor.GetChange = True Then
            For i As Integer = 1 To TbCnt - 1
                Dgv = CType(TabControl1.TabPages(i).Controls(0), DataGridView)
                SetJobTabCol(Dgv)
            Next
        End If
        frmColor.Dispose()
    End Sub
    Private Sub TSMenuItem_2_15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_15.Click
        CmdAdd()
    End Sub
    Private Sub TSMenuItem_2_16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_16.Click
        CmdChange()
    End Sub
    Private Sub TSMenuItem_2_17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_17.Click
        ChgPosition()
    End Sub
    ''' <summary>
    ''' The reverse paste item is hidden every time this context menu opens, before JobTabMenu sets
    ''' the other items.
    ''' </summary>
    Private Sub ContextMenu2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        ToolStripMenuItem_2_5.Visible = False
        JobTabMenu()
    End Sub
    ''' <summary>
    ''' A double-click on row 0 or on the header (index -1) is ignored. Other rows move the robot
    ''' through MoveProc.
    ''' </summary>
    Private Sub JobText_DClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim RowNo As Integer = e.RowIndex

        If RowNo < 1 Then Exit Sub

        MoveProc(RowNo)

    End Sub
    ''' <summary>
    ''' Rows at or after GetJobEndPos (the point area) do not move the robot. Column 0 is split by
    ''' GetCmdType into command and sub numbers, and column 4 supplies the text passed to the move.
    ''' </summary>
    Private Sub MoveProc(ByVal Row As Integer)
        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)

        Dim EndRow As Integer = GetJobEndPos(Dgv)
        If Row >= EndRow Then Exit Sub

        Dim CmdNo As Integer
        Dim SubNo As Integer
        GetCmdType(CType(Dgv.Rows(Row).Cells(0).Value, String), CmdNo, SubNo)

        Dim txt As String = CType(Dgv.Rows(Row).Cells(4).Value, String)

        If CmdNo = SEARCH_SHIFT Then
            Dim SearchShift As ClsSearchShift = New ClsSearchShift
            SearchShift.SetRbtNo = m_RbtNo
            ' The key identifies the tab, row, command and text. Double-clicking the same search
            ' shift row again alternates MoveStart and MoveEnd. For example, A gives start, A
            ' again gives end, A again gives start, and B starts fresh.
            Dim key As String = Index.ToString() + ":" + Row.ToString() + ":" + CmdNo.ToString() + ":" + SubNo.ToString() + ":" + txt
            If key <> m_LastSearchShiftMoveKey Then
                SearchShift.MoveStart(CmdNo, SubNo, txt)
                m_LastSearchShiftMoveKey = key
                m_SearchShiftMoveEndNext = True
            Else
                If m_SearchShiftMoveEndNext Then
                    SearchShift.MoveEnd(CmdNo, SubNo, txt)
                    m_SearchShiftMoveEndNext = False
                Else
                    SearchShift.MoveStart(CmdNo, SubNo, txt)
                    m_SearchShiftMoveEndNext = True
                End If
            End If
        Else
            ' Any other command resets the toggle, so the next search shift double-click always
            ' begins with MoveStart.
            m_LastSearchShiftMoveKey = ""
            m_SearchShiftMoveEndNext = False

            Dim rbt As ClsRbtMove = New ClsRbtMove
            rbt.RbtNo = m_RbtNo
            rbt.SetDgv = Dgv
            rbt.RbtMove(CmdNo, SubNo, txt)
        End If
    End Sub

    ''' <summary>
    ''' On a tab switch, the job grid's m_Ccorn display is rebuilt for pages after 0. The tool shown
    ''' in frmView is switched when the viewer is visible and ToolAutoChange is the string "True".
    ''' </summary>
    Private Sub TabControl1_TabSelectChg(ByVal sender As System.Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If m_SkipJobTextSelectChange Then Exit Sub
        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)
        If Index > 0 Then
            m_Ccorn.Create(Dgv)
            m_Ccorn.Visible(Dgv)
        End If

        If Index <> 0 AndAlso frmView.Instance.Visible AndAlso g_RegData.ToolAutoChange = "True" Then
            ' GetJobToolNo returns a 1-based tool number, or -1 for none. g_ToolExist and
            ' ToolChange take it zero-based, hence the -1.
            Dim ToolNo As Integer = GetJobToolNo()
            If ToolNo <> -1 Then
                If g_ToolExist(m_RbtNo, ToolNo - 1) Then
                    frmView.Instance.ToolChange(m_RbtNo, ToolNo - 1)
                End If
            End If
        End If

        For Each c As Control In TabControl1.TabPages(TabControl1.SelectedIndex).Controls
            If TypeOf c Is DataGridView Then
                SaveJobStepNo(CType(c, DataGridView))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the debounce delay used by JobText_SelectChg. The timer stays stopped until the first
    ''' selection change.
    ''' </summary>
    Private Sub InitJobTextSelectChgTimer()
        m_JobTextSelectChgTimer.Interval = 100
        m_JobTextSelectChgTimer.Stop()
    End Sub
    ''' <summary>
    ''' Each selection change stores the grid and restarts the timer. Only after 100 ms with no
    ''' further change does the tick do the costly m_Ccorn rebuild.
    ''' </summary>
    Private Sub JobText_SelectChg(sender As Object, e As EventArgs)
        If m_Ccorn Is Nothing Then Exit Sub
        If m_SkipJobTextSelectChange Then Exit Sub
        m_JobTextSelectTargetDgv = CType(sender, DataGridView)
        m_JobTextSelectChgPending = True
        m_JobTextSelectChgTimer.Stop()
        m_JobTextSelectChgTimer.Start()
    End Sub
    ''' <summary>
    ''' Stopping the timer first makes each debounce fire once. The running flag stops a second pass
    ''' that could start during Application.DoEvents below.
    ''' </summary>
    Private Sub m_JobTextSelectChgTimer_Tick(sender As Object, e As EventArgs) Handles m_JobTextSelectChgTimer.Tick
        m_JobTextSelectChgTimer.Stop()
        If Not (m_JobTextSelectChgPending) Then Exit Sub
        If m_JobTextSelectChgRunning Then Exit Sub  '再入時は抜ける
        Dim dgv As DataGridView
        Dim Showed As Boolean = False

        dgv = m_JobTextSelectTargetDgv
        If dgv Is Nothing Then Exit Sub

        SaveJobStepNo(dgv)

        m_JobTextSelectChgPending = False
        m_JobTextSelectChgRunning = True
        ' The handler is detached while m_Ccorn.Create and Visible run, so selection changes they
        ' cause do not queue another rebuild of this grid.
        RemoveHandler dgv.SelectionChanged, AddressOf JobText_SelectChg

        Try
            Showed = m_Ccorn.NeedExpandSelectionRange(dgv)
            If Showed Then
                ' Close is called before Show so the shared progress form starts from a hidden
                ' state with its bar reset.
                frmProgress.Instance.Close()
                frmProgress.Instance.Label1.Text = "選択範囲を読み込み中..."
                frmProgress.Instance.ProgressBar1.Value = 0
                frmProgress.Instance.Show(Me)
                frmProgress.Instance.Refresh()
                Application.DoEvents()
            End If
            m_Ccorn.Create(dgv)
            m_Ccorn.Visible(dgv)
            If Showed Then
                frmProgress.Instance.ProgressBar1.Value = 100
                frmProgress.Instance.Refresh()
                frmProgress.Instance.Close()
            End If
        Catch ex As Exception
            If frmProgress.Instance.Visible Then frmProgress.Instance.Close()
            Throw
        Finally
            AddHandler dgv.SelectionChanged, AddressOf JobText_SelectChg
            m_JobTextSelectChgRunning = False
            ' A change flagged during the run (for example, from another grid while DoEvents ran)
            ' restarts the timer so it is not lost.
            If m_JobTextSelectChgPending Then
                m_JobTextSelectChgTimer.Start()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Records the job and step at the cursor into g_RegData for the emulator. Option Strict Off
    ''' lets the Object cell values be passed to the parse calls directly.
    ''' </summary>
    Private Sub SaveJobStepNo(grid As DataGridView)
        If (m_SkipSaveJobStepNo) Then Exit Sub

        Dim JobNo As UShort
        Dim StepNo As UShort
        Dim row As Integer

        Try
            JobNo = 1
            StepNo = 1
            row = grid.Rows.Count

            ' In the job list, the lowest selected row index is used, with row 0 when nothing is
            ' selected. Jobs numbered 8000 and above are not recorded. The stored step is kept
            ' only when the job is already the emulator job; otherwise it becomes 1.
            If grid Is DataGridView1 Then '--------------------------JOB一覧操作中
                For Each r As DataGridViewRow In grid.SelectedRows
                    row = Math.Min(r.Index, row)
                Next
                If row >= grid.Rows.Count Then row = 0

                'カーソル行のJOBNo.取得
                If Not UShort.TryParse(grid(1, row).Value, JobNo) Then Exit Sub
                If JobNo >= 8000 Then Exit Sub

                If g_RegData.EmulatorJobNo(m_RbtNo) = JobNo Then
                    StepNo = g_RegData.EmulatorStepNo(m_RbtNo)
                End If

            Else                                  '-------------------------JOB詳細操作中
                ' In a job grid, the job comes from the tab list entry whose TabNo is the selected
                ' page index plus one. Nothing is saved if no entry matches.
                Dim TabFind As Boolean = False

                'タブのJOBNO.取得
                For Each t As JOBNO_TAB In m_JobTabList
                    If t.TabNo = TabControl1.SelectedIndex + 1 Then
                        JobNo = t.JobNo
                        TabFind = True
                        Exit For
                    End If
                Next
                If Not TabFind Then Exit Sub

                'カーソル行のステップNo.取得
                For Each r As DataGridViewRow In grid.SelectedRows
                    If r.Index = 0 Then Continue For
                    row = Math.Min(r.Index, row)
                Next
                If row >= grid.Rows.Count Then row = 1

                ' Column 0 holds comma-separated numbers whose first field is the command. A point
                ' row leaves the record alone for the current emulator job and otherwise sets step
                ' 1. Other rows take the step from column 1.
                Dim fld As String() = grid(0, row).Value.ToString().Split(","c)
                If fld.Count >= 2 And Integer.Parse(fld(0)) = POINT_NO Then
                    If JobNo = g_RegData.EmulatorJobNo(m_RbtNo) Then Exit Sub
                    StepNo = 1
                Else
                    StepNo = UShort.Parse(grid(1, row).Value)
                End If
            End If

            g_RegData.EmulatorJobNo(m_RbtNo) = JobNo
            g_RegData.EmulatorStepNo(m_RbtNo) = StepNo

        Catch ex As Exception
            MessageBox.Show(Me, ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Each teach item passes its own number, 1 to 6, to TeachProc.
    ''' </summary>
    Private Sub TSMenuItem_3_1_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_1_1.Click
        TeachProc(1)
    End Sub
    Private Sub TSMenuItem_3_1_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_1_2.Click
        TeachProc(2)
    End Sub
    Private Sub TSMenuItem_3_1_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_1_3.Click
        TeachProc(3)
    End Sub
    Private Sub TSMenuItem_3_1_4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_1_4.Click
        TeachProc(4)
    End Sub
    Private Sub TSMenuItem_3_1_5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_1_5.Click
        TeachProc(5)
    End Sub
    Private Sub TSMenuItem_3_1_6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_1_6.Click
        TeachProc(6)
    End Sub
    Private Sub TSMenuItem_3_2_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_2_1.Click
        WeldCond()
    End Sub
    Private Sub TSMenuItem_3_4_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_4_1.Click
        SpeedF4()
    End Sub
    Private Sub TSMenuItem_3_4_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_3_4_2.Click
        SrchSpeed()
    End Sub
    ''' <summary>
    ''' Opens the label search on the current tab's grid, with this form as its parent.
    ''' </summary>
    Private Sub TSMenuItem_2_18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_18.Click
        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)

        Dim f As New FrmLabelSrch
        f.SetParent = Me
        f.SetDgv = Dgv
        f.RbtNo = m_RbtNo
        f.ShowDialog()
        f.Dispose()
    End Sub
    Private Sub TSMenuItem_2_19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_19.Click
        FilterProc()
    End Sub
    ''' <summary>
    ''' The limit check needs the machine file when m_Kind is 0 and the system file otherwise. The
    ''' checker fills File with the path passed on to FrmChkLimit, and a missing file shows its own
    ''' warning and stops.
    ''' </summary>
    Private Sub TSMenuItem_3_3_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_3_3_1.Click
        Dim File As String = ""
        Dim Msg As String = ""

        If m_Kind = 0 Then
            If ChkMachineFile(File) = False Then
                Msg = ClsResource.Instance.GetString("FJ_Main_78")
                MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Else
            If ChkSystemFile(File) = False Then
                Msg = ClsResource.Instance.GetString("FJ_Main_85")
                MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)

        ' The limit form does not block, so the main form stays disabled until FrmLimit_FormClosed
        ' re-enables it and detaches the handler.
        SetEnable(False, True)

        Dim f As New FrmChkLimit
        f.RbtNo = m_RbtNo
        f.SetMachine = File
        f.SetDgv = Dgv
        f.SetKind = m_Kind
        f.Show()
        AddHandler f.FormClosed, AddressOf FrmLimit_FormClosed
    End Sub
    Private Sub FrmLimit_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)

        Dim FrmLimit As FrmChkLimit = CType(sender, FrmChkLimit)

        SetEnable(True, True)

        RemoveHandler FrmLimit.FormClosed, AddressOf FrmLimit_FormClosed
    End Sub
    '//------------------------------------------------------------------------------------------------------------------
    '// 機能：ジョブヘッダ編集　
    '//------------------------------------------------------------------------------------------------------------------
    Private Sub TSMenuItem_2_20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_20.Click
        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)

        Dim F As New FrmJobHdEdit
        F.SetParent = Me
        F.SetDgv = Dgv

        Dim DiaRes As DialogResult = F.ShowDialog()
        F.Dispose()

        ' Any result other than Cancel counts as an edit. The tab gets the "* " unsaved marker
        ' only if it does not already start with it, which avoids "* * ".
        If DiaRes = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        If TabControl1.TabPages(Index).Text.IndexOf("* ") <> 0 Then
            Dim TxtTemp As String = "* " & TabControl1.TabPages(Index).Text
            TabControl1.TabPages(Index).Text = TxtTemp
        End If

        Dgv.Refresh()

    End Sub
    '//------------------------------------------------------------------------------------------------------------------
    '// 機能：EXCEL出力機能対応
    '//------------------------------------------------------------------------------------------------------------------

    Private Sub TSMenuItem_2_21_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_2_21.Click

        Dim Index As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)

        Dim FileMng As New ClsJobEditCmm

        Dim saveFileDialog1 As New SaveFileDialog()

        Dim String1 As String = DateTime.Now.ToString("MMddHHmmss")
        saveFileDialog1.FileName = String1
        ' The last export folder is kept per robot under key Path_<robot number> in JobEditor.ini,
        ' resolved from the current directory. When nothing is stored, the dialog falls back to
        ' m_JobPath.
        Dim KeyName As String = "Path_" & m_RbtNo.ToString()

        Dim DirPath As String = m_CjobComm.ReadIniStr(SEC_EXCEL, KeyName, "", ".\JobEditor.ini")

        If String.IsNullOrEmpty(DirPath) Then
            DirPath = m_JobPath
        End If

        saveFileDialog1.InitialDirectory = DirPath
        saveFileDialog1.Filter = "Excel(*.xlsx)|*.xlsx"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.Title = ClsResource.Instance.GetString("FJ_Main_81")

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then

            Dim OutFile As String = saveFileDialog1.FileName

            Dim ExcelFile As New ClsExcelFile
            ExcelFile.JobToExcel(OutFile, Dgv)

            ' Only the folder of the chosen file is written back, so the next export for this
            ' robot opens there.
            DirPath = Path.GetDirectoryName(OutFile)
            m_CjobComm.WriteIniStr(SEC_EXCEL, KeyName, DirPath, ".\JobEditor.ini")
        End If

        saveFileDialog1.Dispose()

    End Sub
End Class
