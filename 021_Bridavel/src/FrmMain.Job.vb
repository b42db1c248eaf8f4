Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' ジョブエディタ(ロボット1台分)の本体処理: ジョブ一覧、ジョブタブ、保存、ステップ編集、ジョブ管理、
''' チェック・改善機能、教示点編集。イベントハンドラは FrmMain.MenuHandlers/.Events から呼ばれる。
''' 作業はロボットの作業フォルダ(TMP3\R{n})で行い、保存時にユーザーフォルダ(m_JobPath)へ写す。
''' </summary>
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns 0 to 4 of a job grid hold, in order, the "CmdNo,TypeNo" key, the step number, the
    ''' command name, the type name and the raw space-separated parameters. Display columns built by
    ''' SetParamSeq start here, so display column c is grid column 5 + c.
    ''' </summary>
    Private Const COL_PARAM_START As Integer = 5           '表示用パラメータの先頭列
    ''' <summary>
    ''' Set once the list grid is configured, so a second InitEditor call doesn't change the grid
    ''' settings again or attach JobList_DClick a second time.
    ''' </summary>
    Private m_CntlInit As Boolean = False

#Region "起動・一覧"
    ''' <summary>ロボットNo.(0-3)</summary>
    Public WriteOnly Property SetRbtNo As Integer
        Set(value As Integer)
            ' Must be set before Load runs. SetMoniPos, the work folder name, the caption and the
            ' child forms all take this number, which is 0-based.
            m_RbtNo = value
        End Set
    End Property

    ''' <summary>ユーザーのジョブフォルダ</summary>
    Public WriteOnly Property SetJobPath As String
        Set(value As String)
            ' Must be set before InitEditor. The folder is backed up, created if missing and
            ' copied into the work folder, and saved files are copied back into it through
            ' ToUserPath.
            m_JobPath = value
        End Set
    End Property

    ''' <summary>命令追加・訂正の履歴パラメータ</summary>
    Public ReadOnly Property GetCmdMemory As ClsCmdMemory
        Get
            ' The same object is kept across InitEditor calls, because InitEditor only creates one
            ' when none exists yet.
            Return m_CmdMemory
        End Get
    End Property

    ''' <summary>エミュレータ起動後に変更(保存)したジョブ</summary>
    Public ReadOnly Property ChangedJobList As List(Of String)
        Get
            ' Holds job numbers as text, each added at most once by SaveJobFile and
            ' AfterJobFileChange. The live list is returned, so callers see later changes until
            ' InitEditor or ClearChangedJobList empties it.
            Return m_ChangedJobList
        End Get
    End Property

    ''' <summary>
    ''' 起動時の初期化(Load から): 定義読込み、作業フォルダへのコピー、ジョブ一覧作成
    ''' </summary>
    Public Sub InitEditor()
        ' Robot numbers are 0-based but the folder index is 1-based: robot 0 formats
        ' JOBWORK_RBT_FOLDER with 1.
        m_JobWorkPath = String.Format(JOBWORK_RBT_FOLDER, m_RbtNo + 1)
        ' Definitions are read before any grid is built, because OpenJob, SetParamSeq and AddSteps
        ' look up command names and item layouts through ClsJobDefine.Instance.
        ClsEditorMgr.Instance.ReadJobDef()
        m_JobDefine = ClsJobDefine.Instance
        m_JobFile = New ClsJobFile
        m_Color = ClsColor.Instance
        m_Ccorn = New ClsCornMark With {.RbtNo = m_RbtNo}
        m_CopyProc = ClsCopyProc.Instance
        If m_CmdMemory Is Nothing Then m_CmdMemory = New ClsCmdMemory
        ' Tab mapping, undo histories and changed job numbers refer to the previous work folder
        ' contents, so they are dropped before the folder is copied again.
        m_JobTabList.Clear()
        m_StepHist.Clear()
        m_ChangedJobList.Clear()
        InitJobTextSelectChgTimer()

        ' With robot 0 the caption ends in " [Rbt1]  " followed by the user job folder.
        Text = ClsResource.Instance.GetString("FJ_Main_01") & " [Rbt" & (m_RbtNo + 1).ToString & "]  " & m_JobPath
        TabControl1.TabPages(0).Text = ClsResource.Instance.GetString("FJ_Main_02")
        If Not m_CntlInit Then
            TabControl1.Dock = DockStyle.Fill
            DataGridView1.ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            DataGridView1.RowHeadersVisible = False
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            AddHandler DataGridView1.CellDoubleClick, AddressOf JobList_DClick
            m_CntlInit = True
        End If

        ' 編集前の状態を自動バックアップし、作業フォルダへ取り込む
        AutoJobBackupService.Backup(m_RbtNo, m_JobPath)
        ' A failure to create the user folder is only reported. Start-up goes on, and the copy
        ' below works with whatever exists.
        Try
            If Not Directory.Exists(m_JobPath) Then Directory.CreateDirectory(m_JobPath)
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & m_JobPath, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' From here on, listing, opening, editing and index building all use the work copy. Saves
        ' copy single files back to the user folder.
        ClsJobEditCmm.CopyJobFolders(m_JobPath, m_JobWorkPath, True, Nothing)

        ' m_Kind must be known before the list is built, because CrtJobFileList hands it to
        ' ClsJobFile and NewJobFile passes it to the new-job dialog.
        Dim ChkMixed As New ClsC4_C5Mgr With {.SetRbtNo = m_RbtNo}
        m_Kind = ChkMixed.ChkMixed(m_JobWorkPath)

        ' Init=True gives m_JobTabList one entry per listed job, each with TabNo 0, because no tab
        ' is open yet.
        CrtJobFileList(True)
    End Sub

    ''' <summary>
    ''' 作業フォルダのジョブ一覧(m_Data)を作り直す。Init=True の時はタブ対応表も作り直す。
    ''' </summary>
    Private Sub CrtJobFileList(ByVal Init As Boolean)
        ' Element 0 has no resource key, so the hidden path column is named "File". The other keys
        ' are looked up in the resources, and an empty text falls back to the key itself.
        Dim Headers() As String = {"", "FJ_Main_10", "FJ_Main_11", "FJ_Main_12", "FJ_Main_13", "FJ_Main_14", "FJ_Main_15"}
        Dim Tbl As New DataTable
        For i As Integer = 0 To Headers.Length - 1
            Dim Name As String = If(i = 0, "File", ClsResource.Instance.GetString(Headers(i)))
            If String.IsNullOrEmpty(Name) Then Name = Headers(i)
            ' The job number column is typed Integer so the sort below is numeric: job 10 follows
            ' job 9 instead of sorting before it as text.
            If i = 1 Then
                Tbl.Columns.Add(Name, GetType(Integer))
            Else
                Tbl.Columns.Add(Name)
            End If
        Next
        ' Without a work folder the table keeps its columns but gets no rows, so the grid still
        ' shows its headers.
        If Directory.Exists(m_JobWorkPath) Then
            m_JobFile.SetKind = m_Kind
            m_JobFile.JobList(m_JobWorkPath, Tbl)
            m_JobFileCnt = m_JobFile.GetJobCnt
        Else
            m_JobFileCnt = 0
        End If
        Tbl.AcceptChanges()

        ' The grid is detached before m_Data is replaced, so it holds no binding to the old table
        ' while the sorted copy is made.
        DataGridView1.DataSource = Nothing
        m_Data = Tbl
        If m_Data.Rows.Count > 0 Then
            ' The column name is bracketed because it comes from the resources and may hold
            ' spaces. The sorted rows are copied into a new table, so a row index of m_Data
            ' follows job number order.
            Dim Sorted As DataRow() = m_Data.Select("", "[" & m_Data.Columns(1).ColumnName & "] ASC")
            m_Data = Sorted.CopyToDataTable()
            m_Data.AcceptChanges()
        End If
        DataGridView1.DataSource = m_Data
        ' Column 0 holds the work-folder file path. OpenJob, SaveJobFile and CopyJobFile read it,
        ' but it isn't shown.
        If DataGridView1.Columns.Count > 0 Then DataGridView1.Columns(0).Visible = False

        ' m_JobTabList runs parallel to m_Data: entry i describes row i, and TabNo 0 means no open
        ' tab. With Init=False the list is left as it is, and AfterJobFileChange adds entries for
        ' new jobs.
        If Init Then
            m_JobTabList.Clear()
            For Each r As DataRow In m_Data.Rows
                m_JobTabList.Add(New JOBNO_TAB With {.JobNo = CInt(r(1)), .TabNo = 0})
            Next
        End If
    End Sub

    ''' <summary>ジョブ一覧のダブルクリックでジョブを開く</summary>
    Private Sub JobList_DClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' A click on the column header reports row -1.
        If e.RowIndex < 0 Then Exit Sub
        OpenJob(e.RowIndex)
    End Sub

    ''' <summary>
    ''' 一覧の Row 行のジョブをタブで開く(開いていればそのタブを表示)
    ''' </summary>
    Public Function OpenJob(ByVal Row As Integer) As Boolean
        ' Row indexes m_Data and m_JobTabList together.
        If Row < 0 OrElse Row >= m_Data.Rows.Count Then Return False
        ' TabNo is the page count right after the job's page was added, so the page index is TabNo
        ' - 1. The first job opened becomes page 1 with TabNo 2.
        If m_JobTabList(Row).TabNo <> 0 Then
            TabControl1.SelectedIndex = m_JobTabList(Row).TabNo - 1
            Return True
        End If
        ' Column 0 is the work-folder file, column 1 the job number.
        Dim File As String = CStr(m_Data.Rows(Row)(0))
        Dim JobNo As Integer = CInt(m_Data.Rows(Row)(1))
        ' 特殊データ(機械データ等)はジョブとして開かず、データ表示画面で見る
        If JobNo > JOBNO_MAX Then
            ' The form gets the file, the number as text and list column 2. It is owned by the
            ' editor, so it closes with it. Returning False tells the caller that no tab was
            ' opened.
            Dim Etc As New FrmEtcData(File, JobNo.ToString, CStr(m_Data.Rows(Row)(2)))
            Etc.RbtNo = m_RbtNo
            Etc.Show(Me)
            Return False
        End If

        ' Both steps must succeed before a grid is created, so a failure leaves the tabs and
        ' m_JobTabList unchanged. m_JobFile is shared, so the getters below describe the file just
        ' processed.
        If m_JobFile.CrtHeaderInfo(File) = False Then Return False
        If m_JobFile.TextProc(File) = False Then Return False

        Dim Dgv As DataGridView = CreateJobGrid()
        ' Gives at least DISP_COLUM_MIN display columns, or one more than GetColumMax when the job
        ' needs more.
        Dim ColCnt As Integer = Math.Max(DISP_COLUM_MIN, m_JobFile.GetColumMax + 1)
        SetParamColumns(Dgv, ColCnt)

        ' Row 0 is the header row. Its empty key makes SetParamSeq skip it. Cell 1 holds the
        ' header text, whose space-separated fields are read by GetJobToolNo (field 6) and
        ' rewritten by SaveJobFile (field 10). Freezing keeps it visible while scrolling.
        Dgv.Rows.Add()
        Dgv.Rows(0).Cells(0).Value = ""
        Dgv.Rows(0).Cells(1).Value = m_JobFile.GetHeaderInfo
        Dgv.Rows(0).Frozen = True

        ' Step rows fill rows 1 to GetSetpCnt, so the row index of a step equals its step number.
        Dim StepNo As Integer = 1
        For i As Integer = 0 To m_JobFile.GetSetpCnt - 1
            AddTextRow(Dgv, m_JobFile.GetCmdInfo(i), m_JobFile.GetJobText(i), StepNo)
            StepNo += 1
        Next
        ' Point rows follow all step rows and are numbered from 1 again. A job with 10 steps and 3
        ' points has rows 11 to 13 labelled 1 to 3.
        For i As Integer = 0 To m_JobFile.GetPointCnt - 1
            AddTextRow(Dgv, POINT_CMD_TYPE, m_JobFile.GetPointText(i), i + 1)
        Next

        Dim Page As New TabPage(m_JobFile.GetPageName)
        Page.Controls.Add(Dgv)
        TabControl1.TabPages.Add(Page)
        ' The entry is read, given its TabNo and stored back, so the list itself holds the new
        ' value.
        Dim Tab As JOBNO_TAB = m_JobTabList(Row)
        Tab.TabNo = TabControl1.TabPages.Count
        m_JobTabList(Row) = Tab
        ' Undo history is keyed by job number. Reopening a job drops any older history for it and
        ' starts an empty ClsStepHist.
        Dim i2 As Integer = m_StepHist.FindIndex(Function(h) h.JobNo = JobNo)
        If i2 >= 0 Then m_StepHist.RemoveAt(i2)
        m_StepHist.Add(New STEP_HIST With {.Chist = New ClsStepHist, .JobNo = JobNo})

        SetJobTabCol(Dgv)
        ' The handlers are attached after the rows are filled, so loading the grid doesn't run
        ' them.
        AddHandler Dgv.SelectionChanged, AddressOf JobText_SelectChg
        AddHandler Dgv.CellDoubleClick, AddressOf JobText_DClick
        AddHandler Dgv.MouseDown, AddressOf Grid_MouseDown
        TabControl1.SelectedTab = Page
        ' The cursor starts on step 1, not on the header row.
        If Dgv.Rows.Count > 1 Then Dgv.CurrentCell = Dgv.Rows(1).Cells(1)
        Return True
    End Function

    ''' <summary>右クリック時の選択行(メニューを開く時に戻す)</summary>
    Private m_RightClickRows As List(Of DataGridViewRow)

    ''' <summary>
    ''' 選択行の上で右クリックしても選択はそのまま(メニューは選択行に対して動く)。Mono の DataGridView は
    ''' 右ボタンでもクリックした行だけを選び直すので、押した時の選択を覚えてメニューを開く時に戻す。
    ''' </summary>
    Private Sub Grid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGridView1.MouseDown
        ' Cleared on every press, so a list from an earlier right click is never restored by a
        ' later menu.
        m_RightClickRows = Nothing
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim Dgv As DataGridView = CType(sender, DataGridView)
        Dim Hit As DataGridView.HitTestInfo = Dgv.HitTest(e.X, e.Y)
        ' A right click on an unselected row or on empty space leaves the list Nothing, so the
        ' grid's own reselection stands.
        If Hit.RowIndex >= 0 AndAlso Dgv.Rows(Hit.RowIndex).Selected Then m_RightClickRows = Dgv.SelectedRows.Cast(Of DataGridViewRow).ToList()
    End Sub

    Private Sub GridMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening, ContextMenuStrip2.Opening
        ' Both menus share this handler. Only rows still in a grid are reselected, because a
        ' removed row has no DataGridView. Rows the click itself selected stay selected, since
        ' nothing is cleared here.
        If m_RightClickRows Is Nothing Then Exit Sub
        For Each r As DataGridViewRow In m_RightClickRows
            If r.DataGridView IsNot Nothing Then r.Selected = True
        Next
        ' Reset so the saved selection is restored only once.
        m_RightClickRows = Nothing
    End Sub

    Private Function CreateJobGrid() As DataGridView
        ' The grid is read-only because all changes go through FrmEdit, the filter and the batch
        ' functions, which also record the undo history. ContextMenuStrip2 is the job tab menu.
        Dim Dgv As New DataGridView With {
            .Dock = DockStyle.Fill,
            .ReadOnly = True,
            .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False,
            .AllowUserToResizeRows = False,
            .RowHeadersVisible = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .ContextMenuStrip = ContextMenuStrip2,
            .DefaultCellStyle = DataGridView1.DefaultCellStyle
        }
        ' Only the five fixed columns are created here; SetParamColumns adds the display columns.
        Dgv.ColumnCount = COL_PARAM_START
        Dgv.Columns(CInt(COLUM_NAME.CmdType)).Visible = False
        Dgv.Columns(CInt(COLUM_NAME.Param)).Visible = False
        Dgv.Columns(CInt(COLUM_NAME.StepNo)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns(CInt(COLUM_NAME.StepNo)).Width = 50
        ' Sorting is off because row order is step order. Step numbers, the end position, insert
        ' positions and history entries are all row indexes.
        For Each c As DataGridViewColumn In Dgv.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Return Dgv
    End Function

    ''' <summary>表示用パラメータ列を Count 列にそろえる(減らさない)</summary>
    Private Sub SetParamColumns(ByVal Dgv As DataGridView, ByVal Count As Integer)
        ' Only grows. With 5 fixed columns and Count 8 it adds columns up to 13, and a later call
        ' with Count 6 adds nothing.
        While Dgv.ColumnCount < COL_PARAM_START + Count
            Dim c As New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable}
            ' Each new column gets an even share of CMD_PARAM_WIDTH over DISP_COLUM_MIN columns,
            ' using integer division.
            c.Width = CMD_PARAM_WIDTH \ DISP_COLUM_MIN
            Dgv.Columns.Add(c)
        End While
    End Sub

    ''' <summary>ClsToText の1行(命令名 タイプ名 項目…)をグリッドの1行にする</summary>
    Private Sub AddTextRow(ByVal Dgv As DataGridView, ByVal CmdType As String, ByVal Text As String, ByVal StepNo As Integer)
        Dim CmdNo As Integer, TypeNo As Integer
        ' CmdType is the "CmdNo,TypeNo" key; the numbers select the definition that gives the
        ' names.
        GetCmdType(CmdType, CmdNo, TypeNo)
        Dim CInfo As New ClsJobDefine.CMD_INFO
        Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
        m_JobDefine.GetDefineSem(CByte(CmdNo), CByte(TypeNo), CInfo, DInfo)
        ' The text starts with the command name and type name. What follows that prefix, without
        ' its leading spaces, is the raw parameter string: with head "A B", the text "A B 1 2"
        ' gives "1 2". A text no longer than the head gives "".
        Dim Head As String = CInfo.CmdName & " " & CInfo.TypeName
        Dim Param As String = ""
        If Text.Length > Head.Length Then Param = Text.Substring(Head.Length).TrimStart(" "c)
        Dim r As Integer = Dgv.Rows.Add()
        Dgv.Rows(r).Cells(0).Value = CmdType
        Dgv.Rows(r).Cells(1).Value = StepNo.ToString
        Dgv.Rows(r).Cells(2).Value = CInfo.CmdName
        Dgv.Rows(r).Cells(3).Value = CInfo.TypeName
        Dgv.Rows(r).Cells(4).Value = Param
        ' Cell 4 keeps the raw parameters as the source; SetParamSeq derives the display columns
        ' from it.
        SetParamSeq(Dgv.Rows(r))
    End Sub

    ''' <summary>
    ''' 4列目のパラメータ(空白区切り)を項目ごとに表示列(定義の表示列番号)へ並べる。
    ''' 表示列が負の項目(Ex移動のレジスタ番号など)はタイプ名の後ろに出す(例 "AREG 5")。
    ''' </summary>
    Public Sub SetParamSeq(ByVal Row As DataGridViewRow)
        Dim Dgv As DataGridView = Row.DataGridView
        ' The header row and rows without a command key are skipped.
        If Dgv Is Nothing OrElse Row.Cells(0).Value Is Nothing OrElse CStr(Row.Cells(0).Value) = "" Then Exit Sub
        Dim CmdNo As Integer, TypeNo As Integer
        GetCmdType(CStr(Row.Cells(0).Value), CmdNo, TypeNo)
        Dim CInfo As New ClsJobDefine.CMD_INFO
        Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
        ' An unknown command leaves the row's cells as they were.
        If ClsJobDefine.Instance.GetDefineSem(CByte(CmdNo), CByte(TypeNo), CInfo, DInfo, False) = False Then Exit Sub
        Dim ColMax As Integer = 0
        For Each d As ClsJobDefine.DATA_INFO In DInfo
            ColMax = Math.Max(ColMax, d.DisColum)
        Next
        ' Widens the grid to this command's largest display column, which adds those columns for
        ' every row.
        SetParamColumns(Dgv, ColMax + 1)
        ' One slot for each display column the grid has now.
        Dim Disp(Dgv.ColumnCount - COL_PARAM_START - 1) As String
        ' Tokens are split on single spaces. A character 2 inside a token stands for a space
        ' within a value and is shown as a space.
        Dim Sp() As String = Split(If(CStr(Row.Cells(4).Value), ""), " ")
        Dim DInf As New ClsDataInfo
        Dim TypeText As String = CInfo.TypeName
        For i As Integer = 0 To DInfo.Count - 1
            ' GetItemPos gives the token position of definition item i. A negative value means the
            ' item has no token, so only its name can be shown.
            Dim Pos As Integer = DInf.GetItemPos(i, DInfo)
            Dim Txt As String = ""
            ' An item with a display name shows its name before its value: name "N" and token "3"
            ' give "N 3".
            If Not String.IsNullOrEmpty(DInfo(i).DisName) Then Txt = DInfo(i).Name
            If Pos >= 0 AndAlso Pos < Sp.Length Then
                Txt = (Txt & " " & Sp(Pos).Replace(ChrW(2), " ")).Trim()
            End If
            ' An item with neither a name nor a value adds nothing.
            If Txt = "" Then Continue For
            If DInfo(i).DisColum < 0 Then
                TypeText &= " " & Txt
                Continue For
            End If
            ' A column number past the grid's width is clamped into the last column. Texts for the
            ' same column are joined: "x" and "y" at display column 2 show "x y" in grid column 7.
            Dim c As Integer = Math.Min(DInfo(i).DisColum, Disp.Length - 1)
            Disp(c) = If(String.IsNullOrEmpty(Disp(c)), Txt, Disp(c) & " " & Txt)
        Next
        ' The type name is rebuilt from CInfo.TypeName on every call, so repeated calls don't
        ' append the same text twice.
        Row.Cells(CInt(COLUM_NAME.TypeName)).Value = TypeText
        ' Every display cell is written, empty ones included, which clears values left by the
        ' row's previous command.
        For c As Integer = 0 To Disp.Length - 1
            Row.Cells(COL_PARAM_START + c).Value = Disp(c)
        Next
    End Sub

    ''' <summary>命令の表示列数に合わせてグリッドの列を増やす</summary>
    Public Sub ChgColum(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Dgv As DataGridView)
        Dim CInfo As New ClsJobDefine.CMD_INFO
        Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
        ' Only widens the grid. AddSteps calls it before SetParamSeq for each inserted step.
        If ClsJobDefine.Instance.GetDefineSem(CByte(CmdNo), CByte(TypeNo), CInfo, DInfo) = False Then Exit Sub
        Dim ColMax As Integer = 0
        For Each d As ClsJobDefine.DATA_INFO In DInfo
            ColMax = Math.Max(ColMax, d.DisColum)
        Next
        SetParamColumns(Dgv, ColMax + 1)
    End Sub

    ''' <summary>行の複製(値付き)</summary>
    Public Function GetRowData(ByVal Dgv As DataGridView, ByVal Row As Integer) As DataGridViewRow
        ' DataGridViewRow.Clone copies the row's layout but not its cell values, so the values are
        ' copied one by one. The clone belongs to no grid and serves as a history snapshot.
        Dim Clone As DataGridViewRow = CType(Dgv.Rows(Row).Clone, DataGridViewRow)
        For i As Integer = 0 To Dgv.ColumnCount - 1
            Clone.Cells(i).Value = Dgv.Rows(Row).Cells(i).Value
        Next
        Return Clone
    End Function

    ''' <summary>ステップ番号を振り直し、Row 行にカーソルを置く</summary>
    Public Sub ChgStepNo(ByVal Row As Integer, ByVal Dgv As DataGridView)
        ' Rows 1 up to the end row get step numbers equal to their row index. Point rows after the
        ' end keep their own numbers. If no end row is found (-1), every row is renumbered.
        Dim EndPos As Integer = GetJobEndPos(Dgv)
        Dim Last As Integer = If(EndPos < 0, Dgv.Rows.Count - 1, EndPos)
        For i As Integer = 1 To Last
            Dgv.Rows(i).Cells(1).Value = i.ToString
        Next
        ' Row 0 or an out-of-range row leaves the cursor where it is, which is why AddSteps passes
        ' 0 when it must keep the cursor.
        If Row >= 1 AndAlso Row < Dgv.Rows.Count Then
            Dgv.CurrentCell = Dgv.Rows(Row).Cells(1)
        End If
    End Sub

    ''' <summary>エンド命令のステップ番号</summary>
    Private Function GetJobEndStepNo(ByVal Dgv As DataGridView) As Integer
        ' Returns 0 when no end row exists. Otherwise it returns the number shown in the end row's
        ' step cell, or the row index if that cell isn't numeric: an end at row 12 labelled "12"
        ' gives 12.
        Dim EndPos As Integer = GetJobEndPos(Dgv)
        If EndPos < 0 Then Return 0
        Dim No As Integer
        If Integer.TryParse(CStr(Dgv.Rows(EndPos).Cells(1).Value), No) Then Return No
        Return EndPos
    End Function

    ''' <summary>命令カラー設定に従って行の背景色を付ける</summary>
    Public Sub SetJobTabCol(ByVal Dgv As DataGridView)
        ' The header row is skipped, and so is any row without a command key.
        For i As Integer = 1 To Dgv.Rows.Count - 1
            Dim CmdNo As Integer, TypeNo As Integer
            If Dgv.Rows(i).Cells(0).Value Is Nothing Then Continue For
            GetCmdType(CStr(Dgv.Rows(i).Cells(0).Value), CmdNo, TypeNo)
            Dim Col As Color = Color.White
            ' Rows stay white unless the color settings enable a color for this command number.
            If m_Color IsNot Nothing AndAlso m_Color.GetCmdChk(CmdNo) Then Col = m_Color.GetCmdCol(CmdNo)
            Dgv.Rows(i).DefaultCellStyle.BackColor = Col
        Next
    End Sub

    ''' <summary>表示中ジョブのツールNo.(ジョブ一覧表示中・不明は -1)</summary>
    Public Function GetJobToolNo() As Integer
        ' Page 0 is the job list, which has no tool number.
        Dim Index As Integer = TabControl1.SelectedIndex
        If Index <= 0 Then Return -1
        Dim Dgv As DataGridView = TryCast(TabControl1.TabPages(Index).Controls(0), DataGridView)
        If Dgv Is Nothing OrElse Dgv.Rows.Count = 0 Then Return -1
        ' Header fields are space-separated, and field 6 is parsed. A header with fewer than seven
        ' fields, or a field that isn't a number, gives -1.
        Dim Head() As String = Split(CStr(Dgv.Rows(0).Cells(1).Value), " ")
        Dim ToolNo As Integer
        If Head.Length > 6 AndAlso Integer.TryParse(Head(6), ToolNo) Then Return ToolNo
        Return -1
    End Function

    ''' <summary>ジョブ一覧のジョブ(1-9999)の行を全て開き直す(エミュレータ後の再表示)</summary>
    Public Sub UpdateJobWindow()
        ' Open jobs are remembered by job number, not by row, because rebuilding the list can move
        ' rows.
        Dim OpenJobs As New List(Of Integer)
        For Each t As JOBNO_TAB In m_JobTabList
            If t.TabNo <> 0 Then OpenJobs.Add(t.JobNo)
        Next
        TabControl1.SelectedIndex = 0   ' Mono fails removing the selected page while its grid has the focus
        ' Every job tab is removed, and any unsaved changes in those grids go with them. Page 0,
        ' the list, stays.
        While TabControl1.TabPages.Count > 1
            TabControl1.TabPages.RemoveAt(TabControl1.TabPages.Count - 1)
        End While
        ' Histories and the marks in m_Ccorn belong to the removed grids.
        m_StepHist.Clear()
        If m_Ccorn IsNot Nothing Then m_Ccorn.Clear()
        CrtJobFileList(True)
        ' Jobs are reopened in m_JobTabList order, and a job no longer listed is skipped. Each
        ' reopened tab gets a new TabNo from OpenJob.
        For Each JobNo As Integer In OpenJobs
            Dim Row As Integer = m_JobTabList.FindIndex(Function(t) t.JobNo = JobNo)
            If Row >= 0 Then OpenJob(Row)
        Next
    End Sub

    Public Sub ClearConeMark()
        If m_Ccorn IsNot Nothing Then m_Ccorn.Clear()
    End Sub

    ''' <summary>
    ''' 子画面表示中などの操作可否。ChildWindow=True は子画面の開閉による切替で、ビューのモード切替も合わせて切り替える。
    ''' </summary>
    Public Sub SetEnable(ByVal Enable As Boolean, ByVal ChildWindow As Boolean)
        ' Disabling the whole tab control locks the list and every job grid at once.
        TabControl1.Enabled = Enable
        If ChildWindow Then
            ' ShowChildWindow is True while a child window is open.
            ShowChildWindow = Not Enable
            frmView.Instance.EnableJobModeSwitch(Enable)
        End If
    End Sub
#End Region

#Region "確認"
    ''' <summary>
    ''' 選択行の確認。未選択なら現在行を選択する。JobTab=True はジョブタブ(ヘッダ行0は対象外)。
    ''' MultiSel=False の時は現在行だけにする。
    ''' </summary>
    Private Function ChkSelRow(ByVal Dgv As DataGridView, ByVal MultiSel As Boolean, ByVal JobTab As Boolean) As Boolean
        ' An empty grid has nothing to select.
        If Dgv.Rows.Count = 0 Then Return False
        If Dgv.SelectedRows.Count = 0 Then
            If Dgv.CurrentCell Is Nothing Then Return False
            ' When nothing is selected, the current row becomes the selection.
            Dgv.Rows(Dgv.CurrentCell.RowIndex).Selected = True
        End If
        ' On a job tab the header row is never part of the selection.
        If JobTab AndAlso Dgv.Rows(0).Selected Then Dgv.Rows(0).Selected = False
        ' With rows 3, 4 and 5 selected and the cursor on 4, only row 4 remains selected.
        If Not MultiSel AndAlso Dgv.SelectedRows.Count > 1 AndAlso Dgv.CurrentCell IsNot Nothing Then
            Dim Cur As Integer = Dgv.CurrentCell.RowIndex
            Dgv.ClearSelection()
            Dgv.Rows(Cur).Selected = True
        End If
        ' The selection can be empty here, for example when the header row was the only selected
        ' row.
        If Dgv.SelectedRows.Count = 0 Then
            MessageBox.Show(ClsResource.Instance.GetString("FJ_Main_71"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    ''' <summary>作業フォルダとジョブファイルがあるか</summary>
    Private Function ChkJobFile() As Boolean
        ' Only the folder is checked, not any single job file.
        If Directory.Exists(m_JobWorkPath) Then Return True
        MessageBox.Show(ClsResource.Instance.GetString("FJ_Main_72") & vbCrLf & m_JobWorkPath, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

    ''' <summary>エミュレータ動作中はジョブ操作不可</summary>
    Private Function CheckCantExecuteBecauseEmulator(ByVal sender As Object) As Boolean
        ' The flag is read for this editor's robot only.
        If Not g_EmulatorJobWorking(m_RbtNo) Then Return False
        MessageBox.Show(My.Resources.ResourceManager.GetString("JO_CantExecuteEmulating"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return True
    End Function

    ''' <summary>ジョブ一覧を変更した時、保存を促す</summary>
    Private Sub ShowJobMustSaveMessage()
        MessageBox.Show(My.Resources.ResourceManager.GetString("JO_JobMustSave"), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' 未保存のジョブタブがあれば保存の確認。閉じてよければ False(未変更または保存済み)。
    ''' </summary>
    Public Function ChkEdit() As Boolean
        ' A tab whose caption starts with EDIT_MARK is unsaved. The question is asked once, at the
        ' first such tab, and the answer covers all of them.
        For i As Integer = 1 To TabControl1.TabPages.Count - 1
            If TabControl1.TabPages(i).Text.IndexOf(EDIT_MARK) <> 0 Then Continue For
            Dim res As DialogResult = MessageBox.Show(ClsResource.Instance.GetString("FJ_Main_62"), "Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            ' Cancel returns True, so FormClosing cancels the close.
            If res = DialogResult.Cancel Then Return True
            ' No returns False, so the editor closes without saving.
            If res = DialogResult.No Then Return False
            ' Yes saves each marked tab in turn. Each tab is selected first because SaveJobFile
            ' works on the selected tab. The first failed save returns True and keeps the editor
            ' open.
            For p As Integer = 1 To TabControl1.TabPages.Count - 1
                If TabControl1.TabPages(p).Text.IndexOf(EDIT_MARK) = 0 Then
                    TabControl1.SelectedIndex = p
                    If SaveJobFile() = False Then Return True
                End If
            Next
            Return False
        Next
        Return False
    End Function

    ''' <summary>未保存のジョブがあればそのメッセージ(無ければ "")</summary>
    Public Function CheckChangedJobExisis() As String
        ' Names are captions without the mark. Two marked tabs on robot 0 give "R1: " followed by
        ' both names, comma-separated, then the FJ_Main_62 text on the next line.
        Dim Jobs As New List(Of String)
        For i As Integer = 1 To TabControl1.TabPages.Count - 1
            If TabControl1.TabPages(i).Text.IndexOf(EDIT_MARK) = 0 Then Jobs.Add(TabControl1.TabPages(i).Text.Substring(EDIT_MARK.Length))
        Next
        If Jobs.Count = 0 Then Return ""
        Return String.Format("R{0}: ", m_RbtNo + 1) & String.Join(", ", Jobs) & vbCrLf & ClsResource.Instance.GetString("FJ_Main_62")
    End Function

    ''' <summary>選択行の中に円弧3点(開始-終了)の間があれば True(貼り付け不可)</summary>
    Private Function ChkArc3(ByVal Dgv As DataGridView) As Boolean
        ' Only the row just above the cursor is inspected.
        If Dgv.CurrentCell Is Nothing Then Return False
        Dim Row As Integer = Dgv.CurrentCell.RowIndex
        ' Row 0 is the job's header line (no command): step 1 has no arc start above it.
        If Row < 2 Then Return False
        ' These four command numbers are compared with the command of the row above; a match
        ' returns True.
        Dim Start() As Integer = {&H4, &H54, &HC, &H5C}
        Dim CmdNo As Integer, TypeNo As Integer
        GetCmdType(CStr(Dgv.Rows(Row - 1).Cells(0).Value), CmdNo, TypeNo)
        Return Array.IndexOf(Start, CmdNo) >= 0
    End Function

    ''' <summary>
    ''' 命令追加位置の確認。-1:上にのみ追加可, 1:下にのみ追加可, 0:両方可
    ''' </summary>
    Public Function ChkAddRow() As Integer
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing OrElse Dgv.CurrentCell Is Nothing Then Return 0
        Dim Row As Integer = Dgv.CurrentCell.RowIndex
        Dim EndPos As Integer = GetJobEndPos(Dgv)
        ' Cursor on or past the end row: new steps only above, so nothing follows the end. Cursor
        ' on the header: only below. With the end at row 8, cursor 8 gives -1, cursor 0 gives 1
        ' and cursor 4 gives 0.
        If Row >= EndPos Then Return -1
        If Row <= 0 Then Return 1
        Return 0
    End Function

    ''' <summary>命令追加の可否(ステップ数上限)</summary>
    Public Function ChkCmdAdd(ByVal Arc3 As Boolean) As Boolean
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Return False
        ' An Arc3 insertion takes two steps. With the end step at STEPNO_MAX - 1, a single step
        ' still fits, but an Arc3 pair doesn't.
        Dim Add As Integer = If(Arc3, 2, 1)
        If GetJobEndStepNo(Dgv) + Add > STEPNO_MAX Then
            MessageBox.Show(ClsResource.Instance.GetString("FJ_Main_84"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    Private Function CurrentJobGrid() As DataGridView
        Dim Index As Integer = TabControl1.SelectedIndex
        ' Page 0 is the list. On a job page the first control is its grid, the only control
        ' OpenJob adds.
        If Index <= 0 Then Return Nothing
        Return TryCast(TabControl1.TabPages(Index).Controls(0), DataGridView)
    End Function

    Private Function ChkMachineFile(ByRef File As String) As Boolean
        ' NewJobFile passes this path to the new-job dialog only when the file exists.
        Return ChkDataFile(50000, File)
    End Function

    Private Function ChkSystemFile(ByRef File As String) As Boolean
        Return ChkDataFile(50100, File)
    End Function

    ''' <summary>作業フォルダの特殊データ(機械データ J-50.RBT 等)のパス</summary>
    Private Function ChkDataFile(ByVal JobNo As Integer, ByRef File As String) As Boolean
        ' The path is built from the work folder, then ClsJobFile.JobDirName, then JobFileName for
        ' the number. File is set even when the file doesn't exist.
        File = Path.Combine(Path.Combine(m_JobWorkPath, m_JobFile.JobDirName(JobNo)), m_JobFile.JobFileName(JobNo))
        Return IO.File.Exists(File)
    End Function
#End Region

#Region "保存・送信"
    ''' <summary>表示中のジョブタブを保存する(バイナリ化・インデックス作成・ユーザーフォルダへコピー)</summary>
    Private Function SaveJobFile() As Boolean
        Dim Index As Integer = TabControl1.SelectedIndex
        If Index <= 0 Then Return False
        Dim Dgv As DataGridView = CType(TabControl1.TabPages(Index).Controls(0), DataGridView)
        ' A page at index i belongs to the entry with TabNo i + 1, following OpenJob's numbering.
        Dim Row As Integer = m_JobTabList.FindIndex(Function(t) t.TabNo = Index + 1)
        If Row < 0 Then Return False
        ' This is the job's work-folder file, which TextToBin writes.
        Dim File As String = CStr(m_Data.Rows(Row)(0))
        Dim JobNo As Integer = m_JobTabList(Row).JobNo

        ' ステップ数をヘッダへ反映
        Dim Head() As String = Split(CStr(Dgv.Rows(0).Cells(1).Value), " ")
        ' Field 10 of the header gets the end step number; a header of 10 fields or fewer is left
        ' as it is. An end at step 25 writes "25".
        If Head.Length > 10 Then
            Head(10) = GetJobEndStepNo(Dgv).ToString
            Dgv.Rows(0).Cells(1).Value = String.Join(" ", Head)
        End If

        Dim ToBin As New ClsToBin
        ' On failure nothing else changes: the tab keeps its mark and the history isn't marked as
        ' saved.
        If ToBin.TextToBin(File, Dgv) = False Then Return False

        Dim Hist As ClsStepHist = Nothing
        ' Records the current history version as the saved one.
        If GetHistClass(Index, Hist) Then Hist.UpdateSavedVer()
        Dim Txt As String = TabControl1.TabPages(Index).Text
        ' Removing the mark makes DrawItem paint the caption in the normal color again, and
        ' ChkEdit skips the tab.
        If Txt.IndexOf(EDIT_MARK) = 0 Then TabControl1.TabPages(Index).Text = Txt.Substring(EDIT_MARK.Length)

        ' The list is rebuilt with Init=False, keeping the tab mapping, so the index files below
        ' come from the updated list.
        CrtJobFileList(False)
        ' The index files go to the user folder together with the job file.
        Dim Files As New List(Of String)(SaveJobIndexFile())
        Files.Add(File)
        ' The job stays in the changed list after the save, so SendChangedJobs can send it later.
        If Not m_ChangedJobList.Contains(JobNo.ToString) Then m_ChangedJobList.Add(JobNo.ToString)
        ' A failed copy still returns True, because the save is done in the work folder;
        ' OnUploadJobFailed handles the user-folder side.
        If CopyToUserFolder(Files, Nothing) = False Then
            ClsJobEditCmm.OnUploadJobFailed(m_JobWorkPath, m_JobPath)
        End If
        Return True
    End Function

    ''' <summary>作業フォルダのインデックスファイル(rc.id, rc30.idx, rc30.srt)を作り直す</summary>
    Public Function SaveJobIndexFile() As List(Of String)
        Dim Idx As New ClsCreateIdx
        ' Clone copies only the schema. Rows above JOBNO_MAX, the special data, are left out of
        ' the index.
        Dim Jobs As DataTable = m_Data.Clone()
        For Each r As DataRow In m_Data.Rows
            If CInt(r(1)) <= JOBNO_MAX Then Jobs.ImportRow(r)
        Next
        Idx.SetDataTbl = Jobs
        ' Returns the paths of the files written, which callers copy to the user folder.
        Return Idx.CrtIdxFile(m_JobWorkPath)
    End Function

    ''' <summary>作業フォルダのファイルをユーザーフォルダの同じ場所へコピー</summary>
    Private Function CopyToUserFolder(ByVal File As String, ByVal Progress As frmProgress) As Boolean
        ' An empty path counts as success and copies nothing.
        If String.IsNullOrEmpty(File) Then Return True
        Return CopyToUserFolder(New List(Of String) From {File}, Progress)
    End Function

    Private Function CopyToUserFolder(ByVal Files As List(Of String), ByVal Progress As frmProgress) As Boolean
        Dim Ret As Boolean = True
        For Each f As String In Files
            Try
                Dim Dst As String = ToUserPath(f)
                Dim Dir As String = Path.GetDirectoryName(Dst)
                If Not Directory.Exists(Dir) Then Directory.CreateDirectory(Dir)
                ' The read-only attribute is cleared first, so overwriting the older copy can
                ' succeed.
                If IO.File.Exists(Dst) Then UserUtility.ClearReadOnlyAttribute(Dst)
                IO.File.Copy(f, Dst, True)
            Catch ex As Exception
                ' The error is only written to the console. The loop goes on with the next file,
                ' and the result is False if any copy failed.
                Console.WriteLine("{0} L{1} {2}", System.Reflection.MethodBase.GetCurrentMethod().Name, GetLineNumber(), ex.Message)
                Ret = False
            End Try
            If Progress IsNot Nothing Then
                ' The bar moves one step per file, clamped at its Maximum.
                Progress.ProgressBar1.Value = Math.Min(Progress.ProgressBar1.Maximum, Progress.ProgressBar1.Value + 1)
                Progress.Refresh()
            End If
        Next
        Return Ret
    End Function

    ''' <summary>削除した作業フォルダのジョブをユーザーフォルダからも削除する</summary>
    Private Function RemoveUserFile(ByVal File As String) As Boolean
        Dim Dst As String = ToUserPath(File)
        ' A file already missing from the user folder counts as removed.
        If Not IO.File.Exists(Dst) Then Return True
        Return UserUtility.RemoveFile(Dst)
    End Function

    Private Function ToUserPath(ByVal WorkFile As String) As String
        ' Both paths are compared in full form, ignoring case. Work folder W and file W\Sub\a give
        ' m_JobPath\Sub\a. A file outside the work folder goes to the top of the user folder under
        ' its own name.
        Dim Full As String = Path.GetFullPath(WorkFile)
        Dim Work As String = Path.GetFullPath(m_JobWorkPath).TrimEnd(Path.DirectorySeparatorChar)
        If Full.StartsWith(Work, StringComparison.OrdinalIgnoreCase) Then
            Return Path.Combine(m_JobPath, Full.Substring(Work.Length + 1))
        End If
        Return Path.Combine(m_JobPath, Path.GetFileName(WorkFile))
    End Function

    ''' <summary>ジョブ送信間隔(JobEditor.ini [COMM_n] Interval)</summary>
    Private Function ReadJobSendInterval() As Integer
        ' The section name is SEC_NAME followed by the 1-based robot number. DEF_JOBSEND_INTERVAL
        ' applies when the key is missing.
        Return m_CjobComm.ReadIniInt(SEC_NAME & (m_RbtNo + 1).ToString, K_INTERVAL, DEF_JOBSEND_INTERVAL, EDITOR_INI)
    End Function

    ''' <summary>
    ''' 変更したジョブをロボット(エミュレータ)へ送信する。Confirm=True で送信前に確認、AutoClose=True で完了後に閉じる。
    ''' </summary>
    Public Function SendChangedJobs(ByVal Confirm As Boolean, ByVal AutoClose As Boolean) As DialogResult
        ' With nothing to send, OK is returned without any dialog.
        If m_ChangedJobList.Count = 0 Then Return DialogResult.OK
        If Confirm Then
            Dim ans As DialogResult = MessageBox.Show(ClsResource.Instance.GetString("FJ_JobComm_02") & vbCrLf & String.Join(", ", m_ChangedJobList), "Question", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            ' Any answer other than OK goes back to the caller, and nothing is sent.
            If ans <> DialogResult.OK Then Return ans
        End If
        Dim JobMap As New Dictionary(Of String, String)
        ' Maps job number text to list column 2 for the send form. A later row with the same
        ' number overwrites an earlier one.
        For Each r As DataRow In m_Data.Rows
            JobMap(CStr(r(1))) = CStr(r(2))
        Next
        Dim ProgForm As New FrmJobComm
        ProgForm.JobPath = m_JobWorkPath
        ProgForm.RbtNo = m_RbtNo
        ProgForm.ProcType() = 1
        ' The form gets a copy of the list. The list itself isn't cleared here;
        ' ClearChangedJobList does that.
        ProgForm.SendJobs = New List(Of String)(m_ChangedJobList)
        ProgForm.JobMap = JobMap
        ProgForm.SendInterval = ReadJobSendInterval()
        ' Modal: the form's result is returned, and the form is disposed first.
        Dim res As DialogResult = ProgForm.ShowDialog()
        ProgForm.Dispose()
        Return res
    End Function

    Public Sub ClearChangedJobList()
        m_ChangedJobList.Clear()
    End Sub

    ''' <summary>選択ステップの内容をテキストでクリップボードへ</summary>
    Private Sub CpClipboard()
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        Dim sb As New System.Text.StringBuilder
        ' The header row is skipped and rows come in grid order. Each line holds step, command,
        ' type and raw parameters, separated by tabs, with character 2 shown as a space.
        For i As Integer = 1 To Dgv.Rows.Count - 1
            If Not Dgv.Rows(i).Selected Then Continue For
            sb.AppendLine(String.Join(vbTab, {CStr(Dgv.Rows(i).Cells(1).Value), CStr(Dgv.Rows(i).Cells(2).Value), CStr(Dgv.Rows(i).Cells(3).Value), CStr(Dgv.Rows(i).Cells(4).Value).Replace(ChrW(2), " ")}))
        Next
        Try
            ' When no step row is selected nothing is placed on the clipboard. Clipboard errors
            ' are ignored.
            If sb.Length > 0 Then Clipboard.SetText(sb.ToString)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "ジョブ管理"
    ''' <summary>新規ジョブ作成(メニュー1_1)</summary>
    Public Sub NewJobFile()
        If CheckCantExecuteBecauseEmulator(Nothing) Then Exit Sub
        Dim f As New FrmNewJobFile
        f.JobPath = m_JobWorkPath
        f.RbtNo = m_RbtNo
        f.SetKind = m_Kind
        Dim MdFile As String = ""
        ' The path goes to the dialog only when that data file exists.
        If ChkMachineFile(MdFile) Then f.Mdfile = MdFile
        ' Cancel changes nothing.
        If f.ShowDialog() <> DialogResult.OK Then f.Dispose() : Exit Sub
        ' The dialog reports the new file and number, which drive the list and index update.
        AfterJobFileChange(f.GetJobFile, f.GetJobNo)
        f.Dispose()
    End Sub

    ''' <summary>ジョブコピー(Rename=False, メニュー1_2)・名前変更(Rename=True, メニュー1_3)</summary>
    Public Sub CopyJobFile(ByVal Rename As Boolean)
        If CheckCantExecuteBecauseEmulator(Nothing) Then Exit Sub
        ' An empty list offers nothing to copy.
        If m_Data.Rows.Count <= 0 Then Exit Sub
        If ChkSelRow(DataGridView1, False, False) = False Then Exit Sub
        ' ChkSelRow has narrowed the selection to the current row, so the cursor row is the job.
        Dim Row As Integer = DataGridView1.CurrentCell.RowIndex
        ' Special data rows above JOBNO_MAX can't be copied or renamed.
        If CInt(m_Data.Rows(Row)(1)) > JOBNO_MAX Then Exit Sub
        ' A job with an open tab can't be renamed, since its tab and history are tied to the old
        ' file.
        If Rename AndAlso m_JobTabList(Row).TabNo <> 0 Then
            MessageBox.Show(ClsResource.Instance.GetString("FJ_Main_66"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim f As New FrmJobCopy
        f.JobPath = m_JobWorkPath
        f.RbtNo = m_RbtNo
        ' ProcType 1 renames, 0 copies.
        f.ProcType = If(Rename, 1, 0)
        f.JobFile = CStr(m_Data.Rows(Row)(0))
        f.JobNo = CStr(m_Data.Rows(Row)(1))
        ' Character 2 in the stored name is shown to the user as a space.
        f.JobName = CStr(m_Data.Rows(Row)(2)).Replace(ChrW(2), " ")
        If f.ShowDialog() <> DialogResult.OK Then f.Dispose() : Exit Sub
        ' When a rename changed the job number, the old file is removed from the user folder as
        ' well. Either kind of rename drops the old m_JobTabList entry, and AfterJobFileChange
        ' adds one for the resulting number.
        If Rename AndAlso f.GetJobNoChg Then
            RemoveUserFile(CStr(m_Data.Rows(Row)(0)))
            m_JobTabList.RemoveAt(Row)
        ElseIf Rename Then
            m_JobTabList.RemoveAt(Row)
        End If
        AfterJobFileChange(f.JobFile, f.JobNo)
        f.Dispose()
    End Sub

    ''' <summary>ジョブを作成・変更した後: 一覧・タブ表・インデックスを更新し、ユーザーフォルダへ</summary>
    Private Sub AfterJobFileChange(ByVal File As String, ByVal JobNo As String)
        ' Init=False keeps the open-tab mapping. An entry for a new job number comes from
        ' AddJobTabList.
        CrtJobFileList(False)
        ' JobNo arrives as text and is converted for the comparison.
        If m_JobTabList.FindIndex(Function(t) t.JobNo = CInt(JobNo)) < 0 Then AddJobTabList(JobNo)
        Dim Files As New List(Of String)(SaveJobIndexFile())
        Files.Add(File)
        If Not m_ChangedJobList.Contains(JobNo) Then m_ChangedJobList.Add(JobNo)
        If CopyToUserFolder(Files, Nothing) = False Then ClsJobEditCmm.OnUploadJobFailed(m_JobWorkPath, m_JobPath)
    End Sub
#End Region

#Region "命令追加・訂正"
    ''' <summary>命令追加(FrmEdit 追加モード)</summary>
    Private Sub CmdAdd()
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        If ChkSelRow(Dgv, False, True) = False Then Exit Sub
        ' Mode 1 with an empty command, parameter and step opens FrmEdit for adding.
        Dim f As New FrmEdit(Me, 1, "", "", "")
        f.RbtNo = m_RbtNo
        f.SetHeader = CStr(Dgv.Rows(0).Cells(1).Value)
        Dim p As New ClsPoint With {.RbtNo = m_RbtNo}
        ' The ClsPoint is loaded with the grid's points, so the editor knows the point numbers
        ' already in use.
        p.SetPoint(Dgv)
        f.PointCls = p
        ' The editor is modeless. Its result comes back through EndCmdAdd or EndCmdChange.
        ShowEditor(f)
    End Sub

    ''' <summary>命令訂正(FrmEdit 訂正モード)</summary>
    Private Sub CmdChange()
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        If ChkSelRow(Dgv, False, True) = False Then Exit Sub
        Dim CmdType As String = "", Param As String = "", StepNo As String = ""
        ' GetCmdParam fills the command key, parameters and step number that seed FrmEdit.
        GetCmdParam(CmdType, Param, StepNo)
        Dim CmdNo As Integer, TypeNo As Integer
        GetCmdType(CmdType, CmdNo, TypeNo)
        ' The end command can't be changed.
        If CmdNo = JOB_END Then Exit Sub
        Dim f As New FrmEdit(Me, 0, CmdType, Param, StepNo)
        f.RbtNo = m_RbtNo
        f.SetHeader = CStr(Dgv.Rows(0).Cells(1).Value)
        Dim p As New ClsPoint With {.RbtNo = m_RbtNo}
        p.SetPoint(Dgv)
        f.PointCls = p
        ShowEditor(f)
    End Sub

    Private Sub ShowEditor(ByVal f As FrmEdit)
        ' Tabs and the view's mode switch stay locked while the editor is open, and its FormClosed
        ' handler unlocks them.
        SetEnable(False, True)
        AddHandler f.FormClosed, Sub(s, ev) SetEnable(True, True)
        f.Show(Me)
    End Sub

    ''' <summary>命令訂正の反映(FrmEdit から)</summary>
    Public Sub EndCmdChange(ByVal FEdit As FrmEdit)
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        ' The cursor row is the one the editor opened on, because the tabs stayed locked in
        ' between.
        Dim Row As Integer = Dgv.CurrentCell.RowIndex
        ' Unchanged parameters leave no history entry and no edit mark.
        If CStr(Dgv.Rows(Row).Cells(4).Value) = FEdit.GetEditParam Then Exit Sub
        Dim Hist As ClsStepHist = Nothing
        Dim HistOk As Boolean = GetHistClass(TabControl1.SelectedIndex, Hist)
        ' The version is advanced before the snapshot, so this change is an undo step of its own.
        If HistOk Then Hist.VerUpdate()
        Dim Before As DataGridViewRow = GetRowData(Dgv, Row)
        Dgv.Rows(Row).Cells(2).Value = FEdit.GetCmdName
        Dgv.Rows(Row).Cells(3).Value = FEdit.GetTypeName
        Dgv.Rows(Row).Cells(4).Value = FEdit.GetEditParam
        SetParamSeq(Dgv.Rows(Row))
        If HistOk Then Hist.SetHistory(Row, Before, ClsStepHist.KIND.CHANGE, GetRowData(Dgv, Row))
        ApplyPointInfo(Dgv, FEdit.PointCls, FEdit.GetPointInfo, Hist, HistOk)
        MarkEdited(TabControl1.SelectedIndex)
        ' The marks in m_Ccorn are rebuilt from the changed grid and shown again.
        m_Ccorn.Create(Dgv)
        m_Ccorn.Visible(Dgv)
    End Sub

    ''' <summary>命令追加の反映(FrmEdit から)。Upper=True は現在行の上へ</summary>
    Public Sub EndCmdAdd(ByVal FEdit As FrmEdit, ByVal Upper As Boolean, ByVal Arc3 As Boolean)
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        Dim Row As Integer = Dgv.CurrentCell.RowIndex
        ' With the cursor on row 4, Upper gives 4 and otherwise 5. Clamping to 1 up to the end row
        ' keeps a new step below the header and never after the end, so below an end row it goes
        ' in front of the end.
        Dim Ins As Integer = If(Upper, Row, Row + 1)
        Ins = Math.Max(1, Math.Min(Ins, GetJobEndPos(Dgv)))
        Dim Param() As String = Split(FEdit.GetEditParam, " ")
        ' FrmEdit's parameters are split on spaces. With Arc3 the history version isn't advanced,
        ' so the step joins the current undo version.
        AddStep(FEdit.GetCmdNo, FEdit.GetTypeNo, Param, Not Arc3, Ins)
        Dim Hist As ClsStepHist = Nothing
        Dim HistOk As Boolean = GetHistClass(TabControl1.SelectedIndex, Hist)
        ApplyPointInfo(Dgv, FEdit.PointCls, FEdit.GetPointInfo, Hist, HistOk)
        ' Called after the point rows exist in the grid.
        FEdit.PointInfoUpdate()
        ' The cursor moves to the inserted row, clamped to the grid.
        Dgv.CurrentCell = Dgv.Rows(Math.Min(Ins, Dgv.Rows.Count - 1)).Cells(1)
    End Sub

    ''' <summary>FrmEdit/FrmJobFilter で作ったポイントのうち、グリッドに無い番号だけポイント行を追加(既存のポイントはそのまま)</summary>
    Private Sub ApplyPointInfo(ByVal Dgv As DataGridView, ByVal PointCls As ClsPoint, ByVal Info As List(Of FrmEdit.POINT_INFO), ByVal Hist As ClsStepHist, ByVal HistOk As Boolean)
        ' Nothing to add without point data from the editing form.
        If PointCls Is Nothing OrElse Info Is Nothing Then Exit Sub
        For Each pi As FrmEdit.POINT_INFO In Info
            ' Reloaded on every pass, so a point added earlier in this loop counts as existing,
            ' and a duplicate number in Info adds only one row.
            PointCls.SetPoint(Dgv)
            If PointCls.ChkPoint(pi.NewPointNo) OrElse PointCls.CrtPointPara(pi.NewPointNo) = False Then Continue For
            ' New point rows are appended at the end of the grid, after the existing points.
            Dim Row As Integer = Dgv.Rows.Add()
            Dgv.Rows(Row).Cells(0).Value = POINT_CMD_TYPE
            Dgv.Rows(Row).Cells(2).Value = PointCls.GetCmdName
            Dgv.Rows(Row).Cells(3).Value = PointCls.GetTypeName
            Dgv.Rows(Row).Cells(4).Value = PointCls.GetParam
            SetParamSeq(Dgv.Rows(Row))
            ' An insertion has no before-snapshot.
            If HistOk Then Hist.SetHistory(Row, Nothing, ClsStepHist.KIND.INSERT, GetRowData(Dgv, Row))
        Next
        ' Renumbers the point rows after the additions.
        DgvPointStepNo(Dgv)
    End Sub

    ''' <summary>
    ''' ステップを1つ追加する。StepNo=0 は現在行の下(現在行がエンド以降ならエンドの前)、それ以外はその行位置へ挿入。
    ''' </summary>
    Public Function AddStep(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param() As String, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean
        Dim Data As New ADD_STEP_DATA With {.CmdNo = CmdNo, .TypeNo = TypeNo, .Param = Param}
        ' A single step is a one-element AddSteps call.
        Return AddSteps({Data}, HistoryUpDate, StepNo)
    End Function

    ''' <summary>ステップを続けて追加する(StepNo は AddStep と同じ)</summary>
    Public Function AddSteps(ByVal Steps() As ADD_STEP_DATA, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean
        ' The tab index is taken once, so history and the edit mark go to the same tab throughout.
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Return False
        Dim EndPos As Integer = GetJobEndPos(Dgv)
        If EndPos < 0 Then Return False
        ' If the end step number plus the number of new steps passes STEPNO_MAX, nothing is
        ' inserted.
        If GetJobEndStepNo(Dgv) + Steps.Length > STEPNO_MAX Then Return False
        Dim Row As Integer
        ' A positive StepNo is used directly as the row, since step n sits in row n. Otherwise the
        ' row after the cursor is used, or the end row when there is no cursor. The clamp turns
        ' StepNo 500 with the end at row 20 into row 20, in front of the end.
        If StepNo > 0 Then
            Row = StepNo
        ElseIf Dgv.CurrentCell IsNot Nothing Then
            Row = Dgv.CurrentCell.RowIndex + 1
        Else
            Row = EndPos
        End If
        Row = Math.Max(1, Math.Min(Row, EndPos))

        Dim Hist As ClsStepHist = Nothing
        Dim HistOk As Boolean = GetHistClass(TabIndex, Hist)
        ' HistoryUpDate=True makes all the steps one new undo version; False adds them to the
        ' current version.
        If HistOk AndAlso HistoryUpDate Then Hist.VerUpdate()
        ' m_SelChgRest is True while rows are inserted, and it is reset on both exits below.
        m_SelChgRest = True
        For Each s As ADD_STEP_DATA In Steps
            Dim CInfo As New ClsJobDefine.CMD_INFO
            Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
            ' An undefined command stops the loop. Steps inserted earlier in this call stay in the
            ' grid.
            If ClsJobDefine.Instance.GetDefineSem(CByte(s.CmdNo), CByte(s.TypeNo), CInfo, DInfo) = False Then
                m_SelChgRest = False
                Return False
            End If
            ' Insert shifts the end and later rows down. Advancing Row keeps the steps in array
            ' order.
            Dgv.Rows.Insert(Row)
            Dgv.Rows(Row).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Dgv.Rows(Row).Cells(0).Value = s.CmdNo.ToString & "," & s.TypeNo.ToString
            Dgv.Rows(Row).Cells(2).Value = CInfo.CmdName
            Dgv.Rows(Row).Cells(3).Value = CInfo.TypeName
            Dgv.Rows(Row).Cells(4).Value = If(s.Param Is Nothing, "", String.Join(" ", s.Param))
            ChgColum(s.CmdNo, s.TypeNo, Dgv)
            SetParamSeq(Dgv.Rows(Row))
            If HistOk Then Hist.SetHistory(Row, Nothing, ClsStepHist.KIND.INSERT, GetRowData(Dgv, Row))
            Row += 1
        Next
        m_SelChgRest = False
        ' 挿入位置を指定された時(溶接条件のジョブ出力など)はカーソルと選択をそのままにする
        ChgStepNo(If(StepNo > 0, 0, Row - 1), Dgv)
        SetJobTabCol(Dgv)
        MarkEdited(TabIndex)
        If m_Ccorn IsNot Nothing Then
            m_Ccorn.Create(Dgv)
            m_Ccorn.Visible(Dgv)
        End If
        Return True
    End Function

    ''' <summary>ジョブのステップ数(エンド命令まで)</summary>
    Public Function GetJobStepsCount() As Integer
        ' Counts rows 1 up to the end row, end included: an end at row 5 gives 5. No end gives 0.
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Return 0
        Return Math.Max(0, GetJobEndPos(Dgv))
    End Function

    ''' <summary>履歴のバージョンを進める(続く編集を1回の元に戻すにまとめる)</summary>
    Public Function HistoryVersionUpDate() As Boolean
        Dim Hist As ClsStepHist = Nothing
        ' Only a job tab with a history can advance.
        If GetHistClass(TabControl1.SelectedIndex, Hist) = False Then Return False
        Hist.VerUpdate()
        Return True
    End Function

    ''' <summary>直前の編集を元に戻す</summary>
    Public Sub UndoExecution()
        UndoProc()
    End Sub

    ''' <summary>選択ステップの削除。HistoryUpDate=False は現在の履歴バージョンに含める</summary>
    Public Function DelStep(ByVal HistoryUpDate As Boolean, ByVal Dummy As Integer) As Boolean
        Dim Dgv As DataGridView = CurrentJobGrid()
        ' Any selection will do; StepDelete works on the selected rows.
        If Dgv Is Nothing OrElse Dgv.SelectedRows.Count = 0 Then Return False
        StepDelete(HistoryUpDate)
        Return True
    End Function

    ''' <summary>フィルタ画面で訂正したステップ(StepNo)の反映</summary>
    Public Sub FilterCmdChange(ByVal FFilter As FrmJobFilter, ByVal StepNo As Integer, ByVal Param As String)
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        Dim EndPos As Integer = GetJobEndPos(Dgv)
        ' The target is matched by the step number text in column 1, searching only rows before
        ' the end, so point rows are never matched. Only the first match is changed.
        For Row As Integer = 1 To EndPos - 1
            If CStr(Dgv.Rows(Row).Cells(1).Value) <> StepNo.ToString Then Continue For
            ' An unchanged parameter leaves no history entry and no mark.
            If CStr(Dgv.Rows(Row).Cells(4).Value) = Param Then Exit For
            Dim Hist As ClsStepHist = Nothing
            Dim HistOk As Boolean = GetHistClass(TabControl1.SelectedIndex, Hist)
            If HistOk Then Hist.VerUpdate()
            Dim Before As DataGridViewRow = GetRowData(Dgv, Row)
            Dgv.Rows(Row).Cells(2).Value = FFilter.GetCmdName
            Dgv.Rows(Row).Cells(3).Value = FFilter.GetTypeName
            Dgv.Rows(Row).Cells(4).Value = Param
            SetParamSeq(Dgv.Rows(Row))
            If HistOk Then Hist.SetHistory(Row, Before, ClsStepHist.KIND.CHANGE, GetRowData(Dgv, Row))
            ApplyPointInfo(Dgv, FFilter.PointCls, FFilter.GetPointInfo, Hist, HistOk)
            MarkEdited(TabControl1.SelectedIndex)
            Exit For
        Next
    End Sub

    ''' <summary>タブに未保存マーク("* ")を付ける</summary>
    Private Sub MarkEdited(ByVal TabIndex As Integer)
        If TabIndex <= 0 Then Exit Sub
        ' A tab already marked isn't marked twice. DrawItem paints marked captions red, and
        ' ChkEdit and SaveJobFile look for the mark at position 0.
        If TabControl1.TabPages(TabIndex).Text.IndexOf(EDIT_MARK) <> 0 Then
            TabControl1.TabPages(TabIndex).Text = EDIT_MARK & TabControl1.TabPages(TabIndex).Text
        End If
    End Sub

    ''' <summary>ジョブタブのメニュー項目の表示(ジョブ一覧表示中は編集項目を隠す)</summary>
    Private Sub JobTabMenu()
        ' Page 0 is the job list.
        Dim JobTab As Boolean = TabControl1.SelectedIndex > 0
        For Each item As ToolStripItem In ContextMenuStrip2.Items
            ' ToolStripMenuItem_2_5 keeps its own state.
            If item Is ToolStripMenuItem_2_5 Then Continue For
            item.Enabled = JobTab
        Next
        ' These two are set after the loop as well, so they follow JobTab even if they aren't
        ' direct items of the strip.
        ToolStripMenuItem_2_7.Enabled = JobTab
        ToolStripMenuItem_2_8.Enabled = JobTab
    End Sub

    ''' <summary>フィルタ表示(命令選択→抽出画面)</summary>
    Private Sub FilterProc()
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        Dim fc As New FrmCmdFilter With {.RbtNo = m_RbtNo}
        ' Cancelling the command choice skips the filter form.
        If fc.ShowDialog(Me) <> DialogResult.OK Then fc.Dispose() : Exit Sub
        fc.Dispose()
        Dim f As New FrmJobFilter
        f.SetParent = Me
        f.RbtNo = m_RbtNo
        f.SetHeader = CStr(Dgv.Rows(0).Cells(1).Value)
        ' The filter form works on this grid, and its changes come back through FilterCmdChange.
        f.SetDgv = Dgv
        Dim p As New ClsPoint With {.RbtNo = m_RbtNo}
        p.SetPoint(Dgv)
        f.PointCls = p
        SetEnable(False, True)
        ' Finally re-enables the tabs and disposes the form even if ShowDialog throws.
        Try
            f.ShowDialog(Me)
        Finally
            SetEnable(True, True)
            f.Dispose()
        End Try
    End Sub

    ''' <summary>溶接条件一括変更</summary>
    Private Sub WeldCond()
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        ' Several rows may be selected.
        If ChkSelRow(Dgv, True, True) = False Then Exit Sub
        Dim f As New FrmWeldCond With {.RbtNo = m_RbtNo}
        If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
        Dim Info As New ClsWeldCond.WeldData
        ' The settings are read before the dialog is disposed.
        f.GetInfo(Info)
        f.Dispose()
        Dim Cond As New ClsWeldCond
        ' The changer reports 1, 0 or -1 per step. An exception becomes -1, which stops the loop;
        ' steps changed before it stay in the grid and in the undo version.
        ChangeSelectedSteps(Dgv, Function(CmdNo, TypeNo, Param, ByRef NewParam)
                                     Try
                                         Dim r As Integer = Cond.WeldCond(CmdNo, TypeNo, Info, Param)
                                         NewParam = Cond.GetParam
                                         Return r
                                     Catch ex As Exception
                                         ' パラメータが範囲外: このステップ以降は変えない
                                         MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                         Return -1
                                     End Try
                                 End Function)
    End Sub
#End Region

#Region "改善機能"
    ''' <summary>速度 F1～F3 を F4 にする</summary>
    Private Sub SpeedF4()
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        If ChkSelRow(Dgv, True, True) = False Then Exit Sub
        ' Each selected step goes through ClsSpeedF4, which decides whether it changes.
        Dim F4 As New ClsSpeedF4
        ChangeSelectedSteps(Dgv, Function(CmdNo, TypeNo, Param, ByRef NewParam)
                                     Dim r As Integer = F4.SpeedF4(CmdNo, TypeNo, Param)
                                     NewParam = F4.GetParam
                                     Return r
                                 End Function)
    End Sub

    ''' <summary>サーチ命令の速度変更</summary>
    Private Sub SrchSpeed()
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        If ChkSelRow(Dgv, True, True) = False Then Exit Sub
        Dim f As New FrmSrchSpeed With {.RbtNo = m_RbtNo}
        If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
        ' The dialog's values are copied into ClsSrchSpeed before the dialog is disposed.
        Dim Srch As New ClsSrchSpeed With {.SetData = f.GetData, .SetFlg = f.GetSetFlg}
        f.Dispose()
        ChangeSelectedSteps(Dgv, Function(CmdNo, TypeNo, Param, ByRef NewParam)
                                     Dim r As Integer = Srch.ChgSpeed(CmdNo, TypeNo, Param)
                                     NewParam = Srch.GetParam
                                     Return r
                                 End Function)
    End Sub

    ''' <summary>
    ''' The changer returns 1 with NewParam set to change the step, 0 to leave it, and -1 to stop at
    ''' this step.
    ''' </summary>
    Private Delegate Function StepChanger(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String, ByRef NewParam As String) As Integer

    ''' <summary>
    ''' 選択ステップのパラメータを Changer で変える(1:変更, 0:変更なし, -1:中止)。変更は1回の元に戻すにまとめる。
    ''' </summary>
    Private Sub ChangeSelectedSteps(ByVal Dgv As DataGridView, ByVal Changer As StepChanger)
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Hist As ClsStepHist = Nothing
        Dim HistOk As Boolean = GetHistClass(TabIndex, Hist)
        Dim ChgCnt As Integer = 0
        Dim EndPos As Integer = GetJobEndPos(Dgv)
        ' Only rows between the header and the end are changed, so the end and the point rows are
        ' never touched.
        For Row As Integer = 1 To EndPos - 1
            If Not Dgv.Rows(Row).Selected Then Continue For
            Dim CmdNo As Integer, TypeNo As Integer
            GetCmdType(CStr(Dgv.Rows(Row).Cells(0).Value), CmdNo, TypeNo)
            Dim NewParam As String = ""
            Dim r As Integer = Changer(CmdNo, TypeNo, CStr(Dgv.Rows(Row).Cells(4).Value), NewParam)
            If r = -1 Then Exit For
            If r <> 1 Then Continue For
            ' The version is advanced on the first real change only. Changer results 1, 0, 1 for
            ' three rows give one undo version holding two entries, and no result of 1 leaves the
            ' history unchanged.
            If ChgCnt = 0 AndAlso HistOk Then Hist.VerUpdate()
            Dim Before As DataGridViewRow = GetRowData(Dgv, Row)
            Dgv.Rows(Row).Cells(4).Value = NewParam
            SetParamSeq(Dgv.Rows(Row))
            If HistOk Then Hist.SetHistory(Row, Before, ClsStepHist.KIND.CHANGE, GetRowData(Dgv, Row))
            ChgCnt += 1
        Next
        ' The tab is marked only if a step changed.
        If ChgCnt > 0 Then MarkEdited(TabIndex)
    End Sub
#End Region

#Region "教示点編集"
    ''' <summary>
    ''' 教示点編集: 1 平行シフト, 2 ミラーシフト, 3 ツール方向シフト, 4 指定値に変更, 5 外部軸入替, 6 乗算。
    ''' 選択ステップの位置(ステップ内の座標、または参照するポイント行)を変える。
    ''' </summary>
    Private Sub TeachProc(ByVal Kind As Integer)
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        If ChkSelRow(Dgv, True, True) = False Then Exit Sub
        ' ChkStepOpe can still refuse the selection before any dialog opens.
        If ChkStepOpe(Dgv, True, False, True) = False Then Exit Sub
        Dim Header As String = CStr(Dgv.Rows(0).Cells(1).Value)
        Dim Transform As Func(Of Double(), Double())
        Dim SetFlg() As Boolean = Nothing
        ' SetSp stays -1 except in case 4, so the speed item is left alone.
        Dim SetSp As Integer = -1

        Select Case Kind
            Case 1
                Dim f As New FrmParallel With {.SetTitleNo = 1, .SetHeader = Header, .RbtNo = m_RbtNo}
                If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
                ' The data is cloned before the dialog is disposed, so the lambda keeps its
                ' values.
                Dim d() As Double = CType(f.GetData.Clone, Double())
                f.Dispose()
                Transform = Function(p) AddAxis(p, d)
            Case 2
                Dim f As New FrmMirror With {.SetHeader = Header, .SetRbtNo = m_RbtNo}
                If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
                Dim d() As Double = CType(f.GetData.Clone, Double())
                Dim Flg() As Boolean = CType(f.GetAxisFlg.Clone, Boolean())
                f.Dispose()
                Transform = Function(p) MirrorAxis(p, d, Flg)
            Case 3
                Dim f As New FrmToolDir With {.SetHeader = Header, .SetRbtNo = m_RbtNo}
                If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
                Dim d() As Double = CType(f.GetData.Clone, Double())
                f.Dispose()
                Transform = Function(p) ToolShift(p, d)
            Case 4
                Dim f As New FrmAxisInput2 With {.SetHeader = Header, .SetRbtNo = m_RbtNo}
                If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
                Dim d() As Double = CType(f.GetData.Clone, Double())
                Dim Flg() As Boolean = CType(f.GetSetFlg.Clone, Boolean())
                SetFlg = Flg
                SetSp = f.GetSetSp
                f.Dispose()
                ' Only flagged axes take the input value. With flags True, False and d(0) = 50, X
                ' becomes 50 and Y keeps its value.
                Transform = Function(p)
                                Dim r() As Double = CType(p.Clone, Double())
                                For i As Integer = 0 To Math.Min(r.Length, d.Length) - 1
                                    If i < Flg.Length AndAlso Flg(i) Then r(i) = d(i)
                                Next
                                Return r
                            End Function
            Case 5
                Dim f As New FrmExtChange With {.SetHeader = Header, .SetRbtNo = m_RbtNo}
                If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
                Dim Map() As Integer = CType(f.GetData.Clone, Integer())
                f.Dispose()
                Transform = Function(p) SwapExtAxis(p, Map)
            Case 6
                Dim f As New FrmAxisInput With {.SetTitleNo = 2, .SetHeader = Header, .SetRbtNo = m_RbtNo}
                If f.ShowDialog(Me) <> DialogResult.OK Then f.Dispose() : Exit Sub
                Dim d() As Double = CType(f.GetData.Clone, Double())
                f.Dispose()
                ' Each axis is multiplied by its factor: 10 times 1.5 gives 15. Axes beyond the
                ' shorter array are kept.
                Transform = Function(p)
                                Dim r() As Double = CType(p.Clone, Double())
                                For i As Integer = 0 To Math.Min(r.Length, d.Length) - 1
                                    r(i) = p(i) * d(i)
                                Next
                                Return r
                            End Function
            Case Else
                ' An unknown Kind does nothing.
                Exit Sub
        End Select
        ApplyTeach(Dgv, Transform, SetSp)
    End Sub

    Private Shared Function AddAxis(ByVal p() As Double, ByVal d() As Double) As Double()
        ' Works on a copy, so the caller's array is kept. p(0) = 100 and d(0) = 5 give 105, and
        ' elements past the shorter array are copied unchanged.
        Dim r() As Double = CType(p.Clone, Double())
        For i As Integer = 0 To Math.Min(r.Length, d.Length) - 1
            r(i) += d(i)
        Next
        Return r
    End Function

    ''' <summary>
    ''' ミラー(FrmMirror): X(0)・Y(1) は d の値の面で位置を反転し姿勢も鏡映、外部軸(6-14)は d の値を中心に反転
    ''' </summary>
    Private Shared Function MirrorAxis(ByVal p() As Double, ByVal d() As Double, ByVal Flg() As Boolean) As Double()
        ' Indexes 2 to 5 are skipped even when flagged. For X, with d(0) = 100 and r(0) = 30, the
        ' result is 170, r(3) = 30 becomes 150, and r(5) is negated.
        Dim r() As Double = CType(p.Clone, Double())
        For i As Integer = 0 To Math.Min(Flg.Length, r.Length) - 1
            If Not Flg(i) OrElse (i >= 2 AndAlso i < 6) Then Continue For
            r(i) = 2 * d(i) - r(i)
            If i = 0 Then r(3) = 180 - r(3)
            If i = 1 Then r(3) = -r(3)
            If i < 2 Then
                r(5) = -r(5)
                ' r(3) is brought back into the range above -180 up to 180: 180 - (-60) = 240
                ' becomes -120.
                If r(3) > 180 Then r(3) -= 360
                If r(3) <= -180 Then r(3) += 360
            End If
        Next
        Return r
    End Function

    ''' <summary>ツール方向シフト: d(0..2) をツール座標(n,o,a)から位置へ</summary>
    Private Shared Function ToolShift(ByVal p() As Double, ByVal d() As Double) As Double()
        Dim r() As Double = CType(p.Clone, Double())
        ' n, o and a come from UserUtility.cetov with the angles p(3), p(4) and p(5). d(0) to d(2)
        ' weight them: with a = (0, 0, 1) and d = (0, 0, 10), Z rises by 10. Angles and the other
        ' axes are copied unchanged.
        Dim n As New devDept.Geometry.Vector3D(), o As New devDept.Geometry.Vector3D(), a As New devDept.Geometry.Vector3D()
        UserUtility.cetov(New devDept.Geometry.Point3D(p(3), p(4), p(5)), n, o, a)
        For i As Integer = 0 To 2
            Dim nv As Double = If(i = 0, n.X, If(i = 1, n.Y, n.Z))
            Dim ov As Double = If(i = 0, o.X, If(i = 1, o.Y, o.Z))
            Dim av As Double = If(i = 0, a.X, If(i = 1, a.Y, a.Z))
            r(i) = p(i) + d(0) * nv + d(1) * ov + d(2) * av
        Next
        Return r
    End Function

    ''' <summary>外部軸入替(FrmExtChange): Pair の2軸(6=R … 14=L)の値を入れ替える</summary>
    Private Shared Function SwapExtAxis(ByVal p() As Double, ByVal Pair() As Integer) As Double()
        Dim r() As Double = CType(p.Clone, Double())
        ' Indexes below 6 or past the array return an unchanged copy. Pair {6, 8} swaps r(6) and
        ' r(8).
        If Pair.Length < 2 OrElse Pair(0) < 6 OrElse Pair(1) < 6 OrElse Pair(0) >= r.Length OrElse Pair(1) >= r.Length Then Return r
        r(Pair(0)) = p(Pair(1))
        r(Pair(1)) = p(Pair(0))
        Return r
    End Function

    ''' <summary>
    ''' 選択ステップの位置(ステップの座標項目、またはステップが参照するポイント行)に Transform を掛ける
    ''' </summary>
    Private Sub ApplyTeach(ByVal Dgv As DataGridView, ByVal Transform As Func(Of Double(), Double()), ByVal SetSp As Integer)
        Dim TabIndex As Integer = TabControl1.SelectedIndex
        Dim Hist As ClsStepHist = Nothing
        Dim HistOk As Boolean = GetHistClass(TabIndex, Hist)
        Dim Done As New List(Of Integer)
        Dim ChgCnt As Integer = 0
        ' The points are loaded once before the loop; ApplyTeach adds no point rows.
        Dim Cp As New ClsPoint With {.RbtNo = m_RbtNo}
        Cp.SetPoint(Dgv)
        Dim EndPos As Integer = GetJobEndPos(Dgv)
        For Row As Integer = 1 To EndPos - 1
            If Not Dgv.Rows(Row).Selected Then Continue For
            Dim CmdNo As Integer, TypeNo As Integer
            GetCmdType(CStr(Dgv.Rows(Row).Cells(0).Value), CmdNo, TypeNo)
            Dim Target As Integer = Row
            Dim Def As New List(Of ClsJobDefine.DATA_INFO)
            Dim CInfo As New ClsJobDefine.CMD_INFO
            If m_JobDefine.GetDefineSem(CByte(CmdNo), CByte(TypeNo), CInfo, Def) = False Then Continue For
            ' A step with a "UN_P" item refers to a point. In that case the point's row is
            ' transformed, using the POINT_NO definition for its layout.
            If Def.FindIndex(Function(n) n.Dtype = "UN_P") >= 0 Then
                Target = GetPointRow(Cp, Dgv, CmdNo, TypeNo, Row)
                If Target < 0 Then Continue For
                If m_JobDefine.GetDefineSem(POINT_NO, 0, CInfo, Def) = False Then Continue For
            End If
            ' Each target is transformed once. Steps 3 and 7 that refer to the same point row
            ' shift it a single time.
            If Done.Contains(Target) Then Continue For
            Done.Add(Target)
            Dim NewParam As String = TransformParam(CStr(Dgv.Rows(Target).Cells(4).Value), Def, Transform, SetSp)
            ' A Nothing or unchanged result leaves the row and the history alone.
            If NewParam Is Nothing OrElse NewParam = CStr(Dgv.Rows(Target).Cells(4).Value) Then Continue For
            ' The first real change starts one undo version for the whole operation.
            If ChgCnt = 0 AndAlso HistOk Then Hist.VerUpdate()
            Dim Before As DataGridViewRow = GetRowData(Dgv, Target)
            Dgv.Rows(Target).Cells(4).Value = NewParam
            SetParamSeq(Dgv.Rows(Target))
            If HistOk Then Hist.SetHistory(Target, Before, ClsStepHist.KIND.CHANGE, GetRowData(Dgv, Target))
            ChgCnt += 1
        Next
        If ChgCnt > 0 Then
            MarkEdited(TabIndex)
            ' The marks in m_Ccorn are rebuilt, since positions changed.
            m_Ccorn.Create(Dgv)
            m_Ccorn.Visible(Dgv)
        End If
    End Sub

    ''' <summary>パラメータ中の軸項目(N_X..N_L)を Transform で変える。指定なし("*","---")の軸は変えない</summary>
    Private Function TransformParam(ByVal Param As String, ByVal Def As List(Of ClsJobDefine.DATA_INFO), ByVal Transform As Func(Of Double(), Double()), ByVal SetSp As Integer) As String
        Dim Sp() As String = Split(Param, " ")
        Dim Rd As New ClsRbtData
        Dim Di As New ClsDataInfo
        ' There are 15 axis slots, indexed by what GetRbtExtIndex returns for each item type.
        Dim Val(14) As Double
        Dim Pos(14) As Integer
        Dim Lens(14) As String
        For i As Integer = 0 To 14
            ' Pos -1 marks an axis missing from this step; such axes are never written back.
            Pos(i) = -1
        Next
        For i As Integer = 0 To Def.Count - 1
            Dim Bit As Integer
            Dim Ax As Integer = Rd.GetRbtExtIndex(Def(i).Dtype, Bit)
            If Ax < 0 Then Continue For
            Dim p As Integer = Di.GetItemPos(i, Def)
            If p < 0 OrElse p >= Sp.Length Then Continue For
            ' Parentheses are stripped for parsing and restored when writing: "(12.5)" is parsed
            ' as 12.5, and the new text is wrapped in parentheses again.
            Dim s As String = Sp(p).Replace("(", "").Replace(")", "")
            Dim v As Double
            ' A token that isn't a number leaves its axis unset.
            If Not Double.TryParse(s, v) Then Continue For
            Val(Ax) = v
            Pos(Ax) = p
            Lens(Ax) = Def(i).Len
        Next
        ' The transform sees 0 for missing axes, and their results are thrown away.
        Dim NewVal() As Double = Transform(Val)
        For Ax As Integer = 0 To 14
            If Pos(Ax) < 0 Then Continue For
            ' The new value is formatted with the decimal places ClsToText.DecPoint gives for the
            ' item's Len.
            Dim Txt As String = m_CjobComm.FormatVal(New ClsToText().DecPoint(Lens(Ax)), NewVal(Ax))
            If Sp(Pos(Ax)).StartsWith("(") Then Txt = "(" & Txt & ")"
            Sp(Pos(Ax)) = Txt
        Next
        If SetSp >= 0 Then
            Dim spIdx As Integer = Def.FindIndex(Function(n) n.Dtype = "UB_SP")
            Dim p As Integer = If(spIdx < 0, -1, Di.GetItemPos(spIdx, Def))
            ' SetSp is written in binary, so 5 becomes "101", brought to the item's Len by
            ' DegitAlign.
            If p >= 0 AndAlso p < Sp.Length Then Sp(p) = New ClsToText().DegitAlign(Convert.ToString(SetSp, 2), Def(spIdx).Len)
        End If
        Return String.Join(" ", Sp)
    End Function

    ''' <summary>定義の項目位置(Kind=1:データ, 0:名称)</summary>
    Private Function GetItemPos(ByVal Index As Integer, ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO), ByVal Kind As Integer) As Integer
        ' Kind 0 returns the name token, which sits just before the data token: data at position 4
        ' means the name is at 3. An item without a display name has no name token, so the result
        ' is -1.
        Dim Pos As Integer = New ClsDataInfo().GetItemPos(Index, DataInfo)
        If Pos < 0 OrElse Kind = 1 Then Return Pos
        If String.IsNullOrEmpty(DataInfo(Index).DisName) Then Return -1
        Return Pos - 1
    End Function
#End Region

#Region "ダブルクリック・チェック"
    ''' <summary>ジョブタブで選択中の溶接速度チェック(メニュー3_3_2)</summary>
    Private Sub TSMenuItem_3_3_2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_3_3_2.Click
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        ' The tabs are locked before the form opens, and its FormClosed handler unlocks them.
        SetEnable(False, True)
        Dim f As New FrmChkWeldSpd With {.RbtNo = m_RbtNo, .SetParent = Me, .SetDgv = Dgv}
        f.Show(Me)
        AddHandler f.FormClosed, Sub(s, ev) SetEnable(True, True)
    End Sub

    ''' <summary>溶接条件自動生成(メニュー2_22): 選択行を渡して生成画面を開く</summary>
    Private Sub TSMenuItem_2_22_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_2_22.Click
        Dim Dgv As DataGridView = CurrentJobGrid()
        If Dgv Is Nothing Then Exit Sub
        Dim Rows As New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In Dgv.SelectedRows
            ' The header row is skipped. Rows are sorted because SelectedRows isn't in grid order,
            ' so rows 5 and 3 are passed as 3, 5.
            If r.Index > 0 Then Rows.Add(r)
        Next
        Rows.Sort(Function(a, b) a.Index - b.Index)
        Dim f As New frmWeldCondGen(Me, Rows)
        f.Show(Me)
    End Sub
#End Region

End Class
