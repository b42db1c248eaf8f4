' Replaces the speed value of search commands with a preset value for each command type. Callers
' first assign SetData and SetFlg, both indexed by type number minus 1. ChgSpeed checks the
' command, the flag and the definition, then writes the formatted speed into the N_SPD token and
' exposes the new text and names through the properties. Returns -1 for a missing definition, 1
' when the text changed and 0 in every other case.
Option Strict On
Public Class ClsSrchSpeed

    Dim m_JobDefine As ClsJobDefine
    Dim m_CmdInfo As ClsJobDefine.CMD_INFO
    Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

    Dim m_Data As Double()
    Dim m_SetFlg As Boolean()

    Dim m_NewParam As String
    Dim m_CmdName As String = ""    'コマンド名
    Dim m_TypeName As String = ""   '種類名

    Public WriteOnly Property SetData As Double()
        Set(value As Double())
            m_Data = value
        End Set
    End Property

    Public WriteOnly Property SetFlg As Boolean()
        Set(value As Boolean())
            m_SetFlg = value
        End Set
    End Property

    Public ReadOnly Property GetParam As String
        Get
            Return m_NewParam
        End Get
    End Property

    Public ReadOnly Property GetCmdName As String
        Get
            Return m_CmdName
        End Get
    End Property

    Public ReadOnly Property GetTypeName As String
        Get
            Return m_TypeName
        End Get
    End Property

    Public Function ChgSpeed(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String) As Integer

        Dim Def As New ClsDataInfo()
        Dim Comm As New ClsJobEditCmm()
        Dim RetCode As Integer = 0

        m_JobDefine = ClsJobDefine.Instance

        ' Only SEARCH_SHIFT and SEARCH_CMD are handled; other commands return 0 untouched.
        If Not ((CmdNo = SEARCH_SHIFT) Or (CmdNo = SEARCH_CMD)) Then Return RetCode

        ' The Try turns an unset flag array, or a type number outside its range, into a plain 0.
        Try
            If Not m_SetFlg(TypeNo - 1) Then      '改造準備できていない
                Return RetCode
            End If
        Catch ex As Exception
            Return RetCode               '配列サイズエラー
        End Try

        Dim Ret As Boolean = m_JobDefine.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
        If Ret = False Then
            Return -1                       'コマンド定義エラー
        End If

        m_CmdName = m_CmdInfo.CmdName           'コマンド種類の編集
        m_TypeName = m_CmdInfo.TypeName

        Dim SpeedIndex As Integer = m_DataInfo.FindIndex(Function(x) x.Dtype = "N_SPD")      '速度のデータ位置
        If SpeedIndex < 0 Then
            Return RetCode              '速度情報なし
        End If

        '   速度データの変更
        Dim sp As String() = Split(Param, " ")
        Dim Pos As Integer = Def.GetItemPos(SpeedIndex, m_DataInfo)
        If Pos < 0 Then
            Return RetCode
        End If
        ' m_Data is read outside the Try, so it needs an entry at TypeNo - 1 whenever the flag is
        ' set. FormatVal shapes the value to the field length from the definition.
        sp(Pos) = Comm.FormatVal(m_DataInfo(SpeedIndex).Len, m_Data(TypeNo - 1))
        m_NewParam = Join(sp, " ")

        If Param = m_NewParam Then      '同一の場合
            Return 0
        End If

        Return 1                        '変更あり
    End Function

End Class
