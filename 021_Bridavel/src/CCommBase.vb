''' <summary>
''' Common face of the position-stream links (CCommRS232C, CCommUDP) that CCommPosition drives.
''' A link that has no send queue or receive buffer of its own keeps the defaults here.
''' </summary>
Public MustInherit Class CCommBase

	Public Enum ReceiveStatusEnum
		None
		Waiting
		Complete
		Timeout
		Failed
		Execute
	End Enum

#Region "Property"
	Public MustOverride ReadOnly Property IsOpen() As Boolean
	Public MustOverride ReadOnly Property RecvDataLength() As Integer
	Public MustOverride Property RecvTimeout() As Integer

	Public Overridable ReadOnly Property IsSendReady() As Boolean
		Get
			Return True
		End Get
	End Property
	Public Overridable ReadOnly Property IsSendDataExists() As Boolean
		Get
			Return False
		End Get
	End Property

	Private m_SendTimeout As Integer
	Public Overridable Property SendTimeout() As Integer
		Get
			Return m_SendTimeout
		End Get
		Set(ByVal value As Integer)
			m_SendTimeout = value
		End Set
	End Property
#End Region

#Region "Method"
	Public Overridable Function IsRecvTimeout() As Boolean
		Return False
	End Function

	Public MustOverride Sub Open(Connection As String)
	Public MustOverride Sub Close()
	Public MustOverride Function Receive(BuffSize As Integer, ByRef RecvData() As Byte, ByRef RecvCount As Integer) As ReceiveStatusEnum
	Public MustOverride Sub Send(SendText As String)
	Public MustOverride Sub Send(SenData() As Byte)

	Public Overridable Sub ClearBuffer()
	End Sub
	Public Overridable Sub SkipReceiveData()
	End Sub
#End Region

End Class
