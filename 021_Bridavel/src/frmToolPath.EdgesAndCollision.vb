' Edits the tool path of the welding robot in this form. It keeps two per-edge lists in step:
' m_AngleList, where index k is edge k, and m_ColResult, where index k+1 is edge k and slot 0
' collects point results across edges. The track bar runs over every path point and drives the
' positioner and robot preview. The batch collision check walks the selected edges point by point
' at a fixed pitch and paints a colour strip into PictureBox1. It then recolours edge entities in
' the model. The flags m_NumCountEventStop and m_NumPercentEventStop are raised while code writes
' the numeric controls and are cleared afterwards.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.CodeDom
Imports System.Data.SqlTypes
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Public Class frmToolPath
    Inherits Form

#Region "Initialize"
    ''' <summary>
    ''' Switches the editing controls on or off as one set. _btn_Stop is not in the set, so
    ''' BulkCollisionCheck enables it separately after switching everything else off and disables it
    ''' after switching back on.
    ''' </summary>
    Private Sub UIAbleSwitch(ByVal OnOff As Boolean)
        If OnOff = True Then
            Me._StartP.Enabled = True
            Me._CenterP.Enabled = True
            Me._EndP.Enabled = True
            Me._quarterP.Enabled = True
            Me._threeQuarterP.Enabled = True
            Me._btn_Basic.Enabled = True
            Me._NumericUpDownCount.Enabled = True
            Me._NumericUpDownPercent.Enabled = True
            Me._ListBox_Edge.Enabled = True
            Me._btn_Remove.Enabled = True
            Me._group1.Enabled = True
            Me._group2.Enabled = True
            Me._group3.Enabled = True
            Me._group4.Enabled = True
            Me.grpCollCheckSetting.Enabled = True
            Me._btn_WeldLineSearch.Enabled = True
            Me._btn_Collision.Enabled = True
            Me._btn_Up.Enabled = True
            Me._btn_Down.Enabled = True
            Me._btn_Split.Enabled = True
            Me.TrackBar1.Enabled = True
        Else
            Me._StartP.Enabled = False
            Me._CenterP.Enabled = False
            Me._EndP.Enabled = False
            Me._quarterP.Enabled = False
            Me._threeQuarterP.Enabled = False
            Me._btn_Basic.Enabled = False
            Me._NumericUpDownCount.Enabled = False
            Me._NumericUpDownPercent.Enabled = False
            Me._ListBox_Edge.Enabled = False
            Me._btn_Remove.Enabled = False
            Me._group1.Enabled = False
            Me._group2.Enabled = False
            Me._group3.Enabled = False
            Me._group4.Enabled = False
            Me.grpCollCheckSetting.Enabled = False
            Me._btn_WeldLineSearch.Enabled = False
            Me._btn_Collision.Enabled = False
            Me._btn_Up.Enabled = False
            Me._btn_Down.Enabled = False
            Me._btn_Split.Enabled = False
            Me.TrackBar1.Enabled = False
        End If
    End Sub

#End Region

#Region "Event"

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        If IsTargetPathNothing() Then
            Return
        End If
        ' Both stop flags stay True while the numeric controls are written from the track bar
        ' position, and are reset at the end of the handler.
        m_NumCountEventStop = True
        m_NumPercentEventStop = True

        Call ToolPathMovePositioner("Wide")
        Call ToolPathMoveRobot(0)
        ' The percent comes from the position over Maximum, so position 25 with Maximum 100 shows
        ' 25.
        _NumericUpDownPercent.Value = CDec(TrackBar1.Value / TrackBar1.Maximum * 100)
        ' Maximum is raised before Value is assigned because a NumericUpDown rejects a value above
        ' its Maximum.
        _NumericUpDownCount.Maximum = CDec(TrackBar1.Maximum)
        _NumericUpDownCount.Value = CDec(TrackBar1.Value.ToString)

        Dim lineIndex As Integer, PointIndex As Integer
        ' The edge is highlighted and its angle and weld info shown only when the track bar
        ' position maps to an edge and point.
        If GetLineIndexUnderTrackBar(TrackBar1.Value, lineIndex, PointIndex) Then
            SetActiveColorOnOneEdgeInMultiEdges(lineIndex)

            '選択されたエッジのインデックス
            Call DispAngleInfoToForm(lineIndex)
            Call DispWeldInfoWhenScroll(lineIndex)
        End If

        m_NumCountEventStop = False
        m_NumPercentEventStop = False

    End Sub

    Private Sub _ListBox_Edge_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles _ListBox_Edge.MouseDoubleClick
        ' In pre-collision-check mode a double click on an edge acts as a click on the start point
        ' button, passing that button as sender.
        If g_ModelType = enKind.PreCollCheck OrElse Instance.m_FormOpenMode = FormToolPathOpenMode.PreColCheck Then
            Me._P_Click(Me._StartP, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' マウスをクリックした場所から一番近いメッシュを見つけます
    ''' </summary>
    ''' <param name="dModel">開始点CIRCLEエンティティが無いDESIGNオブジェクト</param>
    ''' <param name="p">マウスクリック位置</param>
    Public Function FindClosestBead(ByRef dModel As devDept.Eyeshot.Control.Design, ByVal p As Point3D) As Mesh
        ' Scans every block for meshes whose comma-separated EntityData has weldBead in the kind
        ' field, and measures each vertex to p. The bead owning the nearest vertex wins; on an
        ' equal distance the first one found is kept because the test is strict. The initial empty
        ' Mesh is only a placeholder: when no bead exists, isFound stays False and Nothing is
        ' returned.
        Dim closestBead As New Mesh()
        Dim closestDistance As Double = Double.MaxValue
        Dim isFound As Boolean = False
        For Each dBlock As Block In dModel.Blocks
            For Each kEntity As Entity In dBlock.Entities
                If TypeOf kEntity Is Mesh Then
                    Dim dBead As Mesh = TryCast(kEntity, Mesh)
                    Dim edgeData() As String = kEntity.EntityData.ToString.Split(","c)
                    If CDbl(edgeData(enEnty.kind)) = enKind.weldBead Then
                        For Each pt In dBead.Vertices
                            Dim d As Double = Point3D.Distance(pt, p)
                            If d < closestDistance Then
                                closestDistance = d
                                closestBead = dBead
                                isFound = True
                            End If
                        Next
                    End If
                End If
            Next
        Next
        If isFound = True Then
            Return closestBead
        Else
            Return Nothing
        End If
    End Function

    Private Sub radioCutSurfaceDispDeadHead_Click(sender As Object, e As EventArgs) Handles radioNonDispCutSurface.Click, radioDispCutSurface.Click, radioNonDispDeadHead.Click, radioDispDeadHead.Click
        ' The four radio buttons share this handler; only the two "Disp" buttons' Checked states
        ' are read, and changeLayer(True) then applies them to the view.
        frmView.Instance.m_SetsudanDisp = Me.radioDispCutSurface.Checked
        frmView.Instance.m_OshiyuDisp = Me.radioDispDeadHead.Checked
        frmView.Instance.changeLayer(True)
    End Sub
