' Computes 3D points from coordinates typed into the form or copied from the current mark in
' frmMake, and adds each result to frmMake as a new mark. Three handler groups share one pattern:
' the Mark buttons fill text boxes from frmMake.Instance.m_currentMark, and the OK button parses
' those boxes, computes the result, shows it, and calls MarkCreate unless MarkIsSame reports a
' match. The page1 handler offsets a point, the page2 handler takes the midpoint and unit
' direction of two points, and calcEnchushin takes the center and plane normal of the circle
' through three points.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry


Public Class frmPaste3DPoint

    Public MouseBtnFlg As Boolean = False
    Private PreviewEnt As New List(Of devDept.Eyeshot.Entities.Entity)

    ''' <summary>
    ''' Cached single form instance, shared through Instance.
    ''' </summary>
    Private Shared _instance As frmPaste3DPoint
    Public Shared ReadOnly Property Instance() As frmPaste3DPoint
        Get
            'インスタンスがない場合、インスタンスを設定する
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmPaste3DPoint()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Only the captions are set here; the label texts come from resources.
    ''' </summary>
    Private Sub frmPaste3DPoint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.FF_Paste3DPoint_01
        _page1_kuchu.Text = My.Resources.FF_Paste3DPoint_02
        _page7_chuten.Text = My.Resources.FF_Paste3DPoint_03
        _page6_enchushin.Text = My.Resources.FF_Paste3DPoint_04
        _page1_btnOK.Text = My.Resources.FF_Paste3DPoint_05
        _page2_btnOK.Text = My.Resources.FF_Paste3DPoint_05
        _page3_btnOK.Text = My.Resources.FF_Paste3DPoint_05
        Label22.Text = My.Resources.FF_Paste3DPoint_03
        Label34.Text = My.Resources.FF_Paste3DPoint_04
        Label18.Text = My.Resources.FF_Paste3DPoint_06
        Label19.Text = My.Resources.FF_Paste3DPoint_07


    End Sub

    ''' <summary>
    ''' One handler serves the OK button and the three Mark buttons, telling them apart by comparing
    ''' sender.
    ''' </summary>
    Private Sub _page3_btn_Click(sender As Object, e As EventArgs) Handles _page3_btnOK.Click, _page3_Mark1.Click,
            _page3_Mark2.Click, _page3_Mark3.Click
        Try

            ' With no current mark, the Mark buttons change nothing, but OK still runs.
            If Not frmMake.Instance.m_currentMark Is Nothing Then
                Dim x As Double = frmMake.Instance.m_currentMark.Position.X
                Dim y As Double = frmMake.Instance.m_currentMark.Position.Y
                Dim z As Double = frmMake.Instance.m_currentMark.Position.Z
                If sender Is _page3_Mark1 Then
                    ' Coordinates are copied with two decimals, so a mark at X = 1.234 is later
                    ' parsed back as 1.23.
                    _page3_X1.Text = x.ToString("0.00")
                    _page3_Y1.Text = y.ToString("0.00")
                    _page3_Z1.Text = z.ToString("0.00")
                ElseIf sender Is _page3_Mark2 Then
                    _page3_X2.Text = x.ToString("0.00")
                    _page3_Y2.Text = y.ToString("0.00")
                    _page3_Z2.Text = z.ToString("0.00")
                ElseIf sender Is _page3_Mark3 Then
                    _page3_X3.Text = x.ToString("0.00")
                    _page3_Y3.Text = y.ToString("0.00")
                    _page3_Z3.Text = z.ToString("0.00")
                End If
            End If
            ' This call sits inside the Try, so a parse failure or an exception from the arc
            ' construction becomes the error dialog.
            If sender Is _page3_btnOK Then
                calcEnchushin()
            End If
        Catch ex As Exception
            MessageBox.Show("作成できません。" & vbCrLf & vbCrLf & ex.Message, "エラー",
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads three points from the page3 boxes, builds the arc through them, writes its center and
    ''' unit normal back to the form, and adds the center as a mark.
    ''' </summary>
    Private Sub calcEnchushin()

        Dim eymodel = frmMake.Instance.Model1
        ' Double.Parse throws on empty or non-numeric text, which stops the method before any mark
        ' is created.
        Dim x As Double = Double.Parse(_page3_X1.Text)
        Dim y As Double = Double.Parse(_page3_Y1.Text)
        Dim z As Double = Double.Parse(_page3_Z1.Text)
        Dim pt1 As New Point3D(x, y, z)
        x = Double.Parse(_page3_X2.Text)
        y = Double.Parse(_page3_Y2.Text)
        z = Double.Parse(_page3_Z2.Text)
        Dim pt2 As New Point3D(x, y, z)
        x = Double.Parse(_page3_X3.Text)
        y = Double.Parse(_page3_Y3.Text)
        z = Double.Parse(_page3_Z3.Text)
        Dim pt3 As New Point3D(x, y, z)

        ' The arc passes through the three points, so its Center is their circumcenter. For
        ' example, (1,0,0), (0,1,0) and (-1,0,0) give a center of (0,0,0).
        Dim circle As New Arc(pt1, pt2, pt3, False)

        Dim center As Point3D = circle.Center
        ' The Z axis of the arc's plane is the circle's normal. It is normalized so that it can be
        ' shown with four decimals as a unit vector. In the example above, it lies along the Z
        ' axis.
        Dim axis As Vector3D = circle.Plane.AxisZ
        axis.Normalize()

        _page3_X4.Text = center.X.ToString("0.00")
        _page3_Y4.Text = center.Y.ToString("0.00")
        _page3_Z4.Text = center.Z.ToString("0.00")
        _page3_X5.Text = axis.X.ToString("0.0000")
        _page3_Y5.Text = axis.Y.ToString("0.0000")
        _page3_Z5.Text = axis.Z.ToString("0.0000")

        ' The center is always displayed, but a new mark is added only when MarkIsSame returns
        ' False.
        If Not frmMake.Instance.MarkIsSame(center) Then
            frmMake.Instance.MarkCreate(center)
        End If
        ' Regenerating the entities and refreshing frmMake makes a newly created mark appear in
        ' the view.
        frmMake.Instance.Model1.Entities.Regen()
        frmMake.Instance.Refresh()
    End Sub

    Private Sub _page2_btn_Click(sender As Object, e As EventArgs) Handles _page2_btnOK.Click, _page2_Mark1.Click,
        _page2_Mark2.Click
        Try

            If sender Is _page2_Mark1 Then
                If Not frmMake.Instance.m_currentMark Is Nothing Then
                    Dim x As Double = frmMake.Instance.m_currentMark.Position.X
                    Dim y As Double = frmMake.Instance.m_currentMark.Position.Y
                    Dim z As Double = frmMake.Instance.m_currentMark.Position.Z
                    _page2_X1.Text = x.ToString("0.00")
                    _page2_Y1.Text = y.ToString("0.00")
                    _page2_Z1.Text = z.ToString("0.00")
                End If
            ElseIf sender Is _page2_Mark2 Then
                If Not frmMake.Instance.m_currentMark Is Nothing Then
                    Dim x As Double = frmMake.Instance.m_currentMark.Position.X
                    Dim y As Double = frmMake.Instance.m_currentMark.Position.Y
                    Dim z As Double = frmMake.Instance.m_currentMark.Position.Z
                    _page2_X2.Text = x.ToString("0.00")
                    _page2_Y2.Text = y.ToString("0.00")
                    _page2_Z2.Text = z.ToString("0.00")
                End If
            ElseIf sender Is _page2_btnOK Then
                ' Two points are parsed only when OK is pressed. The Mark buttons only fill in the
                ' boxes.
                Dim x As Double = Double.Parse(_page2_X1.Text)
                Dim y As Double = Double.Parse(_page2_Y1.Text)
                Dim z As Double = Double.Parse(_page2_Z1.Text)
                Dim pt1 As New Point3D(x, y, z)
                x = Double.Parse(_page2_X2.Text)
                y = Double.Parse(_page2_Y2.Text)
                z = Double.Parse(_page2_Z2.Text)
                Dim pt2 As New Point3D(x, y, z)
                Dim line1 As New Line(pt1, pt2)

                ' For example, (0,0,0) and (2,4,4) have the midpoint (1,2,2). It becomes a new
                ' mark unless MarkIsSame matches it.
                If Not frmMake.Instance.MarkIsSame(line1.MidPoint) Then
                    frmMake.Instance.MarkCreate(line1.MidPoint)
                End If
                ' The direction runs from pt1 to pt2. In the example, (2,4,4) has a length of 6
                ' and normalizes to (0.3333, 0.6667, 0.6667).
                Dim dir As Vector3D = line1.Direction
                dir.Normalize()

                _page2_X3.Text = line1.MidPoint.X.ToString("0.00")
                _page2_Y3.Text = line1.MidPoint.Y.ToString("0.00")
                _page2_Z3.Text = line1.MidPoint.Z.ToString("0.00")
                _page2_X4.Text = dir.X.ToString("0.0000")
                _page2_Y4.Text = dir.Y.ToString("0.0000")
                _page2_Z4.Text = dir.Z.ToString("0.0000")

                frmMake.Instance.Model1.Entities.Regen()
                frmMake.Instance.Refresh()

            End If
        Catch ex As Exception
            MessageBox.Show("作成できません。" & vbCrLf & vbCrLf & ex.Message, "エラー",
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' This handler serves the page1 OK and Mark buttons. The mark position is offset by the R, S
    ''' and T values.
    ''' </summary>
    Private Sub _page1_btnOK1_Click(sender As Object, e As EventArgs) Handles _page1_btnOK.Click, _page1_Mark.Click
        Try
            If sender Is _page1_Mark Then
                If Not frmMake.Instance.m_currentMark Is Nothing Then
                    Dim x As Double = frmMake.Instance.m_currentMark.Position.X
                    Dim y As Double = frmMake.Instance.m_currentMark.Position.Y
                    Dim z As Double = frmMake.Instance.m_currentMark.Position.Z
                    _page1_X.Text = x.ToString("0.00")
                    _page1_Y.Text = y.ToString("0.00")
                    _page1_Z.Text = z.ToString("0.00")
                End If
            ElseIf sender Is _page1_btnOK Then
                Dim x As Double = Double.Parse(_page1_X.Text)
                Dim y As Double = Double.Parse(_page1_Y.Text)
                Dim z As Double = Double.Parse(_page1_Z.Text)
                ' R, S and T are added componentwise to X, Y and Z. They are not treated as a
                ' distance or angles.
                Dim r As Double = Double.Parse(_page1_R.Text)
                Dim s As Double = Double.Parse(_page1_S.Text)
                Dim t As Double = Double.Parse(_page1_T.Text)
                ' For example, X,Y,Z = (10,0,5) with R,S,T = (1,2,-5) gives a new mark at
                ' (11,2,0). Unlike the other pages, no Regen or Refresh follows here.
                If Not frmMake.Instance.MarkIsSame(New Point3D(x + r, y + s, z + t)) Then
                    frmMake.Instance.MarkCreate(New Point3D(x + r, y + s, z + t))
                End If
            End If
        Catch ex As Exception
            ' All three handlers report failures in the same modal dialog and keep the form open,
            ' so the user can correct the input.
            MessageBox.Show("作成できません。" & vbCrLf & vbCrLf & ex.Message, "エラー",
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
