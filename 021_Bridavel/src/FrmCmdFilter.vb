' Shows a dialog in which the user ticks which command codes the filter uses, and saves each tick
' as a flag in the CMD_FILTER section of JobEditor.ini. On load, the code list and name list come
' from the ClsJobDefine singleton, each code's saved flag is read, and one grid row is built per
' code. Row i always stands for m_CmdList(i) and m_Check(i), and saving relies on that. OK writes
' the flags back only if at least one row is ticked; Cancel and Clear write nothing.
Option Explicit On

Public Class FrmCmdFilter

    Private Const SEC_FILTER As String = "CMD_FILTER"
    Private Const KEY_USE As String = "Check_"

    ''' <summary>
    ''' Passed to ClsMoniPosMgr on load and on close, so the window position is restored and saved
    ''' under the same key.
    ''' </summary>
    Private m_RbtNo As Integer

    Private m_CJobDef As ClsJobDefine
    ''' <summary>
    ''' Used only to find a display name by its code, so its order does not have to match m_CmdList.
    ''' </summary>
    Private m_CmdNameList As New List(Of ClsJobDefine.CODE_NAME)
    ''' <summary>
    ''' Sets the grid's row order; the INI key for row i is built from m_CmdList(i).
    ''' </summary>
    Private m_CmdList As New List(Of Integer)

    ''' <summary>
    ''' Parallel to m_CmdList: entry i is the saved flag for m_CmdList(i).
    ''' </summary>
    Private m_Check As New List(Of Boolean)

    Public WriteOnly Property RbtNo As Integer
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property


    Private Sub FrmCmdFilter_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Text = ClsResource.Instance.GetString("FJ_CmdFilter_01")
        Button1.Text = ClsResource.Instance.GetString("FJ_CmdFilter_02")
        Button2.Text = ClsResource.Instance.GetString("FJ_CmdFilter_03")
        Button3.Text = ClsResource.Instance.GetString("FJ_CmdFilter_04")

        ' Order matters: GetIniFilter and SetDataGrid both index by m_CmdList, so it must be
        ' filled first.
        Call GetCmdData()

        Call GetIniFilter()

        Call InitDataGrid()

        Call SetDataGrid()


        ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, 0)

    End Sub

    Private Sub GetCmdData()

        m_CJobDef = ClsJobDefine.Instance

        m_CmdNameList.Clear()

        m_CJobDef.GetCmdNameListSem(m_CmdNameList)

        m_CmdList.Clear()

        m_CJobDef.GetCmdDispListSem(m_CmdList)

    End Sub

    Private Sub GetIniFilter()

        Dim CmmButtons As New ClsJobEditCmm
        Dim Key As String = ""
        Dim val As Integer

        m_Check.Clear()

        For i = 0 To m_CmdList.Count - 1
            Key = KEY_USE & m_CmdList(i).ToString
            ' For code 5 the key is "Check_5". A missing key gives the default 0, so that code
            ' starts unticked.
            val = CmmButtons.ReadIniInt(SEC_FILTER, Key, 0, ".\JobEditor.ini")
            ' Any nonzero value counts as ticked.
            If val Then
                m_Check.Add(True)
            Else
                m_Check.Add(False)
            End If
        Next

    End Sub

    Private Sub InitDataGrid()

        ' The captions and widths are parallel arrays for the grid's two existing columns (name,
        ' check box), which are indexed here rather than added.
        Dim cap() = {"FJ_CmdFilter_05", "FJ_CmdFilter_06"}

        Dim rwidth() = {100, 70}


        DataGridView1.Width = 190

        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(255, 200, 200, 200)

        For i = 0 To cap.Length - 1
            DataGridView1.Columns(i).HeaderText = ClsResource.Instance.GetString(cap(i))
        Next


        For i = 0 To cap.Length - 1

            DataGridView1.Columns(i).Width = rwidth(i)

            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

            DataGridView1.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        DataGridView1.AllowUserToResizeRows = False
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.RowHeadersVisible = False
        DataGridView1.BackgroundColor = Color.White

    End Sub

    ' データグリッドビューにテキストボックスを表示する
    Private Sub SetDataGrid()


        '指令コード名リスト、チェックボックスリストの数は同一
        DataGridView1.Columns(0).ReadOnly = True

        ' Rows are added in m_CmdList order, so row i lines up with m_Check(i) and with the key
        ' SaveIniFiler builds from m_CmdList(i).
        For i = 0 To m_CmdList.Count - 1

            DataGridView1.Rows.Add()

            Dim Code As Integer = m_CmdList(i)
            ' The name is found by matching the code, not by position in m_CmdNameList.
            Dim idx As Integer = m_CmdNameList.FindIndex(Function(n) n.Code = Code)

            DataGridView1.Rows(i).Cells(0).Value = m_CmdNameList(idx).Name

            DataGridView1.Rows(i).Cells(1).Value = m_Check(i)

        Next

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim chkCount As Integer = 0

        For i = 0 To DataGridView1.Rows.Count - 1
            If CType(DataGridView1.Rows(i).Cells(1).Value, Boolean) Then
                chkCount = chkCount + 1
            End If
        Next

        ' An empty filter is refused; DialogResult stays unset, so the dialog remains open.
        If chkCount = 0 Then
            Dim warningText As String = ClsResource.Instance.GetString("FJ_CmdFilter_07")
            MessageBox.Show(warningText, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Call SaveIniFiler()

        ' When the form is shown modally, setting DialogResult closes it and returns OK to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub SaveIniFiler()

        Dim CmmButtons As New ClsJobEditCmm
        Dim Key As String = ""
        Dim val As Integer

        For i = 0 To DataGridView1.Rows.Count - 1
            ' Row indices map straight back to m_CmdList because AllowUserToAddRows is False, so
            ' the grid has no extra new-row line.
            Key = KEY_USE & m_CmdList(i).ToString
            val = 0
            If CType(DataGridView1.Rows(i).Cells(1).Value, Boolean) = True Then
                val = 1
            End If
            ' Ticked rows are stored as "1", unticked rows as "0".
            CmmButtons.WriteIniStr(SEC_FILTER, Key, val.ToString, ".\JobEditor.ini")
            ' 検査範囲の始点と終点のキー名を変える
            Select Case m_CmdList(i)
                Case CMove2
                    Key = KEY_USE & CMove3.ToString
                Case CMove2Sp
                    Key = KEY_USE & CMove3Sp.ToString
                Case ExCMove2
                    Key = KEY_USE & ExCMove3.ToString
                Case ExCMove2Sp
                    Key = KEY_USE & ExCMove3Sp.ToString
                Case Else
                    Continue For
            End Select
            ' For the four CMove2 codes, the same value is also written under the matching CMove3
            ' key, so that code follows this row's tick. Every other code skips this through
            ' Continue For.
            CmmButtons.WriteIniStr(SEC_FILTER, Key, val.ToString, ".\JobEditor.ini")
        Next

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        For i = 0 To DataGridView1.Rows.Count - 1
            ' Only clears the ticks in the grid; nothing is saved unless OK is pressed afterwards.
            DataGridView1.Rows(i).Cells(1).Value = False
        Next
    End Sub

    Private Sub DataGridView1_SelectChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Clearing the selection on every change stops rows from showing a selection highlight.
        DataGridView1.ClearSelection()
    End Sub

    Private Sub FrmCmdFilter_FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Uses the same m_RbtNo and 0 arguments as the SetMoniPos call on load.
        ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, 0)
    End Sub

End Class
