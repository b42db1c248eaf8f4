' Turns a cursor pick on the 3D model into robot jog commands and edits the sphere marks placed on
' the model, and cycles the viewport display style. remoteMove takes the picked point and surface
' normal and maps them from model space into the robot frame. It then shapes a target position and
' direction according to a mode number and hands them to the remote link of the selected robot.
' The mark routines share m_markList, m_currentMark and the model blocks: they create marks
' through MarkCreateSub, then recolour them with MarkSetColor and regenerate the scene.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Graphics
Imports devDept.Geometry
Imports System.Math
Imports System.Data.SqlClient
Imports System.Windows.Forms.Screen
Imports System.Runtime

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

#Region "変数"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '      変数宣言
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'ブロックリスト
    'カレントモデル（グラフィック表示などのブロック）
    'ブロック階層（1:モデル名 2-3:肉厚 ）
    'マークリスト
    'カレントマーク
#End Region


#Region "リモート作業"
    'リモート移動
    Private Function remoteMove(ByVal bCheck As Boolean, ByVal bExt As Boolean, ByVal mode As Integer) As Boolean
        ' Picks a target from the cursor position and the robot's current pose, then sends it;
        ' returns False whenever a needed input is missing or the send fails.
        Dim ii As Integer
        Dim vecRbt(2) As Vector3D
        Dim vecEuler(2) As Vector3D
        Dim angle(2) As Single
        Dim vecWk As Vector3D
        Dim bRet As Boolean
        Dim toolBk(2) As Single

        ' No new command is issued while this robot is still moving.
        If g_RobotMove(g_CommRobot) Then Return False

        Dim pntWk As Point3D = Point3D.Origin
        Dim vecN As Vector3D = Nothing
        Dim Carr As Object = Nothing
        ' Modes 15, 21 and 22 only use the tool approach vector, so they go on without a surface
        ' hit; every other mode needs the picked point.
        If FindTriangleAndVertex(m_CursorPos, vecN, pntWk, Carr) = False Then
            Select Case mode
                Case 15, 21, 22
                Case Else
                    Return False
            End Select
        End If

        ' Joint values 0-5 are loaded and Cptob computes the tool frame; n, o and a are stored
        ' with Y and Z swapped to match the model's axis order.
        If g_RobotKinematic(g_CommRobot, 1) IsNot Nothing Then
            With g_RobotKinematic(g_CommRobot, 1)
                For ii = 0 To 5
                    .angle(ii) = g_RobotPosition(g_CommRobot, ii)
                Next
                .Cptob()
                vecRbt(0) = New Vector3D(.fnx, .fnz, .fny)
                vecRbt(1) = New Vector3D(.fox, .foz, .foy)
                vecRbt(2) = New Vector3D(.fax, .faz, .fay)
            End With
        Else
            ' Without kinematics only modes 12 and 13 continue, because they use only the picked
            ' normal.
            If Not (mode = 12) And Not (mode = 13) Then Return False
        End If

        Dim trOffset As New Transformation(1)
        trOffset = m_rbtOffsetMatrix(g_CommRobot).Clone
        Dim trSouchi As New Transformation(1)
        trSouchi = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
        ' Both transforms must be combined before inverting so the picked point is taken back
        ' through device and robot offsets into the robot base frame.
        Dim trInv As New Transformation(1)
        trInv = trSouchi * trOffset
        trInv.Invert()
        If pntWk IsNot Nothing Then
            pntWk.TransformBy(trInv)
            ' Model coordinates are scaled by 1/1000 to match the robot's position values.
            pntWk /= 1000
        End If
        If vecN IsNot Nothing Then vecN.TransformBy(trInv)
        ' Positions 6-8 are added as extra axis offsets with the same 1/1000 scale; the Z offset
        ' is skipped when attribute 8 has a negative Z direction.
        pntWk.X = pntWk.X + g_RobotPosition(g_CommRobot, 6) / 1000
        pntWk.Y = pntWk.Y + g_RobotPosition(g_CommRobot, 7) / 1000
        If g_RobotAttribute(g_CommRobot, 8).vec.Z < 0 Then
            pntWk.Z = pntWk.Z
        Else
            pntWk.Z = pntWk.Z + g_RobotPosition(g_CommRobot, 8) / 1000
        End If

        Select Case mode
            Case 0
                ' Offsets the target along the tool approach vector by the wire extension
                ' difference, e.g. extensions 20 and 15 give 5/1000 = 0.005, then swaps Y and Z
                ' back to robot order.
                vecN = vecRbt(2) * ((g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 0) - g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)) / 1000)
                Dim dTmp As Double
                dTmp = vecN.Y
                vecN.Y = vecN.Z
                vecN.Z = dTmp
                pntWk += vecN.AsPoint
            Case 1
                If vecN Is Nothing Then Return False
                ' The reversed surface normal, in robot axis order, becomes the approach
                ' direction; GetEuler fills angle from it, which otherwise stays at its initial
                ' zeros.
                vecWk = New Vector3D(vecN.X, vecN.Z, vecN.Y)
                vecWk *= -1
                GetEuler(vecRbt, vecWk, vecEuler, angle)
                vecWk *= (g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 0) - g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)) / 1000
                pntWk += vecWk.AsPoint
            Case 15, 21, 22
                ' Direction is the approach vector scaled by minus RemoteVMove/1000; the target
                ' point is left as picked.
                vecN = vecRbt(2) * (-1 * CSng(g_RegData.RemoteVMove) / 1000)
                Dim dSwap As Double
                dSwap = vecN.Y
                vecN.Y = vecN.Z
                vecN.Z = dSwap
            Case 12, 13
                If vecN Is Nothing Then Return False
                ' Direction is the picked normal scaled by RemoteVMove/1000.
                vecN *= CSng(g_RegData.RemoteVMove) / 1000
            Case 31
                With g_RobotKinematic(g_CommRobot, 1)
                    ' The kinematic tool offsets are swapped for the laser sensor's for this send
                    ' and are restored once it returns.
                    toolBk(0) = .toolx
                    toolBk(1) = .tooly
                    toolBk(2) = .toolz
                    .toolx = g_LaserSensorInfo(g_CommRobot).toolx
                    .tooly = g_LaserSensorInfo(g_CommRobot).tooly
                    .toolz = g_LaserSensorInfo(g_CommRobot).toolz
                End With
        End Select

        ' The undo position is saved only for a real move, never for a check-only call.
        If bCheck = False Then g_CommRemote(g_CommRobot).SaveUndoPosition()
        bRet = g_CommRemote(g_CommRobot).SendPosition(bCheck, bExt, mode, pntWk.AsVector, angle, vecN)
        If bCheck = False Then g_CommRemote(g_CommRobot).SendMyPosition()
        If mode = 31 Then
            With g_RobotKinematic(g_CommRobot, 1)
                .toolx = toolBk(0)
                .tooly = toolBk(1)
                .toolz = toolBk(2)
            End With
        End If
        ' A failure message is shown only for a real move, so check calls stay silent.
        If Not bRet And Not bCheck Then frmMsgBox.Instance.Disp(My.Resources.str9450, MsgBoxStyle.Exclamation, "", False)
        Return bRet
    End Function

    '表示の変更(shift+c)（ロボットは対象外）
    Private Sub SetDispType()
        Dim dtyp As displayType
        Dim FRDispTyp As displayType

        ' Cycles wireframe, rendered without internal wires, shaded, rendered with internal wires,
        ' then back to wireframe; ShowInternalWires tells the two rendered stages apart.
        dtyp = Model1.Viewports(0).DisplayMode
        If dtyp = displayType.Wireframe Then
            FRDispTyp = displayType.Rendered
            Model1.Rendered.ShowInternalWires = False
            Model1.Rendered.EdgeColor = Color.Black
            Model1.Rendered.EdgeColorMethod = edgeColorMethodType.SingleColor
        ElseIf dtyp = displayType.Rendered And Model1.Rendered.ShowInternalWires = False Then
            FRDispTyp = displayType.Shaded
            Model1.Shaded.ShowInternalWires = False
            Model1.Shaded.ShowEdges = False
        ElseIf dtyp = displayType.Shaded Then
            FRDispTyp = displayType.Rendered
            Model1.Rendered.ShowInternalWires = True
            Model1.Rendered.EdgeColorMethod = edgeColorMethodType.EntityColor
        ElseIf dtyp = displayType.Rendered And Model1.Rendered.ShowInternalWires = True Then
            FRDispTyp = displayType.Wireframe
        End If
        ' The chosen mode is applied to every viewport of Model1 but only the first viewport of
        ' Model2.
        For ii As Integer = 0 To Model1.Viewports.Count - 1
            Model1.Viewports(ii).DisplayMode = FRDispTyp
        Next
        Model2.Viewports(0).DisplayMode = FRDispTyp
    End Sub
    'マーク名表示与え
    Private Sub MarkNameDispCol(ByVal Mark As String, ByVal flg As Boolean)
        ' Nothing is done when the requested visibility is already the recorded one.
        If m_MarkDisp = flg Then Exit Sub
        Dim col As Color = Color.Black
        If m_bDispMarkName Then col = Color.White
        Dim flgWk As Boolean
        flgWk = flg
        ' When mark names are shown globally, hiding keeps the text visible but turns it black;
        ' m_MarkDisp still records the requested state through flgWk.
        If m_bDispMarkName And flg = False Then
            col = Color.Black
            flg = True
        End If
        ' Scans the text entities of every block and changes only those whose EntityData equals
        ' the mark name.
        For Each bk As Block In m_Block_list
            For Each ent In bk.Entities
                If ent.EntityData Is Nothing Then Continue For
                If TypeOf ent Is Text Then
                    If ent.EntityData = Mark Then
                        ent.Visible = flg
                        ent.Color = col
                        ent.ColorMethod = colorMethodType.byEntity
                        If flg = True Then
                            m_MarkName = Mark
                        Else
                            m_MarkName = ""
                        End If
                        m_MarkDisp = flgWk
                    End If
                End If
            Next
        Next
    End Sub
