' Asks the user for a name for an instant calculation, checks it, stores it on frmInstantCalc and
' then starts the calculation there. While this dialog is loaded it keeps frmInstantCalc's shared
' instance disabled, and closing the dialog re-enables it. A single shared instance is reused
' until it is disposed.
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Public Class frmInstantCalcName
    Private Shared _instance As frmInstantCalcName
    Public Shared ReadOnly Property Instance() As frmInstantCalcName
        Get
            ' A disposed form cannot be shown again, so a fresh one replaces it.
            If (_instance Is Nothing OrElse _instance.IsDisposed) Then
                _instance = New frmInstantCalcName()
            End If
            Return _instance
        End Get
    End Property

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Checks run in order: characters invalid in file names, then blank or whitespace-only,
        ' then more than 100 characters. Any failure shows a message, refocuses the box and keeps
        ' the dialog open.
        If TextBox.Text.IndexOfAny(Path.GetInvalidFileNameChars()) <> -1 Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("frmInstantCalcName_004"), My.Resources.ResourceManager.GetString("frmInstantCalcName_006"), MessageBoxButtons.OK)
            TextBox.Focus()
            Return
        End If
        If String.IsNullOrWhiteSpace(TextBox.Text) Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("frmInstantCalcName_005"), My.Resources.ResourceManager.GetString("frmInstantCalcName_006"), MessageBoxButtons.OK)
            TextBox.Focus()
            Return
        End If
        If TextBox.Text.Length > 100 Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("frmInstantCalcName_019"), My.Resources.ResourceManager.GetString("frmInstantCalcName_006"), MessageBoxButtons.OK)
            TextBox.Focus()
            Return
        End If
        ' The name is stored before StartInstantCalc is called, so it is already in place.
        frmInstantCalc.Instance.CalcName = TextBox.Text
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
        frmInstantCalc.Instance.StartInstantCalc()
    End Sub

    Private Sub frmInstantCalcName_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Re-enabled in FormClosing, so OK, Cancel and the window's close box all undo this.
        frmInstantCalc.Instance.Enabled = False
        Text = My.Resources.ResourceManager.GetString("frmInstantCalcName_001")
        ButtonOK.Text = My.Resources.ResourceManager.GetString("frmInstantCalcName_002")
        ButtonCancel.Text = My.Resources.ResourceManager.GetString("frmInstantCalcName_003")
        TextBox.Focus()
    End Sub

    Private Sub frmInstantCalcName_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        frmInstantCalc.Instance.Enabled = True
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Leaves CalcName unchanged and starts nothing.
        Me.Close()
    End Sub
End Class
