Option Strict On
Option Explicit On

''' <summary>
''' ジョブフォルダに C4 と C5 のデータが両方ある時、どちらとして扱うかを選ぶ画面(ClsC4_C5Mgr.ChkMixed から)
''' </summary>
Public Class FrmSetC4_C5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' C4 starts checked, so a dialog closed without touching either button reports kind 0. Both
    ''' radio buttons sit directly on the form, so checking one clears the other.
    ''' </summary>
    Private ReadOnly optC4 As New RadioButton With {.Text = "C4", .Checked = True, .Location = New Point(20, 40), .AutoSize = True}
    Private ReadOnly optC5 As New RadioButton With {.Text = "C5", .Location = New Point(100, 40), .AutoSize = True}
    ''' <summary>
    ''' Because this button has DialogResult OK, a click closes the modal dialog with OK and needs
    ''' no click handler. AcceptButton also makes Enter do the same.
    ''' </summary>
    Private WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(60, 80), .DialogResult = DialogResult.OK}
    ''' <summary>
    ''' The robot number is stored here only; the dialog shows it in the title and does not use it
    ''' otherwise.
    ''' </summary>
    Private m_RbtNo As Integer

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(200, 120)
        Controls.Add(New Label With {.Text = "C4 / C5", .Location = New Point(20, 12), .AutoSize = True})
        Controls.AddRange(New Control() {optC4, optC5, cmdOK})
        AcceptButton = cmdOK
    End Sub

    Public WriteOnly Property SetRbtNo As Integer
        Set(value As Integer)
            m_RbtNo = value
            ' A zero-based robot number is shown one-based: value 0 gives the title "C4/C5
            ' [Rbt1]".
            Text = "C4/C5 [Rbt" & (value + 1).ToString & "]"
        End Set
    End Property

    ''' <summary>0: C4, 1: C5</summary>
    Public ReadOnly Property GetKind As Integer
        Get
            ' The result is 1 only while C5 is checked, and 0 in every other state.
            Return If(optC5.Checked, 1, 0)
        End Get
    End Property

End Class