#End Region

#Region "マニュアル作業"
    ''' 各辺で中点に位置マークを移動
    Private Sub MarkMidPoint()
        ' Adds a current mark halfway between the current mark and the mark under the cursor, or
        ' between the two parent points MarkParentFix returns.
        If m_markList Is Nothing Then Exit Sub
        If m_currentMark Is Nothing Then Exit Sub
        Dim pntWk As Point3D = Point3D.Origin
        Dim vecWk As Vector3D = Nothing
        Dim Carr As Object = New Object
        ' ポイントがモデル範囲内でない場合
        If FindTriangleAndVertex(m_CursorPos, vecWk, pntWk, Carr) = False Then
            Exit Sub
        Else
            ' The cursor must hit an existing mark (Joint) that is not within 0.001 of the current
            ' mark.
            If TypeOf Carr Is Joint = False Then
                Exit Sub
            Else
                If Point3D.AreEqual(m_currentMark.Position, pntWk, 0.001) Then Exit Sub
            End If
        End If
        Dim pntC As New Point3D
        ' Mark radius is half the configured diameter, e.g. diameter 10 gives 5.
        Dim drum As Double = CDbl(g_RegData.MarkDiameter) / 2
        Dim parents() As Point3D = Nothing
        Dim parent As String = ""
        If MarkParentFix(m_currentMark, CType(Carr, Joint), parents, parent) Then
            pntC = Point3D.MidPoint(m_currentMark.Position, CType(Carr, Joint).Position)
            Call MarkCreateSub(parent, pntC, drum, True)
        Else
            pntC = Point3D.MidPoint(parents(0), parents(1))
            Call MarkCreateSub(parent, pntC, drum, True)
        End If
        Call MarkSetColor()
        Model1.Entities.Regen()
    End Sub


    Private Sub MarkCreateSub(ByRef parentName As String, pos As Point3D, radius As Double,
                              Optional isCurrent As Boolean = False, Optional name As String = "Mark")
        ' The sphere's EntityData starts from the sphmark template, and its second comma-separated
        ' field is replaced with name.
        Dim mrk As New Joint(pos, radius, 1)
        mrk.ColorMethod = colorMethodType.byEntity
        mrk.EntityData = iniEntitydata(enKind.sphmark)
        Dim spdataTmp = mrk.EntityData.ToString().Split(","c)
        spdataTmp(1) = name
        mrk.EntityData = String.Join(",", spdataTmp)
        ' A current mark gets colour 1 and becomes m_currentMark as the last list entry; others
        ' get colour 0. Both kinds are added to the named block and to m_markList.
        If isCurrent Then
            mrk.Color = clsCommFunc.StrColor(g_RegData.MarkColor(1))
            Model1.Blocks(parentName).Entities.Add(mrk)
            m_markList.Add(mrk)
            g_ModelPath.bMark = True
            m_currentMark = m_markList.Item(m_markList.Count - 1)
        Else
            mrk.Color = clsCommFunc.StrColor(g_RegData.MarkColor(0))
            Model1.Blocks(parentName).Entities.Add(mrk)
            m_markList.Add(mrk)
            g_ModelPath.bMark = True
        End If
    End Sub
    ''' 円形に配置：3点が必要（前々のマーク、前のマーク、現在のマーク）
    Private Sub MarkCircle()
        ' Rebuilds the last three marks as a circle through them: a current mark at the centre
        ' plus eight marks around it.
        If m_markList Is Nothing Then Exit Sub
        If m_currentMark Is Nothing Then Exit Sub
        If m_markList.Count < 3 Then Exit Sub
        Dim i As Integer
        Dim bFoundPrev2 As Boolean = False
        Dim posCurrent As New Point3D
        Dim posPrev2 As New Point3D
        Dim posPrev As New Point3D
        posCurrent = m_currentMark.Position.Clone
        ' Walks the list backwards, skipping the current mark; the first other mark found fills
        ' posPrev2, the next one fills posPrev.
        For i = m_markList.Count - 1 To 0 Step -1
            If m_markList.Item(i).Equals(m_currentMark) Then
            Else
                If bFoundPrev2 = False Then
                    posPrev2 = m_markList.Item(i).Position.Clone
                    bFoundPrev2 = True
                Else
                    posPrev = m_markList.Item(i).Position.Clone
                    Exit For
                End If
            End If
        Next
        Dim v1, v2, vc As Vector3D
        v1 = (posPrev2 - posCurrent).AsVector
        v2 = (posPrev - posCurrent).AsVector
        v1.Normalize()
        v2.Normalize()
        vc = Vector3D.Cross(v1, v2)
        ' The cross product of two unit vectors has length sin of their angle, so below 0.001
        ' (about 0.057°) the points are treated as collinear and nothing changes.
        If vc.Length < 0.001 Then Exit Sub
        Dim CircleThere As Circle
        Try
            CircleThere = New Circle(posCurrent, posPrev2, posPrev)
        Catch ex As Exception
            Exit Sub
        End Try

        ' Parents are read from the current mark before the deletions that follow.
        m_Parents = GetParents(m_currentMark)
        Call MarkDelete(2)
        Call MarkDelete(2)
        Call MarkDelete(2)
        Dim drum As Double = CDbl(g_RegData.MarkDiameter) / 2
        ' The centre mark is created first as the current mark, using the first parent as its
        ' block.
        Call MarkCreateSub(m_Parents(0), CircleThere.Center, drum, True)
        ' Rotates the current point about the circle's normal through its centre in 45° steps; i =
        ' 0 keeps the point itself and i = 3 places it at 135°, giving eight evenly spaced marks.
        For i = 0 To 7
            Dim p As New Point3D
            p = posCurrent.Clone
            Dim tr As New Transformation(1)
            tr.Rotation(devDept.Geometry.Utility.DegToRad(45 * i), CircleThere.Plane.AxisZ, CircleThere.Center)
            p.TransformBy(tr)
            Call MarkCreateSub(m_Parents(0), p, drum)
        Next
        Call MarkSetColor()
        Model1.Entities.Regen()
    End Sub

#End Region
End Class
