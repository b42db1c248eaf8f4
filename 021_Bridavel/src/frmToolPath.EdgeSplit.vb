' Swaps ListBox rows together with parallel lists, splits the selected Line or Arc edge into two
' edges at a point chosen with TrackBar1, and shows or hides the weld-line window based on the
' comma-separated fields in an edge's EntityData. The first key in m_EdgeSelKeyList is the current
' edge for splitting and display. Edges are looked up, created and removed through
' frmView.Instance, which also holds the per-edge point and vector lists the split reads. The rest
' scans model blocks for weld lines or matching tags, caches entity lookups, builds a rotary-axis
' letter string from block references, and reduces circle-like edges to the half arc nearest a
' clicked point.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class frmToolPath
    Inherits Form

    ''' <summary>
    ''' 先頭固定要素（headerCount）を除外したリストの要素を入れ替える。
    '''  - lb.SelectionMode が None 以外の時は、選択状態を維持。
    ''' </summary>
    ''' <param name="lb">対象ListBox</param>
    ''' <param name="indexA">入れ替え対象A（ListBox index）</param>
    ''' <param name="indexB">入れ替え対象B（ListBox index）</param>
    ''' <param name="headerCount">先頭固定要素数</param>
    ''' <param name="listsWithHeader">headerを含むリスト（同期させたい）</param>
    ''' <param name="listsWithoutHeader">headerを含まないリスト（同期させたい/ListBox index - headerCount ベース）</param>
    Sub SwapItemsInListBox(lb As ListBox, indexA As Integer, indexB As Integer, Optional headerCount As Integer = 1,
                           Optional listsWithHeader As IList() = Nothing,
                           Optional listsWithoutHeader As IList() = Nothing)

        ' --- Argument validation
        If lb Is Nothing Then Throw New ArgumentNullException("lb")
        ' A headerCount of zero means there is no fixed header, so both kinds of synchronized list
        ' must then match the ListBox length.
        If headerCount < 0 Then Throw New ArgumentOutOfRangeException("headerCount")
        If indexA < 0 OrElse indexA >= lb.Items.Count Then Throw New ArgumentOutOfRangeException("indexA")
        If indexB < 0 OrElse indexB >= lb.Items.Count Then Throw New ArgumentOutOfRangeException("indexB")
        ' Equal indices return before the header rule and the list length checks are applied.
        If indexA = indexB Then Exit Sub

        ' ヘッダー（先頭固定）はスワップ対象にしない
        If indexA < headerCount OrElse indexB < headerCount Then
            ' Because both indices must be at least headerCount, the inner indices computed next
            ' are never negative.
            Throw New InvalidOperationException("先頭固定要素はスワップできません。")
        End If

        ' Example: with headerCount 1, ListBox index 3 maps to inner index 2, the same row in a
        ' list that has no header entry.
        Dim innerA As Integer = indexA - headerCount
        Dim innerB As Integer = indexB - headerCount

        ' --- headerを含むリスト：要素数チェック（lb.Items.Count と揃っている前提）
        If listsWithHeader IsNot Nothing Then
            ' Every list is checked before any is changed, so a length mismatch throws without
            ' leaving some lists swapped and others not.
            For Each lst In listsWithHeader
                If lst Is Nothing Then Throw New ArgumentNullException("listsWithHeader 内に Nothing があります。")
                If lst.Count <> lb.Items.Count Then
                    Throw New InvalidOperationException("header付きリストの要素数が ListBox と一致していません。")
                End If
            Next
        End If

        ' --- headerを含まないリスト：要素数チェック（lb.Items.Count - headerCount と揃っている前提）
        If listsWithoutHeader IsNot Nothing Then
            For Each lst In listsWithoutHeader
                If lst Is Nothing Then Throw New ArgumentNullException("listsWithoutHeader 内に Nothing があります。")
                ' Example: a ListBox with 5 items and headerCount 1 needs each header-less list to
                ' hold exactly 4 items.
                If lst.Count <> lb.Items.Count - headerCount Then
                    Throw New InvalidOperationException("header無しリストの要素数が (ListBox - headerCount) と一致していません。")
                End If
            Next
        End If

        ' --- 選択状態退避（SelectionMode が None 以外の場合のみ）
        Dim trackSelection As Boolean = (lb.SelectionMode <> SelectionMode.None)
        Dim selAWas As Boolean = False
        Dim selBWas As Boolean = False

        ' Selection is read before the items move, so the stored flags can be reapplied to the
        ' swapped positions afterwards.
        If trackSelection Then
            selAWas = lb.GetSelected(indexA)
            selBWas = lb.GetSelected(indexB)
        End If

        ' BeginUpdate stops repainting during the swap, and the Finally block makes sure EndUpdate
        ' runs even if a list assignment throws.
        lb.BeginUpdate()
        Try
            ' --- リストのスワップ
            If listsWithHeader IsNot Nothing Then
                For Each lst In listsWithHeader
                    ' Header-including lists are swapped at the raw ListBox indices.
                    Dim tmp = lst(indexA)
                    lst(indexA) = lst(indexB)
                    lst(indexB) = tmp
                Next
            End If

            If listsWithoutHeader IsNot Nothing Then
                For Each lst In listsWithoutHeader
                    ' Header-less lists are swapped at the header-adjusted indices.
                    Dim tmp = lst(innerA)
                    lst(innerA) = lst(innerB)
                    lst(innerB) = tmp
                Next
            End If

            ' --- ListBoxの表示内容をスワップ（1回でOK）
            Dim tmpItem = lb.Items(indexA)
            ' The ListBox rows are swapped once, however many lists were synchronized.
            lb.Items(indexA) = lb.Items(indexB)
            lb.Items(indexB) = tmpItem

            ' --- 選択復元（SelectionMode が None 以外の場合のみ。完全入れ替え）
            If trackSelection Then
                ' The selection moves with the items: position A takes B's former state and
                ' position B takes A's.
                lb.SetSelected(indexA, selBWas)
                lb.SetSelected(indexB, selAWas)
            End If

        Finally
            lb.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' A split runs only when getSelEdgeIndices returns exactly one index; Nothing or a
    ''' multi-selection does nothing.
    ''' </summary>
    Private Sub _btn_Split_Click(sender As Object, e As EventArgs) Handles _btn_Split.Click
        Dim SelectedIndex() As Integer = getSelEdgeIndices()
        If SelectedIndex Is Nothing Then Exit Sub
        If SelectedIndex.Count <> 1 Then Exit Sub
        SplitEdgeMain()

    End Sub
    ''' <summary>
    ''' Splits the first selected edge by removing the original before inserting entity1 at
    ''' arrayIndex + 1 and entity2 at arrayIndex + 2; the split itself is done inline here rather
    ''' than through SplitEdgeSub.
    ''' </summary>
    Private Sub SplitEdge()

        ' Only the first selected key is split, even when several keys are selected.
        If m_EdgeSelKeyList Is Nothing Then Exit Sub
        If m_EdgeSelKeyList.Count = 0 Then Exit Sub

        Dim key As String = m_EdgeSelKeyList(0)

        ' 1) 対象エッジの実体を取得
        Dim ParentBlock As String = ""
        Dim TargetList As New List(Of Entity)
        ' If the edge cannot be found, the method returns before anything changes; the first
        ' returned entity is the source for both halves.
        If frmView.Instance.EdgeGetItems(key, False, ParentBlock, TargetList) = False Then Exit Sub
        Dim refEntity As Entity = TargetList(0) ' ★ 1)で取得したエンティティを基準にする（重要）

        ' 2) 分割点
        Dim arrayIndex As Integer, indexinArray As Integer
        ' Four slots filled by GetSelEdgePoint: p(0) is the split point and p(1) to p(3) are the
        ' vectors used by the frame correction.
        Dim p(3) As Object
        ' The slider value selects the point; arrayIndex also sets where the new edges are
        ' inserted.
        If GetSelEdgePoint(TrackBar1.Value, arrayIndex, indexinArray, p) = False Then Exit Sub

        ' 3) 2つに分割（両方とも refEntity をコピー元にする）
        Dim entity1 As Entity = Nothing
        Dim entity2 As Entity = Nothing

        If TypeOf refEntity Is Line Then
            Dim refLine As Line = DirectCast(refEntity, Line)

            Dim icurve1 As ICurve = Nothing
            Dim icurve2 As ICurve = Nothing
            ' A failed split leaves the model and selection untouched, because nothing has been
            ' removed yet.
            If refLine.SplitBy(p(0), icurve1, icurve2) = False Then Exit Sub

            entity1 = DirectCast(icurve1.Clone, Entity)
            entity2 = DirectCast(icurve2.Clone, Entity)

            ' EntityData を同一にする
            entity1.EntityData = refEntity.EntityData
            entity2.EntityData = refEntity.EntityData

        ElseIf TypeOf refEntity Is Arc Then
            Dim refArc As Arc = DirectCast(refEntity, Arc)

            Dim icurve1 As ICurve = Nothing
            Dim icurve2 As ICurve = Nothing
            If refArc.SplitBy(p(0), icurve1, icurve2) = False Then Exit Sub

            entity1 = DirectCast(icurve1.Clone, Entity)
            entity2 = DirectCast(icurve2.Clone, Entity)

            entity1.EntityData = refEntity.EntityData
            entity2.EntityData = refEntity.EntityData

            ''frame情報を修正
            entity2.EntityData = FixFrameWhenSplit(entity2.EntityData, p)
        End If

        ' 4) 元エッジ削除
        RemoveEdgeMain(key)
        ' The original key is removed from the model, the list box, the current selection and the
        ' previous selection.
        RemoveItemFromListBox(key)
        RemoveSelKey(key)
        RemovePreviousKey(key)

        ' 5) 分割で新エッジ追加
        '   entity1 追加
        frmView.Instance.EdgeCreate(ParentBlock, entity1, False, arrayIndex + 1)
        Dim key1 As String = frmView.Instance.EdgeGetKey(entity1)

        ' Each new edge becomes the only selected key after the current selection is copied to the
        ' previous one, so at the end key2 is selected and key1 is in the previous selection.
        CopySelKeyToPrevious()
        ClearAndAddSelKey(key1)

        '   entity2 追加
        frmView.Instance.EdgeCreate(ParentBlock, entity2, False, arrayIndex + 2)
        Dim key2 As String = frmView.Instance.EdgeGetKey(entity2)

        CopySelKeyToPrevious()
        ClearAndAddSelKey(key2)

        ' 6) 色反映＆情報表示
        ReflectEdgeColorToEntity()
        DispWeldInfo()
        DispEdgeInfoToForm()
    End Sub
    ''' <summary>
    ''' Splits the first selected edge like SplitEdge, but uses SplitEdgeSub and inserts both halves
    ''' before the original is removed.
    ''' </summary>
    Private Sub SplitEdgeMain()

        If m_EdgeSelKeyList Is Nothing Then Exit Sub
        If m_EdgeSelKeyList.Count = 0 Then Exit Sub

        Dim key As String = m_EdgeSelKeyList(0)

        ' 1) 対象エッジの実体を取得
        Dim ParentBlock As String = ""
        Dim TargetList As New List(Of Entity)
        If frmView.Instance.EdgeGetItems(key, False, ParentBlock, TargetList) = False Then Exit Sub
        Dim refEntity As Entity = TargetList(0)

        ' 2) 分割点
        Dim arrayIndex As Integer, indexinArray As Integer
        Dim p(3) As Object
        If GetSelEdgePoint(TrackBar1.Value, arrayIndex, indexinArray, p) = False Then Exit Sub

        ' 3) 分割
        Dim entity1 As Entity = Nothing
        Dim entity2 As Entity = Nothing

        ' SplitEdgeSub returns False for an unsupported type or a failed split, and in that case
        ' nothing has been created or removed.
        If SplitEdgeSub(refEntity, p, entity1, entity2) = False Then Exit Sub

        ' 追加は entity2 → entity1 の順（同じ位置に挿入）
        frmView.Instance.EdgeCreate(ParentBlock, entity2, False, arrayIndex + 1)
        Dim key2 As String = frmView.Instance.EdgeGetKey(entity2)
        CopySelKeyToPrevious()
        ClearAndAddSelKey(key2)

        ' After this step only key1 is selected, and the previous selection holds key2.
        frmView.Instance.EdgeCreate(ParentBlock, entity1, False, arrayIndex + 1)
        Dim key1 As String = frmView.Instance.EdgeGetKey(entity1)
        CopySelKeyToPrevious()
        ClearAndAddSelKey(key1)

        ' 4) 元エッジ削除
        RemoveEdgeMain(key)
        RemoveItemFromListBox(key)
        RemoveSelKey(key)
        RemovePreviousKey(key)

        ' 色反映＆情報表示
        ReflectEdgeColorToEntity()
        DispWeldInfo()
        DispEdgeInfoToForm()

    End Sub

    ''' <summary>
    ''' Returns True only when a Line or Arc is split; first and second follow the order SplitBy
    ''' returns, both carry the source's EntityData, and second gets the frame correction when the
    ''' source is an arc.
    ''' </summary>
    Private Function SplitEdgeSub(refICurve As Entity, p() As Object, ByRef first As Entity, ByRef second As Entity) As Boolean
        If TypeOf refICurve Is Line Then
            Dim refLine As Line = DirectCast(refICurve, Line)

            Dim icurve1 As ICurve = Nothing
            Dim icurve2 As ICurve = Nothing
            If refLine.SplitBy(p(0), icurve1, icurve2) = False Then Return False

            first = DirectCast(icurve1.Clone, Entity)
            second = DirectCast(icurve2.Clone, Entity)

            first.EntityData = refICurve.EntityData
            second.EntityData = refICurve.EntityData
        ElseIf TypeOf refICurve Is Arc Then
            Dim refArc As Arc = DirectCast(refICurve, Arc)

            Dim icurve1 As ICurve = Nothing
            Dim icurve2 As ICurve = Nothing
            If refArc.SplitBy(p(0), icurve1, icurve2) = False Then Return False

            first = DirectCast(icurve1.Clone, Entity)
            second = DirectCast(icurve2.Clone, Entity)

            first.EntityData = refICurve.EntityData
            second.EntityData = refICurve.EntityData

            ''frame情報を修正
            second.EntityData = FixFrameWhenSplit(second.EntityData, p)
        Else
            ' Any other entity type is not split, and the ByRef outputs keep the values the caller
            ' passed in.
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Maps the slider position to an array index and an index within that array, then reads the
    ''' same position from the four parallel lists in frmView.
    ''' </summary>
    Private Function GetSelEdgePoint(TrackVal As Integer, ByRef arrayIndex As Integer, ByRef indexInArray As Integer,
                                     ByRef p() As Object) As Boolean
        If GetLineIndexUnderTrackBar(TrackBar1.Value, arrayIndex, indexInArray) = True Then
            ' p must have at least four slots; the callers declare it with upper bound 3.
            p(0) = frmView.Instance.m_EdgeList(arrayIndex)(indexInArray)
            p(1) = frmView.Instance.m_V1List(arrayIndex)(indexInArray)
            p(2) = frmView.Instance.m_V2List(arrayIndex)(indexInArray)
            p(3) = frmView.Instance.m_V3List(arrayIndex)(indexInArray)
            Return True
        End If
        ' When no line is found under the slider, p is left unchanged.
        Return False
    End Function
    ''' <summary>
    ''' Shows frmWeldLine for the first selected edge when its EntityData has more comma fields than
    ''' enEnty has members, and hides it otherwise.
    ''' </summary>
    Sub DispWeldInfo()
        Dim ParentBlock As String = ""
        Dim TargetList As New List(Of Entity)
        If m_EdgeSelKeyList Is Nothing Then Exit Sub
        If m_EdgeSelKeyList.Count = 0 Then Exit Sub

        Dim key As String = m_EdgeSelKeyList(0)

        If frmView.Instance.EdgeGetItems(key, False, ParentBlock, TargetList) Then

            ' Example: if enEnty has 20 members, EntityData with 21 or more fields counts as
            ' carrying weld information.
            Dim AllThing() As String = TargetList(0).EntityData.ToString.Split(",")
            Dim EnumCount As Integer = System.Enum.GetValues(GetType(enEnty)).Length
            If AllThing.Length > EnumCount Then

                ' The window is shown with this form as owner only if it is hidden; its data is
                ' then set, reflectWeldInfo runs, and the window is redrawn.
                If frmWeldLine.Instance.Visible = False Then frmWeldLine.Instance.Show(Me)
                ' データのセット
                frmWeldLine.Instance.EntityStr = TargetList(0).EntityData.ToString
                ' 水平フレームの情報をデータに反映する
                frmWeldLine.Instance.reflectWeldInfo()
                frmWeldLine.Instance.Refresh()
            Else
                ' An edge without the extra fields hides the window if it is visible.
                If frmWeldLine.Instance.Visible = True Then frmWeldLine.Instance.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same display logic as DispWeldInfo, but for the list box row being scrolled to, and with
    ''' True passed to EdgeGetItems.
    ''' </summary>
    Sub DispWeldInfoWhenScroll(index As Integer)
        Dim ParentBlock As String = ""
        Dim TargetList As New List(Of Entity)
        ' The list box entry at index + 1 is used, skipping one row at the top; index 0 reads item
        ' 1.
        If frmView.Instance.EdgeGetItems(_ListBox_Edge.Items(index + 1), True, ParentBlock, TargetList) Then
            Dim AllThing() As String = TargetList(0).EntityData.ToString.Split(",")
            Dim EnumCount As Integer = System.Enum.GetValues(GetType(enEnty)).Length
            If AllThing.Length > EnumCount Then

                If frmWeldLine.Instance.Visible = False Then frmWeldLine.Instance.Show(Me)
                ' データのセット
                frmWeldLine.Instance.EntityStr = TargetList(0).EntityData.ToString
                ' 水平フレームの情報をデータに反映する
                frmWeldLine.Instance.reflectWeldInfo()
                frmWeldLine.Instance.Refresh()
            Else
                If frmWeldLine.Instance.Visible = True Then frmWeldLine.Instance.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds an orthonormal frame from the tangent in v(1) and the vector in v(3), then writes
    ''' it into the position and vector fields of the comma-separated data; any exception returns
    ''' the input string unchanged.
    ''' </summary>
    Private Function FixFrameWhenSplit(EntityData As String, ByRef v() As Object) As String
        Dim fixstring As String
        Try
            ' The slots are typed Object, so these normalize calls are resolved at run time; a
            ' Nothing slot or a member that cannot be found throws and falls to the Catch.
            v(1).normalize()
            v(2).normalize()
            v(3).normalize()

            Dim F1, F2 As Vector3D
            Dim F3 As Vector3D = v(3) '既存の妥当なベクトル

            ' F2 = F3 × v(1) is perpendicular to both vectors, and F1 = F2 × F3 completes the set.
            ' Example: F3 (0,0,1) and v(1) (1,0,0) give F2 (0,1,0) and F1 (1,0,0).
            F2 = Vector3D.Cross(F3, v(1))
            F2.Normalize()
            F1 = Vector3D.Cross(F2, F3)
            F1.Normalize()
            F2.Normalize()
            F3.Normalize()

            ' Only the posX/Y/Z fields (set to F1) and the vecX/Y/Z fields (set to F2) are
            ' replaced, and all other fields are kept; if the string has too few fields, the index
            ' throws and the original is returned.
            Dim buf() As String = EntityData.ToString.Split(",")
            buf(enEnty.posX) = F1.X
            buf(enEnty.posY) = F1.Y
            buf(enEnty.posZ) = F1.Z
            buf(enEnty.vecX) = F2.X
            buf(enEnty.vecY) = F2.Y
            buf(enEnty.vecZ) = F2.Z

            fixstring = String.Join(",", buf)
        Catch ex As Exception
            fixstring = EntityData
        End Try
        Return fixstring
    End Function
    ''' <summary>
    ''' Walks every block in the model and appends each Line or Arc whose kind field equals
    ''' enKind.weldLine, and whose layer passes the test below, to two parallel lists holding the
    ''' entity and its block. The lists are appended to, not cleared, and the result is True if
    ''' anything was added.
    ''' </summary>
    Function SearchWeldLine(ByRef FindWeldLines As List(Of Entity), ByRef ParentBlockList As List(Of Block)) As Boolean
        Dim WeldLineExist As Boolean = False
        Dim cou As Integer = 0
        For Each b As Block In frmView.Instance.Model1.Blocks
            cou += 1
            ' Progress is proportional to blocks visited. Example: with 4 blocks and Maximum 100,
            ' the bar reads 25, 50, 75 and 100.
            frmProgress.Instance.ProgressBar1.Value = (cou * frmProgress.Instance.ProgressBar1.Maximum) / frmView.Instance.Model1.Blocks.Count
            frmProgress.Instance.Refresh()

            For Each ent As Entity In b.Entities
                If TypeOf ent Is Line OrElse TypeOf ent Is Arc Then
                    If String.IsNullOrEmpty(ent.EntityData) = False Then
                        If ent.EntityData.ToString.Contains(",") Then
                            Dim AllThing() As String = ent.EntityData.ToString.Split(",")
                            Dim LayerNo As Integer
                            ' If the layer field does not parse, LayerNo stays 0, which passes the
                            ' layer test.
                            Integer.TryParse(AllThing(enEnty.layer), LayerNo)

                            ' Layer 0 is always accepted; layer n is accepted when m_Layer(n - 1)
                            ' is True, so m_Layer is zero-based for layer 1.
                            If LayerNo = 0 OrElse frmView.Instance.m_Layer(LayerNo - 1) = True Then
                                ' 溶接線
                                If CDbl(AllThing(enEnty.kind)) = enKind.weldLine Then
                                    FindWeldLines.Add(ent)
                                    ParentBlockList.Add(b)
                                    WeldLineExist = True
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        Return WeldLineExist
    End Function
    ''' <summary>
    ''' Returns True when any entity in the named block has comma-separated EntityData whose Tag
    ''' field equals key.
    ''' </summary>
    Function ExistSameEntity(ParentBlock As String, key As String) As Boolean
        For Each ent As Entity In frmView.Instance.Model1.Blocks(ParentBlock).Entities
            If String.IsNullOrEmpty(ent.EntityData) = False Then
                If ent.EntityData.ToString.Contains(",") Then
                    Dim AllThing() As String = ent.EntityData.ToString.Split(",")
                    If AllThing(enEnty.Tag) = key Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Like ExistSameEntity, but the matching entity must also have kind enKind.TempEdgeHige.
    ''' </summary>
    Function ExistSameHige(ParentBlock As String, key As String) As Boolean
        For Each ent As Entity In frmView.Instance.Model1.Blocks(ParentBlock).Entities
            If String.IsNullOrEmpty(ent.EntityData) = False Then
                If ent.EntityData.ToString.Contains(",") Then
                    Dim AllThing() As String = ent.EntityData.ToString.Split(",")
                    ' And evaluates both sides, so the kind field is parsed for every entity, not
                    ' only the ones whose key matches.
                    If AllThing(enEnty.Tag) = key And CDbl(AllThing(enEnty.kind)) = enKind.TempEdgeHige Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' True when nothing is selected or the only selected key is "All".
    ''' </summary>
    Private Function IsTargetPathNothing() As Boolean
        If m_EdgeSelKeyList Is Nothing OrElse m_EdgeSelKeyList.Count = 0 Then
            ' The first branch has already handled an empty list, so index 0 exists here even
            ' though And evaluates both sides.
            Return True
        ElseIf (m_EdgeSelKeyList.Count = 1) And (m_EdgeSelKeyList(0) = "All") Then '' Ｈ２７＿０８＿１８追加
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' キャッシュ付きのエンティティ取得関数
    ''' </summary>
    ''' <param name="key">キー文字列</param>
    ''' <param name="parentBlock">親ブロック名（ByRef）</param>
    ''' <returns>取得したエンティティのリスト（取得できない場合は空リスト）</returns>
    Private Function GetEntitiesByKeyCached(key As String, ByRef parentBlock As String) As List(Of Entity)
        ' キャッシュ無効時は毎回新規に取得
        If m_UseColorCache = False Then
            ' With the cache off, a fresh list is returned even when the lookup fails, in which
            ' case it is empty.
            Dim ent As New List(Of Entity)
            frmView.Instance.EdgeGetItems(key, True, parentBlock, ent)
            Return ent
        End If

        ' A cache hit returns the stored list instance itself, so a caller that changes it also
        ' changes the cache; parentBlock is not assigned on this path.
        If m_ColorKeyCache.ContainsKey(key) Then
            ' キャッシュヒット時
            ' 既存の List を返す（コピーは作らない）
            Return m_ColorKeyCache(key)
        End If
        ' frmView から取得
        Dim ent2 As New List(Of Entity)
        ' Only successful lookups are cached, so a key that fails is looked up again on the next
        ' call.
        If frmView.Instance.EdgeGetItems(key, True, parentBlock, ent2) Then
            ' キャッシュ保存
            m_ColorKeyCache(key) = ent2
            Return ent2
        End If
        ' 取得できなければ空リストを返す
        Return New List(Of Entity)
    End Function

    ''' <summary>
    ''' Collects distinct rotary axis codes 10 to 15 from block references whose name starts with
    ''' "1_" and whose kind field is 1. For each code it adds the code, its vector and its center
    ''' point to three parallel lists, which are cleared first, and it returns the codes as letters.
    ''' </summary>
    Private Function GetToolPathAxisConfig(ByRef axis_list As List(Of Integer), ByRef Rotvec_list As List(Of Vector3D), ByRef Rotcenter_list As List(Of Point3D)) As String
        axis_list.Clear()
        Rotvec_list.Clear()
        Rotcenter_list.Clear()

        Dim bl As New List(Of BlockReference)
        Dim i As Integer
        For i = 0 To frmView.Instance.m_BlockRef_list.Count - 1
            Dim br As BlockReference = frmView.Instance.m_BlockRef_list(i)
            Dim AllThing() As String = br.BlockName.Split("_")
            If AllThing(0) = "1" Then
                AllThing = br.EntityData.Split(",")
                If CDbl(AllThing(enEnty.kind)) = 1 Then '基本図形のとき
                    If AllThing(enEnty.axis) = "10" OrElse
                    AllThing(enEnty.axis) = "11" OrElse
                    AllThing(enEnty.axis) = "12" OrElse
                    AllThing(enEnty.axis) = "13" OrElse
                    AllThing(enEnty.axis) = "14" OrElse
                    AllThing(enEnty.axis) = "15" Then
                        Dim V As New Vector3D(0, 0, 0)
                        Dim P As New Point3D(0, 0, 0)
                        P.X = Double.Parse(AllThing(enEnty.posX))
                        P.Y = Double.Parse(AllThing(enEnty.posY))
                        P.Z = Double.Parse(AllThing(enEnty.posZ))
                        V.X = Double.Parse(AllThing(enEnty.vecX))
                        V.Y = Double.Parse(AllThing(enEnty.vecY))
                        V.Z = Double.Parse(AllThing(enEnty.vecZ))

                        Dim t As Integer = Integer.Parse(AllThing(enEnty.axis))
                        ' Only the first reference for each axis code is kept, which keeps the
                        ' three lists and bl aligned by index.
                        If axis_list.IndexOf(t) = -1 Then
                            axis_list.Add(t)
                            Rotvec_list.Add(V)
                            Rotcenter_list.Add(P)
                            bl.Add(br)
                        End If
                    End If
                End If
            End If
        Next
        ' With exactly two axes, if the names GetParent returns for the first reference include
        ' the second's block name, the entries are swapped so the parent's axis comes first.
        ' Example: codes 11 then 13, with the first nested under the second, become 13 then 11,
        ' returned as "JV".
        If axis_list.Count = 2 Then '回転軸2軸時以外は考慮しない
            Dim parentai As List(Of String) = UserUtility.GetParent(frmView.Instance.Model1.Blocks, bl(0))
            Dim parentbi As List(Of String) = UserUtility.GetParent(frmView.Instance.Model1.Blocks, bl(1))
            If parentai.Contains(bl(1).BlockName) = True Then
                Dim u As Integer = axis_list(0)
                axis_list(0) = axis_list(1)
                axis_list(1) = u
                Dim V As Vector3D
                V = Rotvec_list(0)
                Rotvec_list(0) = Rotvec_list(1)
                Rotvec_list(1) = V

                Dim P1 As Point3D
                P1 = Rotcenter_list(0)
                Rotcenter_list(0) = Rotcenter_list(1)
                Rotcenter_list(1) = P1
            End If
        End If
        ' Codes 10 to 15 map to U, V, W, J, K and L in list order; the result is empty when no
        ' axis was found.
        Dim ans As String = ""
        For Each n As Integer In axis_list
            Select Case n
                Case 10
                    ans = ans & "U"
                Case 11
                    ans = ans & "V"
                Case 12
                    ans = ans & "W"
                Case 13
                    ans = ans & "J"
                Case 14
                    ans = ans & "K"
                Case 15
                    ans = ans & "L"
            End Select
        Next
        Return ans
    End Function
    ''' <summary>
    ''' Replaces a circle-like curve with the half arc nearest the mouse point, giving it the
    ''' original EntityData; Nothing, non-curves, other curves and a failed selection return the
    ''' input unchanged.
    ''' </summary>
    Public Shared Function NormalizeToolPathCircleEdge(edge As Entity, mouse3DP As Point3D) As Entity
        If edge Is Nothing Then
            Return edge
        End If

        Dim baseCurve As ICurve = TryCast(edge, ICurve)
        If baseCurve Is Nothing Then
            Return edge
        End If

        If IsToolPathCircleLike(baseCurve) = False Then
            Return edge
        End If

        Dim selectedArc As Arc = SelectClickedHalfArc(edge, mouse3DP)
        If selectedArc Is Nothing Then
            Return edge
        End If

        selectedArc.EntityData = edge.EntityData

        Return selectedArc
    End Function

    ''' <summary>
    ''' Returns True for a Circle, a closed Arc, or an Arc whose start and end lie within 0.001
    ''' while its start and mid point do not.
    ''' </summary>
    Private Shared Function IsToolPathCircleLike(curve As ICurve) As Boolean
        If curve Is Nothing Then
            Return False
        End If

        If TypeOf curve Is Arc Then
            Dim arcCurve As Arc = DirectCast(curve, Arc)

            If arcCurve.IsClosed Then
                Return True
            End If

            ' An arc also counts as circle-like when its start and end points lie within 0.001 of
            ' each other while its mid point does not.
            If IsSameToolPathPoint(arcCurve.StartPoint, arcCurve.EndPoint, 0.001) AndAlso Not IsSameToolPathPoint(arcCurve.StartPoint, arcCurve.MidPoint, 0.001) Then
                Return True
            End If

            Return False
        End If

        If TypeOf curve Is Circle Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Among the arcs ConvertToTwoCircles returns, picks the one with the smallest
    ''' GetCurveDistanceFromMouse value, or returns Nothing when there are no arcs.
    ''' </summary>
    Private Shared Function SelectClickedHalfArc(circleEnt As Entity, mouse3DP As Point3D) As Arc
        If circleEnt Is Nothing OrElse mouse3DP Is Nothing Then Return Nothing

        Dim arcs() As Arc = ConvertToTwoCircles(circleEnt, mouse3DP)
        If arcs Is Nothing OrElse arcs.Length = 0 Then Return Nothing

        Dim best As Arc = Nothing
        Dim bestDist As Double = Double.MaxValue

        For Each arc1 As Arc In arcs
            Dim d As Double = GetCurveDistanceFromMouse(arc1, mouse3DP)
            ' The strict comparison keeps the first of two equal distances, and a NaN distance is
            ' never chosen.
            If d < bestDist Then
                best = arc1
                bestDist = d
            End If
        Next

        Return best
    End Function
End Class
