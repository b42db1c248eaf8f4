' Counts weld-line entities in the model and handles zoom and input-consistency events of the weld
' condition form. CountWeldLine walks every block of the shared model and advances the shared
' progress form as it goes. The zoom buttons rescale m_LaminateMethodSize through NearestEven,
' repaint, and restore the previous scroll offset. The heat input limit checkbox and the groove
' fields keep their dependent controls consistent, and the checkbox also clears the welding
' conditions.
Imports System.Data.SqlClient
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System.Linq
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ClosedXML.Excel

Partial Public Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

    Private Function CountWeldLine() As Integer

        Dim listAngle As New List(Of Entity)
        Dim listBlock As New List(Of Block)
        Dim index As Integer = 0

        For Each block In frmView.Instance.Model1.Blocks

            ' Update progress
            index += 1
            ' Value grows with the number of blocks processed, so it reaches Maximum on the last
            ' block; for example, 2 of 4 blocks with Maximum 100 gives 50.
            frmProgress.Instance.ProgressBar1.Value = index * frmProgress.Instance.ProgressBar1.Maximum / frmView.Instance.Model1.Blocks.Count
            frmProgress.Instance.Refresh()

            ' Make a list of line and arc entities with the angle color from the block
            For Each entity In block.Entities

                If TypeOf entity Is Line OrElse TypeOf entity Is Arc Then
                    If Not String.IsNullOrEmpty(entity.EntityData) Then
                        If entity.EntityData.ToString.Contains(",") Then
                            Dim data As String() = entity.EntityData.ToString.Split(",")

                            Dim layer As Integer
                            ' Field 7 of the comma-separated data holds the layer number; an
                            ' unparsable value leaves layer at 0.
                            Integer.TryParse(data(7), layer)

                            ' Layer 0 is always counted; layers from 1 look up their flag at index
                            ' layer - 1.
                            If layer = 0 OrElse frmView.Instance.m_Layer(layer - 1) Then
                                If data(enEnty.kind) = enKind.weldLine Then
                                    listAngle.Add(entity.Clone)
                                    listBlock.Add(block)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next

        ' Only the number of matching entities is returned, not the collected lists.
        Return listAngle.Count
    End Function

    Public Function NearestEven(ByVal value As Double) As Integer

        ' Math.Round rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
        Dim nearestEvenValue As Integer = Math.Round(value)
        If nearestEvenValue Mod 2 = 0 Then Return nearestEvenValue ' The value is even

        ' The value is odd
        Dim first As Integer = nearestEvenValue - 1
        Dim second As Integer = nearestEvenValue + 1

        ' For example, 5.4 rounds to 5, then 4 is 1.4 away and 6 is 0.6 away, giving 6.
        If Math.Abs(value - first) <= Math.Abs(value - second) Then Return first ' Throw back the first value in case of a draw
        Return second

    End Function

    Private Sub ButtonPlus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonPlus.Click

        ' AutoScrollPosition reads back as negative offsets but is set with positive ones, hence
        ' the negation when restoring it.
        Dim location As Point = PanelBack.AutoScrollPosition

        PanelFront.Visible = False
        ' Growing by 1.2 and snapping to even: 10 becomes 12, and 12 becomes 14 (from 14.4).
        m_LaminateMethodSize = NearestEven(m_LaminateMethodSize * 1.2)
        PaintLaminateMethod(False)
        PanelFront.Visible = True
        PanelFront.Location = New Point(0, 0)
        PanelBack.AutoScrollPosition = New Point(-location.X, -location.Y)

    End Sub

    Private Sub ButtonMinus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonMinus.Click

        Dim location As Point = PanelBack.AutoScrollPosition

        PanelFront.Visible = False
        ' Shrinking divides by 1.2: 14 gives 11.67, which snaps to 12.
        m_LaminateMethodSize = NearestEven(m_LaminateMethodSize / 1.2)
        PaintLaminateMethod(False)
        PanelFront.Visible = True
        PanelFront.Location = New Point(0, 0)
        PanelBack.AutoScrollPosition = New Point(-location.X, -location.Y)

    End Sub

    Private Sub CheckBoxHeatInputLimit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxHeatInputLimit.CheckedChanged
        ' The stored limit is reloaded on every toggle, replacing any selection not yet saved.
        ComboBoxHeatInputLimit.SelectedIndex = WeldCondGenSettingData.Instance.HeatInputLimit
        ComboBoxHeatInputLimit.Enabled = CheckBoxHeatInputLimit.Checked
        If ComboBoxHeatInputLimit.Enabled Then
            ComboBoxHeatInputLimit.BackColor = SystemColors.Control
        Else
            ComboBoxHeatInputLimit.BackColor = SystemColors.ControlDark
        End If

        ' Welding conditions are cleared on every toggle, whichever way it goes.
        ClearWeldingConditions(sender, e)

    End Sub

    Private Sub RootRadiusValueCheck(sender As Object, e As EventArgs) Handles NumericUpDownGrooveLength.Validated, NumericUpDownRootRadius.Validated
        ' Because this runs after either field validates, the root radius never stays above the
        ' groove length, whichever field was edited.
        If NumericUpDownRootRadius.Value > NumericUpDownGrooveLength.Value Then
            NumericUpDownRootRadius.Value = NumericUpDownGrooveLength.Value
        End If
    End Sub

End Class
