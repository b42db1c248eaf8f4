' Control drawn as a parallelogram that leans according to Direction, with its text centred
' inside. Each paint derives four corners from the client size, uses them to clip the control's
' Region and to fill and outline the shape, and centres the text on their average. Changing
' Direction or resizing triggers a repaint that recomputes the corners.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class ParallelogramButton
    Inherits Control

    Public Enum ParallelogramDirection
        Up
        Down
        Left
        Right
    End Enum

    Private _direction As ParallelogramDirection = ParallelogramDirection.Right
    ''' <summary>
    ''' Corners last used to build Region, kept so Region is rebuilt only when the outline changes
    ''' rather than on every paint.
    ''' </summary>
    Private _regionPts As Point()

    <Browsable(True), Category("外観"), Description("平行四辺形の向きを指定します。")>
    Public Property Direction As ParallelogramDirection
        Get
            Return _direction
        End Get
        Set(value As ParallelogramDirection)
            _direction = value
            Invalidate()
        End Set
    End Property

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or
                 ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        BackColor = Color.LightCoral
        ForeColor = Color.White
        Size = New Size(120, 60)
        DoubleBuffered = True
        UpdateStyles()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.PixelOffsetMode = PixelOffsetMode.HighQuality
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        g.CompositingQuality = CompositingQuality.HighQuality

        Dim w = ClientSize.Width
        Dim h = ClientSize.Height
        Dim offset As Integer = Math.Min(w, h)
        Dim pts As Point() = New Point() {}

        Select Case _direction
            Case ParallelogramDirection.Right
                ' Slant is half the width but no more than the height: at the default 120×60,
                ' offset is 60, so the bottom edge spans x 0–60 and the top edge x 60–120.
                offset = Math.Min(w \ 2, h)
                pts = {New Point(0, h),
                       New Point(w - offset, h),
                       New Point(w, 0),
                       New Point(offset, 0)}
            Case ParallelogramDirection.Left
                offset = Math.Min(w \ 2, h)
                pts = {New Point(offset, h),
                       New Point(w, h),
                       New Point(w - offset, 0),
                       New Point(0, 0)}
            Case ParallelogramDirection.Up
                ' Vertical variants slant along the height: at 120×60, offset is min(30, 120) =
                ' 30, shifting one side edge 30 pixels relative to the other.
                offset = Math.Min(h \ 2, w)
                pts = {New Point(0, offset),
                       New Point(0, h),
                       New Point(w, h - offset),
                       New Point(w, 0)}
            Case ParallelogramDirection.Down
                offset = Math.Min(h \ 2, w)
                pts = {New Point(0, 0),
                       New Point(0, h - offset),
                       New Point(w, h),
                       New Point(w, offset)}
        End Select

        Using gp As New GraphicsPath()
            gp.AddPolygon(pts)
            ' Point-by-point comparison against the cached corners keeps an unchanged outline from
            ' creating a new Region on each paint.
            If _regionPts Is Nothing OrElse Not _regionPts.SequenceEqual(pts) Then
                _regionPts = pts
                Region = New Region(gp)
            End If
            Using brush As New SolidBrush(BackColor)
                g.FillPolygon(brush, pts)
            End Using
            Using pen As New Pen(ForeColor, 2)
                g.DrawPolygon(pen, pts)
            End Using
        End Using

        ' テキストの中央配置
        Dim cx As Single = CSng(pts.Average(Function(p) p.X))
        Dim cy As Single = CSng(pts.Average(Function(p) p.Y))
        Dim textSize = g.MeasureString(Text, Font)
        Dim tx As Single = cx - textSize.Width / 2
        Dim ty As Single = cy - textSize.Height / 2

        Using fgBrush As New SolidBrush(ForeColor)
            g.DrawString(Text, Font, fgBrush, tx, ty)
        End Using
    End Sub
End Class
