' Button drawn as a trapezoid whose short side faces the chosen Direction. Each paint asks
' GetTrapezoidPoints for four corners from the current Width and Height, clips Region to that
' polygon, fills it with BackColor, outlines it with ForeColor and, when Text is set, centres the
' text on the corner average. Direction changes and resizes both invalidate so the shape and
' Region follow.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class TrapezoidButton
    Inherits Button

    Public Enum TrapezoidDirection
        Up
        Down
        Left
        Right
    End Enum

    Private _direction As TrapezoidDirection = TrapezoidDirection.Up

    <Browsable(True), Category("外観"), Description("短辺の方向を指定します（Up/Down/Left/Right）。")>
    Public Property Direction As TrapezoidDirection
        Get
            Return _direction
        End Get
        Set(value As TrapezoidDirection)
            _direction = value
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.BackColor = Color.LightGreen
        Me.ForeColor = Color.Black
        Me.FlatStyle = FlatStyle.Flat
        Me.Size = New Size(100, 60)
        Me.DoubleBuffered = True
        Me.UpdateStyles()
    End Sub

    ''' <summary>
    ''' MyBase.OnPaint is not called, so the base button drawing and Paint event handlers are
    ''' skipped and only the polygon appears.
    ''' </summary>
    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        pevent.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        pevent.Graphics.PixelOffsetMode = PixelOffsetMode.HighQuality
        pevent.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        pevent.Graphics.CompositingQuality = CompositingQuality.HighQuality
        Dim pts = GetTrapezoidPoints(Me.Direction)
        Using gp As New GraphicsPath()
            gp.AddPolygon(pts)
            ' Region is recreated on every paint, clipping both drawing and clicks to the
            ' trapezoid.
            Me.Region = New Region(gp)
            Using bgBrush As New SolidBrush(Me.BackColor)
                pevent.Graphics.FillPolygon(bgBrush, pts)
            End Using
            Using border As New Pen(Me.ForeColor, 2.0F)
                pevent.Graphics.DrawPolygon(border, pts)
            End Using
            If Not String.IsNullOrEmpty(Me.Text) Then
                ' This is the plain average of the corners, so for Up or Down the text sits at
                ' mid-height h/2 whatever the taper.
                Dim cx As Single = (pts(0).X + pts(1).X + pts(2).X + pts(3).X) / 4
                Dim cy As Single = (pts(0).Y + pts(1).Y + pts(2).Y + pts(3).Y) / 4
                Dim textSize As SizeF = pevent.Graphics.MeasureString(Me.Text, Me.Font)
                Dim sx As Single = cx - textSize.Width / 2
                Dim sy As Single = cy - textSize.Height / 2
                Using fgBrush As New SolidBrush(Me.ForeColor)
                    pevent.Graphics.DrawString(Me.Text, Me.Font, fgBrush, sx, sy)
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The inset off is capped at half the side it shortens, so the short side's length never goes
    ''' below zero.
    ''' </summary>
    Private Function GetTrapezoidPoints(dir As TrapezoidDirection) As PointF()
        Dim w As Single = Me.Width
        Dim h As Single = Me.Height
        Select Case dir
            Case TrapezoidDirection.Up
                ' At the default 100×60, off = min(60, 50) = 50, so both top corners meet at x =
                ' 50; the short side has length only when the width exceeds twice the height.
                Dim off As Single = Math.Min(h, w / 2)
                Return {
                    New PointF(off, 0),
                    New PointF(w - off, 0),
                    New PointF(w, h),
                    New PointF(0, h)
                }
            Case TrapezoidDirection.Down
                Dim off As Single = Math.Min(h, w / 2)
                Return {
                    New PointF(0, 0),
                    New PointF(w, 0),
                    New PointF(w - off, h),
                    New PointF(off, h)
                }
            Case TrapezoidDirection.Left
                ' Horizontal variants inset along the height: at 100×60, off = min(100, 30) = 30,
                ' so both left corners sit at y = 30.
                Dim off As Single = Math.Min(w, h / 2)
                Return {
                    New PointF(0, off),
                    New PointF(w, 0),
                    New PointF(w, h),
                    New PointF(0, h - off)
                }
            Case TrapezoidDirection.Right
                Dim off As Single = Math.Min(w, h / 2)
                Return {
                    New PointF(0, 0),
                    New PointF(w, off),
                    New PointF(w, h - off),
                    New PointF(0, h)
                }
            ' Reached only for a value outside the four named members; draws the Up shape.
            Case Else
                Dim off As Single = Math.Min(h, w / 2)
                Return {
                    New PointF(off, 0),
                    New PointF(w - off, 0),
                    New PointF(w, h),
                    New PointF(0, h)
                }
        End Select
    End Function


    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' The corners come from Width and Height, so a resize must repaint to rebuild the shape
        ' and Region.
        Me.Invalidate()
    End Sub

End Class
