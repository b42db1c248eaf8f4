' Panel that keeps both scroll bars shown and routes mouse-wheel input by modifier key. Once the
' window handle exists, the Win32 style bits for both bars are added and the bars shown, and this
' is redone whenever the handle is recreated. Shift+wheel scrolls horizontally by hand, Ctrl+wheel
' raises CtrlWheelScrolled instead of scrolling, and other input falls through to the base
' vertical scroll.
Imports System.Runtime.InteropServices

Public Class EnhancedScrollPanel
    Inherits Panel

    ' ── Win32 APIで常時スクロールバー表示を実現 ──
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function GetWindowLong(hWnd As IntPtr, nIndex As Integer) As Integer
    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function SetWindowLong(hWnd As IntPtr, nIndex As Integer, dwNewLong As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Private Shared Function ShowScrollBar(hWnd As IntPtr, wBar As Integer, bShow As Boolean) As Boolean
    End Function

    Private Const GWL_STYLE As Integer = -16
    Private Const WS_HSCROLL As Integer = &H100000
    Private Const WS_VSCROLL As Integer = &H200000
    Private Const SB_BOTH As Integer = 3

    ' ── Ctrl+ホイール用の新イベント ──
    Public Event CtrlWheelScrolled As EventHandler(Of MouseEventArgs)

    Public Sub New()
        ' AutoScroll を有効に
        Me.AutoScroll = True

        '─ここから Graphics 系設定─
        SetStyle(
            ControlStyles.ContainerControl Or
            ControlStyles.UserPaint Or
            ControlStyles.ResizeRedraw Or
            ControlStyles.AllPaintingInWmPaint Or
            ControlStyles.OptimizedDoubleBuffer, True)
        UpdateStyles()
    End Sub

    ''' <summary>
    ''' ハンドル作成後に呼び出し、常時表示のスクロールバーを強制的に表示します。
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' ここで Win32 API を実行
        ForceScrollBarsVisible()
    End Sub

    ''' <summary>
    ''' スクロールバーのビットを立てて常時表示を実現します。
    ''' </summary>
    Private Sub ForceScrollBarsVisible()
        Dim style As Integer = GetWindowLong(Me.Handle, GWL_STYLE)
        ' 縦横スクロールバービットを追加
        style = style Or WS_HSCROLL Or WS_VSCROLL
        ' The style is read first and written back so existing bits survive and only the two
        ' scroll bar bits are added.
        SetWindowLong(Me.Handle, GWL_STYLE, style)
        ShowScrollBar(Me.Handle, SB_BOTH, True)
    End Sub

    ''' <summary>
    ''' ・Shift+ホイールは横スクロール（既定）
    ''' ・Ctrl+ホイールはオリジナルイベントを発火
    ''' ・ホイールのみは縦スクロール（既定）
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        ' Exact equality means Shift+Ctrl and other combinations land in the final branch and
        ' scroll vertically.
        If Control.ModifierKeys = Keys.Shift Then
            ' Shift+ホイール → 横スクロール
            Dim delta As Integer = e.Delta
            ' With Value 200 and Delta 120, newH is 80, so an upward notch moves left; the result
            ' is then clamped into Minimum..Maximum.
            Dim newH As Integer = Me.HorizontalScroll.Value - delta
            newH = Math.Max(Me.HorizontalScroll.Minimum, Math.Min(newH, Me.HorizontalScroll.Maximum))
            ' AutoScrollPosition reads back negative but is set with positive values, so Y is
            ' negated to leave the vertical position unchanged.
            Me.AutoScrollPosition = New Point(newH, -Me.AutoScrollPosition.Y)

        ElseIf Control.ModifierKeys = Keys.Control Then
            ' Ctrl+ホイール → オリジナルの動作（拡大縮小 で使いたいときなど）
            RaiseEvent CtrlWheelScrolled(Me, e)

        Else
            ' 通常ホイール → 縦スクロール
            MyBase.OnMouseWheel(e)
        End If
    End Sub

End Class
