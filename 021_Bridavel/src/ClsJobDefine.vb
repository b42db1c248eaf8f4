' Loads a command-definition workbook through m_Xml into in-memory tables and lists, then answers
' lookups about commands, their types, data items, pull-down values, display order, machine and
' system macros, environment extensions and partners. ReadJobDef must run first: it opens the
' file, reads each sheet in a fixed order, stops at the first failing sheet and closes the file in
' Finally. GetDefine then turns the "sheet:cell" references held in one CMD row into a list of
' DATA_INFO entries by reading cells through m_Xml, and records the pull-down sheet in m_PullSheet
' for a later GetPullDown. Most public methods ending in Sem hold a one-slot semaphore around a
' private worker, so only one of them at a time touches the shared tables and the working fields
' m_CmdInfo, m_DataInfo and m_PullSheet.
Imports System.Text.RegularExpressions

Public Class ClsJobDefine

    ''' <summary>
    ''' Created on first access; the Private constructor leaves this property as the only way to
    ''' obtain an instance, and every caller then shares the same loaded tables.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As ClsJobDefine
        Get
            If _instance Is Nothing Then
                _instance = New ClsJobDefine
            End If
            Return _instance
        End Get
    End Property

#Region "変数"
    ''' <summary>
    ''' One-based column numbers of the 28-column CMD sheet. GetDataInfo subtracts one to index the
    ''' DataRow, and SetStructData switches on these values to choose which DATA_INFO field a
    ''' referenced cell fills.
    ''' </summary>
    Enum DATA_NUM As Integer
        CmdNo = 1
        CmdName = 2
        TypeNo = 3
        TypeName = 4
        MoveType = 5
        Teach1 = 6
        Teach2 = 7
        Teach3 = 8
        Teach4 = 9
        Teach5 = 10
        Teach6 = 11
        DisCmd = 12
        RecCmd = 13
        DisType = 14
        RecType = 15
        Name = 16
        Pos = 17
        Size = 18
        Dtype = 19
        Def = 20
        Limit = 21
        Len = 22
        DisName = 23
        RecName = 24
        DisData = 25
        RecData = 26
        PuleDown = 27
        DispColum = 28
    End Enum

    Private Shared _instance As ClsJobDefine

    ''' <summary>
    ''' Sheet names looked up in the workbook by exact name, apart from the Data sheets, which
    ''' GetDataSheet matches by prefix.
    ''' </summary>
    Private Const CMD_SHEET As String = "CMD"
    Private Const DATA_SHEET As String = "Data"
    Private Const CMD_SEQ_SHEET As String = "CMD_Seq"
    Private Const MACHINE_SHEET As String = "Machine"
    Private Const ENV_SHEET As String = "EnvExt"
    Private Const PARTNER_SHEET As String = "ComPartner"
    Private Const CMD_CATEGORY_SHEET As String = "CMD_Category"
    Private Const SYSTEM_SHEET As String = "System"
    Private Const MAC_C5_SHEET As String = "C5_Machine"
    Private m_Xml As New ClsCldXml
    ''' <summary>
    ''' Built by GetCmdSheet with the sheet's first row as column names. Columns 0 and 2 (command
    ''' number and type number) are Int32, so the Select filters compare them numerically.
    ''' </summary>
    Private m_CmdTbl As New DataTable
    ''' <summary>
    ''' Working copy filled by GetDataInfo and copied out to the caller by GetDefine only when the
    ''' whole definition succeeds.
    ''' </summary>
    Private m_CmdInfo As CMD_INFO
    ''' <summary>
    ''' GetDefine points this field at the caller's list, so the Clear and Add calls in GetDataInfo
    ''' and ListAddPos act directly on that list, and ListUpDate edits its entries in place.
    ''' </summary>
    Private m_DataInfo As New List(Of DATA_INFO)
    ''' <summary>
    ''' Holds the sheet of the last PuleDown-column reference that ListUpDate processed; GetPullDown
    ''' reads its cells from this sheet, so a GetDefine for a command with a pull-down must come
    ''' before it.
    ''' </summary>
    Private m_PullSheet As String = ""                  '以降の処理でシートが必要なため
    ''' <summary>
    ''' Two Int32 columns taken from CMD_Seq columns B and C: a command number, then its display
    ''' order.
    ''' </summary>
    Private m_CmdSeqTbl As New DataTable
    ''' <summary>
    ''' Three columns from columns A to C of the Machine sheet: an Int32 key, a text value and a
    ''' value that GetSysMac returns as Dec. m_SystemTbl and m_MacC5Tbl have the same layout.
    ''' </summary>
    Private m_MachineTbl As New DataTable
    ''' <summary>
    ''' Fifteen columns from columns A to O of EnvExt. Column 0 is the version, column 1 is the text
    ''' key matched against RbtType, and columns 2 to 14 are integers, with 0 standing for empty or
    ''' non-numeric cells.
    ''' </summary>
    Private m_EnvTbl As New DataTable
    ''' <summary>
    ''' Every cell of column A of ComPartner, header row and empty cells included.
    ''' </summary>
    Private m_Partner As New List(Of String)
    ''' <summary>
    ''' Five columns from columns A to E of CMD_Category. Columns 0 and 2 are Int32 command and type
    ''' numbers, and column 4 holds the text returned by the public GetCmdCategory.
    ''' </summary>
    Private m_CmdCategory As New DataTable

    Private m_SystemTbl As New DataTable
    Private m_MacC5Tbl As New DataTable

    ''' <summary>
    ''' Created with no free slot and a maximum of one. The Release in the next initializer runs
    ''' during construction (field initializers run in declaration order) and opens the single slot,
    ''' so the first WaitOne succeeds. Each wrapper pairs one WaitOne with one Release in Finally; a
    ''' Release without a matching wait would exceed the maximum and throw SemaphoreFullException.
    ''' </summary>
    Private m_Sem As New Threading.Semaphore(0, 1)
    ''' <summary>
    ''' Only stores the previous count returned by Release; nothing reads it.
    ''' </summary>
    Private m_Scnt As Integer = m_Sem.Release

#End Region

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Command-level values for one command and type, taken from fixed columns of its CMD row.
    ''' </summary>
    Public Structure CMD_INFO
        Dim CmdName As String                       'コマンド名称
        Dim TypeName As String                      'タイプ名称
        Dim DispCmd As String                       '表示コマンド名称
        Dim RecCmd As String                        '受取コマンド名称
        Dim DispType As String                      '表示コマンドタイプ名称
        Dim RecType As String                       '受取コマンドタイプ名称
        Dim MoveType As Integer                     '移動種類
        ''' <summary>
        ''' Six entries from the Teach1 to Teach6 columns. Empty text, or text that does not parse
        ''' as a Byte, becomes 0.
        ''' </summary>
        Dim Teach As Byte()                         '有効ティーチポイント
    End Structure

    ''' <summary>
    ''' One data item of a command. Entry n takes each of its fields from the n-th cell of the row
    ''' that the matching CMD column refers to, so all referenced rows are aligned by position.
    ''' </summary>
    Public Structure DATA_INFO
        Dim Name As String                          '名称
        Dim Pos As Integer                          '位置（先頭Byteからのカウント数）
        Dim Size As Integer                         '大きさ
        Dim Dtype As String                         'データタイプ
        Dim Def As Integer                          'デフォルト値
        Dim Limit As String                         'データ範囲
        Dim Len As String                           '文字列の場合の文字数
        Dim DisName As String                       '表示用コマンド名称
        Dim RecName As String                       '受取用コマンド名称
        Dim DisData As String                       '表示用コマンドデータ
        Dim RecData As String                       '受取用コマンドデータ
        Dim PullDown As String                      'データ範囲のプルダウン
        Dim DisColum As Integer                     '表示する行番号データ
    End Structure

    ''' <summary>
    ''' Number and name pair returned by the command and type name lists.
    ''' </summary>
    Public Structure CODE_NAME
        Dim Code As Integer
        Dim Name As String
    End Structure

