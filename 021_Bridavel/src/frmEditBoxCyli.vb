' Edits the size of a selected box or cylinder mesh in the model. On load, the form reads the kind
' and stored dimensions from the selected entity's comma-separated EntityData and fills the text
' boxes: three for a box, two for a cylinder. OK walks the selected assembly-tree nodes and builds
' a new primitive from the typed values. It places the primitive with the transformation matrix
' stored in EntityData, writes the new dimensions back, and merges the primitive into the existing
' Mesh after shrinking the old geometry. The shared Instance property keeps a single live form.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Bridavel.My
Imports System.Drawing.Drawing2D

Public Class frmEditBoxCyli
    'ADD 2023.06.29 ------------------------------------------------------------------------------------>>>>
    Private Shared _instance As frmEditBoxCyli

    Public Shared ReadOnly Property Instance() As frmEditBoxCyli
        Get

            ' A closed form is disposed and cannot be shown again, so a new one is built whenever
            ' the cached form is gone or disposed.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmEditBoxCyli
            End If

            Return _instance
        End Get
    End Property
    'ADD 2023.06.29 ------------------------------------------------------------------------------------<<<<

    Private Sub frmEditBoxCyli_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me._lbl_BoxX.Text = My.Resources.ResourceManager.GetString("FF_Editboxcyli_01")
        Me._lbl_BoxY.Text = My.Resources.ResourceManager.GetString("FF_Editboxcyli_02")
        Me._btn_Cancel.Text = My.Resources.ResourceManager.GetString("FF_Editboxcyli_04")

        ' This runs after the default captions are set, so a box selection replaces the first two
        ' captions with X and Y.
        ReflectEntityData()
    End Sub
    Public Sub ReflectEntityData()

        ' Every block is scanned. With several selected entities, each one overwrites the fields,
        ' and the last selected entity visited decides what the form shows.
        For Each bl As Block In frmMake.Instance.Model1.Blocks
            For Each en As Entity In bl.Entities

                If en.Selected Then
                    ' EntityData holds positional fields indexed by the enEnty values. The kind
                    ' field decides the layout, and the Jiyu fields hold the dimensions.
                    Dim strDatas() = en.EntityData.ToString.Split(",")

                    If strDatas IsNot Nothing Then
                        If strDatas(enEnty.kind) = enKind.EditBox Then
                            '選択されたの形状は直方体
                            Me._txt_BoxX.Visible = True
                            Me._txt_BoxY.Visible = True
                            Me._txt_BoxZ.Visible = True

                            Me._lbl_BoxX.Visible = True
                            Me._lbl_BoxY.Visible = True
                            Me._lbl_BoxZ.Visible = True

                            Me._txt_BoxX.Text = strDatas(enEnty.Jiyu1)
                            Me._txt_BoxY.Text = strDatas(enEnty.Jiyu2)
                            Me._txt_BoxZ.Text = strDatas(enEnty.Jiyu3)

                            Me._lbl_BoxX.Text = "X"
                            Me._lbl_BoxY.Text = "Y"
                            Me._lbl_BoxZ.Text = "Z"

                            Me._txt_BoxX.Refresh()
                            Me._txt_BoxY.Refresh()
                            Me._txt_BoxZ.Refresh()

                            Me._lbl_BoxX.Refresh()
                            Me._lbl_BoxY.Refresh()
                            Me._lbl_BoxZ.Refresh()

                        ElseIf strDatas(enEnty.kind) = enKind.EditCyli Then
                            '選択されたの形状は円柱
                            Me._txt_BoxX.Visible = True
                            Me._txt_BoxY.Visible = True
                            Me._txt_BoxZ.Visible = False

                            Me._lbl_BoxX.Visible = True
                            Me._lbl_BoxY.Visible = True
                            Me._lbl_BoxZ.Visible = False

                            Me._txt_BoxX.Text = strDatas(enEnty.Jiyu1)
                            Me._txt_BoxY.Text = strDatas(enEnty.Jiyu2)

                            Me._lbl_BoxX.Text = My.Resources.ResourceManager.GetString("FF_Editboxcyli_01")
                            Me._lbl_BoxY.Text = My.Resources.ResourceManager.GetString("FF_Editboxcyli_02")

                            Me._txt_BoxX.Refresh()
                            Me._txt_BoxY.Refresh()
                            Me._txt_BoxZ.Refresh()

                            Me._lbl_BoxX.Refresh()
                            Me._lbl_BoxY.Refresh()
                            Me._lbl_BoxZ.Refresh()
                        End If
                    End If

                End If

            Next
        Next

    End Sub

    Private Sub _btn_Cancel_Click(sender As Object, e As EventArgs) Handles _btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub _btn_OK_Click(sender As Object, e As EventArgs) Handles _btn_OK.Click
        Dim baseBlockName As String = ""
        Dim blResult As Boolean

        ' If no block name is found, nothing is edited and only the message is shown.
        blResult = frmPart.Instance.GetSelectBlockName(baseBlockName)

        If Not blResult Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Editboxcyli_05"))

            Exit Sub
        End If

        ' An unsupported kind stops the loop. Nodes before it stay edited, and the grid refresh
        ' below is skipped.
        For u = 0 To frmMake.Instance.AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes.Count - 1
            Dim selEnt As Entity = frmMake.Instance.AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes(u).Tag.Entity
            Dim strDatas() = selEnt.EntityData.ToString.Split(",")

            If strDatas(enEnty.kind) = enKind.EditBox Then
                EditBox(selEnt)
            ElseIf strDatas(enEnty.kind) = enKind.EditCyli Then
                EditCyli(selEnt)
            Else
                MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Editboxcyli_05"))
                Exit Sub
            End If
        Next
        frmMake.Instance.DisplayXYZGrids()
    End Sub

    Private Sub EditBox(selEnt As Entity)
        Dim strDatas() = selEnt.EntityData.ToString.Split(",")
        Dim BaseEnt As Mesh = selEnt

        Dim dblX As Double
        Dim dblY As Double
        Dim dblZ As Double

        ' checkNumeric parses the text into the ByRef value. Any parse failure leaves this entity
        ' unchanged without a message from this method.
        If frmShape.Instance.checkNumeric(Me._txt_BoxX, dblX) = False Then

            Exit Sub

        End If
        If frmShape.Instance.checkNumeric(Me._txt_BoxY, dblY) = False Then

            Exit Sub

        End If
        If frmShape.Instance.checkNumeric(Me._txt_BoxZ, dblZ) = False Then

            Exit Sub

        End If
        ' A zero size is rejected, but negative sizes are allowed and handled below.
        If dblX = 0 Or dblY = 0 Or dblZ = 0 Then
            Exit Sub
        End If

        Dim dblx_Translate As Double
        Dim dblY_Translate As Double
        Dim dblZ_Translate As Double

        ' A negative size is built with its absolute value and then shifted by the negative
        ' amount, so it extends from the origin the other way. For example, X = -20 gives a
        ' 20-wide box moved by -20, spanning -20 to 0 along X before placement.
        Dim entZ As Mesh = Mesh.CreateBox(Math.Abs(dblX), Math.Abs(dblY), Math.Abs(dblZ), Mesh.natureType.RoundedFlatShaded)

        If dblX < 0 Then
            dblx_Translate = dblX
        End If

        If dblY < 0 Then
            dblY_Translate = dblY
        End If
        If dblZ < 0 Then
            dblZ_Translate = dblZ
        End If

        entZ.Translate(dblx_Translate, dblY_Translate, dblZ_Translate)

        Dim transfEnt As New Transformation(1)

        ' The stored matrix puts the new box where the old shape sat.
        transfEnt = GetBoxCyliTransformation(BaseEnt.EntityData)

        entZ.TransformBy(transfEnt)

        BaseEnt.EntityData = frmShape.Instance.SetBoxCyliTransformation(BaseEnt.EntityData, transfEnt)
        ' EntityData is split again after the matrix is written, so the dimension fields are
        ' replaced in the latest string. Signed values are kept, so negative sizes reload as
        ' typed.
        strDatas = BaseEnt.EntityData.ToString.Split(",")

        strDatas(enEnty.Jiyu1) = dblX
        strDatas(enEnty.Jiyu2) = dblY
        strDatas(enEnty.Jiyu3) = dblZ
        BaseEnt.EntityData = String.Join(",", strDatas)

        ' The old geometry is scaled by 1 / (largest box size × 10000). A largest size of 50 gives
        ' a factor of 1/500000. The existing Mesh object, with its EntityData and tree entry, then
        ' carries the merged new shape, and Weld joins vertices within 0.001.
        Dim movepoint = 1 / BaseEnt.BoxSize.Max
        movepoint /= 10000
        BaseEnt.Scale(movepoint)

        'Update mesh
        BaseEnt.MergeWith(entZ, True, True)
        BaseEnt.Weld(0.001, False)
        frmMake.Instance.TreeViewRefresh()

        ' UnderEdit is raised on the main form after every successful edit.
        frmMake.Instance.UnderEdit = True

    End Sub

    Private Sub EditCyli(selEnt As Entity)
        Dim strDatas() = selEnt.EntityData.ToString.Split(",")
        Dim BaseEnt As Mesh = selEnt

        Dim dblX As Double
        Dim dblY As Double
        ' In the Eyeshot call below, dblX is the radius, dblY the height, and this value the slice
        ' count.
        Dim dblR As Double = 36

        If frmShape.Instance.checkNumeric(Me._txt_BoxX, dblX) = False Then

            Exit Sub
        End If
        If frmShape.Instance.checkNumeric(Me._txt_BoxY, dblY) = False Then

            Exit Sub
        End If
        ' The radius must be positive. The height only has to be nonzero, because a negative
        ' height is handled by a Z shift.
        If dblX <= 0 Or dblY = 0 Then
            Exit Sub
        End If

        Dim dblZ_Translate As Double

        Dim entZ As Mesh = Mesh.CreateCylinder(dblX, Math.Abs(dblY), dblR, Mesh.natureType.RoundedFlatShaded)

        ' For example, a height of -30 builds a 30-high cylinder and moves it by -30, so it spans
        ' -30 to 0 along Z.
        If dblY < 0 Then
            dblZ_Translate = dblY
        End If

        entZ.Translate(0, 0, dblZ_Translate)

        Dim transfEnt As New Transformation(1)

        transfEnt = GetBoxCyliTransformation(BaseEnt.EntityData)

        entZ.TransformBy(transfEnt)

        BaseEnt.EntityData = frmShape.Instance.SetBoxCyliTransformation(BaseEnt.EntityData, transfEnt)
        strDatas = BaseEnt.EntityData.ToString.Split(",")

        strDatas(enEnty.Jiyu1) = dblX
        strDatas(enEnty.Jiyu2) = dblY
        BaseEnt.EntityData = String.Join(",", strDatas)

        Dim movepoint = 1 / BaseEnt.BoxSize.Max
        movepoint /= 10000
        BaseEnt.Scale(movepoint)

        BaseEnt.MergeWith(entZ, True, True)
        BaseEnt.Weld(0.001, False)

        frmMake.Instance.TreeViewRefresh()

        frmMake.Instance.UnderEdit = True
    End Sub
    ''' <summary>
    ''' Builds the placement from the sixteen matrix fields, read row by row. If the m00 field is
    ''' exactly "0", the identity matrix from New Transformation(1) is returned unchanged. Each
    ''' string is converted implicitly to Double, so the stored text must parse in the current
    ''' culture.
    ''' </summary>
    Public Function GetBoxCyliTransformation(EntityData As String) As Transformation
        Dim trans As New Transformation(1)

        Dim strDatas() = EntityData.Split(",")
        If strDatas(enEnty.m00) <> "0" Then
            trans.Matrix(0, 0) = strDatas(enEnty.m00)
            trans.Matrix(0, 1) = strDatas(enEnty.m01)
            trans.Matrix(0, 2) = strDatas(enEnty.m02)
            trans.Matrix(0, 3) = strDatas(enEnty.m03)

            trans.Matrix(1, 0) = strDatas(enEnty.m10)
            trans.Matrix(1, 1) = strDatas(enEnty.m11)
            trans.Matrix(1, 2) = strDatas(enEnty.m12)
            trans.Matrix(1, 3) = strDatas(enEnty.m13)

            trans.Matrix(2, 0) = strDatas(enEnty.m20)
            trans.Matrix(2, 1) = strDatas(enEnty.m21)
            trans.Matrix(2, 2) = strDatas(enEnty.m22)
            trans.Matrix(2, 3) = strDatas(enEnty.m23)

            trans.Matrix(3, 0) = strDatas(enEnty.m30)
            trans.Matrix(3, 1) = strDatas(enEnty.m31)
            trans.Matrix(3, 2) = strDatas(enEnty.m32)
            trans.Matrix(3, 3) = strDatas(enEnty.m33)
        End If

        Return trans.Clone

    End Function
End Class
