Imports System.IO
Imports System.Windows.Forms
Imports Bridavel
Imports Xunit

''' <summary>
''' The job editor's batch change of welding conditions (FrmWeldCond → ClsWeldCond) on the selected steps.
''' Needs a display (xvfb-run) and MONO_IOMAP=all.
''' </summary>
<Collection("Bridavel")>
Public Class WeldCondChangeTests

    ''' <summary>
    ''' Job header whose step count of 6 matches the six instruction records in STEPS; the trailing
    ''' POINT record is the P 1 that the MOVE step names.
    ''' </summary>
    Private Const HEADER As String = "Job,1,[JOB1],World,1,Tool,1,Area,0,Step,6,2024-01-01,12:00,Axis,M---------,System,W,G-STD"
    ''' <summary>
    ''' Only the WELD,SET record (150 A, 20.0 V) is a weld-condition stage; the two SLOPS records
    ''' and the WELDEND carry the same kinds of fields but must be left untouched by the change
    ''' below.
    ''' </summary>
    Private Shared ReadOnly STEPS() As String = {
        "MOVE,POINT,V,F2,P,1",
        "WELD,SET,,150,A,,,20.0,V,,Speed,300,,0.0,S,,Supply,1",
        "WELD,SLOPS,,160,A,,,21.0,V,,Speed,300,,10,mm,,,0.0,mm,,Slope,START",
        "WELD,SLOPS,,170,A,,,22.0,V,,Speed,300,,10,mm,,,0.0,mm,,Slope,END",
        "WELDEND,,,120,A,,,18.0,V,,,0.5,S,,CorrClear,0,Supply,1",
        "ENDJOB,",
        "POINT,,P,1,,,SP,000,X,500.00,Y,0.00,Z,800.00,A,0.00,B,90.00,C,0.00,R,---,S,---,T,---,U,---,V,---,W,---,J,---,K,---,L,---"}

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so StartProgram runs before every test.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    <Fact>
    Public Sub WeldConditionChangeAddsToTheSelectedWeldStepsAndIsSaved()
        ' A GUID-named temporary folder keeps test runs from sharing job files.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "bweld_" & Guid.NewGuid().ToString("N"))
        ImportJob(Folder, {HEADER}.Concat(STEPS))

        Dim Mgr As ClsEditorMgr = ClsEditorMgr.Instance
        Assert.Equal(0, Mgr.EditorStart(0, Folder))
        Dim Frm As FrmMain = Mgr.EditMain(0)
        Try
            Application.DoEvents()
            Assert.True(Frm.OpenJob(0))
            ' The first control on tab page 1 is the step grid, and column 4 holds each step's
            ' display text.
            Dim Dgv As DataGridView = CType(Frm.TabControl1.TabPages(1).Controls(0), DataGridView)
            ' A snapshot of every row's text, compared after the change to show that exactly one
            ' row moved.
            Dim Before() As String = Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells(4).Value)).ToArray()
            ' Select the steps, then the job menu's "change welding conditions": weld condition, every current,
            ' relative, current +20 A and voltage -1.5 V.
            Dgv.ClearSelection()
            For r As Integer = 1 To 5
                Dgv.Rows(r).Selected = True
            Next
            ' The callback is set up before the menu click that opens the dialog. It picks the
            ' options and presses Button1, and the returned timer is disposed once the click
            ' returns.
            Dim tm As Timer = Answer(Of FrmWeldCond)(Sub(f)
                                                         f.RadioBut1_1.Checked = True
                                                         f.RadioBut2_2.Checked = True
                                                         f.RadioBut1.Checked = True
                                                         f.CheckBox1_1.Checked = True
                                                         ' Trace: 150 A + 20 = 170 A and 20.0 V - 1.5 = 18.5
                                                         ' V, which is the expected row text below.
                                                         f.NumUpDn1_1.Value = 20
                                                         f.CheckBox1_2.Checked = True
                                                         f.NumUpDn1_2.Value = -1.5D
                                                         f.Button1.PerformClick()
                                                     End Sub)
            Frm.ToolStripMenuItem_3_2_1.PerformClick()
            tm.Dispose()
            Application.DoEvents()

            ' Only the weld condition step changed; the slopes and the weld end are other stages.
            Dim Changed As String = "170 A   18.5 V  Speed 300  0.0 S  Supply 1"
            Assert.Equal(Changed, CStr(Dgv.Rows(2).Cells(4).Value))
            For r As Integer = 0 To Dgv.Rows.Count - 1
                If r <> 2 Then Assert.Equal(Before(r), CStr(Dgv.Rows(r).Cells(4).Value))
            Next
            ' A "* " prefix on the tab marks unsaved edits, and saving removes it.
            Assert.StartsWith("* ", Frm.TabControl1.TabPages(1).Text)
            ' Saved, the job file reads back the changed step.
            Frm.ToolStripMenuItem_2_1.PerformClick()
            Assert.False(Frm.TabControl1.TabPages(1).Text.StartsWith("* "))
            ' Job 1 read back from disk must end with the same text, which shows that the change
            ' reached the file.
            Assert.EndsWith(" " & Changed, ReadJob(Folder, 1).GetJobText(1))
        Finally
            ' The editor is closed before the folder it opened is deleted.
            CloseEditor()
            Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub SlopeStagesChangeOnlyTheSlopesOfTheirHalf()
        ' A slope step as the editor shows it; the first half is the slope that starts (mode START).
        Const SLOPE As String = "160 A   21.0 V  Speed 300  10 mm   0.0 mm  Slope {0}"
        ' Only the current is flagged in SetFlg, so a match sets it to 200 A and leaves voltage,
        ' speed and the other fields as written.
        Dim Info As New ClsWeldCond.WeldData With {.Cond = 1, .AbsType = 1, .Range = {0, 0},
            .Name = {"Current", "Voltage", "Speed", "Distance", "Amplitude"}, .SetFlg = {True, False, False, False, False},
            .Val = {200, 0, 0, 0, 0}, .Max = {999, 99.9, 9999, 9999, 20}, .Min = {0, 0, 1, 0, 0}}
        Dim Cond As New ClsWeldCond
        For Each Stage As Integer In {2, 3}
            ' Stage 2 targets the START half of a slope and stage 3 the END half.
            Info.SelType = Stage
            Dim Mine As String = If(Stage = 2, "START", "END"), Other As String = If(Stage = 2, "END", "START")
            ' Returns 1 when the step matches the stage and is changed. GetParam then holds the
            ' rewritten text, with 160 A becoming 200 A.
            Assert.Equal(1, Cond.WeldCond(50, 2, Info, String.Format(SLOPE, Mine)))
            Assert.Equal(String.Format(SLOPE, Mine).Replace("160 A", "200 A"), Cond.GetParam)
            ' A slope of the other half returns 0 and is not changed.
            Assert.Equal(0, Cond.WeldCond(50, 2, Info, String.Format(SLOPE, Other)))
        Next
    End Sub

End Class