#Region "コマンド定義記入ファイル読込"
    ''' <summary>
    ''' Returns False with a message box on the first sheet that fails. Each reader shows its own
    ''' message before returning False, and the Throw with the text "ReadJobDef" only jumps to
    ''' Finally; Catch recognises that text so no second box appears. Any other exception is shown
    ''' with its own message. Tables read before a failing sheet keep their new contents, and later
    ''' ones keep whatever they held before.
    ''' </summary>
    Public Function ReadJobDef(File As String) As Boolean
        Dim sts As Boolean

        sts = m_Xml.Open(File)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return sts
        End If

        Try
            ' The Do loop runs exactly once because of the Exit Do; it only groups the sequence of
            ' steps.
            Do
                'CMDシート取得
                sts = GetCmdSheet()
                If sts = False Then Throw New Exception("ReadJobDef")

                'Data表シートの取得
                sts = GetDataSheet()
                If sts = False Then Throw New Exception("ReadJobDef")

                'CMD_Seqシートの取得
                sts = GetCmdSeqSheet()
                If sts = False Then Throw New Exception("ReadJobDef")

                'Machineシートの取得
                Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_08")
                sts = GetMachineSheet(m_MachineTbl, MACHINE_SHEET, ErrMsg)
                If sts = False Then Throw New Exception("ReadJobDef")

                'EnvExtシートの取得
                sts = GetEnvSheet()
                If sts = False Then Throw New Exception("ReadJobDef")

                'Partnerシートの取得
                sts = GetPartner()
                If sts = False Then Throw New Exception("ReadJobDef")

                'CMD_Categoryシートの取得
                sts = GetCmdCategory()
                If sts = False Then Throw New Exception("ReadJobDef")

                'Systemシートの取得
                ErrMsg = ClsResource.Instance.GetString("CJ_JobDefine_10")
                sts = GetMachineSheet(m_SystemTbl, SYSTEM_SHEET, ErrMsg)
                If sts = False Then Throw New Exception("ReadJobDef")

                'C5_Machineシートの取得
                ErrMsg = ClsResource.Instance.GetString("CJ_JobDefine_11")
                sts = GetMachineSheet(m_MacC5Tbl, MAC_C5_SHEET, ErrMsg)
                If sts = False Then Throw New Exception("ReadJobDef")

                Exit Do
            Loop

        Catch ex As Exception
            If ex.Message <> "ReadJobDef" Then
                sts = False
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            ' Runs only after a successful Open, because a failed Open returns before the Try.
            m_Xml.Close()
        End Try

        Return sts
    End Function

    ''' <summary>
    ''' Requires a header row plus at least one data row, and exactly 28 columns to match DATA_NUM.
    ''' The whole block from A1 to the last column and row is read in one GetCells call into an
    ''' array sized rows by columns. For example, with 10 rows the range is "A1:" plus the letters
    ''' NumToAlpha gives for column 28, followed by "10".
    ''' </summary>
    Private Function GetCmdSheet() As Boolean
        Dim sts As Boolean
        Dim Row As Integer
        Dim ColumCnt As Integer
        Dim ColumNo As Integer
        Dim CmdValue(,) As String
        Dim AlphaCell As String
        Dim XmlStr As String
        Dim ColumSts As Boolean

        ' Clear drops the rows and Reset also drops the columns. Without Reset, a second
        ' ReadJobDef would try to add columns that already exist, and Columns.Add throws
        ' DuplicateNameException.
        m_CmdTbl.Clear()
        m_CmdTbl.Reset()
        Try
            sts = m_Xml.GetRowCnt(CMD_SHEET, Row)
            If sts = False Then Throw New Exception
            sts = m_Xml.GetColCnt(CMD_SHEET, ColumCnt)
            If sts = False Then Throw New Exception
        Catch ex As Exception
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        If Row <= 1 Or ColumCnt <> 28 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_01")
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ReDim CmdValue(Row - 1, ColumCnt - 1)
        AlphaCell = m_Xml.NumToAlpha(ColumCnt)
        XmlStr = "A1:" + AlphaCell + Row.ToString
        sts = m_Xml.GetCells(CMD_SHEET, XmlStr, CmdValue)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return sts
        End If
        ColumSts = True
        Try
            For ColumNo = 0 To ColumCnt - 1
                ' Text in the command or type number column that cannot convert to Int32 throws
                ' when the row is filled. The Catch below then shows the exception and fails the
                ' whole sheet.
                If ColumNo = 0 Or ColumNo = 2 Then
                    m_CmdTbl.Columns.Add(CmdValue(0, ColumNo), System.Type.GetType("System.Int32"))
                Else
                    m_CmdTbl.Columns.Add(CmdValue(0, ColumNo))
                End If
            Next
            ' Reuses Row as the loop counter. The end bound Row - 1 is evaluated once before the
            ' loop, so 10 rows give indices 1 to 9, which are the data rows without the header.
            For Row = 1 To Row - 1
                'CMD番号の欄が空白ならば
                If String.IsNullOrEmpty(CmdValue(Row, 0)) Then
                    Continue For
                End If
                Dim NewRow As DataRow
                NewRow = m_CmdTbl.NewRow
                For ColumNo = 0 To ColumCnt - 1
                    NewRow(ColumNo) = CmdValue(Row, ColumNo)
                Next
                m_CmdTbl.Rows.Add(NewRow)
            Next
        Catch ex As Exception
            Dim Str As String = ex.Message + vbCrLf
            Dim jec As New ClsJobEditCmm
            Str = Str + "(" + jec.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ColumSts = False
        End Try
        Return ColumSts
    End Function

    ''' <summary>
    ''' Collects every sheet whose name begins with "Data" (IndexOf returns 0), such as "Data" or
    ''' "Data2" but not "MyData", and hands the list to m_Xml.GetSheets. Fails with message 02 when
    ''' no sheet matches.
    ''' </summary>
    Private Function GetDataSheet() As Boolean
        Dim DataSheet As New List(Of String)
        Dim AllSheetCount As Integer
        Dim SheetName As String
        Dim Loc As Integer
        Dim sts As Boolean

        DataSheet.Clear()
        AllSheetCount = m_Xml.GetSheetCount()
        SheetName = ""

        For i = 0 To AllSheetCount - 1
            ' GetSheetName is called with 1-based positions, while the loop counts from 0.
            SheetName = m_Xml.GetSheetName(i + 1)
            Loc = SheetName.IndexOf(DATA_SHEET)
            If Loc = 0 Then
                DataSheet.Add(SheetName)
            End If
        Next
        If DataSheet.Count <= 0 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_02")
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sts = m_Xml.GetSheets(DataSheet)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return sts
    End Function

    ''' <summary>
    ''' Reads only columns B and C of CMD_Seq; column A is not loaded. Both columns are Int32, and a
    ''' row is skipped if either cell is empty.
    ''' </summary>
    Private Function GetCmdSeqSheet() As Boolean
        Dim sts As Boolean
        Dim Row As Integer
        Dim ColumCnt As Integer
        Dim ColumNo2 As Integer
        Dim SeqValue(,) As String
        Dim XmlStr As String
        Dim StrSts As Boolean
        Dim ColumSts As Boolean

        m_CmdSeqTbl.Clear()
        m_CmdSeqTbl.Reset()
        ' Fixed at 2 because the range "B1:C<rows>" always spans two columns.
        ColumCnt = 2

        Try
            sts = m_Xml.GetRowCnt(CMD_SEQ_SHEET, Row)
            If sts = False Then Throw New Exception
        Catch ex As Exception
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        If Row <= 1 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_07")
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ReDim SeqValue(Row - 1, ColumCnt - 1)
        XmlStr = "B1:C" + Row.ToString
        sts = m_Xml.GetCells(CMD_SEQ_SHEET, XmlStr, SeqValue)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return sts
        End If
        ColumSts = True
        Try
            For ColumNo2 = 0 To ColumCnt - 1
                m_CmdSeqTbl.Columns.Add(SeqValue(0, ColumNo2), System.Type.GetType("System.Int32"))
            Next
            For Row2 = 1 To Row - 1
                StrSts = True
                For ColumNo2 = 0 To ColumCnt - 1
                    If String.IsNullOrEmpty(SeqValue(Row2, ColumNo2)) Then
                        StrSts = False
                    End If
                Next
                '１項目でも値が入っていなければ継続
                If StrSts = False Then
                    Continue For
                End If

                Dim NewRow As DataRow
                NewRow = m_CmdSeqTbl.NewRow
                For ColumNo2 = 0 To ColumCnt - 1
                    NewRow(ColumNo2) = SeqValue(Row2, ColumNo2)
                Next
                m_CmdSeqTbl.Rows.Add(NewRow)
            Next
        Catch ex As Exception
            Dim Str As String = ex.Message + vbCrLf
            Dim jec As New ClsJobEditCmm
            Str = Str + "(" + jec.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ColumSts = False
        End Try
        Return ColumSts
    End Function

    ''' <summary>
    ''' Loads any three-column sheet (A to C) into the given table. Its first column is Int32 and
    ''' its first row supplies the column names. Rows with any empty cell are skipped. ErrMsg is
    ''' shown only when the sheet has no data row.
    ''' </summary>
    Private Function GetMachineSheet(ByRef MachineTbl As DataTable, ByVal SheetName As String, ByVal ErrMsg As String) As Boolean
        Dim sts As Boolean
        Dim Row As Integer
        Dim ColumCnt As Integer
        Dim ColumNo2 As Integer
        Dim MacValue(,) As String
        Dim XmlStr As String
        Dim StrSts As Boolean
        Dim ColumSts As Boolean

        MachineTbl.Clear()
        MachineTbl.Reset()
        ColumCnt = 3
        Try
            sts = m_Xml.GetRowCnt(SheetName, Row)
            If sts = False Then Throw New Exception
        Catch ex As Exception
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        If Row <= 1 Then
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ReDim MacValue(Row - 1, ColumCnt - 1)
        XmlStr = "A1:C" + Row.ToString
        sts = m_Xml.GetCells(SheetName, XmlStr, MacValue)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return sts
        End If
        ColumSts = True
        Try
            For ColumNo2 = 0 To ColumCnt - 1
                If ColumNo2 = 0 Then
                    MachineTbl.Columns.Add(MacValue(0, ColumNo2), System.Type.GetType("System.Int32"))
                Else
                    MachineTbl.Columns.Add(MacValue(0, ColumNo2))
                End If
            Next
            For Row2 = 1 To Row - 1
                StrSts = True
                For ColumNo2 = 0 To ColumCnt - 1
                    If String.IsNullOrEmpty(MacValue(Row2, ColumNo2)) Then
                        StrSts = False
                    End If
                Next
                '１項目でも値が入っていなければ継続
                If StrSts = False Then
                    Continue For
                End If

                Dim NewRow As DataRow
                NewRow = MachineTbl.NewRow
                For ColumNo2 = 0 To ColumCnt - 1
                    NewRow(ColumNo2) = MacValue(Row2, ColumNo2)
                Next
                MachineTbl.Rows.Add(NewRow)
            Next
        Catch ex As Exception
            Dim Str As String = ex.Message + vbCrLf
            Dim jec As New ClsJobEditCmm
            Str = Str + "(" + jec.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ColumSts = False
        End Try
        Return ColumSts
    End Function

    ''' <summary>
    ''' Loads EnvExt columns A to O, limited to the block of rows whose column A holds integers. For
    ''' example, if GetRowCnt reports 20 rows and A2 to A6 are numbers but A7 is text, ChkEnvRow
    ''' returns 5 and the range becomes "A1:O6".
    ''' </summary>
    Private Function GetEnvSheet() As Boolean
        Dim sts As Boolean
        Dim Row As Integer
        Dim ColumCnt As Integer
        Dim ColumNo2 As Integer
        Dim EnvValue(,) As String
        Dim XmlStr As String
        Dim ColumSts As Boolean
        Dim ExtNo As Integer

        m_EnvTbl.Clear()
        m_EnvTbl.Reset()
        ColumCnt = 15
        Try
            sts = m_Xml.GetRowCnt(ENV_SHEET, Row)
            If sts = False Then Throw New Exception
        Catch ex As Exception
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        If Row <= 1 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_09")
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Try
            ' ChkEnvRow throws when its cell read fails; the Catch below shows m_Xml.ResMsg and
            ' returns False.
            Row = ChkEnvRow(Row)    'データのある列をカウント
            If Row = 0 Then         'A列に数値がない場合
                Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_09")
                MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If
            ' Adds the header row back in, because ChkEnvRow counts only data rows.
            Row = Row + 1   '１段目がVersion情報
        Catch ex As Exception
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ReDim EnvValue(Row - 1, ColumCnt - 1)
        XmlStr = "A1:O" + Row.ToString
        sts = m_Xml.GetCells(ENV_SHEET, XmlStr, EnvValue)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return sts
        End If
        ColumSts = True
        Try
            For ColumNo2 = 0 To ColumCnt - 1
                ' Column 1 is the only text column; every other column is Int32.
                If ColumNo2 = 1 Then
                    m_EnvTbl.Columns.Add(EnvValue(0, ColumNo2))
                Else
                    m_EnvTbl.Columns.Add(EnvValue(0, ColumNo2), System.Type.GetType("System.Int32"))
                End If
            Next
            For Row2 = 1 To Row - 1
                '１項目でも値が入っていなければ継続
                If String.IsNullOrEmpty(EnvValue(Row2, 0)) Then
                    Continue For
                End If

                Dim NewRow As DataRow
                NewRow = m_EnvTbl.NewRow
                For ColumNo2 = 0 To ColumCnt - 1
                    If ColumNo2 = 1 Then
                        NewRow(ColumNo2) = EnvValue(Row2, ColumNo2)
                    Else
                        ' Non-integer or empty cells in the Int32 columns are stored as 0.
                        ' GetEnvExt treats 0 as "no value".
                        If Integer.TryParse(EnvValue(Row2, ColumNo2), ExtNo) = False Then
                            NewRow(ColumNo2) = 0
                        Else
                            NewRow(ColumNo2) = ExtNo
                        End If
                    End If
                Next
                m_EnvTbl.Rows.Add(NewRow)
            Next
        Catch ex As Exception
            Dim Str As String = ex.Message + vbCrLf
            Dim jec As New ClsJobEditCmm
            Str = Str + "(" + jec.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ColumSts = False
        End Try
        Return ColumSts
    End Function

    ''' <summary>
    ''' Counts consecutive rows, starting at the second row, whose column A parses as an integer,
    ''' and stops at the first row that does not. Returns 0 when the second row already fails.
    ''' Throws a plain Exception if the column cannot be read.
    ''' </summary>
    Private Function ChkEnvRow(ByVal AllRow As Integer) As Integer
        Dim Row As Integer
        Dim EnvValue(,) As String
        Dim RowNo As Integer
        Dim XmlStr As String
        Dim sts As Boolean
        Dim VerNo As Integer

        ReDim EnvValue(AllRow - 1, 0)
        XmlStr = "A1:A" + AllRow.ToString
        sts = m_Xml.GetCells(ENV_SHEET, XmlStr, EnvValue)
        If sts = False Then Throw New Exception
        RowNo = 0
        For Row = 1 To AllRow - 1
            If Integer.TryParse(EnvValue(Row, 0), VerNo) = False Then
                Return RowNo
            End If
            RowNo = RowNo + 1
        Next
        Return RowNo
    End Function

    ''' <summary>
    ''' Unlike the other readers, this one has no minimum-row check and no filtering. Every column A
    ''' cell from the first row down is added to m_Partner, including empty ones.
    ''' </summary>
    Private Function GetPartner() As Boolean
        Dim sts As Boolean
        Dim RowCnt As Integer
        Dim Value(,) As String
        Dim XmlStr As String

        m_Partner.Clear()
        Try
            sts = m_Xml.GetRowCnt(PARTNER_SHEET, RowCnt)
            If sts = False Then Throw New Exception
        Catch ex As Exception
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ReDim Value(RowCnt - 1, 0)
        XmlStr = "A1:A" + RowCnt.ToString
        sts = m_Xml.GetCells(PARTNER_SHEET, XmlStr, Value)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return sts
        End If

        For Row = 0 To RowCnt - 1
            m_Partner.Add(Value(Row, 0))
        Next

        Return sts
    End Function

    ''' <summary>
    ''' Same pattern as GetCmdSheet, but with five fixed columns A to E and no skipping of empty
    ''' rows, so every row after the header is added. Columns 0 and 2 must therefore convert to
    ''' Int32 on every row.
    ''' </summary>
    Private Function GetCmdCategory() As Boolean
        Dim sts As Boolean
        Dim Row As Integer
        Dim ColumCnt As Integer
        Dim ColumNo As Integer
        Dim CmdValue(,) As String
        Dim XmlStr As String
        Dim ColumSts As Boolean

        m_CmdCategory.Clear()
        m_CmdCategory.Reset()
        ColumCnt = 5
        Try
            sts = m_Xml.GetRowCnt(CMD_CATEGORY_SHEET, Row)
            If sts = False Then Throw New Exception
        Catch ex As Exception
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        If Row <= 1 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_10")
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ReDim CmdValue(Row - 1, ColumCnt - 1)
        XmlStr = "A1:E" + Row.ToString
        sts = m_Xml.GetCells(CMD_CATEGORY_SHEET, XmlStr, CmdValue)
        If sts = False Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return sts
        End If
        ColumSts = True
        Try
            For ColumNo = 0 To ColumCnt - 1
                If ColumNo = 0 Or ColumNo = 2 Then
                    m_CmdCategory.Columns.Add(CmdValue(0, ColumNo), System.Type.GetType("System.Int32"))
                Else
                    m_CmdCategory.Columns.Add(CmdValue(0, ColumNo))
                End If
            Next
            For Row = 1 To Row - 1
                Dim NewRow As DataRow
                NewRow = m_CmdCategory.NewRow
                For ColumNo = 0 To ColumCnt - 1
                    NewRow(ColumNo) = CmdValue(Row, ColumNo)
                Next
                m_CmdCategory.Rows.Add(NewRow)
            Next
        Catch ex As Exception
            Dim Str As String = ex.Message + vbCrLf
            Dim jec As New ClsJobEditCmm
            Str = Str + "(" + jec.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ColumSts = False
        End Try
        Return ColumSts
    End Function

