' Wraps a ClosedXML workbook so that most calls return a success value and leave the exception
' message in ResMsg instead of throwing. Open or NewFile creates the workbook and sets the open
' flag, and Save, SaveAs and Close check that flag. The per-call helpers look up a sheet by name
' on each call. A second read path works differently: GetSheets first loads named sheets into
' parallel arrays, then SheetGetCell, SheetGetRows and GetCellCnt read from them, and SheetDispose
' releases them. The writing helpers take 0-based rows and columns, while the GetSheets readers
' take 1-based ones.
Option Strict On
Option Explicit On
Imports System.IO
Imports ClosedXML.Excel

Public Class ClsCldXml
    ''' <summary>
    ''' Holds the message of the last caught exception. Later successful calls do not clear it, so
    ''' it only means something right after a False or error result.
    ''' </summary>
    Private m_ResMsg As String
    Private m_Book As XLWorkbook
    Private m_file As String
    ''' <summary>
    ''' Set by Open and NewFile when they succeed, and reset only by Close; Save and SaveAs return
    ''' False while it is False.
    ''' </summary>
    Private m_Open As Boolean
    ''' <summary>
    ''' Sheets held by GetSheets, index-matched with m_SheetName. It is Nothing when no sheets are
    ''' held, and only then can Close dispose the workbook.
    ''' </summary>
    Private m_DataSheet() As IXLWorksheet
    ''' <summary>
    ''' Names passed to GetSheets, in the same order as m_DataSheet, so IndexOf on a name gives the
    ''' array slot of that sheet.
    ''' </summary>
    Private m_SheetName As List(Of String)

    ''' <summary>
    ''' 処理結果のプロパティ
    ''' </summary>
    ''' <returns>結果内容</returns>
    Public Property ResMsg() As String
        Get
            Return m_ResMsg
        End Get
        Set(ByVal value As String)
            m_ResMsg = value
        End Set
    End Property

    ''' <summary>
    ''' True from a successful Open or NewFile until a Close that actually disposes the workbook.
    ''' </summary>
    Public ReadOnly Property OpenFlg() As Boolean
        Get
            Return m_Open
        End Get
    End Property

    ''' <summary>
    ''' No workbook exists until Open or NewFile runs, so calls that touch m_Book before then fail
    ''' and return their error value.
    ''' </summary>
    Public Sub New()
        m_SheetName = New List(Of String)
        m_Open = False
        m_Book = Nothing
        m_ResMsg = ""
    End Sub

    '=========================================================================================
    '機能：ExcelBookを開く
    '引数：file                 :(INP)ファイル名
    '戻値：True:正常 False:異常
    '=========================================================================================
    Public Function Open(ByVal file As String) As Boolean
        Dim bRet As Boolean = True

        Try
            ' Reads the workbook from the given path. On failure m_Open keeps its previous value
            ' and the caller gets False, with the reason in ResMsg.
            m_Book = New XLWorkbook(file)
            m_Open = True
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    '=========================================================================================
    '機能：ExcelBookを閉じる
    '引数：なし
    '戻値：なし
    '=========================================================================================
    Public Sub Close()
        If Not m_Open Then
            Exit Sub
        End If
        ' Data sheets taken by GetSheets are read after Close (ClsJobDefine), and a disposed
        ' workbook's sheets cannot be read, so the workbook is kept while they are held.
        If m_DataSheet IsNot Nothing Then Exit Sub

        ' To reach this point while sheets are held, call SheetDispose first so that m_DataSheet
        ' becomes Nothing; otherwise OpenFlg stays True.
        m_Book.Dispose()
        m_Open = False
    End Sub

    '=========================================================================================
    '機能：ExcelBookをセーブ
    '引数：なし
    '戻値：True:正常 False:異常
    '=========================================================================================
    Public Function Save() As Boolean
        Dim bRet As Boolean = True

        ' Without an open workbook this returns False without setting ResMsg, so an older message
        ' may still be there.
        If Not m_Open Then
            Return False
        End If

        Try
            m_Book.Save()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    '=========================================================================================
    '機能：ExcelBookをセーブ
    '引数：file                 :(INP)セーブするファイル名
    '戻値：True:正常 False:異常
    '=========================================================================================
    Public Function SaveAs(ByVal file As String) As Boolean
        Dim bRet As Boolean = True

        ' Same open check and error handling as Save; only the target path differs.
        If Not m_Open Then
            Return False
        End If

        Try
            m_Book.SaveAs(file)
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    '=========================================================================================
    '機能：シートの追加
    '引数：sheetName:(INP)追加するシート名
    '戻値：True:正常 False:異常
    '=========================================================================================
    Public Function AddSheet(sheetName As String) As Boolean
        Dim bRet As Boolean = True
        Dim sheet As IXLWorksheet

        Try
            ' Adds to m_Book directly without checking m_Open, which lets NewFile call it before
            ' the open flag is set. A name the library rejects ends in False, with the reason in
            ' ResMsg.
            sheet = m_Book.Worksheets.Add(sheetName)
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    '=========================================================================================
    '機能：シートの行数の取得
    '引数：sheetName    :(INP)シート名
    '　　：cnt          :(OUT)行数
    '戻値：True:正常 False:異常
    '=========================================================================================
    Public Function GetRowCnt(sheetName As String, ByRef cnt As Integer) As Boolean
        Dim bRet As Boolean = True
        Dim sheet As IXLWorksheet

        Try
            sheet = m_Book.Worksheet(sheetName)
            ' LastRowUsed gives the 1-based number of the last used row, not a count of used rows:
            ' data in rows 3 to 7 gives 7. A sheet with no used rows makes this line throw, so
            ' False is returned.
            cnt = sheet.LastRowUsed.RowNumber
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    '=========================================================================================
    '機能：シートの列数の取得
    '引数：sheetName    :(INP)シート名
    '　　：cnt          :(OUT)列数
    '戻値：True:正常 False:異常
    '=========================================================================================
    Public Function GetColCnt(sheetName As String, ByRef cnt As Integer) As Boolean
        Dim bRet As Boolean = True
        Dim sheet As IXLWorksheet

        Try
            sheet = m_Book.Worksheet(sheetName)
            ' Same measure for columns: the 1-based number of the last used column, so data in
            ' columns B to D gives 4.
            cnt = sheet.LastColumnUsed.ColumnNumber
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Copies a rectangular range such as A1:C2 into a 0-based string array sized to the range,
    ''' here 2 rows by 3 columns. DataList(i, j) takes the range-relative cell (i + 1, j + 1), so
    ''' DataList(0, 0) is A1, and every value comes back in its text form.
    ''' </summary>
    Public Function GetCells(sheetName As String, cellStr As String, ByRef DataList(,) As String) As Boolean
        Dim bRet As Boolean = True
        Dim i, j As Integer

        Dim sheet As IXLWorksheet

        Try
            sheet = m_Book.Worksheet(sheetName)
            Dim rng As IXLRange = sheet.Range(cellStr)
            ReDim DataList(rng.RowCount - 1, rng.ColumnCount - 1)
            For i = 0 To rng.RowCount - 1
                For j = 0 To rng.ColumnCount - 1
                    DataList(i, j) = rng.Cell(i + 1, j + 1).Value.ToString()
                Next
            Next
            rng.Dispose()
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Writes DataList into sheet row row + 1 as text, using 0-based row and column numbers. The
    ''' loop starts at index col and writes DataList(i) to column i + 1, so with col = 2 and five
    ''' items, DataList(2) to DataList(4) go to columns 3 to 5 and the first two items are not
    ''' written.
    ''' </summary>
    Public Function SetCellCol(sheetName As String, row As Integer, col As Integer, DataList() As String) As Boolean
        Dim bRet As Boolean = True
        Dim i As Integer
        Dim Cnt As Integer = DataList.Length
        Dim sheet As IXLWorksheet

        Try
            sheet = m_Book.Worksheet(sheetName)
            For i = col To Cnt - 1
                ' The text number format @ is set on the cell before its value is assigned.
                sheet.Cell(row + 1, i + 1).Style.NumberFormat.Format = "@"
                sheet.Cell(row + 1, i + 1).Value = DataList(i)
            Next
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Returns 0 both for a workbook with no sheets and when there is no workbook; only the second
    ''' case sets ResMsg.
    ''' </summary>
    Public Function GetSheetCount() As Integer
        Dim sheetCnt As Integer = 0

        Try
            sheetCnt = m_Book.Worksheets.Count
        Catch ex As Exception
            m_ResMsg = ex.Message
        End Try
        Return (sheetCnt)
    End Function

    ''' <summary>
    ''' SheetNo is a sheet position as ClosedXML counts it, starting at 1. An empty string comes
    ''' back when the lookup fails.
    ''' </summary>
    Public Function GetSheetName(ByVal SheetNo As Integer) As String
        Dim sheet As IXLWorksheet
        Dim str As String = ""

        Try
            sheet = m_Book.Worksheet(SheetNo)
            str = sheet.Name
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
        End Try
        Return (str)
    End Function

    '=========================================================================================
    '機能：Excelファイルの作成
    '引数：SheetName    :(INP)最初に作成するシート名
    '戻値：True:正常 False:異常
    '=========================================================================================
    Public Function NewFile(SheetName As String) As Boolean
        Dim ret As Boolean
        ' A new empty workbook replaces any current one. m_Open is set only when the first sheet
        ' could be added, so a rejected name leaves the new workbook in m_Book while OpenFlg is
        ' unchanged.
        m_Book = New XLWorkbook()

        ret = AddSheet(SheetName)

        If (ret) Then
            m_Open = True
        End If
        Return (ret)
    End Function

    '=========================================================================================
    '機能：列番号を列文字列(A~ZZ)に変換する
    '引数：Col          :(INP)列番号
    '戻値：列文字列
    '=========================================================================================
    Public Function NumToAlpha(ByVal Col As Integer) As String
        Dim ue As Integer
        Dim shita As Integer
        Dim str As String

        str = ""
        ' ue gives the first letter and shita the second, both 1-based. Col = 28 gives ue = 1 and
        ' shita = 2, so A and B make AB; Col = 26 gives ue = 0 and shita = 26, so just Z. Two
        ' letters reach up to Col = 702, which is ZZ.
        ue = ((Col - 1) \ 26)
        shita = (Col - 1) Mod 26 + 1
        If (ue <> 0) Then
            str = String.Format("{0:c}{1:c}", Chr(64 + ue), Chr(64 + shita))
        Else
            str = String.Format("{0:c}", Chr(64 + shita))
        End If

        Return (str)
    End Function

    '=========================================================================================
    '機能：列文字列(A~ZZZ)を列番号に変換する
    '引数：Alpha        :(INP)列文字列
    '戻値：列番号
    '=========================================================================================
    Public Function AlphaToNum(ByVal Alpha As String) As Integer
        Dim str As String = Alpha.ToUpper
        Dim chrAry() As Char = str.ToCharArray
        Dim col As Integer = 0
        Dim il As Integer = 0
        Dim iPos As Integer = chrAry.Length - 1
        Dim i As Integer

        ' Reads the letters as base-26 digits from the left, with A = 1 to Z = 26. For AB, iPos
        ' starts at 1, so A adds 1 × 26 and B adds 2 × 1, giving 28. Lower case is accepted
        ' through ToUpper; any other character, such as a digit, makes the whole result 0, and an
        ' empty string also gives 0.
        For i = 0 To chrAry.Length - 1
            il = Asc(chrAry(i)) - 64
            If ((il < 1) Or (il > 26)) Then
                col = 0
                Exit For
            Else
                col += (il * CInt(26 ^ iPos))
                iPos -= 1
            End If
        Next

        Return (col)
    End Function

    ''' <summary>
    ''' Loads the named sheets and records their names in the same order, replacing whatever was
    ''' held before. If a lookup fails, the slots from that name on stay Nothing, the name list
    ''' stops there, and False is returned. An empty list still leaves a zero-length array that is
    ''' not Nothing, so Close keeps the workbook until SheetDispose runs.
    ''' </summary>
    Public Function GetSheets(SheetName As List(Of String)) As Boolean
        Dim sheetCnt As Integer = SheetName.Count
        Dim ret As Boolean = True
        Dim i As Integer

        ReDim m_DataSheet(sheetCnt - 1)
        m_SheetName.Clear()

        Try
            For i = 0 To sheetCnt - 1
                m_DataSheet(i) = m_Book.Worksheet(SheetName(i))
                m_SheetName.Add(SheetName(i))
            Next
        Catch ex As Exception
            m_ResMsg = ex.Message
            ret = False
        End Try
        Return (ret)
    End Function

    ''' <summary>
    ''' Releases the sheets held by GetSheets and clears both parallel lists; afterwards the Sheet*
    ''' readers return their not-found result and Close can dispose the workbook. GetSheets must
    ''' have run first, because m_DataSheet is read without a Nothing check.
    ''' </summary>
    Public Sub SheetDispose()
        Dim i As Integer

        For i = 0 To m_DataSheet.Length - 1
            ' Skips slots that a failed GetSheets left empty.
            If m_DataSheet(i) IsNot Nothing Then
                m_DataSheet(i).Dispose()
            End If
        Next
        m_DataSheet = Nothing
        m_SheetName.Clear()
    End Sub

    ''' <summary>
    ''' Returns the 1-based column number of the last used cell in 1-based row RowPos of a sheet
    ''' held by GetSheets. It returns -1 for a sheet that is not held and -2 when reading fails, for
    ''' example when the row has no used cells and Last throws.
    ''' </summary>
    Public Function GetCellCnt(ByVal sheetName As String, ByVal RowPos As Integer) As Integer
        Dim iPos As Integer = m_SheetName.IndexOf(sheetName)
        Dim Cnt As Integer

        If (iPos < 0) Then
            Return (-1)
        End If

        Try
            Dim rows As IXLRow = m_DataSheet(iPos).Row(RowPos)
            Dim cells As IXLCells = rows.CellsUsed
            Dim addy As String = cells.Last.Address.ToString(XLReferenceStyle.Default)
            ' Removes the row digits from an address such as AB12, leaving AB, which AlphaToNum
            ' turns into 28.
            addy = addy.Replace(RowPos.ToString(), "")
            Cnt = AlphaToNum(addy)
        Catch ex As Exception
            m_ResMsg = ex.Message
            Cnt = -2
        End Try

        Return (Cnt)
    End Function

    ''' <summary>
    ''' Row and Colum are 1-based here, unlike in the 0-based writers. When GetSheets did not load
    ''' the sheet, this returns False with value unchanged and no message set.
    ''' </summary>
    Public Function SheetGetCell(ByVal SheetName As String, ByVal Row As Integer, ByVal Colum As Integer,
                             ByRef value As String) As Boolean
        Dim iPos As Integer = m_SheetName.IndexOf(SheetName)
        Dim ret As Boolean = True

        If (iPos < 0) Then
            Return (False)
        End If

        Try
            value = m_DataSheet(iPos).Cell(Row, Colum).Value.ToString
        Catch ex As Exception
            m_ResMsg = ex.Message
            ret = False
        End Try
        Return (ret)
    End Function

    ''' <summary>
    ''' Same lookup as the numeric overload, but the cell is given as an address such as B3.
    ''' </summary>
    Public Function SheetGetCell(ByVal SheetName As String, ByVal StrCell As String, ByRef value As String) As Boolean
        Dim iPos As Integer = m_SheetName.IndexOf(SheetName)
        Dim ret As Boolean = True

        If (iPos < 0) Then
            Return (False)
        End If

        Try
            value = m_DataSheet(iPos).Cell(StrCell).Value.ToString
        Catch ex As Exception
            m_ResMsg = ex.Message
            ret = False
        End Try
        Return (ret)
    End Function

    ''' <summary>
    ''' Reads cells of one 1-based row from column StartColum up to EndColum - 1 into value.
    ''' StartColum = 2 and EndColum = 5 read columns 2, 3 and 4 into value(0) to value(2). value is
    ''' not resized here, so it needs at least EndColum - StartColum slots; a shorter array ends in
    ''' False after the slots that fit.
    ''' </summary>
    Public Function SheetGetRows(ByVal SheetName As String, ByVal Row As Integer, ByVal StartColum As Integer,
                             ByVal EndColum As Integer, ByRef value() As String) As Boolean
        Dim i As Integer
        Dim iPos As Integer = m_SheetName.IndexOf(SheetName)
        Dim ret As Boolean = True
        Dim x As Integer = 0
        Dim rng As IXLRange

        If (iPos < 0) Then
            Return (False)
        End If

        Try
            rng = m_DataSheet(iPos).Range(Row, StartColum, Row, EndColum)
            For i = StartColum To EndColum - 1
                ' Cells are addressed relative to the range, so sheet column i is range column i -
                ' StartColum + 1.
                value(x) = rng.Cell(1, i - StartColum + 1).Value.ToString
                x += 1
            Next
        Catch ex As Exception
            m_ResMsg = ex.Message
            ret = False
        End Try

        Return (ret)
    End Function

    ''' <summary>
    ''' Fills and frames one cell given by a 0-based row and col, passing Argb to XLColor.FromArgb.
    ''' Cells in the first column are also right-aligned.
    ''' </summary>
    Public Function SetCellStyle(ByVal sheetName As String, ByVal row As Integer, ByVal col As Integer,
                             ByVal Argb As Integer) As Boolean
        Dim bRet As Boolean = True
        Dim sheet As IXLWorksheet

        Try
            sheet = m_Book.Worksheet(sheetName)
            sheet.Cell(row + 1, col + 1).Style.Fill.BackgroundColor = XLColor.FromArgb(Argb)
            sheet.Cell(row + 1, col + 1).Style.Border.SetTopBorder(XLBorderStyleValues.Thin)
            sheet.Cell(row + 1, col + 1).Style.Border.SetRightBorder(XLBorderStyleValues.Thin)
            sheet.Cell(row + 1, col + 1).Style.Border.SetBottomBorder(XLBorderStyleValues.Thin)
            sheet.Cell(row + 1, col + 1).Style.Border.SetLeftBorder(XLBorderStyleValues.Thin)
            If (col = 0) Then
                sheet.Cell(row + 1, col + 1).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            End If
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Fits 0-based column col to its current contents, so it belongs after the values have been
    ''' written.
    ''' </summary>
    Public Function SetColumAdj(ByVal sheetName As String, ByVal col As Integer) As Boolean
        Dim bRet As Boolean = True
        Dim sheet As IXLWorksheet

        Try
            sheet = m_Book.Worksheet(sheetName)
            sheet.Column(col + 1).AdjustToContents()
            sheet.Dispose()
        Catch ex As Exception
            m_ResMsg = ex.Message
            bRet = False
        End Try
        Return bRet
    End Function
End Class
