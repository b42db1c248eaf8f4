''' <summary>
''' Checks every step of a job grid supplied by the caller against the axis limits read from a
''' machine file, and lists the findings per step in its own two-column grid. The caller sets RbtNo,
''' SetDgv, SetMachine and SetKind before the form loads, because the Load handler builds the grid
''' and runs ChkLimit at once. ChkLimit reads each step's command and type from column 0, sends
''' command &amp;H2E to ClsSearchShift and all others to ClsRbtMove, and turns the returned result
''' bytes into rows through SetContens and SetDgvRow. The window position is restored on load and
''' saved on closing under the same robot number and slot 0.
''' </summary>
Public Class FrmChkLimit
    Private m_RbtNo As Integer
    Private m_Dgv As DataGridView
    Private m_Machine As String
    Private m_Kind As Integer

    Private Sub FrmChkLimit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '次画面出力位置確認/退避
        Dim Title As String

        Title = ClsResource.Instance.GetString("FJ_ChkLimit_01")
        ' RbtNo is zero-based, so robot 0 is shown as "[Rbt1]".
        Title = Title + " [Rbt" + (m_RbtNo + 1).ToString + "]"
        Me.Text = Title

        Call InitDgv()
        ' InitDgv must run first because the form width follows the grid width: columns of 60 and
        ' 300 give a 380-wide grid and a 440-wide form, and the minimum size keeps the form from
        ' shrinking below that.
        Me.Width = Dgv1.Width + 60
        Me.MinimumSize = New System.Drawing.Size(Me.Width, Me.Height)

        ' Rows are filled during Load, so all input properties must already be set.
        Call ChkLimit()

        Call ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, 0)
    End Sub

    Private Sub InitDgv()
        Dim TitleArray() As String = New String() {"StepNo", ""}
        Dim ColWidth() As Integer = New Integer() {60, 300}
        Dim Inc As Integer
        Dim Total As Integer

        TitleArray(1) = ClsResource.Instance.GetString("FJ_ChkLimit_02")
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
        ' With no new-row placeholder, the last row in SetDgvRow is always the one just added.
        Dgv1.AllowUserToAddRows = False
        Dgv1.AutoGenerateColumns = False

    End Sub
    Public WriteOnly Property RbtNo() As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property
    ''' <summary>
    ''' Source job grid: column 0 holds "command,type", column 1 the step number and column 4 the
    ''' parameter string.
    ''' </summary>
    Public WriteOnly Property SetDgv() As DataGridView
        Set(value As DataGridView)
            m_Dgv = value
        End Set
    End Property
    Public WriteOnly Property SetMachine() As String
        Set(value As String)
            m_Machine = value
        End Set
    End Property
    Public WriteOnly Property SetKind() As Integer
        Set(value As Integer)
            m_Kind = value
        End Set
    End Property

    Private Sub ChkLimit()
        Dim CMachine As New ClsMachineData
        Dim Res As Boolean
        Dim ChkRes As Integer
        Dim LimitData(,) As Double
        Dim ChkKind As Integer
        Dim CmdNo As Integer
        Dim TypeNo As Integer
        Dim LimitRes() As Byte
        Dim Mess As String
        Dim CSearchShift As ClsSearchShift
        Dim CRbtMove As ClsRbtMove

        ' A failed machine-file read closes the form before any row is checked.
        Res = CMachine.ReadFile(m_Machine)
        If Res = False Then
            Close()
            Exit Sub
        End If
        LimitData = CMachine.GetLimitData(m_Kind)
        ChkRes = 0
        Mess = ""

        ' Both checkers are created once and reused for every row; ClsRbtMove gets the job grid
        ' and limits up front, whereas ClsSearchShift receives LimitData on each call.
        CSearchShift = New ClsSearchShift
        CSearchShift.SetRbtNo = m_RbtNo

        CRbtMove = New ClsRbtMove
        CRbtMove.RbtNo = m_RbtNo
        CRbtMove.SetDgv = m_Dgv
        CRbtMove.SetLimit = LimitData

        ' Row 0 of the job grid is skipped.
        For ChkKind = 1 To m_Dgv.Rows.Count - 1
            Call GetCmdType(CStr(m_Dgv.Rows(ChkKind).Cells(0).Value), CmdNo, TypeNo)

            ' Command &H39 stops the whole check, so rows after it are not examined.
            If CmdNo = &H39 Then Exit Sub
            If CmdNo = &H2E Then
                ChkRes = CSearchShift.ChkLimit(CmdNo, TypeNo, m_Dgv.Rows(ChkKind).Cells(4).Value.ToString, LimitData)
                LimitRes = CSearchShift.GetLimitRes
            Else
                ChkRes = CRbtMove.ChkLimit(CmdNo, TypeNo, m_Dgv.Rows(ChkKind).Cells(4).Value.ToString)
                LimitRes = CRbtMove.GetLimitRes
            End If
            ' A result of -1 closes the form and ends the scan; 0 gives one message row for the
            ' step; any other value lists the per-axis result bytes.
            If ChkRes = -1 Then
                Close()
                Exit For
            End If

            If ChkRes = 0 Then
                Mess = ClsResource.Instance.GetString("FJ_ChkLimit_05")
                Call SetDgvRow(m_Dgv.Rows(ChkKind).Cells(1).Value.ToString, Mess)
            Else
                Call SetContens(m_Dgv.Rows(ChkKind).Cells(1).Value.ToString, LimitRes)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits a "command,type" string, e.g. "46,1" gives CmdNo 46 and TypeNo 1; a string without a
    ''' comma or with non-numeric parts raises an exception, since both parts are converted
    ''' unconditionally.
    ''' </summary>
    Private Sub GetCmdType(CmdTypeNo As String, ByRef CmdNo As Integer, ByRef TypeNo As Integer)
        Dim Param() As String
        '
        'CmdTypeNo()の戻り値を分離する
        '   Param(0) : コマンド番号
        '   Param(1) : タイプ番号
        Param = Split(CmdTypeNo, ",")

        CmdNo = CInt(Param(0))
        TypeNo = CInt(Param(1))
    End Sub

    ''' <summary>
    ''' Index i of Limit pairs with label Key(i), so Limit may hold at most 15 entries. Each byte 1
    ''' adds a row prefixed with its label, each &amp;H63 adds a generic row, other values add
    ''' nothing; e.g. {0, 1, 0} gives one row starting with "2". With no error, a single OK row is
    ''' written instead.
    ''' </summary>
    Private Sub SetContens(StepNo As String, Limit As Byte())
        Dim Key() As String = New String() {"1", "2", "3", "4", "5", "6", "R", "S", "T", "U", "V", "W", "J", "K", "L"}
        Dim ChkKind As Integer
        Dim ErrCount As Integer
        Dim Contens As String

        ErrCount = 0
        Contens = ""
        For ChkKind = 0 To Limit.Length - 1
            Select Case Limit(ChkKind)
                Case &H0    'OK
                Case &H1    'ERROR
                    Contens = Key(ChkKind) + ClsResource.Instance.GetString("FJ_ChkLimit_03")
                    Call SetDgvRow(StepNo, Contens)
                    ErrCount = ErrCount + 1
                Case &H63   'ERROR(LIMIT > MAX)
                    Contens = ClsResource.Instance.GetString("FJ_ChkLimit_06")
                    Call SetDgvRow(StepNo, Contens)
                    ErrCount = ErrCount + 1
            End Select
        Next
        If ErrCount = 0 Then
            Contens = ClsResource.Instance.GetString("FJ_ChkLimit_04")
            Call SetDgvRow(StepNo, Contens)
        End If
    End Sub

    Private Sub SetDgvRow(StepNo As String, Contens As String)
        Dim RowNum As Integer

        Dgv1.Rows.Add()
        RowNum = Dgv1.Rows.Count - 1
        Dgv1.Rows(RowNum).Cells(0).Value = StepNo
        Dgv1.Rows(RowNum).Cells(1).Value = Contens
    End Sub

    ''' <summary>
    ''' Saves the window position under the same key SetMoniPos used on load.
    ''' </summary>
    Private Sub FrmChkLimit_FormClose(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Call ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, 0)
    End Sub
End Class
