Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' Drawing with the mouse in the CAD tools' model (frmCAD, frmEditCAD), on the XY plane: the tool
''' strip's Line, Rectangle, Circle and Point buttons draw (press, drag, release; a point on the
''' press), Move drags the selection, the rotate button turns it about Z round its centre. With
''' no tool checked the model selects by click, or by box while SelectDrag is checked. "snap"
''' rounds the picked points to the SnapDiv step.
''' </summary>
Friend Class CadSketcher

    Public Enum Tool
        None
        Line
        Rectangle
        Circle
        Point
        Move
        Rotate
    End Enum

    Private ReadOnly m As Design
    Private ReadOnly buttons As New Dictionary(Of ToolStripButton, Tool)
    Private ReadOnly pickBox As ToolStripButton
    Private ReadOnly snapChk As CheckBox
    Private ReadOnly snapDiv As TextBox
    Private ReadOnly changed As Action

    Public Property Current As Tool = Tool.None
    ''' <summary>The last point picked on the plane (snapped), Nothing before the first.</summary>
    Public Property LastPoint As Point3D

    Private isDown As Boolean
    Private startP As Point3D
    Private lastP As Point3D
    Private center As Point3D

    Public Sub New(model As Design, lineBtn As ToolStripButton, rectBtn As ToolStripButton, circleBtn As ToolStripButton,
                   pointBtn As ToolStripButton, moveBtn As ToolStripButton, rotBtn As ToolStripButton, pickBoxBtn As ToolStripButton,
                   snap As CheckBox, snapStep As TextBox, onChanged As Action)
        m = model
        If lineBtn IsNot Nothing Then buttons(lineBtn) = Tool.Line
        If rectBtn IsNot Nothing Then buttons(rectBtn) = Tool.Rectangle
        If circleBtn IsNot Nothing Then buttons(circleBtn) = Tool.Circle
        If pointBtn IsNot Nothing Then buttons(pointBtn) = Tool.Point
        If moveBtn IsNot Nothing Then buttons(moveBtn) = Tool.Move
        If rotBtn IsNot Nothing Then
            buttons(rotBtn) = Tool.Rotate
            If rotBtn.Text = "ToolStripButton1" Then rotBtn.Text = "Rotate"
        End If
        pickBox = pickBoxBtn
        snapChk = snap
        snapDiv = snapStep
        changed = onChanged
        UpdateAction()
    End Sub

    ''' <summary>Wires the buttons and the model's mouse (for a form whose own handlers do not).</summary>
    Public Sub Attach()
        For Each b In buttons.Keys
            AddHandler b.Click, Sub(s, e) ToolClicked(s)
        Next
        If pickBox IsNot Nothing Then
            AddHandler pickBox.Click, Sub(s, e) PickBoxClicked()
            AddHandler pickBox.CheckedChanged, Sub(s, e) UpdateAction()
        End If
        AddHandler m.MouseDown, Sub(s, e) MouseDown(e)
        AddHandler m.MouseMove, Sub(s, e) MouseMove(e)
        AddHandler m.MouseUp, Sub(s, e) MouseUp(e)
    End Sub

    ''' <summary>A tool button was clicked: it becomes the only checked tool (or none when unchecked).</summary>
    Public Sub ToolClicked(sender As Object)
        Dim b = TryCast(sender, ToolStripButton)
        If b Is Nothing OrElse Not buttons.ContainsKey(b) Then Return
        For Each other In buttons.Keys
            If other IsNot b Then other.Checked = False
        Next
        Current = If(b.Checked, buttons(b), Tool.None)
        Cancel()
        UpdateAction()
    End Sub

    ''' <summary>SelectDrag clicked: drawing stops, the model selects (by box while it is checked).</summary>
    Public Sub PickBoxClicked()
        For Each other In buttons.Keys
            other.Checked = False
        Next
        Current = Tool.None
        Cancel()
        UpdateAction()
    End Sub

    Public Sub UpdateAction()
        If Current <> Tool.None Then
            m.ActionMode = actionType.None
        ElseIf pickBox IsNot Nothing AndAlso pickBox.Checked Then
            m.ActionMode = actionType.SelectVisibleByBox
        Else
            m.ActionMode = actionType.SelectVisibleByPick
        End If
    End Sub

    Private Sub Cancel()
        isDown = False
        m.TempEntities.Clear()
        m.Invalidate()
    End Sub

    ''' <summary>The point of the XY plane under the mouse, snapped when "snap" is checked.</summary>
    Public Function PlanePoint(location As System.Drawing.Point) As Point3D
        Dim p As Point3D = Nothing
        If Not m.ScreenToPlane(location, Plane.XY, p) OrElse p Is Nothing Then Return Nothing
        If snapChk IsNot Nothing AndAlso snapChk.Checked Then
            Dim stp = CadTools.Num(snapDiv, 1)
            If stp > 0 Then p = New Point3D(Math.Round(p.X / stp) * stp, Math.Round(p.Y / stp) * stp, 0)
        End If
        LastPoint = p
        Return p
    End Function

    Private Function Styled(e As Entity) As Entity
        e.Color = Drawing.Color.Blue
        e.ColorMethod = colorMethodType.byEntity
        e.LineWeight = 2.0F
        e.LineWeightMethod = colorMethodType.byEntity
        Return e
    End Function

    ''' <summary>The entities the tool makes from the press point a to the point b.</summary>
    Private Function Shapes(a As Point3D, b As Point3D) As List(Of Entity)
        Dim r As New List(Of Entity)
        Select Case Current
            Case Tool.Line
                If a.DistanceTo(b) > 0.000001 Then r.Add(Styled(New Line(a, b)))
            Case Tool.Rectangle
                If Math.Abs(b.X - a.X) > 0.000001 AndAlso Math.Abs(b.Y - a.Y) > 0.000001 Then
                    Dim p1 As New Point3D(a.X, a.Y, 0), p2 As New Point3D(b.X, a.Y, 0), p3 As New Point3D(b.X, b.Y, 0), p4 As New Point3D(a.X, b.Y, 0)
                    r.Add(Styled(New Line(p1, p2))) : r.Add(Styled(New Line(p2, p3)))
                    r.Add(Styled(New Line(p3, p4))) : r.Add(Styled(New Line(p4, p1)))
                End If
            Case Tool.Circle
                Dim rad = a.DistanceTo(b)
                If rad > 0.000001 Then r.Add(Styled(New Circle(Plane.XY, New Point3D(a.X, a.Y, a.Z), rad)))
        End Select
        Return r
    End Function

    Public Sub MouseDown(e As MouseEventArgs)
        If e.Button <> MouseButtons.Left OrElse Current = Tool.None Then Return
        Dim p = PlanePoint(e.Location)
        If p Is Nothing Then Return
        Select Case Current
            Case Tool.Point
                Dim pe As New Entities.Point(p)
                Styled(pe).LineWeight = 10.0F
                m.Entities.Add(pe)
                m.Invalidate()
                changed?.Invoke()
            Case Tool.Move, Tool.Rotate
                Dim sel = CadTools.SelectedItems(m)
                If sel.Count = 0 Then Return
                center = CadTools.SelectionCenter(sel)
                startP = p : lastP = p : isDown = True
            Case Else
                startP = p : lastP = p : isDown = True
        End Select
    End Sub

    Public Sub MouseMove(e As MouseEventArgs)
        If Not isDown Then Return
        Dim p = PlanePoint(e.Location)
        If p Is Nothing Then Return
        Select Case Current
            Case Tool.Move
                CadTools.MoveSelected(m, p.X - lastP.X, p.Y - lastP.Y, 0)
            Case Tool.Rotate
                Dim a0 = Math.Atan2(lastP.Y - center.Y, lastP.X - center.X)
                Dim a1 = Math.Atan2(p.Y - center.Y, p.X - center.X)
                For Each s In CadTools.SelectedItems(m)
                    s.Ent.Rotate(a1 - a0, Vector3D.AxisZ, center)
                Next
                m.Entities.Regen()
            Case Else
                m.TempEntities.Clear()
                For Each t In Shapes(startP, p)
                    m.TempEntities.Add(t)
                Next
        End Select
        lastP = p
        m.Invalidate()
    End Sub

    Public Sub MouseUp(e As MouseEventArgs)
        If Not isDown Then Return
        isDown = False
        m.TempEntities.Clear()
        Dim p = PlanePoint(e.Location)
        If p Is Nothing Then p = lastP
        Select Case Current
            Case Tool.Move, Tool.Rotate
                changed?.Invoke()
            Case Else
                Dim made = Shapes(startP, p)
                For Each t In made
                    m.Entities.Add(t)
                Next
                If made.Count > 0 Then changed?.Invoke()
        End Select
        m.Entities.Regen()
        m.Invalidate()
    End Sub

End Class
