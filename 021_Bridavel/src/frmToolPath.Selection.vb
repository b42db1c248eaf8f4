Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel


Partial Public Class frmToolPath
    Inherits System.Windows.Forms.Form

#Region "Events"


#End Region


#Region "Methods"
    ''' <summary>
    ''' Flip Edge And Connect
    ''' </summary>
    ''' ''' <remarks></remarks>
    Private Sub FlipEdgeAndConnect()


        Dim SelIndices() As Integer = getSelEdgeIndices()
        If SelIndices Is Nothing OrElse SelIndices.Count = 0 Then
            Exit Sub ' no edge is selected. so this sub is finished.
        End If

        'Reverse edge direction and connect each edge if the edge's head or tail is close to others edge's head or tail
        Dim DistDouble(3) As Double
        Dim bFlag As Boolean

        'check that at least two edges are selected
        If SelIndices.Count >= 2 Then
            'Compare each edge A with the next edge B
            For i = 0 To SelIndices.Count - 2 'i stands for A. Calculate the distance SelIndices(i)
                ' Each pair reads the arrays as they are now. Edge B may already have been
                ' reversed while it was paired as A's successor in the previous pass.
                Dim A1 As Point3D = frmView.Instance.m_EdgeList(SelIndices(i))(0) ' A1 is the start of A

                Dim A2 As Point3D = frmView.Instance.m_EdgeList(SelIndices(i))(frmView.Instance.m_EdgeList(SelIndices(i)).length - 1) 'A2 is the end of A
                Dim B1 As Point3D = frmView.Instance.m_EdgeList(SelIndices(i + 1))(0) ' B1 is the start of B
                Dim B2 As Point3D = frmView.Instance.m_EdgeList(SelIndices(i + 1))(frmView.Instance.m_EdgeList(SelIndices(i + 1)).length - 1) ' B2 is the end of B

                'Get the distances between the ends of A and the ends of B
                DistDouble(0) = devDept.Geometry.Point3D.Distance(A1, B1)
                DistDouble(1) = devDept.Geometry.Point3D.Distance(A1, B2)
                DistDouble(2) = devDept.Geometry.Point3D.Distance(A2, B1)
                DistDouble(3) = devDept.Geometry.Point3D.Distance(A2, B2)

                'Get the shortest distance between Edge A and Edge B
                ' When the previous pair was joined, edge A is already joined at its head, so only
                ' its end is compared and A is not reversed again.
                Dim Index As Integer = If(bFlag, 2, 0)
                bFlag = False
                ' Uses a strict "<", so on equal distances the lower slot wins. For example, A1-B1
                ' is preferred over A2-B1.
                Dim MinimumDistance As Double = DistDouble(Index)
                For j = Index + 1 To DistDouble.Length - 1
                    If DistDouble(j) < MinimumDistance Then
                        MinimumDistance = DistDouble(j)
                        Index = j
                    End If
                Next

                ' Pairs whose closest ends are more than 100 apart are left unflipped and treated
                ' as not joined.
                If MinimumDistance > 100 Then
                    Continue For 'The shortest distance(all of A1,A2,B1,B2) is bigger
                End If

                If Index = 0 Then ' A1 and B1 Connect (Close to the A head and B head)
                    'Flip and Connect(2 pcs)Yellow
                    Array.Reverse(frmView.Instance.m_EdgeList(SelIndices(i)))
                    ' The point, V1, V2 and V3 arrays of an edge must be reversed together, and so
                    ' must its interference positions. Otherwise the torch vectors and the colour
                    ' bar stop matching the points.
                    Array.Reverse(frmView.Instance.m_V1List(SelIndices(i)))
                    Array.Reverse(frmView.Instance.m_V2List(SelIndices(i)))
                    Array.Reverse(frmView.Instance.m_V3List(SelIndices(i)))
                    bFlag = True
                    ' m_ColResult is offset by one from the edge lists, because slot 0 holds the
                    ' overall result.
                    m_ColResult(SelIndices(i) + 1).InterferencePos.Reverse()
                ElseIf Index = 1 Then ' A1 and B2 Connect(Close to the A head and B end)
                    'Flip and Connect(2 pcs)Blue
                    Array.Reverse(frmView.Instance.m_EdgeList(SelIndices(i)))
                    Array.Reverse(frmView.Instance.m_EdgeList(SelIndices(i + 1)))
                    Array.Reverse(frmView.Instance.m_V1List(SelIndices(i)))
                    Array.Reverse(frmView.Instance.m_V1List(SelIndices(i + 1)))
                    Array.Reverse(frmView.Instance.m_V2List(SelIndices(i)))
                    Array.Reverse(frmView.Instance.m_V2List(SelIndices(i + 1)))
                    Array.Reverse(frmView.Instance.m_V3List(SelIndices(i)))
                    Array.Reverse(frmView.Instance.m_V3List(SelIndices(i + 1)))
                    bFlag = True
                    m_ColResult(SelIndices(i) + 1).InterferencePos.Reverse()
                    m_ColResult(SelIndices(i + 1) + 1).InterferencePos.Reverse()
                ElseIf Index = 2 Then ' A2 and B1 Connect(Close to the A end and B head)
                    'Not Flip and Connect(2 pcs)Red
                    bFlag = True
                ElseIf Index = 3 Then ' A2 and B2 Connect(Close to the A end and B end)
                    'Flip and Connect(2 pcs)White
                    Array.Reverse(frmView.Instance.m_EdgeList(SelIndices(i + 1)))
                    Array.Reverse(frmView.Instance.m_V1List(SelIndices(i + 1)))
                    Array.Reverse(frmView.Instance.m_V2List(SelIndices(i + 1)))
                    Array.Reverse(frmView.Instance.m_V3List(SelIndices(i + 1)))
                    bFlag = True
                    m_ColResult(SelIndices(i + 1) + 1).InterferencePos.Reverse()
                Else 'Not connect
                    bFlag = False
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Get The Line Which Is Under TrackBar
    ''' </summary>
    ''' ''' <param name="TrackVal"></param>
    ''' ''' <param name="arrayIndex"></param>
    ''' ''' <param name="indexInArray"></param>
    ''' <remarks></remarks>
    Private Function GetLineIndexUnderTrackBar(ByVal TrackVal As Integer, ByRef arrayIndex As Integer, ByRef indexInArray As Integer) As Boolean

        ' Get the selected lines array
        Dim SelIndices() As Integer = getSelEdgeIndices()
        If SelIndices Is Nothing OrElse SelIndices.Count = 0 Then
            Return False ' no edge is selected. so this sub is finished.
        End If

        ' Extract the index of the edge.
        Dim LengthList As New List(Of Integer)
        For Each k In SelIndices
            LengthList.Add(frmView.Instance.m_EdgeList(k).Length)
        Next

        ' Find the line under the trackbar
        LengthList.ToArray()
        If GetArrayPosition(LengthList.ToArray(), TrackVal, arrayIndex, indexInArray) Then
            ' Turns the position among the selected edges back into an index into m_EdgeList and
            ' the parallel lists.
            arrayIndex = SelIndices(arrayIndex)
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Get Array Position
    ''' </summary>
    ''' ''' <param name="lengths"></param>
    ''' ''' <param name="globalIndex"></param>
    ''' ''' <param name="arrayIndex"></param>
    ''' ''' <param name="indexInArray"></param>
    ''' <remarks></remarks>
    Private Function GetArrayPosition(ByVal lengths As Integer(),
                                        ByVal globalIndex As Integer,
                                        ByRef arrayIndex As Integer,
                                        ByRef indexInArray As Integer) As Boolean
        ' Finds which array a flat index falls in. For lengths {3, 5, 2}, index 4 gives arrayIndex
        ' 1 and indexInArray 1, while index 10 returns False. The ByRef outputs are only written
        ' on success.
        If globalIndex < 0 Then Return False

        Dim total As Integer = 0
        For i As Integer = 0 To lengths.Length - 1
            Dim nextTotal As Integer = total + lengths(i)

            If globalIndex < nextTotal Then
                arrayIndex = i
                indexInArray = globalIndex - total
                Return True
            End If
            total = nextTotal
        Next

        ' index is over total length
        Return False
    End Function
    ''' <summary>
    ''' Get The Index Of ListBox With The Key Value
    ''' </summary>
    ''' ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Function SelKeyToIndex(ByVal key As String) As Integer

        Dim i As Integer
        ' Skips item 0 and returns the edge index (position - 1) of the first item with this text,
        ' or -1 if none matches.
        For i = 1 To _ListBox_Edge.Items.Count - 1
            If _ListBox_Edge.Items(i).ToString = key Then
                Return i - 1
            End If
        Next i

        Return -1
    End Function
    ''' <summary>
    ''' Clear "m_EdgePreviousKeyList" And Copy "m_EdgeSelKeyList" To "m_EdgePreviousKeyList"
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CopySelKeyToPrevious()
        m_EdgePreviousKeyList.Clear()
        ' Copies the list, so later changes to the selection do not change the previous keys.
        m_EdgePreviousKeyList.AddRange(m_EdgeSelKeyList.ToArray())
    End Sub
    ''' <summary>
    ''' Clear m_EdgeSelKeyList And Add "Key"
    ''' </summary>
    ''' ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub ClearAndAddSelKey(ByVal key As String)
        m_EdgeSelKeyList.Clear()
        m_EdgeSelKeyList.Add(key)
    End Sub
    ''' <summary>
    ''' Add "m_EdgeSelKeyList" With Key Value
    ''' </summary>
    ''' ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub AddSelKey(ByVal key As String)
        ' Keys are unique in the selection list. Adding a key twice has no effect.
        If Not m_EdgeSelKeyList.Contains(key) Then
            m_EdgeSelKeyList.Add(key)
        End If
    End Sub
    ''' <summary>
    ''' Remove "m_EdgeSelKeyList" With Key Value
    ''' </summary>
    ''' ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub RemoveSelKey(ByVal key As String)
        If m_EdgeSelKeyList.Contains(key) Then
            m_EdgeSelKeyList.Remove(key)
        End If
    End Sub
    ''' <summary>
    ''' Remove "m_EdgePreviousKeyList" With Key Value
    ''' </summary>
    ''' ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub RemovePreviousKey(ByVal key As String)
        If m_EdgePreviousKeyList.Contains(key) Then
            m_EdgePreviousKeyList.Remove(key)
        End If
    End Sub
    ''' <summary>
    ''' List box item set selection
    ''' </summary>
    ''' ''' <param name="index"></param>
    ''' <remarks> If a message "the form is inputing" was shown, so every time when the form is opened, the part "_ListBox_Edge.SelectedIndexChanged" is coming twice</remarks>
    Public Sub SetSelectionOnListBoxItem(ByVal index As Integer)
        Try
            ' Selecting from code would otherwise raise SelectedIndexChanged and run the selection
            ' logic again.
            RemoveHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged  'Interrupt the procedure "_ListBox_Edge.SelectedIndexChanged" from running repeatedly
            _ListBox_Edge.SetSelected(index, True)
        Catch ex As Exception
        Finally
            AddHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged  'Resume the procedure "_ListBox_Edge.SelectedIndexChanged"
        End Try
    End Sub
    ''' <summary>
    ''' Remove the item from listbox(main screen)
    ''' </summary>
    ''' ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub RemoveItemFromListBox(ByVal key As String)
        Try
            RemoveHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged  'Interrupt the procedure "_ListBox_Edge.SelectedIndexChanged" from running repeatedly
            ' Adds 1 to turn the edge index back into a list-box position.
            Dim Index As Integer = SelKeyToIndex(key) + 1
            _ListBox_Edge.Items.RemoveAt(Index) ' Removing target
        Catch ex As Exception
        Finally
            AddHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged  'Resume the procedure "_ListBox_Edge.SelectedIndexChanged"
        End Try
    End Sub
    ''' <summary>
    ''' List box remove item
    ''' </summary>
    ''' ''' <param name="key"></param>
    ''' <remarks></remarks>
    ''' 
    Public Sub RemoveEdgeMain(ByVal key As String)

        ' Convert Key to index
        Dim Index As Integer = SelKeyToIndex(key) + 1
        ' SelKeyToIndex returned -1, so the key is not in the list.
        If Index = 0 Then Exit Sub

        ''Erase element in other collections
        frmView.Instance.m_EdgeList.RemoveAt(Index - 1)
        ' These lists are indexed by edge, so they all drop the same entry to stay parallel.
        frmView.Instance.m_V1List.RemoveAt(Index - 1)
        frmView.Instance.m_V2List.RemoveAt(Index - 1)
        frmView.Instance.m_V3List.RemoveAt(Index - 1)
        m_AngleList.RemoveAt(Index - 1)
        ' Removing an edge shifts the later indices, so cached entity lookups are discarded.
        m_ColorKeyCache.Clear()
        'if remove destination is same with currently selected one, Color key should be initialize
        If m_LastActiveKey = key Then m_LastActiveKey = ""
        ' Remove the edgeEntity from model1
        Dim tempKeyList As New List(Of String)
        tempKeyList.Add(key)
        Call RemoveEdgeEntity(tempKeyList)

        '===========================================================================================
        '''m_colResult Update
        '''Represent  the interference result(Min value of each index)
        m_ColResult.RemoveAt(Index)
        ' The edge's result was removed at list position Index. The overall result in slot 0 is
        ' then rebuilt from None: Incomplete wins and stops the scan, and otherwise the last
        ' Contact or NotReach found is kept.
        m_ColResult(0).interference = InterfereceType.None
        For i = 1 To m_ColResult.Count - 1
            If m_ColResult(i).interference = InterfereceType.Incomplete Then
                m_ColResult(0).interference = InterfereceType.Incomplete
                Exit For
            ElseIf m_ColResult(i).interference = InterfereceType.Contact Then
                m_ColResult(0).interference = InterfereceType.Contact
            ElseIf m_ColResult(i).interference = InterfereceType.NotReach Then
                m_ColResult(0).interference = InterfereceType.NotReach
            End If
        Next
        '===========================================================================================
    End Sub
    ''' <summary>
    ''' SetActiveColorOnOneEdgeInMultiEdges
    ''' </summary>
    Private Sub SetActiveColorOnOneEdgeInMultiEdges(ByVal Index As Integer)
        ' *SINGLE* item clicked
        Dim TabIndex As String = ""
        ' if the selected KeyList is not 0
        If m_EdgeSelKeyList Is Nothing OrElse m_EdgeSelKeyList.Count = 0 Then
            Exit Sub ' no edge is selected. so this sub is finished.
        End If

        Dim colEntities As List(Of Entity)
        Dim key As String = ""

        ' Selecting current index of listbox item
        If Index + 1 >= 0 AndAlso Index + 1 < _ListBox_Edge.Items.Count Then
            ' Index is an edge index, so the list-box item sits one position below it.
            key = _ListBox_Edge.Items(Index + 1).ToString 'KEY IS THE ITEM NAME
        End If
        If key = "" Then Exit Sub

        ' Restore the selection color of the previously active edge
        If m_LastActiveKey <> "" AndAlso m_LastActiveKey <> key Then
            ' The previous active edge goes back to the normal selection colour only if it is
            ' still selected. Otherwise its colour is left as is.
            If m_EdgeSelKeyList.Contains(m_LastActiveKey) Then
                colEntities = GetEntitiesByKeyCached(m_LastActiveKey, TabIndex)
                For Each einf In colEntities
                    einf.Color = Color.YellowGreen
                Next
            End If
        End If

        ' Highlight the active edge
        colEntities = GetEntitiesByKeyCached(key, TabIndex)

        For Each einf As Entity In colEntities
            einf.Color = Color.Yellow
        Next

        ' Updating LastActiveKey
        m_LastActiveKey = key
        frmView.Instance.Model1.Invalidate()
    End Sub
    ''' <summary>
    ''' Display the angle info to form
    ''' </summary>
    ''' ''' <param name="arrayIndex"></param>
    ''' <remarks></remarks>
    Private Sub DispAngleInfoToForm(ByVal arrayIndex As Integer)
        ' If an exception occurs, the remaining fields keep their old values. The Finally block
        ' still reattaches every handler.
        Try
            RemoveHandler _Numeric_PosiKatamuki.ValueChanged, AddressOf _Numeric_PosiKatamuki_ValueChanged
            RemoveHandler _Numeric_PosiJokashin.ValueChanged, AddressOf _Numeric_PosiJokashin_ValueChanged
            RemoveHandler _Numeric_Leg1.ValueChanged, AddressOf _Numeric_Leg1_ValueChanged
            RemoveHandler _Numeric_Leg2.ValueChanged, AddressOf _Numeric_Leg2_ValueChanged
            RemoveHandler _Numeric_TorchZenshinkaku.ValueChanged, AddressOf _Numeric_TorchZenshinkaku_ValueChanged
            RemoveHandler _Numeric_TorchKatamuki.ValueChanged, AddressOf _Numeric_TorchKatamuki_ValueChanged
            RemoveHandler _Numeric_SftX.ValueChanged, AddressOf _Numeric_Sft_ValueChanged
            RemoveHandler _Numeric_SftY.ValueChanged, AddressOf _Numeric_Sft_ValueChanged
            RemoveHandler _Numeric_SftZ.ValueChanged, AddressOf _Numeric_Sft_ValueChanged
            RemoveHandler numWireLength.ValueChanged, AddressOf numWireLength_ValueChanged
            RemoveHandler numWeaveWidth.ValueChanged, AddressOf numWeaveWidth_ValueChanged

            ' The change handlers are detached first, so loading the stored values does not write
            ' them back or trigger recalculation.
            _Numeric_PosiKatamuki.Value = m_AngleList(arrayIndex).PosiKatamuki
            _Numeric_PosiJokashin.Value = m_AngleList(arrayIndex).PosiJokashin
            _Numeric_Leg1.Value = m_AngleList(arrayIndex).Leg1
            _Numeric_Leg2.Value = m_AngleList(arrayIndex).Leg2
            _Numeric_TorchZenshinkaku.Value = m_AngleList(arrayIndex).TorchZenshinkaku
            _Numeric_TorchKatamuki.Value = m_AngleList(arrayIndex).TorchKatamuki
            _Numeric_SftX.Value = m_AngleList(arrayIndex).SftX
            _Numeric_SftY.Value = m_AngleList(arrayIndex).SftY
            _Numeric_SftZ.Value = m_AngleList(arrayIndex).SftZ
            numWireLength.Value = CDec(m_AngleList(arrayIndex).WireLength.ToString())
            numWeaveWidth.Value = CDec(m_AngleList(arrayIndex).WeaveWidth.ToString())

            ' Results are read at arrayIndex + 1, because slot 0 of m_ColResult is the overall
            ' result.
            lblUsedWireLengthValue.Text = m_ColResult(arrayIndex + 1).extension.ToString()
            lblUsedWeaveWidthValue.Text = m_ColResult(arrayIndex + 1).weaving.ToString()
            lblUsedTargetAngleValue.Text = m_ColResult(arrayIndex + 1).Katamuki.ToString()
            lblUsedForwardAngleValue.Text = m_ColResult(arrayIndex + 1).Zenshinkaku.ToString()

            txtUsedOffsetValueX.Text = m_ColResult(arrayIndex + 1).Offset.X.ToString()
            txtUsedOffsetValueY.Text = m_ColResult(arrayIndex + 1).Offset.Y.ToString()
            txtUsedOffsetValueZ.Text = m_ColResult(arrayIndex + 1).Offset.Z.ToString()
        Catch ex As Exception
        Finally
            AddHandler _Numeric_PosiKatamuki.ValueChanged, AddressOf _Numeric_PosiKatamuki_ValueChanged
            AddHandler _Numeric_PosiJokashin.ValueChanged, AddressOf _Numeric_PosiJokashin_ValueChanged
            AddHandler _Numeric_Leg1.ValueChanged, AddressOf _Numeric_Leg1_ValueChanged
            AddHandler _Numeric_Leg2.ValueChanged, AddressOf _Numeric_Leg2_ValueChanged
            AddHandler _Numeric_TorchZenshinkaku.ValueChanged, AddressOf _Numeric_TorchZenshinkaku_ValueChanged
            AddHandler _Numeric_TorchKatamuki.ValueChanged, AddressOf _Numeric_TorchKatamuki_ValueChanged
            AddHandler _Numeric_SftX.ValueChanged, AddressOf _Numeric_Sft_ValueChanged
            AddHandler _Numeric_SftY.ValueChanged, AddressOf _Numeric_Sft_ValueChanged
            AddHandler _Numeric_SftZ.ValueChanged, AddressOf _Numeric_Sft_ValueChanged
            AddHandler numWireLength.ValueChanged, AddressOf numWireLength_ValueChanged
            AddHandler numWeaveWidth.ValueChanged, AddressOf numWeaveWidth_ValueChanged
        End Try
    End Sub
    ''' <summary>
    ''' Get the Selected EdgeIndeces
    ''' </summary>
    ''' <remarks></remarks>
    Public Function getSelEdgeIndices() As Integer()
        ' Returns Nothing only when the key list is Nothing, and an empty array when nothing is
        ' selected. Indices come in list-box order, not click order, and that order sets how the
        ' edges are joined.
        If m_EdgeSelKeyList Is Nothing Then Return Nothing

        Dim indices As New List(Of Integer)()
        Dim i As Integer
        ' Item 0 of the list box is not an edge, so list position i is edge index i - 1.
        For i = 1 To _ListBox_Edge.Items.Count - 1
            If m_EdgeSelKeyList.Contains(_ListBox_Edge.Items(i).ToString) Then
                indices.Add(i - 1)
            End If
        Next i

        Return indices.ToArray
    End Function
    ''' <summary>
    ''' Get previous EdgeIndeces
    ''' </summary>
    ''' <remarks></remarks>
    Public Function getPreviousEdgeIndices() As Integer()
        If m_EdgePreviousKeyList Is Nothing Then Return Nothing

        Dim indices As New List(Of Integer)()
        Dim i As Integer
        For i = 1 To _ListBox_Edge.Items.Count - 1
            If m_EdgePreviousKeyList.Contains(_ListBox_Edge.Items(i).ToString) Then
                indices.Add(i - 1)
            End If
        Next i

        Return indices.ToArray
    End Function
    ''' <summary>
    ''' Listbox reflects the "m_EdgeSelKeyList"
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReflectSelectionOnListBox()

        Try

            'Stop to prevent the procedure "_ListBox_Edge.SelectedIndexChanged" from running
            RemoveHandler _ListBox_Edge.SelectedIndexChanged, AddressOf Instance._ListBox_Edge_SelectedIndexChanged
            ' BeginUpdate and EndUpdate group the many SetSelected calls into a single repaint.
            _ListBox_Edge.BeginUpdate()

            _ListBox_Edge.ClearSelected()
            Dim SelIndices() As Integer = getSelEdgeIndices()
            If SelIndices Is Nothing OrElse SelIndices.Count = 0 Then
                ' With no edge selected, item 0 is selected, so the list never shows an empty
                ' selection.
                _ListBox_Edge.SetSelected(0, True) 'zeroth element is on the table
                ' Exit Sub still runs the Finally block, which ends the update and reattaches the
                ' handler.
                Exit Sub ' no edge is selected. so this sub is finished.
            End If

            For Each SelIndex As Integer In SelIndices
                If SelIndex >= 0 AndAlso SelIndex < _ListBox_Edge.Items.Count Then
                    _ListBox_Edge.SetSelected(SelIndex + 1, True)
                End If
            Next

        Catch ex As Exception
        Finally
            _ListBox_Edge.EndUpdate() ' clear lagging
            _ListBox_Edge.Refresh()

            'Resume the procedure "_ListBox_Edge.SelectedIndexChanged"
            AddHandler _ListBox_Edge.SelectedIndexChanged, AddressOf Instance._ListBox_Edge_SelectedIndexChanged
        End Try
    End Sub
    ''' <summary>
    ''' Display Edge Information
    ''' </summary>
    ''' <remarks>List box select mode</remarks>
    Public Sub DispEdgeInfoToForm()

        Me.Cursor = Cursors.WaitCursor
        ' Cleared before the empty-selection check, so with nothing selected these lists stay
        ' empty.
        frmView.Instance.m_V1s.Clear()
        frmView.Instance.m_V2s.Clear()
        frmView.Instance.m_V3s.Clear()

        ' FOR TO LIST IN EACH EDGE
        Dim i, Index As Integer
        Dim SelIndices() As Integer = getSelEdgeIndices()
        If SelIndices Is Nothing OrElse SelIndices.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub ' no edge is selected. so this sub is finished.
        End If

        ' Updated on to the form infomation.
        Me.PositionerUISwitch(Me._RadioShita.Checked) ' check the selected variables inside the form. To set "mode" here, property on the "_RadioShita" should be checked.
        _btn_UVreverse.Enabled = True ' U, V modification
        _Numeric_TorchKatamuki.Visible = True
        _Numeric_TorchZenshinkaku.Visible = True
        ' When the number of selected Index is bigger than 1, "up" and "down" and "edge division (1 to 2)" shoud be disabled on the form.
        If SelIndices.Count <= 1 Then
            ' Up, down and split act on one edge only, so they are disabled when several edges are
            ' selected.
            _btn_Up.Enabled = True ' up point
            _btn_Down.Enabled = True ' down point
            _btn_Split.Enabled = True 'line split into two sections from the half of the line
        Else
            _btn_Up.Enabled = False ' up point
            _btn_Down.Enabled = False ' down point
            _btn_Split.Enabled = False
        End If

        ' Select the item(multi) from the ListBox1
        ReflectSelectionOnListBox() ' reflect the m_EdgeSelKeyList value on the list box

        ' Reverse edge direction and connect each other if close
        If SelIndices.Count >= 2 Then
            ' Flipping has to happen before the lists are joined below. Otherwise m_V1s..m_V3s and
            ' m_Edges would keep the old directions.
            FlipEdgeAndConnect()
        End If

        ' DONE. renew the edge information into the main structure type variable
        Dim CountRaw As Integer = 0

        'Create the V1List,V2List,V3List by the selected edge
        For Each Index In SelIndices
            ' Loops over the V1 count but copies points from m_EdgeList. Each edge's point and V1
            ' arrays must therefore have the same length.
            For i = 0 To frmView.Instance.m_V1List(Index).length - 1
                frmView.Instance.m_V1s.Add(frmView.Instance.m_V1List(Index)(i))
                frmView.Instance.m_V2s.Add(frmView.Instance.m_V2List(Index)(i))
                frmView.Instance.m_V3s.Add(frmView.Instance.m_V3List(Index)(i))
                CountRaw += 1
            Next

            'Set the interference point(used later)
            m_ColResult(Index + 1).PointNum = frmView.Instance.m_EdgeList(Index).length
        Next

        'Create the point array(CountRaw) and set the edge points
        Dim p() As Point3D = New Point3D((CountRaw - 1)) {}
        CountRaw = 0
        For Each Index In SelIndices
            For i = 0 To frmView.Instance.m_V1List(Index).length - 1
                p(CountRaw) = frmView.Instance.m_EdgeList(Index)(i)
                CountRaw += 1
            Next i
        Next
        ' m_Edges holds all selected edges' points as one path, in list order. The track bar
        ' covers that whole path.
        frmView.Instance.m_Edges = p

        'Setting the slider range
        TrackBar1.Minimum = 0
        TrackBar1.Maximum = frmView.Instance.m_Edges.Length - 1

        'Convert % data into number data (this procedure initializes the max range id of trackbar control)
        m_NumCountEventStop = True
        m_NumPercentEventStop = True
        Dim tmp As Double = _NumericUpDownPercent.Value / 100
        _NumericUpDownCount.Maximum = TrackBar1.Maximum
        TrackBar1.Value = Math.Round(TrackBar1.Maximum * tmp)
        _NumericUpDownCount.Value = TrackBar1.Value.ToString
        m_NumCountEventStop = False
        m_NumPercentEventStop = False

        'Snapping the projected image on the picturebox (the canvas of the tool)
        Dim b As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim BackColor As Color = SystemColors.ControlDark
        Dim colWidth, colIndex As Integer, idx As Integer
        Dim lastWidth As Integer

        colWidth = 0
        lastWidth = 0

        For Each SelIndex In SelIndices
            Index = SelIndex + 1
            For i = 0 To m_ColResult(Index).InterferencePos.Count - 1

                ' Set the point on the canvas
                If TrackBar1.Maximum <> 1 Then
                    ' Maps a global point index to a pixel column. With width 200 and Maximum 101,
                    ' point 50 lands on column 100. A Maximum of 1 is skipped, because the divisor
                    ' would be 0.
                    colIndex = PictureBox1.Width * (i + colWidth) / (CDbl(TrackBar1.Maximum) - 1)
                    Dim colIndexp1 As Integer = PictureBox1.Width * (i + colWidth + 1) / (CDbl(TrackBar1.Maximum) - 1)
                    If i = TrackBar1.Maximum - 1 Then
                        colIndex = PictureBox1.Width * (i + colWidth + 1) / (CDbl(TrackBar1.Maximum) - 1)
                        colIndexp1 = PictureBox1.Width * (i + colWidth) / (CDbl(TrackBar1.Maximum) - 1)
                    End If

                    ' The scale can reach or pass the bitmap width, so columns are clamped before
                    ' SetPixel.
                    If colIndex >= b.Width Then colIndex = b.Width - 1
                    If colIndex < 0 Then colIndex = 0
                    If colIndexp1 >= b.Width Then colIndexp1 = b.Width - 1
                    ' Only the lower half of the picture box is painted. The upper half keeps the
                    ' bitmap's default pixels.
                    For rowIndex = CInt(PictureBox1.Height / 2 - 1) To PictureBox1.Height - 1
                        For columnIndex = colIndex To colIndexp1
                            idx = i
                            ' Orange means out of reach, red means collision on the centre, right
                            ' or left, aqua means clear, and grey covers any other state.
                            Select Case m_ColResult(Index).InterferencePos.Item(idx) ' color switching on the point (canvas)
                                Case InterferecePosType.NotReach
                                    BackColor = Color.Orange
                                Case InterferecePosType.Center, InterferecePosType.Right, InterferecePosType.Left
                                    BackColor = Color.Red
                                Case InterferecePosType.None
                                    BackColor = Color.Aqua
                                Case Else
                                    BackColor = SystemColors.ControlDark
                            End Select
                            b.SetPixel(columnIndex, rowIndex, BackColor) 'Set a point in b( columnIndex,rowIndex)
                        Next
                    Next
                End If
                lastWidth = i + 1
            Next
            ' The next edge's points start after the columns of this edge, advanced by its point
            ' count.
            colWidth = colWidth + lastWidth
        Next

        ' showing the canvas image on to the form
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = b
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Maps a percentage of the edge under TrackVal to a global point index. For lengths {10, 20},
    ''' TrackVal 15 and percentage 0.5: the edge is the second one, sumBefore = 10, 10 + 0.5 * 20 =
    ''' 20, which is kept within 11..29, so 20 is returned with arrayIndex 1 and indexInArray 10.
    ''' </summary>
    Private Function FindHeadPoint(ByVal TrackVal As Integer,
                                   ByVal percentage As Double,
                                   ByRef arrayIndex As Integer,
                                   ByRef indexInArray As Integer) As Integer
        ' 1. check the number of selected index and its edge number
        Dim SelIndices() As Integer = getSelEdgeIndices()
        If SelIndices Is Nothing OrElse SelIndices.Count = 0 Then
            Return 0
        End If

        Dim LengthList As New List(Of Integer)

        'Add the line length of the selected index to LengthList
        For Each k In SelIndices
            LengthList.Add(frmView.Instance.m_EdgeList(k).Length)
        Next
        LengthList.ToArray()

        Dim sumBefore As Integer = 0
        Dim sumReal As Integer = 0

        'Get the index position between selected line and selected array of each line
        If GetArrayPosition(LengthList.ToArray(), TrackVal, arrayIndex, indexInArray) Then

            ' total number of line before the target number line(each edge)
            If arrayIndex >= 1 Then
                For i = 0 To arrayIndex - 1
                    sumBefore += LengthList(i)
                Next

            End If

            Dim LineHeadPoint As Integer = sumBefore
            Dim LineTailPoint As Integer = sumBefore + LengthList(arrayIndex)

            'Setting the head point
            sumReal = sumBefore + percentage * LengthList(arrayIndex)

            'Safe setting of head point
            Dim marginPoint As Integer = 1
            'Safely preventing go out of edge
            sumReal = Math.Max(sumReal, LineHeadPoint + marginPoint)
            ' The head point stays one point inside the edge at both ends, so a percentage of 0 or
            ' 1 never lands on the first point or on the next edge's first point.
            sumReal = Math.Min(sumReal, LineTailPoint - marginPoint)

            Dim HeadPoint As Integer = sumReal
            'Getting the array position of head point
            If GetArrayPosition(LengthList.ToArray(), HeadPoint, arrayIndex, indexInArray) Then
                Return HeadPoint
            Else
                ' index is over total length
            End If

        Else
            ' Returns 0 when nothing is selected or TrackVal is beyond the total point count.
            ' Callers cannot tell this apart from a real head point 0.
            Return 0

        End If

    End Function
