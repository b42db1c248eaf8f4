' Handlers for the tool-path form. Its controls let the user pick weld edges in a list box, move a
' head position along the path with a track bar and two numeric boxes, flip positioner axes,
' remove edges and run collision checks. Nearly every handler reads or writes state held on
' frmView.Instance or in global arrays such as g_PositionerPosition and g_WireExt. m_ColResult is
' indexed like the list box rows: row 0 is the "All" entry, so edge n sits at index n + 1. The
' m_NumCountEventStop and m_NumPercentEventStop flags stop the numeric boxes from re-running their
' handlers while the code sets their values.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class frmToolPath
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses the first block reference whose comma-separated EntityData has the requested value in
    ''' its kind field. Center is filled from the posX/posY/posZ fields and RotVec from the
    ''' vecX/vecY/vecZ fields of that same record. The function returns True whenever it returns.
    ''' </summary>
    Private Function getLinkCenter(ByVal kind As Integer, ByRef Center As Point3D, ByRef RotVec As Vector3D) As Boolean
        Dim s() As String = Nothing
        For i As Integer = 0 To frmView.Instance.m_BlockRef_list.Count - 1
            Dim s1() As String = frmView.Instance.m_BlockRef_list.Item(i).EntityData.Split(","c)
            If CDbl(s1(enEnty.kind)) = kind Then
                s = frmView.Instance.m_BlockRef_list.Item(i).EntityData.Split(","c)
                Exit For
            End If
        Next
        Center.X = Double.Parse(s(enEnty.posX))
        Center.Y = Double.Parse(s(enEnty.posY))
        Center.Z = Double.Parse(s(enEnty.posZ))
        RotVec.X = Double.Parse(s(enEnty.vecX))
        RotVec.Y = Double.Parse(s(enEnty.vecY))
        RotVec.Z = Double.Parse(s(enEnty.vecZ))
        Return True
    End Function

    ''' <summary>
    ''' Scales each rotation vector by its joint value and takes the arcsine of the Z gap over Link,
    ''' giving an angle in radians. Example: Z gap 50 and Link 100 give Asin(0.5) = 0.5236 rad
    ''' (30°). A gap larger than Link, or a zero Link, makes Asin return NaN, and that case returns
    ''' 0.
    ''' </summary>
    Private Function getGboomLinkAngle(ByVal j_value As Double, ByVal k_value As Double,
                                       ByVal center_j As Point3D, ByVal center_k As Point3D,
                                       ByVal rotVec_j As Vector3D, ByVal rotVec_k As Vector3D, ByVal Link As Double) As Double
        Dim j_Point As New Point3D(j_value * rotVec_j.X, j_value * rotVec_j.Y, j_value * rotVec_j.Z)
        Dim k_Point As New Point3D(k_value * rotVec_k.X, k_value * rotVec_k.Y, k_value * rotVec_k.Z)
        Dim GboomRadsin As Double = Math.Asin((j_Point.Z - k_Point.Z) / Link)
        If Double.IsNaN(GboomRadsin) Then
            GboomRadsin = 0
        End If
        Return GboomRadsin
    End Function

    '------------------------------------------------------------------------------------------
    'Purpose: 斜角反転(Click)
    'Argument:    sender - ABRTボタン情報(I)
    '             e - なし(I)
    'Return:  無し
    '------------------------------------------------------------------------------------------
    Private Sub _btn_UVreverse_Click(sender As Object, e As EventArgs) Handles _btn_UVreverse.Click
        'V1V2V3軸回転軸

        Dim axisList As List(Of Integer) = New List(Of Integer)
        ' GetToolPathAxisConfig fills these three lists together. Axis numbers start at 10, so
        ' axis - 10 is the column in g_PositionerPosition.
        Dim vecList As List(Of Vector3D) = New List(Of Vector3D)
        Dim centerList As List(Of Point3D) = New List(Of Point3D)
        GetToolPathAxisConfig(axisList, vecList, centerList)
        If axisList.Count = 0 Then
            Exit Sub
        End If

        ' The first axis is mirrored by a sign change, for example 35 becomes -35.
        g_PositionerPosition(g_CommRobot, axisList(0) - 10) *= -1
        ' A second axis, if there is one, is turned half a turn while staying in the 0 to 360
        ' range, for example 90 becomes 270 and 200 becomes 20.
        If axisList.Count >= 2 Then
            If (g_PositionerPosition(g_CommRobot, axisList(1) - 10) < 180) Then
                g_PositionerPosition(g_CommRobot, axisList(1) - 10) += 180
            Else
                g_PositionerPosition(g_CommRobot, axisList(1) - 10) -= 180
            End If
        End If
        ' When the current robot is not robot 0, the new values are also copied into row 0, so
        ' both rows hold the same positioner pose.
        If g_CommRobot <> 0 Then
            g_PositionerPosition(0, axisList(0) - 10) = g_PositionerPosition(g_CommRobot, axisList(0) - 10)
            If axisList.Count >= 2 Then
                g_PositionerPosition(0, axisList(1) - 10) = g_PositionerPosition(g_CommRobot, axisList(1) - 10)
            End If
        End If
        Exit Sub

    End Sub

    Private Sub _btn_Stop_Click(sender As Object, e As EventArgs) Handles _btn_Stop.Click
        ' Only raises the flag; this handler stops nothing itself.
        Me.m_ForceStop = True
    End Sub

    Private Sub _btn_Collision_Click(sender As Object, e As EventArgs) Handles _btn_Collision.Click

        BulkCollisionCheck()

    End Sub

    Public Sub _ListBox_Edge_SelectedIndexChanged(sender As Object, e As EventArgs)

        ' The key list is rebuilt first, so the display and colour steps that follow work on the
        ' new selection.
        ReflectListBoxItemToKey()
        DispEdgeInfoToForm()
        ReflectEdgeColorToEntity()
        DispWeldInfo()

    End Sub

    Private Sub ReflectListBoxItemToKey()

        If m_EdgeSelKeyList Is Nothing Then Exit Sub

        ' Choosing "All" turns every real edge row into a selected key and leaves out the "All"
        ' row itself.
        If _ListBox_Edge.SelectedItems.Contains("All") = True Then
            ' The old keys are saved before the list is cleared in both branches, so the earlier
            ' selection stays available after the rebuild.
            CopySelKeyToPrevious()
            m_EdgeSelKeyList.Clear()
            For Each item As String In _ListBox_Edge.Items
                If item.ToString = "All" Then
                    Continue For
                Else
                    AddSelKey(item.ToString)
                End If
            Next
        Else
            CopySelKeyToPrevious()
            m_EdgeSelKeyList.Clear()
            For Each item As String In _ListBox_Edge.SelectedItems
                AddSelKey(item.ToString)
            Next
        End If

    End Sub

    Private Sub _btn_Remove_Click(sender As Object, e As EventArgs) Handles _btn_Remove.Click

        If IsTargetPathNothing() Then Exit Sub
        ' Copied to an array because RemoveSelKey changes m_EdgeSelKeyList inside the loop, and a
        ' List changed while it is being enumerated throws.
        Dim aKeyArray() As String = m_EdgeSelKeyList.ToArray
        Dim idx As Integer　'SelKeyToIndexの戻り値.

        For Each key In aKeyArray
            idx = SelKeyToIndex(key)
            If idx <> -1 Then
                RemoveEdgeMain(key)
                RemoveItemFromListBox(key)
                RemoveSelKey(key)
                RemovePreviousKey(key)
            End If
        Next

        ' After removal idx holds the row of the last key found. When only one row is left it is
        ' selected. Otherwise the row at idx is selected, which now holds the item that followed
        ' the removed one; for example, removing row 3 of 6 selects the new row 3. Row 0 is "All",
        ' so an idx of 0 moves to row 1 instead.
        If _ListBox_Edge.Items.Count = 1 Then
            SetSelectionOnListBoxItem(0)
            AddSelKey(_ListBox_Edge.SelectedItem.ToString)
        Else
            If idx = 0 Then
                SetSelectionOnListBoxItem(idx + 1)
                AddSelKey(_ListBox_Edge.SelectedItem.ToString)
            Else
                SetSelectionOnListBoxItem(idx)
                AddSelKey(_ListBox_Edge.SelectedItem.ToString)
            End If
        End If

        ReflectEdgeColorToEntity()
        DispEdgeInfoToForm()
    End Sub

    Private Sub _P_Click(sender As Object, e As EventArgs) Handles _StartP.Click, _quarterP.Click, _CenterP.Click, _threeQuarterP.Click, _EndP.Click

        If IsTargetPathNothing() Then Exit Sub
        Dim percent As Double
        If sender.Equals(_StartP) Then
            percent = 0.0
        ElseIf sender.Equals(_quarterP) Then
            percent = 0.25
        ElseIf sender.Equals(_CenterP) Then
            percent = 0.5
        ElseIf sender.Equals(_threeQuarterP) Then
            percent = 0.75
        ElseIf sender.Equals(_EndP) Then
            percent = 1.0
        End If
        Dim selIndex As Integer
        Dim selIndexInEdge As Integer
        ' FindHeadPoint returns the track bar position at the chosen fraction of the path and sets
        ' the edge index and the point index within that edge.
        TrackBar1.Value = FindHeadPoint(TrackBar1.Value, percent, selIndex, selIndexInEdge)
        ' Both stop flags are raised so that setting the numeric boxes below does not start their
        ' ValueChanged handlers.
        m_NumCountEventStop = True
        m_NumPercentEventStop = True
        ' Example: track bar value 30 with Maximum 120 shows 25 percent.
        _NumericUpDownPercent.Value = CDec(TrackBar1.Value / TrackBar1.Maximum * 100)
        _NumericUpDownCount.Maximum = TrackBar1.Maximum
        _NumericUpDownCount.Value = TrackBar1.Value.ToString
        Dim weldWidth As Double = 0
        ' The selIndex + 1 offset skips the "All" entry at index 0. The torch is offset by half
        ' the weave width at points that interfere: weave width 6 gives 3, and -3 when the
        ' interference is on the left.
        If m_ColResult(selIndex + 1).interference <> InterfereceType.Incomplete Then
            If m_ColResult(selIndex + 1).InterferencePos(selIndexInEdge) <> InterferecePosType.None Then
                weldWidth = numWeaveWidth.Value / 2
                If m_ColResult(selIndex + 1).InterferencePos(selIndexInEdge) = InterferecePosType.Left Then
                    weldWidth = weldWidth * (-1)
                End If
            End If
        End If
        ToolPathMovePositioner("Wide")
        ToolPathMoveRobot(weldWidth)
        ToolPathMovePositioner("Wide")
        ToolPathMoveRobot(weldWidth)

        ' The edge index is taken again from the final track bar value, and only a found edge is
        ' highlighted.
        Dim bRet As Boolean = GetLineIndexUnderTrackBar(Me.TrackBar1.Value, selIndex, selIndexInEdge)
        If bRet Then
            SetActiveColorOnOneEdgeInMultiEdges(selIndex)
        End If
        DispAngleInfoToForm(selIndex)
        m_NumCountEventStop = False
        m_NumPercentEventStop = False

        ' The whole model is zoomed to fit only in pre-collision-check mode.
        If g_ModelType = enKind.PreCollCheck OrElse frmToolPath.Instance.m_FormOpenMode = FormToolPathOpenMode.PreColCheck Then
            frmView.Instance.Model1.ZoomFit()
        End If
    End Sub

    Private Sub frmToolPath_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while a process is running.
        If True = Me.m_InProcess Then
            e.Cancel = True
            Exit Sub
        End If

        Try
            ' The fix checkboxes are saved only outside pre-collision-check mode.
            If g_ModelType <> mdlGlobal.enKind.PreCollCheck AndAlso frmToolPath.Instance.m_FormOpenMode <> FormToolPathOpenMode.PreColCheck Then
                m_Rfix = _Rfix.Checked()
                m_Sfix = _Sfix.Checked()
                m_Tfix = _Tfix.Checked()
                m_ABCfix = _ABCfix.Checked()
                m_Cfix = _Cfix.Checked()
            End If

            Dim nListBoxIndex As Integer = 0
            Dim object_list As New List(Of String)
            ' The edge entities named by every list row are removed before the lists that describe
            ' them are cleared.
            For Each itElefrm In _ListBox_Edge.Items
                object_list.Add(itElefrm)
            Next
            RemoveEdgeEntity(object_list)

            frmView.Instance.m_EdgeList.Clear()
            frmView.Instance.m_V1List.Clear()
            frmView.Instance.m_V2List.Clear()
            frmView.Instance.m_V3List.Clear()
            m_ColResult.Clear()
            m_AngleList.Clear()
            _ListBox_Edge.Items.Clear()
            frmView.Instance.m_Edges = Nothing
            m_EdgeSelKeyList.Clear()
            m_EdgePreviousKeyList.Clear()
            m_FormInitialized = False
            m_ColorKeyCache.Clear()
            m_LastActiveKey = ""
        Catch ex As Exception
            Console.WriteLine(ex.StackTrace)
        End Try

        frmToolPath.Instance.m_FormOpenMode = FormToolPathOpenMode.WeldToolPath
        frmView.Instance.m_SetsudanDisp = True
        frmView.Instance.m_OshiyuDisp = True
        Call frmView.Instance.changeLayer(True)
        moved_flg = True 'SettingOverwrite
    End Sub

    Public Sub _NumericUpDownPercent_ValueChanged(sender As Object, e As EventArgs) Handles _NumericUpDownPercent.ValueChanged

        If True = m_NumPercentEventStop Then Exit Sub
        If True = IsTargetPathNothing() Then Exit Sub

        m_NumCountEventStop = True
        m_NumPercentEventStop = True
        ' Changes a percentage into a track bar position: Maximum 200 at 37.5 percent gives 75.
        ' CInt rounds to the nearest even number at .5.
        TrackBar1.Value = CInt((TrackBar1.Maximum) * _NumericUpDownPercent.Value / 100)
        _NumericUpDownCount.Maximum = TrackBar1.Maximum
        _NumericUpDownCount.Value = TrackBar1.Value.ToString
        Dim weldWidth As Double = 0
        ' With the "All" row selected, the used values shown are those of the edge whose running
        ' point range holds the track bar value. Example: if edges 1 and 2 have 10 and 15 points,
        ' value 12 falls in 10 to 24 and shows edge 2.
        If _ListBox_Edge.SelectedIndex = 0 Then
            Dim colCount As Integer = 0
            Dim sumPointNum As Integer = 0
            For i As Integer = 1 To m_ColResult.Count - 1
                If sumPointNum <= TrackBar1.Value AndAlso TrackBar1.Value < sumPointNum + m_ColResult(i).PointNum Then
                    Me.lblUsedWireLengthValue.Text = m_ColResult(i).extension.ToString()
                    Me.lblUsedWeaveWidthValue.Text = m_ColResult(i).weaving.ToString()
                    Me.lblUsedTargetAngleValue.Text = m_ColResult(i).Katamuki.ToString()
                    Me.lblUsedForwardAngleValue.Text = m_ColResult(i).Zenshinkaku.ToString()
                    Me.txtUsedOffsetValueX.Text = m_ColResult(i).Offset.X.ToString()
                    Me.txtUsedOffsetValueY.Text = m_ColResult(i).Offset.Y.ToString()
                    Me.txtUsedOffsetValueZ.Text = m_ColResult(i).Offset.Z.ToString()
                End If
                sumPointNum += m_ColResult(i).PointNum
            Next
        End If
        Dim selIndex As Integer
        Dim selIndexInEdge As Integer
        Dim bRet As Boolean = GetLineIndexUnderTrackBar(TrackBar1.Value, selIndex, selIndexInEdge)
        If bRet Then
            ' The weld offset follows the same rule as in _P_Click: half the weave width, negated
            ' for left-side interference, and applied only when a line was found.
            If m_ColResult(selIndex + 1).interference <> InterfereceType.Incomplete Then
                If m_ColResult(selIndex + 1).InterferencePos(selIndexInEdge) <> InterferecePosType.None Then
                    weldWidth = numWeaveWidth.Value / 2
                    If m_ColResult(selIndex + 1).InterferencePos(selIndexInEdge) = InterferecePosType.Left Then
                        weldWidth = weldWidth * (-1)
                    End If
                End If
            End If
        End If
        ToolPathMovePositioner("Narrow")
        ToolPathMoveRobot(weldWidth)

        If True = bRet Then
            SetActiveColorOnOneEdgeInMultiEdges(selIndex)
            DispAngleInfoToForm(selIndex)
            DispWeldInfoWhenScroll(selIndex)
        End If
        m_NumCountEventStop = False
        m_NumPercentEventStop = False
    End Sub

    Public Sub _NumericUpDownCount_ValueChanged(sender As Object, e As EventArgs) Handles _NumericUpDownCount.ValueChanged

        If True = m_NumCountEventStop Then Exit Sub
        If True = IsTargetPathNothing() Then Exit Sub

        m_NumCountEventStop = True
        m_NumPercentEventStop = True
        ' The track bar takes the count first, and the percentage is worked out from it. Writing
        ' the count back keeps it equal to the value the track bar accepted.
        TrackBar1.Value = _NumericUpDownCount.Value
        _NumericUpDownPercent.Value = CDec(TrackBar1.Value / Instance.TrackBar1.Maximum * 100)
        _NumericUpDownCount.Maximum = TrackBar1.Maximum
        _NumericUpDownCount.Value = TrackBar1.Value.ToString
        Dim weldWidth As Double = 0
        ' Same running-sum search as the percentage handler, used to show the used values when
        ' "All" is selected.
        If _ListBox_Edge.SelectedIndex = 0 Then
            Dim colCount As Integer = 0
            Dim sumPointNum As Integer = 0
            For i As Integer = 1 To m_ColResult.Count - 1
                If sumPointNum <= TrackBar1.Value AndAlso TrackBar1.Value < sumPointNum + m_ColResult(i).PointNum Then
                    Me.lblUsedWireLengthValue.Text = m_ColResult(i).extension.ToString()
                    Me.lblUsedWeaveWidthValue.Text = m_ColResult(i).weaving.ToString()
                    Me.lblUsedTargetAngleValue.Text = m_ColResult(i).Katamuki.ToString()
                    Me.lblUsedForwardAngleValue.Text = m_ColResult(i).Zenshinkaku.ToString()
                    Me.txtUsedOffsetValueX.Text = m_ColResult(i).Offset.X.ToString()
                    Me.txtUsedOffsetValueY.Text = m_ColResult(i).Offset.Y.ToString()
                    Me.txtUsedOffsetValueZ.Text = m_ColResult(i).Offset.Z.ToString()
                End If
                sumPointNum += m_ColResult(i).PointNum
            Next
        End If

        Dim selIndex As Integer
        Dim selIndexInEdge As Integer
        Dim bRet As Boolean = GetLineIndexUnderTrackBar(TrackBar1.Value, selIndex, selIndexInEdge)

        If bRet Then
            If m_ColResult(selIndex + 1).interference <> InterfereceType.Incomplete Then
                If m_ColResult(selIndex + 1).InterferencePos(selIndexInEdge) <> InterferecePosType.None Then
                    weldWidth = numWeaveWidth.Value / 2
                    If m_ColResult(selIndex + 1).InterferencePos(selIndexInEdge) = InterferecePosType.Left Then
                        weldWidth = weldWidth * (-1)
                    End If
                End If
            End If
        End If

        ToolPathMovePositioner("Narrow")
        ToolPathMoveRobot(weldWidth)

        If True = bRet Then
            SetActiveColorOnOneEdgeInMultiEdges(selIndex)
            DispAngleInfoToForm(selIndex)
            DispWeldInfoWhenScroll(selIndex)
        End If

        m_NumCountEventStop = False
        m_NumPercentEventStop = False
    End Sub

    Private Sub _btn_reverse_Click(sender As Object, e As EventArgs)
        ' List row 0 is "All", so edge lists start at row 1. Selecting "All" or nothing (-1) gives
        ' a negative index and nothing changes.
        Dim edgeIndex As Integer = _ListBox_Edge.SelectedIndex - 1
        If edgeIndex < 0 Then Exit Sub
        ' The edge points and all three V lists are reversed together so each point keeps its own
        ' vectors. The reversed arrays are then copied into the working m_Edges and m_V1s to
        ' m_V3s.
        Array.Reverse(frmView.Instance.m_EdgeList(edgeIndex))
        Array.Reverse(frmView.Instance.m_V1List(edgeIndex))
        Array.Reverse(frmView.Instance.m_V2List(edgeIndex))
        Array.Reverse(frmView.Instance.m_V3List(edgeIndex))
        frmView.Instance.m_Edges = frmView.Instance.m_EdgeList(edgeIndex)
        frmView.Instance.m_V1s.Clear()
        frmView.Instance.m_V1s.AddRange(frmView.Instance.m_V1List(edgeIndex))
        frmView.Instance.m_V2s.Clear()
        frmView.Instance.m_V2s.AddRange(frmView.Instance.m_V2List(edgeIndex))
        frmView.Instance.m_V3s.Clear()
        frmView.Instance.m_V3s.AddRange(frmView.Instance.m_V3List(edgeIndex))
        ' The interference flags are reversed as well so they still match their points after the
        ' flip.
        m_ColResult(_ListBox_Edge.SelectedIndex).InterferencePos.Reverse()
        Dim tmpbmp As New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim pixelColor As System.Drawing.Color = Drawing.SystemColors.ControlDark
        ' Redraws the interference strip. Each point fills a run of columns Width * i / (Maximum -
        ' 1) wide, so width 200 with Maximum 5 puts point 1 in columns 50 to 100. Only the lower
        ' half is painted: height 20 paints rows 9 to 19.
        For index20 = 0 To m_ColResult(_ListBox_Edge.SelectedIndex).InterferencePos.Count - 1
            If TrackBar1.Maximum <> 1 Then
                Dim startPoint As Integer = CInt(PictureBox1.Width * (index20) / (TrackBar1.Maximum - 1))
                Dim endPoint As Integer = CInt(PictureBox1.Width * (index20 + 1) / (TrackBar1.Maximum - 1))
                If index20 = TrackBar1.Maximum - 1 Then
                    startPoint = CInt(PictureBox1.Width * (index20 + 1) / (TrackBar1.Maximum - 1))
                    endPoint = CInt(PictureBox1.Width * (index20) / (TrackBar1.Maximum - 1))
                End If
                ' Clamping keeps SetPixel inside the bitmap at the right edge.
                If startPoint >= tmpbmp.Width Then
                    startPoint = tmpbmp.Width - 1
                End If
                If startPoint < 0 Then
                    startPoint = 0
                End If
                If endPoint >= tmpbmp.Width Then
                    endPoint = tmpbmp.Width - 1
                End If
                For index = CInt((PictureBox1.Height) / 2 - 1) To PictureBox1.Height - 1
                    For index2 = startPoint To endPoint
                        Dim pos As Integer = index20
                        Select Case m_ColResult(_ListBox_Edge.SelectedIndex).InterferencePos(pos)
                            Case InterferecePosType.NotReach
                                pixelColor = Color.Orange
                            Case InterferecePosType.Center
                                pixelColor = Color.Red
                            Case InterferecePosType.Right
                                pixelColor = Color.Red
                            Case InterferecePosType.Left
                                pixelColor = Color.Red
                            Case InterferecePosType.None
                                pixelColor = Color.Aqua
                            Case Else
                                pixelColor = Drawing.SystemColors.ControlDark
                        End Select

                        tmpbmp.SetPixel(index2, index, pixelColor)
                    Next
                Next
            End If
        Next
        ' The old image is disposed only after the new bitmap is assigned, so the PictureBox never
        ' holds a disposed image.
        Dim oldImage As System.Drawing.Image = PictureBox1.Image
        PictureBox1.Image = tmpbmp
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    Private Sub _btn_Basic_Click(sender As Object, e As EventArgs) Handles _btn_Basic.Click

        ''基本姿勢
        frmView.Instance.robotBasicPosture()

    End Sub

    Private Sub _ListBox_Edge_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles _ListBox_Edge.DrawItem
        If e.Index > -1 Then
            ' 机に応じて色を切り替えるためのブラシ
            Dim backBrush As New SolidBrush(e.BackColor)
            Dim foreBrush As New SolidBrush(e.ForeColor)

            ' Selected rows keep the system selection colour. Other rows are coloured from
            ' m_ColResult at the same index, so row 0 ("All") uses entry 0.
            If ((e.State And DrawItemState.Selected) <> DrawItemState.Selected) Then
                ' The default brush is disposed before it is replaced, so no brush is left
                ' undisposed.
                backBrush.Dispose()
                Select Case (m_ColResult(e.Index).interference)
                    Case InterfereceType.Incomplete
                        'バックブラシ
                        backBrush = New SolidBrush(Drawing.SystemColors.ControlDark)
                    Case InterfereceType.NotReach
                        backBrush = New SolidBrush(Color.Orange)
                    Case InterfereceType.Contact
                        backBrush = New SolidBrush(Color.Red)
                    Case InterfereceType.None
                        backBrush = New SolidBrush(Color.Aqua)
                    Case Else
                        backBrush = New SolidBrush(Drawing.SystemColors.ControlDark)
                End Select
            End If
            '項目のテキスト
            Dim rect As Drawing.Rectangle = e.Bounds '項目の範囲
            'ブラシで塗りつぶす
            e.Graphics.FillRectangle(backBrush, rect)
            Dim lst As ListBox = DirectCast(sender, ListBox)
            'フォントで文字列時時
            Dim txt As String = lst.Items(e.Index).ToString
            e.Graphics.DrawString(txt, e.Font, foreBrush, rect)

            If Not backBrush Is Nothing Then
                backBrush.Dispose()
            End If
            If Not foreBrush Is Nothing Then
                foreBrush.Dispose()
            End If
        End If
    End Sub

    Private Sub numWireLength_ValueChanged(sender As Object, e As System.EventArgs)

        ' Nothing is done while the form is hidden, the box is disabled or the form is still
        ' starting up.
        If Me.Visible = False Then Exit Sub
        If Me.numWireLength.Enabled = False Then Exit Sub
        If Me.m_FormInitialized = False Then Exit Sub
        ' The global wire extension for the current robot, torch and tool is updated, and the view
        ' refreshed, only when the value differs. Every angle entry gets the new length either
        ' way.
        If g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1) <> CDbl(Me.numWireLength.Value) Then
            g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1) = CDbl(Me.numWireLength.Value)
            frmView.Instance.changeWireExt(g_CommRobot, g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1))
            If frmView.Instance.Visible = True Then
                frmView.Instance.Activate()
            End If
        End If
        For Each angleItem As Angle In m_AngleList
            angleItem.WireLength = CDbl(Me.numWireLength.Value)
        Next

    End Sub

    'TCH21-772 配管・原点マクロ起動
    '実行する時はアクティブになっていない為、イベント処理を作っておく
    Private Sub numWeaveWidth_ValueChanged(sender As Object, e As EventArgs)
        ' Only the angle entry under the current track bar position gets the new weave width, and
        ' nothing changes if no line is found there.
        If m_FormInitialized = False Then Exit Sub
        Dim selIndex As Integer
        Dim selIndexInEdge As Integer
        Dim bRet As Boolean = GetLineIndexUnderTrackBar(Me.TrackBar1.Value, selIndex, selIndexInEdge)
        If bRet Then
            m_AngleList(selIndex).WeaveWidth = CDbl(Me.numWeaveWidth.Value)
        End If
    End Sub

End Class
