' Builds lists of intermediate robot teach points between taught positions for three kinds of
' motion: joint-space interpolation (ExMovej), straight-line Cartesian interpolation (ExMoveL) and
' a circular arc through start, middle and end points (ExMoveArc with CmpMoveArc). Every position
' is a 16-element string array: element 0 is a byte-sized flag word, 1–3 are X/Y/Z, 4–6 are A/B/C
' orientation, and 7–15 are further axis values interpolated linearly. Each Ex method clears its
' own list and fills the shared m_MovPara with start/end values held as integers scaled by
' mc_Long. It then computes per-step increments and appends the start point, Cnt-1 generated
' points and the end point. Joint/pose conversion goes through g_RobotKinematic: Cbtop fills
' angle() from x..c, and Cptob fills x..c from angle(). The Get*Posi functions and Get*Cnt
' properties read the lists back afterwards.
Imports System.Collections.Generic
Imports devDept.Geometry

''' <summary>
''' 教示機能クラス
''' </summary>
Public Class clsTeachTool
   'ロボット原点からのPOSIは
   '    X=-946.509  Y=2096.453      Z=1531.035
   '    RX=-179.988 RY=-0.226531    RZ=130.517 
   'でしたのでこの位置をベースとする

#Region "定数宣言"
   ''' <summary>
   ''' Fixed-point scale: 12.34567 becomes 1234567 as an Integer. 18000000 and 36000000 below are
   ''' 180 and 360 at this scale. CInt overflows for magnitudes above about 21474.8.
   ''' </summary>
   Public Const mc_Long As Integer = 100000 'mm単位の長さの乗数
#End Region

#Region "部分構造体"
   '円弧用構造体を定義：円弧関数で使用する
   Public Structure MoveArc   'Arc補間用パラメータ構造体
      ''' <summary>
      ''' Columns n, o, a map a point in the arc's plane frame (origin at the start point, x axis
      ''' toward the middle point) into base axes; zmulmv applies it.
      ''' </summary>
      Public mat As Positf                  'ユーザ座標-ベース座標変換行列
      Public firstPos As Vector3D           'Arc移動開始位置
      ''' <summary>
      ''' Index 0 and 1 are the running angles (radians, about the centre) for the start→middle and
      ''' middle→end segments, advanced once per step by addAng. Index 2 holds the end point's
      ''' angle.
      ''' </summary>
      <VBFixedArray(2)>
      Public settingAng() As Double         'Arc上中間位置（前位置）
      ''' <summary>
      ''' Radians added per step to settingAng(0) and settingAng(1) respectively.
      ''' </summary>
      <VBFixedArray(1)>
      Public addAng() As Double               'CurrentPosじてぃに Addする角度 停止の場合はAddAngに０ｆを代入する
      ''' <summary>
      ''' Distance from the plane-frame origin (the start point) to the centre, which equals the
      ''' radius because the centre is equidistant from all three points.
      ''' </summary>
      Public radius As Double               'Arc半径
      ''' <summary>
      ''' Centre in plane-frame coordinates with z = 0, not in base coordinates.
      ''' </summary>
      Public centerPos As Vector3D          'Arc中心位置

      ''' <summary>
      ''' Structure fields cannot be given initial arrays, so this must run before settingAng or
      ''' addAng is indexed, or they are Nothing.
      ''' </summary>
      Public Sub Initialize()
         ReDim settingAng(2)                 'Arc上中間位置（前位置）
         ReDim addAng(1)                    'CurrentPosじてぃに Addする角度 停止の場合はAddAngに０ｆを代入する
         Me.firstPos = New Vector3D(0, 0, 0)  'Arc移動開始位置
         Me.centerPos = New Vector3D(0, 0, 0) 'Arc中心位置
      End Sub
   End Structure

