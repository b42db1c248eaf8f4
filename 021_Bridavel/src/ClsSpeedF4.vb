''' <summary>
''' Rewrites the speed field of a command's parameter text so that speeds 1 to 3 become F4. SpeedF4
''' looks up the command definition and finds the N_SPD field, and ChgSpeed edits that token;
''' callers then read the text and the command and type names through the properties. Returns -1
''' when the definition is missing, 1 when the text changed and 0 otherwise.
''' </summary>
Public Class ClsSpeedF4

    Private Const SPEED_STR As String = "F"    '計算不要　文字列比較で判断

    Dim m_JobDefine As ClsJobDefine
    Dim m_CmdInfo As ClsJobDefine.CMD_INFO
    Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    Dim m_NewParam As String
    Dim m_CmdName As String = ""        'コマンド名
    Dim m_TypeName As String = ""       '種類名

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

    Public Function SpeedF4(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String) As Integer
        Dim RetCode As Integer = 0

        m_JobDefine = ClsJobDefine.Instance

        Dim Ret As Boolean = m_JobDefine.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
        If Ret = False Then
            Return -1                       'コマンド定義エラー
        End If

        m_CmdName = m_CmdInfo.CmdName           'コマンド種類の編集
        m_TypeName = m_CmdInfo.TypeName

        Dim Index As Integer = m_DataInfo.FindIndex(Function(x) x.Dtype = "N_SPD")      '速度のデータ位置
        If Index < 0 Then
            Return RetCode              '速度情報なし
        End If

        '速度データの変更
        ChgSpeed(Index, Param)

        If Param = m_NewParam Then      '同一の場合
            Return 0
        End If

        Return 1                        '変更あり
    End Function


    ''' <summary>
    ''' m_NewParam starts as the unchanged text, so each early exit leaves GetParam equal to Param.
    ''' The token must contain "F", and every "F" is removed before parsing. So "F2" becomes "F4",
    ''' while "F4", "F5" or a non-numeric token stay as they are.
    ''' </summary>
    Private Sub ChgSpeed(ByVal Index As Integer, ByVal Param As String)

        Dim Def As New ClsDataInfo()

        Dim sp As String() = Split(Param, " ")
        m_NewParam = Param
        Dim Pos As Integer = Def.GetItemPos(Index, m_DataInfo)
        If Pos < 0 Then
            Exit Sub
        End If

        Dim str As String = sp(Pos)
        If str.IndexOf(SPEED_STR) < 0 Then
            Exit Sub                            'スピードの無指定
        End If
        str = str.Replace(SPEED_STR, "")

        Dim val As Integer = 0
        Dim ret As Boolean = Integer.TryParse(str, val)
        If ret = False Then
            Exit Sub                            '数値に変換できない
        End If

        If (val >= 1) And (val <= 3) Then
            sp(Pos) = "F4"
        End If
        m_NewParam = Join(sp, " ")

    End Sub

End Class
