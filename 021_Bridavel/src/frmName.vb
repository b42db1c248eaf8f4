' Dialog for editing a name. The caller sets InpName before showing the form, and Load copies it
' into the text box. Enter stores the typed text and closes, while Escape closes and keeps the
' earlier value. The getter returns the value trimmed.
Option Explicit On
Imports System.Windows.Forms

Friend Class frmName


    Private m_InpName As String
    Public Property InpName() As String

        Get
            InpName = Trim(m_InpName)
        End Get
        Set(ByVal Value As String)
            m_InpName = Value
        End Set
    End Property

    Private Sub frmName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        txtName.Text = m_InpName
    End Sub
    Private Sub txtName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return
                ' Only Enter saves the text; closing any other way leaves m_InpName unchanged.
                m_InpName = txtName.Text
                Me.Close()
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub


End Class