#End Region

#Region "UpDown_Button"

    Private Sub _btn_UpDown_Click(sender As System.Object, e As System.EventArgs) Handles _btn_Up.Click, _btn_Down.Click
        Dim UpDownDirection As Integer = 1

        Dim SelIndices() As Integer = getSelEdgeIndices()
        ' Moving is only possible with exactly one edge selected.
        If SelIndices Is Nothing OrElse SelIndices.Count <> 1 Then Exit Sub

        ' Change the value(index) on the array from 0 to 1 
        Dim UpDownIndex1 As Integer = SelIndices(0) + UpDownDirection
        Dim UpDownIndex As Integer
        Dim UpDownIndex2 As Integer

        ' In case "up" is clicked
        If sender Is _btn_Up Then
            ' UpDownIndex is the list-box position of the selected edge. Moving up into position 0
            ' is refused, because that item is not an edge.
            UpDownIndex = UpDownIndex1
            UpDownIndex2 = UpDownIndex - 1
            If UpDownIndex2 = 0 Then Exit Sub

            ' In case "down" is clicked
        ElseIf sender Is _btn_Down Then
            UpDownIndex = UpDownIndex1
            UpDownIndex2 = UpDownIndex + 1
            If UpDownIndex = 0 Then Exit Sub
        End If

        ' PROCESSING DONE. renew the information into the main structure type variable.
        Try
            RemoveHandler _ListBox_Edge.SelectedIndexChanged, AddressOf Instance._ListBox_Edge_SelectedIndexChanged  'Interrupt the procedure "_ListBox_Edge.SelectedIndexChanged" from running repeatedly

            ' m_ColResult uses list-box positions, with the overall result at 0. The other lists
            ' are edge-indexed, so the two kinds are passed in separate groups.
            SwapItemsInListBox(_ListBox_Edge, UpDownIndex, UpDownIndex2, UpDownDirection, _
                                        New System.Collections.IList() {m_ColResult}, _
                                        New System.Collections.IList() {frmView.Instance.m_EdgeList, _
                                                                  frmView.Instance.m_V1List, _
                                                                  frmView.Instance.m_V2List, _
                                                                  frmView.Instance.m_V3List, _
                                                                  m_AngleList}
                                        )
        Catch ex As Exception
        Finally
            AddHandler _ListBox_Edge.SelectedIndexChanged, AddressOf Instance._ListBox_Edge_SelectedIndexChanged ' resume the selected index changed event handler
        End Try

    End Sub

#End Region

End Class
