Option Strict On
Option Explicit On

''' <summary>
''' ジョブ送受信の通信設定(JobEditor.ini [COMM_n] の IP, Port, Interval)。FrmJobComm がこの値で接続する。
''' </summary>
Public Class FrmSetIpAddr
    Inherits System.Windows.Forms.Form

    Private ReadOnly txtIp As New TextBox With {.Location = New Point(110, 12), .Width = 140}
    ''' <summary>
    ''' 1 to 65535 is the TCP port range. Load clamps the stored port into it, because setting
    ''' NumericUpDown.Value outside Minimum and Maximum throws.
    ''' </summary>
    Private ReadOnly numPort As New NumericUpDown With {.Location = New Point(110, 42), .Width = 90, .Minimum = 1, .Maximum = 65535}
    ''' <summary>
    ''' The send interval is in milliseconds, from 0 to 60000. Stored values are clamped into this
    ''' range the same way as the port.
    ''' </summary>
    Private ReadOnly numInterval As New NumericUpDown With {.Location = New Point(110, 72), .Width = 90, .Minimum = 0, .Maximum = 60000}
    ''' <summary>
    ''' OK has no DialogResult of its own, so the form stays open until cmdOK_Click has checked the
    ''' address and set DialogResult. Cancel closes the form directly and writes nothing.
    ''' </summary>
    Private WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(60, 110)}
    Private WithEvents cmdCancel As New Button With {.Text = "Cancel", .Location = New Point(150, 110), .DialogResult = DialogResult.Cancel}
    Private ReadOnly m_Cmm As New ClsJobEditCmm
    ''' <summary>
    ''' This zero-based robot index must be set through RbtNo before the form is shown, because Load
    ''' reads it to pick the ini section and the title.
    ''' </summary>
    Private m_RbtNo As Integer

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(270, 150)
        Controls.Add(New Label With {.Text = "IP", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Port", .Location = New Point(12, 45), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Interval(ms)", .Location = New Point(12, 75), .AutoSize = True})
        Controls.AddRange(New Control() {txtIp, numPort, numInterval, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Public WriteOnly Property RbtNo As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    Private ReadOnly Property Section As String
        Get
            ' The section is SEC_NAME followed by the one-based robot number. For example, RbtNo 2
            ' reads and writes the section SEC_NAME & "3".
            Return SEC_NAME & (m_RbtNo + 1).ToString
        End Get
    End Property

    Private Sub FrmSetIpAddr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = ClsResource.Instance.GetString("FJ_Main_03") & " [Rbt" & (m_RbtNo + 1).ToString & "]"
        txtIp.Text = m_Cmm.ReadIniStr(Section, K_IP, "", EDITOR_INI)
        ' A missing key falls back to 3011. Out-of-range values are clamped rather than rejected:
        ' a stored 70000 is shown as 65535, and 0 is shown as 1.
        numPort.Value = Math.Max(numPort.Minimum, Math.Min(numPort.Maximum, m_Cmm.ReadIniInt(Section, K_PORT, 3011, EDITOR_INI)))
        numInterval.Value = Math.Max(numInterval.Minimum, Math.Min(numInterval.Maximum, m_Cmm.ReadIniInt(Section, K_INTERVAL, DEF_JOBSEND_INTERVAL, EDITOR_INI)))
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim Addr As System.Net.IPAddress = Nothing
        ' TryParse accepts IPv4 and IPv6 text. On failure the warning is shown, focus goes back to
        ' the address box and nothing is written.
        If Not System.Net.IPAddress.TryParse(txtIp.Text.Trim, Addr) Then
            MessageBox.Show(ClsResource.Instance.GetString("FJ_Main_04"), "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtIp.Focus()
            Return
        End If
        ' The trimmed text is stored. Port and interval have no decimal places, so their
        ' Value.ToString gives whole numbers such as "3011".
        m_Cmm.WriteIniStr(Section, K_IP, txtIp.Text.Trim, EDITOR_INI)
        m_Cmm.WriteIniStr(Section, K_PORT, numPort.Value.ToString, EDITOR_INI)
        m_Cmm.WriteIniStr(Section, K_INTERVAL, numInterval.Value.ToString, EDITOR_INI)
        ' Setting DialogResult closes the modal form and returns OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

End Class
