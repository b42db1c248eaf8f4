''' <summary>
''' Keeps an undo and redo history of DataGridView row operations, grouped by a version counter.
''' SetHistory stamps each entry with the current version, and VerUpdate moves to a new version and
''' drops the entries from that version onward. Undo calls SetUndo and then GetUndoData repeatedly,
''' reading the current version's entries from last to first, before VerUnDo steps the version back.
''' Redo calls VerReDo, then SetRedo and GetRedoData, reading forward. SavedVer records the version
''' last marked as saved.
''' </summary>
Public Class ClsStepHist
    Enum KIND
        DELETE
        INSERT
        CHANGE
    End Enum
    Structure ST_HIST
        Dim Ver As Integer  'Ver
        Dim Row As Integer
        Dim DgvRow As DataGridViewRow
        Dim EditDgvRow As DataGridViewRow
        Dim Ope As Integer
    End Structure

#Region "変数"
    Private m_HistList As List(Of ST_HIST) = New List(Of ST_HIST)
    ''' <summary>
    ''' Read cursor shared by GetUndoData and GetRedoData. SetUndo or SetRedo places it, and each
    ''' successful read moves it one step.
    ''' </summary>
    Private m_Index As Integer = 0
    Private m_Ver As Integer = 0
    Public Property SavedVer As Integer = 0

#End Region

#Region "バージョン関連"
    Public ReadOnly Property GetVer As Integer
        Get
            Return m_Ver
        End Get
    End Property

    '-----------------------------------------------
    'Ver更新
    Public Sub VerUpdate()
        m_Ver += 1
        ' If the version was saved at 3 and undone to 1, the next edit makes the version 2, which
        ' is at most 3. The saved version is set to -1 so IsSaved cannot match a later version 3
        ' with different content.
        If m_Ver <= SavedVer Then
            SavedVer = -1
        End If

        Dim I As Integer = 0
        I = m_HistList.FindIndex(Function(n As ST_HIST) n.Ver = m_Ver)
        If I < 0 Then Exit Sub
        For J As Integer = m_HistList.Count - 1 To I Step -1
            m_HistList.RemoveAt(J)
        Next
    End Sub

    '-----------------------------------------------
    'UnDo
    Public Sub VerUnDo()
        m_Ver -= 1
        If m_Ver < 0 Then
            m_Ver = 0
        End If
    End Sub

#End Region

#Region "ヒストリー"
    '-----------------------------------
    'データセット
    Public Sub SetHistory(Row As Integer, DgvRow As DataGridViewRow, Ope As Integer, Optional EditDvgRow As DataGridViewRow = Nothing)
        Dim ST As ST_HIST
        ST.Ver = m_Ver
        ST.Row = Row
        ST.DgvRow = DgvRow
        ST.EditDgvRow = EditDvgRow
        ST.Ope = Ope

        m_HistList.Add(ST)
    End Sub

    '--------------------------------------------------------------------
    'UnDoセット
    Public Function SetUndo() As Boolean
        ' Starts at the version's last entry so its operations are reversed in the opposite order.
        m_Index = m_HistList.FindLastIndex(Function(n As ST_HIST) n.Ver = m_Ver)
        If m_Index < 0 Then Return False

        Return True
    End Function

    '---------------------------------------------------------------
    'UnDoデータセット
    Public Function GetUndoData(ByRef Row As Integer, ByRef DgvRow As DataGridViewRow, ByRef Ope As Integer) As Boolean
        If m_Index < 0 Then Return False
        If m_Index >= m_HistList.Count Then Return False

        Try
            Dim ST As ST_HIST = m_HistList(m_Index)
            ' Ends the read once the cursor leaves the current version's group. The cursor
            ' reaching -1 is caught by the first guard instead.
            If ST.Ver <> m_Ver Then Return False
            Row = ST.Row
            DgvRow = ST.DgvRow
            Ope = ST.Ope

            m_Index -= 1
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    '--------------------------------------------------------------------
    '[Ctr]+[Y]　旧一行変更　時にインデックスをセット
    Public Function SetRedo() As Boolean
        m_Index = m_HistList.FindIndex(Function(n As ST_HIST) n.Ver = m_Ver)
        If m_Index < 0 Then Return False

        Return True
    End Function
    '-------------------------------------------------------------

    '[Ctr]+[Y]　保存データ有り判定
    Public Function CanReDo() As Boolean
        If m_HistList.Count = 0 Then Return False
        Dim Ver As Integer = m_HistList(m_HistList.Count - 1).Ver
        ' Redo is possible only when the newest entry's version is above the current version.
        If m_Ver >= Ver Then Return False

        Return True
    End Function

    '[Ctr]+[Y]　一行でもデータセットしたら Trueにする
    Public Function VerReDo() As Boolean
        If m_HistList.Count = 0 Then Return False

        m_Ver += 1
        Dim MaxVer As Integer = m_HistList(m_HistList.Count - 1).Ver
        ' With the newest version at 3 and the current version at 3, the version becomes 4, is
        ' capped back to 3, and False is returned.
        If m_Ver > MaxVer Then
            m_Ver = MaxVer
            Return False
        End If

        Return True
    End Function

    '---------------------------------------------------------------
    'ReDoデータセット
    Public Function GetRedoData(ByRef Row As Integer, ByRef DgvRow As DataGridViewRow, ByRef Ope As Integer) As Boolean
        If m_Index < 0 Then Return False
        If m_Index >= m_HistList.Count Then Return False

        Try
            Dim ST As ST_HIST = m_HistList(m_Index)
            If ST.Ver <> m_Ver Then Return False
            Row = ST.Row
            ' Redo gives back EditDgvRow, while undo gives back DgvRow.
            DgvRow = ST.EditDgvRow
            Ope = ST.Ope

            m_Index += 1
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

#End Region

#Region "セーブ済み関連"
    Public Sub UpdateSavedVer()
        SavedVer = m_Ver
    End Sub
    '-----------------------------------------------
    'セーブ済み判定
    Public Function IsSaved() As Boolean
        ' A SavedVer of -1, set by VerUpdate, never equals the version, because the version stays
        ' at 0 or above.
        If m_Ver = SavedVer Then Return True

        Return False
    End Function


#End Region

End Class