#End Region

   ''' <summary>
   ''' Allocates every array inside m_MovPara; without this the first Ex call throws on indexing
   ''' lPos or lAng.
   ''' </summary>
   Public Sub New()
      Me.m_MovPara.Initialize()
   End Sub

   ''' <summary>
   ''' MoveJの追加点数
   ''' </summary>
   Public ReadOnly Property GetExMoveJCnt As Integer
      Get
         ' After a successful Ex call each count is Cnt + 1 (start, Cnt-1 generated, end). After a
         ' failed call it can be zero or partial, because the list is cleared before checks that
         ' can fail.
         Return Me.m_ExMoveJ.Count
      End Get
   End Property

   ''' <summary>
   ''' MoveLの追加点数を取得する
   ''' </summary>
   Public ReadOnly Property GetExMoveLCnt As Integer
      Get
         Return Me.m_ExMoveLine.Count
      End Get
   End Property

   ''' <summary>
   ''' MoveArcの追加点数を取得する
   ''' </summary>
   Public ReadOnly Property GetExMoveArcCnt As Integer
      Get
         Return Me.m_ExMoveArc.Count
      End Get
   End Property

   ''' <summary>
   ''' Arc補間追加点通過時の情報
   ''' </summary>
   Private m_MovPara As MoveParameter

   ''' <summary>
   ''' MoveJの追加点
   ''' </summary>
   Private m_ExMoveJ As New List(Of String())

   ''' <summary>
   ''' MoveLの追加点
   ''' </summary>
   Private m_ExMoveLine As New List(Of String())

   ''' <summary>
   ''' MoveAの追加点
   ''' </summary>
   Private m_ExMoveArc As New List(Of String())

#Region "MoveJ数値計算"
   ''' <summary>
   ''' MoveJ（関節補間）の追加点を取得する
   ''' </summary>
   ''' <param name="StartPosi">開始位置</param>
   ''' <param name="EndPosi">終了位置</param>
   ''' <param name="Cnt">移動点数</param>
   ''' <returns>登録可否</returns>
   ''' <remarks>
   ''' MoveJ（関節補間）
   ''' </remarks>
   Public Function ExMovej(ByVal StartPosi() As String,
                           ByVal EndPosi() As String,
                           ByVal Cnt As Integer) As Boolean

      ' Rejected before Clear, so a too-small Cnt leaves the previous point list in place.
      If (Cnt < 3) Then Return False
      ' check計算回数 や positon data の check と write を行う

      '全動作点を消去する
      Me.m_ExMoveJ.Clear()

      '追加した点を算出して行く
      Dim lStart(1, 15) As String
      ' Both arrays must have at least 16 elements or this throws.
      For i = 0 To 15
         lStart(0, i) = StartPosi(i)
         lStart(1, i) = EndPosi(i)
      Next

      '増分を求める
      Dim add_lDeviceValue(15) As Integer       'device word information for movement発進位置　＝　ターゲットー現在位置

      'スタート位置、終了位置をメンバ変数に登録する
      For i = 0 To 1
         ' Column 0 keeps the flag word unscaled in both lPos and lAng.
         Me.m_MovPara.lPos(i, 0) = CInt(lStart(i, 0))
         Me.m_MovPara.lAng(i, 0) = CInt(lStart(i, 0))
      Next

      ' One kinematics object from the global table is reused for both points and for the later
      ' conversions.
      Dim Kinematic_1 = g_RobotKinematic(g_RobotGroup, 0)
      Dim index As Integer: Dim i1 As Integer
      For i = 0 To 1
         Kinematic_1.sp = CByte(lStart(i, 0))
         Kinematic_1.x = CDbl(lStart(i, 1)) / 1000.0#
         Kinematic_1.y = CDbl(lStart(i, 2)) / 1000.0#
         Kinematic_1.z = CDbl(lStart(i, 3)) / 1000.0#
         Kinematic_1.a = CDbl(lStart(i, 4))
         Kinematic_1.b = CDbl(lStart(i, 5))
         Kinematic_1.c = CDbl(lStart(i, 6))

         ' Converts the pose to six joint angles, stored scaled: 12.34567 becomes 1234567. If
         ' either point fails, the function returns False with the list already empty.
         If Kinematic_1.Cbtop(True) Then ' Kinematic data to angle 
            For index = 0 To 5
               Me.m_MovPara.lAng(i, index + 1) = CInt(Kinematic_1.angle(index) * mc_Long)
               If (i = 1) Then
                  'End角度も入力された場合
                  Me.m_MovPara.lEndAng(index + 1) = CInt(Kinematic_1.angle(index) * mc_Long)
               End If
            Next
         Else
            Return False
         End If
      Next
      Kinematic_1 = Nothing

      For i = 0 To 1
         For index = 7 To 15
            ' Elements 7–15 are scaled the same way. lEndAng is written for both rows, so the end
            ' point's value, written last, is what remains.
            Me.m_MovPara.lAng(i, index) = CInt(CDbl(lStart(i, index)) * 100000.0) '角度の単位の変更
            Me.m_MovPara.lEndAng(index) = CInt(CDbl(lStart(i, index)) * 100000.0)
         Next
      Next

      '軸ごとの偏差を求める（度単位）
      For i1 = 1 To 15
         ' Per-axis change from start to end in scaled units.
         add_lDeviceValue(i1) = Me.m_MovPara.lAng(1, i1) - Me.m_MovPara.lAng(0, i1)
      Next

      For i = 1 To 15
         '偏差から点数で割り増分を求める（1点あたりの移動量）
         Me.m_MovPara.addAng(0, i) = CInt(add_lDeviceValue(i) / CDbl(Cnt))

         ' A nonzero change that rounds to a zero step is forced to ±1 so the axis still moves.
         ' For example, a change of 10 with Cnt 30 gives 0.33, which becomes 1.
         If (add_lDeviceValue(i) <> 0) And (Me.m_MovPara.addAng(0, i) = 0) Then
            If (add_lDeviceValue(i) > 0) Then
               Me.m_MovPara.addAng(0, i) = 1
            Else
               Me.m_MovPara.addAng(0, i) = -1
            End If
         End If
      Next

      '総点数をセットする
      Me.m_MovPara.lEndCount = Cnt

      Dim movedata_ex(15) As String 'ある中間点データ6軸角度、アーム長、全ビット
      Dim movedata_db(15) As Double 'ある中間点データ6軸角度、アーム長、全ビット

      'スタート点はそのまま追加する
      For index = 0 To 15
         ' Element values are copied into a new array, so later changes to StartPosi do not reach
         ' the list.
         movedata_ex(index) = StartPosi(index)
      Next
      '開始位置をセットする
      Me.m_ExMoveJ.Add(movedata_ex)

      Dim Kinematic = g_RobotKinematic(g_RobotGroup, 0)
      'MoveJは単純増分とする
      For n = 1 To Cnt - 1
         For index = 0 To 5
            Me.m_MovPara.lAng(0, index + 1) += Me.m_MovPara.addAng(0, index + 1)
            ' The quotient is formed as Single before being stored as Double.
            movedata_db(index + 1) = Me.m_MovPara.lAng(0, index + 1) / CSng(clsTeachTool.mc_Long) '角度data to double
            Kinematic.angle(index) = movedata_db(index + 1)

         Next
         ' A fresh array per step, so list entries never share storage.
         movedata_ex = New String(15) {}
         ' Converts accumulated joint angles back to a pose. A failure returns False, leaving only
         ' the points built so far in the list.
         If Kinematic.Cptob Then
            movedata_ex(0) = CStr(Kinematic.sp)
            movedata_ex(1) = CStr(Kinematic.x * CShort(1000))
            movedata_ex(2) = CStr(Kinematic.y * CShort(1000))
            movedata_ex(3) = CStr(Kinematic.z * CShort(1000))
            movedata_ex(4) = CStr(Kinematic.a)
            movedata_ex(5) = CStr(Kinematic.b)
            movedata_ex(6) = CStr(Kinematic.c)
         Else
            Return False
         End If
         ' Elements 7–15 bypass the kinematics and are stepped directly.
         For index = 7 To 15
            Me.m_MovPara.lAng(0, index) += Me.m_MovPara.addAng(0, index)   '角度軸の増分
            movedata_db(index) = Me.m_MovPara.lAng(0, index) / CSng(clsTeachTool.mc_Long) '角度data to double
            movedata_ex(index) = CStr(movedata_db(index))
         Next
         Me.m_ExMoveJ.Add(movedata_ex)
      Next
      Kinematic = Nothing

      'End点の追加
      movedata_ex = New String(15) {}
      For index = 0 To 15
         movedata_ex(index) = EndPosi(index)
      Next
      Me.m_ExMoveJ.Add(movedata_ex)

      '成功
      Return True
   End Function

   ''' <summary>
   ''' MoveJの追加点を取得する
   ''' </summary>
   Public Function GetMoveJPosi(ByVal index As Integer, ByRef strPos() As String) As Boolean
      If (index < 0) Or (index > Me.m_ExMoveJ.Count - 1) Then Return False
      strPos = Me.m_ExMoveJ.Item(index)
      Return True
   End Function
