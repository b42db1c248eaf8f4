''' <summary>
''' Scans a job grid supplied by the caller for welding sections and lists each step inside one
''' whose speed parameter begins with "F". A section opens at command &amp;H32 and closes after the
''' &amp;H33 row, so both boundary rows are checked. For each row GetDefineSem looks up the command
''' definition, and ChkSpeed uses m_DataInfo to locate the speed token in the row's space-separated
''' parameters. The caller sets RbtNo, SetParent and SetDgv before the form loads, since Load runs
''' the check and the parent form splits the command strings. Window position is restored on load
''' and saved on closing.
''' </summary>
Public Class FrmChkWeldSpd
    Private Const SPEED_STR As String = "F"

    Private m_RbtNo As Integer
    Private m_FrmParent As FrmMain
    Private m_Dgv As DataGridView
    Private m_JobDefine As ClsJobDefine
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    ''' <summary>
    ''' Passed to GetDefineSem for the current row and searched by ChkSpeed right afterwards.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    Private m_CDataInfo As New ClsDataInfo

    Private Sub FrmChkWeldSpd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '次画面出力位置確認/退避
        Dim Title As String

        m_JobDefine = ClsJobDefine.Instance

        Title = ClsResource.Instance.GetString("FJ_ChkWeldSpd_01")
        Title = Title + " [Rbt" + (m_RbtNo + 1).ToString + "]"
        Me.Text = Title

        Call InitDgv()
        ' Form width follows the grid width (360 + 20 + 60 = 440) and cannot shrink below the
        ' initial size.
        Me.Width = Dgv1.Width + 60
        Me.MinimumSize = New System.Drawing.Size(Me.Width, Me.Height)

        Call ChkWeldSpd()

        Call ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, 0)
    End Sub

    Private Sub InitDgv()
        Dim TitleArray() As String = New String() {"StepNo", ""}
        Dim ColWidth() As Integer = New Integer() {60, 300}
        Dim Inc As Integer
        Dim Total As Integer

        TitleArray(1) = ClsResource.Instance.GetString("FJ_ChkWeldSpd_02")
        Dgv1.ColumnCount = ColWidth.Length
        Dgv1.RowHeadersVisible = False
        Dgv1.BackgroundColor = Color.White
        Dgv1.ReadOnly = True
        Dgv1.Font = New Font("MS Gothic", 9.0, FontStyle.Regular)

        Total = 0
        For Inc = 0 To ColWidth.Length - 1
            Total = Total + ColWidth(Inc)
        Next
        Dgv1.Width = Total + 20
        Dgv1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Dgv1.DefaultCellStyle.SelectionForeColor = Color.Black
        Dgv1.DefaultCellStyle.SelectionBackColor = Color.Cyan
        Dgv1.EnableHeadersVisualStyles = False
        Dgv1.ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
        Dgv1.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        Dgv1.ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.LightGray
        Dgv1.ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.Black

        For Inc = 0 To ColWidth.Length - 1
            Dgv1.Columns(Inc).HeaderText = TitleArray(Inc)
            Dgv1.Columns(Inc).Width = ColWidth(Inc)
            Dgv1.Columns(Inc).SortMode = DataGridViewColumnSortMode.NotSortable
            If Inc = 0 Then
                Dgv1.Columns(Inc).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Dgv1.Columns(Inc).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Else
                Dgv1.Columns(Inc).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                Dgv1.Columns(Inc).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If
        Next
        Dgv1.AllowUserToResizeRows = False
        Dgv1.AllowUserToAddRows = False
        Dgv1.AutoGenerateColumns = False

    End Sub

    Public Property RbtNo() As Integer
        Get
            Return m_RbtNo
        End Get
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property
    ''' <summary>
    ''' Parent form whose GetCmdType splits column 0 into command and type numbers.
    ''' </summary>
    Public WriteOnly Property SetParent() As FrmMain
        Set(value As FrmMain)
            m_FrmParent = value
        End Set
    End Property
    ''' <summary>
    ''' Source grid: column 0 "command,type", column 1 step number, column 4 parameters; row 0 is
    ''' skipped.
    ''' </summary>
    Public WriteOnly Property SetDgv() As DataGridView
        Set(value As DataGridView)
            m_Dgv = value
        End Set
    End Property

    Private Sub ChkWeldSpd()
        Dim WeldFlg As Boolean
        Dim ChkKind As Integer
        Dim CmdNo As Integer
        Dim TypeNo As Integer
        Dim Res As Boolean
        Dim StepNo As String = ""
        Dim Contens As String = ""
        Dim WeldCount As Integer

        ' WeldFlg marks an open welding section; WeldCount counts openings only while no section
        ' is already open.
        WeldFlg = False
        WeldCount = 0
        For ChkKind = 1 To m_Dgv.Rows.Count - 1
            m_FrmParent.GetCmdType(CStr(m_Dgv.Rows(ChkKind).Cells(0).Value), CmdNo, TypeNo)
            ' Command &H39 ends the scan, but the summary below still runs.
            If CmdNo = &H39 Then Exit For

            ' The flag is set before checking, so the opening row itself is checked.
            If CmdNo = &H32 And WeldFlg = False Then
                WeldFlg = True
                WeldCount = WeldCount + 1
            End If

            Res = m_JobDefine.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
            ' An unknown command is reported whether or not a section is open; the &H33 reset sits
            ' in the other branch, so it happens only for commands with a definition.
            If Res = False Then
                StepNo = m_Dgv.Rows(ChkKind).Cells(1).Value.ToString
                Contens = ClsResource.Instance.GetString("FJ_ChkWeldSpd_06")
                Call SetDgvRow(StepNo, Contens)
            Else
                If WeldFlg = True Then
                    Res = ChkSpeed(m_Dgv.Rows(ChkKind).Cells(4).Value.ToString)
                    If Res = True Then
                        StepNo = m_Dgv.Rows(ChkKind).Cells(1).Value.ToString
                        Contens = ClsResource.Instance.GetString("FJ_ChkWeldSpd_03")
                        Call SetDgvRow(StepNo, Contens)
                    End If
                End If
                ' Cleared after the check, so the closing row is still examined.
                If CmdNo = &H33 Then
                    WeldFlg = False
                End If
            End If
        Next

        ' With no section found, one message with a blank step is shown; otherwise a message
        ' appears only if no row at all was added, unknown-command rows included.
        If WeldCount = 0 Then
            Contens = ClsResource.Instance.GetString("FJ_ChkWeldSpd_04")
            Call SetDgvRow("", Contens)
        Else
            If Dgv1.Rows.Count = 0 Then
                Contens = ClsResource.Instance.GetString("FJ_ChkWeldSpd_05")
                Call SetDgvRow("", Contens)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first N_SPD data item gives an item index, GetItemPos turns it into a token position,
    ''' and that token of the space-split parameters is tested; e.g. "F500" gives True, "500" False.
    ''' No N_SPD item or a negative position gives False.
    ''' </summary>
    Private Function ChkSpeed(Param As String) As Boolean
        Dim Index As Integer
        Dim CmdParam() As String
        Dim Buff As String
        Dim Pos As Integer

        Index = m_DataInfo.FindIndex(Function(n) (n.Dtype = "N_SPD"))
        If Index < 0 Then Return False

        CmdParam = Split(Param, " ")
        Buff = ""
        Pos = m_CDataInfo.GetItemPos(Index, m_DataInfo)
        If Pos < 0 Then Return False

        ' Pos must lie within the split tokens, or indexing raises an exception.
        Buff = CmdParam(Pos)
        If Buff.IndexOf(SPEED_STR) = 0 Then
            Return True
        End If

        Return False
    End Function

    Private Sub SetDgvRow(StepNo As String, Contens As String)
        Dim RowNum As Integer
        '
        Dgv1.Rows.Add()
        RowNum = Dgv1.Rows.Count - 1
        Dgv1.Rows(RowNum).Cells(0).Value = StepNo
        Dgv1.Rows(RowNum).Cells(1).Value = Contens
    End Sub

    Private Sub FrmChkWeldSpd_FormClose(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the position under the key SetMoniPos used on load.
        Call ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, 0)
    End Sub
End Class
