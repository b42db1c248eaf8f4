' Shows only the coordinate inputs that match the chosen axis option, and checks whether the
' current selection includes cable start or end items. The radio handler toggles the source and
' destination fields and their labels for each axis. The check first inspects the selected block
' references through the main form, then the entities picked in the assembly tree. It returns a
' message key string, or an empty string when nothing matches.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.CustomControls
Partial Public Class frmDetailAlign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all four radio buttons. The first button shows every field, and each of
    ''' the others shows only its X, Y or Z pair: lbl1 to lbl3 go with the source boxes and lbl4 to
    ''' lbl6 with the destination boxes.
    ''' </summary>
    Private Sub _page3_rdo_CheckedChanged(sender As Object, e As EventArgs) Handles _page3_rdo1.CheckedChanged, _page3_rdo2.CheckedChanged, _page3_rdo3.CheckedChanged, _page3_rdo4.CheckedChanged
        'X, Y, Z, X,Y,Z, TextBox보이기/숨기기
        If sender Is _page3_rdo1 Then 'XYZ
            _page3_lbl1.Visible = True
            _page3_srcX1.Visible = True
            _page3_srcY1.Visible = True
            _page3_srcZ1.Visible = True
            _page3_dstX1.Visible = True
            _page3_dstY1.Visible = True
            _page3_dstZ1.Visible = True
            _page3_lbl1.Visible = True
            _page3_lbl2.Visible = True
            _page3_lbl3.Visible = True
            _page3_lbl4.Visible = True
            _page3_lbl5.Visible = True
            _page3_lbl6.Visible = True
        ElseIf sender Is _page3_rdo2 Then    'X
            _page3_srcX1.Visible = True
            _page3_srcY1.Visible = False
            _page3_srcZ1.Visible = False
            _page3_dstX1.Visible = True
            _page3_dstY1.Visible = False
            _page3_dstZ1.Visible = False
            _page3_lbl1.Visible = True
            _page3_lbl2.Visible = False
            _page3_lbl3.Visible = False
            _page3_lbl4.Visible = True
            _page3_lbl5.Visible = False
            _page3_lbl6.Visible = False
        ElseIf sender Is _page3_rdo3 Then 'Y
            _page3_srcX1.Visible = False
            _page3_srcY1.Visible = True
            _page3_srcZ1.Visible = False
            _page3_dstX1.Visible = False
            _page3_dstY1.Visible = True
            _page3_dstZ1.Visible = False
            _page3_lbl1.Visible = False
            _page3_lbl2.Visible = True
            _page3_lbl3.Visible = False
            _page3_lbl4.Visible = False
            _page3_lbl5.Visible = True
            _page3_lbl6.Visible = False
        ElseIf sender Is _page3_rdo4 Then    'Z
            _page3_srcX1.Visible = False
            _page3_srcY1.Visible = False
            _page3_srcZ1.Visible = True
            _page3_dstX1.Visible = False
            _page3_dstY1.Visible = False
            _page3_dstZ1.Visible = True
            _page3_lbl1.Visible = False
            _page3_lbl2.Visible = False
            _page3_lbl3.Visible = True
            _page3_lbl4.Visible = False
            _page3_lbl5.Visible = False
            _page3_lbl6.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Block references are checked before tree items, so when both kinds of selection match, the
    ''' block key is returned.
    ''' </summary>
    Private Function isCableStartEndSelected() As String

        Dim blocklist As List(Of BlockReference) = frmMake.Instance.GetSelBlockRefList()

        For Each bRef As BlockReference In blocklist
            Dim b As Block = frmMake.Instance.Model1.Blocks(bRef.BlockName)
            ' A positive count means the block's contents include a cable start or end.
            If frmMake.IsContainsCableStartEnd(b) > 0 Then
                Return "FF_DetailAlign_030"
            End If
        Next

        Dim selectedItemCollection As System.Collections.Generic.List(Of SelectedItem) = frmMake.Instance.AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems

        If selectedItemCollection Is Nothing Or selectedItemCollection.Count = 0 Then
            Return "" ' No items selected.
        End If

        Dim sitem As devDept.Eyeshot.SelectedItem
        For Each sitem In selectedItemCollection
            Dim ent As Entity = TryCast(sitem.Item, Entity)
            If ent Is Nothing Then Continue For
            'Exclude Blockreferences (should be handled via BlockReference node).
            If TypeOf ent Is BlockReference Then Continue For

            ' EntityData is split into comma-separated tokens, and entities with three or fewer
            ' tokens are skipped before the kind token is indexed.
            Dim tempToken() As String = (ent.EntityData.ToString).Split(",")
            If tempToken.Length <= 3 Then Continue For

            ' The kind token is parsed as a number and compared with the cable start and cable end
            ' kinds, and the first match returns at once.
            If (CDbl(tempToken(enEnty.kind)) = enKind.CableS) Or (CDbl(tempToken(enEnty.kind)) = enKind.CableE) Then  'Cable StartEnd
                Return "FF_DetailAlign_028"
            End If
        Next

        ' The empty string tells the caller that neither the blocks nor the tree entities hold a
        ' cable start or end.
        Return ""
    End Function

End Class