#End Region

#Region "Infomation"

    Public Sub AddAngleInfo()

        ' Appends one Angle filled from the current numeric controls. Leg1 and Leg2 go through
        ' Convert.ToInt32, which rounds halves to even, so 2.5 becomes 2. Index k of m_AngleList
        ' belongs to edge k.
        m_AngleList.Add(New Angle())
        m_AngleList(m_AngleList.Count - 1).TorchKatamuki = Convert.ToDouble(_Numeric_TorchKatamuki.Value)
        m_AngleList(m_AngleList.Count - 1).PosiJokashin = Convert.ToDouble(Me._Numeric_PosiJokashin.Value)
        m_AngleList(m_AngleList.Count - 1).TorchZenshinkaku = Convert.ToDouble(Me._Numeric_TorchZenshinkaku.Value)
        m_AngleList(m_AngleList.Count - 1).PosiKatamuki = Convert.ToDouble(Me._Numeric_PosiKatamuki.Value)
        m_AngleList(m_AngleList.Count - 1).Leg1 = Convert.ToInt32(Me._Numeric_Leg1.Value)
        m_AngleList(m_AngleList.Count - 1).Leg2 = Convert.ToInt32(Me._Numeric_Leg2.Value)
        m_AngleList(m_AngleList.Count - 1).SftX = Convert.ToDouble(_Numeric_SftX.Value)
        m_AngleList(m_AngleList.Count - 1).SftY = Convert.ToDouble(_Numeric_SftY.Value)
        m_AngleList(m_AngleList.Count - 1).SftZ = Convert.ToDouble(_Numeric_SftZ.Value)
        m_AngleList(m_AngleList.Count - 1).WireLength = Convert.ToDouble(numWireLength.Value)
        m_AngleList(m_AngleList.Count - 1).WeaveWidth = Convert.ToDouble(numWeaveWidth.Value)

    End Sub

    Public Sub InsertAngleInfo(ByVal InsertIndex As Integer)

        ' Builds the same record as AddAngleInfo but places it at InsertIndex, shifting the later
        ' edges' settings up by one.
        Dim _Angle As New Angle()
        _Angle.TorchKatamuki = Convert.ToDouble(_Numeric_TorchKatamuki.Value)
        _Angle.PosiJokashin = Convert.ToDouble(Me._Numeric_PosiJokashin.Value)
        _Angle.TorchZenshinkaku = Convert.ToDouble(Me._Numeric_TorchZenshinkaku.Value)
        _Angle.PosiKatamuki = Convert.ToDouble(Me._Numeric_PosiKatamuki.Value)
        _Angle.Leg1 = Convert.ToInt32(Me._Numeric_Leg1.Value)
        _Angle.Leg2 = Convert.ToInt32(Me._Numeric_Leg2.Value)
        _Angle.SftX = Convert.ToDouble(_Numeric_SftX.Value)
        _Angle.SftY = Convert.ToDouble(_Numeric_SftY.Value)
        _Angle.SftZ = Convert.ToDouble(_Numeric_SftZ.Value)
        _Angle.WireLength = Convert.ToDouble(numWireLength.Value)
        _Angle.WeaveWidth = Convert.ToDouble(numWeaveWidth.Value)
        m_AngleList.Insert(InsertIndex, _Angle)

    End Sub

    Public Sub AddCollisionInfo()
        ' The new slot gets one Incomplete entry per point in m_Edges, and PointNum is set to that
        ' count, so three points give three Incomplete entries. The slot written is the one at
        ' _ListBox_Edge.Items.Count - 1, so the list box count at call time decides which entry is
        ' filled.
        m_ColResult.Add(New ColData())
        Dim i As Integer

        For i = 0 To frmView.Instance.m_Edges.Length - 1
            m_ColResult(_ListBox_Edge.Items.Count - 1).InterferencePos.Add(InterferecePosType.Incomplete)
        Next
        m_ColResult(_ListBox_Edge.Items.Count - 1).PointNum = frmView.Instance.m_Edges.Length

        ' Slot 0 is reset to Incomplete, and the new positions are appended to its list. Its
        ' position list therefore grows by each added edge's point count.
        m_ColResult(0).interference = InterfereceType.Incomplete
        m_ColResult(0).InterferencePos.AddRange(m_ColResult(_ListBox_Edge.Items.Count - 1).InterferencePos)
    End Sub

    Public Sub InsertCollisionInfo(ByVal InsertIndex As Integer)

        ' Builds the collision slot separately and inserts it at InsertIndex, which is counted in
        ' m_ColResult's numbering where slot 0 is the aggregate. Slot 0 receives the same reset
        ' and append as in AddCollisionInfo.
        Dim CollisionData As New ColData()
        Dim i As Integer

        For i = 0 To frmView.Instance.m_Edges.Length - 1
            CollisionData.InterferencePos.Add(InterferecePosType.Incomplete)
        Next
        CollisionData.PointNum = frmView.Instance.m_Edges.Length
        m_ColResult(0).interference = InterfereceType.Incomplete
        m_ColResult(0).InterferencePos.AddRange(CollisionData.InterferencePos)
        m_ColResult.Insert(InsertIndex, CollisionData)

    End Sub


