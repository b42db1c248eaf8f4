''' <summary>
''' Exports a DataGridView into a one-sheet workbook through ClsCldXml. JobToExcel creates the
''' sheet, and OutJobCont writes the title from the first grid row. Each later grid row becomes a
''' sheet row filled with that row's back colour, the columns are auto-sized, and the file is saved.
''' Whenever a step fails, m_Xml.ResMsg is shown in a message box, the workbook is closed and False
''' is returned.
''' </summary>
Public Class ClsExcelFile
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    '　Excelデータ（拡張子 ".xlsx"） パラメーターファイル
    '　　Excel 2007以降のファイル
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

#Region "宣言"
    Private Const SHEET_NAME As String = "Sheet1"
    Private m_Xml As ClsCldXml

#End Region

#Region "プロシージャー"

    Public Sub New()
        m_Xml = New ClsCldXml
    End Sub

    ''' <summary>
    ''' Close is reached on every path after NewFile, whether it succeeds or fails. The Boolean
    ''' result is False if creating, filling or saving the sheet failed.
    ''' </summary>
    Public Function JobToExcel(ByVal FilePath As String, ByVal Dgv As DataGridView) As Boolean
        Dim Result As Boolean
        Result = m_Xml.NewFile(SHEET_NAME)
        If Result = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_Xml.Close()
            Return Result
        End If

        '-------------------------
        'ＪＯＢ内容
        '-------------------------
        Result = OutJobCont(Dgv)
        If Result = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_Xml.Close()
            Return Result
        End If

        Result = m_Xml.SaveAs(FilePath)
        If Result = False Then MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        m_Xml.Close()

        Return Result
    End Function

    '---------------------------------------------------------
    ' ジョブ内容,自動シーケンス内容をシートに出力
    '---------------------------------------------------------
    Private Function OutJobCont(Dgv As DataGridView) As Boolean
        Dim Result As Boolean
        Dim Row As Integer
        Dim ColCnt As Integer
        Dim Cell() As String
        Dim Argb As Integer

        ' Grid column 0 and column 4 are not exported, hence the minus two. For example, 6 grid
        ' columns give 4 sheet cells. The buffer size matches what SetRowData writes only when the
        ' grid has at least five columns.
        ColCnt = Dgv.Rows(0).Cells.Count
        ColCnt -= 2
        ReDim Cell(ColCnt - 1)

        Dim StrData As String = ""
        If Dgv.Rows(0).Cells(1).Value IsNot Nothing Then
            ' STX characters in the title are turned into spaces, as they are for the data cells.
            StrData = CStr(Dgv.Rows(0).Cells(1).Value).Replace(ControlChars.Stx, " ")
        End If
        Dim Titles() As String = {StrData}
        Result = m_Xml.SetCellCol(SHEET_NAME, 0, 0, Titles)
        If Result = False Then Return Result

        Row = 1
        ' Grid row i becomes sheet row i. The Cell array is reused, and SetRowData overwrites
        ' every slot of it for each row.
        For i As Integer = 1 To Dgv.Rows.Count - 1
            SetRowData(Dgv.Rows(i), Argb, Cell)
            Result = m_Xml.SetCellCol(SHEET_NAME, Row, 0, Cell)
            If Result = False Then Return Result

            For n As Integer = 0 To ColCnt - 1
                ' Every written cell in the row gets the same fill, taken from grid column 1's
                ' back colour.
                Result = m_Xml.SetCellStyle(SHEET_NAME, Row, n, Argb)
                If Result = False Then Return Result
            Next

            Row += 1
        Next

        ' Auto-sizing starts at sheet column 1, so column 0 keeps its default width.
        For i As Integer = 1 To ColCnt - 1
            Result = m_Xml.SetColumAdj(SHEET_NAME, i)
            If Result = False Then Return Result
        Next

        Return Result
    End Function

    Private Sub SetRowData(ByVal DgvRow As DataGridViewRow, ByRef Argb As Integer, ByRef Cell() As String)
        Dim CloCnt As Integer
        Dim StCell As String = ""
        Dim Posi As Integer

        CloCnt = DgvRow.Cells.Count

        Posi = 0
        ' Posi packs the kept columns with no gap, so grid column 5 lands in Cell(3).
        For i As Integer = 1 To CloCnt - 1
            '4列目=移動速度率の場合,見出しは飛ばす
            If i = 4 Then Continue For
            StCell = CStr(DgvRow.Cells(i).Value)
            If StCell Is Nothing Then StCell = ""
            Cell(Posi) = StCell.Replace(ControlChars.Stx, " ")
            Posi += 1
        Next

        Argb = DgvRow.Cells(1).Style.BackColor.ToArgb
        ' An unset back colour (Color.Empty) has ARGB 0 and is replaced by white.
        If Argb = 0 Then Argb = Color.White.ToArgb
    End Sub

#End Region

End Class
