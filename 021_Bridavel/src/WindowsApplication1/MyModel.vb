' Replaces the wheel zoom of the Eyeshot design control, and the base handler is not called. When
' the wirefocus check box is on, each notch changes the camera distance by a fixed 500; otherwise
' the view zooms about the cursor, twice as fast while the right button is held.
Imports devDept.Eyeshot.Control

Namespace WindowsApplication1
Class MyModel
    Inherits Design
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)

        Dim steps As Integer

        'マウスをクリックしながらズームすると
        If Control.MouseButtons = MouseButtons.Right Then
            ' Zoom amount is 120 × steps × 120 × 0.01: 8640 with the right button held, 4320
            ' without.
            steps = 60
        Else
            steps = 30
        End If

        If e.Delta > 0 Then
            If frmView.Instance.wirefocus.Checked = True Then    ''2021.06.09
                ActiveViewport.Camera.Distance -= 500
                ' A distance of zero or less is reset to 100.
                If (ActiveViewport.Camera.Distance <= 0) Then
                    ActiveViewport.Camera.Distance = 100
                End If
                ActiveViewport.ZoomCamera(0)
            Else
                ActiveViewport.ZoomCamera(ActiveViewport.ScreenToViewport(e.Location), Math.Truncate(120 * steps * 120 * 0.01))
            End If

        Else
            If frmView.Instance.wirefocus.Checked = True Then    ''2021.06.09
                ActiveViewport.Camera.Distance += 500
                If (ActiveViewport.Camera.Distance <= 0) Then
                    ActiveViewport.Camera.Distance = 100
                End If
                ActiveViewport.ZoomCamera(0)
            Else
                ActiveViewport.ZoomCamera(ActiveViewport.ScreenToViewport(e.Location), Math.Truncate(-120 * steps * 120 * 0.01))
            End If
        End If

        Invalidate()
        Refresh()

    End Sub

End Class
End Namespace