#End Region

#Region "Function"

    ''' <summary>
    ''' Eidgeを作成したときは、表記用リストの選択が外れるため、トラックバーの調整など
    ''' </summary>
    Public Sub InitializeAfterCreateEdge()

        Try
            ' The selection handler is detached so that selecting the last item here does not run
            ' it. The Finally block re-attaches it even when an exception is caught and dropped.
            RemoveHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged

            ' The track bar spans every point of the path, so 120 points give positions 0 to 119.
            TrackBar1.Maximum = frmView.Instance.m_Edges.Length - 1

            m_NumCountEventStop = True
            _NumericUpDownCount.Maximum = CDec(TrackBar1.Maximum)
            m_NumCountEventStop = False

            ' When the form is hidden, the last edge is selected directly; when it is visible, the
            ' selection happens under both stop flags, and only outside a weld line search.
            If Me.Visible = False Then
                _ListBox_Edge.SelectedIndex = _ListBox_Edge.Items.Count - 1
            End If

            'ウェルドサーチ中でなく、フォームの表示中
            If m_InWeldLineSearch = False Then
                If Me.Visible = True Then
                    m_NumCountEventStop = True
                    m_NumPercentEventStop = True
                    _ListBox_Edge.SelectedIndex = _ListBox_Edge.Items.Count - 1
                    m_NumCountEventStop = False
                    m_NumPercentEventStop = False
                End If
            End If
        Catch ex As Exception

        Finally
            AddHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged

        End Try
    End Sub
    ''' <summary>
    ''' Walks each block's entities from last to first, so removing one does not shift the indices
    ''' still to be visited. Only Line and Arc entities whose comma-separated EntityData has a Tag
    ''' field in keyList are removed. Entities with no data or no comma are skipped.
    ''' </summary>
    Private Sub RemoveEdgeEntity(ByVal keyList As List(Of String))
        Dim i As Integer
        ' ブロックリストをループする
        For Each kBlock As Block In frmView.Instance.Model1.Blocks
            '   逆順ループ：後ろから前に、ただし、最初のインデックスは０しかない
            For i = kBlock.Entities.Count - 1 To 0 Step -1 'コレクションのカウントを最初にキャッシュする
                ' エンティティがラインまたはアークかどうかを確認する
                Dim dEnt As Entity = kBlock.Entities(i)
                If TypeOf dEnt Is Line Or TypeOf dEnt Is Arc Then
                    If Not String.IsNullOrEmpty(CStr(dEnt.EntityData)) Then
                        If dEnt.EntityData.ToString.Contains(",") Then
                            Dim edgeData() As String = dEnt.EntityData.ToString.Split(","c)
                            If keyList.Contains(edgeData(enEnty.Tag)) Then
                                kBlock.Entities.Remove(dEnt)
                            End If
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Compares the current selection keys with the previous ones. A key that was selected before
    ''' but not now gets back its interference colour, and a newly selected key turns YellowGreen. A
    ''' key in both sets is left alone; for example, previous {A,B} and current {B,C} recolour A and
    ''' C only.
    ''' </summary>
    Public Sub ReflectEdgeColorToEntity()
        '#1218 加筆
        Dim Index As String = ""
        Dim editEntities As List(Of Entity)
        Dim SelectList As New HashSet(Of String)(m_EdgeSelKeyList)
        Dim NoSelectList As New HashSet(Of String)(m_EdgePreviousKeyList)

        Dim diffKeys1 As New List(Of String) ' SelectのListにないキーのリスト
        For Each key In NoSelectList
            If Not SelectList.Contains(key) Then
                diffKeys1.Add(key)
            End If
        Next

        Dim diffKeys As New List(Of String)
        For Each key In SelectList
            If Not NoSelectList.Contains(key) Then
                diffKeys.Add(key)
            End If
        Next

        Dim col As Integer
        For Each key In diffKeys1
            '#1472 追加 START
            col = SelKeyToIndex(key)
            If col = -1 Then
                Continue For
            End If
            '#1472 追加 END

            Dim Fcolor As Color
            ' Incomplete and unknown states show blue, NotReach orange, Contact red, and None
            ' aqua.
            Select Case m_ColResult(col + 1).interference
                Case InterfereceType.Incomplete
                    Fcolor = Color.Blue
                Case InterfereceType.NotReach
                    Fcolor = Color.Orange
                Case InterfereceType.Contact
                    Fcolor = Color.Red
                Case InterfereceType.None
                    Fcolor = Color.Aqua
                Case Else
                    Fcolor = Color.Blue
            End Select
            editEntities = GetEntitiesByKeyCached(key, Index)
            For Each ent In editEntities
                ent.Color = Fcolor
            Next

        Next

        For Each key In diffKeys
            editEntities = GetEntitiesByKeyCached(key, Index)
            For Each ent In editEntities
                ent.Color = Color.YellowGreen
            Next
        Next

        ' The model is invalidated so the new colours are redrawn.
        frmView.Instance.Model1.Invalidate()
    End Sub

    Private Sub BulkCollisionCheck()

        ' Runs nothing when no edge is selected. Otherwise it locks the UI, shows the progress
        ' form, and checks each selected edge in list order.
        Dim EdgeIndices() As Integer = getSelEdgeIndices()
        If EdgeIndices Is Nothing OrElse EdgeIndices.Count = 0 Then
            Return
        End If

        m_InProcess = True
        m_NumCountEventStop = True
        m_NumPercentEventStop = True

        UIAbleSwitch(False)
        _btn_Stop.Enabled = True
        m_ForceStop = False

        If frmProgress.Instance.Visible = False Then
            frmProgress.Instance.Show()
        End If

        Dim Pitch As Integer = 10
        Dim Img As New Bitmap(PictureBox1.Width, PictureBox1.Height)

        Dim i, i2 As Integer
        Dim j As Integer = 0
        Dim StopPoint As Integer = -1
        i2 = 0

        Dim ProcessEdgeIndex As Integer = 0
        ' j indexes m_ColResult and j - 1 indexes m_AngleList and m_EdgeList for the same edge.
        ' The first selected edge is set up here; later ones are set up when the loop passes the
        ' end of an edge.
        j = EdgeIndices(ProcessEdgeIndex) + 1

        m_ColResult(j).interference = InterfereceType.None
        ' The position list is rebuilt with one entry per visited point. The settings copied below
        ' record the values this check used, so the labels at the end can show them.
        m_ColResult(j).InterferencePos.Clear()

        m_ColResult(j).Katamuki = m_AngleList(j - 1).TorchKatamuki
        m_ColResult(j).Zenshinkaku = m_AngleList(j - 1).TorchZenshinkaku

        m_ColResult(j).Offset.X = Double.Parse(CStr(m_AngleList(j - 1).SftX))
        m_ColResult(j).Offset.Y = Double.Parse(CStr(m_AngleList(j - 1).SftY))
        m_ColResult(j).Offset.Z = Double.Parse(CStr(m_AngleList(j - 1).SftZ))
        ' The wire extension comes from g_WireExt for the current robot's torch and tool, not from
        ' the form's wire length field.
        m_ColResult(j).extension = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)
        m_ColResult(j).weaving = m_AngleList(j - 1).WeaveWidth
        If _RadioKotei.Checked = True Then
            m_ColResult(j).Positioner = 0
        ElseIf _RadioShita.Checked = True Then
            m_ColResult(j).Positioner = 1
        ElseIf _RadioSuihei.Checked = True Then
            m_ColResult(j).Positioner = 2
        End If
        ' The axis flags are set to 1 when checked. An unchecked box sets the field to 0.
        If _Rfix.Checked = True Then
            m_ColResult(j).R = 1
        Else
            m_ColResult(j).R = 0
        End If
        If _Sfix.Checked = True Then
            m_ColResult(j).S = 1
        Else
            m_ColResult(j).S = 0
        End If
        If _Tfix.Checked = True Then
            m_ColResult(j).T = 1
        Else
            m_ColResult(j).T = 0
        End If
        If _ABCfix.Checked = True Then
            m_ColResult(j).ABC = 1
        Else
            m_ColResult(j).ABC = 0
        End If
        If _Cfix.Checked = True Then
            m_ColResult(j).C = 1
        Else
            m_ColResult(j).C = 0
        End If
        m_ColResult(j).PosiKatamuki = m_AngleList(j - 1).PosiKatamuki
        m_ColResult(j).leg1 = m_AngleList(j - 1).Leg1
        m_ColResult(j).leg2 = m_AngleList(j - 1).Leg2
        m_ColResult(j).PosiJokashin = m_AngleList(j - 1).PosiJokashin

        Dim LinePointList() As Point3D
        Dim CurrentProcessLineIndex As Integer
        CurrentProcessLineIndex = -1
        LinePointList = frmView.Instance.m_EdgeList(j - 1)


        ' One pass per track bar position, that is, once for each path point. The pass stops early
        ' once the Stop button sets m_ForceStop.
        For i = 0 To TrackBar1.Maximum
            If m_ForceStop = True Then
                Exit For
            End If
            DispWeldInfoWhenScroll(j - 1)
            CurrentProcessLineIndex += 1
            ' When the local point counter passes the end of the current edge, the next selected
            ' edge becomes current, its point list is loaded, and its result slot is reset and
            ' refilled with the current settings.
            If CurrentProcessLineIndex >= LinePointList.Count Then
                ProcessEdgeIndex += 1
                j = EdgeIndices(ProcessEdgeIndex) + 1

                DispWeldInfoWhenScroll(j - 1)
                LinePointList = frmView.Instance.m_EdgeList(j - 1)
                CurrentProcessLineIndex = 0

                m_ColResult(j).interference = InterfereceType.None
                m_ColResult(j).InterferencePos.Clear()

                m_ColResult(j).Katamuki = m_AngleList(j - 1).TorchKatamuki
                m_ColResult(j).Zenshinkaku = m_AngleList(j - 1).TorchZenshinkaku

                m_ColResult(j).Offset.X = Double.Parse(CStr(m_AngleList(j - 1).SftX))
                m_ColResult(j).Offset.Y = Double.Parse(CStr(m_AngleList(j - 1).SftY))
                m_ColResult(j).Offset.Z = Double.Parse(CStr(m_AngleList(j - 1).SftZ))
                m_ColResult(j).extension = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)
                m_ColResult(j).weaving = m_AngleList(j - 1).WeaveWidth
                If _RadioKotei.Checked = True Then
                    m_ColResult(j).Positioner = 0
                ElseIf _RadioShita.Checked = True Then
                    m_ColResult(j).Positioner = 1
                ElseIf _RadioSuihei.Checked = True Then
                    m_ColResult(j).Positioner = 2
                End If
                If _Rfix.Checked = True Then
                    m_ColResult(j).R = 1
                Else
                    m_ColResult(j).R = 0
                End If
                If _Sfix.Checked = True Then
                    m_ColResult(j).S = 1
                Else
                    m_ColResult(j).S = 0
                End If
                If _Tfix.Checked = True Then
                    m_ColResult(j).T = 1
                Else
                    m_ColResult(j).T = 0
                End If
                If _ABCfix.Checked = True Then
                    m_ColResult(j).ABC = 1
                Else
                    m_ColResult(j).ABC = 0
                End If
                If _Cfix.Checked = True Then
                    m_ColResult(j).C = 1
                Else
                    m_ColResult(j).C = 0
                End If
                m_ColResult(j).PosiKatamuki = m_AngleList(j - 1).PosiKatamuki
                m_ColResult(j).leg1 = m_AngleList(j - 1).Leg1
                m_ColResult(j).leg2 = m_AngleList(j - 1).Leg2
                m_ColResult(j).PosiJokashin = m_AngleList(j - 1).PosiJokashin

            End If

            '--- Check Collition ---
            If CurrentProcessLineIndex = 0 _
                Or CurrentProcessLineIndex Mod Pitch = 0 _
                Or CurrentProcessLineIndex = LinePointList.Count - 1 Then

                frmProgress.Instance.Label1.Text = "Check Collision ( Pitch : " + Pitch.ToString + " mm )"
                If TrackBar1.Maximum <> 0 Then
                    ' The progress bar shows i over Maximum as a percent, so i = 50 of 200 shows
                    ' 25.
                    frmProgress.Instance.ProgressBar1.Value = CInt(i / TrackBar1.Maximum * 100)
                End If
                frmProgress.Instance.Refresh()
                TrackBar1.Value = i

                _NumericUpDownCount.Value = CDec(TrackBar1.Value.ToString)
                If TrackBar1.Maximum <> 0 Then
                    _NumericUpDownPercent.Value = CDec(TrackBar1.Value / TrackBar1.Maximum * 100)
                End If
                ' A None entry is appended for this point first and is overwritten if either pass
                ' below finds a problem.
                m_ColResult(j).InterferencePos.Add(InterferecePosType.None)
                If mdlGlobal.g_ModelType = mdlGlobal.enKind.PreCollCheck OrElse m_FormOpenMode = FormToolPathOpenMode.PreColCheck Then
                    ToolPathMovePositioner("Wide")
                    '#902 加筆 追加 START
                    ToolPathMovePositioner("Wide")
                    '#902 加筆 追加 END
                Else
                    ToolPathMovePositioner("Narrow")
                End If

                ' #55 2023-06-28 加筆 ロボット移動処理から抜粋
                ' #55 2023-07-04 加筆 左右OVER位置を求める 
                Dim dx As Integer = 0
                Dim dy As Double = 0.0
                ' In pre-collision-check mode with a nonzero weave width, two passes test both
                ' weave edges. A width of 6 gives offsets 3 and then -3; otherwise a single pass
                ' runs at the centre.
                If (mdlGlobal.g_ModelType = mdlGlobal.enKind.PreCollCheck OrElse m_FormOpenMode = FormToolPathOpenMode.PreColCheck) AndAlso numWeaveWidth.Value <> 0 Then
                    dx = 1
                    dy = CDbl(numWeaveWidth.Value) / 2.0
                Else
                    dx = 0
                    dy = 0.0
                End If

                Dim CC As Color = Color.Aqua
                For i2 = 0 To dx

                    If i2 = 1 Then
                        dy = dy * -1.0
                    End If
                    ' A robot move that fails marks this point NotReach. The edge as a whole
                    ' becomes NotReach only if it was still None, so an earlier Contact is kept,
                    ' and the second pass is skipped.
                    Dim blnNoInterference As Boolean = ToolPathMoveRobot(dy)
                    If blnNoInterference = False Then
                        CC = Color.Orange
                        m_ColResult(j).InterferencePos(m_ColResult(j).InterferencePos.Count - 1) = InterferecePosType.NotReach
                        If m_ColResult(j).interference = InterfereceType.None Then
                            m_ColResult(j).interference = InterfereceType.NotReach
                        End If
                        Exit For
                    End If

                    '#Ver32 加筆　-->
                    Dim blnPortDetection As Boolean = False
                    If g_ModelType = enKind.PreCollCheck OrElse Me.m_FormOpenMode = FormToolPathOpenMode.PreColCheck Then
                        blnPortDetection = True
                    End If

                    ' #55 2023-06-29 加筆
                    Dim blnCollisionDetection As Boolean = frmView.Instance.checkCollision2(200, blnPortDetection) '#Ver32 加筆
                    ' A collision marks the edge Contact. The point is marked Right for the first
                    ' weave pass, Left for the second, or Center when there was no weave split.
                    If blnCollisionDetection = True Then
                        CC = Color.Red
                        If dx = 1 Then '#59 加筆
                            If i2 = 0 Then
                                m_ColResult(j).InterferencePos(m_ColResult(j).InterferencePos.Count - 1) = InterferecePosType.Right
                            Else
                                m_ColResult(j).InterferencePos(m_ColResult(j).InterferencePos.Count - 1) = InterferecePosType.Left
                            End If
                        Else
                            m_ColResult(j).InterferencePos(m_ColResult(j).InterferencePos.Count - 1) = InterferecePosType.Center
                        End If
                        m_ColResult(j).interference = InterfereceType.Contact
                        Exit For
                    End If
                Next i2

                '#835 図面への影響は最後に反映させる.
                If TrackBar1.Maximum <> 0 Then

                    '描画位置を算出する（Pitch前後）
                    Dim StrLoc As Integer = CInt(PictureBox1.Width * i / TrackBar1.Maximum)
                    ' The strip position scales i by the picture width over Maximum. A width
                    ' of 300 with Maximum 100 at i = 50 gives 150 to 180. The Maximum <> 0 test
                    ' above keeps this divisor from being zero.
                    Dim EndLoc As Integer = CInt(PictureBox1.Width * (i + Pitch) / TrackBar1.Maximum)

                    '最後はPitch分前から
                    If i = TrackBar1.Maximum Then
                        StrLoc = CInt(PictureBox1.Width * (i - Pitch) / TrackBar1.Maximum)
                        EndLoc = CInt(PictureBox1.Width * i / TrackBar1.Maximum)
                    End If

                    ' The clamping is needed because i + Pitch goes beyond Maximum and the
                    ' last point's width lands on it. SetPixel throws for coordinates outside the bitmap.
                    If StrLoc >= Img.Width Then
                        StrLoc = Img.Width - 1
                    End If
                    If StrLoc < 0 Then
                        StrLoc = 0
                    End If
                    If EndLoc >= Img.Width Then
                        EndLoc = Img.Width - 1
                    End If

                    'PictureBoxの下半分
                    For ir = CInt(PictureBox1.Height / 2 - 1) To PictureBox1.Height - 1

                        '始点から終点
                        For ic = StrLoc To EndLoc
                            Img.SetPixel(ic, ir, CC)
                        Next ic
                    Next ir

                End If

            Else
                ' Points between checks repeat the last recorded position state, so the list ends
                ' up with one entry per point of the edge.
                m_ColResult(j).InterferencePos.Add(m_ColResult(j).InterferencePos(m_ColResult(j).InterferencePos.Count - 1))

            End If

        Next i

        ' After a stop, the current edge is marked Incomplete and padded with Incomplete up to
        ' PointNum. On any list entry other than the first, the strip image is discarded.
        If m_ForceStop = True Then
            If _ListBox_Edge.SelectedIndex = 0 Then
                StopPoint = i
            Else
                Img = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            End If
            m_ColResult(j).interference = InterfereceType.Incomplete
            For i2 = m_ColResult(j).InterferencePos.Count To m_ColResult(j).PointNum - 1
                m_ColResult(j).InterferencePos.Add(InterferecePosType.Incomplete)
            Next i2
        End If

        ' After the loop, the track bar and numeric controls show the end position. The stop flags
        ' are still raised at this point.
        TrackBar1.Value = TrackBar1.Maximum
        _NumericUpDownCount.Value = CDec(TrackBar1.Maximum)
        _NumericUpDownPercent.Value = 100

        ' The new strip is assigned first and the old bitmap is disposed afterwards, so the
        ' picture box never shows a disposed image.
        Dim oldImage As System.Drawing.Image = PictureBox1.Image
        PictureBox1.Image = Img
        If oldImage IsNot Nothing Then oldImage.Dispose()
        _ListBox_Edge.Refresh()
        ' The "used" labels show the values recorded for the last edge processed, j.
        lblUsedWireLengthValue.Text = m_ColResult(j).extension.ToString
        lblUsedWeaveWidthValue.Text = m_ColResult(j).weaving.ToString
        lblUsedTargetAngleValue.Text = m_ColResult(j).Katamuki.ToString
        lblUsedForwardAngleValue.Text = m_ColResult(j).Zenshinkaku.ToString
        txtUsedOffsetValueX.Text = m_ColResult(j).Offset.X.ToString
        txtUsedOffsetValueY.Text = m_ColResult(j).Offset.Y.ToString
        txtUsedOffsetValueZ.Text = m_ColResult(j).Offset.Z.ToString
        '#1231 加筆
        ReflectEdgeColorToEntity()

        frmView.Instance.Model1.Entities.Regen()
        UIAbleSwitch(True)
        _btn_Stop.Enabled = False

        If frmProgress.Instance.Visible = True Then
            frmProgress.Instance.Visible = False
        End If
        m_NumCountEventStop = False
        m_NumPercentEventStop = False
        m_InProcess = False
    End Sub

#End Region

End Class
