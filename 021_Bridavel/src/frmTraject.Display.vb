''' <summary>
''' Showing the trajectory in the view.
''' </summary>
Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the trajectory: with "trajectory calculation" on it is interpolated again (bCalc) and
    ''' drawn, with the interference check on it is drawn with the collision test; off hides it.
    ''' </summary>
    Private Sub Disp_Traject(ByVal bCalc As Boolean)
        ' Events raised by InitializeComponent come before the lists exist: nothing to draw yet.
        If LineEntList Is Nothing OrElse lstPos_List Is Nothing Then Return
        If CheckBox1.Checked Then
            If bCalc Then CalcLine()
            If Collisionchk.Checked Then Set3Dline(True)
        Else
            For Each ln As devDept.Eyeshot.Entities.Line In LineEntList
                ln.Visible = False
            Next
        End If
        frmView.Instance.Model1.Entities.Regen()
        frmView.Instance.Model1.Invalidate()
    End Sub
End Class
