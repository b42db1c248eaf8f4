''' <summary>
''' The job editor's form, job list and tab events.
''' </summary>
Partial Class FrmMain

    ''' <summary>Window position from JobEditor.ini, then the editor's start-up (job list of the robot's folder).</summary>
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo)
        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        InitEditor()
    End Sub

    ''' <summary>Unsaved jobs are asked for (Cancel keeps the editor open); the position is kept for the next start.</summary>
    Private Sub FrmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If ChkEdit() Then
            e.Cancel = True
            Return
        End If
        ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo)
        ClsEditorMgr.Instance(m_RbtNo) = False
    End Sub

    ''' <summary>
    ''' The closed editor's step timer stops, and the grids' selection changes as they go start it no more.
    ''' The windows it owns (command edit, step list) close with it.
    ''' </summary>
    Private Sub FrmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        m_SkipJobTextSelectChange = True
        m_JobTextSelectChgTimer.Stop()
        For Each f As Form In OwnedForms
            f.Close()
        Next
    End Sub

    Private Sub FrmMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo)
    End Sub

    ''' <summary>
    ''' A shortcut of the list's or the job tab's menu typed while the grid that owns the menu has
    ''' no focus (the grid handles it itself otherwise).
    ''' </summary>
    Private Sub FrmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim menu As ContextMenuStrip = If(TabControl1.SelectedIndex = 0, ContextMenuStrip1, ContextMenuStrip2)
        For Each item As ToolStripItem In menu.Items
            Dim mi As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
            If mi Is Nothing OrElse mi.ShortcutKeys = Keys.None OrElse mi.ShortcutKeys <> e.KeyData Then Continue For
            If mi.Enabled AndAlso mi.Available Then mi.PerformClick()
            e.Handled = True
            Return
        Next
    End Sub

    ''' <summary>Copy and rename take one job of the list; delete and send take one or more.</summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Dim count As Integer = DataGridView1.SelectedRows.Count
        ToolStripMenuItem_1_2.Enabled = (count = 1)
        ToolStripMenuItem_1_3.Enabled = (count = 1)
        ToolStripMenuItem_1_4.Enabled = (count > 0)
        ToolStripMenuItem_1_6.Enabled = (count > 0)
    End Sub

    ''' <summary>Tab captions; a job with unsaved changes (EDIT_MARK) is drawn in red.</summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim page As TabPage = TabControl1.TabPages(e.Index)
        Dim color As Color = If(page.Text.StartsWith(EDIT_MARK), Color.Red, SystemColors.ControlText)
        e.DrawBackground()
        TextRenderer.DrawText(e.Graphics, page.Text, e.Font, e.Bounds, color, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>A right click on a job tab selects it and opens the job menu there.</summary>
    Private Sub TabControl1_MouseClick(sender As Object, e As MouseEventArgs) Handles TabControl1.MouseClick
        If e.Button <> MouseButtons.Right Then Return
        For i As Integer = 1 To TabControl1.TabCount - 1
            If TabControl1.GetTabRect(i).Contains(e.Location) Then
                TabControl1.SelectedIndex = i
                ContextMenuStrip2.Show(TabControl1, e.Location)
                Return
            End If
        Next
    End Sub

    Private Sub ToolStripMenuItem_1_1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_1_1.Click
        NewJobFile()
    End Sub

    Private Sub ToolStripMenuItem_1_2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_1_2.Click
        CopyJobFile(False)
    End Sub

    Private Sub ToolStripMenuItem_1_3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_1_3.Click
        CopyJobFile(True)
    End Sub

End Class
