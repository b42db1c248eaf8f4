''' <summary>
''' Shows a list of groove correction records in a grid and, on OK, writes the edited distance and
''' width values back into the same record objects. Load adds one row per record in list order and
''' hides rows whose DispFlag is false, so grid row i always matches list item i, and OK depends on
''' that match. While editing, key filters limit what can be typed in each column, the distance
''' column tidies partial decimals, and a width 2 entry is copied into the next row's width 1 when
''' that cell is blank. Cancel closes without touching the list.
''' </summary>
Public Class frmGrooveCorrection
    ''' <summary>
    ''' This is the caller's own list. OK changes its items in place, so the caller sees the edits
    ''' without any return value.
    ''' </summary>
    Private m_GrooveCorrectionDataList As List(Of GrooveCorrectionData)

    ''' <summary>
    ''' These bounds are applied only when OK is pressed, not while typing.
    ''' </summary>
    Private Const mc_DistanceUpper As Double = 999999.99
    Private Const mc_DistanceLower As Double = 0
    Private Const mc_WidthUpper As Integer = 239
    Private Const mc_WidthLower As Integer = 1

    Sub New(ByRef data As List(Of GrooveCorrectionData))
        InitializeComponent()
        ' The reference is stored without copying, so the form edits the caller's records
        ' directly.
        m_GrooveCorrectionDataList = data
    End Sub

    Private Sub frmGrooveCorrection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.JO_FormGrooveCorrection
        Me.GroupBox.Text = My.Resources.JO_Section
        Me.ButtonCancel.Text = My.Resources.JO_Cancel
        Me.ButtonOK.Text = My.Resources.JO_OK

        Me.DataGridView.Columns.Item(0).HeaderText = My.Resources.JO_Section
        Me.DataGridView.Columns.Item(1).HeaderText = My.Resources.JO_Start
        Me.DataGridView.Columns.Item(2).HeaderText = My.Resources.JO_End
        Me.DataGridView.Columns.Item(3).HeaderText = My.Resources.JO_Distance
        Me.DataGridView.Columns.Item(4).HeaderText = My.Resources.JO_StandardWidth
        Me.DataGridView.Columns.Item(5).HeaderText = My.Resources.JO_MeasurementWidth1
        Me.DataGridView.Columns.Item(6).HeaderText = My.Resources.JO_MeasurementWidth2
        For Each col As DataGridViewColumn In Me.DataGridView.Columns
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Columns 0 to 2 show the section number, start and finish and cannot be edited. Only
        ' columns 3 to 6 get key filters and are saved.
        Me.DataGridView.Columns(0).ReadOnly = True
        Me.DataGridView.Columns(1).ReadOnly = True
        Me.DataGridView.Columns(2).ReadOnly = True

        ' count is the 1-based section number shown in column 0. It also locates the row just
        ' added at index count - 1. Hidden rows still take an index, so the rows stay lined up
        ' with the list.
        Dim count As Integer = 1
        For Each it In m_GrooveCorrectionDataList
            Me.DataGridView.Rows.Add(count.ToString, it.Start.ToString, it.Finish.ToString, it.Distance.ToString, it.StandardWidth.ToString, it.MeasurementWidth1.ToString, it.MeasurementWidth2.ToString)
            Me.DataGridView.Rows(count - 1).Visible = it.DispFlag
            count += 1
        Next
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Every row is processed, hidden ones included, and each is written back to the list item
        ' with the same index.
        Dim count As Integer = Me.DataGridView.Rows.Count - 1
        For i As Integer = 0 To count
            ' A blank or unparsable cell becomes Nothing, so the record's value is cleared rather
            ' than kept. For example, "12.5" stays 12.5, "1000000" is clamped to 999999.99, and ""
            ' becomes Nothing.
            Dim distance As Double? = -1
            If Double.TryParse(DataGridView.Item(3, i).Value, distance) Then
                If distance < mc_DistanceLower Then
                    distance = mc_DistanceLower
                ElseIf mc_DistanceUpper < distance Then
                    distance = mc_DistanceUpper
                End If
            Else
                distance = Nothing
            End If

            Dim width As Integer? = 0
            ' Width cells use the same pattern with integer bounds: "0" becomes 1, "250" becomes
            ' 239, and "abc" becomes Nothing. Width 1 and width 2 below follow the same rule.
            If Integer.TryParse(DataGridView.Item(4, i).Value, width) Then
                If width < mc_WidthLower Then
                    width = mc_WidthLower
                ElseIf mc_WidthUpper < width Then
                    width = mc_WidthUpper
                End If
            Else
                width = Nothing
            End If

            Dim width1 As Integer? = 0
            If Integer.TryParse(DataGridView.Item(5, i).Value, width1) Then
                If width1 < mc_WidthLower Then
                    width1 = mc_WidthLower
                ElseIf mc_WidthUpper < width1 Then
                    width1 = mc_WidthUpper
                End If
            Else
                width1 = Nothing
            End If

            Dim width2 As Integer? = 0
            If Integer.TryParse(DataGridView.Item(6, i).Value, width2) Then
                If width2 < mc_WidthLower Then
                    width2 = mc_WidthLower
                ElseIf mc_WidthUpper < width2 Then
                    width2 = mc_WidthUpper
                End If
            Else
                width2 = Nothing
            End If
            ' The record is updated only after all four cells of the row have been parsed.
            m_GrooveCorrectionDataList.Item(i).Distance = distance
            m_GrooveCorrectionDataList.Item(i).StandardWidth = width
            m_GrooveCorrectionDataList.Item(i).MeasurementWidth1 = width1
            m_GrooveCorrectionDataList.Item(i).MeasurementWidth2 = width2
        Next

        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub DataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView.CellEndEdit
        ' Width 2 edits in the last row return here, as there is no next row to carry into.
        ' This also keeps the next-row index in range.
        If e.ColumnIndex = 6 AndAlso e.RowIndex >= sender.Rows.Count - 1 Then
            Return
        End If

        ' The next row's width 1 is filled only when it is blank, so an existing value is never
        ' overwritten. For example, entering 120 as width 2 in row 0 puts 120 into an empty width
        ' 1 in row 1, even if that row is hidden.
        If e.ColumnIndex = 6 Then
            If String.IsNullOrWhiteSpace(sender(e.ColumnIndex - 1, e.RowIndex + 1).Value) Then
                sender(e.ColumnIndex - 1, e.RowIndex + 1).Value = sender(e.ColumnIndex, e.RowIndex).Value
            End If
        ElseIf e.ColumnIndex = 3 Then
            Dim dataGridView As DataGridView = CType(sender, DataGridView)
            Dim value As String = dataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value?.ToString.Trim
            If String.IsNullOrWhiteSpace(value) Then
                Return
            End If
            ' This normalizes the partial decimals that the decimal key filter lets through: "."
            ' becomes "0", ".5" becomes "0.5" and "12." becomes "12".
            Dim formatNum As String = value
            If formatNum = "." Then
                formatNum = "0"
            ElseIf formatNum.StartsWith(".") Then
                formatNum = "0" + formatNum
            ElseIf formatNum.EndsWith(".") Then
                formatNum = formatNum.TrimEnd("."c)
            End If
            dataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = formatNum.ToString
        End If
    End Sub


    ''' <summary>
    ''' Digits and control keys pass, except Chr(22), which Ctrl+V produces, so keyboard paste is
    ''' blocked in width cells.
    ''' </summary>
    Private Sub DataGridView_KeyPressInteger(sender As Object, e As KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) OrElse
                Char.IsControl(e.KeyChar)) OrElse
                e.KeyChar = Chr(22) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Digits and control keys pass. A period is accepted only while the text has none yet, and
    ''' every other key is swallowed.
    ''' </summary>
    Private Sub DataGridView_KeyPressDecimal(sender As Object, e As KeyPressEventArgs)
        Dim tb As TextBox = CType(sender, TextBox)

        If Char.IsDigit(e.KeyChar) OrElse
           Char.IsControl(e.KeyChar) Then

        ElseIf e.KeyChar = "." Then
            If tb.Text.Contains(".") Then
                e.Handled = True
            End If
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The grid reuses its TextBox editing control across cells. Both filters are removed before
    ''' the right one is added, so handlers do not stack up or carry over from another column. IME
    ''' is turned off so that typed input arrives as plain characters for the filters to check.
    ''' </summary>
    Private Sub DataGridView_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView.EditingControlShowing
        Dim dataGridView As DataGridView = CType(sender, DataGridView)

        If dataGridView.CurrentCell.ColumnIndex >= 4 AndAlso
           dataGridView.CurrentCell.ColumnIndex <= 6 Then
            Dim tb As TextBox = TryCast(e.Control, TextBox)
            tb.ImeMode = ImeMode.Disable
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPressDecimal
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPressInteger
            AddHandler tb.KeyPress, AddressOf DataGridView_KeyPressInteger
        ElseIf dataGridView.CurrentCell.ColumnIndex = 3 Then
            Dim tb As TextBox = TryCast(e.Control, TextBox)
            tb.ImeMode = ImeMode.Disable
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPressDecimal
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPressInteger
            AddHandler tb.KeyPress, AddressOf DataGridView_KeyPressDecimal
        End If
    End Sub

    ''' <summary>
    ''' Delete clears an editable cell without entering edit mode. Backspace clears it and then
    ''' starts editing the now empty cell. A cleared cell is saved as Nothing on OK.
    ''' </summary>
    Private Sub DataGridView_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView.KeyDown
        Dim cell As DataGridViewCell = sender.CurrentCell

        If e.KeyCode = Keys.Delete Then
            If cell IsNot Nothing AndAlso cell.ReadOnly = False Then
                cell.Value = ""
            End If
        ElseIf e.KeyCode = Keys.Back Then
            If cell IsNot Nothing AndAlso cell.ReadOnly = False Then
                cell.Value = ""
                sender.BeginEdit(True)
            End If
        End If
    End Sub
End Class
