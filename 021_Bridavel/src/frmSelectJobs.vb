' Shows a dialog that lists the jobs found in a folder's index file in a six-column grid and lets
' the user pick one or more of them, with extra positioner options in display mode 1. The caller
' sets DispMode, GtFlg and, in modes 1 and 2, SelectJobs on the shared Instance before the form
' loads. Load then hides controls for the mode, builds the grid columns, fills the rows through
' showJobList and restores saved settings from g_RegData. OK writes the folder and options back to
' g_RegData, replaces SelectJobs with the chosen job numbers and sets bSelected, bDispMotion and
' bSetRecorder for the caller to read after the form closes. A right-click menu prints the grid
' over as many pages as needed, with pd_PrintPage and OutPutData sharing page and row counters
' across PrintPage events.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Friend Class frmSelectJobs
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Appended directly to the folder text, so the folder must not end in a backslash; cmdRead and
    ''' cmdOK trim one for that reason. showJobList reads this index file.
    ''' </summary>
    Private Const mc_IdxFile As String = "\rc30.idx"
    ''' <summary>
    ''' Must exist in the folder when any selected job has a station number other than "1"; cmdOK
    ''' checks for it.
    ''' </summary>
    Private Const mc_PrefFile As String = "\bdc70\j-38.rbt"
    Private Const mc_MDataFile As String = "\bdc30\j-50.rbt"
    ''' <summary>
    ''' Index of the next grid row to print. OutPutData advances it page by page, and pd_PrintPage
    ''' resets it to 0 after the last page.
    ''' </summary>
    Dim m_Row As Short = 0
    ''' <summary>
    ''' Input and output. In modes 1 and 2, Load compares its first element with each row's job
    ''' number text to preselect a row. After OK it holds an array of the chosen job numbers.
    ''' </summary>
    Dim m_SelectJobs As Object
    ''' <summary>
    ''' True only after cmdOK finishes; Load resets it, so Cancel or closing the window leaves it
    ''' False.
    ''' </summary>
    Dim m_bSelected As Boolean
    ''' <summary>
    ''' 0, 1 or 2. It must be set before the form loads, because Load picks the visible controls,
    ''' caption and selection mode from it.
    ''' </summary>
    Dim m_DispMode As Short
    Dim m_bDispMotion As Boolean
    Dim m_bSetRecorder As Boolean
    Dim chkEx(2) As System.Windows.Forms.CheckBox
    Dim optRbt(1) As System.Windows.Forms.RadioButton
    Dim txtPos(5) As System.Windows.Forms.TextBox
    Dim m_bGtFlg As Boolean

    ''' <summary>
    ''' Column positions in dg. They hold only because Load clears the grid and adds its six columns
    ''' in this order.
    ''' </summary>
    Private Enum fListCol As Integer
        JobNo = 0
        JobName = 1
        StatNo = 2
        ToolNo = 3
        Steps = 4
        Date_Renamed = 5
    End Enum
    'Default Instance
    '2010/10/6 ｿｰｽ、ﾌｫｰﾑ移行
    Private Shared _instance As frmSelectJobs
    ''' <summary>
    ''' Builds a new form whenever the old one is missing or disposed, and fills the control arrays
    ''' before any code indexes them.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmSelectJobs
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmSelectJobs
                _instance.CreateControlArrays()
            End If

            Return _instance
        End Get
    End Property
    'End of Default
    Private Sub CreateControlArrays()
        chkEx(0) = _chkEx_0
        chkEx(1) = _chkEx_1
        chkEx(2) = _chkEx_2
        optRbt(0) = _optRbt_0
        optRbt(1) = _optRbt_1
        txtPos(0) = _txtPos_0
        txtPos(1) = _txtPos_1
        txtPos(2) = _txtPos_2
        txtPos(3) = _txtPos_3
        txtPos(4) = _txtPos_4
        txtPos(5) = _txtPos_5
    End Sub
    ''' <summary>
    ''' Read only while the form loads; changing it after that has no effect on layout.
    ''' </summary>
    Public WriteOnly Property DispMode() As Short
        Set(ByVal Value As Short)
            m_DispMode = Value
        End Set
    End Property
    Public ReadOnly Property bSelected() As Boolean
        Get
            bSelected = m_bSelected
        End Get
    End Property
    Public Property SelectJobs() As Object
        Get
            SelectJobs = m_SelectJobs
        End Get
        Set(ByVal Value As Object)
            m_SelectJobs = Value
        End Set
    End Property
    Public ReadOnly Property bDispMotion() As Boolean
        Get
            bDispMotion = m_bDispMotion
        End Get
    End Property
    Public ReadOnly Property bSetRecorder() As Boolean
        Get
            bSetRecorder = m_bSetRecorder
        End Get
    End Property
    Public Property GtFlg() As Boolean
        Get
            GtFlg = m_bGtFlg
        End Get
        Set(ByVal Value As Boolean)
            m_bGtFlg = Value
        End Set
    End Property
    '2010/10/6 ｿｰｽ、ﾌｫｰﾑ移行
    Public Shared Sub ClsDispose()
        _instance = Nothing
        'GC実行
        GC.Collect()
    End Sub
    Private Sub frmSelectJobs_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Pos As New PixelsAndTwipsConverter(Me)
        Dim i As Short
        Dim upperBound As Short

        _PopupMenu.Items.Item(0).Text = My.Resources.str7060
        fraPos.Text = My.Resources.str7020
        fraAxis.Text = My.Resources.str7030

        ' Mode 0 and mode 2 hide the positioner frames, and mode 1 does too when GtFlg is set.
        ' Whenever they are hidden, the grid is made taller to fill the space.
        Select Case m_DispMode
            Case 0
                fraAxis.Visible = False
                fraPos.Visible = False
                chkAngleC.Visible = False
                chkMove.Visible = False
                dg.Height = Pos.TwipsToPixelsY(7455)
            Case 1
                chkRecord.Visible = False
                If m_bGtFlg = True Then
                    fraAxis.Visible = False
                    fraPos.Visible = False
                    chkAngleC.Visible = False
                    chkMove.Visible = False
                    chkDisp.Visible = False
                    dg.Height = Pos.TwipsToPixelsY(7455)
                End If
            Case 2
                fraAxis.Visible = False
                fraPos.Visible = False
                chkAngleC.Visible = False
                chkMove.Visible = False
                chkRecord.Visible = False
                dg.Height = Pos.TwipsToPixelsY(7455)
        End Select

        ' The radio and check box captions come from consecutive resource keys, e.g. optRbt(1)
        ' gets "str7032" and chkEx(2) gets "str7035".
        For i = 0 To optRbt.Length - 1
            optRbt(i).Text = My.Resources.ResourceManager.GetString("str" & (7031 + i))
        Next i
        For i = 0 To chkEx.Length - 1
            chkEx(i).Text = My.Resources.ResourceManager.GetString("str" & (7033 + i))
        Next i

        chkDisp.Text = My.Resources.str7040
        chkRecord.Text = My.Resources.str7042
        chkMove.Text = My.Resources.str7045
        chkAngleC.Text = My.Resources.str7046
        cmdOK.Text = My.Resources.str7050
        cmdCancel.Text = My.Resources.str7051
        cmdRead.Text = My.Resources.str7052

        Select Case m_DispMode
            Case 0
                Me.Text = My.Resources.str7000
                txtFolder.Text = g_RegData.JobsPath(0)
            Case 1
                Me.Text = My.Resources.str7001
                txtFolder.Text = g_RegData.JobsPath(0)
            Case 2
                Me.Text = My.Resources.str7002
                txtFolder.Text = g_RegData.JobsPath(0)
        End Select
        'ｸﾘｱー
        For i = 0 To dg.Rows.Count - 1
            dg.Rows.RemoveAt(0)
        Next i
        For i = 0 To dg.Columns.Count - 1
            dg.Columns.RemoveAt(0)
        Next i

        For i = 0 To 5
            dg.Columns.Add(My.Resources.ResourceManager.GetString("str" & (7010 + i)), My.Resources.ResourceManager.GetString("str" & (7010 + i)))
        Next i
        dg.Columns(fListCol.JobNo).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.JobName).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        dg.Columns(fListCol.StatNo).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.ToolNo).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.Steps).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.Date_Renamed).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        dg.Columns(fListCol.JobNo).Width = Pos.TwipsToPixelsY(1000)
        dg.Columns(fListCol.JobNo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.JobName).Width = Pos.TwipsToPixelsY(2500)
        dg.Columns(fListCol.JobName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dg.Columns(fListCol.StatNo).Width = Pos.TwipsToPixelsY(1180)
        dg.Columns(fListCol.StatNo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.ToolNo).Width = Pos.TwipsToPixelsY(1000)
        dg.Columns(fListCol.ToolNo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.Steps).Width = Pos.TwipsToPixelsY(1000)
        dg.Columns(fListCol.Steps).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dg.Columns(fListCol.Date_Renamed).Width = Pos.TwipsToPixelsY(1500)
        dg.Columns(fListCol.Date_Renamed).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomLeft
        dg.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        For Each col As DataGridViewColumn In dg.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            col.Resizable = DataGridViewTriState.[False]
        Next col

        For Each row As DataGridViewRow In dg.Rows
            row.Resizable = DataGridViewTriState.[False]
        Next row

        'ｼﾞｮﾌﾞ一覧表示
        dg.Width = Pos.TwipsToPixelsX(8250)
        showJobList()
        ' Selects and scrolls to the first row whose job number text equals SelectJobs(0). The
        ' caller must have set SelectJobs to something indexable before the form loads in these
        ' modes.
        If (m_DispMode = 1) Or (m_DispMode = 2) Then
            upperBound = dg.Rows.Count - 1
            For i = 0 To upperBound
                Dim row As DataGridViewRow = dg.Rows(i)
                If m_SelectJobs(0) = row.Cells(0).Value.ToString() Then
                    dg.Rows(i).Selected = True
                    dg.FirstDisplayedScrollingRowIndex = i
                    Exit For
                Else
                    ' Runs for each non-matching row checked before a match, or for every row when
                    ' none matches, so single selection is then used.
                    dg.MultiSelect = False
                End If
            Next
        End If

        ' Mode 0 allows picking several jobs and starts with nothing selected.
        If m_DispMode = 0 Then
            dg.MultiSelect = True
            If dg.Rows.Count > 0 Then
                dg.ClearSelection()
            End If
        End If

        'ﾎﾟｼﾞｼｮﾅｵﾌｾｯﾄ
        If m_DispMode = 1 Then
            ' With GtFlg set, Load returns here. The saved positioner settings and the header
            ' colour at the end of Load are then never applied.
            If m_bGtFlg = True Then
                m_bSelected = False
                Exit Sub
            End If
            For i = 0 To txtPos.Length - 1
                ' Each offset is shown rounded to two decimals, e.g. a stored "1.5" appears as
                ' "1.50".
                txtPos(i).Text = g_RegData.JobPositionerOffset(i)
                formatTextVal(2, txtPos(i))
            Next i
            For i = 0 To chkEx.Length - 1
                ' Element 0 of JobPosPriority drives the radio buttons, and elements 1 to 3 map to
                ' chkEx(0) to chkEx(2).
                If g_RegData.JobPosPriority(i + 1) = "True" Then
                    chkEx(i).CheckState() = System.Windows.Forms.CheckState.Checked
                End If
            Next i
            If g_RegData.JobPosPriority(0) = "True" Then
                optRbt(0).Checked = True
            Else
                optRbt(1).Checked = True
            End If
            If g_RegData.JobPosMargin = "True" Then
                chkMove.CheckState() = System.Windows.Forms.CheckState.Checked
            Else
                chkMove.CheckState() = System.Windows.Forms.CheckState.Unchecked
            End If
            If g_RegData.JobFixC = "True" Then
                chkAngleC.CheckState() = System.Windows.Forms.CheckState.Checked
            Else
                chkAngleC.CheckState() = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        m_bSelected = False

        ' Makes a selected header look the same as an unselected one.
        dg.ColumnHeadersDefaultCellStyle.SelectionBackColor = dg.ColumnHeadersDefaultCellStyle.BackColor
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim str_Renamed As String
        Dim fName As String
        Dim path_Renamed As String
        Dim i As Short
        Dim sta As String
        Dim bExFlg As Boolean
        Dim a As Integer = 0
        ' Counts the selected rows. With none selected, a message is shown and nothing is saved.
        For Each row As DataGridViewRow In dg.SelectedRows
            a += 1
        Next
        If a < 1 Then
            frmMsgBox.Instance.Disp(My.Resources.str9050, MsgBoxStyle.Exclamation, "", False)
            Exit Sub
        End If
        Select Case m_DispMode
            Case 0
                g_RegData.JobsPath(0) = txtFolder.Text
            Case 1
                g_RegData.JobsPath(0) = txtFolder.Text
            Case 2
                g_RegData.JobsPath(0) = txtFolder.Text
        End Select
        i = 0
        ' The folder with the extra file is needed only when some selected row has a station
        ' number whose text is not "1".
        For Each row As DataGridViewRow In dg.SelectedRows
            sta = CStr(dg.Item(fListCol.StatNo, row.Index).Value)
            If sta <> "1" Then bExFlg = True
        Next row
        If bExFlg = True Then
            str_Renamed = txtFolder.Text
            path_Renamed = str_Renamed & mc_PrefFile
            ' Dir returns an empty string when the file is absent. The user is then asked for
            ' another folder, starting from the last one saved, and closing the folder picker
            ' cancels the whole OK.
            fName = Dir(path_Renamed, FileAttribute.Normal)
            If fName = "" Then
                frmMsgBox.Instance.Disp(My.Resources.str9056, MsgBoxStyle.Information, "", False)
                str_Renamed = g_RegData.JobsPath(2)
                str_Renamed = SelectFolder(My.Resources.str7005, str_Renamed)
                If str_Renamed = "" Then Exit Sub
                If Strings.Right(str_Renamed, 1) = "\" Then
                    str_Renamed = Strings.Left(str_Renamed, Len(str_Renamed) - 1)
                End If
            End If
        Else
            str_Renamed = ""
        End If
        ' Ends up as the current folder when the file is found, the chosen folder when it is not,
        ' or an empty string when every selected job has station "1".
        g_RegData.JobsPath(2) = str_Renamed

        Select Case m_DispMode
            Case 0
                If chkRecord.CheckState = System.Windows.Forms.CheckState.Checked Then
                    m_bSetRecorder = True
                Else
                    m_bSetRecorder = False
                End If

            Case 1
                str_Renamed = txtFolder.Text

                path_Renamed = str_Renamed & mc_MDataFile
                g_RegData.JobsPath(3) = str_Renamed

                For i = 0 To txtPos.Length - 1
                    ' A non-numeric entry leaves the previously stored offset in place.
                    If IsNumeric(txtPos(i).Text) Then g_RegData.JobPositionerOffset(i) = txtPos(i).Text
                Next i
                If optRbt(0).Checked Then
                    g_RegData.JobPosPriority(0) = "True"
                Else
                    g_RegData.JobPosPriority(0) = "False"
                End If
                For i = 0 To chkEx.Length - 1
                    If chkEx(i).CheckState() = System.Windows.Forms.CheckState.Unchecked Then
                        g_RegData.JobPosPriority(i + 1) = "False"
                    Else
                        g_RegData.JobPosPriority(i + 1) = "True"
                    End If
                Next i
                If chkMove.CheckState() = System.Windows.Forms.CheckState.Unchecked Then
                    g_RegData.JobPosMargin = "False"
                Else
                    g_RegData.JobPosMargin = "True"
                End If
                If chkAngleC.CheckState() = System.Windows.Forms.CheckState.Unchecked Then
                    g_RegData.JobFixC = "False"
                Else
                    g_RegData.JobFixC = "True"
                End If
            Case 2
        End Select

        ' Resizes SelectJobs to hold one element per selected row; a is at least 1 here, because
        ' of the earlier check.
        If a >= 1 Then ReDim m_SelectJobs(a - 1)
        i = 0
        ' Job numbers are stored in the order the grid's SelectedRows collection returns them.
        For Each row As DataGridViewRow In dg.SelectedRows()
            m_SelectJobs(i) = dg.Item(fListCol.JobNo, row.Index).Value
            i = i + 1
        Next row
        With dg
            If chkDisp.CheckState() = System.Windows.Forms.CheckState.Checked Then
                m_bDispMotion = True
            Else
                m_bDispMotion = False
            End If
        End With

        m_bSelected = True
        Me.Close()
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Lets the user browse for another folder, then reloads the grid from that folder's index
    ''' file. A cancelled picker changes nothing.
    ''' </summary>
    Private Sub cmdRead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRead.Click
        Dim str_Renamed As String
        Dim i As Integer
        str_Renamed = txtFolder.Text
        str_Renamed = SelectFolder(My.Resources.str7005, str_Renamed)
        If str_Renamed = "" Then Exit Sub
        If Strings.Right(str_Renamed, 1) = "\" Then
            str_Renamed = Strings.Left(str_Renamed, Len(str_Renamed) - 1)
        End If
        txtFolder.Text = str_Renamed
        ' Clears only the rows; the columns built in Load stay.
        For i = 0 To dg.Rows.Count - 1
            dg.Rows.RemoveAt(0)
        Next i
        'ｼﾞｮﾌﾞ一覧表示
        showJobList()
        If m_DispMode = 0 Then
            If dg.Rows.Count > 0 Then dg.ClearSelection()
        End If
    End Sub
    ''' <summary>
    ''' Fills the grid from the index file in txtFolder's folder. When the file is missing, the grid
    ''' is left as it was.
    ''' </summary>
    Private Sub showJobList()
        Dim path_Renamed As String
        Dim rcHead As FileHead
        Dim fNum As Short
        Dim date1 As String
        Dim kName As String
        rcHead = New FileHead
        rcHead.Initialize()

        path_Renamed = txtFolder.Text

        ' From here on a failing statement is skipped rather than raised, so a bad record or read
        ' error does not stop the form.
        On Error Resume Next

        If Dir(path_Renamed & mc_IdxFile, FileAttribute.Normal) = "" Then
            Exit Sub
        End If
        fNum = FreeFile()

        FileOpen(fNum, path_Renamed & mc_IdxFile, OpenMode.Binary, OpenAccess.Read)
        ' The first record is read at byte position 513 and each later one 128 bytes further on,
        ' e.g. the third at 513 + 256 = 769.
        Dim CrLf As Integer = 513
        Do
            FileGetFHead(fNum, rcHead, CrLf)
            ' A record with Attr 0 ends the list. Only Attr values from 1 to 9998 become rows;
            ' other values are skipped but still advance the position.
            If rcHead.Attr = 0 Then Exit Do
            If 1 <= rcHead.Attr And rcHead.Attr < 9999 Then
                kName = New String(rcHead.JobCont.JobName)
                date1 = New String(rcHead.JobCont.CrDate)
                ' The date text is split as characters 1-4, 5-6 and 7-8 joined by slashes, e.g.
                ' "abcdefgh" becomes "abcd/ef/gh".
                dg.Rows.Add(rcHead.JobCont.JobNo.ToString(), kName, rcHead.JobCont.StatNo.ToString(), rcHead.JobCont.ToolNo.ToString(), rcHead.JobCont.Steps.ToString(), Mid(date1, 1, 4) & "/" & Mid(date1, 5, 2) & "/" & Mid(date1, 7, 2))

            End If
            CrLf = CrLf + 128
        Loop Until EOF(fNum)

        FileClose(fNum)
        For Each row As DataGridViewRow In dg.Rows
            row.Resizable = DataGridViewTriState.[False]
        Next row
    End Sub
    ''' <summary>
    ''' Right-clicking the grid opens the print menu where the mouse is. Adding the grid's offset
    ''' turns grid coordinates into form coordinates.
    ''' </summary>
    Private Sub dg_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dg.MouseDown
        ContextMenuStrip = Nothing
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip = _PopupMenu
            ContextMenuStrip.Show(Me, (e.X + dg.Left), (e.Y + dg.Top))
        End If
    End Sub

    Public Sub mnSubPopup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubPopup_0.Click

        ' An empty grid is never printed, so the print code can rely on dg.Rows(0) for the row
        ' height.
        If dg.Rows.Count = 0 Then Exit Sub
        Dim pdoc As PrintDocument = New PrintDocument()
        AddHandler pdoc.PrintPage, New PrintPageEventHandler(AddressOf pd_PrintPage)
        Dim pdialog As PrintDialog = New PrintDialog()

        pdialog.Document = pdoc
        If pdialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            pdoc.Print()
        End If
    End Sub
    ''' <summary>
    ''' kami counts the pages still to print, amari is the row count of the last page and rownum is
    ''' the rows per full page. kami = 0 marks the start of a new print job.
    ''' </summary>
    Dim kami As Short = 0
    Dim amari As Short = 0
    Dim rownum As Short = 0
    Private Sub pd_PrintPage(ByVal sender As System.Object, ByVal e As PrintPageEventArgs)
        If kami = 0 Then
            ' One row's height is kept back for the header. The Double result is rounded into a
            ' Short, e.g. a 900-pixel margin with 22-pixel rows gives 900 / 22 - 1 = 39.9, so 40
            ' rows.
            rownum = e.MarginBounds.Height / dg.Rows(0).Height - 1
            If rownum > dg.RowCount Then
                rownum = dg.RowCount
            End If
            ' For example, 100 rows at 47 per page gives kami = Int(99/47) + 1 = 3 and amari =
            ' 100 - 2 * 47 = 6, so the pages hold 47, 47 and 6 rows; 94 rows give 2 pages of 47.
            If dg.Rows.Count > rownum Then
                kami = Int((dg.Rows.Count - 1) / rownum) + 1
                amari = dg.Rows.Count - (kami - 1) * rownum
            Else
                kami = 1
                amari = dg.Rows.Count
            End If
        End If

        Dim g As Graphics = e.Graphics

        Dim x As Integer = 50
        Dim y As Integer = 50
        Dim i As Integer
        Dim cell As String = ""

        ' The folder path is printed at a fixed spot near the page corner, above the table.
        g.DrawString(txtFolder.Text, New Font("MS UI Gothic", 9), Brushes.Black, x, y)

        y = e.MarginBounds.Top
        x = e.MarginBounds.Left

        Dim sizeF As SizeF
        Dim str As String
        Dim j As Integer
        Dim fSawaRow01 As Short = 0
        Dim fSawaRow02 As Integer = 0

        For i = 0 To dg.ColumnCount - 1
            fSawaRow02 += dg.Columns(i).Width
        Next i

        ' Fills a gray header band as wide as all grid columns together.
        g.FillRectangle(Brushes.LightGray, x, y - 5, fSawaRow02, dg.Rows(0).Height)

        For i = 0 To dg.Columns.Count - 1
            str = dg.Columns(i).HeaderText
            ' Drops trailing characters until the header text fits the column width.
            For j = 0 To str.Length
                sizeF = g.MeasureString(str, New Font("MS UI Gothic", 9))
                If sizeF.Width > dg.Columns(i).Width Then
                    str = str.Substring(0, str.Length - 1)
                Else
                    Exit For
                End If
            Next j
            sizeF = g.MeasureString(str, New Font("MS UI Gothic", 9))
            ' Columns 0, 2, 3 and 4 are right-aligned by adding leading spaces until the width is
            ' reached. A space that overshoots is removed, and the loop then exits because sizeF
            ' still holds the wider size.
            Do While sizeF.Width < dg.Columns(i).Width And str <> ""
                If i = 0 Or i = 2 Or i = 3 Or i = 4 Then
                    str = " " & str
                Else
                    Exit Do
                End If
                sizeF = g.MeasureString(str, New Font("MS UI Gothic", 9))
                If sizeF.Width > dg.Columns(i).Width Then
                    str = str.Substring(1, str.Length - 1)
                End If
            Loop
            g.DrawString(str, New Font("MS UI Gothic", 9), Brushes.Black, x, y)
            x = x + dg.Columns(i).Width
        Next i
        y = (y + dg.Rows(0).Height)

        ' The last page (kami = 1) prints the amari remaining rows; every other page prints a full
        ' rownum rows.
        If kami = 1 Then
            OutPutData(amari, e)
        Else
            OutPutData(rownum, e)
        End If

        y = e.MarginBounds.Top
        x = e.MarginBounds.Left
        Dim iRow As Short = 0
        If kami = 1 Then
            iRow = amari
        Else
            iRow = rownum
        End If
        g.DrawLine(Pens.Black, x, y - 5, fSawaRow02 + x, y - 5)
        ' Draws a line under the header and under each data row, using the same row count as the
        ' page that was just printed.
        For i = 0 To iRow
            y = y + dg.Rows(0).Height
            g.DrawLine(Pens.Gray, x, y - 5, fSawaRow02 + x, y - 5)
        Next i
        g.DrawLine(Pens.Black, x, y - 5, fSawaRow02 + x, y - 5)

        y = e.MarginBounds.Top
        x = e.MarginBounds.Left
        Dim fSawaCol01 As Integer

        ' The vertical lines span the header plus the page's data rows.
        fSawaCol01 = dg.Rows(0).Height * (iRow + 1)
        g.DrawLine(Pens.Black, x, y - 5, x, fSawaCol01 + y - 5)

        For i = 0 To dg.ColumnCount - 1
            x = x + dg.Columns(i).Width
            g.DrawLine(Pens.Gray, x, y - 5, x, fSawaCol01 + y - 5)
        Next i
        g.DrawLine(Pens.Black, x, y - 5, x, fSawaCol01 + y - 5)

        ' After the last page, the counters are reset so the next print starts again at row 0 and
        ' recomputes the page count.
        If kami = 1 Then
            e.HasMorePages = False
            m_Row = 0
            kami = 0
        Else
            e.HasMorePages = True
            kami = CShort(kami - 1)
        End If
    End Sub
    ''' <summary>
    ''' Prints iNum grid rows starting at m_Row, one row height below the top margin so they sit
    ''' under the header. It then advances m_Row, so the next page continues where this one stopped.
    ''' </summary>
    Private Sub OutPutData(ByVal iNum As Integer, ByVal e As PrintPageEventArgs)
        Dim g As Graphics = e.Graphics
        Dim cell As String = ""
        Dim sizef As SizeF
        Dim x As Integer = e.MarginBounds.Left
        Dim y As Integer = e.MarginBounds.Top + dg.Rows(0).Height

        For i1 As Short = m_Row To m_Row + iNum - 1
            x = e.MarginBounds.Left

            For j As Integer = 0 To dg.Columns.Count - 1
                If dg.Item(j, i1).Value Is Nothing Then
                    cell = ""
                Else
                    cell = dg.Item(j, i1).Value.ToString
                End If
                Dim str As String = cell
                ' Uses the same fitting and right-aligning steps as the header, applied to each
                ' cell's text.
                For k As Integer = 0 To str.Length
                    sizef = g.MeasureString(str, New Font("MS UI Gothic", 9))
                    If sizef.Width > dg.Columns(j).Width Then
                        str = str.Substring(0, str.Length - 1)
                    Else
                        Exit For
                    End If
                Next k
                sizef = g.MeasureString(str, New Font("MS UI Gothic", 9))
                Do While sizef.Width < dg.Columns(j).Width And str <> ""
                    If j = 0 Or j = 2 Or j = 3 Or j = 4 Then
                        str = " " & str
                    Else
                        Exit Do
                    End If
                    sizef = g.MeasureString(str, New Font("MS UI Gothic", 9))
                    If sizef.Width > dg.Columns(j).Width Then
                        str = str.Substring(1, str.Length - 1)
                    End If
                Loop
                g.DrawString(str, New Font("MS UI Gothic", 9), Brushes.Black, x, y)


                x = x + dg.Columns(j).Width
            Next

            y = y + dg.Rows(0).Height

        Next i1
        m_Row = CShort(m_Row + iNum)
    End Sub
    ''' <summary>
    ''' The position checkboxes are usable only while the second radio button is selected.
    ''' </summary>
    Private Sub optRbt_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _optRbt_0.CheckedChanged, _optRbt_1.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = System.Int16.Parse(CType(eventSender, System.Windows.Forms.RadioButton).Name.Substring(Len("_optRbt_")))
            Dim i As Short
            Dim bFlg As Boolean
            If optRbt(0).Checked = True Then
                bFlg = False
            Else
                bFlg = True
            End If
            For i = 0 To 2
                chkEx(i).Enabled = bFlg
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the box's text with pCount decimal places. Non-numeric text becomes zero, e.g.
    ''' pCount 2 turns "abc" into "0.00" and "3" into "3.00".
    ''' </summary>
    Private Sub formatTextVal(ByRef pCount As Short, ByRef txtVal As System.Windows.Forms.TextBox)
        Dim OutPutStr As String
        Dim i As Short
        Dim d As Double
        If pCount <= 0 Then
            OutPutStr = "0"
        Else
            OutPutStr = "0."
            For i = 1 To pCount
                OutPutStr = OutPutStr + "0"
            Next i
        End If
        d = 0.0R
        If IsNumeric(txtVal.Text) Then d = Double.Parse(txtVal.Text)
        txtVal.Text = d.ToString(OutPutStr)
    End Sub
    ''' <summary>
    ''' Hiding the two checkboxes also unchecks them, so cmdOK then reports bDispMotion and
    ''' bSetRecorder as False.
    ''' </summary>
    Public Sub SetDispCntl(ByVal bFlg As Boolean)
        If bFlg = True Then
            chkDisp.Show()
            chkRecord.Show()
        Else
            chkDisp.Hide()
            chkRecord.Hide()
            chkDisp.Checked = False
            chkRecord.Checked = False
        End If
    End Sub
End Class
