' Converts a job command and its space-separated parameter string into robot and positioner
' positions. It either writes them into the shared global position tables or, in limit-check mode,
' compares them with the limit table and records a per-slot error code. RbtMove and ChkLimit
' follow the same path: load the command definition into m_CmdInfo and m_DataInfo, validate it
' with ChkCmd, optionally resolve a referenced point row from the job grid, then dispatch by move
' type to the Cartesian, joint-angle or positioner setters. Every helper reads item positions
' through whatever definition is currently loaded in m_DataInfo, so the order of GetDefineSem
' calls decides how each parameter string is interpreted. SetDgv must be assigned before commands
' that reference a point, and SetLimit before ChkLimit.
Option Explicit On

Imports System.Windows
Imports System.Windows.Forms

Public Class ClsRbtMove

    '===============================================================
    '      ロボット動作    
    '---------------------------------------------------------------
    Private m_RbtNo As Integer                      'ロボット№
    ''' <summary>
    ''' Assigned from the singleton at the start of RbtMove and ChkLimit; the private helpers rely
    ''' on that having happened first.
    ''' </summary>
    Private m_CJobDef As ClsJobDefine               'JOB定義用クラス

    Private m_CmdInfo As ClsJobDefine.CMD_INFO      'コマンド情報
    ''' <summary>
    ''' Item layout of the definition most recently loaded by GetDefineSem; GetPointParam and
    ''' SetPositioner2 replace it with the point definition, so it does not always describe the
    ''' command that was passed in.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)     'データ-情報
    Private m_Dgv As DataGridView       'Job data
    ''' <summary>
    ''' Indexed by slot 0 to 14, with column 0 the lower bound and column 1 the upper bound; the
    ''' limit branches read it, so it must be set through SetLimit before ChkLimit.
    ''' </summary>
    Private m_Limit(,) As Double        'リミット用
    ''' <summary>
    ''' One code per slot 0 to 14: 1 means outside the limit, and slot 0 receives &amp;H63 when the
    ''' Cartesian pose cannot be converted to joint angles.
    ''' </summary>
    Private m_LimitRes(14) As Byte      'リミット用

    ''' <summary>
    ''' ロボット№
    ''' </summary>
    ''' <value>ロボット№</value>
    ''' <returns>ロボット№</returns>
    ''' <remarks></remarks>
    Public Property RbtNo() As Integer
        Get
            RbtNo = m_RbtNo
        End Get
        Set(ByVal RNo As Integer)
            m_RbtNo = RNo
        End Set
    End Property
    ''' <summary>
    ''' Job dataをセットする(Datagridview)
    ''' </summary>
    ''' <value>DataGridView</value>
    ''' <remarks></remarks>
    Public WriteOnly Property SetDgv() As DataGridView
        Set(ByVal Dgv As DataGridView)
            m_Dgv = Dgv
        End Set
    End Property
    ''' <summary>
    ''' Set LIMIT
    ''' </summary>
    ''' <value>LIMIT</value>
    ''' <remarks></remarks>
    Public WriteOnly Property SetLimit() As Double(,)
        Set(ByVal Limit(,) As Double)
            m_Limit = Limit
        End Set
    End Property

    ''' <summary>
    ''' Get LIMIT result
    ''' </summary>
    ''' <returns>LIMITのエラー№</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetLimitRes() As Byte()
        Get
            ' Returns the field's array reference, so a later ChkLimit clears and refills the same
            ' array a caller is holding.
            GetLimitRes = m_LimitRes
        End Get
    End Property
    ''' <summary>
    ''' ロボット動作
    ''' </summary>
    ''' <param name="CmdNo">コマンド№</param>
    ''' <param name="TypeNo">タイプ№</param>
    ''' <param name="Param">パラメータ</param>
    ''' <remarks></remarks>
    Public Sub RbtMove(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String)
        m_CJobDef = ClsJobDefine.Instance      'singletonインスタンス

        Dim bRet As Boolean
        '---< COMMAND情報取得 >---
        bRet = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
        ' Returns silently when no definition exists for this command and type pair, leaving every
        ' position table untouched.
        If bRet = False Then Exit Sub

        '---< MOVE TYPE チェック>---
        If m_CmdInfo.MoveType < 1 Or m_CmdInfo.MoveType > 5 Then Exit Sub
        ' ChkCmd rejects layouts that mix coordinates with axis data or have several position
        ' items, and reports whether the command references a point through a UN_P item.
        Dim PFlg As Boolean = False
        bRet = ChkCmd(PFlg)         'コマンドチェック
        If bRet = False Then Exit Sub

        ' Copied now because GetPointParam overwrites m_CmdInfo with the point definition; reading
        ' m_CmdInfo.MoveType after that call would give the point's move type instead.
        Dim MoveType As Integer = m_CmdInfo.MoveType
        Dim PointParam As String = ""

        If PFlg = True Then
            '---< ポイントデータ取得 >---
            bRet = GetPointParam(Param, PointParam)
            If bRet = False Then Exit Sub

            ' A positioner move with a point reference needs both layouts, the command's for the
            ' axis name and the point's for the value, so it cannot go through SetRbtPosition.
            If MoveType = 5 Then
                'ポジショナ
                SetPositioner2(CmdNo, TypeNo, Param, PointParam)
                Exit Sub
            End If
            ' From here the string is the point's grid row and m_DataInfo holds the point
            ' definition, so SetRbtPosition reads the coordinates using the point layout.
            Param = PointParam
        End If

        '---< ROBOT,Positioner >---
        SetRbtPosition(MoveType, Param)

    End Sub
    ''' <summary>
    ''' コマンドチェック
    ''' </summary>
    ''' <param name="Pflg">ポイント指定有のTRUE</param>
    ''' <returns>False:判定無</returns>
    ''' <remarks></remarks>
    Private Function ChkCmd(ByRef Pflg As Boolean) As Boolean
        Dim CDataInfo As New ClsDataInfo
        Dim PointItem As Integer = 0        'ポイント項目
        Dim PP As Integer
        Dim bRet As Boolean

        '座標データ+軸指定データは×
        PP = CDataInfo.GetPointIndex(m_DataInfo, Nothing)
        ' Both callers abandon the command when this returns False.
        If PP > 1 Then Return False

        '位置指定が「複数」のデータが有る場合は×
        bRet = CDataInfo.MultiPosChk(m_DataInfo)
        If bRet = True Then Return False

        ' Pflg is only ever set to True here, never reset, so callers must initialise it to False.
        PointItem = m_DataInfo.FindIndex(Function(n) n.Dtype = "UN_P")      '「UN_P」を検索
        If PointItem >= 0 Then
            '--- ポイント有 ---
            Pflg = True
        End If
        Return True

    End Function
    ''' <summary>
    ''' ポイントデータを取得する	
    ''' </summary>
    ''' <param name="CmdParam">COMMAND パラメータ</param>
    ''' <param name="PointParam">COMMAND PARAM</param>
    ''' <returns>False:該当JOB無</returns>
    ''' <remarks></remarks>
    Private Function GetPointParam(ByVal CmdParam As String, ByRef PointParam As String) As Boolean
        Dim CDataInfo As New ClsDataInfo
        Dim sParam(-1) As String
        Dim PP As Integer

        ' The command's UN_P item, mapped by GetItemPos, gives the token index of the point
        ' number; Integer.Parse throws if that token is not numeric.
        sParam = Split(CmdParam, " ")
        PP = m_DataInfo.FindIndex(Function(n) n.Dtype = "UN_P")      '「UN_P」を検索
        PP = CDataInfo.GetItemPos(PP, m_DataInfo)
        If PP < 0 Then Return False
        Dim PNo As String = sParam(PP)          'POINT NO

        Dim dwPNo As Integer = Integer.Parse(PNo)

        ' Loads the point definition so grid rows can be split by the point layout; this replaces
        ' m_CmdInfo and m_DataInfo for the rest of the call chain.
        Dim bRet As Boolean = m_CJobDef.GetDefineSem(POINT_NO, 0,
                                m_CmdInfo, m_DataInfo)      'POINT DEF定義
        If bRet = False Then Return bRet

        Dim sNo As String
        Dim sIdx As Integer
        Dim bFlg As Boolean = False

        ' Scans upward from the last row and stops at the first row whose column 0 is not
        ' POINT_CMD_TYPE, so only the trailing block of point rows is searched and row 0 is never
        ' read. For example, with ten rows where rows 7 to 9 are point rows, rows 9, 8 and 7 are
        ' checked and row 6 ends the loop.
        For ii As Integer = (m_Dgv.Rows.Count - 1) To 1 Step -1

            If m_Dgv.Rows(ii).Cells(0).Value.ToString <> POINT_CMD_TYPE Then Exit For
            sParam = Split(m_Dgv.Rows(ii).Cells(4).Value.ToString, " ")
            PP = m_DataInfo.FindIndex(Function(n) n.Dtype = "UN_P")      '「UN_P」を検索
            PP = CDataInfo.GetItemPos(PP, m_DataInfo)
            If PP < 0 Then Continue For
            sNo = sParam(PP)
            sIdx = Integer.Parse(sNo)

            If dwPNo = sIdx Then
                PointParam = m_Dgv.Rows(ii).Cells(4).Value.ToString 'POINT PARAM    
                bFlg = True
                Exit For
            End If
        Next ii
        ' False when no row matched; PointParam is then left exactly as the caller passed it.
        Return bFlg
    End Function
    ''' <summary>
    ''' ロボット、ポジショナの座標をセットする
    ''' </summary>
    ''' <param name="MoveType">1:直線、4:PTP、5:MOVE、その他:不問</param>
    ''' <param name="Param">座標パラメータ</param>
    ''' <param name="ChkLimit">True:リミットチェック</param>
    ''' <remarks></remarks>
    Private Sub SetRbtPosition(ByVal MoveType As Integer, ByVal Param As String, Optional ByVal ChkLimit As Boolean = False)
        Dim CRbtData As ClsRbtData
        Dim CDataInfo As ClsDataInfo
        Dim sParam(-1) As String
        Dim GGI As Integer          'ロボット情報位置№
        Dim CI As Integer           'ロボット情報内№

        ' Type 2 parameters are read as joint angles and type 4 as a single named positioner axis;
        ' every other type is read below as Cartesian and extra-axis slots.
        If MoveType = 2 Then
            SetRbtAngle(Param, ChkLimit)        'Rbt角度情報
            Exit Sub
        End If

        If MoveType = 4 Then
            SetPositioner(Param, ChkLimit)      'Positioner Set
            Exit Sub
        End If
        '---< PTP,Line以外 >---

        sParam = Split(Param, " ")
        CRbtData = New ClsRbtData
        CDataInfo = New ClsDataInfo

        Const MAX_PART As Integer = 14
        Dim dwPos(MAX_PART) As Single       '各座標データ
        Dim dwEnabPart(MAX_PART) As Boolean
        Dim II As Integer
        Dim PP As Integer
        Dim sPos As String
        Dim CJobEditCmm As New ClsJobEditCmm()

        CJobEditCmm.ArrayClear(False, dwEnabPart)       '有効フラグクリア

        For II = 0 To m_DataInfo.Count - 1
            ' GetRbtExtIndex maps the item's data type to a slot from 0 to 14; items with no slot
            ' are skipped.
            GGI = CRbtData.GetRbtExtIndex(m_DataInfo(II).Dtype, CI)
            If GGI < 0 Then Continue For

            PP = CDataInfo.GetItemPos(II, m_DataInfo)
            If PP < 0 Then Continue For
            sPos = sParam(PP)
            ' A token containing "*", "---" or "(" leaves its slot disabled, so the current value
            ' for that axis is kept rather than overwritten.
            If sPos.IndexOf("*") >= 0 Then Continue For      '同一座標
            If sPos.IndexOf("---") >= 0 Then Continue For       '未指定
            If sPos.IndexOf("(") >= 0 Then Continue For       '軸定義
            dwPos(GGI) = Single.Parse(sPos)
            dwEnabPart(GGI) = True
        Next

        '----------------------------------------------------------------
        PP = m_DataInfo.FindIndex(Function(n) n.Dtype = "UB_SP")      '「反転」をサーチ
        PP = CDataInfo.GetItemPos(PP, m_DataInfo)
        If PP < 0 Then sPos = "0" Else sPos = sParam(PP)
        If sPos.IndexOf("*") >= 0 Then sPos = "0"        '同一座標は0
        If sPos.IndexOf("---") >= 0 Then sPos = "0"      '未指定は0
        ' The reversal token is read as binary, so "101" becomes 5; a missing, "*" or "---" token
        ' counts as 0, and any other non-binary text makes Convert throw.
        Dim bSp As Integer = Convert.ToInt32(sPos, 2)           '反転を2進数に変換

        ' Kinematics only run when all six pose slots are present; a partial pose leaves joints 1
        ' to 6 unchanged.
        Dim pxyzabcFullEffect As Boolean = True
        '軸１～6全て有効かチェック
        For II = 0 To 5
            If dwEnabPart(II) = False Then
                pxyzabcFullEffect = False
            End If
        Next

        ' Type 1 keeps only slots 0 to 5, so any extra robot or positioner axes in the parameters
        ' are ignored.
        If MoveType = 1 Then
            For II = 6 To MAX_PART
                dwEnabPart(II) = False
            Next
        End If

        If pxyzabcFullEffect = True Then        'pxyzabc,spを指定していればセット(ティーチング用)
            If g_RobotKinematic(m_RbtNo, 1) IsNot Nothing Then
                With g_RobotKinematic(m_RbtNo, 1)
                    .sp = bSp
                    ' Slots 0 to 2 are divided by 1000 before conversion, so 1500 becomes 1.5,
                    ' while slots 3 to 5 are passed through unchanged.
                    .X = dwPos(0) / 1000
                    .Y = dwPos(1) / 1000
                    .Z = dwPos(2) / 1000
                    .a = dwPos(3)
                    .b = dwPos(4)
                    .c = dwPos(5)
                    ' When the conversion fails, no joint is written, slot 0 gets &H63 in limit
                    ' mode, and the Exit Sub also skips the extra axes handled below.
                    If .Cbtop(True) = False Then
                        If ChkLimit Then
                            m_LimitRes(0) = &H63
                        End If
                        Exit Sub
                    End If
                    ' On success the six converted angles either replace the robot's current
                    ' joints or are each compared against limit rows 0 to 5.
                    For II = 0 To 5
                        If ChkLimit = False Then
                            g_RobotPosition(m_RbtNo, II) = .angle(II)
                        Else
                            Dim AgDeg As Double
                            AgDeg = CDbl(.angle(II))
                            If AgDeg < m_Limit(II, 0) Or AgDeg > m_Limit(II, 1) Then
                                m_LimitRes(II) = &H1
                            End If
                        End If
                    Next
                End With
            End If
        End If

        ' Slots 6 to 8 go to the robot table at the same index and slots 9 to 14 go to the
        ' positioner table at the index minus 9; for example, slot 11 becomes positioner axis 2.
        For II = 6 To (dwPos.Length - 1)
            If dwEnabPart(II) = False Then Continue For
            If ChkLimit = False Then
                '軸6以降は現在情報へセット
                If II < 9 Then
                    ' ロボット
                    g_RobotPosition(m_RbtNo, II) = dwPos(II)
                Else
                    '  ポジショナ
                    g_PositionerPosition(m_RbtNo, II - 9) = dwPos(II)
                End If

            Else
                Dim DegVal As Double = CDbl(dwPos(II))

                ' Limit rows use the same slot numbering as dwPos, so slot 11 is checked against
                ' m_Limit(11, x) and flagged in m_LimitRes(11).
                If DegVal < m_Limit(II, 0) Or DegVal > m_Limit(II, 1) Then
                    m_LimitRes(II) = &H1           'リミット外(1)
                End If
            End If
        Next II

    End Sub
    ''' <summary>
    ''' 角度セット
    ''' </summary>
    ''' <param name="Param">パラメータ</param>
    ''' <param name="ChkLimit">True:リミットチェック</param>
    ''' <remarks></remarks>
    Private Sub SetRbtAngle(ByVal Param As String, ByVal ChkLimit As Boolean)
        Dim sParam(-1) As String
        Dim CDataInfo As New ClsDataInfo
        Dim PP As Integer               '項目位置
        Dim sPos As String              '該当パラメータ

        sParam = Split(Param, " ")
        For ii As Integer = 1 To 6
            sPos = ii.ToString
            ' Items named "1" to "6" hold the joint angles, and item ii maps to slot ii-1; for
            ' example, item "3" writes g_RobotPosition(m_RbtNo, 2) and is checked against limit
            ' row 2.
            PP = m_DataInfo.FindIndex(Function(n) n.Name = sPos)      '項目位置
            If PP < 0 Then Continue For
            PP = CDataInfo.GetItemPos(PP, m_DataInfo)
            If PP < 0 Then Continue For
            sPos = sParam(PP)
            If sPos.IndexOf("*") >= 0 Then Continue For      '同一座標
            If sPos.IndexOf("---") >= 0 Then Continue For       '未指定
            If sPos.IndexOf("(") >= 0 Then Continue For       '軸定義

            If ChkLimit = False Then
                g_RobotPosition(m_RbtNo, ii - 1) = Single.Parse(sPos)
            Else
                Dim DegVal As Double = Double.Parse(sPos)
                If DegVal < m_Limit(ii - 1, 0) Or DegVal > m_Limit(ii - 1, 1) Then
                    m_LimitRes(ii - 1) = &H1           'リミット外(1)
                End If
            End If

        Next ii


    End Sub
    ''' <summary>
    ''' 名称検索
    ''' </summary>
    ''' <param name="Name">名称</param>
    ''' <param name="DataInfo">DATA情報</param>
    ''' <returns>項目位置,-1:該当無</returns>
    ''' <remarks></remarks>
    Private Function NameSearch(ByVal Name As String, ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Integer
        Dim sName As String = ""

        For II As Integer = 0 To DataInfo.Count - 1
            sName = Trim(DataInfo(II).Name)
            ' Returns the first item whose trimmed name begins with Name, so searching for "1"
            ' also matches "10"; returns -1 when nothing matches.
            If sName.IndexOf(Name) = 0 Then
                Return II
            End If

        Next
        Return -1

    End Function
    ''' <summary>
    ''' ポジショナ対応
    ''' </summary>
    ''' <param name="Param">座標パラメータ</param>
    ''' <param name="ChkLimit">True:リミットチェック</param>
    ''' <remarks></remarks>
    Private Sub SetPositioner(ByVal Param As String, ByVal ChkLimit As Boolean)
        Dim PP As Integer
        Dim sParam(-1) As String
        Dim sName As String
        Dim sPos As String
        Dim CDataInfo As New ClsDataInfo

        sParam = Split(Param, " ")                          'パラメータを分割
        ' The UN_AX token names the axis, and its value sits in the item whose data type is "N_"
        ' plus that name; for example, "W" gives axis 2, item "N_W" and limit slot 11.
        PP = m_DataInfo.FindIndex(Function(n) n.Dtype = "UN_AX")      '名称軸項目
        If PP < 0 Then Exit Sub

        PP = CDataInfo.GetItemPos(PP, m_DataInfo)
        If PP < 0 Then Exit Sub
        sName = sParam(PP)                                  '該当名称
        Dim AxNo As Integer = GetNameAxis(sName)
        Dim AxData As String = "N_" & sName
        '----------------------------------------------
        PP = m_DataInfo.FindIndex(Function(n) n.Dtype = AxData) '軸項目
        If PP < 0 Then Exit Sub

        PP = CDataInfo.GetItemPos(PP, m_DataInfo)
        If PP < 0 Then Exit Sub
        sPos = sParam(PP)
        If sPos.IndexOf("*") >= 0 Then Exit Sub      '同一座標
        If sPos.IndexOf("---") >= 0 Then Exit Sub       '未指定
        If sPos.IndexOf("(") >= 0 Then Exit Sub       '軸定義

        ' Outside limit mode only this one positioner axis is written; all other axes keep their
        ' current values.
        If ChkLimit = False Then
            g_PositionerPosition(m_RbtNo, AxNo) = Single.Parse(sPos)
        Else        'リミットチェック
            Dim DegVal As Double = Double.Parse(sPos)
            If DegVal < m_Limit(AxNo + 9, 0) Or DegVal > m_Limit(AxNo + 9, 1) Then
                m_LimitRes(AxNo + 9) = &H1           'リミット外(1)
            End If
        End If

    End Sub
    ''' <summary>
    ''' ポジショナの№を求める
    ''' </summary>
    ''' <param name="Name">ポジショナNAME</param>
    ''' <returns>ポジショナNo,-1:該当無</returns>
    ''' <remarks></remarks>
    Private Function GetNameAxis(ByVal Name As String) As Integer
        ' The name's position in this list is the positioner axis number 0 to 5; any other name
        ' gives -1.
        Dim NameArray As String() = {"U", "V", "W", "J", "K", "L"}
        Return System.Array.IndexOf(NameArray, Name)
    End Function
    ''' <summary>
    ''' ポジショナセット(位置指定有の時)
    ''' </summary>
    ''' <param name="CmdNo">コマンド№</param>
    ''' <param name="TypeNo">タイプ№</param>
    ''' <param name="Param">座標パラメータ</param>
    ''' <param name="PointParam">ポイント座標</param>
    ''' <param name="ChkLimit">True:リミットチェック</param>
    ''' <remarks></remarks>
    Private Sub SetPositioner2(ByVal CmdNo As Integer, ByVal TypeNo As Integer,
                               ByVal Param As String, ByVal PointParam As String, Optional ByVal ChkLimit As Boolean = False)

        Dim PP As Integer
        Dim sParam(-1) As String
        Dim sName As String
        Dim sPos As String

        Dim CDataInfo As New ClsDataInfo

        sParam = Split(Param, " ")                          'パラメータを分割
        ' The command definition is reloaded because GetPointParam left the point definition in
        ' m_DataInfo, and the axis name must be read from the command's own parameters.
        Dim bRet As Boolean = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(TypeNo),
                                                     m_CmdInfo, m_DataInfo)
        If bRet = False Then Exit Sub

        PP = m_DataInfo.FindIndex(Function(n) n.Dtype = "UN_AX")      '名称軸項目
        If PP < 0 Then Exit Sub

        PP = CDataInfo.GetItemPos(PP, m_DataInfo)
        If PP < 0 Then Exit Sub
        sName = sParam(PP)                                  '該当名称
        Dim AxNo As Integer = GetNameAxis(sName)
        Dim AxData As String = "N_" & sName

        ' Switches to the point layout so that the "N_" item is located within the point's row
        ' rather than within the command string.
        bRet = m_CJobDef.GetDefineSem(POINT_NO, 0, m_CmdInfo, m_DataInfo)      'POINT DEF定義

        If bRet = False Then Exit Sub

        sParam = Split(PointParam, " ")
        PP = m_DataInfo.FindIndex(Function(n) n.Dtype = AxData) '軸項目
        If PP < 0 Then Exit Sub

        PP = CDataInfo.GetItemPos(PP, m_DataInfo)
        If PP < 0 Then Exit Sub
        sPos = sParam(PP)
        If sPos.IndexOf("*") >= 0 Then Exit Sub      '同一座標
        If sPos.IndexOf("---") >= 0 Then Exit Sub       '未指定
        If sPos.IndexOf("(") >= 0 Then Exit Sub       '軸定義

        If ChkLimit = False Then
            'リミットチェックで無い場合
            g_PositionerPosition(m_RbtNo, AxNo) = Single.Parse(sPos)
        Else
            Dim DegVal As Double = Double.Parse(sPos)
            ' Positioner axis n corresponds to slot n+9 in both the limit table and the result
            ' array.
            If DegVal < m_Limit(AxNo + 9, 0) Or DegVal > m_Limit(AxNo + 9, 1) Then
                m_LimitRes(AxNo + 9) = &H1           'リミット外(1)
            End If
        End If

    End Sub
    ''' <summary>
    ''' LIMITチェック
    ''' </summary>
    ''' <param name="CmdNo">コマンド№</param>
    ''' <param name="TypeNo">タイプ№</param>
    ''' <param name="Param">座標パラメータ</param>
    ''' <returns>0:入力エラー７、1:チェックOK</returns>
    ''' <remarks></remarks>
    Public Function ChkLimit(ByVal CmdNo As Integer, ByVal TypeNo As Integer,
                             ByVal Param As String) As Integer

        ' Returns -1 when no definition exists, 0 when the move type, item layout or point lookup
        ' is rejected, and 1 once the check has run; GetLimitRes is meaningful only after a result
        ' of 1.
        m_CJobDef = ClsJobDefine.Instance      'singletonインスタンス

        Dim bRet As Boolean
        bRet = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(TypeNo),
                                      m_CmdInfo, m_DataInfo)    'COMMAND情報取得
        If bRet = False Then Return -1

        '---< MOVE TYPE チェック>---
        If m_CmdInfo.MoveType < 1 Or m_CmdInfo.MoveType > 5 Then Return 0
        Dim PFlg As Boolean = False
        bRet = ChkCmd(PFlg)         'コマンドチェック
        If bRet = False Then Return 0

        Dim MoveType As Integer = m_CmdInfo.MoveType

        Dim CJobEditCmm As ClsJobEditCmm

        CJobEditCmm = New ClsJobEditCmm()
        ' The results are cleared only after the command checks pass, so after a -1 or 0 return
        ' the array still holds the previous call's codes.
        CJobEditCmm.ArrayClear(CByte(0), m_LimitRes)        'Limit エラー情報クリア
        Dim PointParam As String = ""
        If PFlg = True Then

            '---< ポイントデータ取得 >---
            bRet = GetPointParam(Param, PointParam)
            If bRet = False Then Return 0

            If MoveType = 5 Then
                'ポジショナ
                SetPositioner2(CmdNo, TypeNo, Param, PointParam, True)      'リミットチェック有り
                ' Returns 1 even when SetPositioner2 stopped at a skipped or missing token; in
                ' that case no error code is recorded.
                Return 1
            End If
            Param = PointParam
        End If

        ' With ChkLimit True the setters only compare values against m_Limit and fill m_LimitRes;
        ' none of the global position tables are written.
        SetRbtPosition(MoveType, Param, True)
        Return 1

    End Function

End Class
