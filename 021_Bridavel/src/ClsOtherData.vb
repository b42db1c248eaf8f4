' Classifies job data as C4 or C5 and loads a C5 environment file into a table of section objects,
' each of which turns its bytes into text rows of a DataGridView. ClsC4_C5Mgr checks which data
' files exist under a folder and, when both kinds are present, lets the user pick through a
' dialog. ClsC5EnvData reads a 256-byte header, then hands each section object in its fixed table
' exactly the number of bytes that object reports, in table order, so the table order is the file
' layout. Option Strict Off lets the Object-typed table entries be called late-bound;
' ClsOriginData, ClsToolParaData and ClsPowerData are three of those section types.
Option Strict Off
Option Explicit On

'*************************************************************
'  コントロールボックス関連ファイル読込みクラス
'*************************************************************
Public Class ClsC4_C5Mgr
    ''' <summary>
    ''' File length, in bytes, that marks a name-data file as C4; any other length is treated as C5.
    ''' </summary>
    Private Const C4_NAME_DATA As Integer = 4352
    ''' <summary>
    ''' Robot number handed to the selection dialog when both kinds are found.
    ''' </summary>
    Private m_RbtNo As Integer
    ''' <summary>
    ''' Six rows of data numbers: column 0 holds the C4 number, column 1 the C5 number, and -1 marks
    ''' a row with no number of that kind. 52000 appears only in the C4 column and is resolved by
    ''' file size rather than by column.
    ''' </summary>
    Private m_DataNo(,) As Integer

    Public Sub New()
        'JOB内のデータ格納場所を格納する（列0 : C4, 列1 : C5）
        m_DataNo = New Integer(,) {{-1, 50100}, {50000, 50200}, {51000, 50300}, {52000, -1}, {53000, 50400}, {54000, 50500}}
    End Sub

'----------------------------------------
'  コントローラ種類
'----------------------------------------
'
    Public WriteOnly Property SetRbtNo() As Integer
        Set(ByVal Value As Integer)
            m_RbtNo = Value                                                     'Rbt番号をセット
        End Set
    End Property

'----------------------------------------
'  冗長な情報があるか
'  戻り値  0  : C4
'          1  : C5
'         -1  : 未定義
'----------------------------------------
'
    Public Function ChkMixed(ByVal Path As String) As Integer
        Dim Ret As Integer
        ' Flg(0) is set when any C4 file is found, Flg(1) when any C5 file is found.
        Dim Flg(1) As Boolean
        Dim jFile As New ClsJobFile
        Dim Dir As String
        Dim File As String
        Dim FileAll As String
        Dim No As Integer
        Dim i As Integer

        ' Ret stays 0 when no listed file exists, so a folder without any of these files reads as
        ' C4.
        Ret = 0
        Dir = ""
        File = ""
        FileAll = ""
        ' Walks every row and both columns, skipping -1 slots; each remaining number is turned
        ' into a directory and file name by ClsJobFile and joined under Path.
        For i = 0 To (m_DataNo.GetLength(0) - 1)
            For no = 0 To 1
                If m_DataNo(i, no) < 0 Then
                    Continue For
                End If
                Dir = jFile.JobDirName(m_DataNo(i, no))                          'ディレクトリネームを求める
                File = jFile.JobFileName(m_DataNo(i, no))                        'ファイルネームを求める
                FileAll = IO.Path.Combine(Path, Dir)                            'フルパスを作成
                FileAll = IO.Path.Combine(FileAll, File)

                ' A missing file leaves the flags unchanged.
                If Not IO.File.Exists(FileAll) Then
                    Continue For
                End If

                ' The name-data file can belong to either kind, so its size decides: exactly 4352
                ' bytes sets the C4 flag, any other size sets the C5 flag.
                If m_DataNo(i, no) = 52000 Then
                    If ChkNameData(FileAll) = 0 Then
                        Flg(0) = True
                    Else
                        Flg(1) = True
                    End If
                Else
                    ' Other numbers set the flag of the column they sit in, e.g. an existing file
                    ' for 50200 (row 1, column 1) sets Flg(1).
                    Flg(no) = True
                End If
            Next no
        Next i

        ' The later index wins, so Ret is 1 if any C5 file was found and otherwise 0.
        For No = 0 To 1
            If Flg(No) Then
                Ret = No
            End If
        Next No

        ' When both kinds are present the dialog decides, and its GetKind value replaces Ret; the
        ' form is disposed only after that value is read.
        If Flg(0) And Flg(1) Then                                               'C4とC5が冗長に存在する場合
            Dim Frm As New FrmSetC4_C5
            Frm.SetRbtNo = m_RbtNo
            Frm.ShowDialog()
            Ret = Frm.GetKind                                                   '戻り値取得
            Frm.Dispose()
        End If

        Return Ret

    End Function

'----------------------------------------
'  C4/C5のネームデータファイルチェック
'  引数    File  : ネームデータのフルパス
'  戻り値  0  : C4
'          1  : C5
'         -1  : 未定義
'----------------------------------------
'
    Public Function ChkNameData(ByVal File As String) As Integer
        ' FileInfo.Length throws FileNotFoundException for a missing file; ChkMixed calls this
        ' only after File.Exists has succeeded.
        Dim Info As New IO.FileInfo(File)

        ' Only the exact length matters; any other length, including zero, yields 1.
        If Info.Length = C4_NAME_DATA Then
            Return 0
        Else
            Return 1
        End If

    End Function

'----------------------------------------
'  ファイル内のデータNo.を確認
'  引数    Dno   : データNo.
'          File  : ファイルネーム
'  戻り値  0  : C4
'          1  : C5
'         -1  : 未定義
'----------------------------------------
'
    Public Function ChkDataNo(ByVal Dno As Integer, ByVal File As String) As Integer
        Dim No As Integer
        Dim i As Integer

        ' 52000 sits only in the C4 column, but the file's size decides its kind, so it is checked
        ' before the table search.
        If Dno = 52000 Then
            Return ChkNameData(File)
        Else
            ' Searches column 0 across all rows before column 1 and returns the column where Dno
            ' is first found, e.g. 51000 gives 0 and 50300 gives 1; a number found in neither
            ' column gives -1.
            For No = 0 To 1
                For i = 0 To (m_DataNo.GetLength(0) - 1)
                    If Dno = m_DataNo(i, No) Then
                        Return No
                    End If
                Next i
            Next No
        End If

        Return -1

    End Function

End Class

'*************************************************************
'  C5環境定義データ読込みクラス
'  C5環境定義ファイルは
'  ﾌﾟﾛｸﾞﾗﾑﾍｯﾀﾞ+404データのみのファイル
'  データの短縮化為にﾌｧｲﾙ内のﾃﾞｰﾀはｷｬﾗｸﾀｽﾄﾘﾝｸﾞ以外外すｺﾞｰｽﾄﾃﾞ-ﾀ
'*************************************************************
Public Class ClsC5EnvData

    ''' <summary>
    ''' One entry of the section table: the section object, the block count pushed into it before
    ''' reading (0 means it is left alone), and a value passed as a second argument to SetDataGrid
    ''' when non-zero.
    ''' </summary>
    Public Structure ENV_OBJ
        Public ClsObj As Object                                                 'クラス
        Public BlkCnt As Integer                                                'ブロック数
        Public IwType As Integer                                                'データタイプ
    End Structure

    ''' <summary>
    ''' Entry order is the order in which the sections follow one another in the file after the
    ''' header, and the same order is used for display. Each instance creates its own section
    ''' objects here.
    ''' </summary>
    Private m_Class() As ENV_OBJ = {New ENV_OBJ With {.ClsObj = New ClsGplIoData, .BlkCnt = 32, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsGplIoData, .BlkCnt = 32, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsFuncData, .BlkCnt = 10, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsWkPosiData, .BlkCnt = 8, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsIwAreaData, .BlkCnt = 4, .IwType = 1}, _
                                 New ENV_OBJ With {.ClsObj = New ClsIwAreaData, .BlkCnt = 4, .IwType = 2}, _
                                 New ENV_OBJ With {.ClsObj = New ClsToolInter, .BlkCnt = 8, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsPosiSysData, .BlkCnt = 8, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsPosiCenter, .BlkCnt = 6, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsPosiRadius, .BlkCnt = 1, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsSpeedRate, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsReservJob, .BlkCnt = 8, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsInterData, .BlkCnt = 16, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsTeachCom, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsEtherData, .BlkCnt = 128, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsOriginData, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsToolParaData, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsPowerData, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsDigPowerData, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsOperatArea, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsToolShape, .BlkCnt = 0, .IwType = 0}, _
                                 New ENV_OBJ With {.ClsObj = New ClsRiggData, .BlkCnt = 0, .IwType = 0}}
    ''' <summary>
    ''' Date, controller name and robot model joined by spaces; filled by ReadFile.
    ''' </summary>
    Private m_Header As String

    ''' <summary>
    ''' Returns the live array, so callers reach the same section objects that ReadFile filled.
    ''' </summary>
    Public ReadOnly Property GetClass() As ENV_OBJ()
        Get
            Return m_Class
        End Get
    End Property

    Public ReadOnly Property GetHeader() As String
        Get
            Return m_Header
        End Get
    End Property

    '---------------------------------------------------------------------------
    'タイトル：ﾌｧｲﾙ読込み
    '引数    ：File : ファイル
    '戻り値  ：True : 読込み完了
    '          False: 読込み失敗
    '---------------------------------------------------------------------------
    Public Function ReadFile(ByVal File As String) As Boolean
        ' Sized for the 256-byte header first, then reallocated for each section.
        Dim RdData(255) As Byte
        Dim Cnt As Integer
        Dim RetFlg As Boolean = True

        ' Block counts are applied before any section size is asked for, so each GetToTalSize and
        ' SetData call sees the configured block count.
        SetBlkSize()

        Try
            'ファイルオープン
            Using in_File As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
                ' The first 256 bytes are the header; the sections start right after them.
                in_File.Read(RdData, 0, 256)
                CrtHeader(RdData)
                For Cnt = 0 To m_Class.Length - 1
                    ' Late-bound call, matched case-insensitively to the section's GetTotalSize.
                    ' Each section gets a fresh array of exactly its own size, so the stream
                    ' position advances section by section.
                    Dim TotalSize As Integer = m_Class(Cnt).ClsObj.GetToTalSize
                    ReDim RdData(TotalSize - 1)
                    in_File.Read(RdData, 0, TotalSize)
                    m_Class(Cnt).ClsObj.SetData(RdData)
                Next Cnt
            End Using

        Catch ex As Exception
            ' Any exception while opening or reading, including one raised inside a section's
            ' SetData, is shown together with the file path and makes the result False; sections
            ' already filled keep their new data.
            MessageBox.Show(ex.Message & vbCrLf & File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RetFlg = False
        End Try

        Return RetFlg

    End Function

    '---------------------------------------------------------------------------
    'ブロック数セット
    '---------------------------------------------------------------------------
    Private Sub SetBlkSize()
        Dim Cnt As Integer

        For Cnt = 0 To m_Class.Length - 1
            ' Entries with BlkCnt 0 are skipped, so those section objects keep whatever block
            ' setup they create themselves.
            If m_Class(Cnt).BlkCnt = 0 Then
                Continue For
            End If
            ' The count is stored on the object first, then SetBlock is called after it.
            m_Class(Cnt).ClsObj.BlkCnt = m_Class(Cnt).BlkCnt
            m_Class(Cnt).ClsObj.SetBlock()
        Next Cnt

    End Sub

    '---------------------------------------------------------------------------
    'ﾍｯﾀﾞｰ作成
    '---------------------------------------------------------------------------
    Private Sub CrtHeader(ByVal Data() As Byte)
        Dim ObjRbt As New ClsRbtData 'ClsRbtDataは「プロジェクト」に作成したclass
        Dim ObjName As New ClsRbtHdText 'ClsRbtHdTextは「プロジェクト」に作成したclass
        Dim SysNo As Integer
        Dim MdDate As String
        Dim MdName As String
        Dim RbtName As String

        ' The controller number and the date come from the header bytes; the controller name is
        ' looked up without them, and the robot model is looked up by the controller number.
        SysNo = ObjRbt.GetMdRbtType(Data)                                       '制御装置No.を取得
        MdDate = ObjRbt.CrtMdDate(Data)                                         '日付を取得
        MdName = ObjName.GetSysName()                                           '制御装置の名前を取得
        RbtName = ObjName.GetRbtName(SysNo)                                     'ロボットの型式を取得

        'MDインデックスタグに、日付、制御装置の名前、ロボットの型式を入れる
        m_Header = MdDate + " " + MdName + " " + RbtName

    End Sub

    '-------------------------------------------------------------------------------
    ' タイトル  : C5環境データをDGVへセット
    ' 引数      : Dgv  : 表をセットするDGV
    ' 戻り値    : -
    '-------------------------------------------------------------------------------
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)   '2016.11.22メモリ削減
        Dim Cnt As Integer

        ' Entries 0 and 1 are both ClsGplIoData; the first is rendered with InFormGrid and the
        ' second with OutFormGrid. Entries with IwType 0 use the one-argument SetDataGrid, while
        ' the two area entries pass their IwType (1 or 2) as a second argument.
        For Cnt = 0 To m_Class.Length - 1
            If Cnt = 0 Then
                m_Class(Cnt).ClsObj.InFormGrid(Dgv)
            ElseIf Cnt = 1 Then
                m_Class(Cnt).ClsObj.OutFormGrid(Dgv)
            ElseIf m_Class(Cnt).IwType = 0 Then
                m_Class(Cnt).ClsObj.SetDataGrid(Dgv)
            Else
                m_Class(Cnt).ClsObj.SetDataGrid(Dgv, m_Class(Cnt).IwType)
            End If
        Next Cnt

    End Sub

    ''' <summary>環境データの工具パラメータ(ClsToolParaData)</summary>
    Public Function GetToolParameter(ByVal ToolNo As Integer) As Double()
        ' Returns the parameters from the first tool-parameter section in the table; if there is
        ' none, a six-element array of zeros.
        For Each Obj As ENV_OBJ In m_Class
            If TypeOf Obj.ClsObj Is ClsToolParaData Then Return CType(Obj.ClsObj, ClsToolParaData).GetToolParameter(ToolNo)
        Next
        Return New Double(5) {}
    End Function

