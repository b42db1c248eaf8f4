' Edits the step grids shown on the main form's tabs: cut, copy and paste, deleting steps and
' unused point rows, undo and redo, recalculating positions, renumbering, and moving the current
' row. Every operation takes the grid from the first control of the selected tab page and finds
' that tab's ClsStepHist through GetHistClass, which goes from tab to m_JobTabList entry to m_Data
' row to job number to m_StepHist. Column 0 of each grid row holds "command,type", and the last
' row whose command equals JOB_END splits the grid: step rows run from row 1 up to that row, and
' point rows follow it. Edits record their old and new rows with SetHistory so that UndoProc and
' RedoProc can replay them. m_SelChgRest stays True while rows are rewritten in bulk, m_Ccorn is
' rebuilt after rows change, and a "* " prefix on the tab caption marks unsaved edits.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    '******************************************
    '* ŠÖˆÀ:JobNoSort
    '* Šª”\:ƒWƒ‡ƒuî•ñJobNo‚É‚æ‚éˆ—À‚ÌƒŠƒXƒgã‚Ì•À‚Ñ‘Ö‚¦
    '* ˆø”:
    '******************************************
    Private Sub JobNoSort()
        ' The grid is unbound before m_Data is replaced, so it never shows the old table while the
        ' new one is built.
        DataGridView1.DataSource = Nothing
        Dim TmpData As DataRow()
        ' The sort expression uses the name of column 1, which holds the job number, in ascending
        ' order, so the rows come out in the same order as m_JobTabList after it is sorted below.
        Dim SortString As String = m_Data.Columns.Item(1).ToString() + " ASC"
        ' An empty filter selects every row, and the second argument only sets their order.
        TmpData = m_Data.[Select]("", SortString)
        ' CopyToDataTable builds a new table from the sorted rows and throws
        ' InvalidOperationException if m_Data has no rows.
        m_Data = TmpData.CopyToDataTable
        ' Marks every copied row as unchanged, so the new table starts with no pending row states.
        m_Data.AcceptChanges()
        DataGridView1.DataSource = m_Data
        ' The comparison a.JobNo - b.JobNo is negative, zero or positive and gives ascending job
        ' numbers, which keeps list index N matching m_Data row N for GetHistClass.
        m_JobTabList.Sort(Function(a, b) a.JobNo - b.JobNo)
    End Sub

    '******************************************
    '* ŠÖˆÀ:DelJobTabList
    '* Šª”\:Ší•Ê‚ð‰ðœ
    '* ˆø”:DelJob() As Boolean
    '******************************************
    Private Sub DelJobTabList(ByVal DelJob() As Boolean)
        Dim i As Integer
        ' Runs from the last index down, so each RemoveAt leaves the indexes not yet visited
        ' unchanged; index i of DelJob refers to entry i of m_JobTabList.
        For i = DelJob.Length - 1 To 0 Step -1
            If DelJob(i) = True Then
                m_JobTabList.RemoveAt(i)
            End If
        Next
    End Sub

    '******************************************
    '* ŠÖˆÀ:AddJobTabList
    '* Šª”\:ƒŠƒXƒg‚ÉJobNo‚ð’Ç‰Á
    '* ˆø”:JobNo(string)
    '******************************************
    Private Sub AddJobTabList(ByVal JobNo As String)
        Dim Jbno As New JOBNO_TAB()
        ' Integer.Parse throws if JobNo is not a plain integer string.
        Jbno.JobNo = Integer.Parse(JobNo)
        ' TabNo 0 means no tab yet: GetHistClass only searches for TabIndex + 1, which is at least
        ' 1, so this entry is never matched until its TabNo is set.
        Jbno.TabNo = 0
        m_JobTabList.Add(Jbno)
        ' Re-sorting after each add keeps the list in the same job-number order as m_Data after
        ' JobNoSort.
        m_JobTabList.Sort(Function(a, b) a.JobNo - b.JobNo)
    End Sub

    '******************************************
    '* ŠÖˆÀ:StepCopy
    '* Šª”\:‘I‘ð“à—e‚ÌƒRƒs[
    '* ˆø”:CutFlg as Boolean
    '*       True:Ø‚èŽæ‚èA
    '******************************************
    Private Sub StepCopy(ByVal CutFlg As Boolean)
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView
        Dim Hist As ClsStepHist = Nothing
        Dim retc As Boolean

        ' Each tab page is expected to hold its step grid as its first control.
        Dgv = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)

        ' Without a history object for the tab, nothing is copied and the grid is left as it was.
        retc = GetHistClass(TabIndex, Hist)
        If retc = False Then
            Exit Sub
        End If

        m_CjobComm.BeginCntlUpdate(TabControl1.TabPages(TabIndex))

        Dgv.SuspendLayout()
        Try

            ' The flag stays True for the whole save and is cleared in Finally even when SaveStep
            ' throws.
            m_SelChgRest = True
            m_CopyProc.CornMark = m_Ccorn
            m_CopyProc.SaveStep(Me, Dgv, Hist, CutFlg)                 'ŽÀ—á32-a

            ' Only a cut changes the grid, so only a cut marks the tab as edited; a plain copy
            ' leaves the caption alone.
            If CutFlg = True Then
                ' IndexOf returns 0 only when the caption already starts with "* ", so the prefix
                ' is never added twice.
                If TabControl1.TabPages(TabIndex).Text.IndexOf("* ") <> 0 Then
                    Dim MsgStr As String = "* " & TabControl1.TabPages(TabIndex).Text
                    TabControl1.TabPages(TabIndex).Text = MsgStr
                End If
            End If

        Catch ex As Exception
            ' On any failure the semaphore held by m_CopyProc is released and the whole form
            ' closes.
            m_CopyProc.ReleaseSem()
            Me.Close()
        Finally
            m_SelChgRest = False
        End Try
        Dgv.ResumeLayout()

        m_CjobComm.EndCntlUpdate(TabControl1.TabPages(TabIndex))

    End Sub

    '******************************************
    '* ŠÖˆÀ:GetHistClass
    '* Šª”\:Tab‚É‚‚«‚½ClsStepHistƒNƒ‰ƒX‚ðŽæ“¾
    '* ˆø”:TabIndex as Integer
    '*     ClsStepHist as Class(Hist)
    '******************************************
    Private Function GetHistClass(ByVal TabIndex As Integer, ByRef Hist As ClsStepHist) As Boolean
        Dim i As Integer
        Dim JobNo As Integer
        '“Z‚–ÚŽˆøŽq‚ðŽg—p‚µ‚½JobNO‚Ì’Šo
        i = m_JobTabList.FindIndex(Function(n) n.TabNo = TabIndex + 1)
        ' The list index is used directly as a row index into m_Data, which holds only while both
        ' are kept in the same job-number order by JobNoSort and AddJobTabList.
        JobNo = Integer.Parse(CStr(m_Data.Rows(i).Item(1)))

        '“Z‚–ÚŽˆøŽq‚ðŽg—p‚µ‚½‘Ho—ñ”Ô†‚Ì’Šo
        i = m_StepHist.FindIndex(Function(n) n.JobNo = JobNo)
        ' Returns False, with Hist unchanged, when no history exists for that job number.
        If i < 0 Then
            Return False
        End If

        Hist = m_StepHist(i).Chist

        Return True
    End Function

    '******************************************
    '* ŠÖˆÀ:StepDelete
    '* Šª”\:‘I‘ð“à—e‚Ìíœˆ—
    '* ˆø”:
    '******************************************
    Private Sub StepDelete(Optional ByVal HistoryUpDate As Boolean = True)
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView
        Dim pos As Integer
        Dim SlctPos As Integer = -1
        Dim Hist As ClsStepHist = Nothing
        Dim b As Boolean
        Dim rtc As Boolean
        Dim StepRowSel() As Boolean
        Dim Cloneitem As DataGridViewRow

        Dgv = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)
        ' Only rows before the JOB_END row can be deleted; the JOB_END row and the point rows
        ' after it are never touched here.
        pos = GetJobEndPos(Dgv)

        rtc = GetHistClass(TabIndex, Hist)
        If rtc = False Then
            Exit Sub
        End If
        ' Passing False skips Hist.VerUpdate, so the deleted rows are recorded without that call.
        If HistoryUpDate = True Then
            Hist.VerUpdate()
        End If

        '(1)‘I‘ð‚³‚ê‚Ä‚¢‚és‚ðŽæ‚èo‚·
        '‘I‘ð‚³‚ê‚Ä‚¢‚éstrue‚Å‚»‚¤‚Å‚È‚¢s‚Ífalse‚Ì”z—ñ‚ð•K—v•ª‚¾‚¯Œ³‚É‚Â‚­‚é
        ReDim StepRowSel(pos - 1)
        For i As Integer = 1 To pos - 1
            StepRowSel(i) = False
            If Dgv.Rows.Item(i).Selected = False Then
                Continue For
            End If
            StepRowSel(i) = True
            ' Keeps the first selected row, which is later passed to ChgStepNo.
            If SlctPos = -1 Then
                SlctPos = i
            End If
        Next

        '(2)s‚ðŽæ‚èœ‚­ŽOA‘O‚ÌƒXƒeƒbƒv‚ÉˆÚ“®‚·‚é(Hist—pƒf[ƒ^ì¬‚à“¯Žž‚Éoe)
        m_SelChgRest = True
        b = False
        ' Works from the bottom up, so each index stored with SetHistory equals the row's position
        ' at the moment it is removed, and rows above it keep their indexes; in the example, row 4
        ' goes first, then row 2.
        For i As Integer = pos - 1 To 1 Step -1
            If StepRowSel(i) = True Then
                ' DataGridViewRow.Clone copies the row's structure and style but not its cell
                ' values, so the values are copied across one by one below.
                Cloneitem = CType(Dgv.Rows.Item(i).Clone, DataGridViewRow)
                For iii As Integer = 0 To Dgv.ColumnCount - 1
                    Cloneitem.Cells.Item(iii).Value = Dgv.Rows.Item(i).Cells.Item(iii).Value
                Next
                Hist.SetHistory(i, Cloneitem, ClsStepHist.KIND.DELETE, Nothing)
                Dgv.Rows.RemoveAt(i)
                b = True
            End If
        Next

        ' The marks are rebuilt only when at least one row was removed.
        If b = True Then
            m_Ccorn.Create(Dgv)
            m_Ccorn.Visible(Dgv)
        End If

        m_SelChgRest = False

        ' The caption is marked even when no row was selected.
        If TabControl1.TabPages(TabIndex).Text.IndexOf("* ") <> 0 Then
            Dim MsgStr As String = "* " & TabControl1.TabPages(TabIndex).Text
            TabControl1.TabPages(TabIndex).Text = MsgStr
        End If

        ChgStepNo(SlctPos, Dgv)
    End Sub

    '******************************************
    '* ŠÖˆÀ:ChkStepOpe
    '* Šª”\:‘I‘ðs‚Ìî•ñˆ—ŒÀŒÀ‚Ì“o˜^
    '* ˆø”:Dgv as DataGridView
    '*     MultiSel as Boolean  True:•¡”s‘ÎÛ
    '*                          False:1sÝ¸Ý’èÏÝ‚Ý‚Ì•”•ª‚Ì‚Ýˆ—
    '*     PointSel as Boolean  True:ÝÆÝ¸‚Ìî•ñ‚Í‚·‚×‚Ä
    '*                          False:ÝÆÝ¸‚‚Æ‚Édisable
    '*     ArcSepara as Boolean False:‰~ˆÊ’uA‰~Œa‚Í•ÏX‰Â”\
    '* ‹L‘
    '* 10/08/05 ‰~¼“®ìƒGƒu‚Ì‘I‘ð“a•ª—£‘Ùo
    '******************************************
    Private Function ChkStepOpe(ByVal Dgv As DataGridView, ByVal MultiSel As Boolean, ByVal PointSel As Boolean, Optional ByVal ArcSeparat As Boolean = False) As Boolean
        Dim OpeFlg As Boolean = True
        Dim OpeErrMsg As String = ""
        Dim JobEndPos As Integer

        JobEndPos = GetJobEndPos(Dgv)

        '‘I‘ðs‚Å‚Ìio—Í‹Ö~@„ŠJn‚ÆI—¹‚Ìs‚ª‚Å‚à‚Á‚Ä‚é½‚Ác@
        '‘I‘ðs‚ÉháŠJn,áI—¹‚Ìs‚ð‚ã‚ñ‚Å‚¢‚é½‚Ác
        For Each slcRow As DataGridViewRow In Dgv.SelectedRows
            ' In multi-row mode, selecting the JOB_END row itself blocks the operation.
            If MultiSel = True Then
                If slcRow.Index = JobEndPos Then
                    OpeFlg = False
                    Exit For
                End If
            End If
            ' With PointSel False, selecting any point row after JOB_END blocks the operation.
            If PointSel = False And slcRow.Index > JobEndPos Then    'ÝÆÝ¸‚Ìio—Í‹Ö~
                OpeFlg = False
                Exit For
            End If
        Next

        If OpeFlg = False Then
            ' The warning text depends on the mode: FJ_Main_68 for multi-row and FJ_Main_70
            ' otherwise.
            If MultiSel = True Then
                OpeErrMsg = ClsResource.Instance.GetString("FJ_Main_68")
            Else
                OpeErrMsg = ClsResource.Instance.GetString("FJ_Main_70")
            End If
            MessageBox.Show(OpeErrMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return OpeFlg
        End If

        'ÝÆÝ¸‚©‚çŠJn(½2,85,13,93)‚Ի߰“ž—Í‚Ìs‚ª‚·‚®‚ÉÝÆÝ¸(57,2)‚ð‚¢‚È‚¢½0,84,12,94‚Å‚ª‚Á‚Ä‚é½
        'Ýî•ñ‚Vê‚O ÝÆÝ¸‚»‚Ì‘O‚Ì‚P‚s“Ç‚Þ
        Dim prevEdTypno() As Integer = {CMD_ARC2_1, CMD_ARC2_2, CMD_EX_ARC2_1, CMD_EX_ARC2_2}
        Dim arcedTypno() As Integer = {CMD_ARC3_1, CMD_ARC3_2, CMD_EX_ARC3_1, CMD_EX_ARC3_2}
        Dim s() As String
        Dim s2() As String
        Dim row As Integer
        Dim ii As Integer
        'Ý¸Ý‚Ì”»’è
        For row = 1 To Dgv.Rows.Count - 1
            'ÝÆÝ¸À10298
            s = Split(Dgv.Rows.Item(row).Cells(0).Value, ",")
            ' The scan stops at the first JOB_END row, so only step rows are checked for pairs.
            If s(0) = JOB_END Then
                Exit For
            End If
            '‘I‘ð‚³‚ê‚Ä‚¢‚éêŠ
            If Dgv.Rows.Item(row).Selected = False Then
                Continue For
            End If
            If MultiSel = True Then
                For ii = 0 To prevEdTypno.Length - 1
                    ' With a first-half command at row 5, the check passes only if row 6 is also
                    ' selected and its command is the matching second half; selecting row 5 alone
                    ' fails.
                    If s(0) = prevEdTypno(ii) Then
                        '“Áˆ—@Proc->ste’Ç‰Á
                        If Dgv.Rows.Item(row + 1).Selected = False Then
                            OpeFlg = False
                        Else
                            s2 = Split(Dgv.Rows.Item(row + 1).Cells(0).Value, ",")
                            If s2(0) <> arcedTypno(ii) Then
                                OpeFlg = False
                            End If
                        End If
                    End If
                Next
                For ii = 0 To arcedTypno.Length - 1
                    ' This is the mirror check: a second-half command needs the row above it
                    ' selected and holding the matching first half.
                    If s(0) = arcedTypno(ii) Then
                        'Áˆ—@0900,0Ô†‚Ü‚Å‘I‘ð‚³‚ê‚Ä‚¢‚È‚¯‚ê‚Î‚ÈŽç‚È‚¢
                        If Dgv.Rows.Item(row - 1).Selected = False Then
                            OpeFlg = False
                        Else
                            s2 = Split(Dgv.Rows.Item(row - 1).Cells(0).Value, ",")
                            If s2(0) <> prevEdTypno(ii) Then
                                OpeFlg = False
                            End If
                        End If
                    End If
                Next
            End If
            ' Stops at the first broken pair.
            If OpeFlg = False Then
                Exit For
            End If
        Next
        ' ArcSeparat True lets a pair be split in multi-row mode, but only the pair check is
        ' waived; the JOB_END and point-row checks above still apply.
        If OpeFlg = False And MultiSel Then
            If ArcSeparat = True Then
                OpeFlg = True
            End If
        End If
        If OpeFlg = False Then
            If MultiSel = True Then
                OpeErrMsg = ClsResource.Instance.GetString("FJ_Main_69")
            Else
                OpeErrMsg = ClsResource.Instance.GetString("FJ_Main_70")
            End If
            MessageBox.Show(OpeErrMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return OpeFlg
        End If

        Return OpeFlg

    End Function

    '******************************************
    '* ŠÖˆÀ:GetJobEndPos
    '* Šª”\:Jobæ““ü—Í‚Ìs”Ô†‚ÌŽæ“¾(ÝÆÝ¸=57/0)
    '* ˆø”:Dgv as DataGridView
    '******************************************
    Public Function GetJobEndPos(ByVal Dgv As DataGridView) As Integer
        Dim s() As String
        'ÝÆÝ¸‚Ìs”Ô†‚ðŽæ“¾
        For r As Integer = Dgv.Rows.Count - 1 To 0 Step -1
            s = Split(Dgv.Rows.Item(r).Cells(0).Value, ",")
            If s(0) = JOB_END Then
                Return r
            End If
        Next
        Return -1
    End Function

    '******************************************
    '* ŠÖˆÀ:Paste
    '* Šª”\:s‚Ì“\‚è•t‚¯ˆ—
    '* ˆø”:Dgv as DataGridView
    '******************************************
    Private Sub Paste(ByRef Dgv As DataGridView)
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Hist As ClsStepHist = Nothing
        Dim retc As Boolean

        retc = GetHistClass(TabIndex, Hist)
        If retc = False Then
            Exit Sub
        End If

        ' Same sequence as StepCopy, but here a failure only releases the semaphore and the form
        ' stays open.
        m_CjobComm.BeginCntlUpdate(TabControl1.TabPages(TabIndex))

        Dgv.SuspendLayout()
        Try
            m_CopyProc.CornMark = m_Ccorn
            m_CopyProc.CopyStep(Me, Dgv, Hist)

            ' After a paste the caption is marked as edited, unless it already starts with "* ".
            If TabControl1.TabPages(TabIndex).Text.IndexOf("* ") <> 0 Then
                Dim MsgStr As String = "* " & TabControl1.TabPages(TabIndex).Text
                TabControl1.TabPages(TabIndex).Text = MsgStr
            End If
        Catch ex As Exception
            m_CopyProc.ReleaseSem()
        End Try
        Dgv.ResumeLayout()

        m_CjobComm.EndCntlUpdate(TabControl1.TabPages(TabIndex))

    End Sub

    '******************************************
    '* ŠÖˆÀ:ReversPaste
    '* Šª”\:s‚Ì“\‚è•t‚¯ˆ—
    '* ˆø”:Dgv as DataGridView
    '******************************************
    Private Sub ReversPaste(ByRef Dgv As DataGridView)
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim SrcRow As Integer
        Dim CopyRow As Integer

        SrcRow = Dgv.CurrentCell.RowIndex
        CopyRow = SrcRow


    End Sub

    '******************************************
    '* ŠÖˆÀ:UndoProc
    '* Šª”\:Undo‚µ‚½ƒf[ƒ^‚·‚×‚Ä‚ð–ß‚·ˆ—
    '* ˆø”:
    '******************************************
    Private Sub UndoProc()
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)
        Dim Hist As ClsStepHist = Nothing
        Dim GetRc As Boolean
        Dim StepRowNo As Integer = 0
        Dim UndoType As Integer = 0
        Dim StepData As DataGridViewRow = Nothing


        GetRc = GetHistClass(TabIndex, Hist)
        If GetRc = False Then
            Exit Sub
        End If

        'Undo”»’è
        GetRc = Hist.SetUndo()
        If GetRc = False Then
            Exit Sub
        End If

        m_SelChgRest = True
        Do
            ' Entries are read one at a time until GetUndoData returns False, and each one is
            ' applied as the inverse of the recorded edit.
            GetRc = Hist.GetUndoData(StepRowNo, StepData, UndoType)
            If GetRc = False Then
                Exit Do
            End If


            'æ‚Éæ“ªs‚Ì’²®‚ðs‚¤
            Select Case UndoType

                Case ClsStepHist.KIND.DELETE 'íœ
                    ' A recorded delete is undone by inserting a new row at the stored index and
                    ' copying in the stored cell values.
                    Dgv.Rows.Insert(StepRowNo)
                    ' Column 1 holds the step number and is right-aligned, the same as in the
                    ' other grid rows.
                    Dgv.Rows.Item(StepRowNo).Cells.Item(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    For i As Integer = 0 To StepData.Cells.Count - 1
                        Dgv.Rows.Item(StepRowNo).Cells.Item(i).Value = StepData.Cells.Item(i).Value
                    Next

                Case ClsStepHist.KIND.INSERT 'ÝÄÞ

                    ' A recorded insert is undone by removing the row at the stored index.
                    Dgv.Rows.RemoveAt(StepRowNo)
                Case ClsStepHist.KIND.CHANGE '•ÏX
                    ' A recorded change is undone by writing the stored row's values back over the
                    ' current row.
                    For i As Integer = 0 To StepData.Cells.Count - 1
                        Dgv.Rows.Item(StepRowNo).Cells.Item(i).Value = StepData.Cells.Item(i).Value
                    Next

            End Select
        Loop Until (GetRc = False)

        '• –l•\Ž¦
        m_Ccorn.Create(Dgv)
        m_Ccorn.Visible(Dgv)

        m_SelChgRest = False

        ' The version step comes after all entries are applied, so SetEditMark then reads the
        ' saved state of the reverted version.
        Hist.VerUnDo()

        SetEditMark(TabIndex, Hist)
        ' Step numbers are renumbered from row 1 and point numbers after JOB_END, because inserts
        ' and removals shift both.
        ChgStepNo(1, Dgv)
        DgvPointStepNo(Dgv)

        SetJobTabCol(Dgv)

    End Sub

    '******************************************
    '* ŠÖˆÀ:RedoProc
    '* Šª”\:RedoƒeƒXƒg
    '* ˆø”:
    '******************************************
    Private Sub RedoProc()
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)
        Dim Hist As ClsStepHist = Nothing
        Dim GetRc As Boolean
        Dim StepRowNo As Integer = 0
        Dim UndoType As Integer = 0
        Dim StepData As DataGridViewRow = Nothing


        GetRc = GetHistClass(TabIndex, Hist)
        If GetRc = False Then
            Exit Sub
        End If

        'Redo”»’è
        If Hist.VerReDo() = False Then
            Return
        End If

        GetRc = Hist.SetRedo
        If GetRc = False Then
            Exit Sub
        End If

        m_SelChgRest = True
        Do
            GetRc = Hist.GetRedoData(StepRowNo, StepData, UndoType)
            If GetRc = False Then
                Exit Do
            End If

            'æ‚Éæ“ªs‚Ì’²®‚ðs‚¤
            Select Case UndoType

                ' Redo repeats each edit in its original sense: a delete removes the row again,
                ' and an insert re-creates it from the stored values.
                Case ClsStepHist.KIND.DELETE 'íœ

                    Dgv.Rows.RemoveAt(StepRowNo)

                Case ClsStepHist.KIND.INSERT 'ÝÄÞ
                    Dgv.Rows.Insert(StepRowNo)
                    Dgv.Rows.Item(StepRowNo).Cells.Item(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    For i As Integer = 0 To StepData.Cells.Count - 1
                        Dgv.Rows.Item(StepRowNo).Cells.Item(i).Value = StepData.Cells.Item(i).Value
                    Next
                Case ClsStepHist.KIND.CHANGE  '•ÏX
                    ' For a change, the stored row's values are copied over the current row.
                    For i As Integer = 0 To StepData.Cells.Count - 1
                        Dgv.Rows.Item(StepRowNo).Cells.Item(i).Value = StepData.Cells.Item(i).Value
                    Next

            End Select
        Loop Until (GetRc = False)


        '• –l•\Ž¦
        m_Ccorn.Create(Dgv)
        m_Ccorn.Visible(Dgv)

        m_SelChgRest = False

        SetEditMark(TabIndex, Hist)
        ChgStepNo(1, Dgv)
        DgvPointStepNo(Dgv)

        SetJobTabCol(Dgv)
    End Sub

    '******************************************
    '* ŠÖˆÀ:SetEditMark
    '* Šª”\:•ÏX‰ÂŠm”F
    '* ˆø”:tabIndex as Integer
    '*   :Chist as ClsStepHist
    '******************************************
    Private Sub SetEditMark(ByVal tabIndex As Integer, ByVal Chist As ClsStepHist)
        Dim str As String = TabControl1.TabPages(tabIndex).Text
        ' The prefix length is 2, so Substring removes exactly "* ": with IsSaved True, "* Job1"
        ' becomes "Job1"; with IsSaved False, "Job1" becomes "* Job1".
        Dim endIndex As Integer = "* ".Length()

        If Chist.IsSaved = True Then
            If str.IndexOf("* ") = 0 Then
                TabControl1.TabPages(tabIndex).Text = str.Substring(endIndex)

            End If
        Else
            If str.IndexOf("* ") <> 0 Then
                TabControl1.TabPages(tabIndex).Text = "* " & str
            End If
        End If
    End Sub

    '******************************************
    '* ŠÖˆÀ:ChgPosition
    '* Šª”\:ˆÚ“®ˆÊ’u‚Ì‹Pœ°Þ½
    '* ˆø”:
    '******************************************
    Private Sub ChgPosition()
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView
        Dim rtn As Boolean
        Dim i As Integer
        Dim DataCnt As Integer
        Dim ChgCnt As Integer = 0
        Dim CmdNo As Integer
        Dim TypeNo As Integer
        Dim PointXyz As ClsSetRbtPosi = New ClsSetRbtPosi()
        Dim pntRtn As Integer
        Dim Hist As ClsStepHist = Nothing
        Dim HistRtn As Boolean
        Dim ChgPosi As Boolean = False
        Dim SrchShiftParam As String = ""

        Dgv = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)

        rtn = ChkSelRow(Dgv, True, True)
        If rtn = False Then
            Exit Sub
        End If

        ' Multi-row checks with point rows forbidden and arc pairs allowed to split, so each
        ' selected step row is handled on its own.
        rtn = ChkStepOpe(Dgv, True, False, True)
        If rtn = False Then
            Exit Sub
        End If

        PointXyz.RbtNo = m_RbtNo
        ' If no history exists for the tab, positions are still changed but nothing is recorded.
        HistRtn = GetHistClass(TabIndex, Hist)

        Dim row As Integer
        Dim cmnt As New ClsPoint()
        cmnt.RbtNo = m_RbtNo
        ' cmnt holds the point rows of the grid, which GetPointRow uses to find the row a step
        ' refers to.
        cmnt.SetPoint(Dgv)
        For row = 1 To Dgv.Rows.Count - 1

            i = row
            GetCmdType(Dgv.Rows.Item(i).Cells(0).Value.ToString, CmdNo, TypeNo)
            If CmdNo = JOB_END Then
                Exit For
            End If
            If Dgv.Rows.Item(i).Selected = False Then
                Continue For
            End If
            ' The return code picks the path: -3 recalculates a search shift, -1 aborts, -2 flags
            ' a warning, -4 sends the value to a point row, 0 means unchanged, and any other value
            ' means the step itself changed.
            DataCnt = PointXyz.SetRbtPosition(CmdNo, TypeNo, Dgv.Rows.Item(i).Cells(4).Value)

            If DataCnt = -3 Then                        '4/29
                Try
                    ' A thrown exception is reported and turned into -1, which ends the whole
                    ' method below.
                    DataCnt = SrchShiftProc(TypeNo, Dgv.Rows.Item(i).Cells(4).Value, SrchShiftParam)
                Catch ex As Exception
                    DataCnt = -1
                    Dim MsgWk As String = ex.Message & vbCrLf
                    MsgWk = MsgWk & "(" & m_CjobComm.GetExceptStr(ex.StackTrace) & ")"
                    MessageBox.Show(MsgWk, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

            ' Returning here leaves the rows changed so far in place, but the caption and marks
            ' are not updated.
            If DataCnt = -1 Then
                Return
            End If
            If DataCnt = -2 Then
                ChgPosi = True
            Else
                If DataCnt = -4 Then
                    'ˆÚ“®æ‚ªÝÆÝ¸‚Ì‚Æ‚«
                    pntRtn = GetPointRow(cmnt, Dgv, CmdNo, TypeNo, i)
                    If pntRtn < 0 Then
                        Continue For
                    End If
                    DataCnt = PointXyz.SetRbtPosition(POINT_NO, 0, Dgv.Rows.Item(pntRtn).Cells(4).Value)
                    If DataCnt <> 1 Then
                        Continue For
                    End If
                    ' From here on, i refers to the point row, so the cell updates and history
                    ' below apply to that row rather than to the step row.
                    i = pntRtn
                End If

                If DataCnt <> 0 Then
                    ' VerUpdate runs only before the first change, so every row changed by one
                    ' call shares a single history version; for example, three changed rows give
                    ' one VerUpdate and three CHANGE entries.
                    If ChgCnt = 0 And HistRtn = True Then
                        Hist.VerUpdate()
                    End If
                    ' The row is captured before it is overwritten, so the history holds both the
                    ' old row and the new one.
                    Dim PredRow As DataGridViewRow = GetRowData(Dgv, i)
                    Dgv.Rows.Item(i).Cells(2).Value = PointXyz.GetCmdName
                    Dgv.Rows.Item(i).Cells(3).Value = PointXyz.GetTypeName
                    ' CmdNo still belongs to the step row even after i was moved to a point row;
                    ' the text built by SrchShiftProc is used only for SEARCH_SHIFT commands.
                    If CmdNo <> SEARCH_SHIFT Then
                        Dgv.Rows.Item(i).Cells(4).Value = PointXyz.GetParam
                    Else
                        Dgv.Rows.Item(i).Cells(4).Value = SrchShiftParam
                    End If

                    SetParamSeq(Dgv.Rows(i))  '/* ƒpƒ‰ƒ[ƒ^––”ö»? */

                    If HistRtn = True Then
                        Hist.SetHistory(i, PredRow, ClsStepHist.KIND.CHANGE, GetRowData(Dgv, i))
                    End If
                    ChgCnt += 1

                End If
            End If
        Next row

        If ChgCnt <> 0 Then
            If TabControl1.TabPages(TabIndex).Text.IndexOf("* ") <> 0 Then
                Dim MsgStr As String = "* " & TabControl1.TabPages(TabIndex).Text
                TabControl1.TabPages(TabIndex).Text = MsgStr
            End If
            m_Ccorn.Create(Dgv)
            m_Ccorn.Visible(Dgv)
        End If

        ' The -2 warning is shown once at the end, however many rows returned it.
        If ChgPosi = True Then
            Dim Msg As String = ClsResource.Instance.GetString("FJ_Main_73")
            MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    '******************************************
    '* ŠÖˆÀ:SrchShiftProc
    '* Šª”\:ŒŸœˆÚ“®ˆÊ’uM†‚Ì”­¶ˆ—
    '* ˆø”:@TypeNo As Integer(Ž¿–â‘¤do—ÍƒpƒƒTƒCƒY”Ô†)
    '*     @CmdParam As String(Ž¿–â‘¤äxŒÝ—)
    '*      NewCmdParam As String(Ù°À°NÖ½ÂÄ)
    '******************************************
    Private Function SrchShiftProc(ByVal TypeNo As Integer, ByVal CmdParam As String, ByRef NewCmdParam As String) As Integer
        Dim AddInfo As ClsJobDefine = ClsJobDefine.Instance
        Dim CInfo As New ClsJobDefine.CMD_INFO
        Dim rtn As Boolean
        Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
        Dim SearchShift As ClsSearchShift = Nothing             'ŒŸœˆÚ“®j’…
        Dim Position(2) As Double                               '°½Þæ“ª‚ÌÊß¼®İ
        Dim DcsParamPos() As Integer
        Dim TrsBcd As Integer

        ' Loads the field layout (DInfo) of the SEARCH_SHIFT command for this type; each later
        ' write looks up a field's width and token position in it.
        rtn = AddInfo.GetDefineSem(SEARCH_SHIFT, TypeNo, CInfo, DInfo)
        If rtn = False Then
            Return -1
        End If

        SearchShift = New ClsSearchShift()

        ' Fills Position with three values, which replace the fields listed in InitPosi.
        rtn = SearchShift.GetSrchShiftDir(Position)
        If (rtn = False) Then
            Return -1
        End If

        DcsParamPos = Nothing
        Dim dBuf(2), dSns(5) As Double
        SetSrchParam(TypeNo, CmdParam, DInfo, DcsParamPos)
        ' SetSrchParam leaves the array as Nothing when this type has no parameter positions.
        If DcsParamPos Is Nothing Then
            MessageBox.Show("SetSrchParam() Error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' Fills dBuf with three values, dSns with six, and TrsBcd with an integer bit field.
        rtn = SearchShift.SrcShiftExec(m_RbtNo, TypeNo, DcsParamPos, Position, dBuf, TrsBcd, dSns)
        If (rtn = False) Then
            Return -1
        End If

        Dim InitPosi() As Integer = New Integer(2) {-1, -1, -1}
        Dim FirPosi(2) As Integer
        Dim dSnsPosi(5) As Integer
        Dim Sens As Integer
        ' These calls fill the DInfo indexes that the new values go into: InitPosi, FirPosi, Sens
        ' and dSnsPosi.
        SearchShift.SetSrchDirPosi(TypeNo, InitPosi)
        rtn = SearchShift.SetSrchPosi(TypeNo, FirPosi, Sens, dSnsPosi)
        If (rtn = False) Then
            MessageBox.Show("SetSrchPosi() Error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim wkstr As String = ""
        Dim wkint As Integer
        Dim idx As Integer
        ' The parameter text is split into space-separated tokens, selected tokens are replaced,
        ' and the tokens are then joined again.
        Dim CmdParamsplit() As String = Split(CmdParam, " ")
        For idx = 0 To 2
            wkstr = m_CjobComm.FormatVal(DInfo(InitPosi(idx)).Len, Position(idx))
            ' GetItemPos turns a DInfo index into a token index; a negative result means the field
            ' has no token, so that value is skipped.
            wkint = GetItemPos(InitPosi(idx), DInfo, 1)
            If wkint < 0 Then
                Continue For
            End If
            CmdParamsplit(wkint) = wkstr
        Next
        For idx = 0 To 2
            wkstr = m_CjobComm.FormatVal(DInfo(FirPosi(idx)).Len, dBuf(idx))
            wkint = GetItemPos(FirPosi(idx), DInfo, 1)
            If wkint < 0 Then
                Continue For
            End If
            CmdParamsplit(wkint) = wkstr
        Next idx

        Dim ToText As New ClsToText()
        ' TrsBcd is written in base 2, so 5 becomes "101", which DegitAlign then fits to the width
        ' of the Sens field.
        wkstr = Convert.ToString(TrsBcd, 2)
        wkstr = ToText.DegitAlign(wkstr, DInfo(Sens).Len)
        wkint = GetItemPos(Sens, DInfo, 1)
        If wkint >= 0 Then
            CmdParamsplit(wkint) = wkstr
        End If
        For idx = 0 To 5
            wkstr = m_CjobComm.FormatVal(DInfo(dSnsPosi(idx)).Len, dSns(idx))
            wkint = GetItemPos(dSnsPosi(idx), DInfo, 1)
            If wkint < 0 Then
                Continue For
            End If
            CmdParamsplit(wkint) = wkstr
        Next idx

        NewCmdParam = String.Join(" ", CmdParamsplit)

        ' Returns 1 when the new text differs from the old and 0 when it is the same, so
        ' ChgPosition records history only when something changed.
        If CmdParam <> NewCmdParam Then
            Return 1
        End If

        Return 0

    End Function

    '******************************************
    '* ŠÖˆÀ:SetSrchParam
    '* ˆø”:TypeNo as Integer
    '*     CmdParam as String
    '*     DataInfo as List(Of ClsJobDefine.DATA_INFO)
    '*     Param() as Integer ByRef(•Ô)
    '******************************************
    Private Sub SetSrchParam(ByVal TypeNo As Integer, ByVal CmdParam As String, ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO), ByRef Param() As Integer)
        Dim SrchShift As New ClsSearchShift()
        Dim SrchParamPosi() As Integer = Nothing
        Dim idx As Integer
        Dim datapos As Integer

        SrchParamPosi = SrchShift.SetSrchParamPosi(TypeNo)
        ' Param is left unassigned here, so the caller sees Nothing and reports an error.
        If SrchParamPosi Is Nothing Then
            Return
        End If

        ' One slot per parameter position; a slot whose field has no token stays 0.
        ReDim Param(SrchParamPosi.Length - 1)
        Dim CmdParamSplit() As String = Split(CmdParam, " ")
        For idx = 0 To SrchParamPosi.Length - 1
            datapos = GetItemPos(SrchParamPosi(idx), DataInfo, 1)
            If datapos < 0 Then
                Continue For
            End If
            ' Integer.Parse throws if the token is not a plain integer.
            Param(idx) = Integer.Parse(CmdParamSplit(datapos))
        Next
    End Sub

    '******************************************
    '* ŠÖˆÀ:GetPointRow
    '* Šª”\:ÝÆÝ¸ˆÊ’u‚Ìs”Ô†‚ðŽæ“¾
    '* ˆø”:CPoint as ClsPoint
    '*     Dgv as DataGridView
    '*     CmdNo as Integer
    '*     TypeNo as Integer
    '*     Row as Integer
    '******************************************
    Private Function GetPointRow(ByVal CPoint As ClsPoint, ByVal Dgv As DataGridView, ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Row As Integer) As Integer
        Dim CInfo As New ClsJobDefine.CMD_INFO
        Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
        Dim rtc As Boolean
        Dim GetPoint As Integer

        GetPoint = -1

        ' A missing definition gives -1, which ChgPosition treats as "skip this row".
        rtc = m_JobDefine.GetDefineSem(CmdNo, TypeNo, CInfo, DInfo)
        If rtc = False Then
            Return GetPoint
        End If

        Dim s() As String
        s = Split(Dgv.Rows.Item(Row).Cells(4).Value.ToString(), " ")
        Dim m_pos As New ClsDataInfo
        Dim posNo As Integer
        ' Finds the first field of type "UN_P", which holds the point number; that field's index
        ' is then turned into a token position in column 4.
        posNo = DInfo.FindIndex(Function(n) n.Dtype = "UN_P")
        posNo = m_pos.GetItemPos(posNo, DInfo)
        If posNo < 0 Then
            Return GetPoint
        End If
        Dim idx As Integer
        idx = Integer.Parse(s(posNo))
        ' The point number must be one that ChkPoint accepts before its row is looked up.
        rtc = CPoint.ChkPoint(idx)
        If rtc = False Then
            Return GetPoint
        End If

        GetPoint = CPoint.GetPointRow(idx)
        Return GetPoint
    End Function

    '******************************************
    '* ŠÖˆÀ:DeletePoint
    '* Šª”\:ÝÆÝ¸‚Í–¢Žg—p‚ÌÝÆÝ¸ˆÊ’uÝÆÝ¸‚Ìíœ
    '* ˆø”
    '******************************************
    Private Sub DeletePoint()
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)
        Dim JobEndPos As Integer
        Dim cmnt As ClsPoint = New ClsPoint()
        Dim UseFlg() As Boolean
        Dim EnableDel As Boolean
        Dim Hist As ClsStepHist = Nothing
        Dim GetRc As Boolean
        Dim Cloneitem As DataGridViewRow

        JobEndPos = GetJobEndPos(Dgv)

        ' Collects which point rows are referenced by steps, which IsCmdUse reports per row.
        cmnt.SetCmdPoint(Dgv)

        ReDim UseFlg(Dgv.Rows.Count - 1)
        m_CjobComm.ArrayClear(True, UseFlg)
        EnableDel = False

        For row As Integer = JobEndPos + 1 To Dgv.Rows.Count - 1
            If Dgv.Rows.Item(row).Selected = False Then
                Continue For
            End If
            ' Only selected point rows are tested, and a row that no step uses is marked for
            ' deletion.
            UseFlg(row) = cmnt.IsCmdUse(row)
            If UseFlg(row) = False Then
                EnableDel = True
            End If
        Next
        ' When no selected point row is unused, the method returns before any history version is
        ' started.
        If EnableDel = False Then
            Return
        End If

        Hist = Nothing
        GetRc = GetHistClass(TabIndex, Hist)
        If GetRc = False Then
            Exit Sub
        End If

        Hist.VerUpdate()

        ' All deletions are recorded first, bottom up, while every index is still the original
        ' one.
        For i As Integer = Dgv.Rows.Count - 1 To JobEndPos + 1 Step -1
            If UseFlg(i) = True Then
                Continue For
            End If
            Cloneitem = CType(Dgv.Rows.Item(i).Clone, DataGridViewRow)
            For iii As Integer = 0 To Dgv.ColumnCount - 1
                Cloneitem.Cells.Item(iii).Value = Dgv.Rows.Item(i).Cells.Item(iii).Value
            Next
            Hist.SetHistory(i, Cloneitem, ClsStepHist.KIND.DELETE, Nothing)
        Next

        ' Rows are removed bottom up in a second pass, so each recorded index matches the row's
        ' position when it is removed.
        For r As Integer = Dgv.Rows.Count - 1 To JobEndPos + 1 Step -1
            If UseFlg(r) = True Then
                Continue For
            End If
            Dgv.Rows.RemoveAt(r)
        Next

        ' The remaining point rows are renumbered so their numbers stay consecutive after the
        ' gaps.
        DgvPointStepNo(Dgv)

        If TabControl1.TabPages(TabIndex).Text.IndexOf("* ") <> 0 Then
            Dim MsgStr As String = "* " & TabControl1.TabPages(TabIndex).Text
            TabControl1.TabPages(TabIndex).Text = MsgStr
        End If
    End Sub

    '******************************************
    '* ŠÖˆÀ:DgvPointStepNo
    '* ˆø”:Dgv as DataGridView
    '******************************************
    Private Sub DgvPointStepNo(ByRef Dgv As DataGridView)
        Dim JobEndPos As Integer = GetJobEndPos(Dgv)
        Dim StepNo As Integer = 1
        ' Point rows are numbered from 1 starting just after JOB_END: with JOB_END at row 10 and
        ' rows 11 to 13, they get 1, 2 and 3.
        For i As Integer = JobEndPos + 1 To Dgv.Rows.Count - 1
            Dgv.Rows.Item(i).Cells(1).Value = StepNo.ToString()
            StepNo += 1
        Next
    End Sub

    '******************************************
    '* ŠÖˆÀ:RowUpDown
    '* ˆø”:UpFlg as Boolean
    '******************************************
    Public Function RowUpDown(ByVal UpFlg As Boolean) As Boolean
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)
        Dim CurRow As Integer = Dgv.CurrentCell.RowIndex
        Dim Direct As Integer
        Dim CmdNo As Integer
        Dim TypeNo As Integer

        ' Row 0 is never a target, so moving up from row 1 is refused.
        If UpFlg And CurRow = 1 Then
            Return False
        End If
        If Not UpFlg And CurRow = Dgv.Rows.Count - 1 Then
            Return False
        End If

        Direct = 1
        If UpFlg Then
            Direct = -1
        End If

        ' Reads the command of the neighbouring row to see whether the move would land on the
        ' JOB_END row.
        GetCmdType(Dgv.Rows.Item(CurRow + Direct).Cells(0).Value.ToString(), CmdNo, TypeNo)
        If Not UpFlg Then
            ' Moving down is refused when the next row is JOB_END and it is the last row, so there
            ' is nothing beyond it to jump to.
            If CmdNo = JOB_END And Dgv.Rows.Count - 1 = CurRow + 1 Then
                Return False
            End If
        End If

        If CmdNo = JOB_END Then
            ' The JOB_END row is skipped by moving two rows: with JOB_END at row 6, moving down
            ' from row 5 lands on row 7, and moving up from row 7 lands on row 5.
            Dgv.CurrentCell = Dgv.Rows.Item(CurRow + Direct * 2).Cells(1)
        Else
            Dgv.CurrentCell = Dgv.Rows.Item(CurRow + Direct).Cells(1)
        End If
        Return True
    End Function

    '******************************************
    '* ŠÖˆÀ:GetCmdType
    '* ˆø”:CmdTypeNo as String
    '*     CmdNo as Integer ByRef
    '*     TypeNo as Integer ByRef
    '******************************************
    Public Sub GetCmdType(ByVal CmdTypeNo As String, ByRef CmdNo As Integer, ByRef TypeNo As Integer)
        ' The text must contain at least one comma, and both parts must convert with CInt, or an
        ' exception is thrown.
        Dim s() As String = Split(CmdTypeNo, ",")
        CmdNo = CInt(s(0))
        TypeNo = CInt(s(1))
    End Sub

    '******************************************
    '* ŠÖˆÀ:GetCmdParam
    '* ˆø”:CmdTypeNo as String ByRef
    '*     Param as String ByRef
    '*     StepNo as String ByRef
    '******************************************
    Public Sub GetCmdParam(ByRef CmdTypeNo As String, ByRef Param As String, ByRef StepNo As String)
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(TabIndex).Controls(0), DataGridView)
        Dim CurRow As Integer = Dgv.CurrentCell.RowIndex
        ' Returns the current row's "command,type" text, its parameter text from column 4, and its
        ' step number from column 1.
        CmdTypeNo = Dgv.Rows.Item(CurRow).Cells(0).Value.ToString()
        Param = Dgv.Rows.Item(CurRow).Cells(4).Value.ToString()
        StepNo = Dgv.Rows.Item(CurRow).Cells(1).Value.ToString()
    End Sub

End Class
