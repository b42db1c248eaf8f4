' Talks to a single peer over UDP, using one socket to receive and a separate one to send.
' RecvPortNo and SendPortNo must be set before Open, which parses a dotted IPv4 address and builds
' both endpoints from it. Receive polls without blocking and keeps only datagrams whose source
' address matches the peer. It reports Timeout once RecvTimeout milliseconds have passed since
' m_RecvStartTime, which a text Send or an accepted datagram resets.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class CCommUDP
	Inherits CCommBase

	Private m_RecvPortNo As Integer
	Private m_SendPortNo As Integer
	Private m_UdpClientRecv As UdpClient
	Private m_UdpClientSend As UdpClient
	Private m_Connected As Boolean = False
	Private m_IpEndPointRecv As IPEndPoint = Nothing
	Private m_IpEndPointSend As IPEndPoint = Nothing


	''' <summary>
	''' Until a text send or an accepted datagram sets this value, it holds DateTime.MinValue, so
	''' IsRecvTimeout returns True from the start.
	''' </summary>
	Private m_RecvStartTime As DateTime
	Public Overrides Function IsRecvTimeout() As Boolean
		' Elapsed time is counted from the last text send or the last datagram from the opened peer.
		If (Now - m_RecvStartTime).TotalMilliseconds >= m_RecvTimeout Then
			Return True
		End If
		Return False
	End Function


#Region "Property"
	Public Overrides ReadOnly Property IsOpen() As Boolean
		Get
			Return m_Connected
		End Get
	End Property

	Dim m_RecvTimeout As Integer
	Public Overrides Property RecvTimeout() As Integer
		Get
			Return m_RecvTimeout
		End Get
		Set(ByVal value As Integer)
			m_RecvTimeout = value
		End Set
	End Property

	Public Overrides ReadOnly Property RecvDataLength() As Integer
		Get
			Return m_UdpClientRecv.Available
		End Get
	End Property

	Public Property RecvPortNo() As Integer
		Get
			Return m_RecvPortNo
		End Get
		Set (ByVal value As Integer)
			m_RecvPortNo = value
		End Set
	End Property
	Public Property SendPortNo() As Integer
		Get
			Return m_SendPortNo
		End Get
		Set(ByVal value As Integer)
			m_SendPortNo = value
		End Set
	End Property
#End Region

#Region "Method"
	Public Overrides Sub Open( IPAddsressText As String)
		If (Me.IsOpen) Then
			Close()
		End If

		Dim iptext() As String = IPAddsressText.Split(".")
		If iptext.Length <> 4 Then
			Throw New System.Exception("Invalid IP Address !")
		End If

		Dim iparray(3) As Byte
		Dim i As Integer
		For i = 0 To 3
			Dim num As Integer = Integer.Parse(iptext(i))
			If (0 > num) Or (num > 255) Then
				Throw New System.Exception("Invalid IP Address !")
			Else
				iparray(i) = CByte(num)
			End If
		Next

		Dim ipAdd As IPAddress = New IPAddress(iparray)
		m_IpEndPointRecv = New IPEndPoint(ipAdd, m_RecvPortNo)
		m_IpEndPointSend = New IPEndPoint(ipAdd, m_SendPortNo)
		If (isLocal(iptext)) Then
			Dim local As IPEndPoint = New IPEndPoint(ipAdd, m_RecvPortNo)
			m_UdpClientRecv = New UdpClient(local)
		Else
			Dim Any As IPEndPoint = New IPEndPoint(IPAddress.Any, m_RecvPortNo)
			m_UdpClientRecv = New UdpClient(Any)
		End If
		' The send socket is not bound, so the system picks its source port when the first
		' datagram goes out.
		m_UdpClientSend = New UdpClient
		m_Connected = True
	End Sub
	Public Overrides Sub Close()
		If Me.IsOpen Then
			m_Connected = False
			m_UdpClientRecv.Close()
			m_UdpClientSend.Close()
			m_UdpClientRecv = Nothing
			m_UdpClientSend = Nothing
			m_IpEndPointRecv = Nothing
			m_IpEndPointSend = Nothing
		End If
	End Sub
	Public Overrides Function Receive(BuffSize As Integer, ByRef RecvData() As Byte, ByRef RecvCount As Integer) As ReceiveStatusEnum
		Receive = ReceiveStatusEnum.Waiting
		' Checking Available first stops the blocking UdpClient.Receive from waiting when nothing
		' has arrived.
		If (m_UdpClientRecv.Available > 0) Then
			Dim recvIP As IPEndPoint = Nothing
			Dim tmpData() As Byte = m_UdpClientRecv.Receive(recvIP)
			' Only the source address is compared, not its port. A datagram from any other host is
			' consumed and dropped.
			If (recvIP.Address.Equals(m_IpEndPointRecv.Address)) Then
				' RecvData is replaced by the datagram's own array, so BuffSize has no effect
				' here.
				RecvData = tmpData
				RecvCount = tmpData.Length
				' Each datagram from the opened peer restarts the timeout window.
				m_RecvStartTime = Now
				Receive = ReceiveStatusEnum.Complete
			ElseIf IsRecvTimeout() Then
				Receive = ReceiveStatusEnum.Timeout
			End If
		Else
			If IsRecvTimeout() Then
				Receive = ReceiveStatusEnum.Timeout
			End If
		End If
	End Function
	Public Overrides Sub Send(SendText As String)
		' ASCII encoding turns every character above 127 into a question mark.
		Dim bytemes() As Byte = System.Text.Encoding.ASCII.GetBytes(SendText)
		Send(bytemes)

		m_RecvStartTime = Now
	End sub
	Public Overrides Sub Send(SenData() As Byte)
		m_UdpClientSend.Send(SenData, SenData.Length, m_IpEndPointSend)
	End Sub
#End Region

#Region "Private"
	Private Function isLocal(ip() As String) As Boolean
		If (ip.Length <> 4) Then
			Return False
		End If
		If (ip(0) = "127") And (ip(1) = "0") And (ip(2) = "0") And (ip(3) = "1") Then
			Return True
		Else
			Return False
		End If
	End Function
#End Region

End Class
