' Simulates a touch-sense search in which the welding wire is a line segment in the work frame,
' moved step by step along a search direction until it meets a triangle of the work model. The
' segment also counts as touching if either of two copies hits, shifted one wire radius forward
' and back along the search direction. srch_GetWireSegment builds the segment from the robot's
' current TCP and tool axis, srch_FindIntersect advances it with srch_OffsetSegment, and
' srch_GetTcp turns the stopped segment back into a robot-frame TCP; srch_OneDir chains these
' three. Points go into the work frame through getOffsetSouchiMatrix times m_rbtOffsetMatrix, and
' srch_GetTcp applies the inverse, so every place must build that product the same way.
' srch_MoveRobot, srch_CheckDirection and srch_CheckTouch place the TCP, reject vertical
' directions and report existing contact, and the kinematic object holds metres where this code
' uses millimetres.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports NPOI.Util

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two passes. A coarse 1 mm pass only finds which entity is met, through
    ''' srch_FindClosestEntity. A second pass then restarts from the original segment and tests only
    ''' that entity at the requested resolution. refSeg_WF changes only on a detected hit. Example:
    ''' range 3, resolution 1, first coarse hit at 2 mm; the second pass backs off to 1 mm, tries
    ''' 1.0, 1.1, … and a first hit at 1.4 mm becomes the returned segment.
    ''' </summary>
    Private Function srch_FindIntersect(RNo As Integer, ByRef refSeg_WF As devDept.Geometry.Segment3D, vec_WF As devDept.Geometry.Vector3D, range As Double, resolution As Double) As Boolean
        '関数名 srch_FindIntersect
        '機能：溶接電極長さ分の中心線上及び左右端点において検出線と交差しているか確認する
        '返り：True 交差あり
        '    ：False　交差なし
        '引数：RNo     (I/ )ロボット番号(0～2)
        '     ：refSeg_WF   (I/O)検出線開始点
        '     ：vec_WF  (I/O)検出方向ベクトル        
        '作成日:2020/10/18
        '変更日:
        Dim rc_Det As Boolean = False
        ' Half of g_WireDiameter, i.e. the wire radius; it is the offset of the two outer test
        ' segments from the centre line.
        Dim wireDiameter As Double = g_WireDiameter(RNo, g_ToolNo(RNo)) / 2.0
        ' Unit wire axis pointing from P1, the pulled-back start built by srch_GetWireSegment,
        ' toward P0.
        Dim vec_wire As devDept.Geometry.Vector3D = (refSeg_WF.P0 - refSeg_WF.P1).AsVector
        vec_wire.Normalize()
        vec_WF.Normalize()
        ' The cross product is perpendicular to both the wire and the search direction. The 90°
        ' turn about the wire brings it into their common plane, along the part of vec_WF that is
        ' perpendicular to the wire. The two outer segments therefore lie one radius ahead of and
        ' behind the centre line. If vec_WF is parallel to the wire, this cross product is zero.
        Dim vec_perpendicularly As devDept.Geometry.Vector3D = Vector3D.Cross(vec_wire, vec_WF)
        Dim m_tra As New devDept.Geometry.Transformation(1.0)
        m_tra.Rotation(utility.DegToRad(90), vec_wire)
        vec_perpendicularly.TransformBy(m_tra)
        vec_perpendicularly.Normalize()
        Dim seg_WF As devDept.Geometry.Segment3D = refSeg_WF
        Dim seg_WF1 As New devDept.Geometry.Segment3D
        Dim seg_WF2 As New devDept.Geometry.Segment3D
        Dim l_hit1 As IList(Of devDept.Eyeshot.Entities.HitTriangle)
        Dim l_hit2 As IList(Of devDept.Eyeshot.Entities.HitTriangle)
        Dim l_hit3 As IList(Of devDept.Eyeshot.Entities.HitTriangle)
        Dim i As Double
        Dim j As Double
        Dim ent_rfr As Object = Nothing
        Dim m_RBT_OffMat As Transformation = Nothing
        ' Coarse pass: i runs 0, 1, …, range, so floor(range)+1 positions are tried. ent_rfr and
        ' m_RBT_OffMat start as Nothing and are only handed to srch_FindClosestEntity, so a
        ' non-Nothing ent_rfr after the loop means one of these calls found an entity.
        For i = 0 To range Step 1.0
            ' Keeps the form responsive while the search loops.
            Application.DoEvents()
            seg_WF1 = srch_OffsetSegment(seg_WF, (-wireDiameter * vec_perpendicularly).AsPoint)
            seg_WF2 = srch_OffsetSegment(seg_WF, (wireDiameter * vec_perpendicularly).AsPoint)
            If srch_FindClosestEntity(seg_WF, ent_rfr, m_RBT_OffMat) Then
                Exit For
            End If
            If srch_FindClosestEntity(seg_WF1, ent_rfr, m_RBT_OffMat) Then
                Exit For
            End If
            If srch_FindClosestEntity(seg_WF2, ent_rfr, m_RBT_OffMat) Then
                Exit For
            End If
            seg_WF = srch_OffsetSegment(seg_WF, (1.0 * vec_WF).AsPoint)
        Next 'I
        ' No entity met within range: the result is False and refSeg_WF keeps its input value.
        If ent_rfr Is Nothing Then
            Return False
        End If
        ' Restart from the original start point; the coarse pass only chose which entity to test.
        seg_WF = refSeg_WF
        ' Resolution is only compared with 1.0, choosing 1 mm stepping refined to 0.1 mm, or plain
        ' 0.1 mm stepping.
        If resolution >= 1.0 Then
            For i = 0 To range Step 1.0
                seg_WF1 = srch_OffsetSegment(seg_WF, (-wireDiameter * vec_perpendicularly).AsPoint)
                seg_WF2 = srch_OffsetSegment(seg_WF, (wireDiameter * vec_perpendicularly).AsPoint)
                ' ent_rfr is an Object, so FindClosestTriangle is late bound under Option Strict
                ' Off. A non-empty list for any of the three segments counts as contact.
                l_hit1 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF)
                l_hit2 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF1)
                l_hit3 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF2)
                If l_hit1.Count > 0 Or l_hit2.Count > 0 Or l_hit3.Count > 0 Then
                    ' Back off the 1 mm step that just hit and rescan that millimetre in 0.1 mm
                    ' steps. The result then lies within 0.1 mm past the first contact instead of
                    ' 1 mm.
                    seg_WF = srch_OffsetSegment(seg_WF, (-1.0 * vec_WF).AsPoint)
                    ' j runs from 0.0 toward 1.0 in 0.1 steps, so the last position reaches back
                    ' to the coarse position that already hit.
                    For j = 0 To 1.0 Step 0.1
                        seg_WF1 = srch_OffsetSegment(seg_WF, (-wireDiameter * vec_perpendicularly).AsPoint)
                        seg_WF2 = srch_OffsetSegment(seg_WF, (wireDiameter * vec_perpendicularly).AsPoint)
                        l_hit1 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF)
                        l_hit2 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF1)
                        l_hit3 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF2)
                        If l_hit1.Count > 0 Or l_hit2.Count > 0 Or l_hit3.Count > 0 Then
                            refSeg_WF = seg_WF
                            rc_Det = True
                            ' Leaves both loops at once with the refined segment already stored.
                            GoTo Proc_End
                        End If
                        seg_WF = srch_OffsetSegment(seg_WF, (0.1 * vec_WF).AsPoint)
                    Next 'J 0.1mm direction
                Else
                    seg_WF = srch_OffsetSegment(seg_WF, (1.0 * vec_WF).AsPoint)
                End If
            Next 'I 1mm direction
        ElseIf resolution < 1.0 Then
            ' Fine-only pass with range*10+1 positions; for example, range 5 gives 51 positions
            ' with three hit queries each.
            For i = 0 To range Step 0.1
                seg_WF1 = srch_OffsetSegment(seg_WF, (-wireDiameter * vec_perpendicularly).AsPoint)
                seg_WF2 = srch_OffsetSegment(seg_WF, (wireDiameter * vec_perpendicularly).AsPoint)
                l_hit1 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF)
                l_hit2 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF1)
                l_hit3 = ent_rfr.FindClosestTriangle(m_RBT_OffMat, seg_WF2)
                If l_hit1.Count > 0 Or l_hit2.Count > 0 Or l_hit3.Count > 0 Then
                    refSeg_WF = seg_WF
                    rc_Det = True
                    ' The first contact position is kept in refSeg_WF.
                    Exit For
                End If
                seg_WF = srch_OffsetSegment(seg_WF, (0.1 * vec_WF).AsPoint)
            Next 'I 0.1mm direction
        End If
Proc_End:
        Return rc_Det
    End Function

    ''' <summary>
    ''' Adds the same offset to both end points, so length and direction are kept. Callers pass a
    ''' distance times a unit vector as a Point3D; for example, 0.1 * vec_WF moves the segment 0.1
    ''' mm along the search direction.
    ''' </summary>
    Private Function srch_OffsetSegment(seg As devDept.Geometry.Segment3D, offset As devDept.Geometry.Point3D) As devDept.Geometry.Segment3D
        '関数名 srch_OffsetSegment
        '機能：検出線をオフセットする関数
        '返り：オフセットした検出線
        '引数：seg     (I/ )検出線
        '     ：offset   (O/ )オフセット方向及び量
        '作成日:2020/10/18
        '変更日:
        Dim seg_rtn As New devDept.Geometry.Segment3D
        seg_rtn = seg.Clone
        seg_rtn.P0.x = seg.P0.x + offset.x
        seg_rtn.P0.y = seg.P0.y + offset.y
        seg_rtn.P0.z = seg.P0.z + offset.z
        seg_rtn.P1.x = seg.P1.x + offset.x
        seg_rtn.P1.y = seg.P1.y + offset.y
        seg_rtn.P1.z = seg.P1.z + offset.z
        Return seg_rtn
    End Function

    ''' <summary>
    ''' Pulls the TCP back along the tool axis by the first wire-extension value, extends the second
    ''' value forward from there, and moves both points into the work frame. P0 is the far end and
    ''' P1 the pulled-back start, which srch_GetTcp relies on. Example before transforming: TCP
    ''' (100,0,0), axis (0,0,1) and extensions 15 and 20 give P1 (100,0,-15) and P0 (100,0,5).
    ''' </summary>
    Private Function srch_GetWireSegment(RNo As Integer, ByRef refSeg_WF As devDept.Geometry.Segment3D) As Boolean
        '関数名 srch_GetWireSegment
        '機能：TCP(溶接電極先端3次元座標)にTCPに対する検出基点まで移動させるための検出線を設定する
        '返り：True 検出線設定完了
        '    ：False　検出線設定未完了
        '引数：RNo     (I/ )ロボット番号(0～2)
        '作成日:2020/10/18
        '変更日:
        If g_RobotKinematic(RNo, 1) Is Nothing Then
            ' Without a kinematic object for this robot no segment is built, and refSeg_WF keeps
            ' its input value.
            Return False
        End If
        ' Kinematic coordinates are in metres (srch_MoveRobot divides by 1000), so they are scaled
        ' here to millimetres.
        Dim X As Double = g_RobotKinematic(RNo, 1).X * 1000S
        Dim Y As Double = g_RobotKinematic(RNo, 1).Y * 1000S
        Dim Z As Double = g_RobotKinematic(RNo, 1).Z * 1000S
        Dim vec_RBT_WF As New devDept.Geometry.Vector3D
        ' fax/fay/faz give the tool axis along which the wire segment is laid.
        vec_RBT_WF.X = g_RobotKinematic(RNo, 1).fax
        vec_RBT_WF.Y = g_RobotKinematic(RNo, 1).fay
        vec_RBT_WF.Z = g_RobotKinematic(RNo, 1).faz
        vec_RBT_WF.Normalize()

        Dim srchSGStart_WF As New devDept.Geometry.Point3D
        Dim offset As Double = g_WireExt(RNo, g_TorchNo(RNo), g_ToolNo(RNo), 0)
        srchSGStart_WF.X = X - vec_RBT_WF.X * offset
        srchSGStart_WF.Y = Y - vec_RBT_WF.Y * offset
        srchSGStart_WF.Z = Z - vec_RBT_WF.Z * offset
        Dim srchSGEnd_WF As New devDept.Geometry.Point3D
        offset = g_WireExt(RNo, g_TorchNo(RNo), g_ToolNo(RNo), 1)
        srchSGEnd_WF.X = srchSGStart_WF.X + vec_RBT_WF.X * offset
        srchSGEnd_WF.Y = srchSGStart_WF.Y + vec_RBT_WF.Y * offset
        srchSGEnd_WF.Z = srchSGStart_WF.Z + vec_RBT_WF.Z * offset
        Dim srchSGStart_OFF_WF As devDept.Geometry.Point3D = srchSGStart_WF.Clone
        Dim srchSGEnd_OFF_WF As devDept.Geometry.Point3D = srchSGEnd_WF.Clone
        Dim pPoint3D As New devDept.Geometry.Transformation(1.0)
        pPoint3D = m_rbtOffsetMatrix(RNo).Clone
        Dim rcMat As New devDept.Geometry.Transformation(1.0)
        rcMat = getOffsetSouchiMatrix(RNo, Nothing).Clone
        Dim tmpMat As New devDept.Geometry.Transformation(1.0)
        ' The product rcMat * pPoint3D takes robot coordinates into the work frame. srch_GetTcp
        ' inverts this same product and srch_OneDir applies it to the search vector, so all three
        ' must stay alike.
        tmpMat = rcMat * pPoint3D
        srchSGStart_OFF_WF.TransformBy(tmpMat)
        srchSGEnd_OFF_WF.TransformBy(tmpMat)

        ' Argument order puts the far end in P0 and the start in P1.
        Dim srchSegment As New devDept.Geometry.Segment3D _
        (srchSGEnd_OFF_WF, srchSGStart_OFF_WF)
        refSeg_WF = srchSegment
        Return True
    End Function

    ''' <summary>
    ''' Inverse of srch_GetWireSegment. It moves from P1 toward P0 by the first wire extension to
    ''' recover the TCP, then undoes the robot-to-work transformation. With the example there, P1
    ''' (100,0,-15) plus 15 along (0,0,1) gives (100,0,0) again. After srch_FindIntersect has
    ''' shifted the segment, the same steps give the shifted TCP in robot millimetres.
    ''' </summary>
    Private Function srch_GetTcp(RNo As Integer, seg As devDept.Geometry.Segment3D) As devDept.Geometry.Point3D
        '関数名 srch_GetTcp
        '機能：検出線先端よりTCPを算出する関数
        '返り：tcp_WF  TCP座標
        '引数：RNo     (I/ )ロボット番号(0～2)
        '     ：seg   (I/ )検出線
        '作成日:2020/10/18
        '変更日:
        Dim tcp_WF As New devDept.Geometry.Point3D
        tcp_WF.x = seg.P1.x
        tcp_WF.y = seg.P1.y
        tcp_WF.z = seg.P1.z

        Dim v_OFF_WF As New devDept.Geometry.Vector3D
        v_OFF_WF = (seg.P0 - seg.P1).AsVector
        v_OFF_WF.Normalize()
        Dim offset As Double = g_WireExt(RNo, g_TorchNo(RNo), g_ToolNo(RNo), 0)
        Dim tcp_OFF_WF As New devDept.Geometry.Point3D
        tcp_OFF_WF = tcp_WF + offset * v_OFF_WF

        Dim invOffsetMatrix As New Transformation(1.0)
        invOffsetMatrix = m_rbtOffsetMatrix(RNo).Clone
        Dim rcMat As New devDept.Geometry.Transformation(1.0)
        rcMat = getOffsetSouchiMatrix(RNo, Nothing).Clone
        Dim tmpMat As New devDept.Geometry.Transformation(1.0)
        tmpMat = rcMat * invOffsetMatrix
        ' Inverting the product maps work-frame points back into robot coordinates.
        tmpMat.Invert()
        tcp_OFF_WF.TransformBy(tmpMat)
        Return tcp_OFF_WF
    End Function

    ''' <summary>
    ''' x_SF is the search direction itself, y_SF a horizontal vector perpendicular to it, and z_SF
    ''' = x_SF × y_SF completes the set. Example: vec_RF (1,0,0) gives y_SF (0,-1,0) and z_SF
    ''' (0,0,-1). The matrix is built from these axes at the origin and then inverted, and the
    ''' function always returns True.
    ''' </summary>
    Private Function srch_GetSearchMatrix(vec_RF As devDept.Geometry.Vector3D, ByRef x_SF As devDept.Geometry.Vector3D, ByRef y_SF As devDept.Geometry.Vector3D, ByRef z_SF As devDept.Geometry.Vector3D, ByRef srchMatrix As devDept.Geometry.Transformation) As Boolean
        '関数名 srch_GetSearchMatrix
        '機能：検出軸にあったベクトルを元に検出軸と平行な面のxyz軸設定/面と垂直なベクトル(検出ベクトル)及びその3点の軸を求める座標変換マトリックスを設定する
        '返り：True 軸及びマトリックス設定完了
        '    ：False　軸及びマトリックス設定未完了
        '引数：vec_RF  (I/ )元にするベクトル
        '     ：x_SF (I/O)検出軸と並行な面のX軸(検出軸と垂直・Y軸と垂直なベクトル)
        '     ：y_SF (I/O)検出軸と並行な面のY軸(検出軸と並行・Z軸と垂直なベクトル)
        '     ：z_SF (I/O)検出軸と並行な面のZ軸(検出ベクトル)
        '     ：srchMatrix (I/O)検出軸にあった軸を求める座標変換マトリックス
        '作成日:2020/10/18
        '変更日:

        vec_RF.Normalize()

        x_SF = vec_RF.Clone
        x_SF.Normalize()

        ' And binds tighter than Or, so this tests exact +Z or exact −Z. Such vectors have no
        ' horizontal part to rotate, so (1,0,0) is used as y_SF; for (0,0,1) this gives z_SF
        ' (0,1,0). A direction only slightly off vertical takes the other branch.
        If vec_RF.X = 0 And vec_RF.Y = 0 And vec_RF.z = 1.0 Or _
        vec_RF.X = 0 And vec_RF.Y = 0 And vec_RF.z = -1.0 Then
            y_SF = New devDept.Geometry.Vector3D(1.0, 0.0, 0.0)
        Else
            y_SF.X = vec_RF.X
            y_SF.Y = vec_RF.Y
            y_SF.Z = 0.0
            Dim m_tra As New devDept.Geometry.Transformation(1.0)
            ' Turning the horizontal projection −90° about Z keeps y_SF horizontal and
            ' perpendicular to vec_RF.
            m_tra.Rotation(utility.DegToRad(-90.0), New devDept.Geometry.Vector3D(0.0, 0.0, 1.0))
            y_SF.TransformBy(m_tra)
            y_SF.Normalize()
        End If

        z_SF = Vector3D.Cross(x_SF, y_SF)
        z_SF.Normalize()
        srchMatrix = New devDept.Geometry.Transformation(New devDept.Geometry.Point3D(0.0, 0.0, 0.0), x_SF, y_SF, z_SF)
        srchMatrix.Invert()

        Return True
    End Function

    ''' <summary>
    ''' Transforms vec_RF into the work frame with the same product used for the wire segment.
    ''' srch_FindIntersect then moves the segment to first contact, and srch_GetTcp turns it back
    ''' into a robot-frame TCP in refHitTcp_RF. A missing kinematic state and no contact within
    ''' range both set message FF_View_29 and return False, leaving refHitTcp_RF unchanged; on
    ''' success message is not touched.
    ''' </summary>
    Private Function srch_OneDir(RNo As Integer, vec_RF As devDept.Geometry.Vector3D, range As Double, resolution As Double, ByRef refHitTcp_RF As devDept.Geometry.Point3D, ByRef message As String) As Boolean
        '関数名 srch_OneDir
        '機能：変位補正関数(単方向検出)
        '返り：True 変位補正完了
        '    ：False　変位補正未完了
        '引数：RNo     (I/ )ロボット番号(0～2)
        '     ：vec_RF  (I/ )検出方向ベクトル(ロボット座標系)
        '     ：range(I/ )検出距離(1.0 mm)
        '     ：resolution (I/ )分解能指定(検出距離を100等分した数で設定)
        '     ：refHitTcp_RF  (I/O)検出位置(ロボット座標系)
        '作成日:2020/10/18
        '変更日:
        Dim mptSeg_WF As New devDept.Geometry.Segment3D
        Dim rc_srchSegment As Boolean = srch_GetWireSegment(RNo, mptSeg_WF)
        If rc_srchSegment = True Then
            Dim srchVec_OFF_WF As New devDept.Geometry.Vector3D
            srchVec_OFF_WF = vec_RF.Clone
            Dim pPoint3D As New devDept.Geometry.Transformation(1.0)
            pPoint3D = m_rbtOffsetMatrix(RNo).Clone
            Dim rcMat As New devDept.Geometry.Transformation(1.0)
            rcMat = getOffsetSouchiMatrix(RNo, Nothing).Clone
            Dim Offmat As New devDept.Geometry.Transformation(1.0)
            Offmat = rcMat * pPoint3D
            srchVec_OFF_WF.TransformBy(Offmat)
            Dim rc_srchDet As Boolean = srch_FindIntersect(RNo, mptSeg_WF, srchVec_OFF_WF, range, resolution)
            If rc_srchDet = True Then
                refHitTcp_RF = srch_GetTcp(RNo, mptSeg_WF)
                Return True
            End If
        End If
        message = My.Resources.ResourceManager.GetString("FF_View_29")
        Return False
    End Function

    ''' <summary>ロボットを検出基点まで移動させる関数</summary>
    ''' <returns>True 検出基点までの移動完了 False　検出基点までの移動未完了</returns>
    ''' <param name="animation">I/ ) True アニメーション実施 False アニメーション未実施</param>
    ''' <param name="pause">(I/ ) アニメーション時の一時停止時間(ms)</param>
    ''' <param name="RNo">(I/ ) ロボット番号(0～2)</param>
    ''' <param name="SP">(I/ ) ロボットタイプ(1:1号機、2:2号機)</param>
    ''' <param name="startPos_RF">(I/ ) ロボットTCP座標系(ロボット座標系)</param>
    ''' <param name="startEul_RF">(I/ ) 各軸角度</param>
    Public Function srch_MoveRobot(animation As Boolean, pause As Integer, RNo As Byte, SP As Byte, startPos_RF As devDept.Geometry.Point3D, startEul_RF As devDept.Geometry.Point3D) As Boolean
        '関数名 srch_MoveRobot
        '機能：ロボットを検出基点まで移動させる関数
        '返り：True 検出基点までの移動完了
        '    ：False　検出検出基点までの移動未完了
        '引数：RNo     (I/ )ロボット番号(0～2)
        '     ：SP （I)ロボットタイプ(1:1号機、2:2号機)
        '     ：startPos_RF （I)TCP検出開始点座標 
        '     ：startEul_RF （I)TCP検出開始点姿勢 
        '作成日:2020/10/18
        '変更日:

        If (g_RobotKinematic(RNo, 1)) Is Nothing Then
            ' Without a kinematic object for this robot the pose cannot be set.
            Return False
        End If
        ' TCPを検出開始点へ移動
        g_RobotKinematic(RNo, 1).sp = SP
        ' Millimetre input is stored in metres, the inverse of the ×1000 in srch_GetWireSegment;
        ' the Euler angles are copied as given.
        g_RobotKinematic(RNo, 1).X = startPos_RF.x / 1000.0
        g_RobotKinematic(RNo, 1).Y = startPos_RF.y / 1000.0
        g_RobotKinematic(RNo, 1).Z = startPos_RF.z / 1000.0
        g_RobotKinematic(RNo, 1).a = startEul_RF.x
        g_RobotKinematic(RNo, 1).b = startEul_RF.y
        g_RobotKinematic(RNo, 1).c = startEul_RF.z
        ' TCPを検出開始点へ移動できるか確認
        If g_RobotKinematic(RNo, 1).Cbtop(True) = False Then
            ' The position, angles and sp written above stay in the kinematic object even when
            ' this check fails. Only g_RobotPosition and the display are left as they were.
            Return False
        End If
        ' TCPを検出開始点へ移動時の軸角度を元にg_RobotPositionへ設定
        Dim i As Integer
        ' Copies the six joint angles of the new pose into g_RobotPosition for this robot.
        For i = 0 To 5
            g_RobotPosition(RNo, i) = g_RobotKinematic(RNo, 1).angle(i)
        Next
        ' The robot is redrawn at the new pose only when animation is True; the joint values are
        ' stored either way.
        If animation = True Then
            'ロボットをTCPを検出開始点へ移動した状態で表示
            animationExe(True, True, False)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rejects search vectors that point exactly along robot +Z or −Z, the same case that
    ''' srch_GetSearchMatrix handles with a fixed y axis. Normalizing first means (0,0,5) is
    ''' rejected as well, while (0.001,0,1) passes. message is set only on rejection.
    ''' </summary>
    Private Function srch_CheckDirection(vec As devDept.Geometry.Vector3D, ByRef message As String) As Boolean
        '関数名 srch_CheckDirection
        '機能：検出ベクトルがロボット座標系のZ軸方向でないか確認する
        '返り：True 完了
        '    ：False　未完了
        '引数：vec  (I/ )元にするベクトル
        '作成日:2020/10/18
        '変更日:
        vec.Normalize()

        If vec.X = 0 And vec.Y = 0 And vec.z = 1.0 Or _
        vec.X = 0 And vec.Y = 0 And vec.z = -1.0 Then
            message = My.Resources.ResourceManager.GetString("FF_View_30")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks the wire at its current position only, without stepping. The centre segment and its
    ''' two copies one radius ahead and behind along vec_WF are queried against m_work_root with
    ''' Model2.Blocks. Here True means contact and sets FF_View_31. False covers both no contact and
    ''' no kinematic state, and leaves message unchanged.
    ''' </summary>
    Private Function srch_CheckTouch(RNo As Integer, vec_WF As devDept.Geometry.Vector3D, ByRef message As String) As Boolean
        '関数名 srch_CheckTouch
        '機能：溶接電極がワークに接触しているかを確認する(接触している場合は変位補正を行わない)
        '返り：True  接触している
        '    ：False　接触していない
        '引数：RNo  (I/ )ロボット番号
        '     ：vec_WF  (I/ )検出基点からオフセットする方向及び量を示す
        '     ：message (I/ )エラーメッセージ
        '作成日:2020/10/18
        '変更日:
        Dim seg_WF As New devDept.Geometry.Segment3D
        Dim rc_srchSegment As Boolean = srch_GetWireSegment(RNo, seg_WF)
        If rc_srchSegment Then
            ' Same radius and offset construction as srch_FindIntersect, so this check and the
            ' search treat the wire's width alike.
            Dim wireDiameter As Double = g_WireDiameter(RNo, g_ToolNo(RNo)) / 2.0
            Dim vec_wire As devDept.Geometry.Vector3D = (seg_WF.P0 - seg_WF.P1).AsVector
            vec_wire.Normalize()
            vec_WF.Normalize()
            Dim vec_perpendicularly As devDept.Geometry.Vector3D = Vector3D.Cross(vec_wire, vec_WF)
            Dim m_tra As New devDept.Geometry.Transformation(1.0)
            m_tra.Rotation(utility.DegToRad(90), vec_wire)
            vec_perpendicularly.TransformBy(m_tra)
            vec_perpendicularly.Normalize()
            Dim seg_WF_Center As devDept.Geometry.Segment3D = seg_WF
            Dim seg_WF_P0 As New devDept.Geometry.Segment3D
            Dim seg_WF_P1 As New devDept.Geometry.Segment3D
            seg_WF_P0 = srch_OffsetSegment(seg_WF_Center, (-wireDiameter * vec_perpendicularly).AsPoint)
            seg_WF_P1 = srch_OffsetSegment(seg_WF_Center, (wireDiameter * vec_perpendicularly).AsPoint)

            Dim l_hit1 As IList(Of devDept.Eyeshot.Entities.HitTriangle) =
            m_work_root.FindClosestTriangle(seg_WF_Center, Model2.Blocks)
            Dim l_hit2 As IList(Of devDept.Eyeshot.Entities.HitTriangle) =
                m_work_root.FindClosestTriangle(seg_WF_P0, Model2.Blocks)
            Dim l_hit3 As IList(Of devDept.Eyeshot.Entities.HitTriangle) =
                m_work_root.FindClosestTriangle(seg_WF_P1, Model2.Blocks)

            If l_hit1.Count > 0 Or
                l_hit2.Count > 0 Or
                l_hit3.Count > 0 Then
                message = My.Resources.ResourceManager.GetString("FF_View_31")
                Return True
            End If
        End If

        Return False
    End Function

End Class
