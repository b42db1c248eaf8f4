Option Strict Off
Option Explicit On

''' <summary>
''' KOM-MICS 命令自動挿入: 選んだジョブ(タブで開いていないもの)の先頭に KOMMICS CODE 命令(作業コード)、
''' エンド命令の前に KOMMICS END 命令を挿入して保存する。保存したファイルは ChangedList に入る。
''' </summary>
Public Class FrmKomMicsInsert
    Inherits System.Windows.Forms.Form

    Private ReadOnly lstJob As New CheckedListBox With {.Location = New Point(12, 12), .Size = New Size(360, 220), .CheckOnClick = True}
    Private ReadOnly txtCode As New TextBox With {.Location = New Point(110, 242), .Width = 262, .MaxLength = 21}
    Private WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(200, 276)}
    Private WithEvents cmdCancel As New Button With {.Text = "Cancel", .Location = New Point(290, 276), .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' Maps each list item to its DataTbl row, since skipped rows make the indices differ. With row
    ''' 1 skipped out of rows 0–3 it holds {0, 2, 3}, so item 1 is row 2.
    ''' </summary>
    Private m_Rows As New List(Of Integer)

    Public Property DataTbl As DataTable
    Public Property TabList As List(Of FrmMain.JOBNO_TAB)
    Public Property RbtNo As Integer
    ''' <summary>書き換えたジョブファイル</summary>
    Public ReadOnly Property ChangedList As New List(Of String)

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(384, 312)
        Controls.Add(New Label With {.Text = "KOM-MICS CODE", .Location = New Point(12, 245), .AutoSize = True})
        Controls.AddRange(New Control() {lstJob, txtCode, cmdOK, cmdCancel})
        CancelButton = cmdCancel
    End Sub

    Private Sub FrmKomMicsInsert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' RbtNo counts from 0, and the title shows it counting from 1.
        Text = "KOM-MICS [Rbt" & (RbtNo + 1).ToString & "]"
        For i As Integer = 0 To DataTbl.Rows.Count - 1
            Dim JobNo As Integer = CInt(DataTbl.Rows(i)(1))
            If JobNo > 9999 Then Continue For
            ' A row is skipped when its TabList entry at the same index has a nonzero TabNo.
            If TabList IsNot Nothing AndAlso i < TabList.Count AndAlso TabList(i).TabNo <> 0 Then Continue For
            m_Rows.Add(i)
            ' The name from column 2 is shown with ChrW(2) replaced by spaces, the reverse of what
            ' cmdOK does to the code. Column 0 holds the file path used on OK.
            lstJob.Items.Add(JobNo.ToString & "  " & CStr(DataTbl.Rows(i)(2)).Replace(ChrW(2), " "))
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim Code As String = txtCode.Text.Trim
        If Code = "" Then
            txtCode.Focus()
            Return
        End If
        For Each k As Integer In lstJob.CheckedIndices
            Dim Row As Integer = m_Rows(k)
            Dim File As String = CStr(DataTbl.Rows(Row)(0))
            Dim Steps As Integer = InsertCommands(File, Code.Replace(" ", ChrW(2)))
            ' A skipped job (already holding a KOMMICS command, or failing to read or write) keeps
            ' its row unchanged and stays out of ChangedList.
            If Steps < 0 Then Continue For
            DataTbl.Rows(Row)(5) = Steps.ToString
            DataTbl.Rows(Row)(6) = DateTime.Now.ToString("yyyy-MM-dd HH:mm")
            ChangedList.Add(File)
        Next
        ' OK is returned even when no job changed, so callers look at ChangedList.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>1ジョブへの挿入。戻り値はステップ数(既に挿入済み・失敗は -1)</summary>
    Private Function InsertCommands(ByVal File As String, ByVal Code As String) As Integer
        Dim Job As New ClsJobFile
        ' The job list is built from the directory two levels above the file, with a column-only
        ' copy of the table.
        Job.JobList(IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(File)), DataTbl.Clone())
        If Job.CrtHeaderInfo(File) = False OrElse Job.TextProc(File) = False Then Return -1
        Dim Def As ClsJobDefine = ClsJobDefine.Instance
        Dim Dgv As New DataGridView With {.ColumnCount = 5, .AllowUserToAddRows = False}
        Dgv.Rows.Add()
        Dgv.Rows(0).Cells(1).Value = Job.GetHeaderInfo
        For i As Integer = 0 To Job.GetSetpCnt - 1
            ' A job that already holds any KOMMICS command is left alone, so running the dialog
            ' twice does not insert twice.
            If Job.GetCmdInfo(i).StartsWith(KOMMICS.ToString & ",") Then Return -1
            AddRow(Dgv, Def, Job.GetCmdInfo(i), Job.GetJobText(i))
        Next
        For i As Integer = 0 To Job.GetPointCnt - 1
            AddRow(Dgv, Def, POINT_CMD_TYPE, Job.GetPointText(i))
        Next
        ' Row 0 holds the header. Step rows follow from row 1, with the command type in cell 0 and
        ' the operands in cell 4, and the point rows come after them. Without an end command
        ' nothing is written.
        Dim EndRow As Integer = 1
        While EndRow < Dgv.Rows.Count AndAlso CStr(Dgv.Rows(EndRow).Cells(0).Value) <> EndJob.ToString & ",0"
            EndRow += 1
        End While
        If EndRow >= Dgv.Rows.Count Then Return -1
        ' The end command goes in before the code row so that EndRow is still correct; inserting
        ' at row 1 first would shift it by one.
        Dgv.Rows.Insert(EndRow, 1)
        Dgv.Rows(EndRow).Cells(0).Value = KOMMICS.ToString & "," & KOMMICS_End.ToString
        Dgv.Rows(EndRow).Cells(4).Value = ""
        Dgv.Rows.Insert(1, 1)
        Dgv.Rows(1).Cells(0).Value = KOMMICS.ToString & "," & KOMMICS_Code.ToString
        Dgv.Rows(1).Cells(4).Value = "CODE " & Code
        Dim Head() As String = Split(CStr(Dgv.Rows(0).Cells(1).Value), " ")
        ' Rows 1 to EndRow-1 were the steps before the end. The two inserted rows plus the end row
        ' give EndRow + 2, e.g. an end at row 5 gives 7 steps.
        Dim Steps As Integer = EndRow + 2
        ' The header's eleventh space-separated field takes the step count, but only when the
        ' header has that many fields.
        If Head.Length > 10 Then
            Head(10) = Steps.ToString
            Dgv.Rows(0).Cells(1).Value = String.Join(" ", Head)
        End If
        Dim ToBin As New ClsToBin
        If ToBin.TextToBin(File, Dgv) = False Then Return -1
        Return Steps
    End Function

    Private Shared Sub AddRow(ByVal Dgv As DataGridView, ByVal Def As ClsJobDefine, ByVal CmdType As String, ByVal Text As String)
        Dim s() As String = Split(CmdType, ",")
        Dim CInfo As New ClsJobDefine.CMD_INFO
        Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
        Def.GetDefineSem(CByte(s(0)), CByte(s(1)), CInfo, DInfo)
        Dim Head As String = CInfo.CmdName & " " & CInfo.TypeName
        Dim r As Integer = Dgv.Rows.Add()
        Dgv.Rows(r).Cells(0).Value = CmdType
        ' The command and type names are cut off by length only, leaving the operands. With the
        ' names "A B", the text "A B 10" gives "10", and text no longer than the names gives "".
        Dgv.Rows(r).Cells(4).Value = If(Text.Length > Head.Length, Text.Substring(Head.Length).TrimStart(" "c), "")
    End Sub

End Class