#End Region

#Region "直線追加点"
   ''' <summary>
   ''' Straight-line interpolation: X/Y/Z and A/B/C are stepped directly in scaled Cartesian units,
   ''' not through joint angles. Element 0 of every generated point is taken from the end point.
   ''' </summary>
   Public Function ExMoveL(ByVal StartPosi() As String,
                           ByVal EndPosi() As String,
                           ByVal Cnt As Integer) As Boolean
      'Verifing the amount of calculated points and
      'the position data is created and verified.
      If (Cnt < 3) Then Return False  'PLCからは１ずつ増やされた点数がくるので、最低３以上である

      '全動作点を消去する
      Me.m_ExMoveLine.Clear()

      '追加した点を算出して行く
      Dim lStart(1, 15) As String
      For i = 0 To 15
         lStart(0, i) = StartPosi(i)
         lStart(1, i) = EndPosi(i)
      Next

      '増分を求める
      Dim sp(1) As Byte
      'スタート位置、終了位置をメンバ変数に登録する
      For i = 0 To 1
         ' CByte throws if element 0 is outside 0–255.
         sp(i) = CByte(lStart(i, 0))
         Me.m_MovPara.lPos(i, 0) = CInt(lStart(i, 0))
         Me.m_MovPara.lAng(i, 0) = CInt(lStart(i, 0))
      Next

      ' Rejects the move when start and end differ in flag bits 2, 4 or 8 (CheckSp).
      If CheckSp(sp) = False Then     'Ｚスイッチのチェック
         Return False
      End If
      Dim index As Integer
      For i = 0 To 1
         Me.m_MovPara.lPos(i, 0) = CInt(lStart(i, 0))
         For index = 1 To 6
            ' A pose value of 1234.5 is stored as 123450000.
            Me.m_MovPara.lPos(i, index) = CInt(CDbl(lStart(i, index)) * 100000.0) '座標の単位の変更
         Next

      Next

      For i = 0 To 1
         For index = 7 To 15
            Me.m_MovPara.lAng(i, index) = CInt(CDbl(lStart(i, index)) * 100000.0) '角度の単位の変更
            If (i = 1) Then
               Me.m_MovPara.lEndAng(index) = CInt(CDbl(lStart(i, index)) * 100000.0)
            End If
         Next
      Next
      Dim add_lDeviceValue(15) As Integer       'device word information for moving position
      Dim add_lPosiValue(6) As Integer       'device word information for moving position

      For i1 = 1 To 15
         add_lDeviceValue(i1) = Me.m_MovPara.lAng(1, i1) - Me.m_MovPara.lAng(0, i1)
      Next

      'X軸からZ軸まで
      For i1 = 1 To 3
         add_lPosiValue(i1) = Me.m_MovPara.lPos(1, i1) - Me.m_MovPara.lPos(0, i1)  'X、Y、Z軸
      Next
      'A軸からC軸まで
      For i1 = 4 To 6
         ' Orientation deltas of 180 degrees or more are moved by 360 so the shorter way round is
         ' taken. A from 170 to -170 gives -34000000 + 36000000 = 2000000, which is +20 degrees.
         ' Generated values are not wrapped back, so intermediate points can read above 180.
         add_lPosiValue(i1) = Me.m_MovPara.lPos(1, i1) - Me.m_MovPara.lPos(0, i1) 'A、B、C軸
         If Math.Abs(add_lPosiValue(i1)) >= 18000000 Then
            If add_lPosiValue(i1) >= 0 Then
               add_lPosiValue(i1) = add_lPosiValue(i1) - 36000000
            ElseIf add_lPosiValue(i1) < 0 Then
               add_lPosiValue(i1) = add_lPosiValue(i1) + 36000000
            End If
         End If
      Next

      For i = 1 To 15
         ' Same rounding and ±1 forcing as in ExMovej, for elements 1–15.
         Me.m_MovPara.addAng(0, i) = CInt(add_lDeviceValue(i) / CDbl(Cnt))

         If (add_lDeviceValue(i) <> 0) And (Me.m_MovPara.addAng(0, i) = 0) Then
            If (add_lDeviceValue(i) > 0) Then
               Me.m_MovPara.addAng(0, i) = 1
            Else
               Me.m_MovPara.addAng(0, i) = -1
            End If
         End If
      Next
      ' X/Y/Z steps get the same ±1 forcing.
      For i = 1 To 3
         Me.m_MovPara.addPos(0, i) = CInt(add_lPosiValue(i) / CDbl(Cnt))  'X、Y、Z軸
         If (add_lPosiValue(i) <> 0) And (Me.m_MovPara.addPos(0, i) = 0) Then
            If (add_lPosiValue(i) > 0) Then
               Me.m_MovPara.addPos(0, i) = 1
            Else
               Me.m_MovPara.addPos(0, i) = -1
            End If
         End If

      Next
      'A軸からC軸まで
      For i1 = 4 To 6
         ' A/B/C steps are only rounded, so a very small orientation change can give a zero step.
         Me.m_MovPara.addPos(0, i1) = CInt(add_lPosiValue(i1) / CDbl(Cnt))  'A、B、C軸
      Next
      '総点数をセットする
      Me.m_MovPara.lEndCount = Cnt

      Dim Movedata_ex(15) As String 'ある中間点データ6軸角度、アーム長、全ビット
      Dim Movedata_ang_db(15) As Double 'ある中間点データ6軸角度、アーム長、全ビット
      Dim Movedata_posi_db(6) As Double 'ある中間点データ6軸角度、アーム長、全ビット

      'スタート点はそのまま追加する
      For index = 0 To 15
         Movedata_ex(index) = StartPosi(index)
      Next
      '開始位置をセットする
      Me.m_ExMoveLine.Add(Movedata_ex)

      ' Row 0 of lPos and lAng accumulates from the start values, one increment per generated
      ' point.
      For n = 1 To Cnt - 1
         For index = 0 To 5
            Me.m_MovPara.lPos(0, index + 1) += Me.m_MovPara.addPos(0, index + 1)
            Me.m_MovPara.lAng(0, index + 1) += Me.m_MovPara.addAng(0, index + 1)
            Movedata_posi_db(index + 1) = Me.m_MovPara.lPos(0, index + 1) / clsTeachTool.mc_Long
            Movedata_ang_db(index + 1) = Me.m_MovPara.lAng(0, index + 1) / clsTeachTool.mc_Long
         Next
         Movedata_ex = New String(15) {}
         ' Every generated point carries the end point's flag word.
         Movedata_ex(0) = lStart(1, 0)
         Movedata_ex(1) = CStr(Movedata_posi_db(1))
         Movedata_ex(2) = CStr(Movedata_posi_db(2))
         Movedata_ex(3) = CStr(Movedata_posi_db(3))
         Movedata_ex(4) = CStr(Movedata_posi_db(4))
         Movedata_ex(5) = CStr(Movedata_posi_db(5))
         Movedata_ex(6) = CStr(Movedata_posi_db(6))

         ' Elements 7–15 are stepped and written just as in ExMovej.
         For index = 7 To 15
            Me.m_MovPara.lAng(0, index) += Me.m_MovPara.addAng(0, index)
            Movedata_ang_db(index) = Me.m_MovPara.lAng(0, index) / CSng(clsTeachTool.mc_Long) '角度data to double
            Movedata_ex(index) = CStr(Movedata_ang_db(index))
         Next

         Me.m_ExMoveLine.Add(Movedata_ex)
      Next

      'End点の追加
      Movedata_ex = New String(15) {}
      For index = 0 To 15
         Movedata_ex(index) = EndPosi(index)
      Next
      Me.m_ExMoveLine.Add(Movedata_ex)

      '成功
      Return True
   End Function

   ''' <summary>
   ''' Ｚスイッチのチェックを行う
   ''' </summary>
   ''' <param name="sp">Ｚスイッチ配列</param>
   ''' <returns>Trueの場合はＺスイッチが一致</returns>
   Private Function CheckSp(ByVal sp() As Byte) As Boolean
      ' Compares each adjacent pair of flag bytes. Bits with values 2, 4 and 8 must match, and bit
      ' value 1 and bits 16 and above are ignored. For example, 6 and 7 pass, but 1 and 3 fail. An
      ' array of one element passes.
      Dim stt As Boolean
      stt = True
      For i = 0 To sp.Length - 2
         If (sp(i) And 2) <> (sp(i + 1) And 2) Then
            stt = False
         ElseIf (sp(i) And 4) <> (sp(i + 1) And 4) Then
            stt = False
         ElseIf (sp(i) And 8) <> (sp(i + 1) And 8) Then
            stt = False
         End If
      Next
      Return stt
   End Function
#End Region

#Region "MoveLの追加点を呼ぶ"
   ''' <summary>
   ''' MoveL追加点
   ''' </summary>
   Public Function GetMoveLPosi(ByVal index As Integer, ByRef strPos() As String) As Boolean
      ' Returns the stored array itself, so changes made by the caller alter the list entry.
      If (index < 0) Or (index > Me.m_ExMoveLine.Count - 1) Then Return False
      strPos = Me.m_ExMoveLine.Item(index)
      Return True
   End Function
