' Partial frmView code that writes the second model to a temporary file, opens dialogs from menu
' items, searches positioner joint angles, builds and removes ruler blocks, and reads a robot axis
' position. Block references in m_BlockRef_list carry underscore-separated block names and
' comma-separated EntityData. setjointangle and GetRbtPosi both read these fields, with
' coordinates in fields 13–15 and directions in fields 16–18. setjointangle gets its start
' direction from GetKaisakiangle and GetKaisakiCross, then writes its result into
' g_PositionerPosition before re-running the animation. RulerCreateSub always calls RulerDelete
' first, so a rebuild replaces the previous ruler block of the same number.
Imports devDept.CustomControls.Controls
Imports devDept.CustomControls.Forms
Imports devDept.CustomControls.Win.Docking
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports System.Runtime.InteropServices

Partial Public Class frmView
    Inherits Form

    '20170524-----------------------

    Private Function CollCreate() As Boolean
        ' The temporary file sits in the TMP folder under the application directory, and its path
        ' is added to the error message if the write fails.
        Dim temFilePath As String = My.Application.Info.DirectoryPath + "\TMP\model2.eye" '20171219
        Call init_collision_Rapid()

        ' Model2's document is written with Native content and Legacy serialization by handing
        ' this WriteFile job to Model2.DoWork below.
        Dim wrt As New WriteFile(New WriteFileParams(Model2.Document, devDept.Serialization.contentType.Native, devDept.Serialization.serializationType.Legacy), temFilePath, Nothing)
        ' Model2 is shown only while the write runs and is hidden again on both the failure path
        ' and the success path.
        Model2.Visible = True '3DモデルWin展開　20170531

        Try
            Model2.DoWork(wrt)
        Catch ex As Exception
            ' On failure the resource message, the file path and the exception text are shown in a
            ' critical box, and the function returns False.
            Dim message = My.Resources.ResourceManager.GetString("FF_View_06")
            message &= vbNewLine & temFilePath
            message &= vbNewLine & ex.Message
            'フォームメッセージボックス表示　20170610
            frmMsgBox.Instance.Disp(message, MsgBoxStyle.Critical, "", False)
            Model2.Visible = False '3DモデルWin展開　20170531
            Return False
        End Try
        Model2.Visible = False '3DモデルWin展開　20170531
        Return True

    End Function

    Private Sub WeldLineInfo(sender As Object, e As EventArgs) Handles 溶接線情報ToolStripMenuItem.Click
        frmWeldLine.Instance.Show(Me)
    End Sub

    ''' <summary>
    ''' The test form is refused only when RemoteMode is exactly the string "True" and the sub-mode
    ''' is ActualMachine; any other combination opens it.
    ''' </summary>
    Private Sub TechTestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TechTestToolStripMenuItem.Click
        'リモートモードかつ実機Modeの場合は禁止
        If g_RegData.RemoteMode = "True" AndAlso g_RemoteSubMode = enRemoteSubMode.ActualMachine Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_View_25"))
        Else
            FrmTechTest.Instance.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Only jnt(1) and jnt(2) are read, as two tilts of the start direction. Returns False when no
    ''' matching joint is found. One or two distinct joints run a search and return True. Three or
    ''' more distinct joints reach no branch, so the function returns False.
    ''' </summary>
    Public Function setjointangle(ByRef typ As Integer, ByRef jnt() As Double) As Boolean

        Dim Vec As New List(Of Vector3D) 'Actual機の軸方向ベクトル
        Dim cenV As New List(Of Point3D) 'Actual機の回転軸
        Dim jntV As New List(Of Integer) 'Actual機のジョイント番号
        Dim cenP1 As Point3D = Point3D.Origin 'Actual機の回転軸
        Dim cenP2 As Point3D = Point3D.Origin 'Actual機の回転軸
        Dim vec1 As New Vector3D(0, 0, 1)
        Dim vec2 As New Vector3D(0, 0, 1)

        ' TCPデータの取得
        For i As Integer = 0 To m_BlockRef_list.Count - 1
            'ロボット情報の取得
            Dim anglev As String() = m_BlockRef_list(i).BlockName.Split("_")
            ' Only references whose block name starts with field "1" are used. EntityData must
            ' have at least 19 comma fields, field 3 must be "1", and field 4 must be a joint
            ' number from 10 to 15.
            If anglev(0) <> "1" Then Continue For
            '1軸のロボットだけ調査
            'ロボットの自動方向ルを取得
            anglev = m_BlockRef_list(i).EntityData.split(",")
            'ロボットの自動情報を取得
            If anglev(3) <> "1" Then Continue For
            Select Case anglev(4)
                Case "10", "11", "12", "13", "14", "15" 'Actual機の場所
                    Dim vi As New Vector3D(0, 0, 0)
                    Dim vc As New Point3D(0, 0, 0)
                    ' Fields are stored in X, Z, Y order, so field 15 goes to Y and field 14 goes
                    ' to Z; the direction in fields 16–18 follows the same order.
                    vc.X = Double.Parse(anglev(13))
                    vc.Y = Double.Parse(anglev(15))
                    vc.Z = Double.Parse(anglev(14))
                    vi.X = Double.Parse(anglev(16))
                    vi.Y = Double.Parse(anglev(18))
                    vi.Z = Double.Parse(anglev(17))
                    Dim ju As Integer = Integer.Parse(anglev(4))
                    ' Only the first reference for each joint number is kept, so jntV, Vec and
                    ' cenV stay index-aligned.
                    If jntV.IndexOf(ju) = -1 Then
                        jntV.Add(ju)
                        Vec.Add(vi)
                        cenV.Add(vc)
                    End If

            End Select
        Next i
        If jntV.Count = 0 Then
            Return False

        ElseIf jntV.Count = 1 Then

            ' The line runs from the origin along the unit start direction, then is tilted by
            ' jnt(1) about the cross vector and by jnt(2) about the third perpendicular axis.
            Dim kaisakiangle = GetKaisakiangle() '先端の角度を取得
            Dim jline As New Line(New Point3D(kaisakiangle.X, kaisakiangle.Y, kaisakiangle.Z), Point3D.Origin)
            Dim kcross = GetKaisakiCross() '先端の角度の直行ベクトルを取得

            jline.Rotate(Utility.DegToRad(jnt(1)), kcross) 'jnt(1) 'y軸回転
            jline.Rotate(Utility.DegToRad(jnt(2)), Vector3D.Cross(kaisakiangle, kcross)) 'jnt(2)

            Dim keepang As Double = 0
            Dim mod_type As Double = 0
            Dim minang As Double
            Dim ln As Integer
            Dim angup As Double = 0
            Dim befang As Double

            ' Each pass refines the previous one with steps of 10, 1, 0.1 and 0.01 degrees. With v
            ' from 0 to ln, the offsets reach ±ln/2 steps: ±180°, ±10°, ±0.5° and ±0.02°.
            For i As Integer = 0 To 3

                Select Case i
                    Case 0
                        mod_type = 10
                        ln = 36
                    Case 1
                        mod_type = 1
                        ln = 20
                    Case 2
                        mod_type = 0.1
                        ln = 10
                    Case 3
                        mod_type = 0.01
                        ln = 5
                End Select

                For v As Integer = 0 To ln

                    ' Offsets follow the order 0, 0, −1, +1, −2, +2 … steps, so zero is tried
                    ' twice.
                    If v Mod 2 = 0 Then
                        minang = -Int(v / 2) * mod_type
                    Else
                        minang = Int(v / 2) * mod_type
                    End If

                    ' Each trial rotates about joint axis Vec(0) through cenV(0), measures, and
                    ' then rotates back, so trials do not build on each other.
                    jline.Rotate(Utility.DegToRad(minang), Vec(0), cenV(0))
                    jline.Regen(New RegenParams(0, Nothing))
                    vec2 = jline.Direction
                    vec2.Normalize()
                    ' The Vector3D product is the dot product with +Z, meaning the cosine of the
                    ' angle to +Z; a larger value means closer to vertical.
                    Dim vcros As Double = vec2 * vec1

                    ' keepang is not reset between passes and the test is strict. A finer pass
                    ' therefore changes befang only when it beats the best so far, and ties keep
                    ' the earlier offset.
                    If keepang < vcros Then
                        keepang = vcros
                        befang = minang
                    End If
                    jline.Rotate(Utility.DegToRad(-minang), Vec(0), cenV(0))
                    jline.Regen(New RegenParams(0, Nothing))
                Next v

                ' The best offset is applied for good and added to angup. befang is reset so that
                ' a pass with no improvement adds 0.
                minang = befang
                angup = angup + minang
                befang = 0
                jline.Rotate(Utility.DegToRad(minang), Vec(0), cenV(0))
                jline.Regen(New RegenParams(0, Nothing))
            Next i
            ' Column jntV(0) − 10 maps joint 10 to column 0. The total is added for the current
            ' robot, and also for robot 0 when the current robot is not 0.
            g_PositionerPosition(g_CommRobot, jntV(0) - 10) += angup
            If g_CommRobot <> 0 Then
                g_PositionerPosition(0, jntV(0) - 10) += angup
            End If
            animationExe(True, True, False)
            Return True


        ElseIf jntV.Count = 2 Then
            Dim kaisakiangle = GetKaisakiangle() '先端の角度を取得
            Dim jline As New Line(New Point3D(kaisakiangle.X, kaisakiangle.Y, kaisakiangle.Z), Point3D.Origin)
            Dim kcross = GetKaisakiCross() '先端の角度の直行ベクトルを取得

            jline.Rotate(Utility.DegToRad(jnt(1)), kcross) 'jnt(1) 'y軸回転
            jline.Rotate(Utility.DegToRad(jnt(2)), Vector3D.Cross(kaisakiangle, kcross)) 'jnt(2)

            Dim keepang As Double = 0
            Dim befang1 As Double
            Dim befang2 As Double

            'Positioner変動角度
            Dim po_bef As Double
            Dim robj As Double = 0
            Dim cchk As Boolean = False

            Dim minang2 As Double
            Dim minang1 As Double
            Dim mod_type As Double = 0
            ' The step sizes match the one-joint case, but both loops run v from 0 to 20, so each
            ' pass covers ±10 steps: ±100°, ±10°, ±1° and ±0.1°.
            For i As Integer = 0 To 3

                If i = 0 Then
                    mod_type = 10
                ElseIf i = 1 Then
                    mod_type = 1
                ElseIf i = 2 Then
                    mod_type = 0.1
                ElseIf i = 3 Then
                    mod_type = 0.01
                End If

                '2軸外側
                For v As Integer = 0 To 20
                    'rotate x
                    If v Mod 2 = 0 Then
                        minang1 = -Int(v / 2) * mod_type
                    Else
                        minang1 = Int(v / 2) * mod_type
                    End If
                    ' The outer trial is applied first. je1 is the inner axis rotated about the
                    ' outer axis by the stored positioner angle plus the trial offset, so the
                    ' inner axis follows the outer rotation.
                    jline.Rotate(Utility.DegToRad(minang1), Vec(0), cenV(0))
                    '2軸内側方向ベクトル
                    Dim je1 As New Line(New Point3D(0, 0, 0), Vec(1).AsPoint)
                    je1.Rotate(Utility.DegToRad(g_PositionerPosition(g_CommRobot, jntV(0) - 10) + minang1), Vec(0), cenV(0))
                    je1.Regen(New RegenParams(0, Nothing))

                    '2軸内側
                    For v2 As Integer = 0 To 20
                        'rotate y
                        If v2 Mod 2 = 0 Then
                            minang2 = -Int(v2 / 2) * mod_type
                        Else
                            minang2 = Int(v2 / 2) * mod_type
                        End If
                        ' Each inner trial turns about je1's direction through cenV(1) and is
                        ' undone after measuring, just as the outer trial is undone after the
                        ' inner sweep.
                        jline.Rotate(Utility.DegToRad(minang2), je1.Direction, cenV(1))
                        jline.Regen(New RegenParams(0, Nothing))

                        vec2 = jline.Direction
                        vec2.Normalize()
                        Dim vcros As Double = vec2 * vec1
                        If keepang < vcros Then
                            keepang = vcros
                            befang1 = minang1
                            befang2 = minang2
                        End If
                        jline.Rotate(Utility.DegToRad(-minang2), je1.Direction, cenV(1))
                        jline.Regen(New RegenParams(0, Nothing))

                    Next v2
                    jline.Rotate(Utility.DegToRad(-minang1), Vec(0), cenV(0))
                    jline.Regen(New RegenParams(0, Nothing))
                Next v

                'keepangをもとに先端アングルを変える
                minang1 = befang1
                minang2 = befang2
                ' robj sums the chosen outer offsets and po_bef the inner ones; both start at 0.
                robj += minang1
                po_bef += minang2
                befang1 = 0
                befang2 = 0
                ' The chosen pair is applied in the same order as during the search, outer joint
                ' first, so the inner axis is rebuilt from the chosen outer offset.
                jline.Rotate(Utility.DegToRad(minang1), Vec(0), cenV(0))
                Dim je2 As New Line(New Point3D(0, 0, 0), Vec(1).AsPoint)
                je2.Rotate(Utility.DegToRad(g_PositionerPosition(g_CommRobot, jntV(0) - 10) + minang1), Vec(0), cenV(0))
                jline.Rotate(Utility.DegToRad(minang2), je2.Direction, cenV(1))

                jline.Regen(New RegenParams(0, Nothing))
            Next i

            ' Each joint's total goes to its own column, but only for g_CommRobot, unlike the
            ' one-joint case.
            g_PositionerPosition(g_CommRobot, jntV(0) - 10) += robj
            g_PositionerPosition(g_CommRobot, jntV(1) - 10) += po_bef
            animationExe(True, True, False)
            Return True

        End If

    End Function
    ''' <summary>
    ''' Negates the direction vectors of joint marks 0 and 1, adds them and normalizes, giving the
    ''' unit bisector of the two negated directions.
    ''' </summary>
    Private Function GetKaisakiangle() As Vector3D


        Dim tvec As New Vector3D(0, 0, 0)
        Dim buff_v As New Vector3D(0, 0, 0)
        Dim buff_v1 As New Vector3D(0, 0, 0)
        Dim br_origin As Point3D = Point3D.Origin
        JointMarkPosiGet(0, br_origin, tvec)
        buff_v.X = -tvec.X
        buff_v.Y = -tvec.Y
        buff_v.Z = -tvec.Z
        JointMarkPosiGet(1, br_origin, tvec)
        buff_v1.X = -tvec.X
        buff_v1.Y = -tvec.Y
        buff_v1.Z = -tvec.Z
        Dim ret_v As Vector3D = buff_v + buff_v1
        ret_v.Normalize()
        Return ret_v
    End Function
    ''' <summary>
    ''' Takes the cross product of the same two negated vectors; negating both leaves the cross
    ''' product unchanged. The result is a unit axis perpendicular to both, and so to the bisector.
    ''' </summary>
    Private Function GetKaisakiCross() As Vector3D
        Dim tvec As New Vector3D(0, 0, 0)
        Dim buff_v As New Vector3D(0, 0, 0)
        Dim buff_v1 As New Vector3D(0, 0, 0)
        Dim br_origin As Point3D = Point3D.Origin
        JointMarkPosiGet(0, br_origin, tvec)
        buff_v.X = -tvec.X
        buff_v.Y = -tvec.Y
        buff_v.Z = -tvec.Z
        JointMarkPosiGet(1, br_origin, tvec)
        buff_v1.X = -tvec.X
        buff_v1.Y = -tvec.Y
        buff_v1.Z = -tvec.Z
        Dim ret_v As Vector3D = Vector3D.Cross(buff_v, buff_v1)
        ret_v.Normalize()
        Return ret_v
    End Function
    '-------------------------------
    'Rulerメッシュ作成
    '-------------------------------
    Private Function RulerMeshCreate(BoxOrigin As Integer, BoxSize As Integer, LColor As Int64, axis As String) As Mesh
        ' A zero size gives Nothing, and every caller skips Nothing. Negative sizes are not
        ' filtered.
        If BoxSize = 0 Then
            Return Nothing
        End If
        Dim tMsh As Mesh
        ' The box lies along X with a 1×1 section. The translations center it on the X axis and
        ' then move its start to BoxOrigin, so it spans BoxOrigin to BoxOrigin + BoxSize.
        tMsh = Mesh.CreateBox(BoxSize, 1, 1)
        tMsh.Translate(0, -0.5, -0.5)
        tMsh.Translate(BoxOrigin, 0, 0)
        Dim tangle As Double = 0
        Dim tvec As New Vector3D
        ' The bar is turned from +X to the requested direction; for example, "+Z" is −90° about Y,
        ' which takes (1,0,0) to (0,0,1). An unrecognized string keeps an angle of 0.
        Select Case axis

            Case "+X"
                tangle = 0
                tvec = New Vector3D(0, 0, 1)
            Case "-X"
                tangle = 180
                tvec = New Vector3D(0, 0, 1)
            Case "+Y"
                tangle = 90
                tvec = New Vector3D(0, 0, 1)
            Case "-Y"
                tangle = -90
                tvec = New Vector3D(0, 0, 1)
            Case "+Z"
                tangle = -90
                tvec = New Vector3D(0, 1, 0)
            Case "-Z"
                tangle = 90
                tvec = New Vector3D(0, 1, 0)
        End Select
        tMsh.Rotate(Utility.DegToRad(tangle), tvec)
        tMsh.EntityData = iniEntitydata(enKind.ruler)
        tMsh.EdgeStyle = Mesh.edgeStyleType.None
        ' ColorSplit fills the four slots in A, R, G, B order, matching Color.FromArgb.
        Dim lCol(3) As Integer
        Call ColorSplit(LColor, lCol)
        tMsh.Color = Color.FromArgb(lCol(0), lCol(1), lCol(2), lCol(3))
        tMsh.ColorMethod = colorMethodType.byEntity
        tMsh.Selectable = False '選択不可　20170709
        Return tMsh
    End Function
    '-------------------------------
    '指定梁の分描画
    '-------------------------------
    Private Sub RulerCreateSub(RNo As Integer)

        Try
            '既存Ruler削除
            Call RulerDelete(RNo)

            '新規Rulerブロック作成
            'Rulerブロック名作成
            Dim wno As String = 32
            ' This name must match the one RulerDelete builds. wno converts to "32", so ruler 2
            ' gives "0_2_0_32_0".
            Dim sBname As String = "0_" & RNo.ToString & "_0" & "_" & wno & "_0"

            Dim tBlock As New Block(sBname, linearUnitsType.Millimeters)

            'Rulerブロックリファレンス作成
            Dim tBref As New BlockReference(sBname)
            tBref.EntityData = iniEntitydata(enKind.ruler)


            'ブロック内に2つのメッシュを作成
            Dim tMsh As Mesh
            Dim tMshLst As New List(Of Mesh)

            ' Projection lengths are cumulative. With lengths 100, 150 and 200, the segments cover
            ' 0–100, 100–150 and 150–200. Two equal lengths give size 0, and that segment is left
            ' out.
            Dim Tch1 As Integer = g_RegData.TorchProjLength(0)
            Dim Tch2 As Integer = g_RegData.TorchProjLength(1)
            Dim Tch3 As Integer = g_RegData.TorchProjLength(2)

            Dim b1Org As Integer = 0
            Dim b23Org As Integer = Tch1
            Dim b4Org As Integer = Tch2
            Dim b1Siz As Integer = g_RegData.TorchProjLength(0)
            Dim b23Siz As Integer = Tch2 - Tch1
            Dim b4Siz As Integer = Tch3 - Tch2
            ' Colors are packed with alpha in the highest byte, which is the byte ColorSplit reads
            ' as alpha.
            Dim col1 As Integer = &H33555555
            Dim col2 As Integer = &HCCAAAAAA
            Dim col3 As Integer = &HFFFF0000
            Dim col4 As Integer = &HFF00FF00
            Dim col5 As Long = g_RegData.TorchProjectionColor

            '空ブロック-----------------------------------------
            For Each wa As String In {"+X", "-X", "+Y", "-Y", "-Z"}
                ' The first segment gets bars in five directions, all except +Z; the second gets
                ' three here plus +X and −Y in their own colors below.
                tMsh = RulerMeshCreate(b1Org, b1Siz, col1, wa)
                If tMsh IsNot Nothing Then
                    tMshLst.Add(tMsh)
                End If
            Next
            For Each wa As String In {"-X", "+Y", "-Z"}
                tMsh = RulerMeshCreate(b23Org, b23Siz, col2, wa)
                If tMsh IsNot Nothing Then
                    tMshLst.Add(tMsh)
                End If
            Next
            '外側ブロック---------------------------------------
            tMsh = RulerMeshCreate(b23Org, b23Siz, col3, "+X")
            If tMsh IsNot Nothing Then
                tMshLst.Add(tMsh)
            End If
            tMsh = RulerMeshCreate(b23Org, b23Siz, col4, "-Y")
            If tMsh IsNot Nothing Then
                tMshLst.Add(tMsh)
            End If

            '重なりブロック-------------------------------------
            For Each wa As String In {"+X", "-X", "+Y", "-Y", "-Z"}
                tMsh = RulerMeshCreate(b4Org, b4Siz, col5, wa)
                If tMsh IsNot Nothing Then
                    tMshLst.Add(tMsh)
                End If
            Next

            ' All surviving meshes go into the one block, so the whole ruler moves with a single
            ' reference.
            tBlock.Entities.AddRange(tMshLst)

            '20170605-----------------------------------------------------------
            'ブロックリストに追加(テンプレートから作成した場合新規Blockは作成されない）
            If Not Model1.Blocks.Contains(tBlock) Then
                Model1.Blocks.Add(tBlock)
                'ブロックレファレンスを1つ作成
                Model1.RootBlock.Entities.Add(tBref)
                'Ruler情報の更新
                m_RulerCurrent(RNo) = tBref
                m_RulerExist(RNo) = True
            End If

        Catch ex As Exception
            ' Errors are only printed, so a failure after RulerDelete can leave the ruler removed
            ' and not rebuilt.
            Console.WriteLine(ex.StackTrace)
        End Try
    End Sub

    '20170302
    '-------------------------------
    '色分割(Int64 →　byte(4) RGBA)
    '-------------------------------
    Private Sub ColorSplit(lColor As Int64, ByRef Col As Integer())
        ' Byte 0 is the lowest byte of the Int64. Its upper four bytes are ignored, and byte 3
        ' becomes alpha. For example, &H80102030 gives A=128, R=16, G=32, B=48.
        Dim bColor() As Byte = BitConverter.GetBytes(lColor)
        ' Only byt(0) is ever set and the other three stay zero, so each ToInt32 result is between
        ' 0 and 255.
        Dim byt(3) As Byte

        byt(0) = bColor(3) 'B→A
        Col(0) = BitConverter.ToInt32(byt, 0)
        byt(0) = bColor(2) 'G→R
        Col(1) = BitConverter.ToInt32(byt, 0)
        byt(0) = bColor(1) 'R→G
        Col(2) = BitConverter.ToInt32(byt, 0)
        byt(0) = bColor(0) 'A→B
        Col(3) = BitConverter.ToInt32(byt, 0)
    End Sub

    '-------------------------------
    '指定梁の分削除
    '-------------------------------
    Private Sub RulerDelete(RNo As Integer)
        'Rulerブロック名作成
        Dim wno As String = 32
        Dim sBname As String = "0_" & RNo.ToString & "_0" & "_" & wno & "_0"

        'ブロックリファレンスを削除
        Dim tBref As BlockReference = Nothing
        ' Every block's entities are scanned, and if several references match, the last one found
        ' is removed from the root block and from m_BlockRef_list.
        For Each tBlock In Model1.Blocks
            For Each tEnt In tBlock.Entities
                If TypeOf tEnt Is BlockReference Then
                    If CType(tEnt, BlockReference).BlockName = sBname Then
                        tBref = CType(tEnt, BlockReference)
                    End If
                End If
            Next
        Next
        '20170603-----------------------------------------------
        If tBref IsNot Nothing Then
            Model1.RootBlock.Entities.Remove(tBref)
            If m_BlockRef_list.Contains(tBref) Then m_BlockRef_list.Remove(tBref)
        End If
        '-------------------------------------------------------
        'Block削除
        If Model1.Blocks.Contains(sBname) Then
            ' The block definition is removed from both m_Block_list and Model1.Blocks, so a later
            ' RulerCreateSub can add a new block of the same name.
            If m_Block_list.Contains(Model1.Blocks(sBname)) Then m_Block_list.Remove(Model1.Blocks(sBname))
            Model1.Blocks.Remove(sBname)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first reference whose name fields 0, 1 and 3 are 0, RbtNo and Axis.
    ''' Integer.Parse throws on any non-numeric field it checks.
    ''' </summary>
    Private Function GetRbtPosi(RbtNo As Integer, Axis As Integer, ByRef Posi As Point3D) As Boolean
        'n指定ロボットのn軸座標を取得
        'ロボット情報の取得
        Dim sEnt As String = ""
        For i As Integer = 0 To m_BlockRef_list.Count - 1
            Dim BlkSplitStr As String() = m_BlockRef_list(i).BlockName.Split("_")
            Dim ValInt As Integer = Integer.Parse(BlkSplitStr(0))
            If ValInt <> 0 Then Continue For       'ロボット以外は除く
            ValInt = Integer.Parse(BlkSplitStr(1)) '台車No 
            If ValInt <> RbtNo Then Continue For
            ValInt = Integer.Parse(BlkSplitStr(3)) '軸indexNo
            If ValInt <> Axis Then Continue For
            sEnt = m_BlockRef_list(i).EntityData
            Exit For
        Next i
        ' When there is no match, or the matching reference has empty EntityData, the function
        ' returns False and leaves Posi unchanged.
        If String.IsNullOrEmpty(sEnt) Then Return False

        Dim EntSplitStr As String() = sEnt.Split(",")
        ' Position fields use the same X, Z, Y order as in setjointangle.
        Posi.X = Double.Parse(EntSplitStr(13))
        Posi.Y = Double.Parse(EntSplitStr(15))
        Posi.Z = Double.Parse(EntSplitStr(14))
        Return True

    End Function

End Class
