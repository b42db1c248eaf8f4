' Reads a name-data file: a 256-byte header, then fixed sections of records, each record a flag
' byte plus fixed-length text. The sections are DED stop alarms, DED messages, general-purpose
' input and output names, and board events with a date, and each section ends with a sum byte.
' ClsC4_C5Mgr.ChkNameData chooses the layout. Kind 1 has 512 names per direction, read as two
' blocks followed by one sum byte. Otherwise there are 120 names per direction in one block.
' Records whose flag is 0 have their text blanked. SetDataGrid lists every section under a title
' row, one numbered row per record.
Option Explicit On
Option Strict On
Option Compare Binary

Public Class ClsNameData
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    '　名称データ（拡張子 ".roj"） パラメーターファイル
    '　　 memory\¥md\麗.roj
    '　　・ＤＥＤ停止警報メッセージ
    '　　・ＤＥＤ停止原因メッセージ
    '　　・任意入力出力
    '　　・ボード系イベント
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

#Region "宣言"

    ''' <summary>
    ''' Sum keeps the byte that follows the last record as it was read.
    ''' </summary>
    Public Structure DED_MSG
        Dim MsgData() As MSG_DATA
        Dim Sum As Byte
    End Structure

    ''' <summary>
    ''' A non-zero Flg marks the record as in use. When Flg is 0, Msg is cleared after decoding.
    ''' </summary>
    Public Structure MSG_DATA
        Dim Flg As Byte
        Dim Msg As String
    End Structure

    Public Structure GP_IO
        Dim GpIn() As GP_NAME
        Dim GpOut() As GP_NAME
        Dim Sum As Byte
    End Structure

    Public Structure GP_NAME
        Dim Flg As Byte
        Dim Name As String
    End Structure

    Public Structure BOARD_DATA
        Dim Board() As MSG_BOARD
        Dim Sum As Byte
    End Structure

    Public Structure MSG_BOARD
        Dim Flg As Byte
        Dim Msg As String
        Dim StrDate As String
    End Structure

    '----------------------------------------------
    '　変数宣言
    '----------------------------------------------
    Private Const DED_STOP_CNT As Integer = 16      'DED停止警報メッセージ数
    Private Const DED_STOP_LEN As Integer = 16      'DED停止警報メッセージ長
    Private Const DED_MSG_CNT As Integer = 4        'DEDメッセージ数
    Private Const DED_MSG_LEN As Integer = 20       'DEDメッセージ長
    Private Const GP_GRP_CNT As Integer = 120       '汎用入出力グループ数
    ''' <summary>
    ''' Used instead of GP_GRP_CNT when ChkNameData reports kind 1.
    ''' </summary>
    Private Const GP_GRP_CNT_C5 As Integer = 512   '汎用入出力グループ数
    Private Const GP_NAME_LEN As Integer = 10       '汎用入出力文字数
    Private Const BD_GRP_CNT As Integer = 25        'ボード系グループ数
    Private Const BD_MSG_LEN As Integer = 28        'ボード系イベント内容文字数
    Private Const BD_DATE_LEN As Integer = 8        'ボード系時刻文字数

    Private m_DedStop As DED_MSG
    Private m_DedMsg As DED_MSG
    Private m_GpIo As GP_IO
    Private m_Board As BOARD_DATA
    Private m_Header As String

    Private m_CRbtData As New ClsRbtData

    Private m_Kind As Integer
#End Region

#Region "プロパティー"
    ReadOnly Property GetHeader As String
        Get
            Return m_Header
        End Get
    End Property
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' The I/O arrays start at 120 entries. ReadFile enlarges them to 512 before parsing a kind 1
    ''' file, since SetGpIoProc loops by kind rather than by array length.
    ''' </summary>
    Public Sub New()
        ReDim m_DedStop.MsgData(15)
        ReDim m_DedMsg.MsgData(3)
        ReDim m_GpIo.GpIn(GP_GRP_CNT - 1)
        ReDim m_GpIo.GpOut(GP_GRP_CNT - 1)
        ReDim m_Board.Board(BD_GRP_CNT - 1)
    End Sub
#End Region

#Region "データ読込"

    Public Function ReadFile(ByVal File As String) As Boolean
        Dim Dat(255) As Byte
        ' This one scratch buffer holds each section in turn. The largest section is kind 1's 512
        ' × 11 = 5632 bytes.
        Dim Dat2(6000) As Byte
        Dim Size As Integer

        '############################################################
        '2021/09/08 STM対応
        'Ｃ４、Ｃ５判別
        Dim c4_c5 As New ClsC4_C5Mgr
        m_Kind = c4_c5.ChkNameData(File)
        If m_Kind = 1 Then
            '### Ｃ５ ###
            ReDim m_GpIo.GpIn(GP_GRP_CNT_C5 - 1)
            ReDim m_GpIo.GpOut(GP_GRP_CNT_C5 - 1)
        End If
        '############################################################

        Try
            Using Sr As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
                ' The header bytes stay in Dat for CrtHeader after the whole body has been parsed.
                Sr.Read(Dat, 0, 0 + 256)
                ' 16 records × (1 flag + 16 text bytes) + 1 sum byte = 273 bytes.
                Size = 16 * (16 + 1) + 1      'DED停止警報
                Sr.Read(Dat2, 0, Size)
                SetDedMsg(Dat2, 16, 16, m_DedStop)
                ' 4 × (1 + 20) + 1 = 85 bytes.
                Size = 4 * (20 + 1) + 1       'DEDメッセージ
                Sr.Read(Dat2, 0, Size)
                SetDedMsg(Dat2, 4, DED_MSG_LEN, m_DedMsg)
                If m_Kind = 0 Then
                    ' 120 × 11 bytes for the inputs, then the same for the outputs, plus one sum
                    ' byte, gives 2641 bytes. SetGpIo walks through it in that order.
                    Size = GP_GRP_CNT * (GP_NAME_LEN + 1) * 2 + 1             '汎用入出力
                    Sr.Read(Dat2, 0, Size)
                    SetGpIo(Dat2)                                       '汎用入出力
                Else
                    '### Ｃ５ ###
                    Size = GP_GRP_CNT_C5 * (GP_NAME_LEN + 1)             '汎用入出力
                    Sr.Read(Dat2, 0, Size)
                    Dim Posi As Integer = 0
                    SetGpIoProc(Dat2, Posi, m_GpIo.GpIn)             '汎用入
                    Sr.Read(Dat2, 0, Size)
                    ' Posi is reset because the output block was read into the start of Dat2
                    ' again.
                    Posi = 0
                    SetGpIoProc(Dat2, Posi, m_GpIo.GpOut)             '汎用出

                    Sr.Read(Dat2, 0, 1)
                    m_GpIo.Sum = Dat2(0)
                End If
                ' 25 × (1 + 28 + 8) + 1 = 926 bytes.
                Size = BD_GRP_CNT * (BD_MSG_LEN + BD_DATE_LEN + 1) + 1            'ボード(マザー)系イベント
                Sr.Read(Dat2, 0, Size)
                SetBoard(Dat2)                                      'ボード系イベント
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' The header is only built when no exception occurred, including one raised while parsing
        ' the board dates.
        CrtHeader(Dat)

        Return True
    End Function

    '----------------------------------------------
    ' DED停止警報、DEDメッセージ設定
    '----------------------------------------------
    Private Sub SetDedMsg(ByVal Data() As Byte, ByVal Cnt As Integer, Size As Integer, ByRef DepData As DED_MSG)
        Dim Posi As Integer = 0

        For i As Integer = 0 To Cnt - 1
            DepData.MsgData(i).Flg = Data(Posi)
            Posi += 1

            DepData.MsgData(i).Msg = m_CRbtData.Byte2String(Data, Posi, Size)     'DED警告
            If DepData.MsgData(i).Flg = 0 Then DepData.MsgData(i).Msg = ""
            Posi += Size
        Next

        DepData.Sum = Data(Posi)
    End Sub

    '----------------------------------------------
    '　汎用入出力（任意入出力）　設定
    '----------------------------------------------
    Private Sub SetGpIo(ByVal Data() As Byte)
        Dim Posi As Integer = 0

        SetGpIoProc(Data, Posi, m_GpIo.GpIn)             '汎用入
        SetGpIoProc(Data, Posi, m_GpIo.GpOut)             '汎用出
        m_GpIo.Sum = Data(Posi)
    End Sub

    ''' <summary>
    ''' Posi is passed ByRef, so the second call from SetGpIo carries on where the first stopped.
    ''' Inputs use bytes 0–1319, outputs 1320–2639, and the sum is at 2640. The loop count comes
    ''' from m_Kind, so IoData must already be sized to match.
    ''' </summary>
    Private Sub SetGpIoProc(ByVal Data() As Byte, ByRef Posi As Integer, ByRef IoData() As GP_NAME)
        Dim GpCnt As Integer = GP_GRP_CNT
        If m_Kind = 1 Then
            '### Ｃ５ ###
            GpCnt = GP_GRP_CNT_C5
        End If

        For i As Integer = 0 To GpCnt - 1
            IoData(i).Flg = Data(Posi)
            Posi += 1

            IoData(i).Name = m_CRbtData.Byte2String(Data, Posi, GP_NAME_LEN)
            If IoData(i).Flg = 0 Then IoData(i).Name = ""
            Posi += GP_NAME_LEN
        Next
    End Sub

    '----------------------------------------------
    ' ボード系イベント　設定
    '----------------------------------------------
    Private Sub SetBoard(ByVal Data() As Byte)
        Dim Posi As Integer = 0
        Dim StrD As String = ""

        For i As Integer = 0 To 24
            m_Board.Board(i).Flg = Data(Posi)
            Posi += 1

            m_Board.Board(i).Msg = m_CRbtData.Byte2String(Data, Posi, BD_MSG_LEN)               '警告内容
            Posi += BD_MSG_LEN

            StrD = m_CRbtData.Byte2String(Data, Posi, BD_DATE_LEN)      '警告日時
            ' Hyphens are inserted after the fourth and sixth characters. Substring needs at least
            ' six decoded characters, otherwise it throws and ReadFile's handler reports the
            ' error.
            m_Board.Board(i).StrDate = StrD.Substring(0, 4) & "-" & StrD.Substring(4, 2) & "-" & StrD.Substring(6)
            Posi += BD_DATE_LEN

            ' The flag is checked after decoding, so unused entries are overwritten with empty
            ' text and a fixed placeholder date.
            If m_Board.Board(i).Flg = 0 Then
                m_Board.Board(i).Msg = ""
                m_Board.Board(i).StrDate = "9999-99-99"
            End If
        Next
        m_Board.Sum = Data(Posi)            'サム
    End Sub

    ''' <summary>
    ''' Builds the header text from the date and robot type that ClsRbtData reads from the 256
    ''' header bytes, plus the system name and robot name. The three parts are joined by spaces.
    ''' </summary>
    Private Sub CrtHeader(ByVal Data() As Byte)
        Dim CRbt As New ClsRbtData
        Dim CText As New ClsRbtHdText
        Dim RbtType As Integer
        Dim StrDate As String
        Dim StrSys As String
        Dim StrRbt As String

        RbtType = CRbt.GetMdRbtType(Data)
        StrDate = CRbt.CrtMdDate(Data)
        StrSys = CText.GetSysName
        StrRbt = CText.GetRbtName(RbtType)

        m_Header = StrDate & " " & StrSys & " " & StrRbt
    End Sub

