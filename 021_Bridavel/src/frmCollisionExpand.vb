' Collects a nonnegative size of at most 200 for expanding collisions, starting at 20, through one
' shared dialog instance. Save closes the dialog with OK only when the typed text parses as a
' decimal in range. Otherwise it shows a message and stays open.
Imports System.Windows.Forms

Public Class frmCollisionExpand
    Private Shared _instance As frmCollisionExpand
    Public Shared ReadOnly Property Instance As frmCollisionExpand
        Get
            ' A disposed form cannot be shown again, so a fresh one replaces it. Otherwise the
            ' same form and its entered value are reused.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmCollisionExpand()
            End If
            Return _instance
        End Get
    End Property

    Private Sub frmCollisionExpand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.numExpandSize.Value = 20
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim value As Decimal
        Dim result As Boolean

        ' The typed text is checked rather than Value, so "250" parses to 250 and fails the upper
        ' bound.
        result = Decimal.TryParse(numExpandSize.Text, value)

        If Not result OrElse numExpandSize.Text = "" OrElse value < 0 Then
            MsgBox("0～200mmしか入力できません。")
            Exit Sub
        ElseIf value > 200 Then
            MsgBox("0～200mmしか入力できません。")
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub
End Class
