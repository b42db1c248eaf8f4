' Applies rigid moves (translation, rotation about a centre, and 1- and 2-point matching) to
' whatever is selected in frmMake's Model1, and fills coordinate boxes from the current mark, from
' a selection's box or from a circle through three points. Each page's handler reads its text
' boxes through checkNumeric and stops quietly on invalid text. It then builds a
' Geometry.Transformation, inverting it for the reverse button, and hands it to ExeTransformation.
' ExeTransformation moves selected entities, keeps the comma-separated EntityData records in step
' with the moved geometry, then moves block references, and finally regenerates, refreshes and
' recomputes the bounding-box values. One shared form is reached through Instance.
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class frmDetailAlign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-style controls declared WithEvents so the Handles clauses in this class can bind to
    ''' them.
    ''' </summary>
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents _page7_Z4 As System.Windows.Forms.TextBox
    Public WithEvents _page7_Y4 As System.Windows.Forms.TextBox
    Public WithEvents _page7_X4 As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label

    ''' <summary>
    ''' Hands out one reused form, creating a new one on first use or after the previous one was
    ''' disposed, so callers never get a closed window.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmDetailAlign
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmDetailAlign
            Return _instance
        End Get
    End Property

#Region "initializeform"
    ''' <summary>
    ''' Sets every caption from resource strings and disables IME input on text boxes before the
    ''' user can type coordinates.
    ''' </summary>
    Private Sub frmDetailAlign_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_020")
        Dim ctrl As Windows.Forms.Control
        Dim ctrl_child As Windows.Forms.Control
        ' Walks the shared Instance's controls only three levels deep: TabControl, then TabPage,
        ' then its direct children. A text box inside a group box on a page is not reached and
        ' keeps its IME mode.
        For Each ctrl In Me.Instance.Controls
            If TypeOf ctrl Is Windows.Forms.TabControl Then
                For Each ctrl_child In ctrl.Controls
                    If TypeOf ctrl_child Is Windows.Forms.TabPage Then
                        For Each ctrltxt As Windows.Forms.Control In ctrl_child.Controls
                            If TypeOf ctrltxt Is Windows.Forms.TextBox Then
                                ctrltxt.ImeMode = ImeMode.Disable
                            End If
                        Next
                    End If
                Next
            End If
        Next
        _page1_Heikou.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_001")
        _page2_Kaiten.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_002")
        _page3_1tenawase.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_003")
        _page4_2tenawase.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_004")
        _page5_3tenawase.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_005")
        _page6_enchushin.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_006")
        _page7_chuten.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_007")
        ' Label22 shares its caption with page 7's tab.
        Label22.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_007")
        _page1_btnOK.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_008")
        _page2_btnOK.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_008")
        _page3_btnOK.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_008")
        _page4_btnOK.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_008")
        _page5_btnOK.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_008")
        _page1_btnRev.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_009")
        _page2_btnRev.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_009")
        _page3_btnRev.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_009")
        _page4_btnRev.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_009")
        _page5_btnRev.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_009")
        _lblRot_4.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_010")
        _lblRot_0.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_011")
        _page2_btn2.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_012")
        Label1.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_013")
        Label62.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_013")
        Label87.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_013")
        Label2.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_014")
        Label61.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_014")
        Label86.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_014")
        Label21.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_015")
        Label32.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_016")
        Label33.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_017")
        Label23.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_018")
        ' The OK buttons of pages 6 and 7 use a different caption key from the OK buttons of pages
        ' 1 to 5.
        _page6_btnOK.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_019")
        _page7_btnOK.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_019")
        Label34.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_006")
        Label2.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_014")
        Label9.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_026")
        Label18.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_027")
        getBoundingBoxValue()
        _page1_fra.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_021")
        _page1_lbl0.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_022")
        _page1_lbl1.Text = My.Resources.ResourceManager.GetString("FF_DetailAlign_023")
    End Sub
#End Region

#Region "model"
    ''' <summary>
    ''' Collects the entities to move from every block in Model1.Blocks, including the block that
    ''' holds top-level entities. A selected plain entity is taken as is. For a selected block
    ''' reference, the selection of its inner entities is not checked: every non-reference entity of
    ''' each block named by the references that GetChildren returns is taken. References themselves
    ''' are never added.
    ''' </summary>
    Private Function GetSelEntityList() As EntityList

        Dim elist As New EntityList
        Dim blk As Block, ent As Entity
        '
        For Each blk In frmMake.Instance.Model1.Blocks
            For Each ent In blk.Entities
                If ent.Selected = False Then Continue For
                If TypeOf ent Is BlockReference = False Then   'parts only
                    elist.Add(ent)
                ElseIf TypeOf ent Is BlockReference Then
                    Dim bref As BlockReference
                    bref = ent
                    ' Looks up the block definition by the reference's name; the reference itself
                    ' holds no geometry.
                    Dim mast_blk As Block = frmMake.Instance.Model1.Blocks(bref.BlockName)   'master block
                    Dim alllist As New List(Of BlockReference)
                    alllist = GetChildren(mast_blk, True)
                    Dim childbref As BlockReference
                    For Each childbref In alllist
                        Dim mast_blk_ch As Block = frmMake.Instance.Model1.Blocks(childbref.BlockName)
                        For Each ent2 As Entity In mast_blk_ch.Entities
                            ' Nested references are skipped here because their content already
                            ' arrives through the list GetChildren returned.
                            If TypeOf ent2 Is BlockReference Then Continue For
                            elist.Add(ent2)
                        Next
                    Next
                End If
            Next
        Next

        ' The function's result is returned by assigning to its name.
        GetSelEntityList = elist
    End Function

    ''' <summary>
    ''' The single place where a move is carried out; every page hands its finished transformation
    ''' to this method. Geometry is transformed first, then the EntityData text is updated, then
    ''' block references are moved, and only after all changes is the model regenerated.
    ''' </summary>
    Public Sub ExeTransformation(transform As Geometry.Transformation)
        Dim elist As New EntityList      'selected regular entities
        elist = GetSelEntityList()

        Dim ent As Entity
        For Each ent In elist
            If TypeOf ent Is BlockReference Then Continue For
            ' Moves the entity's own geometry in place; the text record handled below has to
            ' follow separately or it would describe the old position.
            ent.TransformBy(transform)
            Dim data() As String

            ' EntityData is a comma-separated record whose fields are addressed by enEnty
            ' positions, with the kind field compared against enKind values.
            data = ent.EntityData.ToString.Split(",")
            ' Box and cylinder records carry their own placement transformation. It is read,
            ' combined with the move and written back, so that later editing starts from the moved
            ' placement.
            If data(enEnty.kind) = enKind.EditBox Or data(enEnty.kind) = enKind.EditCyli Then    'boxcylinder
                Dim localtransform As New Geometry.Transformation(1)
                Dim transform2 As New Geometry.Transformation(1)
                localtransform = frmEditBoxCyli.Instance.GetBoxCyliTransformation(ent.EntityData.ToString)
                ' Applying transform * localtransform to a point runs localtransform first and the
                ' new move second. For example, a placement at (0,0,5) followed by a translation
                ' of (10,0,0) yields a placement at (10,0,5).
                transform2 = transform * localtransform   'increment ent-place
                ent.EntityData = frmShape.Instance.SetBoxCyliTransformation(ent.EntityData, transform2)
            ElseIf data(enEnty.kind) = enKind.CableS Or data(enEnty.kind) = enKind.CableE Then    'text
                ' Cable start and end records store a position as three text fields. The position
                ' is parsed, transformed as a point and written back. For example, (1,2,3)
                ' translated by (10,0,0) is stored as 11, 2 and 3.
                Dim X As Double = Double.Parse(data(enEnty.posX))
                Dim Y As Double = Double.Parse(data(enEnty.posY))
                Dim z As Double = Double.Parse(data(enEnty.posZ))
                Dim p3d As New Point3D(X, Y, z)
                p3d.TransformBy(transform)
                ' Assigning a Double to a String element converts it with the current culture,
                ' just as Double.Parse above reads it.
                data(enEnty.posX) = p3d.X
                data(enEnty.posY) = p3d.Y
                data(enEnty.posZ) = p3d.Z
                ' Rejoining the split fields keeps every other field of the record unchanged.
                ent.EntityData = String.Join(",", data)
            End If
        Next
        '
        Dim blkref As List(Of BlockReference) = New List(Of BlockReference)
        ' Block references come from frmMake's own selection list, and each one gets both
        ' TransAxis and SetOffsetMatrix with the same transformation.
        blkref = frmMake.Instance.GetSelBlockRefList
        For Each bref As BlockReference In blkref
            TransAxis(bref, transform)
            SetOffsetMatrix(bref, transform)
        Next

        ' Regeneration runs once, after every entity and reference has changed. UnderEdit marks
        ' the model as edited, and the bounding-box values are refreshed for the new positions.
        frmMake.Instance.Model1.Entities.Regen()
        frmMake.Instance.Refresh()
        frmMake.Instance.DisplayXYZGrids()
        frmMake.Instance.UnderEdit = True
        getBoundingBoxValue()
    End Sub
#End Region


#Region "Heikou"
    ''' <summary>
    ''' Both the OK and the reverse button run this handler; they differ only in whether the
    ''' translation is inverted.
    ''' </summary>
    Private Sub _page1_Heikou_Click(sender As System.Object, e As System.EventArgs) Handles _page1_btnOK.Click, _page1_btnRev.Click

        Try

            'terminate if text not valid
            Dim Dx As Double
            If checkNumeric(_txtTrans_0, Dx) = False Then Return
            Dim Dy As Double
            If checkNumeric(_txtTrans_1, Dy) = False Then Return
            Dim Dz As Double
            If checkNumeric(_txtTrans_2, Dz) = False Then Return

            ' While a cable start or end is selected, any translation with a nonzero Y is refused;
            ' moves in X and Z alone still go through.
            Dim msg As String = isCableStartEndSelected()
            If msg <> "" And Dy <> 0 Then
                System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("FF_DetailAlign_029"))
                Exit Sub
            End If

            Dim transform1 As New Geometry.Transformation(1)
            transform1.Translation(Dx, Dy, Dz)
            ' Inverting negates the offset, e.g. (5,0,-2) becomes (-5,0,2), so the reverse button
            ' undoes an OK made with the same values.
            If sender Is _page1_btnRev Then transform1.Invert()
            ExeTransformation(transform1)

            frmMake.Instance.DisplayXYZGrids()
        Catch ex As Exception
            Console.WriteLine(ex.StackTrace)
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Kaiten"
    ''' <summary>
    ''' Rotation is refused outright while a cable start or end is selected. The returned string is
    ''' used as the resource key for the message.
    ''' </summary>
    Private Sub _page2_Kaiten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _page2_btnOK.Click, _page2_btnRev.Click
        Dim msg_rest As String = isCableStartEndSelected()
        If msg_rest <> "" Then
            System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString(msg_rest))
            Exit Sub
        End If
        Try

            'terminate if text not valid
            Dim rotX, rotY, rotZ As Double
            If checkNumeric(_txtRot_0, rotX) = False Then Return
            If checkNumeric(_txtRot_1, rotY) = False Then Return
            If checkNumeric(_txtRot_2, rotZ) = False Then Return


            ' The boxes take degrees; the Rotation calls need radians, e.g. 90 becomes pi/2.
            rotX = Geometry.Utility.DegToRad(rotX)
            rotY = Geometry.Utility.DegToRad(rotY)
            rotZ = Geometry.Utility.DegToRad(rotZ)

            ' All three axis rotations turn about this same centre point.
            Dim Cx As Double
            If checkNumeric(_page2_Cx, Cx) = False Then Return
            Dim Cy As Double
            If checkNumeric(_page2_Cy, Cy) = False Then Return
            Dim Cz As Double
            If checkNumeric(_page2_Cz, Cz) = False Then Return
            Dim cenP3d As New Point3D(Cx, Cy, Cz)

            Dim transform1 As New Geometry.Transformation(1)
            Dim transform2 As New Geometry.Transformation(1)
            Dim transform3 As New Geometry.Transformation(1)
            transform1.Rotation(rotX, New Vector3D(1, 0, 0), cenP3d)
            transform2.Rotation(rotY, New Vector3D(0, 1, 0), cenP3d)
            transform3.Rotation(rotZ, New Vector3D(0, 0, 1), cenP3d)

            ' Applied to a point, the product runs right to left: Z rotation first, then Y, then
            ' X. Rotations do not commute, so this order fixes the result.
            Dim transform_tot As Geometry.Transformation = transform1 * transform2 * transform3

            ' The inverse reverses the order as well as the angles. Pressing reverse with the same
            ' inputs therefore undoes OK exactly, which typing negated angles would not do in
            ' general.
            If sender Is _page2_btnRev Then transform_tot.Invert()
            ExeTransformation(transform_tot)

            frmMake.Instance.DisplayXYZGrids()
        Catch ex As Exception
            Console.WriteLine(ex.StackTrace)
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    '
    Private Sub _page2_btn1_Click(sender As System.Object, e As System.EventArgs) Handles _page2_btn1.Click, _page2_btn2.Click
        ' Fills the rotation centre boxes either from the current mark or from the centre of the
        ' selection's bounding box.
        Dim name As String = sender.name
        Dim x, y, z As Double
        ' With no current mark, x, y and z keep their default 0, so the boxes show 0.00.
        If sender Is _page2_btn1 Then
            If Not frmMake.Instance.m_currentMark Is Nothing Then
                x = frmMake.Instance.m_currentMark.Position.X
                y = frmMake.Instance.m_currentMark.Position.Y
                z = frmMake.Instance.m_currentMark.Position.Z
            End If
        ElseIf sender Is _page2_btn2 Then
            ' Gathers every selected entity in every block, without expanding block references as
            ' GetSelEntityList does.
            Dim ment As List(Of Entity) = New List(Of Entity)
            Dim blk As Block
            For Each blk In frmMake.Instance.Model1.Blocks
                Dim i2 As Integer
                For i2 = blk.Entities.Count - 1 To 0 Step -1
                    Dim ent As Entity = blk.Entities.Item(i2)
                    If ent.Selected = False Then Continue For
                    ment.Add(ent)
                Next
            Next
            Dim min As Point3D = Point3D.Origin
            Dim max As Point3D = Point3D.Origin
            Geometry.Utility.ComputeMinMax(ment, min, max)
            ' The midpoint of the box corners, e.g. min (0,0,0) and max (10,4,2) give (5,2,1).
            Dim cpos As Point3D = (min + max) / 2
            x = cpos.X
            y = cpos.Y
            z = cpos.Z
        End If

        ' The rotation handler reads the centre back from this text, so the centre it uses is
        ' rounded to 0.01.
        _page2_Cx.Text = x.ToString("0.00")
        _page2_Cy.Text = y.ToString("0.00")
        _page2_Cz.Text = z.ToString("0.00")
    End Sub
#End Region


#Region "enchushin"
    ''' <summary>
    ''' Each pick button copies the current mark (0,0,0 if there is none) into one of three point
    ''' rows; OK computes the circle through the three points.
    ''' </summary>
    Private Sub _page6_btn_Click(sender As System.Object, e As System.EventArgs) Handles _page6_btn1.Click, _page6_btn2.Click, _page6_btn3.Click, _page6_btnOK.Click
        Dim name As String = sender.name
        Dim x As Double, y As Double, z As Double
        If Not frmMake.Instance.m_currentMark Is Nothing Then
            x = frmMake.Instance.m_currentMark.Position.X
            y = frmMake.Instance.m_currentMark.Position.Y
            z = frmMake.Instance.m_currentMark.Position.Z
        End If
        '
        If sender Is _page6_btn1 Then
            _page6_X1.Text = x.ToString("0.00")
            _page6_Y1.Text = y.ToString("0.00")
            _page6_Z1.Text = z.ToString("0.00")
        ElseIf sender Is _page6_btn2 Then
            _page6_X2.Text = x.ToString("0.00")
            _page6_Y2.Text = y.ToString("0.00")
            _page6_Z2.Text = z.ToString("0.00")
        ElseIf sender Is _page6_btn3 Then
            _page6_X3.Text = x.ToString("0.00")
            _page6_Y3.Text = y.ToString("0.00")
            _page6_Z3.Text = z.ToString("0.00")
        ElseIf sender Is _page6_btnOK Then
            calcEnchushin()
        End If

    End Sub
    '
    Private Sub calcEnchushin()
        ' Reads three points, computes the circle through them and shows its centre and plane
        ' normal. All nine boxes must parse before anything is computed.
        Dim model As Eyeshot.Control.Design = frmMake.Instance.Model1
        Dim x As Double
        If checkNumeric(_page6_X1, x) = False Then Return
        Dim y As Double
        If checkNumeric(_page6_Y1, y) = False Then Return
        Dim z As Double
        If checkNumeric(_page6_Z1, z) = False Then Return
        Dim p1 As New Point3D(x, y, z)
        If checkNumeric(_page6_X2, x) = False Then Return
        If checkNumeric(_page6_Y2, y) = False Then Return
        If checkNumeric(_page6_Z2, z) = False Then Return
        Dim p2 As New Point3D(x, y, z)
        If checkNumeric(_page6_X3, x) = False Then Return
        If checkNumeric(_page6_Y3, y) = False Then Return
        If checkNumeric(_page6_Z3, z) = False Then Return
        Dim p3 As New Point3D(x, y, z)
        ' Coincident pairs of points and points on one straight line are rejected; the tests use
        ' a value of exactly zero.
        If Point3D.Distance(p1, p2) = 0 Or Point3D.Distance(p2, p3) = 0 Or Point3D.Distance(p3, p1) = 0 OrElse Vector3D.Cross(New Vector3D(p1, p2), New Vector3D(p1, p3)).Length = 0 Then
            System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString("FF_DetailAlign_025"))
            Exit Sub
        End If
        ' An arc built through three points lies on their circle, so its Center is the point
        ' equidistant from all three. For example, (1,0,0), (0,1,0) and (-1,0,0) give (0,0,0) with
        ' a normal along the Z axis.
        Dim arc1 As New Arc(p1, p2, p3, False)
        Dim cen As Geometry.Point3D = arc1.Center
        ' The normal is normalized so the four-decimal display shows a unit direction.
        Dim n1 As Geometry.Vector3D = arc1.Plane.AxisZ
        n1.Normalize()
        _page6_X4.Text = cen.X.ToString("0.00")
        _page6_Y4.Text = cen.Y.ToString("0.00")
        _page6_Z4.Text = cen.Z.ToString("0.00")
        _page6_X5.Text = n1.X.ToString("0.0000")
        _page6_Y5.Text = n1.Y.ToString("0.0000")
        _page6_Z5.Text = n1.Z.ToString("0.0000")

        ' The computed centre is passed to frmMake.MarkCreate, and the view is regenerated and
        ' refreshed so the result shows at once.
        frmMake.Instance.MarkCreate(cen)
        frmMake.Instance.Model1.Entities.Regen()
        frmMake.Instance.Refresh()
    End Sub

#End Region

#Region "ten-awase"
    ''' <summary>
    ''' Pick buttons copy the current mark into the source or destination row. OK and reverse run
    ''' the 1-point match with False or True.
    ''' </summary>
    Private Sub _page3_btn_Click(sender As System.Object, e As System.EventArgs) Handles _page3_btndst1.Click, _page3_btnsrc1.Click, _page3_btnOK.Click, _page3_btnRev.Click

        Dim x As Double, y As Double, z As Double

        ' The cable check guards only OK and reverse; picking points stays allowed while a cable
        ' start or end is selected.
        If sender.Equals(_page3_btnOK) Or sender.Equals(_page3_btnRev) Then
            Dim msg As String = isCableStartEndSelected()
            If msg <> "" Then
                System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString(msg))
                Exit Sub
            End If
        End If

        If Not frmMake.Instance.m_currentMark Is Nothing Then
            x = frmMake.Instance.m_currentMark.Position.X
            y = frmMake.Instance.m_currentMark.Position.Y
            z = frmMake.Instance.m_currentMark.Position.Z
        End If
        '
        If sender Is _page3_btnsrc1 Then
            _page3_srcX1.Text = x.ToString("0.00")
            _page3_srcY1.Text = y.ToString("0.00")
            _page3_srcZ1.Text = z.ToString("0.00")
        ElseIf sender Is _page3_btndst1 Then
            _page3_dstX1.Text = x.ToString("0.00")
            _page3_dstY1.Text = y.ToString("0.00")
            _page3_dstZ1.Text = z.ToString("0.00")
        ElseIf sender Is _page3_btnOK Then
            tenAwase1point(False)
        ElseIf sender Is _page3_btnRev Then
            tenAwase1point(True)
        End If
        ' The XYZ grids are redrawn after every click on this page, including the pick buttons.
        frmMake.Instance.DisplayXYZGrids()
    End Sub

    ''' <summary>
    ''' The same pattern as the 1-point page, with two source and two destination points for the
    ''' 2-point match.
    ''' </summary>
    Private Sub _page4_btn_Click(sender As System.Object, e As System.EventArgs) Handles _page4_btnsrc1.Click, _page4_btnsrc2.Click, _page4_btndst1.Click, _page4_btndst2.Click, _page4_btnOK.Click, _page4_btnRev.Click
        Dim x As Double, y As Double, z As Double

        If sender.Equals(_page4_btnOK) Or sender.Equals(_page4_btnRev) Then
            Dim msg As String = isCableStartEndSelected()
            If msg <> "" Then
                System.Windows.Forms.MessageBox.Show(My.Resources.ResourceManager.GetString(msg))
                Exit Sub
            End If
        End If
        If Not frmMake.Instance.m_currentMark Is Nothing Then
            x = frmMake.Instance.m_currentMark.Position.X
            y = frmMake.Instance.m_currentMark.Position.Y
            z = frmMake.Instance.m_currentMark.Position.Z
        End If
        '
        If sender Is _page4_btnsrc1 Then
            _page4_srcX1.Text = x.ToString("0.00")
            _page4_srcY1.Text = y.ToString("0.00")
            _page4_srcZ1.Text = z.ToString("0.00")
        ElseIf sender Is _page4_btnsrc2 Then
            _page4_srcX2.Text = x.ToString("0.00")
            _page4_srcY2.Text = y.ToString("0.00")
            _page4_srcZ2.Text = z.ToString("0.00")
        ElseIf sender Is _page4_btndst1 Then
            _page4_dstX1.Text = x.ToString("0.00")
            _page4_dstY1.Text = y.ToString("0.00")
            _page4_dstZ1.Text = z.ToString("0.00")
        ElseIf sender Is _page4_btndst2 Then
            _page4_dstX2.Text = x.ToString("0.00")
            _page4_dstY2.Text = y.ToString("0.00")
            _page4_dstZ2.Text = z.ToString("0.00")
        ElseIf sender Is _page4_btnOK Then
            ' The Boolean selects the forward or the reverse direction, matching the OK and
            ' reverse buttons of the other pages.
            tenAwase2point(False)
        ElseIf sender Is _page4_btnRev Then
            tenAwase2point(True)
        End If
        frmMake.Instance.DisplayXYZGrids()
    End Sub


#End Region

End Class
