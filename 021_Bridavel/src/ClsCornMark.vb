' Builds and maintains the per-robot cone list in frmView.Instance.m_Cone(RbtNo) from the rows of
' a job DataGridView, where cell 0 holds "command,type" and cell 4 the space-separated parameters.
' Each row's command is checked against the job definitions from ClsJobDefine; qualifying rows get
' coordinate data parsed into a 15×2 array, while point-referencing rows borrow parameters from
' the matching point row at the bottom of the grid. Create rebuilds the list for the displayed or
' selected rows, and Insert, ChgData, Delete and PointChg patch it for single-row edits. The
' dictionary m_RowToConeIndex ties grid rows to cone indexes and is shifted on every insert or
' delete so Visible can show and select the right cones. The helpers share m_CmdNo, m_TypeNo,
' m_DataInfo and m_PointNo, so GetCmdType must run before ChkCmd, and SetData parses with
' whichever definition the last lookup loaded.
Option Explicit On


Public Class ClsCornMark
#Region "***** const宣言 *********************"
    ''' <summary>
    ''' These constants, together with the literal numbers beside them in ChkCmd, are the command
    ''' numbers ChkCmd accepts; any other command gets a cone with no data.
    ''' </summary>
    Private Const EX_AXIS = 9
    Private Const EX_STLINE = 10
    Private Const EX_CURVE = 11

    Private Const SET_REG As Integer = 25
    Private Const EX_STLINE2 As Integer = 90
    Private Const EX_CURVE2 As Integer = 91

#End Region

#Region "------< フィールド変数 >------------------------------------------------------------------"
    ''' <summary>
    ''' Index into frmView.Instance.m_Cone, choosing which robot's cone list every method here reads
    ''' and writes.
    ''' </summary>
    Private m_RbtNo As Integer                      '//ロボット番号
    ''' <summary>
    ''' ロボットインデックス番号
    ''' </summary>
    Public Property RbtNo() As Integer
        Set(ByVal RbtNo As Integer)
            m_RbtNo = RbtNo
        End Set
        Get
            RbtNo = m_RbtNo
        End Get
    End Property
    ''' <summary>
    ''' Singleton job-definition source; each GetDefineSem call refills m_CmdInfo and m_DataInfo.
    ''' </summary>
    Private m_CJobDef As ClsJobDefine
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    ''' <summary>
    ''' Item layout of the command last looked up. ChkCmd loads the row's command definition, while
    ''' GetPointParam and GetPointNo replace it with the POINT_NO definition, so SetData parses with
    ''' whichever was loaded last.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

    ''' <summary>
    ''' Set by GetCmdType from cell 0 and read by ChkCmd and the cone calls; shared between methods
    ''' rather than passed as arguments.
    ''' </summary>
    Private m_CmdNo As Integer
    Private m_TypeNo As Integer
    ''' <summary>
    ''' Point number of the current row, reset to 0 before each row and set by GetPointParam only
    ''' when a matching point row is found.
    ''' </summary>
    Private m_PointNo As Integer
#End Region

#Region "------< 設定 >----------------------------------------------------------------------------"
    Sub New()
        m_CJobDef = ClsJobDefine.Instance                    '//ジョブ定義CLS
    End Sub
#End Region

