' Helpers over a job's DATA_INFO list that treat each "UN_CN" entry as the start of a group. They
' test for and count groups, shift the Pos of later groups, find a group's start and length,
' collect "UN_P" indices and map an entry to its grid slot. SetDataPosition changes entries in
' place; the others only read the list.
Option Strict On
Option Explicit On

Public Class ClsDataInfo

    ''' <summary>
    ''' Returns -1 when the entry at Index has no DisData. Otherwise, leading entries with empty
    ''' DisName and DisData are skipped. From the first non-empty field on, every entry takes two
    ''' slots (name and data) even if one of them is empty. Example: entry 0 is empty, entry 1 has
    ''' data only and entry 2 has both, so Index 2 gives 1 + 2 - 1 = 2.
    ''' </summary>
    Public Function GetItemPos(ByVal Index As Integer, ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Integer

        Dim Position As Integer = 0
        Dim Ffg As Boolean = True

        If String.IsNullOrEmpty(DataInfo(Index).DisData) Then Return -1

        For i As Integer = 0 To Index
            If Not String.IsNullOrEmpty(DataInfo(i).DisName) Then Ffg = False
            If Not Ffg Then Position += 1
            If Not String.IsNullOrEmpty(DataInfo(i).DisData) Then Ffg = False
            If Not Ffg Then Position += 1
        Next

        Return Position - 1

    End Function

    Public Function MultiPosChk(ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Boolean

        ' The first and last "UN_CN" index differ only when there are at least two such entries;
        ' with none, both are -1 and the result is False.
        Dim Indexf As Integer = DataInfo.FindIndex(Function(n) n.Dtype = "UN_CN")
        Dim Indexl As Integer = DataInfo.FindLastIndex(Function(n) n.Dtype = "UN_CN")

        Dim Ffg As Boolean = False
        If Indexf <> Indexl Then Ffg = True

        Return Ffg

    End Function


    ''' <summary> マルチ動作有りデータのポイントアドレスを変更 </summary>
    ''' <param name="PosDataSize"> 動作データの大きさ </param>
    Public Sub SetDataPosition(ByVal PosDataSize As Integer, ByRef DataInfo As List(Of ClsJobDefine.DATA_INFO))

        Dim Cnt As Integer = 0
        Dim DtypeList() As String = New String() {"UN_CN", "UB_SP", "N_X", "N_Y", "N_Z", "N_A", _
                                                  "N_B", "N_C", "N_R", "N_S", "N_T", "N_U", _
                                                  "N_V", "N_W", "N_J", "N_K", "N_L"}

        Dim Start, Diff, Index As Integer

        ' Entries whose Dtype is not in DtypeList are skipped, and the first group is left as it
        ' is. For the n-th "UN_CN" group (n ≥ 2), every listed entry moves by PosDataSize × (n-1),
        ' and Start cancels out for members. Example: with PosDataSize 40, a third-group marker at
        ' Pos 10 and an axis at 14 become 90 and 94.
        For i As Integer = 0 To DataInfo.Count - 1
            Index = Array.IndexOf(DtypeList, DataInfo.Item(i).Dtype)
            If Index < 0 Then Continue For

            If Index = 0 Then Cnt += 1
            If Cnt = 1 Then Continue For

            If Index = 0 Then
                Start = DataInfo.Item(i).Pos
                ' The entry is copied out, changed and written back to the list item.
                Dim WorkData As ClsJobDefine.DATA_INFO = DataInfo.Item(i)
                WorkData.Pos = Start + PosDataSize * (Cnt - 1)
                DataInfo.Item(i) = WorkData
            Else
                Dim WorkData As ClsJobDefine.DATA_INFO = DataInfo.Item(i)
                WorkData.Pos = Start + PosDataSize * (Cnt - 1) + DataInfo.Item(i).Pos - Start
                DataInfo.Item(i) = WorkData
            End If

        Next

    End Sub

    Public Function MultiPosCount(ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO)) As Integer

        Dim Cnt As Integer = 0

        For i As Integer = 0 To DataInfo.Count - 1
            If DataInfo.Item(i).Dtype = "UN_CN" Then Cnt += 1
        Next

        Return Cnt

    End Function

    Public Function GetPointIndex(ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO), ByRef Point() As Integer) As Integer

        Dim Cnt As Integer = 0

        For i As Integer = 0 To DataInfo.Count - 1
            If DataInfo.Item(i).Dtype = "UN_P" Then
                ' Point grows by one per match; with no "UN_P" entry it is left as passed and 0 is
                ' returned.
                ReDim Preserve Point(Cnt)
                Point(Cnt) = i
                Cnt += 1
            End If
        Next

        Return Cnt

    End Function

    Public Function GetGroupPos(ByVal DataInfo As List(Of ClsJobDefine.DATA_INFO), ByVal GroupNo As Integer, ByRef Start As Integer) As Integer

        Dim ObjCnt As Integer = 0
        Dim i As Integer

        ' Start ends at the GroupNo-th "UN_CN" (1-based), and the result is the number of entries
        ' up to the next marker or the list end. Example with markers at 0, 5 and 9 in 12 entries:
        ' GroupNo 2 gives Start 5 and 4, and GroupNo 3 gives Start 9 and 3. With GroupNo 0, Start
        ' is not assigned.
        For i = 0 To DataInfo.Count - 1
            If DataInfo.Item(i).Dtype = "UN_CN" Then
                If ObjCnt = GroupNo Then Exit For
                Start = i
                ObjCnt += 1
            End If
        Next

        Return i - Start

    End Function

End Class
