''' <summary>
''' Extracts register-point numbers from a space-separated parameter line, keeping RegPoint and
''' GetIndex as parallel lists with one entry per DataInfo item of type "UN_RP". For each such item,
''' the last colon-separated part of its Limit must hold at least three comma-separated fields, and
''' the last field names another DataInfo item. That item's token, mapped through its pull-down
''' table (row 0 matched, row 1 returned, raw token kept if nothing matches), must parse to 2. If it
''' does, the item's own token is stored with its index; otherwise both lists get -1. Any exception
''' shows a message box and returns False, leaving the entries added so far.
''' </summary>
Public Class ClsRegPoint

    Private Const POINT_KIND = 2
    Private m_CJobDef As ClsJobDefine
    Private m_RegPoint As List(Of Integer)
    Private m_Index As List(Of Integer)

    Public ReadOnly Property RegPoint As List(Of Integer)
        Get
            Return m_RegPoint
        End Get
    End Property

    Public ReadOnly Property GetIndex As List(Of Integer)
        Get
            Return m_Index
        End Get
    End Property


    Public Sub New()
        m_RegPoint = New List(Of Integer)
        m_Index = New List(Of Integer)
        m_CJobDef = ClsJobDefine.Instance
    End Sub

    Public Function SetRegPoint(Param As String, DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Boolean
        Dim Jdg As Boolean
        Dim Iobj As Integer
        Dim Sobj As Integer

        m_RegPoint.Clear()
        m_Index.Clear()

        Dim Strs() As String = Split(Param, " ")
        Dim CDataInfo As New ClsDataInfo

        Try
            For ii As Integer = 0 To DataInfo.Count - 1
                If DataInfo(ii).Dtype <> "UN_RP" Then
                    Continue For
                End If
                Jdg = SetJudge(ii, Strs, DataInfo)

                If Jdg = False Then
                    m_RegPoint.Add(-1)
                    m_Index.Add(-1)
                    Continue For
                End If

                Iobj = CDataInfo.GetItemPos(ii, DataInfo)
                Sobj = Integer.Parse(Strs(Iobj))
                m_RegPoint.Add(Sobj)
                m_Index.Add(ii)
            Next

        Catch ex As Exception
            Dim mst As String = ex.Message + ControlChars.NewLine

            Dim CJobWrn As New ClsJobEditCmm
            mst = mst + "(" + CJobWrn.GetExceptStr(ex.StackTrace) + ")"

            MessageBox.Show(mst, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    Private Function SetJudge(Pos As Integer, Param() As String, DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Boolean
        Dim Judg() As String = Split(DataInfo(Pos).Limit, ":")
        Dim Wk() As String = Split(Judg(Judg.Length - 1), ",")
        Dim Element As Integer
        Dim EleVal As String
        Dim CDataInfo As ClsDataInfo
        Dim Iobj As Integer
        Dim SVal As Integer

        If Wk.Length < 3 Then
            Dim mst As String = ClsResource.Instance.GetString("CJ_RegPoint_01")
            Throw New Exception(mst)
        End If

        Element = Integer.Parse(Wk(Wk.Length - 1))
        EleVal = ""

        CDataInfo = New ClsDataInfo
        Iobj = CDataInfo.GetItemPos(Element, DataInfo)
        If Iobj < 0 Then
            Dim mst As String = ClsResource.Instance.GetString("CJ_RegPoint_02")
            Throw New Exception(mst)
        End If

        If String.IsNullOrEmpty(DataInfo(Element).PullDown) Then
            EleVal = Param(Iobj)
        Else
            EleVal = PullDownChg(Param(Iobj), DataInfo(Element).PullDown)
        End If

        SVal = Integer.Parse(EleVal)

        If SVal <> POINT_KIND Then Return False
        Return True

    End Function

    Private Function PullDownChg(Val As String, Pule As String) As String
        Dim Sem(,) As String = Nothing
        Dim Res As String = ""
        Dim Values As String = Val
        Dim ii As Integer
        m_CJobDef.GetPullDownSem(Pule, Sem)
        Dim Elm As Integer = Sem.GetLength(1)

        For ii = 0 To Elm - 1
            If Sem(0, ii) = Val Then Res = Sem(1, ii)
        Next
        If String.IsNullOrEmpty(Res) Then Res = Values
        Return Res
    End Function

End Class