#Region "------< コーン作成 >----------------------------------------------------------------------"
    ''' <summary>
    ''' Rebuilds the cone list from every row from 1 up to the JOB_END row. Unlike Create it passes
    ''' 0 as the row number and adds nothing to m_RowToConeIndex, so the closing Visible call works
    ''' from whatever mapping is already stored.
    ''' </summary>
    Public Sub Create_NotUse(ByVal Dgv As DataGridView)

        Dim ChkFlg As Boolean
        Dim PointFlg As Boolean
        Dim DataStr As String = ""
        Dim PointParam As String = ""
        Dim Data(14, 1) As Double
        Dim Str As String

        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub

        Try
            frmView.Instance.m_Cone(RbtNo).Clear()
            ' Entry 0 is a placeholder with no data, so the cones for grid rows start at index 1.
            Call frmView.Instance.m_Cone(RbtNo).Add(0, 0, Nothing, 0, 0)
        Catch ex As Exception
            Str = ex.Message + vbCrLf
            Dim cls As New ClsJobEditCmm
            Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Row 0 is skipped; the loop ends at the JOB_END row, and every row up to it must have
        ' non-null cells 0 and 4.
        For i As Integer = 1 To Dgv.Rows.Count - 1                  '//ステップ分
            '//コマンドチェック
            GetCmdType(Dgv.Rows(i).Cells(0).Value.ToString(), m_CmdNo, m_TypeNo)
            '//最終行
            If m_CmdNo = JOB_END Then Exit For

            DataStr = Dgv.Rows(i).Cells(4).Value.ToString()

            PointFlg = False

            ChkFlg = ChkCmd(PointFlg)

            If ChkFlg = True Then                                   '//内容をチェック

                '//新規データ
                m_PointNo = 0
                If PointFlg = True Then
                    ChkFlg = GetPointParam(Dgv, DataStr, PointParam)
                    ' A point reference with no matching point row produces no cone at all.
                    If ChkFlg = False Then Continue For
                    DataStr = PointParam
                End If
                Call SetData(DataStr, Data)
                Try
                    '//コーン作成
                    Call frmView.Instance.m_Cone(RbtNo).Add(m_CmdNo, m_TypeNo, Data, m_PointNo, 0)
                Catch ex As Exception
                    Str = ex.Message + vbCrLf
                    Dim cls As New ClsJobEditCmm
                    Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                    MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            Else
                Try
                    Call frmView.Instance.m_Cone(RbtNo).Add(m_CmdNo, m_TypeNo, Nothing, 0, 0)
                Catch ex As Exception
                    Str = ex.Message + vbCrLf
                    Dim cls As New ClsJobEditCmm
                    Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                    MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If


        Next

        Call Visible(Dgv)

    End Sub

    ''' <summary>
    ''' Rebuilds the cone list for a window of rows and records each row's cone index in
    ''' m_RowToConeIndex. The window is the displayed rows when the selection lies inside them or
    ''' nothing is selected, the selection when nothing is displayed, and otherwise the span
    ''' covering both; displayed rows 10..30 with selection 5..12 gives rows 5..30.
    ''' </summary>
    Public Sub Create(ByVal Dgv As DataGridView)

        Dim ChkFlg As Boolean
        Dim PointFlg As Boolean
        Dim DataStr As String = ""
        Dim PointParam As String = ""
        Dim Data(14, 1) As Double
        Dim Str As String
        Dim VisibleFirst As Integer = -1
        Dim VisibleLast As Integer = -1
        Dim SelFirst As Integer = -1
        Dim SelLast As Integer = -1
        Dim CreateFirst As Integer = -1
        Dim CreateLast As Integer = -1
        Dim ConeIndex As Integer = 0

        GetDisplayedRowRange(Dgv, VisibleFirst, VisibleLast)
        GetSelectedRowRange(Dgv, SelFirst, SelLast)
        If IsSelectionInsideVisibleRange(VisibleFirst, VisibleLast, SelFirst, SelLast) = True Then
            '作成範囲は表示されている範囲
            CreateFirst = VisibleFirst
            CreateLast = VisibleLast
        Else
            If VisibleFirst < 0 OrElse VisibleLast < 0 Then
                '表示されている範囲はない場合選択範囲とする
                CreateFirst = SelFirst
                CreateLast = SelLast
            Else
                CreateFirst = Math.Min(VisibleFirst, SelFirst)
                CreateLast = Math.Max(VisibleLast, SelLast)
            End If
        End If
        ' The mapping is rebuilt from scratch, so entries from an earlier window never survive.
        m_RowToConeIndex.Clear()
        ' With neither displayed nor selected rows the cones are cleared and none are added.
        If CreateFirst < 0 OrElse CreateLast < 0 Then
            '選択範囲なし
            If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub
            'Clear
            Try
                frmView.Instance.m_Cone(RbtNo).Clear()
            Catch ex As Exception
                Str = ex.Message + vbCrLf
                Dim cls As New ClsJobEditCmm
                Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Exit Sub
        End If
        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub
        Try
            frmView.Instance.m_Cone(RbtNo).Clear()
            ' Placeholder at cone index 0, so ConeIndex counts real cones from 1; rows 3, 4 and 5
            ' map to cones 1, 2 and 3.
            Call frmView.Instance.m_Cone(RbtNo).Add(0, 0, Nothing, 0, 0)
            ConeIndex = 0
        Catch ex As Exception
            Str = ex.Message + vbCrLf
            Dim cls As New ClsJobEditCmm
            Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        For i As Integer = CreateFirst To CreateLast                  '//ステップ分
            ' Row 0 never gets a cone, and a window running past the grid ends the build.
            If i <= 0 Then Continue For
            If i >= Dgv.Rows.Count Then Exit Sub
            If Dgv.Rows(i).Cells(0).Value Is Nothing Then Continue For
            '//コマンドチェック
            GetCmdType(Dgv.Rows(i).Cells(0).Value.ToString(), m_CmdNo, m_TypeNo)
            '//最終行
            If m_CmdNo = JOB_END Then Exit Sub

            ' A missing parameter cell is read as an empty string instead of calling ToString on
            ' Nothing.
            If Dgv.Rows(i).Cells(4).Value Is Nothing = True Then
                DataStr = ""
            Else
                DataStr = Dgv.Rows(i).Cells(4).Value.ToString()
            End If

            PointFlg = False

            ChkFlg = ChkCmd(PointFlg)

            If ChkFlg = True Then                                   '//内容をチェック

                '//新規データ
                m_PointNo = 0
                If PointFlg = True Then
                    ChkFlg = GetPointParam(Dgv, DataStr, PointParam)
                    ' A point reference whose point row cannot be found gets neither a cone nor a
                    ' mapping entry, so GetConeIndex returns -1 for it later.
                    If ChkFlg = False Then Continue For
                    DataStr = PointParam
                End If
                ' Data is declared once for the whole loop and SetData only overwrites the axes it
                ' parses.
                Call SetData(DataStr, Data)
                Try
                    '//コーン作成
                    Call frmView.Instance.m_Cone(RbtNo).Add(m_CmdNo, m_TypeNo, Data, m_PointNo, i)
                    ConeIndex += 1
                    ' Recorded only after Add succeeds, so mapped indexes always refer to cones
                    ' that exist.
                    m_RowToConeIndex(i) = ConeIndex
                Catch ex As Exception
                    Str = ex.Message + vbCrLf
                    Dim cls As New ClsJobEditCmm
                    Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                    MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' A failed Add ends the build, leaving cones and mapping only for rows before
                    ' the failing one.
                    Exit For
                End Try
            Else
                Try
                    Call frmView.Instance.m_Cone(RbtNo).Add(m_CmdNo, m_TypeNo, Nothing, 0, i)
                    ConeIndex += 1
                    m_RowToConeIndex(i) = ConeIndex
                Catch ex As Exception
                    Str = ex.Message + vbCrLf
                    Dim cls As New ClsJobEditCmm
                    Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                    MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                End Try
            End If


        Next
    End Sub
    ''' <summary>
    ''' Returns the first and last row indexes with Displayed set, scanning in row order; both stay
    ''' -1 when the grid is null, empty or shows no rows.
    ''' </summary>
    Private Sub GetDisplayedRowRange(ByVal Dgv As DataGridView, ByRef FirstRow As Integer, ByRef LastRow As Integer)
        FirstRow = -1
        LastRow = -1
        If Dgv Is Nothing Then Exit Sub
        If Dgv.Rows Is Nothing Then Exit Sub
        If Dgv.Rows.Count = 0 Then Exit Sub
        For Each row As DataGridViewRow In Dgv.Rows
            If row.Displayed = True Then
                If FirstRow = -1 Then FirstRow = row.Index
                LastRow = row.Index
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks up a row's cone index; -1 means the row has no cone, which ChgData, Delete and
    ''' PointChg treat as nothing to change.
    ''' </summary>
    Private Function GetConeIndex(ByVal Row As Integer) As Integer
        If m_RowToConeIndex.ContainsKey(Row) = False Then Return -1
        Return m_RowToConeIndex(Row)
    End Function
    ''' <summary>
    ''' Splits cell 0 of the form "cmd,type", so "10,0" gives CmdNo 10 and TypeNo 0; both parts must
    ''' be integers.
    ''' </summary>
    Private Sub GetCmdType(ByVal CmdTypeNo As String, ByRef CmdNo As Integer, ByRef TypeNo As Integer)
        Dim ary() As String

        ary = Split(CmdTypeNo, ",")
        CmdNo = CInt(ary(0))
        TypeNo = CInt(ary(1))
    End Sub
    ''' <summary>
    ''' Decides whether a row's command carries coordinate data. Pflg is only ever set to True, so
    ''' callers clear it first; True with Pflg set means the data must come from a point row via
    ''' GetPointParam, True without it means the row's own parameters hold a full set of axes.
    ''' </summary>
    Private Function ChkCmd(ByRef Pflg As Boolean) As Boolean

        Dim ClsDataInfo As New ClsDataInfo
        Dim Idx As Integer
        Dim CmdBuf() As Integer = {EX_AXIS, EX_STLINE, EX_CURVE, _
                                    12, 13, SET_REG, EX_STLINE2, EX_CURVE2, _
                                    92, 93}                    '//スタート、ライン、カーブコマンドのみ送信
        Dim ChkFlg As Boolean = False

        For i As Integer = 0 To CmdBuf.Length - 1
            ' Commands outside this list fail here before any definition lookup.
            If CmdBuf(i) = m_CmdNo Then ChkFlg = True : Exit For
        Next
        If ChkFlg = False Then Return False

        ' Loads the definition for m_CmdNo and m_TypeNo into m_CmdInfo and m_DataInfo, which
        ' SetData then uses to locate each axis value; CByte requires both to be 0..255.
        ChkFlg = m_CJobDef.GetDefineSem(CByte(m_CmdNo), CByte(m_TypeNo), m_CmdInfo, m_DataInfo)     '//コマンドの定義情報を取得
        If ChkFlg = False Then Return ChkFlg

        '//POINTデータのチェック
        Idx = m_DataInfo.FindIndex(Function(x) x.Dtype = "UN_P")
        ' A command with a UN_P item refers to a point, so the UN_CN, UB_SP and axis checks below
        ' are skipped.
        If Idx >= 0 Then                                                    '//キーポインで検査
            Pflg = True
            Return True
        Else
            Idx = m_DataInfo.FindIndex(Function(x) x.Dtype = "UN_CN")
        End If

        If Idx < 0 Then Return False

        '//エアーパーカージングチェック
        Idx = m_DataInfo.FindIndex(Function(x) x.Dtype = "UB_SP")
        ' Without both a UN_CN and a UB_SP item the command is treated as having no data.
        If Idx < 0 Then Return False


        '//軸数チェック

        '//引数のデータに目的座標があるか検査
        ChkFlg = ChkAxis()
        Return ChkFlg

    End Function
    ''' <summary>
    ''' Returns True only when the loaded definition covers all 15 axis slots 0..14; GetRbtExtIndex
    ''' maps each item's Dtype to a slot, and items giving a negative result are ignored.
    ''' </summary>
    Private Function ChkAxis() As Boolean
        Dim ClsRbtData As New ClsRbtData
        Dim ClsJobEditCmm As New ClsJobEditCmm
        Dim Chk(14) As Boolean
        Dim chk2 As Boolean
        Dim ExtNo As Integer

        ClsJobEditCmm.ArrayClear(False, Chk)

        For i As Integer = 0 To m_DataInfo.Count - 1
            Dim axis As Integer = ClsRbtData.GetRbtExtIndex(m_DataInfo(i).Dtype, ExtNo)            '//拡張軸番号を求める
            If axis < 0 Then Continue For
            Chk(axis) = True                                                            '//その拡張軸は存在すればフラグをたてる
        Next

        chk2 = True
        For i = 0 To Chk.Length - 1
            ' One missing slot fails the whole command, even if the others are present.
            If Chk(i) = False Then chk2 = False                                         '//すべてチェックがあるか？
        Next

        Return chk2
    End Function
    ''' <summary>
    ''' Writes target values into Posi, column 0 holding the value and column 1 a mode flag, for
    ''' each definition item that maps to an axis. Param is split on single spaces and GetItemPos
    ''' gives each item's token position. Skipped axes keep whatever Posi held before, as the array
    ''' is only written here, never cleared.
    ''' </summary>
    Private Sub SetData(ByVal Param As String, ByRef Posi(,) As Double)
        Dim PosStr() As String
        Dim ClsRbtData As New ClsRbtData
        Dim ClsDataInfo As New ClsDataInfo
        Dim ExtNo As Integer

        PosStr = Split(Param, " ")
        '//1ステップ分の目的座標を埋める
        For i As Integer = 0 To m_DataInfo.Count - 1
            Dim axis As Integer = ClsRbtData.GetRbtExtIndex(m_DataInfo(i).Dtype, ExtNo)            '//拡張軸番号を求める
            If axis < 0 Then Continue For
            Dim Idx As Integer = ClsDataInfo.GetItemPos(i, m_DataInfo)                  '//データ位置を求める
            If Idx < 0 Then Continue For
            Dim Data As String = PosStr(Idx)
            ' A token containing "*" leaves both columns of that axis untouched.
            If Data.IndexOf("*") >= 0 Then Continue For                                 '//フォーマットチェック(声、************)
            ' "---" sets the flag to -1 and keeps the previous value in column 0.
            If Data.IndexOf("---") >= 0 Then                                            '//拡張は自動パラ((ASCII-10)ただしスタートXより)
                Posi(axis, 1) = -1
            Else
                ' A token in parentheses such as "(12.5)" stores 12.5 and leaves the flag as it
                ' was; a plain "12.5" stores 12.5 with flag 1.
                If Data.IndexOf("(") >= 0 Then                                          '//絶対座標は、数字に統一
                    Data = Data.Replace("(", "")
                    Data = Data.Replace(")", "")
                Else
                    Posi(axis, 1) = 1
                End If
                ' Single.Parse uses the current culture and throws on text that is not a number.
                Posi(axis, 0) = Single.Parse(Data)
            End If

        Next
    End Sub
    ''' <summary>
    ''' Finds the point row a command refers to. The command's UN_P token, located with the
    ''' command's own layout, gives the point number; m_DataInfo is then replaced by the POINT_NO
    ''' definition, so the following SetData call parses PointParam with the point row layout. On
    ''' success m_PointNo is set and PointParam holds that row's cell 4.
    ''' </summary>
    Private Function GetPointParam(ByVal Dgv As DataGridView, ByVal CmdParam As String, ByRef PointParam As String) As Boolean
        Dim ClsDataInfo As New ClsDataInfo
        Dim CmdParamAry() As String
        Dim Idx As Integer
        Dim ChkFlg As Boolean
        Dim PointParamAry() As String
        Dim PointParamNo As String
        Dim ParamNo As Integer

        ' Split with no delimiter splits on spaces, matching SetData.
        CmdParamAry = Split(CmdParam)
        Idx = m_DataInfo.FindIndex(Function(x) x.Dtype = "UN_P")
        Idx = ClsDataInfo.GetItemPos(Idx, m_DataInfo)
        If Idx < 0 Then Return False
        PointParamNo = CmdParamAry(Idx)
        ParamNo = Integer.Parse(PointParamNo)

        ChkFlg = m_CJobDef.GetDefineSem(POINT_NO, 0, m_CmdInfo, m_DataInfo)
        If ChkFlg = False Then Return ChkFlg

        ChkFlg = False
        ' Point rows are expected as a block at the bottom of the grid; the scan goes upward and
        ' stops at the first row whose cell 0 is not POINT_CMD_TYPE, so a point row above any
        ' other command is never found.
        For i As Integer = Dgv.Rows.Count - 1 To 1 Step -1
            If Dgv.Rows(i).Cells(0).Value.ToString() <> POINT_CMD_TYPE Then Exit For
            PointParamAry = Split(Dgv.Rows(i).Cells(4).Value.ToString())
            '//POINT検索
            Idx = m_DataInfo.FindIndex(Function(x) x.Dtype = "UN_P")
            Idx = ClsDataInfo.GetItemPos(Idx, m_DataInfo)
            If Idx < 0 Then Continue For
            PointParamNo = PointParamAry(Idx)
            Dim No As Integer = Integer.Parse(PointParamNo)

            ' When a number appears twice, the match nearest the bottom wins.
            If ParamNo = No Then
                PointParam = Dgv.Rows(i).Cells(4).Value.ToString()      '//SetDataを見直し
                m_PointNo = ParamNo
                ChkFlg = True
                Exit For
            End If

        Next

        Return ChkFlg
    End Function
    ''' <summary>
    ''' Adds a cone for a row just inserted into the grid at Row, so cell values are read from the
    ''' new row. The cone goes before the first cone of any row at or after Row and the mapping is
    ''' shifted to match; a point reference with no point row gets no cone, but the row keys below
    ''' it still move down one.
    ''' </summary>
    Public Sub Insert(ByVal Row As Integer, ByVal Dgv As DataGridView)
        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub

        Dim ChkFlg As Boolean
        Dim PointFlg As Boolean
        Dim DataStr As String = ""
        Dim PointParam As String = ""
        Dim Data(14, 1) As Double
        Dim Str As String

        GetCmdType(Dgv.Rows(Row).Cells(0).Value.ToString(), m_CmdNo, m_TypeNo)
        DataStr = Dgv.Rows(Row).Cells(4).Value.ToString()

        '//コーンのインデックスを求める
        Dim ConeIndex As Integer = GetConeInsertIndex(Row)

        ' PointFlg is a fresh local here and starts False.
        ChkFlg = ChkCmd(PointFlg)

        If ChkFlg = True Then

            m_PointNo = 0
            If PointFlg = True Then
                ChkFlg = GetPointParam(Dgv, DataStr, PointParam)
                If ChkFlg = False Then
                    ShiftRowKeysForInsert(Row)
                    Exit Sub
                End If
                DataStr = PointParam
            End If
            Call SetData(DataStr, Data)
            '//コーンを挿入
            Try
                Call frmView.Instance.m_Cone(RbtNo).Insert(ConeIndex, m_CmdNo, m_TypeNo, Data, m_PointNo, Row)
                ' Shifting only after the insert succeeds keeps the mapping unchanged when the
                ' cone call throws.
                ShiftConeIndexForInsert(Row, ConeIndex)
            Catch ex As Exception
                Str = ex.Message + vbCrLf
                Dim cls As New ClsJobEditCmm
                Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        Else
            Try
                ' Commands that fail ChkCmd still get a data-less cone, as Create gives them.
                Call frmView.Instance.m_Cone(RbtNo).Insert(ConeIndex, m_CmdNo, m_TypeNo, Nothing, 0, Row)
                ShiftConeIndexForInsert(Row, ConeIndex)
            Catch ex As Exception
                Str = ex.Message + vbCrLf
                Dim cls As New ClsJobEditCmm
                Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        End If

        '//表示画面を更新
        Call Visible(Dgv)

    End Sub
    ''' <summary>
    ''' Refreshes the cone of an edited row in place using the same parse as Create. Rows that now
    ''' fail ChkCmd, have an unmatched point reference or have no cone leave the cone list unchanged
    ''' and skip the Visible refresh.
    ''' </summary>
    Public Sub ChgData(ByVal Row As Integer, ByVal Dgv As DataGridView)
        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub

        Dim ChkFlg As Boolean
        Dim PointFlg As Boolean
        Dim DataStr As String = ""
        Dim PointParam As String = ""
        Dim Data(14, 1) As Double
        Dim Str As String

        GetCmdType(Dgv.Rows(Row).Cells(0).Value.ToString(), m_CmdNo, m_TypeNo)
        DataStr = Dgv.Rows(Row).Cells(4).Value.ToString()
        ChkFlg = ChkCmd(PointFlg)

        If ChkFlg = True Then                                   '//内容をチェック
            '//新規データ
            m_PointNo = 0
            If PointFlg = True Then
                ChkFlg = GetPointParam(Dgv, DataStr, PointParam)
                If ChkFlg = False Then Exit Sub
                DataStr = PointParam
            End If
            Call SetData(DataStr, Data)
            Try
                Dim ConeIndex As Integer = GetConeIndex(Row)
                ' Rows outside the window Create built have no cone to update.
                If ConeIndex < 0 Then Exit Sub
                '//コーン変更
                Call frmView.Instance.m_Cone(RbtNo).SetData(ConeIndex, m_CmdNo, m_TypeNo, Data, m_PointNo, Row)
            Catch ex As Exception
                Str = ex.Message + vbCrLf
                Dim cls As New ClsJobEditCmm
                Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        Else
            Exit Sub
        End If

        Call Visible(Dgv)

    End Sub
    ''' <summary>
    ''' Removes a deleted row's cone and renumbers the mapping; the renumbering runs even when the
    ''' row had no cone, because the rows below it still move up one.
    ''' </summary>
    Public Sub Delete(ByVal Row As Integer, ByVal Dgv As DataGridView)

        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub

        Try
            Dim ConeIndex As Integer = GetConeIndex(Row)
            If ConeIndex >= 0 Then Call frmView.Instance.m_Cone(RbtNo).RemoveAt(ConeIndex)
            ShiftConeIndexForDelete(Row, ConeIndex)
        Catch ex As Exception
            Dim Str As String

            Str = ex.Message + vbCrLf
            Dim cls As New ClsJobEditCmm
            Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Propagates an edited point row to every command row that refers to the same point number.
    ''' The point row's number and parsed data are taken once, then each row from 1 to JOB_END that
    ''' passes ChkCmd with PointFlg set and whose GetPointNo matches gets its cone updated with that
    ''' same data.
    ''' </summary>
    Public Sub PointChg(ByVal Row As Integer, ByVal Dgv As DataGridView)
        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub

        Dim CmdParam As String
        Dim ChkFlg As Boolean
        Dim PointFlg As Boolean
        Dim PointParam As String = ""
        Dim Data(14, 1) As Double
        Dim Str As String
        Dim pno As Integer
        Dim tmp As Integer

        CmdParam = Dgv.Rows(Row).Cells(4).Value.ToString()
        GetCmdType(Dgv.Rows(Row).Cells(0).Value.ToString(), m_CmdNo, m_TypeNo)
        ' GetPointNo loads the POINT_NO definition into m_DataInfo, so the SetData call after it
        ' parses the point row with the point layout.
        pno = GetPointNo(CmdParam)
        Call SetData(CmdParam, Data)

        tmp = 0
        For i As Integer = 1 To Dgv.Rows.Count - 1                  '//ステップ分
            '//コマンドチェック
            GetCmdType(Dgv.Rows(i).Cells(0).Value.ToString(), m_CmdNo, m_TypeNo)
            '//最終行
            If m_CmdNo = JOB_END Then Exit For
            PointFlg = False
            ' ChkCmd reloads the row's own definition on each pass, replacing the POINT_NO layout
            ' left by GetPointNo.
            ChkFlg = ChkCmd(PointFlg)
            If ChkFlg = False Then Continue For
            If PointFlg = False Then Continue For

            CmdParam = Dgv.Rows(i).Cells(4).Value.ToString()
            ' GetPointNo switches m_DataInfo back to the POINT_NO layout and reads this row's
            ' token at that layout's UN_P position.
            tmp = GetPointNo(CmdParam)
            If pno <> tmp Then Continue For

            Try
                Dim ConeIndex As Integer = GetConeIndex(i)
                ' Rows without a cone are skipped rather than created.
                If ConeIndex < 0 Then Continue For
                '//コーン作成
                Call frmView.Instance.m_Cone(RbtNo).SetData(ConeIndex, m_CmdNo, m_TypeNo, Data, pno, i)
            Catch ex As Exception
                Str = ex.Message + vbCrLf
                Dim cls As New ClsJobEditCmm
                Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
                MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

        Next
        Call Visible(Dgv)

    End Sub
    ''' <summary>
    ''' Returns the integer at the UN_P position of the POINT_NO definition within the space-split
    ''' Param, or -1 when that definition or item is missing. It leaves m_DataInfo holding the
    ''' POINT_NO definition.
    ''' </summary>
    Private Function GetPointNo(ByVal Param As String) As Integer
        Dim ClsDataInfo As New ClsDataInfo
        Dim ParamAry() As String
        Dim Idx As Integer
        Dim PointParam As String = ""
        Dim ChkFlg As Boolean

        ChkFlg = m_CJobDef.GetDefineSem(POINT_NO, 0, m_CmdInfo, m_DataInfo)
        If ChkFlg = False Then Return -1
        ParamAry = Split(Param, " ")
        '//POINT検索
        Idx = m_DataInfo.FindIndex(Function(x) x.Dtype = "UN_P")
        Idx = ClsDataInfo.GetItemPos(Idx, m_DataInfo)
        If Idx < 0 Then Return -1
        PointParam = ParamAry(Idx)
        Return Integer.Parse(PointParam)
    End Function
    ''' <summary>
    ''' Grid row index to cone index. Cone 0 is the placeholder and never appears as a value; Create
    ''' fills the map, the Shift methods keep it in step with row inserts and deletes, and Visible
    ''' shows only the cones listed here.
    ''' </summary>
    Private m_RowToConeIndex As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Hides every cone, then marks as selected the cones whose grid rows are selected and shows
    ''' all mapped cones. For the map {3:1, 4:2, 5:3} with row 4 selected, cones 0..3 are hidden,
    ''' cone 2 is selected and cones 1, 2 and 3 are shown.
    ''' </summary>
    Public Sub Visible(ByVal Dgv As DataGridView)
        Dim lstIndex As New List(Of Integer)
        Dim lstSel As New List(Of Integer)

        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub

        For Each kvp In m_RowToConeIndex
            lstIndex.Add(kvp.Value)
            ' The key is range-checked before reading Selected, since the map and the grid are
            ' updated by separate calls.
            If kvp.Key >= 0 AndAlso kvp.Key < Dgv.Rows.Count Then
                If Dgv.Rows(kvp.Key).Selected = True Then
                    lstSel.Add(kvp.Value)
                End If
            End If
        Next

        ' SelectIndex holds every mapped cone and goes to Visible; DispIndex holds only those with
        ' selected rows and goes to Selects.
        Dim SelectIndex() As Integer = lstIndex.ToArray()
        Dim DispIndex() As Integer = lstSel.ToArray()

        '//コーン非表示
        Call AllNonDispVisibleRangeOnly()

        Try
            Call frmView.Instance.m_Cone(RbtNo).Selects(DispIndex)
            '//コーン表示
            Call frmView.Instance.m_Cone(RbtNo).Visible(SelectIndex, True)
        Catch ex As Exception
            Dim Str As String

            Str = ex.Message + vbCrLf
            Dim cls As New ClsJobEditCmm
            Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Hides every cone in the list, placeholder included, by passing indexes 0 to Count-1; an
    ''' empty list needs no call. It reads m_Cone(RbtNo) without a null check, relying on its
    ''' caller.
    ''' </summary>
    Private Sub AllNonDispVisibleRangeOnly()
        Dim ConeCnt As Integer = frmView.Instance.m_Cone(RbtNo).Count()
        If ConeCnt <= 0 Then Exit Sub
        Dim Visible(ConeCnt - 1) As Integer
        For i = 0 To ConeCnt - 1
            Visible(i) = i
        Next
        Try
            Call frmView.Instance.m_Cone(RbtNo).Visible(Visible, False)
        Catch ex As Exception
            Dim Str As String
            Str = ex.Message + vbCrLf
            Dim cls As New ClsJobEditCmm
            Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Empties the robot's cone list; m_RowToConeIndex is left unchanged until the next Create.
    ''' </summary>
    Public Sub Clear()
        If frmView.Instance.m_Cone(RbtNo) Is Nothing = True Then Exit Sub
        Try
            Call frmView.Instance.m_Cone(RbtNo).Clear()
        Catch ex As Exception
            Dim Str As String

            Str = ex.Message + vbCrLf
            Dim cls As New ClsJobEditCmm
            Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Hides cones 0 to CmdCnt inclusive, so CmdCnt 3 passes [0, 1, 2, 3], four indexes.
    ''' </summary>
    Private Sub AllNonDisp(ByVal CmdCnt As Integer)
        Dim Visible(CmdCnt) As Integer
        For i = 0 To CmdCnt
            Visible(i) = i
        Next
        Try
            Call frmView.Instance.m_Cone(RbtNo).Visible(Visible, False)
        Catch ex As Exception
            Dim Str As String

            Str = ex.Message + vbCrLf
            Dim cls As New ClsJobEditCmm
            Str = Str + "(" + cls.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns the lowest and highest index among SelectedRows, or -1 for both when nothing is
    ''' selected; rows between them need not be selected.
    ''' </summary>
    Private Sub GetSelectedRowRange(ByVal Dgv As DataGridView, ByRef FirstRow As Integer, ByRef LastRow As Integer)
        FirstRow = -1
        LastRow = -1
        If Dgv Is Nothing Then Exit Sub
        If Dgv.SelectedRows Is Nothing Then Exit Sub
        If Dgv.SelectedRows.Count = 0 Then Exit Sub
        For Each row As DataGridViewRow In Dgv.SelectedRows
            If FirstRow = -1 OrElse row.Index < FirstRow Then FirstRow = row.Index
            If LastRow = -1 OrElse row.Index > LastRow Then LastRow = row.Index
        Next
    End Sub
    ''' <summary>
    ''' Treats no selection as inside, and a selection with no displayed rows as outside. With
    ''' displayed rows 10..30, a selection 12..15 is inside and 5..12 is not.
    ''' </summary>
    Private Function IsSelectionInsideVisibleRange(ByVal VisibleFirst As Integer, ByVal VisibleLast As Integer, ByVal SelFirst As Integer, ByVal SelLast As Integer) As Boolean
        If SelFirst < 0 OrElse SelLast < 0 Then
            '選択なし
            Return True
        End If
        If VisibleFirst < 0 OrElse VisibleLast < 0 Then
            '描画範囲がないのに選択がある場合外にある扱い
            Return False
        End If
        If VisibleFirst <= SelFirst AndAlso SelLast <= VisibleLast Then Return True
        Return False
    End Function
    ''' <summary>
    ''' 選択範囲を広げる必要があるかどうか
    ''' </summary>
    ''' <returns>True:拡張必要</returns>
    Public Function NeedExpandSelectionRange(ByVal Dgv As DataGridView) As Boolean
        ' True when Create would build cones outside the displayed rows, because the selection
        ' reaches beyond them.
        Dim VisibleFirst As Integer = -1
        Dim VisibleLast As Integer = -1
        Dim SelFirst As Integer = -1
        Dim SelLast As Integer = -1
        GetDisplayedRowRange(Dgv, VisibleFirst, VisibleLast)
        GetSelectedRowRange(Dgv, SelFirst, SelLast)
        Return Not IsSelectionInsideVisibleRange(VisibleFirst, VisibleLast, SelFirst, SelLast)
    End Function
    ''' <summary>
    ''' Picks where a new cone goes: the smallest cone index among rows at or after Row, or one past
    ''' the largest mapped index when no such row exists. For the map {3:1, 4:2, 5:3}, inserting at
    ''' row 4 gives 2 and at row 9 gives 4; an empty map gives 1, just after the placeholder.
    ''' </summary>
    Private Function GetConeInsertIndex(ByVal Row As Integer) As Integer
        Dim MinVisible As Integer = -1
        Dim MaxVisible As Integer = 0
        For Each kvp In m_RowToConeIndex
            If kvp.Value > MaxVisible Then MaxVisible = kvp.Value

            If kvp.Key >= Row Then
                If MinVisible = -1 OrElse kvp.Value < MinVisible Then MinVisible = kvp.Value
            End If
        Next

        '描画ファイル中には挿入箇所item1より後の指令が含まれる場合、item1の位置にもらう
        If MinVisible >= 0 Then Return MinVisible
        '描画ファイル中には挿入箇所item1より後の指令が含まれない場合、item1の次の位置してもらう
        Return MaxVisible + 1
    End Function
    ''' <summary>
    ''' Moves keys at or after Row down one row and cone indexes at or after ConeIndex up one, then
    ''' maps Row to ConeIndex; inserting row 4 at cone 2 turns {3:1, 4:2, 5:3} into {3:1, 5:3, 6:4,
    ''' 4:2}. A new dictionary is built because keys cannot be changed during enumeration and
    ''' shifting in place would overwrite entries.
    ''' </summary>
    Private Sub ShiftConeIndexForInsert(ByVal Row As Integer, ByVal ConeIndex As Integer)
        Dim NewMap As New Dictionary(Of Integer, Integer)
        For Each kvp In m_RowToConeIndex
            Dim k As Integer = kvp.Key
            Dim v As Integer = kvp.Value
            If k >= Row Then k += 1
            If v >= ConeIndex Then v += 1
            NewMap(k) = v
        Next
        NewMap(Row) = ConeIndex
        m_RowToConeIndex = NewMap
    End Sub
    ''' <summary>
    ''' Same row shift as ShiftConeIndexForInsert without touching cone indexes, for an inserted row
    ''' that got no cone; the new row stays unmapped.
    ''' </summary>
    Private Sub ShiftRowKeysForInsert(ByVal Row As Integer)
        Dim NewMap As New Dictionary(Of Integer, Integer)
        For Each kvp In m_RowToConeIndex
            Dim k As Integer = kvp.Key
            If k >= Row Then k += 1
            NewMap(k) = kvp.Value
        Next
        m_RowToConeIndex = NewMap
    End Sub
    ''' <summary>
    ''' Drops Row, moves later rows up one and, when a cone was removed, lowers later cone indexes
    ''' by one. Deleting row 4 with cone 2 from {3:1, 4:2, 5:3} gives {3:1, 4:2}; with ConeIndex -1
    ''' only the keys move.
    ''' </summary>
    Private Sub ShiftConeIndexForDelete(ByVal Row As Integer, ByVal ConeIndex As Integer)
        Dim NewMap As New Dictionary(Of Integer, Integer)
        For Each kvp In m_RowToConeIndex
            If kvp.Key = Row Then Continue For
            Dim k As Integer = kvp.Key
            Dim v As Integer = kvp.Value
            If k > Row Then k -= 1
            If ConeIndex >= 0 AndAlso v > ConeIndex Then v -= 1
            NewMap(k) = v
        Next
        m_RowToConeIndex = NewMap
    End Sub

#End Region

End Class