End Class

'-------------------------------------------------------------------------------
' TITLE : トランス指令メモリークラス   (C5ブロック番号：412)
' NAME  : ClsOriginData
' Date  : 2015.07.24
'-------------------------------------------------------------------------------
Public Class ClsOriginData

    ''' <summary>
    ''' Number of 32-bit values in this section.
    ''' </summary>
    Const D_SIZE As Integer = 15

    Private m_Origin(D_SIZE - 1) As Integer                                       '原点復帰用移動スピード(/500[ｵｰﾊﾞ-ﾗｲﾄﾞ値])

    '-------------------------------------------------------------------------------
    ' タイトル  : 総バイト数
    ' 引数      : -
    ' 戻り値    : 総バイト数
    '-------------------------------------------------------------------------------
    Public ReadOnly Property GetTotalSize() As Integer
        Get
            Return 4 * D_SIZE + 1                                                  'ﾃﾞｰﾀｻｲｽﾞ*ﾃﾞｰﾀ数+1
        End Get
    End Property

    '-------------------------------------------------------------------------------
    ' タイトル  : データセット
    ' 引数      : Data   : データ
    ' 戻り値    : -
    '-------------------------------------------------------------------------------
    Public Sub SetData(ByVal Data() As Byte)
        Dim p As Integer                                                            'ｲﾝﾃﾞｯｸｽ
        Dim i As Integer                                                            'ループｶｳﾝﾀ

        p = 0
        For i = 0 To D_SIZE - 1                                                    '15
            ' Values are read as 32-bit integers in the platform byte order from consecutive
            ' 4-byte slots, so Data needs at least 60 bytes; GetTotalSize supplies 61, and the
            ' last byte is not read.
            m_Origin(i) = BitConverter.ToInt32(Data, p)
            p += 4
        Next i

    End Sub

    '-------------------------------------------------------------------------------
    ' タイトル  : 原点復帰用移動スピード(/500[ｵｰﾊﾞ-ﾗｲﾄﾞ値])をDGVへセット
    ' 引数      : Dgv  : 表をセットするDGV
    ' 戻り値    : -
    '-------------------------------------------------------------------------------
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Datas(14) As String                                                     'データ分
        Dim i As Integer                                                          'ループカウンタ
        Dim Buff As String
        Dim Str As String
        Dim OutData As String = ""
        Dim Index As Integer
        ' Labels 0–5 are overwritten with "1"–"6" by the loop below, giving 1…6, R, S, T, U, V, W,
        ' J, K, L.
        Datas(0) = ""
        Datas(1) = ""
        Datas(2) = ""
        Datas(3) = ""
        Datas(4) = ""
        Datas(5) = ""
        Datas(6) = "R"
        Datas(7) = "S"
        Datas(8) = "T"
        Datas(9) = "U"
        Datas(10) = "V"
        Datas(11) = "W"
        Datas(12) = "J"
        Datas(13) = "K"
        Datas(14) = "L"
        For i = 0 To 5
            Datas(i) = (i + 1).ToString
        Next i

        ' Two rows are added and the title goes into the second one; Index follows the last row
        ' added, which relies on Rows.Add appending at the end.
        Dgv.Rows.Add() : Dgv.Rows.Add()
        Index = Dgv.Rows.Count - 1                                             'INDEX番号を取得
        Dgv.Rows(Index).Cells(0).Value = ClsResource.Instance.GetString("CJ_C5EnvEtcData_01")                                       '「原点復帰用移動スピード」を書き込み
        Str = ClsResource.Instance.GetString("CJ_C5EnvEtcData_02")
        OutData = " "
        Dgv.Rows.Add()              '行の追加
        Index = Index + 1                                                      'INDEX追加
        ' The first value row holds entries 0–8 (labels 1–6, R, S, T) and the second the remaining
        ' six; each item is the label, the unit text, then the value right-aligned to 10
        ' characters.
        For i = 0 To 8
            OutData += Datas(i) + Str + " "

            Buff = m_Origin(i).ToString
            OutData += Buff.PadLeft(10) + " "
        Next
        Dgv.Rows(Index).Cells(0).Value = OutData
        Dgv.Rows.Add()              '行の追加
        Index = Index + 1                                                      'INDEX追加
        OutData = " "
        For i = 9 To m_Origin.Length - 1
            OutData += Datas(i) + Str + " "

            Buff = m_Origin(i).ToString
            OutData += Buff.PadLeft(10) + " "
        Next
        Dgv.Rows(Index).Cells(0).Value = OutData


    End Sub

End Class

'-------------------------------------------------------------------------------
' TITLE : ツールパラメータメモリークラス
' NAME  : ClsToolParaData.vb
' Date  : 2015.07.22
'-------------------------------------------------------------------------------
Public Class ClsToolParaData

    Const BLK_SIZE As Integer = 8                                               'ブロック数
    Const D_SIZE As Integer = 13                                                'データ数（ブロックあたり）

    ''' <summary>
    ''' One flag byte per tool; 0 is shown as disabled and any other value as enabled.
    ''' </summary>
    Private m_Enable(BLK_SIZE - 1) As Byte                                         '有効データ
    ''' <summary>
    ''' Raw integers are stored as Double; scaling happens only when they are displayed or returned.
    ''' </summary>
    Private m_Tparam(BLK_SIZE - 1, D_SIZE - 1) As Double                                      '工具パラメータ値(/100[mm])

    '-------------------------------------------------------------------------------
    ' タイトル  : 総バイト数
    ' 引数      : -
    ' 戻り値    : 総バイト数
    '-------------------------------------------------------------------------------
    Public ReadOnly Property GetTotalSize() As Integer
        Get
            ' 8 + 8 × 13 × 4 + 1 = 425 bytes are handed in, and SetData reads the first 424.
            Return BLK_SIZE + (BLK_SIZE * D_SIZE * 4) + 1                      '有効データ+「1ブロック=52バイト,8ブロック=416バイト」+1
        End Get
    End Property

    '-------------------------------------------------------------------------------
    ' タイトル  : データセット
    ' 引数      : Data : データ
    ' 戻り値    : -
    '-------------------------------------------------------------------------------
    Public Sub SetData(ByVal Data() As Byte)
        Dim Ptr As Integer                                                      'ｲﾝﾃﾞｯｸｽ
        Dim El As Integer                                                       'ループｶｳﾝﾀ
        Dim i As Integer                                                        'ループｶｳﾝﾀ

        ' Layout: 8 flag bytes, then the 13 Int32 values of tool 0, then those of tool 1, and so
        ' on.
        For El = 0 To BLK_SIZE - 1                                             '8
            m_Enable(El) = Data(El)
        Next El

        Ptr = BLK_SIZE                                                         '8
        'データをセット
        For El = 0 To BLK_SIZE - 1                                             '8
            For i = 0 To D_SIZE - 1                                            '13
                m_Tparam(El, i) = BitConverter.ToInt32(Data, Ptr)
                Ptr = Ptr + 4
            Next i
        Next El

    End Sub

    '-------------------------------------------------------------------------------
    ' タイトル  : 工具パラメータをDGVへセット
    ' 引数      : Dgv  : 表をセットするDGV
    ' 戻り値    : -
    '-------------------------------------------------------------------------------
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Index As Integer
        Dim Buff As String
        Dim OutData As String
        Dim El As Integer
        Dim i As Integer
        Dim ID As String
        Dim Setdata As Double
        Dim Datas(12) As String
        Datas(0) = "TX"
        Datas(1) = "TY"
        Datas(2) = "TZ"
        Datas(3) = "TA"
        Datas(4) = "TB"
        Datas(5) = "TC"
        Datas(6) = "GX"
        Datas(7) = "GY"
        Datas(8) = "GZ"
        Datas(9) = "IX"
        Datas(10) = "IY"
        Datas(11) = "IZ"
        Datas(12) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_06")        '"Px"
        ' Adds a leading empty row before the tools.
        Dgv.Rows.Add()
        Index = 0

        ID = ClsResource.Instance.GetString("CJ_C5EnvEtcData_03")              '"ツール"

        ' Each tool produces three rows: its name, number and enabled state; values 0–8; then
        ' values 9–11 plus value 12.
        For El = 0 To BLK_SIZE - 1                                             '8
            Dgv.Rows.Add()
            Index = Dgv.Rows.Count - 1
            OutData = ID + " " + (El + 1).ToString + " "

            If m_Enable(El) = 0 Then
                OutData += ClsResource.Instance.GetString("CJ_C5EnvEtcData_04")          '無効
            Else
                OutData += ClsResource.Instance.GetString("CJ_C5EnvEtcData_05")          '有効
            End If

            Dgv.Rows(Index).Cells(0).Value = OutData

            OutData = " "

            For i = 0 To 8                                                 '9
                ' Values 0–8 are scaled by 0.01 and shown with two decimals, e.g. raw 12345 shows
                ' as 123.45.
                Setdata = m_Tparam(El, i) * 0.01
                Buff = Setdata.ToString("0.00")
                OutData += Datas(i) + " " + Buff.PadLeft(10) + " "
            Next i

            Dgv.Rows.Add()
            Index += 1
            Dgv.Rows(Index).Cells(0).Value = OutData

            OutData = " "

            ' Values 9–11 use 0.001 and three decimals (12345 → 12.345); value 12 uses 0.1 and one
            ' decimal (255 → 25.5) and is padded only to width 4.
            For i = 9 To 11
                Setdata = m_Tparam(El, i) * 0.001
                Buff = Setdata.ToString("0.000")
                OutData += Datas(i) + " " + Buff.PadLeft(10) + " "
            Next i

            Setdata = m_Tparam(El, 12) * 0.1
            Buff = Setdata.ToString("0.0")
            OutData += Datas(12) + " " + Buff.PadLeft(4)

            Dgv.Rows.Add()
            Index += 1
            Dgv.Rows(Index).Cells(0).Value = OutData

        Next El

    End Sub

    ''' <summary>工具パラメータ(TX,TY,TZ[mm], TA,TB,TC[deg])。値は /100 で格納</summary>
    Public Function GetToolParameter(ByVal ToolNo As Integer) As Double()
        ' ToolNo is a 0-based index into the eight tools, and a value outside 0–7 makes the array
        ' access throw. Returns the first six raw values divided by 100, e.g. 15000 → 150.0.
        Dim Ret(5) As Double
        For i As Integer = 0 To 5
            Ret(i) = m_Tparam(ToolNo, i) / 100.0
        Next
        Return Ret
    End Function

