' Control drawn as a triangle pointing in one of eight directions, with optional centred text.
' Each paint gets three vertices from GetTrianglePoints using the current Width and Height, clips
' Region to them, fills with BackColor, outlines with ForeColor and, when Text is non-empty,
' centres the text on the mean of the vertices. Direction changes and resizes invalidate so the
' shape is recomputed.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class TriangleButton
    Inherits Control

    Public Enum TriangleDirection
        Up
        Down
        Left
        Right
        UpLeft
        UpRight
        DownLeft
        DownRight
    End Enum

    Private _direction As TriangleDirection = TriangleDirection.Up

    <Browsable(True), Category("外観"), Description("三角形の向きを指定します。Up/Down/Left/Right/UpLeft/...")>
    Public Property Direction As TriangleDirection
        Get
            Return _direction
        End Get
        Set(value As TriangleDirection)
            _direction = value
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        BackColor = System.Drawing.Color.LightBlue
        ForeColor = System.Drawing.Color.DarkBlue
        Size = New Size(100, 100)
        ' Text starts empty, so nothing is drawn inside the triangle until a caller sets it.
        Me.Text = ""
        DoubleBuffered = True
        UpdateStyles()
    End Sub

    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        pevent.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        pevent.Graphics.PixelOffsetMode = PixelOffsetMode.HighQuality
        pevent.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        pevent.Graphics.CompositingQuality = CompositingQuality.HighQuality

        Dim pts = GetTrianglePoints(_direction)

        Using gp As New GraphicsPath()
            gp.AddPolygon(pts)
            ' Region is rebuilt on every paint so only the triangle shows and takes mouse input.
            Me.Region = New Region(gp)

            Using bgBrush As New SolidBrush(BackColor)
                pevent.Graphics.FillPolygon(bgBrush, pts)
            End Using

            Using border As New Pen(ForeColor, 2.0F)
                pevent.Graphics.DrawPolygon(border, pts)
            End Using

            If Not String.IsNullOrEmpty(Me.Text) Then
                Dim cx As Single = 0
                Dim cy As Single = 0
                ' The mean of a triangle's three vertices is its centroid, so the text's centre
                ' lands on the triangle's balance point.
                For Each pt In pts
                    cx += pt.X
                    cy += pt.Y
                Next
                cx /= pts.Length
                cy /= pts.Length

                Dim sz As SizeF = pevent.Graphics.MeasureString(Me.Text, Me.Font)
                Dim sx As Single = cx - sz.Width / 2
                Dim sy As Single = cy - sz.Height / 2

                Using fgBrush As New SolidBrush(ForeColor)
                    pevent.Graphics.DrawString(Me.Text, Me.Font, fgBrush, sx, sy)
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Edge directions put the apex on the centre line with the base along the opposite edge;
    ''' diagonal directions fill half the bounds with the right angle at the named corner.
    ''' </summary>
    Private Function GetTrianglePoints(dir As TriangleDirection) As PointF()
        Dim w As Single = Width
        Dim h As Single = Height
        Select Case dir
            Case TriangleDirection.Up
                ' At the default 100×100, off = 50, so the apex is at (50, 50) and the base spans
                ' the bottom edge, filling only the lower half; reaching the top needs a width of
                ' at least twice the height.
                Dim off As Single = Math.Min(h, w / 2)
                Return {
                    New PointF(w / 2, h - off),
                    New PointF(w / 2 - off, h),
                    New PointF(w / 2 + off, h)
                }
            Case TriangleDirection.Down
                ' Mirror of Up: apex at (w/2, off), base along the top edge.
                Dim off As Single = Math.Min(h, w / 2)
                Return {
                    New PointF(w / 2, off),
                    New PointF(w / 2 + off, 0),
                    New PointF(w / 2 - off, 0)
                }
            Case TriangleDirection.Left
                ' Left and Right swap the roles of width and height: off is capped by the width
                ' and the base lies on the right or left edge.
                Dim off As Single = Math.Min(w, h / 2)
                Return {
                    New PointF(off, h / 2),
                    New PointF(w, h / 2 + off),
                    New PointF(w, h / 2 - off)
                }
            Case TriangleDirection.Right
                Dim off As Single = Math.Min(w, h / 2)
                Return {
                    New PointF(w - off, h / 2),
                    New PointF(0, h / 2 - off),
                    New PointF(0, h / 2 + off)
                }
            Case TriangleDirection.UpLeft
                Dim off As Single = Math.Min(Math.Min(w, h), Math.Min(w, h) / 2)
                Return {
                    New PointF(w, 0),
                    New PointF(0, h),
                    New PointF(0, 0)
                }
            Case TriangleDirection.UpRight
                ' The corner cases span the full width and height, so each triangle is exactly
                ' half the control's bounds.
                Return {
                    New PointF(0, 0),
                    New PointF(w, 0),
                    New PointF(w, h)
                }
            Case TriangleDirection.DownLeft
                Return {
                    New PointF(0, 0),
                    New PointF(w, h),
                    New PointF(0, h)
                }
            Case TriangleDirection.DownRight
                Return {
                    New PointF(w, 0),
                    New PointF(w, h),
                    New PointF(0, h)
                }
            ' Reached only for values outside the eight members; draws the Up shape.
            Case Else
                Dim off As Single = Math.Min(h, w / 2)
                Return {
                    New PointF(w / 2, h - off),
                    New PointF(w / 2 - off, h),
                    New PointF(w / 2 + off, h)
                }
        End Select
    End Function

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' Vertices come from Width and Height, so a resize repaints to rebuild the shape and
        ' Region.
        Invalidate()
    End Sub
End Class