#End Region

#Region "定義の取得"
    ''' <summary>
    ''' Wraps GetDefine in the semaphore. An exception is rethrown only after Finally has released
    ''' the slot, so a failure does not block later callers.
    ''' </summary>
    Public Function GetDefineSem(ByVal CmdNo As Byte, ByVal TypeNo As Byte, ByRef CmdInfo As CMD_INFO,
                                ByRef DataInfo As List(Of DATA_INFO), Optional ByVal MsgBoxDisp As Boolean = True) As Boolean
        Dim sts As Boolean

        m_Sem.WaitOne()
        Try
            sts = GetDefine(CmdNo, TypeNo, CmdInfo, DataInfo, MsgBoxDisp)
        Catch ex As Exception
            sts = False
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' Builds a filter on the first and third CMD column headers. For example, CmdNo 3 and TypeNo 1
    ''' with headers X and Y give "[X]=3 and [Y]=1". Zero matches, or more than one, are treated as
    ''' undefined. MsgBoxDisp suppresses only that message; messages from the helper methods are
    ''' always shown.
    ''' </summary>
    Private Function GetDefine(ByVal CmdNo As Byte, ByVal TypeNo As Byte, ByRef CmdInfo As CMD_INFO,
                                ByRef DataInfo As List(Of DATA_INFO), ByVal MsgBoxDisp As Boolean) As Boolean
        Dim Filter As String
        Dim Rtns() As DataRow
        Dim sts As Boolean

        Filter = "[" + m_CmdTbl.Columns(0).ToString + "]=" + CmdNo.ToString + " and [" + m_CmdTbl.Columns(2).ToString + "]=" + TypeNo.ToString

        Rtns = m_CmdTbl.Select(Filter)
        If Rtns.Length <> 1 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_04")
            ErrMsg = ErrMsg + vbCrLf + "(" + Filter + ")"
            If MsgBoxDisp Then MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sts = False
        Try
            ' From here on, the helpers write into the caller's list object itself. If DataInfo is
            ' Nothing, the Clear in GetDataInfo throws, and the Catch below reports it.
            m_DataInfo = DataInfo
            sts = GetDataInfo(Rtns.GetValue(0))
            If sts = False Then Return sts
            ' The caller's CmdInfo is assigned only on success. On failure it keeps its previous
            ' value, while the caller's list may already have been cleared or partly filled.
            CmdInfo = m_CmdInfo
        Catch ex As Exception
            Dim ErrStr As String = ex.Message + vbCrLf
            Dim jec As New ClsJobEditCmm
            ErrStr = ErrStr + "(" + jec.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(ErrStr, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sts = False
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' Fills m_CmdInfo from fixed zero-based indexes of the CMD row (DATA_NUM value minus one). If
    ''' the Pos reference is present, it rebuilds m_DataInfo: ListAddPos creates one entry per Pos
    ''' cell, then each remaining reference column fills one field of those entries by position.
    ''' With an empty Pos reference, the command has no data items and the result is still True.
    ''' </summary>
    Private Function GetDataInfo(ByVal Dt As DataRow) As Boolean
        Dim ColumCnt As Integer
        Dim ChkStr As String
        Dim TcpStr As String
        Dim sts As Boolean
        Dim cnt As Integer

        m_DataInfo.Clear()
        ColumCnt = m_CmdTbl.Columns.Count
        ChkStr = ""
        m_CmdInfo.CmdName = Dt(1).ToString
        m_CmdInfo.TypeName = Dt(3).ToString
        m_CmdInfo.DispCmd = Dt(11).ToString
        m_CmdInfo.RecCmd = Dt(12).ToString
        m_CmdInfo.DispType = Dt(13).ToString
        m_CmdInfo.RecType = Dt(14).ToString
        'MoveTypeの読込
        TcpStr = Dt(4).ToString
        ' A missing or non-numeric MoveType becomes 0.
        If Integer.TryParse(TcpStr, m_CmdInfo.MoveType) = False Then
            m_CmdInfo.MoveType = 0
        End If
        'Teachの読込
        ReDim m_CmdInfo.Teach(5)
        For i = 0 To m_CmdInfo.Teach.Length - 1
            TcpStr = Dt(5 + i).ToString
            If String.IsNullOrEmpty(TcpStr) Then
                m_CmdInfo.Teach(i) = 0
            Else
                If Byte.TryParse(TcpStr, m_CmdInfo.Teach(i)) = False Then
                    m_CmdInfo.Teach(i) = 0
                End If
            End If
        Next
        '表示型コマンドタイプ名称が空の場合
        If String.IsNullOrEmpty(m_CmdInfo.DispType) Then
            m_CmdInfo.TypeName = ""
        End If

        ' Index 16 is the Pos column (DATA_NUM.Pos minus one), whose reference decides how many
        ' data items exist.
        ChkStr = Dt(16).ToString
        If String.IsNullOrEmpty(ChkStr) Then
            Return True
        End If
        sts = ListAddPos(ChkStr)
        If sts = False Then
            Return sts
        End If

        ' cnt walks the one-based DATA_NUM values from Name (16) to DispColum (28), since
        ' GetCmdSheet enforced 28 columns, and Dt(cnt - 1) converts each to a row index. For
        ' example, cnt 18 (Size) reads Dt(17). Once Pos is set, each of these columns must hold a
        ' "sheet:cell" reference, because an empty cell fails GetSheetCell and aborts the
        ' definition.
        For cnt = 16 To ColumCnt     '定数の定義がある行を指定
            If cnt = 17 Then            'Posをスキップ（ListAddPosで取得）
                Continue For
            End If
            sts = ListUpDate(cnt, Dt(cnt - 1).ToString)
            If sts = False Then
                Return sts
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Parses a reference such as "Sheet:C4" into a sheet, a row number and a start column. It then
    ''' adds one entry for each column from the start column to the last used column of that row,
    ''' each holding the integer in its cell as Pos. For example, with start column 3 and a last
    ''' column of 7, five entries are added. An empty cell gives Pos 0, and non-numeric text makes
    ''' Integer.Parse throw, which GetDefine reports.
    ''' </summary>
    Private Function ListAddPos(ByVal ShCell As String) As Boolean
        Dim Str As String
        Dim Sheet As String = ""
        Dim Cell As String = ""
        Dim NumCell As Integer
        Dim NumColum As Integer
        Dim ColumNo As Integer
        Dim SetData As DATA_INFO
        Dim SheetSts As Boolean
        Dim CellSts As Boolean
        Dim Value As String

        Str = ShCell
        SheetSts = GetSheetCell(Str, Sheet, Cell)
        If SheetSts = False Then
            Return SheetSts
        End If
        NumCell = CellToNum(Cell)
        NumColum = ColumToNum(Cell)
        ColumNo = GetColumCnt(Sheet, NumCell)
        If ColumNo = -1 Then
            Return False '取得エラー
        End If
        ' A start column beyond the last used column of the row is rejected with message 03.
        If ColumNo - NumColum < 0 Then
            Dim ErrMsg2 As String = ClsResource.Instance.GetString("CJ_JobDefine_03")
            MessageBox.Show(ErrMsg2, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Every field is reset, so each Add copies a fresh default entry into the list and differs
        ' only in Pos. The structure is copied by value on each Add.
        SetData.Name = ""
        SetData.Pos = 0
        SetData.Size = 0
        SetData.Dtype = ""
        SetData.Def = 0
        SetData.Limit = ""
        SetData.Len = ""
        SetData.DisName = ""
        SetData.RecName = ""
        SetData.DisData = ""
        SetData.RecData = ""
        SetData.PullDown = ""
        SetData.DisColum = 0
        Value = ""
        For i = NumColum To ColumNo
            CellSts = m_Xml.SheetGetCell(Sheet, NumCell, i, Value)
            If CellSts = False Then
                MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return CellSts
            End If
            If String.IsNullOrEmpty(Value) Then
                Value = "0"
            End If
            SetData.Pos = Integer.Parse(Value)
            m_DataInfo.Add(SetData)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the count that m_Xml.GetCellCnt gives for the row, which the callers use as the last
    ''' column number. GetCellCnt's -1 is reported as a missing sheet with the sheet name, and its
    ''' -2 as m_Xml.ResMsg. Both come back to the callers as -1.
    ''' </summary>
    Private Function GetColumCnt(ByVal Sheet As String, ByVal Row As Integer) As Integer
        Dim RtnVal As Integer

        RtnVal = m_Xml.GetCellCnt(Sheet, Row)
        If RtnVal = -1 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_02")
            ErrMsg = ErrMsg + vbCrLf + "(" + Sheet + ")"
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        If RtnVal = -2 Then
            MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        Return RtnVal
    End Function

    ''' <summary>
    ''' Fills one field, chosen by Colum, across the entries that ListAddPos already created. The
    ''' i-th cell from the start column goes to entry i. If the referenced row has more used cells
    ''' than the Pos row, the index passes the end of m_DataInfo and throws, which GetDefine
    ''' reports. If it has fewer cells, the remaining entries keep their defaults.
    ''' </summary>
    Private Function ListUpDate(ByVal Colum As Integer, ByVal ShCell As String) As Boolean
        Dim Str As String
        Dim Sheet As String = ""
        Dim Cell As String = ""
        Dim NumCell As Integer
        Dim NumColum As Integer
        Dim ColumNo As Integer
        Dim DataCnt As Integer
        Dim CellSts As Boolean
        Dim SheetSts As Boolean
        Dim Value As String
        Dim SetData As DATA_INFO

        Str = ShCell
        SheetSts = GetSheetCell(Str, Sheet, Cell)
        If SheetSts = False Then
            Return SheetSts
        End If
        ' 27 is DATA_NUM.PuleDown. Only that column's sheet is remembered for GetPullDown.
        If Colum = 27 Then
            m_PullSheet = Sheet     '以降の処理でシートが必要なため
        End If
        NumCell = CellToNum(Cell)
        NumColum = ColumToNum(Cell)
        ColumNo = GetColumCnt(Sheet, NumCell)
        If ColumNo = -1 Then
            Return False '取得エラー
        End If
        DataCnt = 0
        Value = ""
        For i = NumColum To ColumNo
            CellSts = m_Xml.SheetGetCell(Sheet, NumCell, i, Value)
            If CellSts = False Then
                MessageBox.Show(m_Xml.ResMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return CellSts
            End If

            ' The List indexer returns a copy of the structure, so the entry is copied out,
            ' changed and written back; changing the copy alone would not change the list.
            SetData = m_DataInfo(DataCnt)
            SetStructData(Colum, Value, SetData)
            m_DataInfo(DataCnt) = SetData
            DataCnt = DataCnt + 1
        Next
        Return True
    End Function

    ''' <summary>
    ''' Strips CR and LF characters and surrounding spaces before storing the value. Size, Def and
    ''' DispColum are parsed as integers, with 0 for text that does not parse; every other column is
    ''' stored as text.
    ''' </summary>
    Private Sub SetStructData(ByVal Colum As Integer, ByVal Value As String, ByRef DataInfo As DATA_INFO)
        Dim Num As Integer
        Try
            Value = Value.Replace(vbCr, "")
            Value = Value.Replace(vbLf, "")
            Value = Value.Replace(vbCrLf, "")
            Value = Value.Trim()
            Select Case Colum
                Case DATA_NUM.Name
                    DataInfo.Name = Value
                Case DATA_NUM.Size
                    If Integer.TryParse(Value, Num) = False Then
                        Num = 0
                    End If
                    DataInfo.Size = Num
                Case DATA_NUM.Dtype
                    DataInfo.Dtype = Value
                Case DATA_NUM.Def
                    If Integer.TryParse(Value, Num) = False Then
                        Num = 0
                    End If
                    DataInfo.Def = Num
                Case DATA_NUM.Limit
                    DataInfo.Limit = Value
                Case DATA_NUM.Len
                    DataInfo.Len = Value
                Case DATA_NUM.DisName
                    DataInfo.DisName = Value
                Case DATA_NUM.RecName
                    DataInfo.RecName = Value
                Case DATA_NUM.DisData
                    DataInfo.DisData = Value
                Case DATA_NUM.RecData
                    DataInfo.RecData = Value
                Case DATA_NUM.PuleDown
                    DataInfo.PullDown = Value
                Case DATA_NUM.DispColum
                    If Integer.TryParse(Value, Num) = False Then
                        Num = 0
                    End If
                    DataInfo.DisColum = Num
            End Select
        Catch ex As Exception
            MessageBox.Show("Err")
        End Try
    End Sub

    ''' <summary>
    ''' Requires exactly one colon: "Data1:C4" gives the sheet "Data1" and the cell "C4". An empty
    ''' string, a sheet name containing a colon or a range such as "A1:B2" is rejected with message
    ''' 05.
    ''' </summary>
    Private Function GetSheetCell(ByVal Str As String, ByRef Sheet As String, ByRef Cell As String) As Boolean
        Dim StrSp() As String        'シート、セル

        StrSp = Split(Str, ":") 'シート、セル
        If StrSp.Length <> 2 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_05")
            ErrMsg = ErrMsg + vbCrLf + "(" + Str + ")"
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Sheet = StrSp(0)
        Cell = StrSp(1)
        Return True
    End Function

    ''' <summary>
    ''' Keeps only the digits of the cell text, so "C4" gives 4 and "AB12" gives 12. A cell without
    ''' digits makes Integer.Parse throw a FormatException.
    ''' </summary>
    Private Function CellToNum(ByVal Str As String) As Integer
        Dim StrNon As String

        StrNon = Regex.Replace(Str, "[^0-9]", "")
        Return Integer.Parse(StrNon)
    End Function

    ''' <summary>
    ''' Keeps only the letters of the cell text and converts them with m_Xml.AlphaToNum, giving the
    ''' column number used in the SheetGetCell loops.
    ''' </summary>
    Private Function ColumToNum(ByVal Str As String) As Integer
        Dim StrNon As String

        StrNon = Regex.Replace(Str, "[^A-Za-z]", "")
        Return m_Xml.AlphaToNum(StrNon)
    End Function
#End Region

#Region "プルダウン"
    ''' <summary>
    ''' Unlike GetDefine, errors here are mostly thrown rather than shown. The Finally releases the
    ''' semaphore before the caller sees the exception.
    ''' </summary>
    Public Sub GetPullDownSem(ByVal Str As String, ByRef Arry As String(,))
        m_Sem.WaitOne()
        Try
            GetPullDown(Str, Arry)
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' Str names two cells separated by a comma; any parts after the second are ignored. Row i of
    ''' Arry receives the cells of the i-th reference, read from m_PullSheet from its start column
    ''' to the last used column of that row. For example, with start columns 2 and 2 and last
    ''' columns 5 and 5, Arry is sized (1, 3) and holds four pairs. The two spans must have equal
    ''' length, otherwise an exception with message 06 is thrown.
    ''' </summary>
    Private Sub GetPullDown(ByVal Str As String, ByRef Arry As String(,))
        Dim BoolVal As Boolean
        Dim StrSp() As String        'シート、セル
        Dim Cell(1) As Integer
        Dim ColumNo(1) As Integer
        Dim EndNo(1) As Integer
        Dim Value As String

        BoolVal = False
        StrSp = Split(Str, ",") 'シート、セル
        If StrSp.Length < 2 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_06")
            ErrMsg = ErrMsg + vbCrLf + "(" + Str + ")"
            Throw New Exception(ErrMsg)
        End If
        For i = 0 To 1
            Cell(i) = CellToNum(StrSp(i))
            ColumNo(i) = ColumToNum(StrSp(i))
        Next
        For i = 0 To 1
            EndNo(i) = GetColumCnt(m_PullSheet, Cell(i))
            ' When GetColumCnt fails it has already shown a message, so this returns without
            ' throwing and leaves Arry as the caller passed it.
            If EndNo(i) = -1 Then
                Exit Sub
            End If
        Next
        If EndNo(0) - ColumNo(0) <> EndNo(1) - ColumNo(1) Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_06")
            ErrMsg = ErrMsg + vbCrLf + "(" + Str + ")"
            Throw New Exception(ErrMsg)
        End If
        ReDim Arry(1, EndNo(0) - ColumNo(0))
        Value = ""
        For i = 0 To 1
            For j = ColumNo(i) To EndNo(i)
                BoolVal = m_Xml.SheetGetCell(m_PullSheet, Cell(i), j, Value)
                If BoolVal = False Then
                    Throw New Exception(m_Xml.ResMsg)
                End If
                Arry(i, j - ColumNo(i)) = Value
            Next
        Next
    End Sub
#End Region

#Region "コマンド名称リストの取得"
    Public Sub GetCmdNameListSem(ByRef NameList As List(Of CODE_NAME))
        m_Sem.WaitOne()
        Try
            GetCmdNameList(NameList)
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' Appends, without clearing NameList, one entry per CMD row whose type number is 0 or 1,
    ''' ordered by command number. A command that has rows for both type 0 and type 1 is added once
    ''' for each row.
    ''' </summary>
    Private Sub GetCmdNameList(ByRef NameList As List(Of CODE_NAME))
        Dim Filter As String
        Dim Sort As String
        Dim Rtns() As DataRow
        Dim bComd As CODE_NAME

        Filter = "[" + m_CmdTbl.Columns(2).ToString + "]= 0 or [" + m_CmdTbl.Columns(2).ToString + "]= 1"
        Sort = m_CmdTbl.Columns(0).ToString + " ASC"

        Rtns = m_CmdTbl.Select(Filter, Sort)
        For i = 0 To Rtns.Length - 1
            bComd.Code = Rtns(i).Item(0)
            bComd.Name = Rtns(i).Item(1)
            NameList.Add(bComd)
        Next
    End Sub

#End Region

#Region "コマンドタイプ名称リストの取得"
    Public Sub GetTypeNameListSem(ByVal CmdNo As Integer, ByRef NameList As List(Of CODE_NAME))
        m_Sem.WaitOne()
        Try
            GetTypeNameList(CmdNo, NameList)
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' Appends every type of the given command, ordered by type number, with the type number as
    ''' Code and the type name column as Name. NameList is not cleared first.
    ''' </summary>
    Private Sub GetTypeNameList(ByVal CmdNo As Integer, ByRef NameList As List(Of CODE_NAME))
        Dim Filter As String
        Dim Sort As String
        Dim Rtns() As DataRow
        Dim bComd As CODE_NAME

        Filter = "[" + m_CmdTbl.Columns(0).ToString + "]=" + CmdNo.ToString
        Sort = m_CmdTbl.Columns(2).ToString + " ASC"

        Rtns = m_CmdTbl.Select(Filter, Sort)
        For i = 0 To Rtns.Length - 1
            bComd.Code = Rtns(i).Item(2)
            bComd.Name = Rtns(i).Item(3)
            NameList.Add(bComd)
        Next
    End Sub

#End Region

    Public Function GetCmdDispSeqSem(ByVal CmdNo As Integer) As Integer
        Dim Val As Integer

        m_Sem.WaitOne()
        Try
            Val = GetCmdDispSeq(CmdNo)
        Catch
            Val = -1
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
        Return Val
    End Function

    ''' <summary>
    ''' Returns the display order of the command from CMD_Seq, or -1 when the command is absent. If
    ''' the command appears more than once, the first matching row wins.
    ''' </summary>
    Private Function GetCmdDispSeq(ByVal CmdNo As Integer) As Integer
        Dim Filter As String
        Dim Rtns() As DataRow

        Filter = "[" + m_CmdSeqTbl.Columns(0).ToString + "]=" + CmdNo.ToString

        Rtns = m_CmdSeqTbl.Select(Filter)
        If Rtns.Length < 1 Then
            Return -1
        End If
        Return Rtns(0).Item(1)
    End Function

#Region "コマンド＆タイプ名称の取得"
    Public Function GetCmdTypeNameSem(ByVal CmdNo As Byte, ByVal TypeNo As Byte, ByRef Name As String()) As Boolean
        Dim Val As Boolean

        m_Sem.WaitOne()
        Try
            Val = GetCmdTypeName(CmdNo, TypeNo, Name)
        Catch
            Val = False
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
        Return Val
    End Function

    Private Function GetCmdTypeName(ByVal CmdNo As Byte, ByVal TypeNo As Byte, ByRef Name As String()) As Boolean
        Dim Filter As String
        Dim Rtns() As DataRow

        Filter = "[" + m_CmdTbl.Columns(0).ToString + "]=" + CmdNo.ToString + " and [" + m_CmdTbl.Columns(2).ToString + "]=" + TypeNo.ToString

        Rtns = m_CmdTbl.Select(Filter)
        If Rtns.Length <> 1 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_04")
            ErrMsg = ErrMsg + vbCrLf + "(" + Filter + ")"
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Name must already have at least two elements. Name(1) is written only when the display
        ' type column (index 13) is non-empty, so for other commands it keeps the caller's value.
        ' Unlike GetDefine, this message is always shown.
        Name(0) = Rtns(0).Item(1)
        '表示型タイプ名称が設定されている場合
        If String.IsNullOrEmpty(Rtns(0).Item(13)) = False Then
            Name(1) = Rtns(0).Item(3)
        End If
        Return True
    End Function

#End Region

    Public Function GetCmdDispMaxSem() As Integer
        Dim Val As Integer

        m_Sem.WaitOne()
        Try
            Val = GetCmdDispMax()
        Catch
            Val = 0
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
        Return Val
    End Function

    ''' <summary>
    ''' Uses the DataTable aggregate MAX inside the filter to select the rows that hold the largest
    ''' display order. Returns -1 when CMD_Seq produced no rows.
    ''' </summary>
    Private Function GetCmdDispMax() As Integer
        Dim Filter As String
        Dim ColumNo As String
        Dim Rtns() As DataRow

        ColumNo = m_CmdSeqTbl.Columns(1).ToString

        Filter = ColumNo + "= MAX(" + ColumNo + ")"
        Rtns = m_CmdSeqTbl.Select(Filter)
        If Rtns.Length < 1 Then
            Return -1
        End If
        Return Rtns(0).Item(1)
    End Function

    Public Sub GetCmdDispListSem(ByRef CmdList As List(Of Integer))
        m_Sem.WaitOne()
        Try
            GetCmdDispList(CmdList)
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' Appends command numbers in ascending display order. Rows with an empty order are skipped,
    ''' and CmdList is not cleared first.
    ''' </summary>
    Private Sub GetCmdDispList(ByRef CmdList As List(Of Integer))
        Dim Sort As String
        Dim Rtns() As DataRow

        Sort = m_CmdSeqTbl.Columns(1).ToString + " ASC"
        Rtns = m_CmdSeqTbl.Select("", Sort)
        For i = 0 To Rtns.Length - 1
            If String.IsNullOrEmpty(Rtns(i).Item(1).ToString) Then
                Continue For
            End If
            CmdList.Add(Rtns(i).Item(0))
        Next
    End Sub

    '//----------------------------------------------------------------------------
    '// 概要       : システムマクロを取得
    '// 引数       : [In] DataNo 番号
    '//            : [In] No マクロ表示順
    '//            : [Out] Str コメント
    '//----------------------------------------------------------------------------
    Public Sub GetSysMacSem(ByVal DataNo As Integer, ByVal No As Integer, ByRef Dec As Integer, ByRef Str As String)
        m_Sem.WaitOne()
        Try
            GetSysMac(DataNo, No, Dec, Str)
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' DataNo 50000 selects the Machine table, 50200 selects C5_Machine, and any other value
    ''' selects System. The filter always uses the Machine table's first column name, so the other
    ''' two sheets must use the same header in column A. When No is not found, Dec is 0 and Str is
    ''' empty; otherwise Str comes from column 1 and Dec from column 2.
    ''' </summary>
    Private Sub GetSysMac(ByVal DataNo As Integer, ByVal No As Integer, ByRef Dec As Integer, ByRef Str As String)
        Dim Filter As String
        Dim Rtns() As DataRow

        Filter = "[" + m_MachineTbl.Columns(0).ToString + "]=" + No.ToString

        If DataNo = 50000 Then
            Rtns = m_MachineTbl.Select(Filter)
        ElseIf DataNo = 50200 Then
            Rtns = m_MacC5Tbl.Select(Filter)
        Else
            Rtns = m_SystemTbl.Select(Filter)
        End If

        If Rtns.Length < 1 Then
            Dec = 0
            Str = ""
            Return
        End If
        Str = Rtns(0).Item(1)
        Dec = Rtns(0).Item(2)
        Return
    End Sub

#Region "環境設定の取得"
    Public Sub GetEnvVerSem(ByVal RbtType As String, ByRef VerArray As Integer())
        m_Sem.WaitOne()
        Try
            GetEnvVer(RbtType, VerArray)
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' Returns the versions listed for RbtType in ascending order. Single quotes are doubled
    ''' because the value is placed inside a quoted DataTable filter literal. When nothing matches,
    ''' VerArray becomes a one-element array holding 0.
    ''' </summary>
    Private Sub GetEnvVer(ByVal RbtType As String, ByRef VerArray As Integer())
        Dim Filter As String
        Dim Sort As String
        Dim Rtns() As DataRow

        Filter = "[" + m_EnvTbl.Columns(1).ToString + "]='" + Replace(RbtType, "'", "''") + "'"
        Sort = m_EnvTbl.Columns(0).ToString + " ASC"
        Rtns = m_EnvTbl.Select(Filter, Sort)
        If Rtns.Length < 1 Then
            ReDim VerArray(0)
            Return
        End If
        ReDim VerArray(Rtns.Length - 1)
        For i = 0 To Rtns.Length - 1
            VerArray(i) = Rtns(i).Item(0)
        Next
        Return
    End Sub

    Public Sub GetEnvExtSem(ByVal RbtType As String, ByVal Ver As Integer, ByRef Ext As Integer())
        m_Sem.WaitOne()
        Try
            GetEnvExt(RbtType, Ver, Ext)
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' Matches RbtType and Ver, then copies columns 2 to 14 of the first match into Ext(0) to
    ''' Ext(12), so the caller's array needs at least 13 elements. Zero values are skipped and leave
    ''' the caller's existing entries unchanged. When nothing matches, Ext is replaced by a
    ''' one-element array.
    ''' </summary>
    Private Sub GetEnvExt(ByVal RbtType As String, ByVal Ver As Integer, ByRef Ext As Integer())
        Dim Filter As String
        Dim Rtns() As DataRow

        Filter = "[" + m_EnvTbl.Columns(1).ToString + "]='" + Replace(RbtType, "'", "''") + "'" + " And [" + m_EnvTbl.Columns(0).ToString + "]=" + Ver.ToString
        Rtns = m_EnvTbl.Select(Filter)
        If Rtns.Length < 1 Then
            ReDim Ext(0)
            Return
        End If

        For i = 2 To m_EnvTbl.Columns.Count - 1
            If Rtns(0).Item(i) <> 0 Then
                Ext(i - 2) = Rtns(0).Item(i)
            End If
        Next
        Return
    End Sub

#End Region

    ''' <summary>
    ''' Replaces the caller's list contents with a copy of m_Partner. The caller gets its own list,
    ''' while the string elements are shared.
    ''' </summary>
    Public Sub GetComSem(ByRef Partner As List(Of String))
        m_Sem.WaitOne()
        Try
            Partner.Clear()
            For i = 0 To m_Partner.Count - 1
                Partner.Add(m_Partner(i))
            Next
        Catch
            Throw
        Finally
            m_Scnt = m_Sem.Release
        End Try
    End Sub

    ''' <summary>
    ''' Overloads the private parameterless loader by signature. It runs without the semaphore,
    ''' requires exactly one CMD_Category row for the command and type, and returns column 4 of that
    ''' row as text.
    ''' </summary>
    Public Function GetCmdCategory(ByVal CmdNo As Integer,
                                    ByVal TypeNo As Integer,
                                    ByRef CmdCategory As String) As Boolean
        Dim Filter As String
        Dim Rtns() As DataRow

        Filter = "[" + m_CmdCategory.Columns(0).ToString + "]=" + CmdNo.ToString + " and [" + m_CmdCategory.Columns(2).ToString + "]=" + TypeNo.ToString
        Rtns = m_CmdCategory.Select(Filter)
        If Rtns.Length <> 1 Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("FJ_Parallel_04")
            ErrMsg = ErrMsg + vbCrLf + "(" + Filter + ")"
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        CmdCategory = Rtns.GetValue(0).Item(4).ToString
        Return True
    End Function

#Region "名称からコマンド＆タイプ番号の取得"
    ''' <summary>
    ''' 命令名称とタイプ名称(テキストジョブの表記、表示タイプ名が空の命令は "")から命令No.とタイプNo.を求める
    ''' </summary>
    Public Function GetCmdTypeNo(ByVal CmdName As String, ByVal TypeName As String, ByRef CmdNo As Byte, ByRef TypeNo As Byte,
                                 Optional ByVal MsgBoxDisp As Boolean = True) As Boolean
        ' Scans the CMD rows in table order and returns the first one whose command name and
        ' effective type name both match. The Return inside the Try still runs Finally, so the
        ' semaphore is released on success, on failure and when CByte throws.
        m_Sem.WaitOne()
        Try
            For Each Row As DataRow In m_CmdTbl.Rows
                If Row(1).ToString <> CmdName Then Continue For
                ' 表示タイプ名称が空の命令はタイプ名称なしで表記される
                Dim Name As String = If(String.IsNullOrEmpty(Row(13).ToString), "", Row(3).ToString)
                If Name <> TypeName Then Continue For
                ' CByte throws an OverflowException for numbers above 255; the exception reaches
                ' the caller after the slot is released.
                CmdNo = CByte(Row(0))
                TypeNo = CByte(Row(2))
                Return True
            Next
        Finally
            m_Scnt = m_Sem.Release
        End Try
        ' Reached only when no row matched. The semaphore has already been released, so the
        ' message box does not hold it.
        If MsgBoxDisp Then
            Dim ErrMsg As String = ClsResource.Instance.GetString("CJ_JobDefine_04")
            MessageBox.Show(ErrMsg + vbCrLf + "(" + CmdName + "," + TypeName + ")", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return False
    End Function
#End Region

End Class
