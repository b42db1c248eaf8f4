Option Strict Off
Option Explicit On

''' <summary>
''' 設定画面(frmSetting)の通信設定 1ロボット分のユーザーコントロール
''' 受信/送信チェック、受信方法(UDP/RS232C)、IPアドレス、UDPポート、ロボットポート、COMポート
''' 各イベントの引数はロボット番号(1 Origin)
''' </summary>
Public Class ConnectSettings
    Inherits System.Windows.Forms.UserControl

    ''' <summary>コントロールの状態(Edittable の時だけ変更イベントを通知する)</summary>
    Public Enum Status
        ''' <summary>
        ''' Starting and Initializing behave the same. Only Edittable lets the handlers below run,
        ''' so values set from code in the other states raise no events and do not refresh which
        ''' fields are enabled.
        ''' </summary>
        Starting
        Initializing
        Edittable
    End Enum

    ''' <summary>
    ''' Every event carries m_RobotNo, which is set through RobotNo, so one listener can serve the
    ''' controls of several robots.
    ''' </summary>
    Public Event RecvCheckChanged(robot As Integer)
    Public Event SendCheckChanged(robot As Integer)
    Public Event IpAddressChanged(robot As Integer)
    Public Event RecvMethodChanged(robot As Integer)
    Public Event ComPortChanged(robot As Integer)
    Public Event UdpPortNoChanged(robot As Integer)
    Public Event RobotPortNoChanged(robot As Integer)
    Public Event FocusNext(robot As Integer)
    Public Event TextBoxValueChanged(robot As Integer)

    Private WithEvents grpRobot As New GroupBox
    Private WithEvents chkRecv As New CheckBox
    Private WithEvents chkSend As New CheckBox
    Private WithEvents optUdp As New RadioButton
    Private WithEvents optRs232c As New RadioButton
    ''' <summary>
    ''' Four boxes, one per octet. They are not WithEvents, so the constructor wires their
    ''' TextChanged and KeyDown with AddHandler.
    ''' </summary>
    Private txtIp(3) As TextBox
    Private WithEvents txtUdpPort As New TextBox
    Private WithEvents txtRobotPort As New TextBox
    Private WithEvents cmbComPort As New ComboBox

    Private m_RobotNo As Short = 1
    Private m_Status As Status = Status.Starting
    ''' <summary>
    ''' The IP, UDP port and robot port checks all write this flag, so it holds the result of
    ''' whichever check ran last. ApplyActiveControlSetting sets it from all three at once.
    ''' </summary>
    Private m_IsError As Boolean = False

    Public Sub New()
        grpRobot.Dock = DockStyle.Fill
        Me.Controls.Add(grpRobot)
        ' Rows are laid out at y = 18, 44 and 70, so the control ends up 360 × 100.
        Dim y As Integer = 18
        chkRecv.Text = "受信" : chkRecv.SetBounds(10, y, 70, 20)
        chkSend.Text = "送信" : chkSend.SetBounds(90, y, 70, 20)
        optUdp.Text = "UDP" : optUdp.SetBounds(170, y, 60, 20)
        optRs232c.Text = "RS232C" : optRs232c.SetBounds(235, y, 80, 20)
        y += 26
        AddLabel("IP", 10, y)
        For i As Integer = 0 To 3
            txtIp(i) = New TextBox With {.MaxLength = 3, .TextAlign = HorizontalAlignment.Right}
            txtIp(i).SetBounds(40 + i * 45, y, 40, 20)
            AddHandler txtIp(i).TextChanged, AddressOf txtIp_TextChanged
            AddHandler txtIp(i).KeyDown, AddressOf txt_KeyDown
            grpRobot.Controls.Add(txtIp(i))
        Next
        AddLabel("COM", 230, y)
        cmbComPort.SetBounds(270, y, 80, 20)
        cmbComPort.DropDownStyle = ComboBoxStyle.DropDownList
        ' The list offers COM1 to COM16; the ComPort setter adds any other name it is given.
        For i As Integer = 1 To 16
            cmbComPort.Items.Add("COM" & i.ToString())
        Next
        y += 26
        AddLabel("UDP Port", 10, y)
        txtUdpPort.SetBounds(80, y, 60, 20)
        AddLabel("Robot Port", 150, y)
        txtRobotPort.SetBounds(230, y, 60, 20)
        AddHandler txtUdpPort.KeyDown, AddressOf txt_KeyDown
        AddHandler txtRobotPort.KeyDown, AddressOf txt_KeyDown
        grpRobot.Controls.AddRange(New Control() {chkRecv, chkSend, optUdp, optRs232c, cmbComPort, txtUdpPort, txtRobotPort})
        Me.Size = New Size(360, y + 30)
    End Sub

    Private Sub AddLabel(text As String, x As Integer, y As Integer)
        Dim l As New Label With {.Text = text, .AutoSize = True}
        l.Location = New Point(x, y + 3)
        grpRobot.Controls.Add(l)
    End Sub

    Public Property RobotNo As Short
        Get
            Return m_RobotNo
        End Get
        Set(value As Short)
            m_RobotNo = value
            ' The group caption follows the number, e.g. 2 gives "Robot2".
            grpRobot.Text = "Robot" & value.ToString()
        End Set
    End Property

    Public Property ControlStatus As Status
        Get
            Return m_Status
        End Get
        Set(value As Status)
            m_Status = value
        End Set
    End Property

    ''' <summary>IPアドレス・ポート番号の入力エラー</summary>
    Public Property IsError As Boolean
        Get
            Return m_IsError
        End Get
        Set(value As Boolean)
            m_IsError = value
        End Set
    End Property

    Public Property RecvCheck As Boolean
        Get
            Return chkRecv.Checked
        End Get
        Set(value As Boolean)
            chkRecv.Checked = value
        End Set
    End Property

    Public Property SendCheck As Boolean
        Get
            Return chkSend.Checked
        End Get
        Set(value As Boolean)
            chkSend.Checked = value
        End Set
    End Property

    Public Property CommMethod As RobotRecvCommTypeEnum
        Get
            ' The result is RS232C only when that button is checked; with neither button checked
            ' it is UDP.
            Return If(optRs232c.Checked, RobotRecvCommTypeEnum.RS232C, RobotRecvCommTypeEnum.UDP)
        End Get
        Set(value As RobotRecvCommTypeEnum)
            ' Any value other than RS232C selects UDP. Setting Checked fires the same handler as a
            ' click, so events follow ControlStatus.
            If value = RobotRecvCommTypeEnum.RS232C Then
                optRs232c.Checked = True
            Else
                optUdp.Checked = True
            End If
        End Set
    End Property

    Public Property IpAddress As String
        Get
            Return String.Join(".", txtIp.Select(Function(t) t.Text.Trim()))
        End Get
        Set(value As String)
            ' Nothing counts as empty. With fewer than four parts the remaining boxes are cleared
            ' ("10.0.1" leaves the last box empty), and parts after the fourth are dropped.
            Dim s() As String = If(value, "").Split("."c)
            For i As Integer = 0 To 3
                txtIp(i).Text = If(i < s.Length, s(i), "")
            Next
        End Set
    End Property

    Public Property ComPort As String
        Get
            Return CStr(cmbComPort.SelectedItem)
        End Get
        Set(value As String)
            ' A DropDownList can only select items already in its list, so an unknown port name is
            ' added first. Nothing clears the selection.
            If value IsNot Nothing AndAlso Not cmbComPort.Items.Contains(value) Then cmbComPort.Items.Add(value)
            cmbComPort.SelectedItem = value
        End Set
    End Property

    Public Property UdpPortNo As String
        Get
            Return txtUdpPort.Text
        End Get
        Set(value As String)
            txtUdpPort.Text = value
        End Set
    End Property

    Public Property RobotPortNo As String
        Get
            Return txtRobotPort.Text
        End Get
        Set(value As String)
            txtRobotPort.Text = value
        End Set
    End Property

    ''' <summary>受信チェックと受信方法に応じて入力欄の使用可否を設定</summary>
    Public Sub SetControlsEnable()
        ' With receive off, the method buttons, the UDP port and the COM list are all disabled.
        Dim recv As Boolean = chkRecv.Checked
        optUdp.Enabled = recv
        optRs232c.Enabled = recv
        Dim udp As Boolean = recv AndAlso optUdp.Checked
        For Each t As TextBox In txtIp
            ' The IP boxes serve both UDP receiving and sending. For example, receive off and send
            ' on leaves only the IP boxes and the robot port enabled.
            t.Enabled = udp OrElse chkSend.Checked
        Next
        txtUdpPort.Enabled = udp
        txtRobotPort.Enabled = chkSend.Checked
        cmbComPort.Enabled = recv AndAlso optRs232c.Checked
    End Sub

    Private ReadOnly Property Editing As Boolean
        Get
            Return m_Status = Status.Edittable
        End Get
    End Property

    Private Sub chkRecv_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecv.CheckedChanged
        If Not Editing Then Exit Sub
        ' Enabling is refreshed before listeners are told, so a listener already sees the controls
        ' set for the new state.
        SetControlsEnable()
        RaiseEvent RecvCheckChanged(m_RobotNo)
    End Sub

    Private Sub chkSend_CheckedChanged(sender As Object, e As EventArgs) Handles chkSend.CheckedChanged
        If Not Editing Then Exit Sub
        SetControlsEnable()
        RaiseEvent SendCheckChanged(m_RobotNo)
    End Sub

    Private Sub opt_CheckedChanged(sender As Object, e As EventArgs) Handles optUdp.CheckedChanged, optRs232c.CheckedChanged
        ' A switch fires CheckedChanged on both buttons. Ignoring the one being unchecked means
        ' RecvMethodChanged is raised once.
        If Not Editing OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        SetControlsEnable()
        RaiseEvent RecvMethodChanged(m_RobotNo)
    End Sub

    Private Sub cmbComPort_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbComPort.SelectedIndexChanged
        If Not Editing Then Exit Sub
        RaiseEvent ComPortChanged(m_RobotNo)
    End Sub

    Private Sub txtIp_TextChanged(sender As Object, e As EventArgs)
        If Not Editing Then Exit Sub
        Dim addr As System.Net.IPAddress = Nothing
        ' Each box must be numeric and within 0–255, and the joined string must parse as an IP
        ' address. AndAlso keeps CInt away from non-numeric text, and an empty box fails
        ' IsNumeric.
        m_IsError = Not (txtIp.All(Function(t) IsNumeric(t.Text) AndAlso CInt(t.Text) >= 0 AndAlso CInt(t.Text) <= 255) AndAlso System.Net.IPAddress.TryParse(IpAddress, addr))
        ' TextBoxValueChanged goes out on every edit, valid or not, so listeners can read IsError.
        ' IpAddressChanged goes out only for a valid address.
        RaiseEvent TextBoxValueChanged(m_RobotNo)
        If Not m_IsError Then RaiseEvent IpAddressChanged(m_RobotNo)
    End Sub

    Private Sub txtUdpPort_TextChanged(sender As Object, e As EventArgs) Handles txtUdpPort.TextChanged
        If Not Editing Then Exit Sub
        ' The ports follow the same pattern: TextBoxValueChanged is always raised,
        ' UdpPortNoChanged only for a valid number.
        m_IsError = Not IsPortNo(txtUdpPort.Text)
        RaiseEvent TextBoxValueChanged(m_RobotNo)
        If Not m_IsError Then RaiseEvent UdpPortNoChanged(m_RobotNo)
    End Sub

    Private Sub txtRobotPort_TextChanged(sender As Object, e As EventArgs) Handles txtRobotPort.TextChanged
        If Not Editing Then Exit Sub
        m_IsError = Not IsPortNo(txtRobotPort.Text)
        RaiseEvent TextBoxValueChanged(m_RobotNo)
        If Not m_IsError Then RaiseEvent RobotPortNoChanged(m_RobotNo)
    End Sub

    Private Shared Function IsPortNo(text As String) As Boolean
        Dim n As Integer
        ' Whole numbers from 0 to 65535 pass, e.g. "8000"; "", "-1" and "70000" fail.
        Return Integer.TryParse(text, n) AndAlso n >= 0 AndAlso n <= 65535
    End Function

    Private Sub txt_KeyDown(sender As Object, e As KeyEventArgs)
        ' Enter only raises FocusNext; moving the focus is left to the listener.
        If e.KeyCode = Keys.Enter Then
            RaiseEvent FocusNext(m_RobotNo)
        End If
    End Sub

    ''' <summary>
    ''' 入力中の値を確定する(画面を閉じる前に呼ばれる)。入力エラーがあれば False
    ''' </summary>
    Public Function ApplyActiveControlSetting() As Boolean
        Dim addr As System.Net.IPAddress = Nothing
        ' All fields are checked again here, whatever SetControlsEnable has disabled. An empty
        ' port box that is disabled still makes this return False.
        Dim IpOk As Boolean = txtIp.All(Function(t) IsNumeric(t.Text) AndAlso CInt(t.Text) >= 0 AndAlso CInt(t.Text) <= 255) AndAlso System.Net.IPAddress.TryParse(IpAddress, addr)
        m_IsError = Not (IpOk AndAlso IsPortNo(txtUdpPort.Text) AndAlso IsPortNo(txtRobotPort.Text))
        ' On error no event is raised, and IsError stays True for the caller.
        If m_IsError Then Return False
        ' On success the three value events are raised again while editable. Listeners therefore
        ' receive the final values even if an earlier edit's event was held back as invalid.
        If Editing Then
            RaiseEvent IpAddressChanged(m_RobotNo)
            RaiseEvent UdpPortNoChanged(m_RobotNo)
            RaiseEvent RobotPortNoChanged(m_RobotNo)
        End If
        Return True
    End Function

End Class