#End Region

#Region "データグリッド設定"

    ''' <summary>
    ''' Writes the first title into Rows(0), so it expects an empty grid. After each title, the
    ''' section's rows are appended in file order. Column 0 holds the number, column 1 the in-use
    ''' text from resources, and column 2 the text.
    ''' </summary>
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)

        'DED停止警報メッセージ
        Dgv.Rows.Add()
        Dgv.Rows(0).Cells(0).Value = ClsResource.Instance.GetString("CJ_NameData_01")
        SetGridMsg(m_DedStop, 16, Dgv)

        'DEDメッセージ
        Dgv.Rows.Add()
        ' RowPos is the row count, so RowPos − 1 is the title row just added.
        Dim RowPos As Integer = Dgv.Rows.Count
        Dgv.Rows(RowPos - 1).Cells(0).Value = ClsResource.Instance.GetString("CJ_NameData_02")
        SetGridMsg(m_DedMsg, 4, Dgv)


        '汎用入力
        Dgv.Rows.Add()
        RowPos = Dgv.Rows.Count
        Dgv.Rows(RowPos - 1).Cells(0).Value = ClsResource.Instance.GetString("CJ_NameData_03")
        SetGridGpIo(m_GpIo.GpIn, Dgv)

        '汎用出力
        Dgv.Rows.Add()
        RowPos = Dgv.Rows.Count
        Dgv.Rows(RowPos - 1).Cells(0).Value = ClsResource.Instance.GetString("CJ_NameData_04")
        SetGridGpIo(m_GpIo.GpOut, Dgv)

        'ボード(マザー)系イベント
        Dgv.Rows.Add()
        RowPos = Dgv.Rows.Count
        Dgv.Rows(RowPos - 1).Cells(0).Value = ClsResource.Instance.GetString("CJ_NameData_05")
        SetGridBoard(Dgv)

    End Sub

    ''' <summary>
    ''' Cnt is 16 or 4, matching the sizes allocated in the constructor.
    ''' </summary>
    Private Sub SetGridMsg(ByVal DedStop As DED_MSG, ByVal Cnt As Integer, ByRef Dgv As DataGridView)
        Dim RowPos As Integer

        For i As Integer = 0 To Cnt - 1
            Dgv.Rows.Add()
            RowPos = Dgv.Rows.Count
            Dgv.Rows(RowPos - 1).Cells(0).Value = "No." & (i + 1).ToString("000")
            If DedStop.MsgData(i).Flg = 0 Then
                Dgv.Rows(RowPos - 1).Cells(1).Value = ClsResource.Instance.GetString("CJ_NameData_06")
            Else
                Dgv.Rows(RowPos - 1).Cells(1).Value = ClsResource.Instance.GetString("CJ_NameData_07")
            End If
            Dgv.Rows(RowPos - 1).Cells(2).Value = DedStop.MsgData(i).Msg
        Next

    End Sub

    Private Sub SetGridGpIo(ByVal InOut() As GP_NAME, ByRef Dgv As DataGridView)
        Dim RowPos As Integer

        ' Loops by array length, so it lists 120 or 512 rows depending on how ReadFile sized the
        ' arrays.
        For i As Integer = 0 To InOut.Length - 1
            Dgv.Rows.Add()
            RowPos = Dgv.Rows.Count
            Dgv.Rows(RowPos - 1).Cells(0).Value = "No." & (i + 1).ToString("000")
            If InOut(i).Flg = 0 Then
                Dgv.Rows(RowPos - 1).Cells(1).Value = ClsResource.Instance.GetString("CJ_NameData_06")
            Else
                Dgv.Rows(RowPos - 1).Cells(1).Value = ClsResource.Instance.GetString("CJ_NameData_07")
            End If
            Dgv.Rows(RowPos - 1).Cells(2).Value = InOut(i).Name

        Next
    End Sub

    Private Sub SetGridBoard(ByRef Dgv As DataGridView)
        Dim RowPos As Integer

        ' Fixed at 25 entries to match BD_GRP_CNT. Column 3 adds the formatted date.
        For i As Integer = 0 To 24
            Dgv.Rows.Add()
            RowPos = Dgv.Rows.Count
            Dgv.Rows(RowPos - 1).Cells(0).Value = "No." & (i + 1).ToString("000")
            If m_Board.Board(i).Flg = 0 Then
                Dgv.Rows(RowPos - 1).Cells(1).Value = ClsResource.Instance.GetString("CJ_NameData_06")
            Else
                Dgv.Rows(RowPos - 1).Cells(1).Value = ClsResource.Instance.GetString("CJ_NameData_07")
            End If
            Dgv.Rows(RowPos - 1).Cells(2).Value = m_Board.Board(i).Msg              '警告内容
            Dgv.Rows(RowPos - 1).Cells(3).Value = m_Board.Board(i).StrDate          '警告時刻
        Next

    End Sub

#End Region


End Class
