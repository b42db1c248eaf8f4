''' <summary>
''' Applies one weld-condition rule (WeldData) to a command's space-separated parameter string.
''' WeldCond first checks that the command and type codes match the rule's selection and runs the
''' weaving mode check for ON/OFF rules. It then loads the item definitions, checks the first rule
''' item's current value against Range, and rewrites the flagged items. The definitions and the new
''' string stay in fields between these steps, and a new value outside an item's Max/Min throws
''' instead of returning.
''' </summary>
Public Class ClsWeldCond

    ''' <summary>
    ''' Name, SetFlg, Val, Max and Min are parallel arrays indexed by rule item; Range(0) and
    ''' Range(1) are the inclusive lower and upper bounds used by ChkRange.
    ''' </summary>
    Public Structure WeldData

        Public Cond As Integer      '0:指令作成 1:動作禁止
        Public Range() As Double    '許容範囲
        Public AbsType As Integer   '0:相対 1:絶対 (項目数(Name)以上の要素数)
        Public SelType As Integer   '0:動作禁止 1:指令作成 2:ON 3:OFF 4:パターン付加
        Public SetFlg() As Boolean  '[項目数]
        Public Val() As Double      '値
        Public Name() As String     '設定項目名称
        Public Max() As Double
        Public Min() As Double
    End Structure

    Private m_JobDefine As ClsJobDefine

    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

    Private m_WeldData As WeldData
    Private m_Param As String
    ''' <summary>
    ''' Rewritten parameter string. It is set only when DataProc runs, so after an early return
    ''' GetParam still holds the previous result.
    ''' </summary>
    Private m_NewParam As String

    Private m_CmdName As String = ""
    Private m_TypeName As String = ""

    Public ReadOnly Property GetParam() As String
        Get
            Return m_NewParam
        End Get
    End Property

    Public ReadOnly Property GetCmdName() As String
        Get
            Return m_CmdName
        End Get
    End Property

    Public ReadOnly Property GetTypeName() As String
        Get
            Return m_TypeName
        End Get
    End Property

    ''' <summary>
    ''' Returns 1 when the string was changed and -1 when no definition exists for the selected
    ''' codes. It returns 0 when the rule does not apply, when the mode or range check fails, or
    ''' when the rewrite leaves the text unchanged.
    ''' </summary>
    Public Function WeldCond(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal WeldData As WeldData, ByVal Param As String) As Integer

        m_JobDefine = ClsJobDefine.Instance

        Dim ChkFlg As Integer
        Dim Ret As Boolean


        ChkFlg = 0

        m_WeldData = WeldData
        m_Param = Param

        Dim WeldingCmd As Integer
        Dim WeldingTyp As Integer

        WeldingCmd = 0
        WeldingTyp = 0

        ' SelType picks the targeted codes: 1 gives &H32/&H1, 2 or 3 give &H32/&H2, and 4 gives
        ' &H33 with type 0.
        Select Case m_WeldData.SelType
            Case 1  '指令作成
                WeldingCmd = &H32
                WeldingTyp = &H1
            Case 2, 3 'ウィービングON/OFF
                WeldingCmd = &H32
                WeldingTyp = &H2
            Case 4  'パターン付加
                WeldingCmd = &H33
        End Select

        If CmdNo = WeldingCmd And TypeNo = WeldingTyp Then
            ChkFlg = 1
        End If

        If ChkFlg = 0 Then
            Return ChkFlg
        End If

        'ウィービングON/OFF　のSlope/End有無の確認
        If m_WeldData.SelType = 2 Or m_WeldData.SelType = 3 Then
            ' ChkSlope loads its own definition into the shared fields, which is why the
            ' definition is loaded again below before use.
            Ret = ChkSlope(m_WeldData.SelType)

            If Ret = False Then
                Return 0
            End If
        End If

        'データ定義情報取得
        Ret = m_JobDefine.GetDefineSem(CByte(WeldingCmd), CByte(WeldingTyp), m_CmdInfo, m_DataInfo)

        If Ret = False Then
            Return -1
        End If

        m_CmdName = m_CmdInfo.CmdName
        m_TypeName = m_CmdInfo.TypeName

        'Rng内（0:min,1:max）

        Ret = ChkRange()

        If Ret = False Then
            Return 0
        End If

        DataProc()

        If m_Param = m_NewParam Then
            Return 0
        End If

        Return 1

    End Function

    'ウィービングON/OFFのSlope/End有無の確認
    Private Function ChkSlope(ByVal SelType As Integer) As Boolean

        ' Finds the item named by resource CJ_WeldCond_01 in the &H32/&H2 definition and takes the
        ' parameter token at its position. It compares that token with resource CJ_WeldCond_02:
        ' SelType 2 needs a match, and any other SelType needs a mismatch.
        Dim Ret As Boolean
        Dim Name As String
        Dim RtnData As String
        Dim CDataInfo As New ClsDataInfo
        Dim Index As Integer
        Dim ParPos As Integer
        Dim Time() As String

        Ret = m_JobDefine.GetDefineSem(&H32, &H2, m_CmdInfo, m_DataInfo)

        If Ret = False Then
            Return Ret
        End If

        Name = ClsResource.Instance.GetString("CJ_WeldCond_01")
        RtnData = ClsResource.Instance.GetString("CJ_WeldCond_02")

        Index = m_DataInfo.FindIndex(Function(n) n.Name = Name)    '項目名からデータ項目Noを得る(全体)

        If Index < 0 Then
            Return False
        End If

        'データ項目Noからパラメータ位置を得る
        ParPos = CDataInfo.GetItemPos(Index, m_DataInfo)

        If ParPos < 0 Then
            Return False
        End If

        Time = Split(m_Param, " ")

        'tm[i]が何モードか
        Dim TmMod As String

        TmMod = Time(ParPos)

        Ret = False

        If SelType = 2 Then
            If TmMod = RtnData Then
                Ret = True
            End If
        Else
            If TmMod <> RtnData Then
                Ret = True
            End If
        End If

        Return Ret

    End Function

    Private Function ChkRange() As Boolean

        ' Rules with Cond 1 skip this check, and only Name(0) is tested. With Range {100, 200}, a
        ' current value of 150 passes, while 250 fails and makes WeldCond return 0.
        Dim ChgIndex As Integer
        Dim ParPos As Integer

        Dim ChgData As Double
        Dim CDataInfo As New ClsDataInfo
        Dim Data() As String

        If m_WeldData.Cond = 1 Then
            Return True
        End If

        Data = Split(m_Param, " ")

        '設定項目が属する項目Noを得る
        Dim WkName As String

        WkName = m_WeldData.Name(0)

        ChgIndex = m_DataInfo.FindIndex(Function(n) n.Name = WkName)    '項目名からデータ項目Noを得る(全体)
        If ChgIndex < 0 Then
            Return False
        End If

        'データ項目Noからパラメータ位置を得る
        ParPos = CDataInfo.GetItemPos(ChgIndex, m_DataInfo)

        If ParPos < 0 Then
            Return False
        End If

        '該当のパラメータ値を取得
        ChgData = Double.Parse(Data(ParPos))

        If ChgData >= m_WeldData.Range(0) And ChgData <= m_WeldData.Range(1) Then
            Return True
        End If

        Return False

    End Function

    Private Sub DataProc()

        ' Starts m_NewParam from the original string, so a flagged item whose name or position is
        ' not found stops the loop and discards every edit. AbsType 1 writes Val(i) directly;
        ' otherwise Val(i) is added, so a current value of 120 plus 10 gives 130. Items whose
        ' SetFlg is False keep their tokens.
        Dim Index As Integer
        Dim Pos As Integer
        Dim Val As Double
        Dim Str As String
        Dim CDataInfo As New ClsDataInfo
        Dim Data() As String
        Dim JobCmmon As New ClsJobEditCmm

        Data = Split(m_Param, " ")

        m_NewParam = m_Param

        For i As Integer = 0 To m_WeldData.Name.Length - 1

            If m_WeldData.SetFlg(i) = True Then

                Dim WkName As String

                WkName = m_WeldData.Name(i)

                Index = m_DataInfo.FindIndex(Function(n) n.Name = WkName)    '項目名からデータ項目Noを得る(全体)

                If Index < 0 Then
                    Exit Sub
                End If

                'データ項目Noからパラメータ位置を得る
                Pos = CDataInfo.GetItemPos(Index, m_DataInfo)

                If Pos < 0 Then
                    Exit Sub
                End If

                If m_WeldData.AbsType = 1 Then
                    Val = m_WeldData.Val(i)
                Else

                    'データを得る
                    Val = Double.Parse(Data(Pos))

                    '相対値加算
                    Val = Val + m_WeldData.Val(i)

                End If

                Call ChkMaxMin(Val, i)

                '整数化
                Str = JobCmmon.FormatVal(m_DataInfo(Index).Len, Val)

                ' The value formatted by the item's Len replaces the token in place, so token
                ' order and count are kept when the string is rejoined.
                Data(Pos) = Str

            End If

        Next

        m_NewParam = String.Join(" ", Data)

    End Sub

    ''' <summary>
    ''' Both bounds are inclusive, and the message is prefixed with the command and type names so it
    ''' shows which command failed.
    ''' </summary>
    Private Sub ChkMaxMin(ByVal Data As Double, ByVal Pos As Integer)

        If Data > m_WeldData.Max(Pos) Or Data < m_WeldData.Min(Pos) Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("CJ_WeldCond_03")
            'パラメータが範囲外です
            ErrMsg = m_CmdName & ":" & m_TypeName & vbCrLf & ErrMsg

            Throw New Exception(ErrMsg)
        End If

    End Sub

End Class
