' Aligns model entities using coordinates the user picks, and provides geometry helpers for that
' alignment. Pick buttons copy the position of frmMake.Instance.m_currentMark into text boxes. The
' one-, two- and three-point routines turn those boxes into a single Eyeshot Transformation,
' optionally invert it, and pass it to ExeTransformation. Other helpers compute the midpoint and
' unit direction of a picked segment, gather nested block references into the shared
' m_ChildrenList, and rewrite the comma-separated EntityData fields that store offset matrices,
' positions and directions. A last helper fills the page-1 boxes with the bounding box of the
' listed Mesh and Brep entities.
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Runtime.InteropServices

Partial Public Class frmDetailAlign
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' OK and Rev first ask isCableStartEndSelected for a resource key. A non-empty key shows that
    ''' message and aborts before any transform or grid redraw. The six pick buttons fill their
    ''' source or destination X/Y/Z boxes, and every path that does not abort ends with
    ''' DisplayXYZGrids.
    ''' </summary>
    Private Sub _page5_btn_Click(sender As Object, e As EventArgs) Handles _page5_btnsrc1.Click, _page5_btnsrc2.Click, _page5_btnsrc3.Click, _page5_btndst1.Click, _page5_btndst2.Click, _page5_btndst3.Click, _page5_btnOK.Click, _page5_btnRev.Click
        Dim ResourceKey As String
        If sender.Equals(_page5_btnOK) Or sender.Equals(_page5_btnRev) Then
            ResourceKey = isCableStartEndSelected()
            If ResourceKey <> "" Then
                MessageBox.Show(My.Resources.ResourceManager.GetString(ResourceKey))
                Return
            End If
        End If

        ' With no current mark the three values keep their default of 0, so a pick button writes
        ' "0.00" into each box.
        Dim positionX, positionY, positionZ As Double
        If frmMake.Instance.m_currentMark IsNot Nothing Then
            positionX = frmMake.Instance.m_currentMark.Position.X
            positionY = frmMake.Instance.m_currentMark.Position.Y
            positionZ = frmMake.Instance.m_currentMark.Position.Z
        End If
        If sender Is _page5_btnsrc1 Then
            _page5_srcX1.Text = positionX.ToString("0.00")
            _page5_srcY1.Text = positionY.ToString("0.00")
            _page5_srcZ1.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page5_btnsrc2 Then
            _page5_srcX2.Text = positionX.ToString("0.00")
            _page5_srcY2.Text = positionY.ToString("0.00")
            _page5_srcZ2.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page5_btnsrc3 Then
            _page5_srcX3.Text = positionX.ToString("0.00")
            _page5_srcY3.Text = positionY.ToString("0.00")
            _page5_srcZ3.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page5_btndst1 Then
            _page5_dstX1.Text = positionX.ToString("0.00")
            _page5_dstY1.Text = positionY.ToString("0.00")
            _page5_dstZ1.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page5_btndst2 Then
            _page5_dstX2.Text = positionX.ToString("0.00")
            _page5_dstY2.Text = positionY.ToString("0.00")
            _page5_dstZ2.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page5_btndst3 Then
            _page5_dstX3.Text = positionX.ToString("0.00")
            _page5_dstY3.Text = positionY.ToString("0.00")
            _page5_dstZ3.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page5_btnOK Then
            tenAwase3point()
        ElseIf sender Is _page5_btnRev Then
            ' Passing True inverts the composed matrix, so the destination points map back onto
            ' the source points instead.
            tenAwase3point(True)
        End If

        frmMake.Instance.DisplayXYZGrids()
    End Sub
    ''' <summary>
    ''' Moves by the vector dst1 − src1, optionally restricted to one axis. For example, src (1,2,3)
    ''' and dst (4,6,3) give (3,4,0), which becomes (3,0,0) with rdo2 selected. Only the direct
    ''' TextBox children of the group are validated, and the first invalid one stops the routine
    ''' before anything moves.
    ''' </summary>
    Private Sub tenAwase1point(Optional isInvert As Boolean = False)
        Try
            For Each ctrl As System.Windows.Forms.Control In _page3_1tenawase.Controls
                If TypeOf ctrl Is TextBox Then
                    If checkNumeric(ctrl) = False Then
                        Return
                    End If
                End If
            Next
            Dim trans As New Transformation(1.0)

            Dim vec As New Vector3D
            vec.X = Double.Parse(_page3_dstX1.Text) - Double.Parse(_page3_srcX1.Text)
            vec.Y = Double.Parse(_page3_dstY1.Text) - Double.Parse(_page3_srcY1.Text)
            vec.Z = Double.Parse(_page3_dstZ1.Text) - Double.Parse(_page3_srcZ1.Text)

            ' rdo1 keeps all three components; each of the other options zeroes the two components
            ' that are not along its axis.
            If _page3_rdo1.Checked Then
                '何もしない
            ElseIf _page3_rdo2.Checked Then 'X
                vec.Y = 0
                vec.Z = 0
            ElseIf _page3_rdo3.Checked Then 'Y
                vec.X = 0
                vec.Z = 0
            ElseIf _page3_rdo4.Checked Then 'Z
                vec.X = 0
                vec.Y = 0
            End If

            trans.Translation(vec)
            If isInvert Then
                ' Inverting a pure translation simply negates the vector, giving a move from the
                ' destination back to the source.
                trans.Invert()
            End If
            ExeTransformation(trans)
        Catch ex As Exception
            ' Any parse or transform failure is only written to the console, and ExeTransformation
            ' is not reached.
            Console.WriteLine(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Builds T(dst1)·R·T(−src1). Point src1 moves to the origin, the source direction (src2−src1)
    ''' is rotated onto the destination direction (dst2−dst1), and the origin moves to dst1. No
    ''' scaling is applied, so src2 lands on dst2 only when both segments are the same length. For
    ''' example, src (0,0,0)→(1,0,0) and dst (5,5,0)→(5,7,0) give a 90° turn about Z, and src2 lands
    ''' at (5,6,0).
    ''' </summary>
    Private Sub tenAwase2point(Optional isInvert As Boolean = False)
        Try
            For Each ctrl As System.Windows.Forms.Control In _page4_2tenawase.Controls
                If TypeOf ctrl Is TextBox Then
                    If checkNumeric(ctrl) = False Then
                        Return
                    End If
                End If
            Next
            '原点に移動させる
            Dim transSrc1 As New Transformation
            Dim vecSrc1 As New Vector3D
            vecSrc1.X = -Double.Parse(_page4_srcX1.Text)
            vecSrc1.Y = -Double.Parse(_page4_srcY1.Text)
            vecSrc1.Z = -Double.Parse(_page4_srcZ1.Text)
            transSrc1.Translation(vecSrc1)
            '回転
            Dim transRot As New Transformation
            Dim vecSrc As New Vector3D
            vecSrc.X = Double.Parse(_page4_srcX2.Text) - Double.Parse(_page4_srcX1.Text)
            vecSrc.Y = Double.Parse(_page4_srcY2.Text) - Double.Parse(_page4_srcY1.Text)
            vecSrc.Z = Double.Parse(_page4_srcZ2.Text) - Double.Parse(_page4_srcZ1.Text)
            Dim vecDist As New Vector3D
            vecDist.X = Double.Parse(_page4_dstX2.Text) - Double.Parse(_page4_dstX1.Text)
            vecDist.Y = Double.Parse(_page4_dstY2.Text) - Double.Parse(_page4_dstY1.Text)
            vecDist.Z = Double.Parse(_page4_dstZ2.Text) - Double.Parse(_page4_dstZ1.Text)

            ' The rotation pivots on the origin because transSrc1 has already moved src1 there.
            Dim pointBase As New Point3D(0, 0, 0)

            transRot.Rotation(vecSrc, vecDist, pointBase)

            '移動
            Dim transDst1 As New Transformation
            Dim vecDst1 As New Vector3D
            vecDst1.X = Double.Parse(_page4_dstX1.Text)
            vecDst1.Y = Double.Parse(_page4_dstY1.Text)
            vecDst1.Z = Double.Parse(_page4_dstZ1.Text)
            transDst1.Translation(vecDst1)

            '回転
            Dim trans As New Transformation
            ' The rightmost factor acts first, so this order is translate to the origin, then
            ' rotate, then translate to dst1. Reordering the factors would rotate about the wrong
            ' point.
            trans = transDst1 * transRot * transSrc1

            If isInvert Then
                trans.Invert()
            End If
            ExeTransformation(trans)
        Catch ex As Exception
            Console.WriteLine(ex.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Works like the two-point case, but the rotation turns the plane through the three source
    ''' points into the plane through the three destination points. Point 1 of the source lands on
    ''' point 1 of the destination, and the orientation follows the plane frames.
    ''' </summary>
    Private Sub tenAwase3point(Optional isInvert As Boolean = False)
        Try
            For Each ctrl As System.Windows.Forms.Control In _page5_3tenawase.Controls
                If TypeOf ctrl Is TextBox Then
                    If checkNumeric(ctrl) = False Then
                        Return
                    End If
                End If
            Next
            '原点に移動させる
            Dim transSrc1 As New Transformation
            Dim vecSrc1 As New Vector3D
            vecSrc1.X = -Double.Parse(_page5_srcX1.Text)
            vecSrc1.Y = -Double.Parse(_page5_srcY1.Text)
            vecSrc1.Z = -Double.Parse(_page5_srcZ1.Text)
            transSrc1.Translation(vecSrc1)

            '回転
            Dim transRot As New Transformation
            Dim pnt1Src As New Point3D(Double.Parse(_page5_srcX1.Text), Double.Parse(_page5_srcY1.Text), Double.Parse(_page5_srcZ1.Text))
            Dim pnt2Src As New Point3D(Double.Parse(_page5_srcX2.Text), Double.Parse(_page5_srcY2.Text), Double.Parse(_page5_srcZ2.Text))
            Dim pnt3Src As New Point3D(Double.Parse(_page5_srcX3.Text), Double.Parse(_page5_srcY3.Text), Double.Parse(_page5_srcZ3.Text))

            Dim pnt1Dst As New Point3D(Double.Parse(_page5_dstX1.Text), Double.Parse(_page5_dstY1.Text), Double.Parse(_page5_dstZ1.Text))
            Dim pnt2Dst As New Point3D(Double.Parse(_page5_dstX2.Text), Double.Parse(_page5_dstY2.Text), Double.Parse(_page5_dstZ2.Text))
            Dim pnt3Dst As New Point3D(Double.Parse(_page5_dstX3.Text), Double.Parse(_page5_dstY3.Text), Double.Parse(_page5_dstZ3.Text))

            Dim srcPlane As New Plane(pnt1Src, pnt2Src, pnt3Src)
            Dim dstPlane As New Plane(pnt1Dst, pnt2Dst, pnt3Dst)
            ' Coincident or collinear points give a zero-length plane normal, and the routine
            ' returns silently without showing a message or moving anything.
            If srcPlane.AxisZ.Length = 0 Or dstPlane.AxisZ.Length = 0 Then
                Return
            End If
            ' The plane origins are zeroed so the rotation carries orientation only. The offset
            ' between the points is handled by transSrc1 and transDst1.
            srcPlane.Origin.X = 0
            srcPlane.Origin.Y = 0
            srcPlane.Origin.Z = 0
            dstPlane.Origin.X = 0
            dstPlane.Origin.Y = 0
            dstPlane.Origin.Z = 0
            transRot.Rotation(srcPlane, dstPlane)

            '移動
            Dim transDst1 As New Transformation
            Dim vecDst1 As New Vector3D
            vecDst1.X = Double.Parse(_page5_dstX1.Text)
            vecDst1.Y = Double.Parse(_page5_dstY1.Text)
            vecDst1.Z = Double.Parse(_page5_dstZ1.Text)
            transDst1.Translation(vecDst1)

            '回転
            Dim trans As New Transformation
            trans = transDst1 * transRot * transSrc1

            If isInvert Then
                trans.Invert()
            End If
            ExeTransformation(trans)
        Catch ex As Exception
            Console.WriteLine(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Buttons 1 and 2 store the current mark position as the segment's end points. OK validates
    ''' the six boxes in order and stops at the first bad one, whose message and focus come from
    ''' checkNumeric. It then creates a mark at the midpoint and shows that midpoint along with the
    ''' unit direction from start to end. For example, (0,0,0)–(2,0,2) gives a midpoint of (1,0,1)
    ''' and a direction of (0.7071,0,0.7071).
    ''' </summary>
    Private Sub _page7_btn_Click(sender As Object, e As EventArgs) Handles _page7_btn1.Click, _page7_btn2.Click, _page7_btnOK.Click
        Dim positionX, positionY, positionZ As Double
        If frmMake.Instance.m_currentMark IsNot Nothing Then
            positionX = frmMake.Instance.m_currentMark.Position.X
            positionY = frmMake.Instance.m_currentMark.Position.Y
            positionZ = frmMake.Instance.m_currentMark.Position.Z
        End If
        Dim p1x, p1y, p1z, p2x, p2y, p2z As Double
        If sender Is _page7_btn1 Then
            _page7_X1.Text = positionX.ToString("0.00")
            _page7_Y1.Text = positionY.ToString("0.00")
            _page7_Z1.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page7_btn2 Then
            _page7_X2.Text = positionX.ToString("0.00")
            _page7_Y2.Text = positionY.ToString("0.00")
            _page7_Z2.Text = positionZ.ToString("0.00")
        ElseIf sender Is _page7_btnOK Then
            If checkNumeric(_page7_X1, p1x) = False Then
                Return
            End If
            If checkNumeric(_page7_Y1, p1y) = False Then
                Return
            End If
            If checkNumeric(_page7_Z1, p1z) = False Then
                Return
            End If
            Dim ptStart As New Point3D(p1x, p1y, p1z)
            If checkNumeric(_page7_X2, p2x) = False Then
                Return
            End If
            If checkNumeric(_page7_Y2, p2y) = False Then
                Return
            End If
            If checkNumeric(_page7_Z2, p2z) = False Then
                Return
            End If
            Dim ptEnd As New Point3D(p2x, p2y, p2z)

            Dim ln As New Line(ptStart, ptEnd)
            frmMake.Instance.MarkCreate(ln.MidPoint)

            Dim normV As Vector3D = ln.Direction
            normV.Normalize()

            _page7_X3.Text = ln.MidPoint.X.ToString("0.00")
            _page7_Y3.Text = ln.MidPoint.Y.ToString("0.00")
            _page7_Z3.Text = ln.MidPoint.Z.ToString("0.00")
            ' The direction is shown with four decimals because its components lie between −1 and
            ' 1, where two decimals would lose too much precision.
            _page7_X4.Text = normV.X.ToString("0.0000")
            _page7_Y4.Text = normV.Y.ToString("0.0000")
            _page7_Z4.Text = normV.Z.ToString("0.0000")

            ' Regenerating the entities and refreshing the form makes the new midpoint mark
            ' visible.
            frmMake.Instance.Model1.Entities.Regen()
            frmMake.Instance.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Walks depth-first through the block hierarchy. Each BlockReference found is appended to
    ''' m_ChildrenList, and the search continues into the block it names, looked up in
    ''' Model1.Blocks. The list therefore holds every reference at every nesting level, and a block
    ''' referenced twice contributes both references.
    ''' </summary>
    Private Sub recursiveChild(ByVal parent As Block)
        For Each ent As Entities.Entity In parent.Entities
            If TypeOf ent Is BlockReference Then
                Dim childBlkRef As BlockReference = ent
                Dim childBlk As Block = frmMake.Instance.Model1.Blocks(childBlkRef.BlockName)
                m_ChildrenList.Add(childBlkRef)
                recursiveChild(childBlk)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears m_ChildrenList and refills it, then returns that same list object. A list returned by
    ''' an earlier call therefore changes when this is called again.
    ''' </summary>
    Private Function GetChildren(ByVal parent As Block, ByVal IncludeMe As Boolean) As List(Of BlockReference)
        '子の集合を読み込む
        m_ChildrenList.Clear()

        '[自分を移動先のBlockRef]とする場合は、親ブロック内のBlockRefも子リストに入れてやる
        If IncludeMe Then
            ' With IncludeMe, every reference to parent found inside any block is added before the
            ' descendants. These are the placed instances of parent itself.
            For Each blk As Block In frmMake.Instance.Model1.Blocks
                For Each ent As Entities.Entity In blk.Entities
                    If TypeOf ent Is BlockReference Then
                        Dim childBlkRef As BlockReference = ent
                        If childBlkRef.BlockName = parent.Name Then
                            m_ChildrenList.Add(childBlkRef)
                        End If
                    End If
                Next
            Next
        End If

        recursiveChild(parent)
        Return m_ChildrenList
    End Function
    ''' <summary>
    ''' Runs only when the entity's axis field is "1". The stored 4×4 offset is read if present,
    ''' identity is used otherwise, and the product mat·offset is written back into the same fields.
    ''' EntityData must have no more comma fields than enEnty has members.
    ''' </summary>
    Private Sub SetOffsetMatrix(ByRef bref As BlockReference, ByVal mat As Transformation)
        Dim eDatas As String = bref.EntityData.ToString
        Dim eDataSplitOri() As String = eDatas.Split(",")
        If eDataSplitOri(enEnty.axis) <> "1" Then
            Return
        End If

        'Offset取得
        Dim mat55 As New Transformation(1.0)
        ' The Contains test skips reading the mat55 slot when the marker text is absent anywhere.
        ' Shorter data then never indexes past its end.
        If eDatas.Contains("mat55") Then
            If eDataSplitOri(enEnty.mat55) = "mat55" Then
                ' Each string field is converted implicitly to Double, using the current culture's
                ' number format.
                mat55.Matrix(0, 0) = eDataSplitOri(enEnty.m00)
                mat55.Matrix(0, 1) = eDataSplitOri(enEnty.m01)
                mat55.Matrix(0, 2) = eDataSplitOri(enEnty.m02)
                mat55.Matrix(0, 3) = eDataSplitOri(enEnty.m03)

                mat55.Matrix(1, 0) = eDataSplitOri(enEnty.m10)
                mat55.Matrix(1, 1) = eDataSplitOri(enEnty.m11)
                mat55.Matrix(1, 2) = eDataSplitOri(enEnty.m12)
                mat55.Matrix(1, 3) = eDataSplitOri(enEnty.m13)

                mat55.Matrix(2, 0) = eDataSplitOri(enEnty.m20)
                mat55.Matrix(2, 1) = eDataSplitOri(enEnty.m21)
                mat55.Matrix(2, 2) = eDataSplitOri(enEnty.m22)
                mat55.Matrix(2, 3) = eDataSplitOri(enEnty.m23)

                mat55.Matrix(3, 0) = eDataSplitOri(enEnty.m30)
                mat55.Matrix(3, 1) = eDataSplitOri(enEnty.m31)
                mat55.Matrix(3, 2) = eDataSplitOri(enEnty.m32)
                mat55.Matrix(3, 3) = eDataSplitOri(enEnty.m33)
            End If
        End If
        ' The new matrix multiplies on the left, so its effect is applied after the offset already
        ' stored.
        mat *= mat55

        ' The array is sized to the number of enEnty members so that every named slot exists even
        ' when the original data was shorter. Slots that were never filled join as empty fields.
        Dim eDataSplit(System.[Enum].GetValues(GetType(enEnty)).Length - 1) As String
        Dim eDataSplitCnt = eDatas.Split(",")
        For cnt As Integer = 0 To eDataSplitCnt.Length - 1
            eDataSplit(cnt) = eDataSplitCnt(cnt)
        Next

        eDataSplit(enEnty.mat55) = "mat55"
        eDataSplit(enEnty.m00) = mat.Matrix(0, 0)
        eDataSplit(enEnty.m01) = mat.Matrix(0, 1)
        eDataSplit(enEnty.m02) = mat.Matrix(0, 2)
        eDataSplit(enEnty.m03) = mat.Matrix(0, 3)
        eDataSplit(enEnty.m10) = mat.Matrix(1, 0)
        eDataSplit(enEnty.m11) = mat.Matrix(1, 1)
        eDataSplit(enEnty.m12) = mat.Matrix(1, 2)
        eDataSplit(enEnty.m13) = mat.Matrix(1, 3)
        eDataSplit(enEnty.m20) = mat.Matrix(2, 0)
        eDataSplit(enEnty.m21) = mat.Matrix(2, 1)
        eDataSplit(enEnty.m22) = mat.Matrix(2, 2)
        eDataSplit(enEnty.m23) = mat.Matrix(2, 3)
        eDataSplit(enEnty.m30) = mat.Matrix(3, 0)
        eDataSplit(enEnty.m31) = mat.Matrix(3, 1)
        eDataSplit(enEnty.m32) = mat.Matrix(3, 2)
        eDataSplit(enEnty.m33) = mat.Matrix(3, 3)
        '書き込み
        bref.EntityData = String.Join(",", eDataSplit)

    End Sub

    ''' <summary>
    ''' Updates the centre position and direction vector stored in EntityData through the given
    ''' matrix. The position is transformed as a point, and the direction is re-normalized so that
    ''' any scaling leaves it a unit vector. A kind field of 0 leaves the entity untouched.
    ''' </summary>
    Private Sub TransAxis(ByRef ent As Entity, ByVal matrix As Transformation)
        Dim eDataStrs() As String = ent.EntityData.ToString.Split(",")
        Dim kata As String = eDataStrs(enEnty.kind)
        If kata = 0 Then
            Return
        End If

        '中心座標の更新
        Dim posi As New Point3D(eDataStrs(enEnty.posX), eDataStrs(enEnty.posY), eDataStrs(enEnty.posZ))
        posi.TransformBy(matrix)
        eDataStrs(enEnty.posX) = CStr(posi.X)
        eDataStrs(enEnty.posY) = CStr(posi.Y)
        eDataStrs(enEnty.posZ) = CStr(posi.Z)

        '方向ベクトルの更新
        Dim vec As New Vector3D(eDataStrs(enEnty.vecX), eDataStrs(enEnty.vecY), eDataStrs(enEnty.vecZ))
        vec.TransformBy(matrix)
        vec.Normalize()
        eDataStrs(enEnty.vecX) = CStr(vec.X)
        eDataStrs(enEnty.vecY) = CStr(vec.Y)
        eDataStrs(enEnty.vecZ) = CStr(vec.Z)

        ent.EntityData = String.Join(",", eDataStrs)
    End Sub

    ''' <summary>
    ''' Parses the box's text into num. On failure it shows the resource message, then selects and
    ''' focuses the text so the user can correct it, and returns False. Callers that omit num only
    ''' get the validity check.
    ''' </summary>
    Private Function checkNumeric(ByVal str As TextBox, Optional ByRef num As Double = Nothing) As Boolean
        If Double.TryParse(str.Text, num) = False Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_DetailAlign_024"))
            str.SelectAll()
            str.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fills the six page-1 boxes with min/max X, Y and Z over the listed entities, counting only
    ''' Mesh and Brep. A Nothing or empty list writes 0 into every box. For example, boxes
    ''' (0,0,0)–(1,1,1) and (−2,0.5,0)–(0.5,3,1) give X −2..1, Y 0..3 and Z 0..1.
    ''' </summary>
    Public Sub getBoundingBoxValue()
        Dim boxMinX As Double = Double.MaxValue
        Dim boxMaxX As Double = Double.MinValue
        Dim boxMinY As Double = Double.MaxValue
        Dim boxMaxY As Double = Double.MinValue
        Dim boxMinZ As Double = Double.MaxValue
        Dim boxMaxZ As Double = Double.MinValue

        Dim entList As New EntityList
        entList = GetSelEntityList()

        If entList Is Nothing Then
            _page1_box0.Text = 0
            _page1_box1.Text = 0
            _page1_box2.Text = 0
            _page1_box3.Text = 0
            _page1_box4.Text = 0
            _page1_box5.Text = 0
            Return
        End If
        If entList.Count = 0 Then
            _page1_box0.Text = 0
            _page1_box1.Text = 0
            _page1_box2.Text = 0
            _page1_box3.Text = 0
            _page1_box4.Text = 0
            _page1_box5.Text = 0
            Return
        End If

        For Each ent As Entities.Entity In entList
            If TypeOf ent Is devDept.Eyeshot.Entities.Mesh Then
                Dim wkEnt As devDept.Eyeshot.Entities.Mesh = ent
                If wkEnt.BoxMin.X <= boxMinX Then
                    boxMinX = wkEnt.BoxMin.X
                End If
                If wkEnt.BoxMax.X >= boxMaxX Then
                    boxMaxX = wkEnt.BoxMax.X
                End If

                If wkEnt.BoxMin.Y <= boxMinY Then
                    boxMinY = wkEnt.BoxMin.Y
                End If
                If wkEnt.BoxMax.Y >= boxMaxY Then
                    boxMaxY = wkEnt.BoxMax.Y
                End If

                If wkEnt.BoxMin.Z <= boxMinZ Then
                    boxMinZ = wkEnt.BoxMin.Z
                End If
                If wkEnt.BoxMax.Z >= boxMaxZ Then
                    boxMaxZ = wkEnt.BoxMax.Z
                End If
            End If
            If TypeOf ent Is devDept.Eyeshot.Entities.Brep Then
                Dim wkEnt As devDept.Eyeshot.Entities.Brep = ent
                If wkEnt.BoxMin.X <= boxMinX Then
                    boxMinX = wkEnt.BoxMin.X
                End If
                If wkEnt.BoxMax.X >= boxMaxX Then
                    boxMaxX = wkEnt.BoxMax.X
                End If

                If wkEnt.BoxMin.Y <= boxMinY Then
                    boxMinY = wkEnt.BoxMin.Y
                End If
                If wkEnt.BoxMax.Y >= boxMaxY Then
                    boxMaxY = wkEnt.BoxMax.Y
                End If

                If wkEnt.BoxMin.Z <= boxMinZ Then
                    boxMinZ = wkEnt.BoxMin.Z
                End If
                If wkEnt.BoxMax.Z >= boxMaxZ Then
                    boxMaxZ = wkEnt.BoxMax.Z
                End If
            End If
        Next
        _page1_box0.Text = boxMinX.ToString("0.00")
        _page1_box1.Text = boxMaxX.ToString("0.00")
        _page1_box2.Text = boxMinY.ToString("0.00")
        _page1_box3.Text = boxMaxY.ToString("0.00")
        _page1_box4.Text = boxMinZ.ToString("0.00")
        _page1_box5.Text = boxMaxZ.ToString("0.00")

        ' Refresh repaints each box at once instead of waiting for the next paint message.
        _page1_box0.Refresh()
        _page1_box1.Refresh()
        _page1_box2.Refresh()
        _page1_box3.Refresh()
        _page1_box4.Refresh()
        _page1_box5.Refresh()
    End Sub

End Class
