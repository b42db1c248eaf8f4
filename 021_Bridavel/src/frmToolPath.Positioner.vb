Imports devDept.Geometry

''' <summary>
''' Turning the positioner for the path point under the track bar.
''' </summary>
Partial Public Class frmToolPath
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the rotary positioner axes of the robot being operated so that the positioner
    ''' direction of the point under the track bar (its "posi_bottom" vector) points straight up:
    ''' "Wide" searches the whole turn of each axis, "Narrow" only ±20° around the present angles.
    ''' Without rotary positioner axes nothing moves.
    ''' </summary>
    Private Sub ToolPathMovePositioner(ByVal mode As String)
        If IsTargetPathNothing() Then Return
        Dim r As Integer = g_CommRobot
        Dim axes As New List(Of Integer)
        For k As Integer = 0 To 5
            If g_PositionerAttribute(r, k).existAxis AndAlso Not g_PositionerAttribute(r, k).slide Then axes.Add(k)
            If axes.Count = 2 Then Exit For
        Next
        If axes.Count = 0 Then Return

        Dim best(axes.Count - 1) As Single
        For i As Integer = 0 To axes.Count - 1
            best(i) = g_PositionerPosition(r, axes(i))
        Next
        Dim bestErr As Double = PositionerUpError()
        Dim steps() As Double = If(mode = "Wide", New Double() {15, 3, 1}, New Double() {5, 1})
        Dim span As Double = If(mode = "Wide", 180, 20)
        For Each stp As Double In steps
            Dim center() As Single = CType(best.Clone, Single())
            Dim n As Integer = CInt(span / stp)
            For a As Integer = -n To n
                For b As Integer = If(axes.Count > 1, -n, 0) To If(axes.Count > 1, n, 0)
                    g_PositionerPosition(r, axes(0)) = CSng(center(0) + a * stp)
                    If axes.Count > 1 Then g_PositionerPosition(r, axes(1)) = CSng(center(1) + b * stp)
                    Dim err As Double = PositionerUpError()
                    If err < bestErr - 0.000001 Then
                        bestErr = err
                        For i As Integer = 0 To axes.Count - 1
                            best(i) = g_PositionerPosition(r, axes(i))
                        Next
                    End If
                Next
            Next
            span = stp
        Next
        For i As Integer = 0 To axes.Count - 1
            g_PositionerPosition(r, axes(i)) = best(i)
        Next
        frmView.Instance.animationExe(True, True, False)
    End Sub

    ''' <summary>Angle (rad) between the positioner direction of the current point and +Z, at the present positioner angles.</summary>
    Private Function PositionerUpError() As Double
        frmView.Instance.animationExe(False, False, False)
        Dim tip As New Point3D, bottom As New Point3D
        If Not frmView.Instance.GetEdgePointWorldFrame(TrackBar1.Value, True, "tip", tip) Then Return Math.PI
        If Not frmView.Instance.GetEdgePointWorldFrame(TrackBar1.Value, True, "posi_bottom", bottom) Then Return Math.PI
        Dim v As Vector3D = (bottom - tip).AsVector
        If v.Length = 0 Then Return Math.PI
        Return Vector3D.AngleBetween(v, Vector3D.AxisZ)
    End Function
End Class