#End Region

   ''' <summary>
   ''' A 3×3 matrix held as three column vectors n, o, a. zmulmv returns n·x + o·y + a·z.
   ''' </summary>
   Public Structure Positf
      Public nx As Single, ny As Single, nz As Single '回転軸の方向コサイン
      Public ox As Single, oy As Single, oz As Single '回転軸に直角方向軸のコサイン
      Public ax As Single, ay As Single, az As Single 'nxnynzサインとoxoyozの外積
   End Structure

#Region "ARC追加点"
   ''' <summary>
   ''' Arc補間の追加点を求める
   ''' </summary>
   Public Function ExMoveArc(ByVal StartPosi() As String,
                             ByVal MidPosi() As String,
                             ByVal EndPosi() As String,
                             ByVal Cnt As Integer) As Boolean

      'check計算回数 や positon data の check と　write を行う
      If (Cnt < 3) Then Return False

      '全動作点を消去する
      Me.m_ExMoveArc.Clear()

      '追加した点を算出して行く
      Dim lStart(2, 15) As String
      ' All three arrays need at least 16 elements.
      For i = 0 To 15
         lStart(0, i) = StartPosi(i)
         lStart(1, i) = MidPosi(i)
         lStart(2, i) = EndPosi(i)
      Next
      Dim sp(2) As Byte
      For i = 0 To 2
         sp(i) = CByte(lStart(i, 0))
      Next

      ' Start/middle and middle/end must agree in the checked flag bits.
      If CheckSp(sp) = False Then     'Ｚスイッチのチェック
         Return False
      End If
      '計算に用いるポイントを求める
      Dim point(2) As Vector3D
      For i = 0 To 2
         point(i) = New Vector3D(0, 0, 0)
         ' Arc geometry uses X/Y/Z plus elements 7–9. CmpMoveArc subtracts the interpolated 7–9
         ' again from each generated point.
         point(i).x = CDbl(lStart(i, 1)) + CDbl(lStart(i, 7))
         point(i).y = CDbl(lStart(i, 2)) + CDbl(lStart(i, 8))
         point(i).z = CDbl(lStart(i, 3)) + CDbl(lStart(i, 9))
      Next

      Dim vec(2) As Vector3D
      Dim index As Integer
      For index = 0 To 2
         vec(index) = New Vector3D(0, 0, 0)
      Next
      ' Triangle edges: vec0 = start−middle, vec1 = middle−end, vec2 = end−start.
      For index = 0 To 2
         Select Case index
            Case 0
               vec(0).x = point(0).x - point(1).x
               vec(0).y = point(0).y - point(1).y
               vec(0).z = point(0).z - point(1).z
            Case 1
               vec(1).x = point(1).x - point(2).x
               vec(1).y = point(1).y - point(2).y
               vec(1).z = point(1).z - point(2).z
            Case 2
               vec(2).x = point(2).x - point(0).x
               vec(2).y = point(2).y - point(0).y
               vec(2).z = point(2).z - point(0).z
         End Select
      Next

      Dim LenVec(2) As Double
      Dim stt As Integer
      For index = 0 To 2
         LenVec(index) = Math.Sqrt(vec(index).x ^ 2 + vec(index).y ^ 2 + vec(index).z ^ 2)
         If LenVec(index) < 2.5 Then stt = 1
         If LenVec(index) = 0 Then Return False
      Next

      '以下メンバ変数だと思う　テスト中は　Void ExMoveArcにそのまま書く
      Dim p_cen As New Vector3D(0, 0, 0)
      Dim p_xy As New Vector3D(0, 0, 0)
      Dim first_pos As New Vector3D(0, 0, 0)
      Dim mid_pos As New Vector3D(0, 0, 0)
      Dim end_pos As New Vector3D(0, 0, 0)
      Dim theta, s_x, s_y As Double
      Dim gamma, gamma1, gamma2 As Double

      ' Law of cosines gives the cosine of the angle at the start point. In the plane frame the
      ' middle point is (L0, 0) and the end is (L2·s_x, L2·s_y). For example, start (0,0,0),
      ' middle (100,0,0) and end (100,100,0) give s_x = s_y = 0.7071 and p_xy = (100, 100).
      s_x = (LenVec(0) ^ 2 + LenVec(2) ^ 2 - LenVec(1) ^ 2) / (2 * LenVec(0) * LenVec(2))
      s_y = 1 - s_x ^ 2
      s_y = Math.Sqrt(Math.Max(s_y, 0))
      p_xy.x = LenVec(2) * s_x
      p_xy.y = LenVec(2) * s_y
      p_xy.z = 0
      ' Collinear points give s_y = 0 and are rejected.
      If p_xy.y <= 0 Then stt = 1
      ' The centre lies on the bisector of start–middle (x = L0/2), and y makes it as far from the
      ' start as from the end. In the example the centre is (50, 50) with radius 70.71.
      p_cen.x = (LenVec(0) / 2)
      p_cen.y = (p_xy.x ^ 2 - LenVec(0) * p_xy.x + p_xy.y ^ 2) / (2 * p_xy.y)
      p_cen.z = 0
      Dim cenlen As Double
      cenlen = p_cen.x ^ 2 + p_cen.y ^ 2
      cenlen = Math.Sqrt(cenlen)
      ' Radii outside 1 to 3000 are rejected.
      If cenlen > 3000 Or cenlen < 1 Then stt = 1
      If stt = 1 Then Return False
      ' gamma is the direction of the centre as seen from the start point. gamma1 (gamma ± π) is
      ' the start point's angle about the centre. gamma2 = -gamma is the middle point's angle,
      ' because the middle point is the centre mirrored in the x axis.
      gamma = Math.Atan2(p_cen.y, p_cen.x)
      If gamma >= 0 Then
         gamma1 = (-Math.PI) + gamma
      Else
         gamma1 = (Math.PI) + gamma
      End If

      gamma2 = -gamma
      Dim xx, yy As Double
      xx = p_xy.x - p_cen.x
      yy = p_xy.y - p_cen.y
      ' End point's angle about the centre. In the example gamma1 = -3π/4, gamma2 = -π/4 and theta
      ' = π/4.
      theta = System.Math.Atan2(yy, xx)

      Dim _delta1 As Double, _delta2 As Double
      ' Sweeps are counter-clockwise in the plane frame, brought into the range 0 to 2π. The
      ' example gives π/2 for each segment, so each arc is 111.07 long.
      _delta1 = gamma2 - gamma1
      If _delta1 < 0 Then _delta1 = _delta1 + 2 * Math.PI '0以下なら2πを足す
      _delta2 = theta - gamma2
      If _delta2 < 0 Then _delta2 = _delta2 + 2 * Math.PI '0以下なら2πを足す
      Dim arclen1, arclen2 As Double
      arclen1 = cenlen * _delta1
      arclen2 = cenlen * _delta2

      first_pos.x = point(0).x 'アーク開始位置（x)
      first_pos.y = point(0).y 'アーク開始位置（y)
      first_pos.z = point(0).z 'アーク開始位置（z)
      mid_pos.x = point(1).x 'アーク中間位置（x)
      mid_pos.y = point(1).y 'アーク中間位置（y)
      mid_pos.z = point(1).z 'アーク中間位置（z)
      end_pos.x = point(2).x 'アーク終了位置（x)
      end_pos.y = point(2).y 'アーク終了位置（y)
      end_pos.z = point(2).z 'アーク終了位置（z)

      Dim mt_mat As New Positf
      ' n is the unit vector from start to middle. o solves end = start + p_xy.x·n + p_xy.y·o, and
      ' a is n×o. The example gives n = (1,0,0), o = (0,1,0) and a = (0,0,1).
      mt_mat.nx = CSng((mid_pos.x - first_pos.x) / LenVec(0))
      mt_mat.ny = CSng((mid_pos.y - first_pos.y) / LenVec(0))
      mt_mat.nz = CSng((mid_pos.z - first_pos.z) / LenVec(0))
      mt_mat.ox = CSng(-(first_pos.x - end_pos.x + p_xy.x * mt_mat.nx) / p_xy.y)
      mt_mat.oy = CSng(-(first_pos.y - end_pos.y + p_xy.x * mt_mat.ny) / p_xy.y)
      mt_mat.oz = CSng(-(first_pos.z - end_pos.z + p_xy.x * mt_mat.nz) / p_xy.y)
      mt_mat.ax = mt_mat.ny * mt_mat.oz - mt_mat.nz * mt_mat.oy
      mt_mat.ay = mt_mat.nz * mt_mat.ox - mt_mat.nx * mt_mat.oz
      mt_mat.az = mt_mat.nx * mt_mat.oy - mt_mat.ny * mt_mat.ox


      Me.m_MovPara.lPos(0, 0) = CInt(lStart(0, 0))
      For i = 0 To 2
         Me.m_MovPara.lPos(i, 0) = CInt(lStart(i, 0))
         For index = 1 To 6
            Me.m_MovPara.lPos(i, index) = CInt(CDbl(lStart(i, index)) * 100000.0) '座標の単位の変更
         Next
         For index = 7 To 15
            ' Elements 7–15 go into lPos rounded to whole units, unscaled.
            Me.m_MovPara.lPos(i, index) = CInt(lStart(i, index))
         Next
      Next

      Dim Kinematic = g_RobotKinematic(g_RobotGroup, 0)
      Dim i1 As Integer
      For i = 0 To 2
         'とりあえずDBLの形でsetする
         Kinematic.sp = lStart(i, 0)
         Kinematic.x = CDbl(lStart(i, 1)) / 1000.0#
         Kinematic.y = CDbl(lStart(i, 2)) / 1000.0#
         Kinematic.z = CDbl(lStart(i, 3)) / 1000.0#
         Kinematic.a = CDbl(lStart(i, 4))
         Kinematic.b = CDbl(lStart(i, 5))
         Kinematic.c = CDbl(lStart(i, 6))

         ' All three points must convert to joint angles or the function returns False with an
         ' empty list.
         If Kinematic.cbtop(True) Then
            For i1 = 0 To 5
               Me.m_MovPara.lAng(i, i1 + 1) = CInt(Kinematic.angle(i1) * mc_Long)
            Next
         Else
            Return (False)
         End If
      Next
      Kinematic = Nothing

      Dim add_armcnt(1, 15) As Integer
      Dim add_posi(1, 6) As Integer

      'スタート点～中間点　中間点～終了点を求める
      '角度を求める
      For i = 0 To 2
         For i1 = 7 To 15 ' 角度部分　関節部分
            Me.m_MovPara.lAng(i, i1) = CInt(CDbl(lStart(i, i1)) * 100000.0) '角度の単位の変更
         Next
      Next
      '座標移動量の計算
      For i = 0 To 1
         For i1 = 1 To 15
            ' Row 0 holds start→middle changes and row 1 holds middle→end changes.
            add_armcnt(i, i1) = Me.m_MovPara.lAng(i + 1, i1) - Me.m_MovPara.lAng(i, i1)
         Next
         For i1 = 1 To 6
            add_posi(i, i1) = Me.m_MovPara.lPos(i + 1, i1) - Me.m_MovPara.lPos(i, i1)
         Next
      Next

      'Arcの移動比率の計算
      Dim r(1) As Integer

      ' Steps are shared out in proportion to arc length and clamped to 1..Cnt-1. With equal arcs
      ' and Cnt 30, r = 15 and 15.
      r(0) = Math.Min(Math.Max(CInt(arclen1 / (arclen1 + arclen2) * Cnt), 1), Cnt - 1)
      r(1) = Cnt - r(0)
      '移動量の計算
      For i = 0 To 1
         For i1 = 1 To 15
            ' Each segment's increments are divided by that segment's step count, with the same ±1
            ' forcing.
            Me.m_MovPara.addAng(i, i1) = CInt(add_armcnt(i, i1) / CDbl(r(i)))
            If (add_armcnt(i, i1) <> 0) And (Me.m_MovPara.addAng(i, i1) = 0) Then
               If (add_armcnt(i, i1) > 0) Then
                  Me.m_MovPara.addAng(i, i1) = 1
               Else
                  Me.m_MovPara.addAng(i, i1) = -1
               End If
            End If
         Next
         'Arc補間では座標の計算は不要
         For i1 = 4 To 6
            add_posi(i, i1) = Me.m_MovPara.lPos(i + 1, i1) - Me.m_MovPara.lPos(i, i1)
            '姿勢の変化が１８０（１８００００００）を超えない
            If (Math.Abs(add_posi(i, i1)) >= 18000000) Then
               If (add_posi(i, i1) >= 0) Then
                  add_posi(i, i1) = add_posi(i, i1) - 36000000
               ElseIf (add_posi(i, i1) < 0) Then
                  add_posi(i, i1) = add_posi(i, i1) + 36000000
               End If
            End If
            Me.m_MovPara.addPos(i, i1) = CInt(add_posi(i, i1) / CDbl(r(i)))
         Next
      Next

      '変化量を m_MovPara構造体にセットする
      'm_MovPara構造体中のlEndCount[0]はスレッド１
      Me.m_MovPara.lMidCount(0) = r(0)
      ' lMidCount(0) is the last step of the first segment, and lMidCount(1) is the total step
      ' count.
      Me.m_MovPara.lMidCount(1) = Cnt 'm_MovPara構造体中のlEndCount[1]はスレッド２　CntのMaxは30
      Me.m_MovPara.lEndCount = Me.m_MovPara.lMidCount(1)

      '半径、円弧初期位置、円弧中心座標を構造体にそれぞれ保存
      Me.m_MovPara.arc.firstPos = point(0)
      Me.m_MovPara.arc.settingAng(0) = gamma1
      Me.m_MovPara.arc.settingAng(1) = gamma2
      Me.m_MovPara.arc.settingAng(2) = theta
      Me.m_MovPara.arc.radius = cenlen
      Me.m_MovPara.arc.centerPos = p_cen

      '　キャリブレーション用処理
      Me.m_MovPara.arc.mat = mt_mat
      ' Radians per step. With π/2 over 15 steps, each step is 0.1047.
      Me.m_MovPara.arc.addAng(0) = _delta1 / r(0)
      Me.m_MovPara.arc.addAng(1) = _delta2 / r(1)

      '開始位置をセットする
      Me.m_ExMoveArc.Add(StartPosi)

      '中継点処理
      For i1 = 1 To Cnt - 1
         Me.m_MovPara.lNowCount = i1
         CmpMoveArc()
      Next
      'End点の追加
      Me.m_ExMoveArc.Add(EndPosi)

      Return True
   End Function

   ''' <summary>
   ''' arc補間中継点データ作成処理
   ''' </summary>
   Private Sub CmpMoveArc()
      '中継点処理
      'm_MovPara構造体中のlMidCount[0] > m_MovPara構造体中のlNowCntは第一pass

      ' t : 中継点移動中距離の計算
      Dim _movedata_ang(15) As Double
      ' Each call appends one point using the arc state that ExMoveArc prepared in m_MovPara, and
      ' advances that state.
      Dim settingAngWork As Double
      Dim arc_pos As Vector3D 'アーク上位置（filetした状態)
      Dim cpos As New Vector3D(0, 0, 0) 'アーク上位置（filetした状態)
      Dim Movedata_ex(15) As String

      Dim kk As Integer

      'CntのMaxは30
      If (Me.m_MovPara.lNowCount) <= (Me.m_MovPara.lMidCount(0)) Then
         kk = 0
      ElseIf Me.m_MovPara.lNowCount <= Me.m_MovPara.lMidCount(1) Then
         kk = 1
      End If

      'パラメータの設定
      Select Case kk
         Case 0
            Me.m_MovPara.arc.settingAng(0) = Me.m_MovPara.arc.settingAng(0) + Me.m_MovPara.arc.addAng(0)
            settingAngWork = Me.m_MovPara.arc.settingAng(0)
         Case 1
            Me.m_MovPara.arc.settingAng(1) = Me.m_MovPara.arc.settingAng(1) + Me.m_MovPara.arc.addAng(1)
            settingAngWork = Me.m_MovPara.arc.settingAng(1)
      End Select

      ' Point on the circle in the plane frame, relative to the start point.
      cpos.x = Math.Cos(settingAngWork) * Me.m_MovPara.arc.radius + Me.m_MovPara.arc.centerPos.x 'アーク上位置（filetした状態)
      cpos.y = Math.Sin(settingAngWork) * Me.m_MovPara.arc.radius + Me.m_MovPara.arc.centerPos.y
      cpos.z = 0

      For index = 7 To 15
         ' Elements 7–15 keep accumulating in row 0 of lAng across both segments, using the
         ' current segment's increment.
         Me.m_MovPara.lAng(0, index) += Me.m_MovPara.addAng(kk, index)
         _movedata_ang(index) = Me.m_MovPara.lAng(0, index) / CDbl(clsTeachTool.mc_Long)
         Movedata_ex(index) = _movedata_ang(index).ToString
      Next
      ' Rotates the plane point into base axes and shifts it by the start point, which still
      ' includes its 7–9 offsets.
      arc_pos = zmulmv(Me.m_MovPara.arc.mat, cpos)              'BK調査中
      arc_pos.x = arc_pos.x + Me.m_MovPara.arc.firstPos.x
      arc_pos.y = arc_pos.y + Me.m_MovPara.arc.firstPos.y
      arc_pos.z = arc_pos.z + Me.m_MovPara.arc.firstPos.z

      '今の座標から　Me.m_MovPara.addPosを引く

      Dim n As Vector3D = New Vector3D(0, 0, 0) 'addPosを引くために使う
      n.x = _movedata_ang(7) 'addPosを引くために使う
      n.y = _movedata_ang(8) 'addPosを引くために使う
      n.z = _movedata_ang(9) 'addPosを引くために使う

      arc_pos.x = arc_pos.x - n.x 'アーク上位置（filetした状態)
      arc_pos.y = arc_pos.y - n.y
      arc_pos.z = arc_pos.z - n.z

      'アーク上位置（filetした状態)　代入
      Select Case kk
         ' Segment 0 steps orientation from the start pose in row 0 of lPos and takes its flag
         ' word from the middle point. Segment 1 steps from the middle pose in row 1 and takes its
         ' flag word from the end point.
         Case 0
            Me.m_MovPara.lPos(0, 4) += Me.m_MovPara.addPos(0, 4)
            Me.m_MovPara.lPos(0, 5) += Me.m_MovPara.addPos(0, 5)
            Me.m_MovPara.lPos(0, 6) += Me.m_MovPara.addPos(0, 6)
            Movedata_ex(0) = Me.m_MovPara.lPos(1, 0).ToString

         Case 1
            Me.m_MovPara.lPos(1, 4) += Me.m_MovPara.addPos(1, 4)
            Me.m_MovPara.lPos(1, 5) += Me.m_MovPara.addPos(1, 5)
            Me.m_MovPara.lPos(1, 6) += Me.m_MovPara.addPos(1, 6)
            Movedata_ex(0) = Me.m_MovPara.lPos(2, 0).ToString
      End Select

      '計算結果をmovedatore[lPosExにセット
      Movedata_ex(1) = arc_pos.x.ToString
      Movedata_ex(2) = arc_pos.y.ToString
      Movedata_ex(3) = arc_pos.z.ToString

      ' A/B/C are read from the row advanced for the current segment.
      Movedata_ex(4) = (Me.m_MovPara.lPos(kk, 4) / CDbl(clsTeachTool.mc_Long)).ToString
      Movedata_ex(5) = (Me.m_MovPara.lPos(kk, 5) / CDbl(clsTeachTool.mc_Long)).ToString
      Movedata_ex(6) = (Me.m_MovPara.lPos(kk, 6) / CDbl(clsTeachTool.mc_Long)).ToString

      '中継点をセットする
      Me.m_ExMoveArc.Add(Movedata_ex)

   End Sub

   ''' <summary>
   ''' Multiplies the vector by the n/o/a column matrix; the vector's z term uses the a column.
   ''' </summary>
   Function zmulmv(ByVal ptr_m1 As Positf, ByVal ptr_v1 As Vector3D) As Vector3D
      Dim v5 As New Vector3D(0, 0, 0)
      '  Xm = XV - XO+ (XV, YV) *(Nx, Ny)
      v5.x = ptr_m1.nx * ptr_v1.x + ptr_m1.ox * ptr_v1.y + ptr_m1.ax * ptr_v1.z
      v5.y = ptr_m1.ny * ptr_v1.x + ptr_m1.oy * ptr_v1.y + ptr_m1.ay * ptr_v1.z
      v5.z = ptr_m1.nz * ptr_v1.x + ptr_m1.oz * ptr_v1.y + ptr_m1.az * ptr_v1.z

      Return v5
   End Function

   Public Function GetMoveArcPosi(ByVal index As Integer, ByRef strPos() As String) As Boolean
      ' Like the other getters, returns the stored array without copying.
      If (index < 0) Or (index > Me.m_ExMoveArc.Count - 1) Then Return (False)
      strPos = Me.m_ExMoveArc.Item(index)
      Return True
   End Function
