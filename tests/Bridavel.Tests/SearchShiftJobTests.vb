Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The touch search taught from the job editor: a search-shift step added to robot 1's job with the
''' add-command dialog, its position changed in the editor, runs the search in the 3D view and takes
''' the result, which is saved; a double-click on the step moves the robot to its start and end.
''' Needs a display (xvfb-run) and MONO_IOMAP=all.
''' Data: Data\robot.txt, Data\work.txt (see ViewTests); settings and files are put back afterwards.
''' </summary>
<Collection("Bridavel")>
Public Class SearchShiftJobTests
    Inherits SettingsPutBack

    Public Sub New()
        MyBase.New("bsearch_", True)
    End Sub

    Private Shared Sub Invoke(target As Object, handler As String, e As EventArgs)
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {target, e})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub AddedSearchStepIsTaughtInTheViewSavedAndDoubleClickMovesToItsStartAndEnd()
        ' the cell in the view, the live loop off: the torch pointing down 200 mm above the plate (top at Z 500)
        Assert.True(Bridavel.frmRbtWorkCnv.Instance.ConvertFiles(DataFile("robot.txt"), DataFile("work.txt"), TempFile(".TCH")))
        Dim v As Bridavel.frmView = Bridavel.frmView.Instance
        v.m_bRender = False
        Dim k As Bridavel.CKinematic = CType(Bridavel.g_RobotKinematic(0, Bridavel.enKinematic.Current), Bridavel.CKinematic)
        k.X = 1.1 : k.Y = 0 : k.Z = 0.7 : k.a = 0 : k.b = -90 : k.c = 0
        Assert.True(k.Cbtop(True))
        For i As Integer = 0 To 5
            Bridavel.g_RobotPosition(0, i) = CSng(k.angle(i))
        Next
        v.animationExe(True, True, False)
        ' Alt+double-click on the plate's top: the search arrow into it, kept in the plate's block
        Dim arrow As New devDept.Eyeshot.Entities.Point(1100, 0, 500)
        v.Model1.Blocks("1_0_0_0_0").Entities.Add(arrow)
        v.m_JointMark(2) = New Bridavel.frmView.MarkData With {.Entity = arrow, .posi = New devDept.Geometry.Point3D(1100, 0, 500),
            .vec = New devDept.Geometry.Vector3D(0, 0, -1), .Exist = True}

        ' robot 1's job, empty so far
        Dim folder As String = TempFile("")
        ImportJob(folder, {"Job,1,[JOB1],World,1,Tool,1,Area,0,Step,1,2024-01-01,12:00,Axis,M---------,System,W,G-STD", "ENDJOB,"})

        Dim mgr As Bridavel.ClsEditorMgr = Bridavel.ClsEditorMgr.Instance
        Assert.Equal(0, mgr.EditorStart(0, folder))
        Dim frm As Bridavel.FrmMain = mgr.EditMain(0)
        Try
            Assert.True(frm.OpenJob(0))
            Dim dgv As DataGridView = CType(frm.TabControl1.TabPages(1).Controls(0), DataGridView)
            ' add command (the dialog stays beside the view): SRCHSFT 1DIR from the palette, range 800 mm (2 mm back), its direction
            ' the arrow's, added above the end
            Invoke(frm, "TSMenuItem_2_15_Click", EventArgs.Empty)
            Dim edit As Bridavel.FrmEdit = Application.OpenForms.OfType(Of Bridavel.FrmEdit)().Single()
            edit.SetCmdAndType(46, 1)
            edit.Button1_Click(edit, EventArgs.Empty)
            CType(edit.Controls.Find("Nu_D_5_11", True).Single(), NumericUpDown).Value = 800
            edit.ButDir.PerformClick()
            edit.ButAddUp.PerformClick()
            edit.Button3.PerformClick()
            Assert.Equal("46,1", CStr(dgv.Rows(1).Cells(0).Value))
            dgv.ClearSelection()
            dgv.Rows(1).Selected = True
            ' change position: the search runs from the torch along the arrow and the step takes direction, shift and pose
            Invoke(frm, "TSMenuItem_2_17_Click", EventArgs.Empty)
            Dim p() As String = CStr(dgv.Rows(1).Cells(4).Value).Split(" "c)
            Dim item = Function(name As String, n As Integer) p(Enumerable.Range(0, p.Length).Where(Function(i) p(i) = name).ElementAt(n) + 1)
            Assert.Equal("-1.00", item("Z", 0))
            Assert.InRange(CDbl(item("SX", 0)), 199.9, 200.1)
            Assert.Equal("1100.00", item("X", 1))
            Assert.InRange(CDbl(item("Z", 1)), 501.8, 502.1)
            Assert.Equal("-90.00", item("B", 0))
            Assert.StartsWith("* ", frm.TabControl1.TabPages(1).Text)
            ' saved (Ctrl+S), the job file reads back the taught step
            Invoke(frm, "TSMenuItem_2_1_Click", EventArgs.Empty)
            Assert.False(frm.TabControl1.TabPages(1).Text.StartsWith("* "))
            Assert.EndsWith(" " & String.Join(" ", p), ReadJob(folder, 1).GetJobText(0))

            ' double-click: the robot at the search's start, again: at its end
            Dim click As New DataGridViewCellEventArgs(1, 1)
            Invoke(frm, "JobText_DClick", click)
            Assert.Equal(700, k.Z * 1000, 1)
            Invoke(frm, "JobText_DClick", click)
            Assert.Equal(CDbl(item("Z", 1)), k.Z * 1000, 1)
            Assert.Equal(1100, k.X * 1000, 1)
        Finally
            CloseEditor()
            v.Close()
        End Try
    End Sub

End Class