End Class

'-------------------------------------------------------------------------------
' TITLE : パワーユニット電流指令値メモリークラス
'         (C5ブロック番号：415)
' NAME  : ClsPowerData
' Date  : 2015.06.17
'-------------------------------------------------------------------------------
Public Class ClsPowerData

    ''' <summary>
    ''' Per power unit, Curr and Volt are each 7 × 2 integer tables, created in SetData.
    ''' </summary>
    Public Structure ST_POWER
        Dim Curr(,) As Integer
        Dim Volt(,) As Integer
    End Structure

    Const BLK_SIZE As Integer = 4                                                   'ブロック数
    Const D_SIZE_1 As Integer = 7                                                   'ブロック内データ数(1)
    Const D_SIZE_2 As Integer = 2                                                   'ブロック内データ数(2)

    Private m_Power(BLK_SIZE - 1) As ST_POWER                                          'パワーユニット


    '-------------------------------------------------------------------------------
    ' タイトル  : 総バイト数
    ' 引数      : -
    ' 戻り値    : 総バイト数
    '-------------------------------------------------------------------------------
    Public ReadOnly Property GetTotalSize() As Integer
        Get
            'ﾃﾞｰﾀ(Int型=4byte)*7*2*2(電流/電圧)*ブロック数(1～4) + 1
            Return (7 * 2 * 4) * 2 * BLK_SIZE + 1
        End Get
    End Property

    '-------------------------------------------------------------------------------
    ' タイトル  : データセット
    ' 引数      : Data  : データ
    ' 戻り値    : -
    '-------------------------------------------------------------------------------
    Public Sub SetData(ByVal Data() As Byte)
        Dim Ptr As Integer                                                          'ｲﾝﾃﾞｯｸｽ
        Dim Cnt1 As Integer                                                         'ループｶｳﾝﾀ
        Dim Cnt2 As Integer
        Dim Cnt3 As Integer

        ' The tables are created here, so SetDataGrid needs SetData to have run first.
        For Cnt1 = 0 To BLK_SIZE - 1
            ReDim m_Power(Cnt1).Curr(6, 1)
            ReDim m_Power(Cnt1).Volt(6, 1)
        Next

        Ptr = 0
        'データセット
        For Cnt1 = 0 To BLK_SIZE - 1
            For Cnt2 = 0 To D_SIZE_1 - 1
                For Cnt3 = 0 To D_SIZE_2 - 1
                    m_Power(Cnt1).Curr(Cnt2, Cnt3) = BitConverter.ToInt32(Data, Ptr)
                    Ptr += 4
                Next
            Next

            For Cnt2 = 0 To D_SIZE_1 - 1
                For Cnt3 = 0 To D_SIZE_2 - 1
                    m_Power(Cnt1).Volt(Cnt2, Cnt3) = BitConverter.ToInt32(Data, Ptr)
                    Ptr += 4
                Next
            Next
        Next

    End Sub

    '-------------------------------------------------------------------------------
    ' タイトル  : パワーユニット電流指令値をDGVへセット
    ' 引数      : Dgv  : 表をセットするDGV
    ' 戻り値    : -
    '-------------------------------------------------------------------------------
    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Index As Integer
        Dim Data As String
        Dim Cnt As Integer
        Dim [Class] As String

        Dgv.Rows.Add()

        Index = 0
        [Class] = ClsResource.Instance.GetString("CJ_C5EnvEtcData_07")                 'パワーユニット

        ' sRtv(1) and sRtv(3) use the same resource key.
        Dim sRtv(3) As String
        sRtv(0) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_08")            'CV
        sRtv(1) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_09")            'μｓ
        sRtv(2) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_10")            'mm/s
        sRtv(3) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_09")            'μｓ
        ' For each unit: a title row, then Curr column 0 and column 1 as plain integers, Volt
        ' column 0 scaled by 0.1, and Volt column 1 as plain integers.
        For Cnt = 0 To BLK_SIZE - 1
            Dgv.Rows.Add()
            Index = Dgv.Rows.Count - 1
            Data = [Class] + " " + (Cnt + 1).ToString
            Dgv.Rows(Index).Cells(0).Value = Data
            For intIdx = 0 To 1
                Dgv.Rows.Add()
                Index += 1
                Dgv.Rows(Index).Cells(0).Value = " " + sRtv(intIdx) _
                                                 + " " + OutData(intIdx, m_Power(Cnt).Curr)
            Next
            Dgv.Rows.Add()
            Index += 1
            Dgv.Rows(Index).Cells(0).Value = " " + sRtv(2) _
                                             + " " + OutData2(0, m_Power(Cnt).Volt)
            Dgv.Rows.Add()
            Index += 1
            Dgv.Rows(Index).Cells(0).Value = " " + sRtv(3) _
                                             + " " + OutData(1, m_Power(Cnt).Volt)
        Next

    End Sub

    ''' <summary>
    ''' Joins the seven values of one column, each right-aligned to width 4; assigning the Integer
    ''' to a String relies on Option Strict Off.
    ''' </summary>
    Private Function OutData(ByVal Posi As Integer, ByVal Data(,) As Integer) As String
        Dim Cnt As Integer
        Dim Buff As String
        Dim Str As String

        Str = ""
        For Cnt = 0 To 6
            Buff = Data(Cnt, Posi)
            Str += " " + Buff.PadLeft(4) + " "
        Next

        Return Str
    End Function

    ''' <summary>
    ''' Same as OutData, but each value is multiplied by 0.1 and keeps one decimal, e.g. 123 →
    ''' "12.3".
    ''' </summary>
    Private Function OutData2(ByVal Posi As Integer, ByVal Data(,) As Integer) As String
        Dim Buff As Double
        Dim Value As String
        Dim Str As String
        Dim Cnt As Integer

        Str = ""
        For Cnt = 0 To 6
            Buff = Data(Cnt, Posi) * 0.1
            Value = Buff.ToString("0.0")
            Str += " " + Value.PadLeft(4) + " "
        Next

        Return Str
    End Function

End Class
