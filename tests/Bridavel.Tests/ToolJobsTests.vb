Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports Bridavel
Imports StandIns
Imports Xunit

''' <summary>
''' Tools around the jobs, as a user reaches them: weld conditions output into a job from the job editor,
''' the position recorder against the controller stand-in (stubs/RobotController, hosted here), the emulator's
''' cycle-time sheet and instant calculation against the emulator stand-in (started as frmEmulator starts it).
''' Needs a display (xvfb-run) and MONO_IOMAP=all. Settings changed here are put back afterwards. The emulator
''' uses fixed ports (3010/3012, 65021): runs of other test processes on the same machine disturb it.
''' </summary>
<Collection("Bridavel")>
Public Class ToolJobsTests

    Private Const HEADER As String = "Job,1,[JOB1],World,1,Tool,1,Area,0,Step,5,2024-01-01,12:00,Axis,M---------,System,W,G-STD"

    ''' <summary>Types path into the open/save dialog's file name box and presses its button (Open or Save).</summary>
    Friend Shared Function AnswerFileDialog(path As String, button As String) As Timer
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso x.Controls.OfType(Of Button).Any(Function(b) b.Text = button))
                                If f Is Nothing Then Return
                                tm.Stop()
                                Dim name As ComboBox = f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList)
                                name.Text = path
                                f.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>Robot 1's axis and positioner attributes (the link replaces the limits and sets their check); returns what puts them back.</summary>
    Private Shared Function KeepAxes() As Action
        Dim r(8) As RobotAttribute, p(5) As RobotAttribute
        For i As Integer = 0 To 8
            r(i) = g_RobotAttribute(0, i)
        Next
        For i As Integer = 0 To 5
            p(i) = g_PositionerAttribute(0, i)
        Next
        Return Sub()
                   For i As Integer = 0 To 8
                       g_RobotAttribute(0, i) = r(i)
                   Next
                   For i As Integer = 0 To 5
                       g_PositionerAttribute(0, i) = p(i)
                   Next
               End Sub
    End Function

    ''' <summary>The kinematics the view builds for robot 1 from master+robot.csv (SAMPLE-6G), with a torch 350 mm along the flange.</summary>
    Private Shared Function SampleArm() As CKinematic
        Dim wk() As String = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "master+robot.csv")).First(Function(l) l.StartsWith("SAMPLE-6G,")).Split(","c)
        Dim k As New CKinematicG With {.toolx = 0.35, .toolz = 0.05}
        For i As Integer = 0 To 5
            k.min(i) = CDbl(wk(i * 2 + 12))
            k.max(i) = CDbl(wk(i * 2 + 13))
        Next
        For i As Integer = 0 To 10
            k.jiku(i) = CDbl(wk(i + 24)) / 1000
        Next
        Return k
    End Function

    <Fact>
    Public Sub RecorderListIsSavedLoadedAndARecalledEntryMovesTheRobot()
        StartWithModel()
        Dim A() As Double = {10, 20, 10, 5, 40, -10}
        Dim B() As Double = {-25, 35, -5, -10, 60, 20}
        ' Robot 1 is the controller stand-in on 127.0.0.2; it knows the arm (same robot data) and the torch.
        Dim port As Integer = FreePort()
        Dim state As New RobotState With {.Log = Sub(x) Return, .Joints = CType(A.Clone(), Double()),
            .Model = ArmModel.FromCsv(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "master+robot.csv"), "SAMPLE-6G"),
            .Tool = {1, 35000, 0, 5000, 0, 0, 0}}
        ' Soft limits: the program's (the arm's from the robot data) equal the controller's, so no question.
        Dim arm As CKinematic = SampleArm()
        Dim restoreLimits As Action = KeepAxes()
        For i As Integer = 0 To 14
            Dim lo As Double = If(i < 6, arm.min(i), If(i < 9, -1000, -360))
            Dim hi As Double = If(i < 6, arm.max(i), If(i < 9, 1000, 360))
            If i < 9 Then
                g_RobotAttribute(0, i).min = CSng(lo) : g_RobotAttribute(0, i).max = CSng(hi)
            Else
                g_PositionerAttribute(0, i - 9).min = CSng(lo) : g_PositionerAttribute(0, i - 9).max = CSng(hi)
            End If
            state.LimitMin(i) = lo
            state.LimitMax(i) = hi
        Next
        Dim remote As New RemotePort(state, IPAddress.Parse("127.0.0.2"), port)
        remote.Start()
        Dim restore As Action = UseRobot1("127.0.0.2", port, port + 1)
        g_RobotKinematic(0, 0) = SampleArm()
        g_RobotKinematic(0, 1) = SampleArm()
        Dim comm As CCommRemote = g_CommRemote(0)
        Dim rec As frmRecorder = frmRecorder.Instance
        Dim ptxt As String = Path.Combine(Path.GetTempPath(), "bopen_" & Guid.NewGuid().ToString("N") & ".PTXT")
        Try
            comm.bDisconnect = False
            comm.OpenComm()
            comm.StartComm()
            Assert.True(comm.bOpen)
            Assert.Equal(20.0, g_RobotPosition(0, 1), 2)
            rec.Show()
            Application.DoEvents()
            ' Point > Append records the robot where it stands (A); the robot is moved on the controller to B
            ' and read back, Append again.
            rec.mnSubPoint_Click(rec._mnSubPoint_1, EventArgs.Empty)
            SyncLock state.Sync
                state.Joints = CType(B.Clone(), Double())
            End SyncLock
            Assert.True(comm.GetRobotPosition(True))
            rec.mnSubPoint_Click(rec._mnSubPoint_1, EventArgs.Empty)
            Assert.Equal(2, rec.lstPos.Items.Count)

            ' File > Save As, File > New, File > Open: the two entries come back.
            Dim tm As Timer = AnswerFileDialog(ptxt, "Save")
            rec.mnSubFile_Click(rec._mnSubFile_3, EventArgs.Empty)
            tm.Dispose()
            Assert.True(File.Exists(ptxt))
            rec.mnSubFile_Click(rec._mnSubFile_0, EventArgs.Empty)
            Assert.Equal(0, rec.lstPos.Items.Count)
            tm = AnswerFileDialog(ptxt, "Open")
            rec.mnSubFile_Click(rec._mnSubFile_2, EventArgs.Empty)
            tm.Dispose()
            Assert.Equal(2, rec.lstPos.Items.Count)

            ' A double click on the first entry sends its pose to the controller, which moves its arm there;
            ' the joints read back put the robot of the view there too.
            rec.lstPos.SelectedIndex = 0
            rec.GetType().GetMethod("lstPos_DoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(rec, {rec.lstPos, EventArgs.Empty})
            For k As Integer = 0 To 5
                Assert.Equal(A(k), state.Joints(k), 1)
                Assert.Equal(A(k), g_RobotPosition(0, k), 1)
            Next
        Finally
            rec.mnSubFile_Click(rec._mnSubFile_0, EventArgs.Empty)
            rec.Close()
            comm.bDisconnect = True
            comm.CloseComm()
            remote.Stop()
            g_RobotKinematic(0, 0) = Nothing
            g_RobotKinematic(0, 1) = Nothing
            restore()
            File.Delete(ptxt)
            restoreLimits()
        End Try
    End Sub

    ''' <summary>One record of the recorder's old binary position file (.PREC): joints, positioners and devices times 1000.</summary>
    Private Structure PrecRecord
        <VBFixedString(24), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=24)> Dim itmname() As Char
        <VBFixedArray(1, 8)> Dim robot(,) As Integer
        <VBFixedArray(1, 5)> Dim posi(,) As Integer
        <VBFixedArray(14)> Dim dev() As Integer
    End Structure

    <Fact>
    Public Sub RecorderOpensAnOldPositionFileAndARecalledEntryPosesTheRobotAndTheDevices()
        StartWithModel()
        Dim A() As Double = {10, 20, 10, 5, 40, -10}
        Dim prec As String = Path.Combine(Path.GetTempPath(), "bopen_" & Guid.NewGuid().ToString("N") & ".PREC")
        Dim r As New PrecRecord With {.itmname = "POINT 1".PadRight(24).ToCharArray()}
        ReDim r.robot(1, 8)
        ReDim r.posi(1, 5)
        ReDim r.dev(14)
        For k As Integer = 0 To 5
            r.robot(0, k) = CInt(A(k) * 1000)
        Next
        For k As Integer = 0 To 14
            r.dev(k) = (k + 1) * 1500
        Next
        Dim fno As Integer = FreeFile()
        FileOpen(fno, prec, OpenMode.Binary, OpenAccess.Write)
        FilePut(fno, r)
        FileClose(fno)
        g_RobotKinematic(0, 0) = SampleArm()
        Dim rec As frmRecorder = frmRecorder.Instance
        ' a pose the arm cannot take is reported in a message box: closed, so that the test goes on
        Dim boxes As New Timer With {.Interval = 200}
        AddHandler boxes.Tick, Sub()
                                   For Each b As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm").ToArray()
                                       b.Close()
                                   Next
                               End Sub
        Try
            rec.Show()
            Application.DoEvents()
            ' File > Open of the old file lists its entry; recalled, the robot takes the recorded joints
            ' and the devices their values
            Dim tm As Timer = AnswerFileDialog(prec, "Open")
            rec.mnSubFile_Click(rec._mnSubFile_2, EventArgs.Empty)
            tm.Dispose()
            Assert.Equal(1, rec.lstPos.Items.Count)
            For k As Integer = 0 To 5
                g_RobotPosition(0, k) = 0
            Next
            For k As Integer = 0 To 14
                g_DevicePosition(k) = 0
            Next
            boxes.Start()
            rec.getPosData(0, False)
            boxes.Stop()
            For k As Integer = 0 To 5
                Assert.Equal(A(k), g_RobotPosition(0, k), 1)
            Next
            For k As Integer = 0 To 14
                Assert.Equal((k + 1) * 1.5, g_DevicePosition(k), 3)
            Next
        Finally
            boxes.Dispose()
            rec.mnSubFile_Click(rec._mnSubFile_0, EventArgs.Empty)
            rec.Close()
            g_RobotKinematic(0, 0) = Nothing
            File.Delete(prec)
        End Try
    End Sub

    ''' <summary>
    ''' Robot 1's emulator as frmEmulator starts it (stubs/C4RobotEmulator, one job of 3 s weld, 2 s move,
    ''' 1 s wait), with the remote link and the monitor stream open; body runs, then the emulator is stopped.
    ''' </summary>
    Private Shared Sub WithEmulatorRun(body As Action(Of frmEmulator, CCommRemote, CCommPosition))
        StartWithModel()
        Dim jobs As String = Path.Combine(Path.GetTempPath(), "bopen_emu_" & Guid.NewGuid().ToString("N"))
        Dim restoreLimits As Action = KeepAxes()
        MakeEmulatorJobs(jobs)
        ' The emulator window (the view's Tools > Emulator) with robot 1's jobs checked in the launcher.
        Dim oldEnable As Boolean = g_DispRobotEnable(0), oldChecked As Boolean = g_JobCheckBoxList(0)
        g_DispRobotEnable(0) = True
        g_JobCheckBoxList(0) = True
        Dim restore As Action = UseRobot1("127.0.0.1", 3010, 3012)
        Dim emu As frmEmulator = frmEmulator.Instance
        Dim comm As CCommRemote = g_CommRemote(0)
        Dim pos As CCommPosition = g_CommPosition(0)
        Try
            emu.Show()
            Application.DoEvents()
            emu._chk_R1.Checked = True
            ' Opening the window turned the emulator links off; Start turns them on as here (ChangeEmulatorSetting).
            UseRobot1("127.0.0.1", 3010, 3012)
            Assert.True(emu.ConvertRbtToRam(0, jobs))
            emu.StartEmulator(0, New List(Of Integer), False)
            Dim t As DateTime = Now
            Do Until Listening(3010) OrElse (Now - t).TotalSeconds > 10
                Threading.Thread.Sleep(200)
            Loop
            Threading.Thread.Sleep(1000)
            ' Under Mono the first exchange on a new link is now and then refused ("socket has been shut
            ' down"): the user closes the message and connects again.
            Dim ok As Boolean = False
            For attempt As Integer = 1 To 3
                Dim boxes As Integer = 0
                Dim tm As New Timer With {.Interval = 200}
                AddHandler tm.Tick, Sub()
                                        For Each b As frmMsgBox In Application.OpenForms.OfType(Of frmMsgBox).Where(Function(x) x.Visible).ToArray()
                                            boxes += 1
                                            b.Close()
                                        Next
                                    End Sub
                tm.Start()
                comm.bDisconnect = False
                comm.OpenComm()
                comm.StartComm()
                ok = boxes = 0
                tm.Dispose()
                If ok Then Exit For
                comm.CloseComm()
                Threading.Thread.Sleep(500)
            Next
            Assert.True(ok)
            pos.OpenComm(0S)
            Assert.True(pos.StartComm(CCommPosition.RecvDataModeEnum.Position))
            body(emu, comm, pos)
        Finally
            comm.SendMode(7)
            pos.ExitComm()
            pos.CloseComm()
            comm.bDisconnect = True
            comm.CloseComm()
            emu.FinalizeAllEmulator(True)
            emu.Close()
            restore()
            g_DispRobotEnable(0) = oldEnable
            g_JobCheckBoxList(0) = oldChecked
            restoreLimits()
            Directory.Delete(jobs, True)
        End Try
    End Sub

    ''' <summary>What the view's live loop does each tick: read the stream, then refresh what listens to it.</summary>
    Private Shared Sub Tick(pos As CCommPosition, refresh As Action)
        pos.RecieveComm()
        refresh()
        Application.DoEvents()
        Threading.Thread.Sleep(50)
    End Sub

    <Fact>
    Public Sub EmulatorCycleTimeOfARunIsSavedAsAWorkbook()
        WithEmulatorRun(
            Sub(emu, comm, pos)
                ' The operation panel's Playback key, then Start: the job plays; the emulator window keeps the cycle time per status.
                Dim panel As frmPannel = frmPannel.Instance
                panel.Show()
                Application.DoEvents()
                panel.Controls.Find("_fraPannel_0", False).Single().Controls.OfType(Of Button)().Single(Function(b) b.Text = "Playback").PerformClick()
                panel._cmdKey_6.PerformClick()
                Dim t As DateTime = Now, seen As Boolean = False
                Do While (Now - t).TotalSeconds < 20
                    Tick(pos, AddressOf emu.UpdateCycleTime)
                    If g_CycleTimeFactors(0).KomMicsCode = "BRIDAVEL01" Then seen = True
                    If seen AndAlso g_CycleTimeFactors(0).KomMicsCode = "" Then Exit Do
                Loop
                Assert.True(seen)
                For i As Integer = 1 To 30
                    Tick(pos, AddressOf emu.UpdateCycleTime)
                Next
                Dim xlsx As String = Path.Combine(Path.GetTempPath(), "bopen_ct_" & Guid.NewGuid().ToString("N") & ".xlsx")
                Dim tm As Timer = AnswerFileDialog(xlsx, "Save")
                emu.ButtonSaveFile.PerformClick()
                tm.Dispose()
                Using book As New ClosedXML.Excel.XLWorkbook(xlsx)
                    Dim summary = book.Worksheet("Summary_R1_1")
                    Dim secs As Func(Of String, Integer) = Function(key) CInt(Val(summary.Column(1).CellsUsed().Single(Function(c) c.GetString() = Bridavel.My.Resources.ResourceManager.GetString(key)).CellRight().GetString()))
                    ' weld 3 s, move 2 s, wait 1 s in their columns (each within the 1 s the window's refresh steps by), none as teach
                    Assert.InRange(secs("EmulatorWelding"), 2, 4)
                    Assert.InRange(secs("EmulatorMoving"), 1, 3)
                    Assert.InRange(secs("EmulatorWaiting"), 0, 2)
                    Assert.Equal(0, secs("EmulatorTeach"))
                    Assert.True(book.Worksheet("Timeline_R1_1").LastRowUsed().RowNumber() >= 6)
                End Using
                File.Delete(xlsx)
            End Sub)
    End Sub

    <Fact>
    Public Sub InstantCalculationTimesTheJobAndIsSavedAsAWorkbook()
        WithEmulatorRun(
            Sub(emu, comm, pos)
                ' Test run mode (mode key 3), then the emulator window's instant calculation for robot 1.
                Assert.True(comm.SendMode(3))
                For i As Integer = 1 To 10
                    Tick(pos, Sub() Return)
                Next
                Dim calc As frmInstantCalc = frmInstantCalc.Instance
                calc.CheckBoxEnableList(0) = True
                calc.Show(emu)
                Application.DoEvents()
                calc.CheckBox1.Checked = True
                calc.ButtonExcute.PerformClick()
                Dim name As frmInstantCalcName = frmInstantCalcName.Instance
                Assert.True(name.Visible)
                name.TextBox.Text = "cell A"
                name.ButtonOK.PerformClick()
                Dim t As DateTime = Now
                Do While calc.CalcDataList.Count = 0 AndAlso (Now - t).TotalSeconds < 20
                    Tick(pos, AddressOf calc.CheckInstantCalc)
                Loop
                Assert.Single(calc.CalcDataList)
                Dim r1 As clsInstantCalcGroup = calc.CalcDataList(0).List(0)
                Assert.Equal(3L, r1.Weld)
                Assert.Equal(2L, r1.Move)
                Assert.Equal(1L, r1.Wait)

                Dim xlsx As String = Path.Combine(Path.GetTempPath(), "bopen_ic_" & Guid.NewGuid().ToString("N") & ".xlsx")
                Dim tm As Timer = AnswerFileDialog(xlsx, "Save")
                calc.ButtonOutput.PerformClick()
                tm.Dispose()
                Using book As New ClosedXML.Excel.XLWorkbook(xlsx)
                    Dim sheet = book.Worksheet(1)
                    Assert.Equal("cell A", sheet.Cell(2, 1).GetString())
                    ' R1: weld, move, wait, search, sum; R2 was not measured.
                    Assert.Equal({"3", "2", "1", "0", "6"}, Enumerable.Range(2, 5).Select(Function(c) sheet.Cell(2, c).GetString()).ToArray())
                    Assert.Equal("-", sheet.Cell(2, 7).GetString())
                End Using
                File.Delete(xlsx)
                calc.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub WeldConditionsAreOutputIntoTheJobAsSteps()
        StartProgram()
        ' A job whose weld line runs through the A registers 1-4: approach (F2), two welding moves, retreat (F2).
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "bopen_" & Guid.NewGuid().ToString("N"))
        Dim JobNo As Integer = ImportJob(Folder, {HEADER, "EXSMOVE,AREG,,1,V,F2,PASS,0", "EXSMOVE,AREG,,2,V,50,PASS,0", "EXSMOVE,AREG,,3,V,50,PASS,0", "EXSMOVE,AREG,,4,V,F2,PASS,0", "ENDJOB,"})

        Dim Mgr As ClsEditorMgr = ClsEditorMgr.Instance
        Assert.Equal(0, Mgr.EditorStart(0, Folder))
        Dim Frm As FrmMain = Mgr.EditMain(0)
        Dim Gen As frmWeldCondGen = Nothing
        Try
            Application.DoEvents()
            Assert.True(Frm.OpenJob(0))
            Dim Dgv As DataGridView = CType(Frm.TabControl1.TabPages(1).Controls(0), DataGridView)
            Assert.Equal("AREG 2", CStr(Dgv.Rows(2).Cells(3).Value))
            RegisterEquipment()
            ' Select the four moves, then the job menu's "generate weld conditions".
            Dgv.ClearSelection()
            For r As Integer = 1 To 4
                Dgv.Rows(r).Selected = True
            Next
            Frm.ToolStripMenuItem_2_22.PerformClick()
            Application.DoEvents()
            Gen = Application.OpenForms.OfType(Of frmWeldCondGen).Single()

            Gen.ComboBoxPowerSupply.SelectedIndex = 0
            Gen.ComboBoxJointShape.SelectedIndex = 0                    ' fillet
            Gen.ComboBoxIncreaceLegLength.SelectedIndex = 0
            Gen.NumericUpDownPlateThickness1.Value = 12
            Gen.NumericUpDownPlateThickness2.Value = 12
            Gen.ComboBoxWeldingPotision.SelectedIndex = 1               ' horizontal: 1 + 3 passes
            Gen.NumericUpDownLegLength1.Value = 10
            Gen.NumericUpDownLegLength2.Value = 10
            Gen.TextBoxCommandCurrentValue.Text = "250"
            Gen.ButtonConditionGeneration.PerformClick()
            Assert.Equal(4, Gen.WeldingConditionDataList.Count)

            ' Job output: the dialog lists the weld line (start at register 1, end at 3); with "add labels", OK writes the steps.
            Dim Starts As Integer = -1
            Dim tm As Timer = Answer(Of frmJobOutput)(Sub(o)
                                                        Starts = o.DataGridView.Rows.Cast(Of DataGridViewRow).ToList().FindIndex(Function(x) CStr(x.Cells(6).Value) = Bridavel.My.Resources.JO_WeldStart)
                                                        o.CheckBoxAddLabel.Checked = True
                                                        o.ButtonOK.PerformClick()
                                                    End Sub)
            Gen.ButtonJobOutput.PerformClick()
            tm.Dispose()
            Application.DoEvents()
            Assert.Equal(0, Starts)
            Assert.True(Gen.IsDisposed)

            Dim Cmds As List(Of String) = Dgv.Rows.Cast(Of DataGridViewRow).Skip(1).Select(Function(x) CStr(x.Cells(0).Value)).ToList()
            ' Per pass: tool shift, weld, weave, the moves, weld end, shift cancel; the arc sensor once.
            Assert.Equal(4, Cmds.Where(Function(c) c = "50,1").Count)
            Assert.Equal(4, Cmds.Where(Function(c) c = "51,0").Count)
            Assert.Equal(1, Cmds.Where(Function(c) c = "69,1").Count)
            ' Pass 1 runs forward from the start register 1 to the end register 3, pass 2 back; the four
            ' selected moves are replaced (16 weld line moves, the retreat after the odd passes).
            Dim Moves As List(Of String) = Dgv.Rows.Cast(Of DataGridViewRow).Where(Function(x) CStr(x.Cells(0).Value) = "10,3").Select(Function(x) CStr(x.Cells(3).Value)).ToList()
            Assert.Equal({"AREG 1", "AREG 2", "AREG 3", "AREG 4", "AREG 3", "AREG 2", "AREG 1"}, Moves.Take(7).ToArray())
            Assert.Equal(14, Moves.Count)
            Assert.Equal(1, Dgv.SelectedRows.Cast(Of DataGridViewRow).Min(Function(x) x.Index))
            Assert.Equal("57,0", Cmds.Last())
            Assert.StartsWith("* ", Frm.TabControl1.TabPages(1).Text)
            ' Each pass starts with its label "*layer*pass"; the save writes them into the RBT.
            Assert.Equal(4, Cmds.Where(Function(c) c = "15,0").Count)
            Frm.ToolStripMenuItem_2_1.PerformClick()              ' save
            Dim Job As ClsJobFile = ReadJob(Folder, JobNo)
            Dim Labels As List(Of String) = Enumerable.Range(0, Job.GetSetpCnt).Select(Function(i) Job.GetJobText(i)).Where(Function(t) t.StartsWith("LABEL")).ToList()
            Assert.Equal({"*1*1", "*2*1", "*2*2", "*2*3"}, Labels.Select(Function(t) t.Split(" "c).First(Function(w) w.StartsWith("*")).TrimEnd(ChrW(2))).ToArray())
        Finally
            If Gen IsNot Nothing AndAlso Not Gen.IsDisposed Then Gen.Close()
            CloseEditor()
            Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub RecorderLogImportTakesARunWhoseJobColumnIsAName()
        StartProgram(False)
        ' A recorder log: status 1 on rows 2-3 (column 6), the job column a job's name.
        Dim Csv As String = Path.GetTempFileName()
        Dim Row As String = "2024/01/01 12:00:00,0,JOB-A,1,0,1,{0}" & String.Concat(Enumerable.Repeat(",0", 63))
        File.WriteAllLines(Csv, {String.Format(Row, 0), String.Format(Row, 1), String.Format(Row, 1), String.Format(Row, 0)})
        Dim Shown As String = Nothing
        Dim tm As Timer = Answer(Of frmMsgBox)(Sub(m)
                                                  Shown = m.lblMsg.Text
                                                  m.Close()
                                              End Sub)
        Dim Disp As New CTurnGreenData.TurnGreenDispLine With {.FilePath = Csv, .StartLineNo = 1, .EndLineNo = 5}
        Dim PartsId As String = ""
        Call New CTurnGreenData().Import(Disp, 0, 0, PartsId, "1", False)
        tm.Dispose()
        File.Delete(Csv)
        Assert.Null(Shown)
    End Sub

End Class
