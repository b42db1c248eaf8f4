''' <summary>
''' Wraps a serial port behind the CCommBase contract. The constructor fixes the line settings, Open
''' attaches them to a named port, and reads and writes go straight to the port's own buffers.
''' Receive turns a read timeout into a Waiting status, so callers poll it in a loop instead of
''' catching the exception.
''' </summary>
Public Class CCommRS232C
	Inherits CCommBase

	Private m_CommCtl As System.IO.Ports.SerialPort

#Region "Property"
	Public Overrides ReadOnly Property IsOpen() As Boolean
		Get
			Return m_CommCtl.IsOpen
		End Get
	End Property
	Public Overrides ReadOnly Property IsSendReady() As Boolean
		Get
			' Ready to send means only that the other device is currently asserting the CTS line.
			Return m_CommCtl.CtsHolding
		End Get
	End Property
	Public Overrides ReadOnly Property IsSendDataExists() As Boolean
		Get
			Return m_CommCtl.BytesToWrite > 0
		End Get
	End Property
	Public Overrides ReadOnly Property RecvDataLength() As Integer
		Get
			Return m_CommCtl.BytesToRead
		End Get
	End Property
	Public Overrides Property RecvTimeout() As Integer
		Get
			Return m_CommCtl.ReadTimeout
		End Get
		Set(ByVal value As Integer)
			m_CommCtl.ReadTimeout = value
		End Set
	End Property
	Public Overrides Property SendTimeout() As Integer
		Get
			Return m_CommCtl.WriteTimeout
		End Get
		Set(ByVal value As Integer)
			m_CommCtl.WriteTimeout = value
		End Set
	End Property
#End Region

	Public Sub New(BaudRate As Integer,
	   Parity As System.IO.Ports.Parity,
	   DataBits As Integer,
	   StopBits As Integer,
	   HandShake As System.IO.Ports.Handshake,
	   RtsEnable As Boolean,
	   ReadBufferSize As Integer)

		m_CommCtl = New System.IO.Ports.SerialPort
		With m_CommCtl
			.BaudRate = BaudRate
			.Parity = Parity
			.DataBits = DataBits
			' The integer is cast numerically to the StopBits enum, so 1 gives One, 2 gives Two
			' and 0 gives None.
			.StopBits = CType(StopBits, System.IO.Ports.StopBits)
			.Handshake = HandShake
			.RtsEnable = RtsEnable
			.ReadBufferSize = ReadBufferSize
		End With
	End sub

#Region "Method"
	Public Overrides Sub Open(ComName As String)
		' The port is closed before reopening because SerialPort does not allow PortName to change
		' while it is open.
		If (IsOpen()) Then
			Close()
		End If
		m_CommCtl.PortName = ComName
		m_CommCtl.Open()
	End Sub
	Public Overrides Sub Close()
		If Me.IsOpen Then m_CommCtl.Close()
	End Sub
	Public Overrides Sub ClearBuffer()
		m_CommCtl.DiscardInBuffer()
		m_CommCtl.DiscardOutBuffer()
	End Sub

	Public Overrides Function Receive(BuffSize As Integer, ByRef RecvData() As Byte, ByRef RecvCount As Integer) As ReceiveStatusEnum
		Try
			' Read blocks until at least one byte arrives or ReadTimeout elapses, and it may
			' return fewer than BuffSize bytes. RecvData must already hold at least BuffSize
			' bytes.
			RecvCount = m_CommCtl.Read(RecvData, 0, BuffSize)
		Catch e As TimeoutException
			RecvCount = 0
			Return ReceiveStatusEnum.Waiting
		Catch ex As Exception
			RecvCount = 0
			Throw ex
		End Try
		Return ReceiveStatusEnum.Complete
	End Function
	Public Overrides Sub Send(SendText As String)
		m_CommCtl.Write(SendText)
	End sub
	Public Overrides Sub Send(SenData() As Byte)
		m_CommCtl.Write(SenData, 0, SenData.Length)
	End Sub
	Public Overrides Sub SkipReceiveData()
		' Pending bytes are read and thrown away, and then the driver's input buffer is discarded
		' as well.
		If m_CommCtl.BytesToRead > 0 Then m_CommCtl.ReadExisting()
		m_CommCtl.DiscardInBuffer()
	End Sub
#End Region

End Class