#End Region

#Region "現在値"
   ''' <summary>
   ''' MoveL時にはグループの全ての位置を表す
   ''' </summary>
   Public Function GetCurrentPos(ByRef strPos() As String) As Boolean
      '計算してデータをセットする
      Dim sinpos() As Single = New Single(15) {}
      ' strPos must already hold at least 16 elements. On a failed conversion nothing is written
      ' and False is returned.
      Dim stt As Boolean
      Dim index As Integer
      stt = False 'DUM

      Dim Kinematic = g_RobotKinematic(g_RobotGroup, 0)
      For index = 0 To 5
         ' Robot columns 0–5 are joint angles. Columns 6–8 become elements 7–9 and positioner
         ' columns 0–5 become elements 10–15.
         Kinematic.angle(index) = g_RobotPosition(g_RobotGroup, index)
      Next
      If Kinematic.Cptob Then
         strPos(0) = CStr(CSng(Kinematic.sp))
         sinpos(1) = CSng(Kinematic.x * CShort(1000))
         sinpos(2) = CSng(Kinematic.y * CShort(1000))
         sinpos(3) = CSng(Kinematic.z * CShort(1000))
         sinpos(4) = CSng(Kinematic.a)
         sinpos(5) = CSng(Kinematic.b)
         sinpos(6) = CSng(Kinematic.c)
         sinpos(7) = g_RobotPosition(g_RobotGroup, 6)
         sinpos(8) = g_RobotPosition(g_RobotGroup, 7)
         sinpos(9) = g_RobotPosition(g_RobotGroup, 8)
         sinpos(10) = g_PositionerPosition(g_StatGroup, 0)
         sinpos(11) = g_PositionerPosition(g_StatGroup, 1)
         sinpos(12) = g_PositionerPosition(g_StatGroup, 2)
         sinpos(13) = g_PositionerPosition(g_StatGroup, 3)
         sinpos(14) = g_PositionerPosition(g_StatGroup, 4)
         sinpos(15) = g_PositionerPosition(g_StatGroup, 5)
         stt = True
      End If
      Kinematic = Nothing

      If stt Then
         For index = 1 To 15
            ' Elements 1–15 are written with two decimals, so 12.345678 becomes "12.35".
            strPos(index) = sinpos(index).ToString("0.00")
         Next
      End If
      Return (stt)
   End Function
#End Region

   ''' <summary>
   ''' 移動に必要な計算値を保持する
   ''' </summary>
   Public Structure MoveParameter
      ''' <summary>
      ''' Current step number, set by ExMoveArc before each CmpMoveArc call.
      ''' </summary>
      Public lNowCount As Integer            '司令系　速度位置指令カウンタ（実行中)
      <VBFixedArray(5)>
      Public lMidCount() As Integer          'MidPositionカウンタ比較用
      Public lEndCount As Integer            '終了指令カウンタ比較用
      ''' <summary>
      ''' Row 0 is the per-step increment for MoveJ/MoveL and the first arc segment. Row 1 is used
      ''' for the second arc segment.
      ''' </summary>
      <VBFixedArray(5, 15)>
      Public addAng(,) As Integer            'CurrentPosじてぃに Addする角度 停止の場合はAddAngに０ｆを代入する
      <VBFixedArray(5, 15)>
      Public addPos(,) As Integer            'CurrentPosじてぃに Addする角度 停止の場合はAddAngに０ｆを代入する
      ''' <summary>
      ''' Scaled angles per point: row 0 is the start and also the running accumulator, row 1 is the
      ''' middle or end, and row 2 is the arc end.
      ''' </summary>
      <VBFixedArray(5, 15)>
      Public lAng(,) As Integer              '5001-1～5001-3, 計算された軸角度（目標値) 'デバイス2本目のImageData
      ''' <summary>
      ''' Scaled pose per point with the same row layout. Rows 0 and 1 are also advanced in place
      ''' while the arc points are generated.
      ''' </summary>
      <VBFixedArray(5, 17)>
      Public lPos(,) As Integer               '5101-1～5101-3: X～Z, 計算された軸角度（目標値)
      <VBFixedArray(15)>
      Public lEndAng() As Integer
      <VBFixedArray(15)> 'ターゲットのロボット速度
      Public lEndPos() As Integer
      Public arc As MoveArc   'Arc補間用パラメータ

      ''' <summary>
      ''' Every array must be sized here before use, because the VBFixedArray attributes do not
      ''' allocate them.
      ''' </summary>
      Public Sub Initialize()
         ReDim lMidCount(5)          'MidPositionカウンタ比較用
         ReDim addAng(5, 15)
         ReDim addPos(5, 15)
         ReDim lAng(5, 15)
         ReDim lPos(5, 17)
         ReDim lEndAng(15)
         ReDim lEndPos(15)
         Me.arc.Initialize()
      End Sub
   End Structure

End Class
