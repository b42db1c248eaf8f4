Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The job side of the program: text job import, RBT text/binary conversion, the job editor (list, tabs,
''' copy/paste, save), checks and tools, backups and settings. Needs a display (xvfb-run) and
''' MONO_IOMAP=all (the program joins its paths with "\").
''' </summary>
<Collection("Bridavel")>
Public Class JobEditorTests
    Inherits SettingsPutBack

    ''' <summary>
    ''' Header of job {0}, filled in by MakeRobotFolder; Axis M--------- means robot axes only,
    ''' matching the point's --- from R on.
    ''' </summary>
    Private Const HEADER As String = "Job,{0},[JOB{0}],World,1,Tool,1,Area,0,Step,4,2024-01-01,12:00,Axis,M---------,System,W,G-STD"
    ''' <summary>
    ''' {0} in the angle move is joint 6, filled with 60 + n, e.g. "61.00" for job 1. Lines without
    ''' a placeholder pass through String.Format unchanged.
    ''' </summary>
    Private Shared ReadOnly STEPS() As String = {
        "MOVE,POINT,V,F2,P,1",
        "JMOVE,ANGLE,V,20,1,10.00,2,20.00,3,30.00,4,40.00,5,50.00,6,{0}",
        "WAITTIME,,,1.5,SEC,",
        "ENDJOB,",
        "POINT,,P,1,,,SP,000,X,500.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"}

    Public Sub New()
        MyBase.New("bjob_", True)
    End Sub

    ''' <summary>A robot job folder with jobs 1..Count made by the text job import (joint 6 of job n at 60 + n).</summary>
    Private Shared Function MakeRobotFolder(ByVal Count As Integer) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "bjob_" & Guid.NewGuid().ToString("N"))
        For n As Integer = 1 To Count
            ' ImportJob returns the job number it wrote, so job n must land at number n; for n = 2
            ' the angle line ends "6,62.00".
            Assert.Equal(n, ImportJob(Folder, {String.Format(HEADER, n)}.Concat(STEPS.Select(Function(s) String.Format(s, (60 + n).ToString("0.00"))))))
        Next
        Return Folder
    End Function

    ''' <summary>
    ''' Path of a job's RBT from ClsJobFile's own naming; MakeMachineFile uses it with 50000 to get
    ''' J-50.RBT.
    ''' </summary>
    Private Shared Function JobFile(ByVal Folder As String, ByVal JobNo As Integer) As String
        Dim J As New Bridavel.ClsJobFile
        Return Path.Combine(Folder, J.JobDirName(JobNo), J.JobFileName(JobNo))
    End Function

    ''' <summary>The RBT as the editor shows it: row 0 the header, then "cmd,type" and the parameter text.</summary>
    Private Shared Function ReadGrid(ByVal Folder As String, ByVal JobNo As Integer) As DataGridView
        Dim J As Bridavel.ClsJobFile = ReadJob(Folder, JobNo)
        ' AllowUserToAddRows False keeps the blank new row out, so Rows.Count is exactly header +
        ' steps + points.
        Dim Dgv As New DataGridView With {.ColumnCount = 5, .AllowUserToAddRows = False}
        Dgv.Rows.Add()
        Dgv.Rows(0).Cells(1).Value = J.GetHeaderInfo
        Dim Def As Bridavel.ClsJobDefine = Bridavel.ClsJobDefine.Instance
        ' Looks up the command and type names for the "cmd,type" bytes and strips them from the
        ' job text. "MOVE POINT V F2 P 1" with head "MOVE POINT" gives "V F2 P 1"; text no longer
        ' than the head gives "".
        Dim Add = Sub(CmdType As String, Text As String)
                      Dim s() As String = CmdType.Split(","c)
                      Dim CInfo As New Bridavel.ClsJobDefine.CMD_INFO
                      Dim DInfo As New List(Of Bridavel.ClsJobDefine.DATA_INFO)
                      Assert.True(Def.GetDefineSem(CByte(s(0)), CByte(s(1)), CInfo, DInfo))
                      Dim Head As String = CInfo.CmdName & " " & CInfo.TypeName
                      Dim r As Integer = Dgv.Rows.Add()
                      Dgv.Rows(r).Cells(0).Value = CmdType
                      ' The step number equals the row index, because row 0 is the header.
                      Dgv.Rows(r).Cells(1).Value = r.ToString
                      Dgv.Rows(r).Cells(4).Value = If(Text.Length > Head.Length, Text.Substring(Head.Length).TrimStart(" "c), "")
                  End Sub
        For i As Integer = 0 To J.GetSetpCnt - 1
            Add(J.GetCmdInfo(i), J.GetJobText(i))
        Next
        ' Point rows follow the steps and are marked "127,0".
        For i As Integer = 0 To J.GetPointCnt - 1
            Add("127,0", J.GetPointText(i))
        Next
        Return Dgv
    End Function

    Private Shared Sub Invoke(ByVal Target As Object, ByVal Handler As String)
        ' Calls a menu handler by name with the form as sender; DoEvents then lets the grid and
        ' tabs update.
        Target.GetType().GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Target, {Target, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub TextJobImportWritesTheJobAndTheIndexFiles()
        Dim Folder As String = MakeRobotFolder(1)
        Assert.True(File.Exists(JobFile(Folder, 1)))
        ' The import also writes rc30.idx and rc30.srt beside the job folder.
        Assert.True(File.Exists(Path.Combine(Folder, "rc30.idx")))
        Assert.True(File.Exists(Path.Combine(Folder, "rc30.srt")))
        Dim Dgv As DataGridView = ReadGrid(Folder, 1)
        ' File order of the rows: MOVE 1,2; JMOVE 6,1; WAITTIME 20,0; ENDJOB 57,0; then the point
        ' 127,0.
        Assert.Equal({"1,2", "6,1", "20,0", "57,0", "127,0"}, Dgv.Rows.Cast(Of DataGridViewRow).Skip(1).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
        Assert.Equal("V F2 P 1", CStr(Dgv.Rows(1).Cells(4).Value))
    End Sub

    <Fact>
    Public Sub RbtTextAndBinaryRoundTripIsStable()
        Dim Folder As String = MakeRobotFolder(1)
        Dim File1 As String = JobFile(Folder, 1)
        Dim Before() As Byte = File.ReadAllBytes(File1)
        Dim Dgv As DataGridView = ReadGrid(Folder, 1)
        Dim Texts() As String = Dgv.Rows.Cast(Of DataGridViewRow).Skip(1).Select(Function(r) CStr(r.Cells(4).Value)).ToArray()
        ' TextToBin writes the grid back over the same RBT file.
        Assert.True(New Bridavel.ClsToBin().TextToBin(File1, Dgv))
        Dim After() As Byte = File.ReadAllBytes(File1)
        Assert.Equal(Before.Length, After.Length)
        For i As Integer = 0 To Before.Length - 1
            ' 44-55: save time, 78-89: previous update time
            If (i >= 44 AndAlso i <= 55) OrElse (i >= 78 AndAlso i <= 89) Then Continue For
            Assert.True(Before(i) = After(i), "byte " & i)
        Next
        ' Reading the rewritten file again gives the same parameter texts.
        Dim Again() As String = ReadGrid(Folder, 1).Rows.Cast(Of DataGridViewRow).Skip(1).Select(Function(r) CStr(r.Cells(4).Value)).ToArray()
        Assert.Equal(Texts, Again)
    End Sub

    <Fact>
    Public Sub TextJobExportGivesBackTheImportedSteps()
        Dim Folder As String = MakeRobotFolder(1)
        Dim Exp As New Bridavel.ClsTextJobExp()
        Assert.True(Exp.CnvAndExpJob(JobFile(Folder, 1), Folder))
        ' Single: the export writes exactly one CSV into the folder.
        Dim Csv As String = Directory.GetFiles(Folder, "*.csv").Single()
        Dim Lines() As String = File.ReadAllLines(Csv)
        ' Only the part up to "Step," is compared.
        Assert.StartsWith("Job,1,[JOB1],World,1,Tool,1,Area,0,Step,", Lines(0))
        ' Every step line and the point come back; 61.00 is job 1's joint 6.
        Assert.Equal(STEPS.Select(Function(s) String.Format(s, "61.00")).ToArray(), Lines.Skip(1).ToArray())
    End Sub

    <Fact>
    Public Sub PointWithAxesSTJKLeftOutStaysAPointRowWhenReadAndExported()
        ' (---) leaves an axis out of the point's control word: &H83FF less S, T, J and K is &H8339,
        ' so the record's byte 2 is &H39, the end command's number.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "bjob_" & Guid.NewGuid().ToString("N"))
        Dim PointLine As String = "POINT,,P,1,,,SP,000,X,500.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,(---),T,(---),U,---,V,---,W,---,J,(---),K,(---),L,---"
        ' The first four steps with joint 6 at 61.00, then the point with the axes left out.
        Dim Lines() As String = STEPS.Take(4).Select(Function(s) String.Format(s, "61.00")).Concat({PointLine}).ToArray()
        Assert.Equal(1, ImportJob(Folder, {String.Format(HEADER, 1)}.Concat(Lines)))
        Dim Dgv As DataGridView = ReadGrid(Folder, 1)
        ' The last row is still a point ("127,0"), although byte 2 of its record equals the end
        ' command's number.
        Assert.Equal({"1,2", "6,1", "20,0", "57,0", "127,0"}, Dgv.Rows.Cast(Of DataGridViewRow).Skip(1).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
        Assert.StartsWith("P 1 ", CStr(Dgv.Rows(5).Cells(4).Value))
        Assert.True(New Bridavel.ClsTextJobExp().CnvAndExpJob(JobFile(Folder, 1), Folder))
        ' The export writes the (---) markers back as imported.
        Assert.Equal(Lines, File.ReadAllLines(Directory.GetFiles(Folder, "*.csv").Single()).Skip(1).ToArray())
    End Sub

    <Fact>
    Public Sub JobEditorListsOpensCopiesPastesAndSavesAJob()
        Dim Folder As String = MakeRobotFolder(2)
        Dim Mgr As Bridavel.ClsEditorMgr = Bridavel.ClsEditorMgr.Instance
        Assert.Equal(0, Mgr.EditorStart(0, Folder))
        Dim Frm As Bridavel.FrmMain = Mgr.EditMain(0)
        Try
            Application.DoEvents()
            ' Both imported jobs are listed.
            Assert.Equal(2, Frm.DataGridView1.Rows.Count)
            Assert.True(Frm.OpenJob(0))
            Dim Dgv As DataGridView = CType(Frm.TabControl1.TabPages(1).Controls(0), DataGridView)
            Dim Rows As Integer = Dgv.Rows.Count
            ' copy the wait step, paste it before the end step
            Dgv.CurrentCell = Dgv.Rows(3).Cells(1)
            Dgv.ClearSelection()
            Dgv.Rows(3).Selected = True
            ' Copies the wait step (row 3) by calling the handler directly.
            Invoke(Frm, "TSMenuItem_2_2_Click")
            Dgv.CurrentCell = Dgv.Rows(4).Cells(1)
            Dgv.ClearSelection()
            Dgv.Rows(4).Selected = True
            ' With the end step (row 4) current, the paste inserts before it.
            Invoke(Frm, "TSMenuItem_2_4_Click")
            Assert.Equal(Rows + 1, Dgv.Rows.Count)
            Assert.StartsWith("* ", Frm.TabControl1.TabPages(1).Text)
            ' Saving removes the "* " mark.
            Invoke(Frm, "TSMenuItem_2_1_Click")
            Assert.False(Frm.TabControl1.TabPages(1).Text.StartsWith("* "))
            ' Closing the job leaves only tab 0.
            Invoke(Frm, "TSMenuItem_2_13_Click")
            Assert.Equal(1, Frm.TabControl1.TabPages.Count)
            ' reopened, the job shows the pasted step; the user folder has it too
            Assert.True(Frm.OpenJob(0))
            Dgv = CType(Frm.TabControl1.TabPages(1).Controls(0), DataGridView)
            Assert.Equal(Rows + 1, Dgv.Rows.Count)
            ' The pasted wait step is at row 4, ahead of the end step.
            Assert.Equal("20,0", CStr(Dgv.Rows(4).Cells(0).Value))
            Assert.Equal(Rows + 1, ReadGrid(Folder, 1).Rows.Count)
            ' ChangedJobList records job "1" as changed.
            Assert.Contains("1", Frm.ChangedJobList)
        Finally
            Frm.Close()
            Frm.Dispose()
            Mgr(0) = False
        End Try
    End Sub

    <Fact>
    Public Sub ExcelExportWritesTheSteps()
        Dim Folder As String = MakeRobotFolder(1)
        Dim Dgv As DataGridView = ReadGrid(Folder, 1)
        Dim Xlsx As String = Path.Combine(Folder, "job1.xlsx")
        Assert.True(New Bridavel.ClsExcelFile().JobToExcel(Xlsx, Dgv))
        Using Book As New ClosedXML.Excel.XLWorkbook(Xlsx)
            Dim Sheet = Book.Worksheets.First()
            ' Row 1 holds the header text.
            Assert.StartsWith("Job 1 [JOB1]", Sheet.Cell(1, 1).GetString())
            Assert.Equal("1", Sheet.Cell(2, 1).GetString())
            ' One sheet row per grid row: header + 4 steps + 1 point gives last row 6.
            Assert.Equal(Dgv.Rows.Count, Sheet.LastRowUsed().RowNumber())
        End Using
    End Sub

    ''' <summary>Machine data J-50.RBT with soft limits ±170.00 for every axis (constants 351..380, 1/100 deg).</summary>
    Private Shared Function MakeMachineFile(ByVal Folder As String) As String
        Dim File50 As String = JobFile(Folder, 50000)
        Directory.CreateDirectory(Path.GetDirectoryName(File50))
        ' A 256-byte head plus 2000 four-byte integers (8256 bytes), all zero except the limits.
        Dim Data(256 + 2000 * 4 - 1) As Byte
        For k As Integer = 0 To 14
            ' Integer 350 + 2k is constant 351 + 2k counting from 1. For k = 0, byte 1656 gets
            ' -17000 and byte 1660 gets 17000; k = 14 ends at constant 380.
            BitConverter.GetBytes(-17000).CopyTo(Data, 256 + (350 + 2 * k) * 4)
            BitConverter.GetBytes(17000).CopyTo(Data, 256 + (351 + 2 * k) * 4)
        Next
        File.WriteAllBytes(File50, Data)
        Return File50
    End Function

    <Fact>
    Public Sub LimitCheckMarksTheStepOutOfRange()
        Dim Folder As String = MakeRobotFolder(1)
        Dim Dgv As DataGridView = ReadGrid(Folder, 1)
        ' joint 6 of the angle move out of range, joint 1 at the limit itself is inside
        Dgv.Rows(2).Cells(4).Value = "V 20 1 170.00 2 20.00 3 30.00 4 40.00 5 50.00 6 200.00"
        Dim Chk As New Bridavel.FrmChkLimit With {.RbtNo = 0, .SetMachine = MakeMachineFile(Folder), .SetDgv = Dgv, .SetKind = 0}
        Try
            Chk.Show()
            Application.DoEvents()
            ' Each result row as "row:text" from cells 0 and 1.
            Dim Marks = Chk.Dgv1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value) & ":" & CStr(r.Cells(1).Value)).ToList()
            Dim Res As Bridavel.ClsResource = Bridavel.ClsResource.Instance
            ' A mark is the row number, a colon, the joint number and the FJ_ChkLimit_03 text.
            Assert.Contains("2:6" & Res.GetString("FJ_ChkLimit_03"), Marks)
            Assert.DoesNotContain("2:1" & Res.GetString("FJ_ChkLimit_03"), Marks)
            ' the wait step has no position to check
            Assert.Contains("3:" & Res.GetString("FJ_ChkLimit_05"), Marks)
        Finally
            Chk.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SpeedF4AndSearchSpeedChangeOnlyTheirSteps()
        Dim F4 As New Bridavel.ClsSpeedF4
        ' SpeedF4 returns 1 when it rewrites the F2 speed of a move (1, 2), and GetParam gives the
        ' new text.
        Assert.Equal(1, F4.SpeedF4(1, 2, "V F2 P 1"))
        Assert.Equal("V F4 P 1", F4.GetParam)
        ' A numeric speed is left alone and returns 0.
        Assert.Equal(0, F4.SpeedF4(1, 2, "V 50 P 1"))
        Dim Srch As New Bridavel.ClsSrchSpeed With {.SetData = New Double() {35}, .SetFlg = New Boolean() {True}}
        ' a search shift (SRCHSFT 1DIR) step as the editor shows it
        Const SHIFT_STEP As String = "SFT 1 COORD ROBOT TOOL 1 V {0} BACK 5 RANGE 50 X 0.00 Y 0.00 Z -1.00 SX 0.00 SY 0.00 SZ 0.00   SP 000 X 0.00 Y 0.00 Z 0.00 A 0.00 B 0.00 C 0.00"
        ' Step 46,1 gets its V 10 replaced by the SetData value 35 (its SetFlg is True);
        ' everything else in the text stays.
        Assert.Equal(1, Srch.ChgSpeed(46, 1, String.Format(SHIFT_STEP, 10)))
        Assert.Equal(String.Format(SHIFT_STEP, 35), Srch.GetParam)
        ' A move step is not a search step and returns 0.
        Assert.Equal(0, Srch.ChgSpeed(1, 2, "V 10 P 1"))
    End Sub

    <Fact>
    Public Sub DoubleClickedAngleStepMovesTheRobotModel()
        Dim Folder As String = MakeRobotFolder(1)
        Dim Dgv As DataGridView = ReadGrid(Folder, 1)
        Dim Move As New Bridavel.ClsRbtMove With {.RbtNo = 0, .SetDgv = Dgv}
        ' Row 2 is the angle move (6,1), as if double-clicked.
        Move.RbtMove(6, 1, CStr(Dgv.Rows(2).Cells(4).Value))
        ' Joint 1 of robot 0 takes 10.00 and joint 6 takes 61.00, job 1's value.
        Assert.Equal(10.0F, Bridavel.g_RobotPosition(0, 0))
        Assert.Equal(61.0F, Bridavel.g_RobotPosition(0, 5))
    End Sub

    <Fact>
    Public Sub AutoBackupKeepsOneArchivePerContentAndCopiesItBack()
        Dim Folder As String = MakeRobotFolder(1)
        Dim First As Bridavel.AutoJobBackupMetadata = Bridavel.AutoJobBackupService.Backup(3, Folder)
        Assert.NotNull(First)
        Assert.Equal(1, First.JobCount)
        Dim Same As Bridavel.AutoJobBackupMetadata = Bridavel.AutoJobBackupService.Backup(3, Folder)
        ' Unchanged content reuses the same backup folder.
        Assert.Equal(First.BackupFolder, Same.BackupFolder)
        ' Appending one zero byte changes the job's content.
        File.WriteAllBytes(JobFile(Folder, 1), File.ReadAllBytes(JobFile(Folder, 1)).Concat({CByte(0)}).ToArray())
        Dim Changed As Bridavel.AutoJobBackupMetadata = Bridavel.AutoJobBackupService.Backup(3, Folder)
        Assert.NotEqual(First.BackupFolder, Changed.BackupFolder)
        ' The older archive stays listed after the new one.
        Assert.Contains(Bridavel.AutoJobBackupService.GetBackups(), Function(m) m.BackupFolder = First.BackupFolder)
        Dim Name As String = "", Err As String = ""
        ' CopyBackup reports the made subfolder in Name and, on failure, the message in Err, which
        ' becomes the assertion text.
        Assert.True(Bridavel.AutoJobBackupService.CopyBackup(First, Folder, Name, Err), Err)
        Assert.True(File.Exists(Path.Combine(Folder, Name, "BD000", "J-01.RBT")))
        For Each m In {First, Changed}
            ' Removes both archives this test made.
            Directory.Delete(m.BackupFolder, True)
        Next
    End Sub

    <Fact>
    Public Sub SettingIsReadBackAfterRestartAndThroughTheIniFile()
        Dim Old As String = Bridavel.g_RegData.RobotIPAddr(3)
        Try
            Bridavel.g_RegData.RobotIPAddr(3) = "127.0.0.9"
            ' A new RegData on the same sections reads the stored value as a restart would.
            Dim Restarted As New Bridavel.RegData With {.CommonSection = "COMMON", .RobotSection = "ROBOT", .WorkSection = "WORK", .WindowPosSection = "WINDOWPOS"}
            Assert.Equal("127.0.0.9", Restarted.RobotIPAddr(3))
            ' exported to an ini file and imported again (frmSetting's file menu)
            Dim Ini As String = Path.Combine(Path.GetTempPath(), "bjob_" & Guid.NewGuid().ToString("N") & ".ini")
            Bridavel.g_RegData.WriteAllReg(Ini)
            Bridavel.g_RegData.RobotIPAddr(3) = "127.0.0.1"
            Bridavel.g_RegData.ReadAllReg(Ini)
            Assert.Equal("127.0.0.9", Restarted.RobotIPAddr(3))
            File.Delete(Ini)
        Finally
            ' The old address is put back even when an assertion fails.
            Bridavel.g_RegData.RobotIPAddr(3) = Old
        End Try
    End Sub

    <Fact>
    Public Sub JogPanelAxisEntryMovesTheRobotAxis()
        Dim Info As Bridavel.frmInfo = Bridavel.frmInfo.Instance
        Try
            Info.Show()
            Application.DoEvents()
            Bridavel.g_CommRobot = 0
            Info.txtAxis(0).Text = "12.5"
            ' Calls the private KeyDown handler with the first axis box as sender and Enter.
            Info.GetType().GetMethod("txtAxis_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Info, {Info._txtAxis_0, New KeyEventArgs(Keys.Enter)})
            Assert.Equal(12.5F, Bridavel.g_RobotPosition(0, 0))
            ' The entry is rewritten with two decimals.
            Assert.Equal("12.50", Info.txtAxis(0).Text)
        Finally
            Info.Close()
        End Try
    End Sub

    ' A real click of the pointer (X test extension): the jog buttons read the pressed mouse button.
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal Name As IntPtr) As IntPtr
    ''' <summary>
    ''' XFlush sends the queued fake events to the X server.
    ''' </summary>
    Private Declare Function XFlush Lib "libX11.so.6" (ByVal Display As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal Display As IntPtr) As Integer
    ''' <summary>
    ''' Screen -1 means the current screen; delay 0 sends the event at once.
    ''' </summary>
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (ByVal Display As IntPtr, ByVal Screen As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Delay As Integer) As Integer
    ''' <summary>
    ''' Button 1 is the left button; Press 1 presses and 0 releases.
    ''' </summary>
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal Display As IntPtr, ByVal Button As Integer, ByVal Press As Integer, ByVal Delay As Integer) As Integer

    <Fact>
    Public Sub JogPanelStepButtonMovesOneStepPerClick()
        ' The view needs robot and work data, converted here first.
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), DataFile("work.txt"), TempFile(".TCH")))
        Dim View As Bridavel.frmView = Bridavel.frmView.Instance
        View.m_bRender = False
        ' A zero name opens the display given by DISPLAY, the xvfb one in a test run.
        Dim Display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Try
            ' Display > Jog Panel, the coordinates tab, step 10
            View._mnSubDisp_0.PerformClick()
            Dim Info As Bridavel.frmInfo = Bridavel.frmInfo.Instance
            Info.tabInfo.SelectedTab = Info.TabPage3
            Info._optSpeed2_2.Checked = True
            UnansweredBoxes.LetTimersRun(200)
            ' The X coordinate before the click.
            Dim X As Single = CSng(Info.txtCrdnt(0).Text)
            ' one click on X's "+": pressed and released at once (held past the 100 ms timer, it repeats)
            Dim P As Drawing.Point = Info._txtCrdntBtnR_0.PointToScreen(New Drawing.Point(5, 5))
            XTestFakeMotionEvent(Display, -1, P.X, P.Y, 0)
            XTestFakeButtonEvent(Display, 1, 1, 0)
            XTestFakeButtonEvent(Display, 1, 0, 0)
            XFlush(Display)
            ' Gives the click and the jog timer time to act before X is read.
            UnansweredBoxes.LetTimersRun(1000)
            ' One click adds exactly one step of 10.
            Assert.Equal(X + 10, CSng(Info.txtCrdnt(0).Text))
        Finally
            ' The display connection is closed with the forms.
            XCloseDisplay(Display)
            Bridavel.frmInfo.Instance.Close()
            View.Close()
        End Try
    End Sub

End Class
