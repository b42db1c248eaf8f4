''' <summary>
''' Keeps one parameter string per command and type number pair in an in-memory DataTable, and
''' reconciles such strings with a default form. CmdEntry writes through TblUpDate or AddTbl,
''' GetParam reads the stored string back, and AxisFormat uses ClsJobDefine definitions to align
''' "---" placeholders between two parameter strings. Exceptions in CmdEntry and GetParam are shown
''' in a message box and reported as False.
''' </summary>
Public Class ClsCmdMemory

    Public Enum Item
        CmdNo
        TypeNo
        Param
    End Enum

    Private m_CJobDef As ClsJobDefine
    ''' <summary>
    ''' Both definition fields are overwritten by every AxisFormat call and hold only the last
    ''' command looked up.
    ''' </summary>
    Private m_CmdInfo As ClsJobDefine.CMD_INFO      'Command定義情報
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)       'Data定義情報
    Private m_CDataInfo As New ClsDataInfo
    Private m_CmdMemTbl As DataTable
    ''' <summary>
    ''' Column names are listed in Item order; the constructor relies on each index equaling the
    ''' matching Item value.
    ''' </summary>
    Private m_ItemName As String() = {"CmdNo", "TypeNo", "Param"}

    Public Sub New()
        m_CJobDef = ClsJobDefine.Instance()
        m_CmdMemTbl = New DataTable
        m_CmdMemTbl.Clear()
        m_CmdMemTbl.Reset()


        ' CmdNo and TypeNo are Int32 columns so the Select filters compare numbers, while Param,
        ' added without a type, is a String column.
        For Cnt As Integer = 0 To m_ItemName.Length - 1
            If Cnt <> Item.Param Then
                m_CmdMemTbl.Columns.Add(m_ItemName(Cnt), Type.GetType("System.Int32"))
            Else
                m_CmdMemTbl.Columns.Add(m_ItemName(Cnt))
            End If
        Next
    End Sub

    '
    '   Command発行記録
    '
    Public Function CmdEntry(ByVal CmdNo As Integer, _
                             ByVal TypeNo As Integer, _
                             ByVal Param As String) As Boolean

        Dim UpDate As Boolean
        Try
            ' Updates the row if exactly one matches, otherwise appends one. Because a row is
            ' added only when none matched, each pair keeps at most one row while CmdEntry is the
            ' only writer. Returns True only for an update; a newly added row, like an exception,
            ' gives False.
            UpDate = TblUpDate(CmdNo, TypeNo, Param)
            If UpDate = True Then Return True
            AddTbl(CmdNo, TypeNo, Param)
        Catch ex As Exception
            Dim msg As String = ex.Message & vbCrLf

            Dim jcmm As New ClsJobEditCmm
            msg = msg & "(" & jcmm.GetExceptStr(ex.StackTrace) & ")"
            MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpDate = False
        End Try

        Return UpDate

    End Function

    '
    '   Command発行記録からの取出し
    '
    Public Function GetParam(ByVal CmdNo As Integer, _
                             ByVal TypeNo As Integer, _
                             ByRef Param As String) As Boolean

        Dim Ret As Boolean = True
        Try
            Dim SelRow() As DataRow
            Dim SelStr As String

            ' Builds a filter such as "[CmdNo]=5 and [TypeNo]=2"; the column's ToString yields its
            ' name.
            SelStr = "[" & m_CmdMemTbl.Columns(Item.CmdNo).ToString & "]=" & CmdNo.ToString & _
                     " and " & _
                     "[" & m_CmdMemTbl.Columns(Item.TypeNo).ToString & "]=" & TypeNo.ToString
            SelRow = m_CmdMemTbl.Select(SelStr)
            ' A missing row returns False without a message and leaves Param unchanged.
            If SelRow.Length <> 1 Then Return False

            Param = SelRow(0).Item(Item.Param)

        Catch ex As Exception
            Dim msg As String = ex.Message & vbCrLf

            Dim jcmm As New ClsJobEditCmm
            msg = msg & "(" & jcmm.GetExceptStr(ex.StackTrace) & ")"
            MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Ret = False
        End Try

        Return Ret
    End Function


    Private Function TblUpDate(ByVal CmdNo As Integer, _
                               ByVal TypeNo As Integer, _
                               ByVal Param As String) As Boolean

        Dim SelRow() As DataRow
        Dim SelStr As String

        SelStr = "[" & m_CmdMemTbl.Columns(Item.CmdNo).ToString & "]=" & CmdNo.ToString & _
                 " and " & _
                 "[" & m_CmdMemTbl.Columns(Item.TypeNo).ToString & "]=" & TypeNo.ToString
        SelRow = m_CmdMemTbl.Select(SelStr)
        ' Zero or several matches return False, which makes CmdEntry append a row.
        If SelRow.Length <> 1 Then Return False
        SelRow(0).Item(Item.Param) = Param

        Return True
    End Function
    Private Sub AddTbl(ByVal CmdNo As Integer, _
                       ByVal TypeNo As Integer, _
                       ByVal Param As String)

        Dim NewRow As DataRow

        NewRow = m_CmdMemTbl.NewRow
        NewRow(Item.CmdNo) = CmdNo
        NewRow(Item.TypeNo) = TypeNo
        NewRow(Item.Param) = Param
        m_CmdMemTbl.Rows.Add(NewRow)


    End Sub

    Public Function AxisFormat(ByVal CmdNo As Integer, _
                               ByVal TypeNo As Integer, _
                               ByVal OrgParam As String, _
                               ByVal DefParam As String) As String

        Dim Imp As New ClsJobEditCmm
        Dim Ret As Boolean


        ' Fills the class-level definition fields; if the lookup fails, the default string is
        ' returned unchanged.
        Ret = m_CJobDef.GetDefineSem(CmdNo, TypeNo, m_CmdInfo, m_DataInfo)
        If Ret = False Then
            Return DefParam
        End If

        Dim PrmString() As String
        Dim NewPrmString() As String
        Dim LoopCnt As Integer
        Dim Pos As Integer

        '　Split関数　入力された文字列を指定された区切り文字で分割する関数
        PrmString = Split(OrgParam, " ")
        NewPrmString = Split(DefParam, " ")

        ' GetItemPos maps each data definition to a token index, and a negative index means the
        ' definition has no token. A "---" in the default is copied into the original. A "---"
        ' only in the original becomes "(" plus FormatVal of the definition's Len and 0.0 plus
        ' ")".
        For LoopCnt = 0 To m_DataInfo.Count - 1
            Pos = m_CDataInfo.GetItemPos(LoopCnt, m_DataInfo)
            If Pos < 0 Then Continue For

            If NewPrmString(Pos).IndexOf("---") >= 0 Then
                PrmString(Pos) = NewPrmString(Pos)
            Else
                If PrmString(Pos).IndexOf("---") >= 0 Then
                    Dim val As String = Imp.FormatVal(m_DataInfo(LoopCnt).Len, 0.0)
                    PrmString(Pos) = "(" & val & ")"
                End If
            End If
        Next


        ' The tokens are rejoined with single spaces, so the result has as many tokens as
        ' OrgParam.
        Return Join(PrmString, " ")
    End Function

End Class
