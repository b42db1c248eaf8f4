' Asks for confirmation with four buttons that close the dialog with Ignore, Yes, No or Cancel.
' Before showing it, the caller sets the message (SetMsg), an optional detail line (MsgDetail) and
' whether the Ignore button is enabled (AllBut). On load, the texts are localized and the height
' is fitted to the visible labels.
Option Explicit On

Public Class FrmComFirm

    Private Msg As String
    Private m_AllBut As Boolean = True
    Public WriteOnly Property SetMsg As String
        Set(ByVal value As String)
            Msg = value
        End Set
    End Property

    Public Property AllBut As Boolean
        Get
            Return m_AllBut
        End Get
        Set(ByVal Value As Boolean)
            m_AllBut = Value
        End Set
    End Property

    Public Property MsgDetail As String

    Private Sub FrmComFirm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Text = ClsResource.Instance.GetString("FJ_ComFirm_01")

        Dim button As Button()
        button = New Button() {Button1, Button2, Button3, Button4}

        For i = 0 To 3
            ' Buttons 1 to 4 take resources FJ_ComFirm_02 to FJ_ComFirm_05.
            button(i).Text = ClsResource.Instance.GetString("FJ_ComFirm_" + (i + 2).ToString("00"))
        Next

        ' Only Button1, the one that returns Ignore, can be disabled this way.
        If m_AllBut = False Then
            Button1.Enabled = m_AllBut
        End If

        Label1.Text = Msg

        Dim pos As Windows.Forms.Control
        lblDetail.Text = Me.MsgDetail

        If lblDetail.Text <> "" Then
            lblDetail.Visible = True
            pos = lblDetail
        Else
            lblDetail.Visible = False
            pos = Label1
        End If
        ' The form's height ends two button heights below the lowest visible label: the detail
        ' label if it has text, otherwise the message label.
        Me.ClientSize = New Size(Me.ClientSize.Width, pos.Top + pos.Height + Button1.Height * 2)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
