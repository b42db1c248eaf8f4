Imports System.IO
Imports System.Windows.Forms
Imports Bridavel
Imports Xunit

''' <summary>
''' The job editor's job management (new, copy, rename, delete), teach-point edits, the step filter and the
''' header edit, driven through the editor's menus with their dialogs answered; from the launcher, the job
''' backup history and the feature settings. Needs a display (xvfb-run) and MONO_IOMAP=all.
''' </summary>
<Collection("Bridavel")>
Public Class JobEditTests

    ''' <summary>
    ''' Header line of job 1 for the text import. Its Axis field MRS------- gives the robot axes
    ''' plus R and S. That is why the points in STEPS carry values for R and S and --- from T on,
    ''' and why the header test expects MRST------ once T is added.
    ''' </summary>
    Private Const HEADER As String = "Job,1,[JOB1],World,1,Tool,1,Area,0,Step,4,2024-01-01,12:00,Axis,MRS-------,System,W,G-STD"
    ''' <summary>
    ''' Four command lines (moves to P 1 and P 2, a 1.5 s wait, the end) and then the two points. In
    ''' the editor grid, row 0 is the header, rows 1 to 4 are these steps and the last two rows are
    ''' P 1 and P 2, so the tests find P 1 at Rows.Count - 2.
    ''' </summary>
    Private Shared ReadOnly STEPS() As String = {
        "MOVE,POINT,V,F2,P,1",
        "MOVE,POINT,V,F2,P,2",
        "WAITTIME,,,1.5,SEC,",
        "ENDJOB,",
        "POINT,,P,1,,,SP,000,X,500.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,10.00,S,20.00,T,---,U,---,V,---,W,---,J,---,K,---,L,---",
        "POINT,,P,2,,,SP,000,X,100.00,Y,200.00,Z,300.00,A,10.00,B,90.00,C,20.00,R,30.00,S,40.00,T,---,U,---,V,---,W,---,J,---,K,---,L,---"}

    ''' <summary>
    ''' Fresh temporary user folder per test, so tests never share jobs; CloseEditor deletes it.
    ''' </summary>
    Private m_Folder As String
    ''' <summary>
    ''' Editor window of robot index 0 handed out by ClsEditorMgr, set by StartEditor or by the
    ''' paste test's own start.
    ''' </summary>
    Private m_Frm As FrmMain

    ''' <summary>
    ''' xUnit makes a new instance for each test, so StartProgram runs before every test in the
    ''' class.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>Job 1 (made by the text job import) in a new user folder, and the editor of robot 1 on it.</summary>
    Private Sub StartEditor()
        ' The GUID in "N" format (32 hex digits, no hyphens) keeps the folder name unique across
        ' tests.
        m_Folder = Path.Combine(Path.GetTempPath(), "bjob2_" & Guid.NewGuid().ToString("N"))
        ' The header and steps go in as one text job; UserJobs later finds it as BD000/J-01.RBT.
        ImportJob(m_Folder, {HEADER}.Concat(STEPS))
        ' EditorStart must return 0 for index 0 on this folder; any other value stops the test
        ' before m_Frm is used.
        Assert.Equal(0, ClsEditorMgr.Instance.EditorStart(0, m_Folder))
        m_Frm = ClsEditorMgr.Instance.EditMain(0)
        ' Lets the new window handle its queued messages, such as filling the job list, before the
        ' test reads its grids.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Called from every Finally, so the editor slot and the folder are freed even when an
    ''' assertion fails; the No answer is armed before Close because closing with unsaved edits
    ''' raises a box.
    ''' </summary>
    Private Sub CloseEditor()
        ' Unsaved edits are not kept.
        Dim NoBox As Timer = Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.No, "MessageBoxForm")
        m_Frm.Close()
        ' Disposing the answer timer after the close stops it from ticking into a box that comes
        ' up later.
        NoBox.Dispose()
        m_Frm.Dispose()
        ' Sets ClsEditorMgr's flag for index 0 back to False after the window is gone, as the
        ' other editor test also does, so the next test's EditorStart(0, ...) starts from the same
        ' state.
        ClsEditorMgr.Instance(0) = False
        ' The recursive delete takes BD000 and the index files with the folder.
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>
    ''' Makes Row the current row and the only selected one. The current cell is moved first because
    ''' that can change the selection, which is then cleared and set to this row alone; the editor's
    ''' menu commands are driven after this.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal Dgv As DataGridView, ByVal Row As Integer)
        Dgv.CurrentCell = Dgv.Rows(Row).Cells(1)
        Dgv.ClearSelection()
        Dgv.Rows(Row).Selected = True
    End Sub

    ''' <summary>
    ''' The editor's job list as "number:name" from cells 1 and 2, in grid order, e.g. "1:JOB1" for
    ''' the imported job.
    ''' </summary>
    Private Function JobNos() As String()
        Return m_Frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value) & ":" & CStr(r.Cells(2).Value)).ToArray()
    End Function

    ''' <summary>
    ''' File names in the user folder's BD000 directory, sorted so the comparison does not depend on
    ''' file system order; job 5 is J-05.RBT.
    ''' </summary>
    Private Function UserJobs() As String()
        Return Directory.GetFiles(Path.Combine(m_Folder, "BD000")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    ''' <summary>
    ''' Grid of the first opened job. Tab 0 remains when every job is closed, and each opened job
    ''' adds a tab whose first control is its step grid; the paste test reads tab 2 the same way.
    ''' </summary>
    Private Function JobGrid() As DataGridView
        Return CType(m_Frm.TabControl1.TabPages(1).Controls(0), DataGridView)
    End Function

    <Fact>
    Public Sub NewCopyRenameAndDeleteChangeTheListAndTheJobFolder()
        StartEditor()
        Try
            ' New-job dialog: number 5, name NEW, first system in the list. The answer is armed
            ' before the menu click so it is in place when the dialog appears.
            Answer(Of FrmNewJobFile)(Sub(f)
                                          f.NumericUpDown1.Value = 5
                                          f.TextBox1.Text = "NEW"
                                          f.ComboBox1.SelectedIndex = 0
                                          f.Button1.PerformClick()
                                      End Sub)
            m_Frm.ToolStripMenuItem_1_1.PerformClick()
            Assert.Equal({"1:JOB1", "5:NEW"}, JobNos())
            ' job 5 copied to 7, then renamed to job 8
            SelectRow(m_Frm.DataGridView1, 1)
            ' Copy dialog on job 5 (row 1): the copy gets number 7 and name COPY, and job 5 stays.
            Answer(Of FrmJobCopy)(Sub(f)
                                      f.NumericUpDown1.Value = 7
                                      f.TextBox1.Text = "COPY"
                                      f.Button1.PerformClick()
                                  End Sub)
            m_Frm.ToolStripMenuItem_1_2.PerformClick()
            Assert.Equal({"1:JOB1", "5:NEW", "7:COPY"}, JobNos())
            ' Row 2 is now job 7. Menu 1_3 uses the same copy dialog but replaces the job, so 7
            ' becomes 8 instead of an added row.
            SelectRow(m_Frm.DataGridView1, 2)
            Answer(Of FrmJobCopy)(Sub(f)
                                      f.NumericUpDown1.Value = 8
                                      f.TextBox1.Text = "RENAMED"
                                      f.Button1.PerformClick()
                                  End Sub)
            m_Frm.ToolStripMenuItem_1_3.PerformClick()
            Assert.Equal({"1:JOB1", "5:NEW", "8:RENAMED"}, JobNos())
            ' List and files agree: the rename removed J-07.RBT and wrote J-08.RBT.
            Assert.Equal({"J-01.RBT", "J-05.RBT", "J-08.RBT"}, UserJobs())
            ' job 1 deleted (confirmed), then the note to save
            SelectRow(m_Frm.DataGridView1, 0)
            ' Delete asks in FrmComFirm and Button2 confirms. The note box comes up during that
            ' click, so its answer is armed inside, before the click.
            Answer(Of FrmComFirm)(Sub(f)
                                      Answer(Of Form)(Sub(m) m.Close(), "MessageBoxForm")
                                      f.Button2.PerformClick()
                                  End Sub)
            m_Frm.ToolStripMenuItem_1_4.PerformClick()
            Assert.Equal({"5:NEW", "8:RENAMED"}, JobNos())
            Assert.Equal({"J-05.RBT", "J-08.RBT"}, UserJobs())
            ' the renamed job opens with its new number and name
            Assert.True(m_Frm.OpenJob(1))
            ' OpenJob takes the list row; with job 1 gone, row 1 is job 8. Its header row shows
            ' the new number and name, so the rename rewrote the job's own header too.
            Assert.StartsWith("Job 8 [RENAMED]", CStr(JobGrid().Rows(0).Cells(1).Value))
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub ChangeCommandToAnExistingPointKeepsThatPoint()
        StartEditor()
        Try
            Assert.True(m_Frm.OpenJob(0))
            ' step 1 (V F2 P 1) changed to P 2, which the job holds
            SelectRow(JobGrid(), 1)
            ' The click returns with FrmEdit still open, so the form is found in OpenForms and
            ' worked directly instead of through Answer.
            m_Frm.ToolStripMenuItem_2_16.PerformClick()
            Dim Edit As FrmEdit = Application.OpenForms.OfType(Of FrmEdit).Single()
            ' The only NumericUpDown in the left panel holds the point number; 2 points the step
            ' at P 2.
            Edit.SplitCon1.Panel1.Controls.OfType(Of NumericUpDown).Single().Value = 2
            Edit.Button2.PerformClick()
            Edit.Close()
            ' Menu 2_1 saves, so ReadJob below sees the change in the file.
            m_Frm.ToolStripMenuItem_2_1.PerformClick()
            Dim Job As ClsJobFile = ReadJob(m_Folder, 1)
            Assert.Equal("MOVE POINT V F2 P 2", Job.GetJobText(0))
            ' Still two points, so the change reused the existing P 2 instead of adding one, and P
            ' 2 keeps its imported values.
            Assert.Equal(2, Job.GetPointCnt)
            Assert.Contains(" X 100.00 Y 200.00 Z 300.00 A 10.00 B 90.00 C 20.00 ", Job.GetPointText(1))
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub WeldSpeedCheckAndNewJobSayWhatTheyFound()
        StartEditor()
        Try
            ' the job has no weld section
            Assert.True(m_Frm.OpenJob(0))
            ' The weld speed check on a job without a weld section lists exactly one row carrying
            ' the message (Single fails on more).
            m_Frm.ToolStripMenuItem_3_3_2.PerformClick()
            Dim Chk As FrmChkWeldSpd = Application.OpenForms.OfType(Of FrmChkWeldSpd).Single()
            Assert.Equal("The job has no weld section.", CStr(Chk.Dgv1.Rows.Cast(Of DataGridViewRow).Single().Cells(1).Value))
            Chk.Close()
            ' new job: no system chosen, then a system and job 1, which is there
            Dim Said As New List(Of String)
            ' Note arms an answer for the next message box: it reads the box's private msgbox_text
            ' field by reflection, records it in Said and closes the box. It is armed before each
            ' click that should raise a box.
            Dim Note = Sub() Answer(Of Form)(Sub(m)
                                                 Said.Add(CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m)))
                                                 m.Close()
                                             End Sub, "MessageBoxForm")
            ' OK with no system selected, then OK with the first system and job number 1, which
            ' exists. Both are refused with a box, so the dialog stays open and is closed by hand.
            Answer(Of FrmNewJobFile)(Sub(f)
                                         f.ComboBox1.SelectedIndex = -1
                                         Note()
                                         f.Button1.PerformClick()
                                         f.ComboBox1.SelectedIndex = 0
                                         f.NumericUpDown1.Value = 1
                                         Note()
                                         f.Button1.PerformClick()
                                         f.Close()
                                     End Sub)
            m_Frm.ToolStripMenuItem_1_1.PerformClick()
            ' The messages must come in the order of the two clicks.
            Assert.Equal({"Select the system.", "The job number is already used."}, Said)
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub NewJobCancelledAfterAWarningLeavesTheProgramRunningThroughACollection()
        StartEditor()
        Try
            ' OK with no system: Mono makes the warning box the dialog's own form; then Cancel
            Dim Dlg As WeakReference = Nothing, Disposed As Boolean
            Answer(Of FrmNewJobFile)(Sub(f)
                                         Dlg = New WeakReference(f)
                                         AddHandler f.Disposed, Sub() Disposed = True
                                         f.ComboBox1.SelectedIndex = -1
                                         Answer(Of Form)(Sub(m) m.Close(), "MessageBoxForm")
                                         f.Button1.PerformClick()
                                         f.Button2.PerformClick()
                                     End Sub)
            m_Frm.ToolStripMenuItem_1_1.PerformClick()
            ' Left undisposed, the box's finalizer lays the dialog out on the finalizer thread, which can end the
            ' program (here the test run): disposed here instead, the test fails and the run goes on.
            If Not Disposed Then
                CType(Dlg.Target, Form).Dispose()
                Assert.Fail("The New Job dialog was left undisposed.")
            End If
            ' Pending timers get their turn before the collection, so any box left over is dealt
            ' with first.
            UnansweredBoxes.LetTimersRun(300)
            ' A full collection followed by a wait for finalizers; if the dialog is still alive
            ' afterwards, something kept a reference to it.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Assert.False(Dlg.IsAlive)
            ' Cancel leaves the job list as it was.
            Assert.Equal({"1:JOB1"}, JobNos())
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingTheEditorAfterAStepIsSelectedLeavesTheProgramRunning()
        StartEditor()
        Assert.True(m_Frm.OpenJob(0))
        ' Row 2 is the second move step; a step selected at close time is the case checked here.
        SelectRow(JobGrid(), 2)
        CloseEditor()
        ' what the closed window left must not tick into a box on it (that ends the program)
        UnansweredBoxes.LetTimersRun(300)
    End Sub

    <Fact>
    Public Sub ParallelShiftMovesThePointsOfTheSelectedStepsOnly()
        StartEditor()
        Try
            Assert.True(m_Frm.OpenJob(0))
            Dim Dgv As DataGridView = JobGrid()
            ' Cell 4 holds the parameter text, which for point rows is the coordinate text; it is
            ' captured before the shift.
            Dim Before() As String = Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(4).Value)).ToArray()
            ' Only step 1, the move to P 1, is selected, so only P 1 may change.
            SelectRow(Dgv, 1)
            ' X +10, Z -5, R +1
            Answer(Of FrmParallel)(Sub(f)
                                       f.NumUpDown1.Value = 10
                                       f.NumUpDown3.Value = -5
                                       f.NumUpDown7.Value = 1
                                       f.Button1.PerformClick()
                                   End Sub)
            m_Frm.ToolStripMenuItem_3_1_1.PerformClick()
            ' P 1 is the second-to-last row, after the steps and before P 2.
            Dim P1 As Integer = Dgv.Rows.Count - 2
            ' Expected text: the old row with X 500.00 → 510.00, Z 800.00 → 795.00 and R 10.00 →
            ' 11.00.
            Assert.Equal(Before(P1).Replace("X 500.00", "X 510.00").Replace("Z 800.00", "Z 795.00").Replace("R 10.00", "R 11.00"), CStr(Dgv.Rows(P1).Cells(4).Value))
            For r As Integer = 0 To Dgv.Rows.Count - 1
                ' P 2, used only by step 2, and every step row must keep their text.
                If r <> P1 Then Assert.Equal(Before(r), CStr(Dgv.Rows(r).Cells(4).Value))
            Next
            ' The tab title starts with "* " while the job has unsaved edits; saving removes it,
            ' as the other editor test shows.
            Assert.StartsWith("* ", m_Frm.TabControl1.TabPages(1).Text)
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub UndoAndRedoOfAParallelShiftPutTheWholePointRowBack()
        StartEditor()
        Try
            Assert.True(m_Frm.OpenJob(0))
            Dim Dgv As DataGridView = JobGrid()
            Dim P1 As Integer = Dgv.Rows.Count - 2
            ' Every cell of the P 1 row, so undo has to restore all columns and not just the text.
            Dim Row = Function() Dgv.Rows(P1).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray()
            Dim Before() As String = Row()
            SelectRow(Dgv, 1)
            Answer(Of FrmParallel)(Sub(f)
                                       f.NumUpDown1.Value = 10
                                       f.NumUpDown4.Value = 5
                                       f.Button1.PerformClick()
                                   End Sub)
            m_Frm.ToolStripMenuItem_3_1_1.PerformClick()
            Dim Shifted() As String = Row()
            ' Menu 2_7 undoes and 2_8 redoes, per the test name.
            m_Frm.ToolStripMenuItem_2_7.PerformClick()
            Assert.Equal(Before, Row())
            m_Frm.ToolStripMenuItem_2_8.PerformClick()
            Assert.Equal(Shifted, Row())
            ' Makes sure the shift changed the row; otherwise the undo check would pass without
            ' proving anything.
            Assert.NotEqual(Before, Shifted)
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub PasteIntoAJobOfOtherAxesRewritesEachPointFromTheCopiedPointOfItsNumber()
        ' job 2 (robot axes only) moves to P 2, then P 1; both steps are pasted into job 1 (axes R and S
        ' too), which has P 1 only, and the question whether to rewrite it is answered Yes
        m_Folder = Path.Combine(Path.GetTempPath(), "bjob2_" & Guid.NewGuid().ToString("N"))
        ' Job 1 with Step,3 and without the move to P 2 and point P 2, so it holds P 1 only.
        ImportJob(m_Folder, {HEADER.Replace("Step,4", "Step,3"), STEPS(0), STEPS(2), STEPS(3), STEPS(4)})
        ' Job 2 with robot axes only; its P 1 at X 111 and P 2 at X 222 tell pasted points apart
        ' from job 1's P 1 at X 500.
        ImportJob(m_Folder, {"Job,2,[JOB2],World,1,Tool,1,Area,0,Step,3,2024-01-01,12:00,Axis,M---------,System,W,G-STD",
            "MOVE,POINT,V,F2,P,2", "MOVE,POINT,V,F2,P,1", "ENDJOB,",
            "POINT,,P,1,,,SP,000,X,111.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---",
            "POINT,,P,2,,,SP,000,X,222.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"})
        ' Same start as StartEditor, but on the folder with both jobs.
        Assert.Equal(0, ClsEditorMgr.Instance.EditorStart(0, m_Folder))
        m_Frm = ClsEditorMgr.Instance.EditMain(0)
        Application.DoEvents()
        Try
            ' List row 1 is job 2.
            Assert.True(m_Frm.OpenJob(1))
            Dim Dgv As DataGridView = JobGrid()
            SelectRow(Dgv, 1)
            ' Adding row 2 without clearing keeps both moves selected for the copy (menu 2_2).
            Dgv.Rows(2).Selected = True
            m_Frm.ToolStripMenuItem_2_2.PerformClick()
            ' Job 1 opens as tab 2, which is made current so the paste acts on its grid.
            Assert.True(m_Frm.OpenJob(0))
            m_Frm.TabControl1.SelectedIndex = 2
            Dgv = CType(m_Frm.TabControl1.TabPages(2).Controls(0), DataGridView)
            SelectRow(Dgv, 1)
            ' Yes to the question whether to rewrite the existing point.
            Answer(Of Form)(Sub(m) m.DialogResult = DialogResult.Yes, "MessageBoxForm")
            m_Frm.ToolStripMenuItem_2_4.PerformClick()
            ' Finds the single point row (cell 0 "127,0", as ReadGrid marks points) whose text
            ' starts with "P n "; Single fails on none or several.
            Dim Point = Function(No As String) CStr(Dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = "127,0" AndAlso CStr(r.Cells(4).Value).StartsWith("P " & No & " ")).Cells(4).Value)
            ' P 1 now carries job 2's X 111 instead of 500, rewritten from the copied point of its
            ' number; P 2 came in from job 2.
            Assert.Contains(" X 111.00 ", Point("1"))
            Assert.Contains(" X 222.00 ", Point("2"))
            ' Exactly two point rows, so no point was duplicated.
            Assert.Equal(2, Dgv.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells(0).Value) = "127,0"))
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub PasteAtStepOneInsertsTheCopiedStepThere()
        StartEditor()
        Try
            Assert.True(m_Frm.OpenJob(0))
            Dim Dgv As DataGridView = JobGrid()
            Dim Rows As Integer = Dgv.Rows.Count
            ' copy the wait step, step 1 the current row, paste
            SelectRow(Dgv, 3)
            m_Frm.ToolStripMenuItem_2_2.PerformClick()
            SelectRow(Dgv, 1)
            m_Frm.ToolStripMenuItem_2_4.PerformClick()
            Assert.Equal(Rows + 1, Dgv.Rows.Count)
            ' The wait step ("20,0") now sits at step 1, and the move that was there ("1,2") is
            ' step 2, so the paste inserted before the current row.
            Assert.Equal("20,0", CStr(Dgv.Rows(1).Cells(0).Value))
            Assert.Equal("1,2", CStr(Dgv.Rows(2).Cells(0).Value))
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub FilterListsTheStepsOfTheChosenCommandsOnly()
        StartEditor()
        Try
            Assert.True(m_Frm.OpenJob(0))
            Dim Dgv As DataGridView = JobGrid()
            SelectRow(Dgv, 2)
            ' Adds a step at selected row 2; the filter below lists it as step 3 LABEL, pushing
            ' the wait step to 4.
            Assert.True(m_Frm.AddStep(15, 0, Split("5 [ START ]", " "), True))
            Dim Listed As New List(Of String)
            Answer(Of FrmCmdFilter)(Sub(f)
                                        For Each r As DataGridViewRow In f.DataGridView1.Rows
                                            ' Cell 0 is the command name and cell 1 the check box;
                                            ' only LABEL and WAITTIME are ticked.
                                            r.Cells(1).Value = (CStr(r.Cells(0).Value) = "LABEL" OrElse CStr(r.Cells(0).Value) = "WAITTIME")
                                        Next
                                        ' The filtered list opens from the OK click, so its answer
                                        ' is armed before Button1; it records "step command" from
                                        ' cells 1 and 2.
                                        Answer(Of FrmJobFilter)(Sub(j)
                                                                    Listed.AddRange(j.Dgv1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value) & " " & CStr(r.Cells(2).Value)))
                                                                    j.Close()
                                                                End Sub)
                                        f.Button1.PerformClick()
                                    End Sub)
            m_Frm.ToolStripMenuItem_2_19.PerformClick()
            Assert.Equal({"3 LABEL", "4 WAITTIME"}, Listed)
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub HeaderEditAddsTheNewAxisToThePointsAndNoKeepsTheHeader()
        StartEditor()
        Try
            Assert.True(m_Frm.OpenJob(0))
            Dim Dgv As DataGridView = JobGrid()
            Dim Head As String = CStr(Dgv.Rows(0).Cells(1).Value)
            ' Edit arms the header dialog to tick CheckBox3 and press OK, and arms the box that
            ' follows to answer Ans.
            Dim Edit = Sub(Ans As DialogResult)
                           Answer(Of FrmJobHdEdit)(Sub(f)
                                                       Answer(Of Form)(Sub(m) m.DialogResult = Ans, "MessageBoxForm")
                                                       f.CheckBox3.Checked = True
                                                       f.Button1.PerformClick()
                                                   End Sub)
                           m_Frm.ToolStripMenuItem_2_20.PerformClick()
                       End Sub
            Edit(DialogResult.No)
            ' No leaves the header text exactly as it was.
            Assert.Equal(Head, CStr(Dgv.Rows(0).Cells(1).Value))
            Edit(DialogResult.Yes)
            ' Yes adds T to the Axis field, after R and S.
            Assert.Contains(" Axis MRST------ ", CStr(Dgv.Rows(0).Cells(1).Value))
            ' The P 1 row gains T shown as (0.00), while R and S keep their values and U stays
            ' ---.
            Assert.Contains(" R 10.00 S 20.00 T (0.00) U --- ", CStr(Dgv.Rows(Dgv.Rows.Count - 2).Cells(4).Value))
            Assert.StartsWith("* ", m_Frm.TabControl1.TabPages(1).Text)
        Finally
            CloseEditor()
        End Try
    End Sub

    <Fact>
    Public Sub JobBackupsFromTheLauncherListTheBackupThatTheEditorStartMade()
        StartEditor()
        Dim Folders As New List(Of String)
        Try
            ' The launcher is shown so its buttons act on a visible form.
            frmControl.Instance.Show()
            ' The history dialog is answered by collecting its folder column (cell 2) and closing.
            Answer(Of frmAutoJobBackupHistory)(Sub(f)
                                                   Folders.AddRange(f.DataGridViewHistory.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                                                   f.ButtonClose.PerformClick()
                                               End Sub)
            frmControl.Instance.btnBackup.PerformClick()
            ' The backup folder list must name this test's user folder, compared as a full path.
            Assert.Contains(Path.GetFullPath(m_Folder), Folders)
        Finally
            CloseEditor()
            frmControl.Instance.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FeatureSettingsFromTheLauncherRefuseAWrongPasswordAndTheFeatureStaysOff()
        ' Checked starts True, so the last-but-one assertion fails if the dialog answer never ran;
        ' Refused starts False for the same reason.
        Dim Refused As Boolean, Checked As Boolean = True
        frmControl.Instance.Show()
        ' Nested answers: the settings dialog leads to the password dialog, which leads to the
        ' refusal box.
        Answer(Of frmFeatureAccessSetting)(Sub(f)
                                               Answer(Of frmFeatureAccessPassword)(Sub(p)
                                                                                       Answer(Of Form)(Sub(m)
                                                                                                           Refused = True
                                                                                                           m.Close()
                                                                                                       End Sub, "MessageBoxForm")
                                                                                       p.txtPassword.Text = "wrong"
                                                                                       p.btnOk.PerformClick()
                                                                                   End Sub)
                                               ' Ticking the first feature asks for the password.
                                               ' After the wrong one is refused, the tick is read
                                               ' back into Checked.
                                               f.dgvAdditionalFeatures.Rows(0).Cells(0).Value = True
                                               Checked = CBool(f.dgvAdditionalFeatures.Rows(0).Cells(0).Value)
                                               f.btnCancel.PerformClick()
                                           End Sub)
        frmControl.Instance.btnFeature.PerformClick()
        frmControl.Instance.Close()
        Assert.True(Refused)
        Assert.False(Checked)
        ' The first locked feature has no local access, so nothing was stored.
        Assert.False(FeatureAccessManager.GetLocalAccess(FeatureAccessManager.GetLockedDefinitions()(0).Key))
    End Sub

End Class
