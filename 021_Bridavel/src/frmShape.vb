' Builds a box or cylinder mesh from typed sizes and a position, tags it with a comma-separated
' entity record, and pastes it into the block currently selected in frmPart. Each create button
' checks the block selection and the numeric fields, then builds the mesh with Eyeshot's Mesh
' factory. It shifts the mesh so that negative sizes extend toward the negative axis, then applies
' a translation. The record is an array indexed by enEnty, and SetBoxCyliTransformation writes the
' same translation matrix into it. After pasting, frmMake refreshes its tree and grids and is
' flagged as under edit.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Public Class frmShape

    Private Shared _instance As frmShape
    Public Shared ReadOnly Property Instance() As frmShape
        Get
            ' A disposed form cannot be shown again, so a new one is created whenever the cached
            ' form has been closed and disposed.
            If _instance Is Nothing OrElse _
            _instance.IsDisposed Then
                _instance = New frmShape()
            End If
            Return _instance
        End Get
    End Property

    Private Sub frmShape_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Walks only three levels (tab control, tab page, direct child text boxes), so text boxes
        ' nested inside panels keep their IME setting. Disabling the IME keeps numeric entry out
        ' of IME composition.
        For Each cc0 As System.Windows.Forms.Control In Instance.Controls
            If TypeOf cc0 Is TabControl Then
                For Each cc1 As System.Windows.Forms.Control In cc0.Controls
                    If TypeOf cc1 Is TabPage Then
                        For Each cc2 As System.Windows.Forms.Control In cc1.Controls
                            If TypeOf cc2 Is TextBox Then
                                cc2.ImeMode = ImeMode.Disable
                            End If
                        Next
                    End If

                Next
            End If
        Next
        ' Captions come from resources so they follow the current UI culture; FF_Shape_003 and
        ' FF_Shape_004 are shared by both pages.
        TabPage1.Text = My.Resources.ResourceManager.GetString("FF_Shape_001")   'ボックス / BOX
        TabPage2.Text = My.Resources.ResourceManager.GetString("FF_Shape_002")   'シリンダ / Cylinder
        Label4.Text = My.Resources.ResourceManager.GetString("FF_Shape_003")   '位置
        Label5.Text = My.Resources.ResourceManager.GetString("FF_Shape_004")   'サイズ
        _page1_btnOK.Text = My.Resources.ResourceManager.GetString("FF_Shape_005")   '作成
        Label7.Text = My.Resources.ResourceManager.GetString("FF_Shape_003")   '位置
        Label6.Text = My.Resources.ResourceManager.GetString("FF_Shape_004")   'サイズ
        Label8.Text = My.Resources.ResourceManager.GetString("FF_Shape_006")   '半径
        Label9.Text = My.Resources.ResourceManager.GetString("FF_Shape_007")   '高さ
        _page2_btnOK.Text = My.Resources.ResourceManager.GetString("FF_Shape_005")   '作成

    End Sub

    ''' <summary>
    ''' Parses with the current culture. On failure it shows a message and focuses and selects the
    ''' bad text so the user can retype, and the ByRef num is left at TryParse's failure value.
    ''' </summary>
    Public Function checkNumeric(ByVal str As TextBox, ByRef num As Double) As Boolean
        If (Double.TryParse(str.Text, num) = False) Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_008"))  '数値を指定して下さい。
            str.Focus()
            str.SelectAll()
            Return (False)
        End If
        Return (True)
    End Function

    Private Sub _page1_btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _page1_btnOK.Click
        Dim selectBlockName As String = ""
        ' The block selection is checked before any field, so no numeric message appears when no
        ' block is chosen.
        If frmPart.Instance.GetSelectBlockName(selectBlockName) = False Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_009"))  'ブロックを選択して下さい。
            Exit Sub
        End If
        Dim sx As Double, sy As Double, sz As Double
        Dim ox As Double, oy As Double, oz As Double
        Dim X As Double, Y As Double, Z As Double
        ' Sizes are checked before position; the first bad field stops the handler and takes
        ' focus.
        If checkNumeric(_page1_X2, sx) = False Then Exit Sub
        If checkNumeric(_page1_Y2, sy) = False Then Exit Sub
        If checkNumeric(_page1_Z2, sz) = False Then Exit Sub
        If checkNumeric(_page1_X, X) = False Then Exit Sub
        If checkNumeric(_page1_Y, Y) = False Then Exit Sub
        If checkNumeric(_page1_Z, Z) = False Then Exit Sub
        ' A zero size on any axis ends silently; negative sizes are allowed and handled below.
        If sx = 0 Or sy = 0 Or sz = 0 Then Exit Sub

        ' Create Box
        Dim mesh0 As Mesh = Mesh.CreateBox(System.Math.Abs(sx), System.Math.Abs(sy), System.Math.Abs(sz), CType(5, Mesh.natureType))
        ' Example: sx = -10 builds a box spanning X 0 to 10, then shifts it by -10 so it spans -10
        ' to 0; positive sizes leave the offset at its default 0.
        If sx < 0 Then ox = sx
        If sy < 0 Then oy = sy
        If sz < 0 Then oz = sz
        mesh0.Translate(ox, oy, oz)

        ' The same transformation is applied to the mesh and stored in its entity data, so the
        ' recorded matrix matches the placement.
        Dim trans As Transformation = New Transformation(1.0)
        trans.Translation(X, Y, Z)
        mesh0.TransformBy(trans)

        ' Signed sizes are passed, so the record keeps the direction encoded by the Translate
        ' offset above.
        mesh0.EntityData = setBoxEntityData(mesh0, New Point3D(sx, sy, sz), trans)
        '部品表へ作成部品を登録
        create(mesh0)
        frmMake.Instance.TreeViewRefresh()
        frmMake.Instance.UnderEdit = True
        frmMake.Instance.DisplayXYZGrids()
    End Sub

    Private Sub _page2_btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _page2_btnOK.Click
        Dim selectBlockName As String = ""
        If frmPart.Instance.GetSelectBlockName(selectBlockName) = False Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_009"))  'ブロックを選択して下さい。
            Exit Sub
        End If
        Dim sz As Double, sx As Double
        Dim X As Double, Y As Double, Z As Double
        Dim div As Double
        ' The cylinder is tessellated into 36 segments around its circumference.
        div = 36.0
        ' The radius is read into sx and the height into sz.
        If checkNumeric(_page2_R, sx) = False Then Exit Sub
        If checkNumeric(_page2_H, sz) = False Then Exit Sub
        If checkNumeric(_page2_X, X) = False Then Exit Sub
        If checkNumeric(_page2_Y, Y) = False Then Exit Sub
        If checkNumeric(_page2_Z, Z) = False Then Exit Sub
        ' The radius must be positive; the height may be negative but not zero.
        If sx <= 0 Or sz = 0 Then Exit Sub

        ' Create Cylinder
        Dim mesh1 As Mesh = Mesh.CreateCylinder(sx, System.Math.Abs(sz), CInt(div), CType(5, Mesh.natureType))
        Dim oz As Double
        ' Example: a height of -20 builds a 20-tall cylinder, then moves it down 20 so it ends at
        ' its base plane instead of starting there.
        If sz < 0 Then oz = sz
        mesh1.Translate(0, 0, oz)

        Dim trans As Transformation = New Transformation(1.0)
        trans.Translation(X, Y, Z)
        mesh1.TransformBy(trans)

        mesh1.EntityData = setCyliEntityData(mesh1, sx, sz, trans)
        '部品表へ作成部品を登録
        create(mesh1)
        frmMake.Instance.TreeViewRefresh()
        frmMake.Instance.UnderEdit = True
        frmMake.Instance.DisplayXYZGrids()
    End Sub

    ''' <summary>
    ''' Returns the integer after the first underscore in the selected block name plus one, so "B_3"
    ''' gives 4. With no selection it shows a message and returns 0. A name without an underscore,
    ''' or one with non-numeric text after it, throws.
    ''' </summary>
    Private Function GetCtrlGrp() As Integer
        Dim selectBlockName As String = ""
        Dim listNum As Integer
        If frmPart.Instance.GetSelectBlockName(selectBlockName) = False Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_009"))  'ブロックを選択して下さい。
            Exit Function
        End If
        listNum = CInt(selectBlockName.Split("_"c)(1)) + 1
        Return (listNum)
    End Function

    Private Sub create(ByVal m As Mesh)
        ' The opaque gray set here matches the "C6C6C6" written into the entity record.
        m.ColorMethod = CType(0, colorMethodType)
        Dim grayArgb1 As Color = ColorTranslator.FromHtml("#C6C6C6")
        m.Color = Color.FromArgb(255, grayArgb1)

        ' Create Block
        Dim tempEntities As EntityList = New EntityList()
        tempEntities.Add(m)

        'ブロックに追加
        Dim selectBlockName As String = ""
        If frmPart.Instance.GetSelectBlockName(selectBlockName) = False Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_009"))  'ブロックを選択して下さい。
            Exit Sub
        End If
        ' The target block is looked up by name in frmMake's model.
        Dim block As Block = frmMake.Instance.Model1.Blocks(selectBlockName)
        frmMake.Instance.PasteEntity(block, tempEntities)
    End Sub

    'Xml:Box
    Private Function setBoxEntityData(ByVal m As Mesh, ByVal size As Point3D, ByVal trans As Transformation) As String
        Dim EntityData As String = ""
        ' Sizing by the count of enEnty values makes every enum index addressable, provided the
        ' values run from 0 upward without gaps. Each slot defaults to "0", so unset fields still
        ' serialize.
        Dim XmlEntityData(System.Enum.GetValues(GetType(enEnty)).Length - 1) As String
        For i As Integer = 0 To (XmlEntityData.Length - 1)
            XmlEntityData(i) = "0"
        Next

        XmlEntityData(enEnty.head) = "0#0"
        ' Enum and Double values become their text form by implicit conversion when stored in the
        ' String array.
        XmlEntityData(enEnty.kind) = enKind.EditBox
        XmlEntityData(enEnty.name) = "BOX"
        XmlEntityData(enEnty.color) = "C6C6C6"
        XmlEntityData(enEnty.shade) = "1.0"
        XmlEntityData(enEnty.smplfy) = "1"
        XmlEntityData(enEnty.Jiyu1) = size.X
        XmlEntityData(enEnty.Jiyu2) = size.Y
        XmlEntityData(enEnty.Jiyu3) = size.Z '負数をいれておかないとx軸が負の場合にWizUI_ReadSolidenitiesで復元時にサイズがマイナスにならないため
        XmlEntityData(enEnty.ctrlgrp) = GetCtrlGrp()
        ' Fields are comma-joined and later re-split by SetBoxCyliTransformation, so no field may
        ' contain a comma.
        EntityData = String.Join(",", XmlEntityData)
        EntityData = SetBoxCyliTransformation(EntityData, trans)
        Return (EntityData)
    End Function

    'Xml:Cylinder
    Private Function setCyliEntityData(ByVal m As Mesh, ByVal radius As Double, ByVal height As Double, ByVal trans As Transformation) As String
        Dim EntityData As String = ""
        Dim XmlEntityData(System.Enum.GetValues(GetType(enEnty)).Length - 1) As String
        For i As Integer = 0 To (XmlEntityData.Length - 1)
            XmlEntityData(i) = "0"
        Next

        XmlEntityData(enEnty.head) = "0#0"
        ' Jiyu1 holds the radius and Jiyu2 the signed height; Jiyu3 stays "0" for cylinders.
        XmlEntityData(enEnty.kind) = enKind.EditCyli
        XmlEntityData(enEnty.name) = "Cylinder"
        XmlEntityData(enEnty.color) = "C6C6C6"
        XmlEntityData(enEnty.shade) = "1.0"
        XmlEntityData(enEnty.smplfy) = "1"
        XmlEntityData(enEnty.Jiyu1) = radius
        XmlEntityData(enEnty.Jiyu2) = height
        XmlEntityData(enEnty.ctrlgrp) = GetCtrlGrp()
        EntityData = String.Join(",", XmlEntityData)
        EntityData = SetBoxCyliTransformation(EntityData, trans)
        Return (EntityData)
    End Function

    ''' <summary>
    ''' Copies frmMake's current mark position into the box position fields with two decimals, e.g.
    ''' 1.5 becomes "1.50". The shape is therefore placed at the rounded value, not the exact mark.
    ''' </summary>
    Private Sub _page1_btn_Click(sender As Object, e As EventArgs) Handles _page1_btn.Click
        If frmMake.Instance.m_currentMark IsNot Nothing Then
            Dim X As Double = frmMake.Instance.m_currentMark.Position.X
            Dim Y As Double = frmMake.Instance.m_currentMark.Position.Y
            Dim Z As Double = frmMake.Instance.m_currentMark.Position.Z
            _page1_X.Text = X.ToString("0.00")
            _page1_Y.Text = Y.ToString("0.00")
            _page1_Z.Text = Z.ToString("0.00")
        Else
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_010"))  'ブロックの頂点を選択して下さい。
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the cylinder page fields.
    ''' </summary>
    Private Sub _page2_btn_Click(sender As Object, e As EventArgs) Handles _page2_btn.Click
        If frmMake.Instance.m_currentMark IsNot Nothing Then
            Dim X As Double = frmMake.Instance.m_currentMark.Position.X
            Dim Y As Double = frmMake.Instance.m_currentMark.Position.Y
            Dim Z As Double = frmMake.Instance.m_currentMark.Position.Z
            _page2_X.Text = X.ToString("0.00")
            _page2_Y.Text = Y.ToString("0.00")
            _page2_Z.Text = Z.ToString("0.00")
        Else
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Shape_010"))  'ブロックの頂点を選択して下さい。
        End If
    End Sub

    ''' <summary>
    ''' Splits the record, overwrites the sixteen matrix slots in row-major order from Matrix(row,
    ''' col), and joins it again. The record must already have one field per enEnty value.
    ''' </summary>
    Public Function SetBoxCyliTransformation(ByVal EntityData As String, ByVal trans As Transformation) As String
        Dim List() As String = EntityData.Split(","c)
        List(enEnty.m00) = trans.Matrix(0, 0)
        List(enEnty.m01) = trans.Matrix(0, 1)
        List(enEnty.m02) = trans.Matrix(0, 2)
        List(enEnty.m03) = trans.Matrix(0, 3)
        List(enEnty.m10) = trans.Matrix(1, 0)
        List(enEnty.m11) = trans.Matrix(1, 1)
        List(enEnty.m12) = trans.Matrix(1, 2)
        List(enEnty.m13) = trans.Matrix(1, 3)
        List(enEnty.m20) = trans.Matrix(2, 0)
        List(enEnty.m21) = trans.Matrix(2, 1)
        List(enEnty.m22) = trans.Matrix(2, 2)
        List(enEnty.m23) = trans.Matrix(2, 3)
        List(enEnty.m30) = trans.Matrix(3, 0)
        List(enEnty.m31) = trans.Matrix(3, 1)
        List(enEnty.m32) = trans.Matrix(3, 2)
        List(enEnty.m33) = trans.Matrix(3, 3)
        Return (String.Join(",", List))
    End Function
End Class
