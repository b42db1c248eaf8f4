' Rewrites a command's space-separated parameter string so that its robot-position and spindle
' items hold the robot's current values. SetRbtPosition loads the command definition into
' m_DataInfo and rejects commands it will not edit with negative codes. It then reads the robot
' position once into m_RbtPosi and lets SetParaSP and SetRbtPosi overwrite tokens in a copy of the
' string. Both helpers rely on m_DataInfo and m_RbtPosi being set by that call. The rebuilt string
' and the command and type names are exposed through read-only properties.
Option Explicit On

Public Class ClsSetRbtPosi
    Private m_RbtNo As Integer
    Private m_RbtPosi As ClsRbtPosition
    Private m_CJobDef As ClsJobDefine
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    ''' <summary>
    ''' Updated only when SetRbtPosition gets past all its checks; after an earlier return it still
    ''' holds the previous call's result.
    ''' </summary>
    Private m_NewParam As String
    Private m_CmdName As String = ""
    Private m_TypeName As String = ""

    Property RbtNo() As Integer
        Get
            Return m_RbtNo
        End Get
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property

    ''' <summary>
    ''' parameter strings    
    ''' </summary>
    ReadOnly Property GetParam() As String
        Get
            Return m_NewParam
        End Get
    End Property

    ''' <summary>
    ''' Get Command Name
    ''' </summary>
    ReadOnly Property GetCmdName() As String
        Get
            Return m_CmdName
        End Get
    End Property


    ''' <summary>
    ''' Get Type Name
    ''' </summary>
    ReadOnly Property GetTypeName() As String
        Get
            Return m_TypeName
        End Get
    End Property


    ''' <summary>
    ''' Set Robot position
    ''' </summary>
    ''' <param name="Param">Robot Parameter(SP P1 P2 P9 P11)</param>
    ''' <returns>1     : Parameters has been changed
    '''          0     : No Change
    ''' -1     : Error occurred
    ''' -2     : Multi Point is set
    ''' -3     : spcl only command
    ''' -4     : not CP command
    ''' </returns>
    Function SetRbtPosition(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String) As Integer

        Dim RegPos As ClsRegPoint
        Dim RegList As List(Of Integer)
        Dim Ret As Boolean
        Dim ParamVal() As String
        Dim NewParam() As String
        Dim i As Integer
        Dim dataInfo As ClsDataInfo
        Dim PntCnt As Integer
        Dim PosCnt As Integer
        Dim PntPosi() As Integer = Nothing

        m_CJobDef = ClsJobDefine.Instance

        Ret = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
        If Ret = False Then Return -1
        ' Names are stored before any rejection, so GetCmdName and GetTypeName are filled for
        ' every code except -1.
        m_CmdName = m_CmdInfo.CmdName
        m_TypeName = m_CmdInfo.TypeName

        dataInfo = New ClsDataInfo

        If CmdNo = SEARCH_SHIFT Then Return -3 'SPCL only command

        'PointData Position
        PosCnt = dataInfo.GetPointIndex(m_DataInfo, PntPosi)
        ' More than two point items, or any RegPoint entry above 0 below, means the command uses
        ' several points and is refused with -2.
        If PosCnt > 2 Then Return -2

        'Regist point Reg
        RegPos = New ClsRegPoint
        RegList = New List(Of Integer)
        Ret = RegPos.SetRegPoint(Param, m_DataInfo)
        RegList = RegPos.RegPoint
        For i = 0 To RegList.Count - 1
            If RegList(i) > 0 Then Return -2
        Next
        ' With exactly one point item, only POINT_NO commands may be edited.
        If PosCnt = 1 Then
            If Not CmdNo = POINT_NO Then Return -4
        End If

        'RBS Check
        PntCnt = m_DataInfo.FindIndex(Function(ByVal n As ClsJobDefine.DATA_INFO) _
                                         n.Dtype = "UN_CN")
        ' A command without an UN_CN item has nothing to rewrite and reports no change.
        If PntCnt < 0 Then Return 0

        Ret = dataInfo.MultiPosChk(m_DataInfo)
        If Ret = True Then Return -2

        ParamVal = Split(Param, " ")
        ReDim NewParam(ParamVal.Length - 1)
        ' Tokens are edited in a copy so the result can be compared with the original Param.
        Array.Copy(ParamVal, NewParam, ParamVal.Length)

        'Get Robot Position
        m_RbtPosi = New ClsRbtPosition
        ' The robot position is read once here and shared by SetParaSP and every SetRbtPosi call.
        m_RbtPosi.GetRbtPosition(m_RbtNo)

        'Spindle Positin
        Call SetParaSP(NewParam)

        For i = 0 To m_DataInfo.Count - 1
            Call SetRbtPosi(i, NewParam)
        Next

        m_NewParam = String.Join(" ", NewParam)


        i = 0
        ' Returns 1 only when the joined text differs from the input.
        If Param <> m_NewParam Then i = 1

        Return i

    End Function

    ''' <summary>
    ''' Set Robot position
    ''' </summary>
    ''' <param name="Pos">Position</param>
    ''' <param name="Param">SP P1 P2 P9 P11</param>
    Private Sub SetRbtPosi(ByVal Pos As Integer, ByRef Param() As String)
        Dim RbtExtNo As Integer
        Dim DataPos As Integer
        Dim SrchStr As String
        Dim RbtsStr As String
        Dim cls As ClsRbtData
        Dim cls2 As ClsJobEditCmm
        Dim DtType As Integer = 0
        Dim dataInfo As ClsDataInfo

        cls = New ClsRbtData
        cls2 = New ClsJobEditCmm
        'Get Rbt Extent No
        dataInfo = New ClsDataInfo
        ' Items whose Dtype has no robot value index, or that do not appear in the string, are
        ' left alone.
        RbtExtNo = cls.GetRbtExtIndex(m_DataInfo(Pos).Dtype, DtType)
        If RbtExtNo < 0 Then Exit Sub

        DataPos = dataInfo.GetItemPos(Pos, m_DataInfo)
        If DataPos < 0 Then Exit Sub

        SrchStr = Param(DataPos)

        'Set RbtPosi
        RbtsStr = cls2.FormatVal(m_DataInfo(Pos).Len, m_RbtPosi(RbtExtNo))

        ' A token containing "---" is kept as it is. A token written in parentheses keeps them, so
        ' "(10.0)" becomes the new value wrapped in "(" and ")".
        If SrchStr.IndexOf("---") >= 0 Then
            '--- Data
            Exit Sub
        End If

        If SrchStr.IndexOf("(") >= 0 Then RbtsStr = "(" & RbtsStr & ")"

        Param(DataPos) = RbtsStr

    End Sub

    ''' <summary>
    ''' Set Spindle post
    ''' </summary>
    ''' <param name="Param">parameter string</param>
    Private Sub SetParaSP(ByRef Param() As String)

        Dim pos As Integer
        Dim DataPos As Integer
        Dim RbtsStr As String
        Dim ClsTo As ClsToText

        ClsTo = New ClsToText
        pos = m_DataInfo.FindIndex(Function(ByVal n As ClsJobDefine.DATA_INFO) _
                                  n.Dtype = "UB_SP")
        If pos < 0 Then Exit Sub
        Dim dataInfo As ClsDataInfo
        dataInfo = New ClsDataInfo
        DataPos = dataInfo.GetItemPos(pos, m_DataInfo)
        If DataPos < 0 Then Exit Sub

        'Set RbtPosi
        RbtsStr = Convert.ToString(m_RbtPosi.GetSp, 2)
        Param(DataPos) = ClsTo.DegitAlign(RbtsStr, m_DataInfo(pos).Len)

    End Sub


End Class
