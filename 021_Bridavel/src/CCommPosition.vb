' Drives the link to one robot controller over either a serial port or UDP, asks it to stream
' fixed-size frames, and decodes them into shared per-controller global state (job and step
' numbers, motion and arc flags, I/O bits, axis positions, monitoring records) indexed by
' m_ControllerNo. OpenComm must run first: it picks the transport and the request and stop
' commands. StartComm then sets the expected frame size for the chosen mode and sends the request.
' RecieveComm or RecieveOnlyComm is polled next; each drains buffered frames through ReceiveData,
' keeps the newest, and hands it to GetPositionData, GetPositionDataOnly or GetTumonData.
' SendBitComm pushes I/O bytes back, and receive problems go through CheckRecvStatus, which stops
' and closes the link and reports each kind of failure once until StartComm clears its latch.
Option Compare Text

Imports System.Reflection

Friend Class CCommPosition
    ''' <summary>
    ''' Frame lengths in bytes: 142 for a plain position frame, 378 for the emulator frame that also
    ''' carries the fields read by GetACommandData, and 651 for a monitoring frame whose header must
    ''' announce a body of 394 bytes.
    ''' </summary>
    Private Const mc_PositionDataSize As Short = 142
    Private Const mc_ACommandDataSize As Short = 378
    Private Const mc_TumonDataSize As Short = 651
    Private Const mc_TumonDataBodySize As Short = 394
    ''' <summary>
    ''' ASCII control codes: STX and ETB delimit binary frames in both directions, and ENQ and CR
    ''' wrap the one-letter serial request and stop commands.
    ''' </summary>
    Private Const mc_STX As Integer = 2
    Private Const mc_ETB As Integer = 23
    Private Const mc_ENQ As Integer = 5
    Private Const mc_CR As Integer = 13
    Private Const mc_ACK As Integer = 6
    ''' <summary>
    ''' Expected first byte of a monitoring frame; it also sizes the special I/O arrays, giving 161
    ''' slots for 20 bytes of 8 bits addressed 1 to 160.
    ''' </summary>
    Private Const mc_NSRC As Integer = 161
    ''' <summary>
    ''' Header bytes 'A' and 'B': 'A' marks an emulator position frame that
    ''' ConvertACommandToPositioData reshapes, and 'B' starts the frame built by SendBCommand.
    ''' </summary>
    Private Const mc_A As Integer = &H41
    Private Const mc_B As Integer = &H42

    ''' <summary>
    ''' Requested receive mode; StartComm stores TumonNoError as Tumon, and the two differ only in
    ''' whether a refusal on the serial link is reported.
    ''' </summary>
    Public Enum RecvDataModeEnum
        Position
        Tumon
        TumonNoError
    End Enum
    Private Enum GeneralSpecialEnum
        GeneralIn
        GeneralOut
        SpecialIn
        SpecialOut
    End Enum

    ''' <summary>
    ''' Bit images of the 15 general input and output bytes; Set_BitData writes indexes 1 to 120
    ''' (byte n, bit b goes to n*8+b+1), so slot 0 is never written here.
    ''' </summary>
    Private m_hanyoout(120) As Boolean
    Private m_hanyoin(120) As Boolean
    ''' <summary>
    ''' Bit images of the 20 special input and output bytes, filled by Set_BitData at indexes 1 to
    ''' 160.
    ''' </summary>
    Private m_senyoout(mc_NSRC - 1) As Boolean
    Private m_senyoin(mc_NSRC - 1) As Boolean

    ''' <summary>
    ''' Both transports live as long as the object; m_Comm points at the one OpenComm selected and
    ''' starts at the serial one, so members that test m_Comm.IsOpen have an object before OpenComm
    ''' runs.
    ''' </summary>
    Private m_UDP As New CCommUDP
    Private m_RS232C As New CCommRS232C(38400, IO.Ports.Parity.None, 8, 1, IO.Ports.Handshake.RequestToSend, True, 21600)
    Private m_Comm As CCommBase = Nothing
    Private m_CommType As RobotRecvCommTypeEnum
    Private m_RecvDataMode As RecvDataModeEnum
    ''' <summary>
    ''' Expected frame length for the current mode, set by StartComm; the receive methods wait for
    ''' this many bytes and the decoders find the closing ETB at this length minus one.
    ''' </summary>
    Private m_RecievSize As Integer
    ''' <summary>
    ''' Zero-based controller index used for every global array here; messages show it plus one.
    ''' </summary>
    Private m_ControllerNo As Short

    ''' <summary>
    ''' Transport-specific command strings set by OpenComm; the monitoring request stays empty on
    ''' serial.
    ''' </summary>
    Private m_GetPositionCommand As String
    Private m_GetTumonDataCommand As String
    Private m_TerminateCommand As String

    ''' <summary>
    ''' One-shot message latches for CheckRecvStatus; StartComm clears them unless its clearTimeout
    ''' or clearFail argument is False.
    ''' </summary>
    Private m_RecvTimeout As Boolean
    Private m_RecvFailed As Boolean
    ''' <summary>
    ''' Set by OpenComm and consumed by the next GetPositionData, so the first frame after
    ''' connecting always loads axis positions even when the robot is idle.
    ''' </summary>
    Private m_GetPositionRequest As Boolean = False  ' 位置データ要求フラグ 20240826 For Robot No.3,4
    ''' <summary>
    ''' Starts True and is cleared after the first missing-tool warning outside remote mode; nothing
    ''' here sets it back, so that warning appears once per instance.
    ''' </summary>
    Private m_ToolChangeCautionFlag As Boolean = True
    ''' <summary>
    ''' When True, GetPositionData checks the frame framing and refreshes only the operating mode,
    ''' leaving positions, flags and I/O as they were.
    ''' </summary>
    Public Property SkipPositionCommand As Boolean = False

    ''' <summary>
    ''' False before any transport exists, otherwise the open state of the currently selected
    ''' transport.
    ''' </summary>
    Public ReadOnly Property bOpen() As Boolean
        Get
            If (m_Comm Is Nothing) Then Return (False)
            Return (m_Comm.IsOpen)
        End Get
    End Property

    Public Sub New()
        m_Comm = m_RS232C
    End Sub

    ''' <summary>
    ''' Configures the transport for controller ctrlNo, but only when the registry marks that robot
    ''' as connected; otherwise it just records the controller number and ports. Each controller
    ''' listens for UDP on its own port, 65021 plus its index, so controller 2 uses 65023; the send
    ''' port comes from the registry. The receive mode is reset to Position, and errors are shown in
    ''' a message box rather than rethrown.
    ''' </summary>
    Public Sub OpenComm(ByRef ctrlNo As Short)
        g_CommStop = False
        m_RecvDataMode = RecvDataModeEnum.Position
        m_ControllerNo = ctrlNo
        m_UDP.RecvPortNo = 65021 + m_ControllerNo
        m_UDP.SendPortNo = g_RegData.UdpPort(m_ControllerNo)

        Try
            If (g_RegData.RobotConnect(m_ControllerNo * 2) = "True") Then

                ' Closing first lets OpenComm run again on a live link, as GetPositionData does
                ' when it resynchronises.
                If (m_Comm.IsOpen = True) Then m_Comm.Close()

                m_CommType = g_RegData.RobotRecvCommType(m_ControllerNo)
                m_GetPositionRequest = True  '20240826 位置データ要求フラグセット

                Dim strConnection As String
                ' Serial link: no receive timeout, a 500 ms send timeout, and ENQ-letter-CR
                ' commands. There is no monitoring request on serial, which is why StartComm
                ' refuses Tumon mode there.
                If (m_CommType = RobotRecvCommTypeEnum.RS232C) Then
                    strConnection = g_RegData.RobotComPort(m_ControllerNo)
                    m_Comm = m_RS232C
                    m_Comm.RecvTimeout = 0
                    m_Comm.SendTimeout = 500
                    m_GetPositionCommand = Chr(mc_ENQ) & "t" & Chr(mc_CR)
                    m_GetTumonDataCommand = ""
                    m_TerminateCommand = Chr(mc_ENQ) & "q" & Chr(mc_CR)
                Else
                    ' UDP link: 3000 ms receive timeout and comma-separated text commands, where
                    ' both start commands end with this controller's receive port, e.g. 65021 for
                    ' controller 0.
                    Dim rcvPort As String = m_UDP.RecvPortNo.ToString()
                    strConnection = g_RegData.RobotIPAddr(m_ControllerNo)
                    m_Comm = m_UDP
                    m_Comm.RecvTimeout = 3000
                    m_GetPositionCommand = "BRIDAVEL,START,Simulation," & rcvPort
                    m_GetTumonDataCommand = "BRIDAVEL,START,Real," & rcvPort
                    m_TerminateCommand = "BRIDAVEL,End"
                End If

                m_Comm.Open(strConnection)

            End If
        Catch ex As Exception
            ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Clears this controller's moving and emulator-job flags before closing, so no motion state
    ''' from the closed link remains visible; does nothing if already closed.
    ''' </summary>
    Public Sub CloseComm()

        If (m_Comm.IsOpen = False) Then Exit Sub

        Try
            g_RobotMove(m_ControllerNo) = False
            g_EmulatorJobWorking(m_ControllerNo) = False
            m_Comm.Close()
        Catch ex As Exception
            ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the request for the chosen mode after emptying the receive buffer, and sets
    ''' m_RecievSize to the frame length the receive methods will wait for. Returns False when the
    ''' link is closed, when Tumon is asked for on serial, when the transport is not ready, or when
    ''' earlier data is still queued for sending; in the last two cases the mode set here stays in
    ''' effect. clearTimeout and clearFail reset the message latches used by CheckRecvStatus.
    ''' </summary>
    Public Function StartComm(ByVal mode As RecvDataModeEnum, Optional ByVal clearTimeout As Boolean = True, Optional ByVal clearFail As Boolean = True) As Boolean

        ' Per-instance static: the 'Send Not Ready' message is shown on the first failed readiness
        ' check and not again until a request has actually been sent.
        Static outputEnable As Boolean = False
        Dim preMode As RecvDataModeEnum
        Dim sendData As String

        If (m_Comm.IsOpen = False) Then Return (False)

        preMode = m_RecvDataMode
        ' Position stays Position; Tumon and TumonNoError both become Tumon.
        m_RecvDataMode = If(mode = RecvDataModeEnum.Position, mode, RecvDataModeEnum.Tumon)
        ' Serial has no monitoring request, so the previous mode is restored; only an explicit
        ' Tumon request shows the message, while TumonNoError fails silently.
        If (m_RecvDataMode = RecvDataModeEnum.Tumon And m_CommType = RobotRecvCommTypeEnum.RS232C) Then
            If (mode = RecvDataModeEnum.Tumon) Then ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, "Only possible with UDP !")
            m_RecvDataMode = preMode
            Return (False)
        End If

        Try
            m_Comm.ClearBuffer()
            sendData = ""
            Select Case m_RecvDataMode
                Case RecvDataModeEnum.Position
                    sendData = m_GetPositionCommand
                    ' Emulators answer with the longer 378-byte frame, real controllers with the
                    ' 142-byte one.
                    If g_RegData.IsEmulator(m_ControllerNo) Then
                        m_RecievSize = mc_ACommandDataSize
                    Else
                        m_RecievSize = mc_PositionDataSize   '転送に関するコマンドに変更したら、必要ではないかも？
                    End If
                Case RecvDataModeEnum.Tumon
                    sendData = m_GetTumonDataCommand
                    m_RecievSize = mc_TumonDataSize
            End Select
            If (m_Comm.IsSendReady() = False) Then
                If (outputEnable = False) Then
                    ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, "Send Not Ready !")
                    outputEnable = True
                End If
                Return False
            End If
            ' A send still in progress means the previous output has not left yet, so no new
            ' request is queued.
            If (m_Comm.IsSendDataExists = True) Then Return False
            mdlFunc.Sleep(100)

            ' COM7,COM8の場合に対応(CloseCommできないときがある)
            If (m_CommType = RobotRecvCommTypeEnum.RS232C) Then
                ' Keeps sending the stop command and discarding input every 100 ms; the loop ends
                ' only when no received bytes remain.
                Do Until m_Comm.RecvDataLength = 0
                    ExitComm()
                    m_Comm.SkipReceiveData()
                    mdlFunc.Sleep(100)
                Loop
            End If

            ' Clears this controller's 15 stored output bytes, so SendBitComm for the partner
            ' robot forwards zeros until a fresh frame arrives.
            For i As Integer = 0 To 14
                g_BitData(m_ControllerNo, i) = 0
            Next
            If (clearTimeout = True) Then m_RecvTimeout = False
            If (clearFail = True) Then m_RecvFailed = False

            ' After a successful send the not-ready latch is re-armed and g_CommStop, which
            ' ExitComm sets, is cleared.
            m_Comm.Send(sendData)
            outputEnable = False
            g_CommStop = False
        Catch ex As TimeoutException
            Console.WriteLine(GetExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message))
        Catch ex As Exception
            ExitComm()
            CloseComm()
            ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message)
        End Try

        Return (True)

    End Function

    ''' <summary>
    ''' Sends the stop command for the current transport and sets g_CommStop; does nothing if the
    ''' link is closed or a send is pending. On serial it then discards incoming bytes until exactly
    ''' three remain buffered or one second passes. A failure while stopping closes the link.
    ''' </summary>
    Public Sub ExitComm()

        If (m_Comm.IsOpen = False) Then Exit Sub
        If (m_Comm.IsSendDataExists) Then Exit Sub

        Try
            m_Comm.Send(m_TerminateCommand)
            If (m_CommType = RobotRecvCommTypeEnum.RS232C) Then
                Dim dtNow As DateTime = Now
                Do While (m_Comm.RecvDataLength <> 3)
                    m_Comm.SkipReceiveData()
                    If ((Now - dtNow).TotalMilliseconds >= 1000) Then
                        Exit Do
                    End If
                Loop
            End If
            g_CommStop = True
        Catch ex As Exception
            CloseComm()
            ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Throttle used by the polling receivers when a frame rate is passed. While fewer bytes than
    ''' one frame are buffered it counts the call, and once the count exceeds fps/3 it clears the
    ''' arc and/or moving flags as asked and restarts the count; with fps = 30 the 11th consecutive
    ''' short poll clears them. It returns Waiting, or Timeout when UDP reports a receive timeout; a
    ''' full frame resets the count and returns Complete.
    ''' </summary>
    Private Function CheckFixCount(ByRef fps As Integer, ByRef FixCount As Integer, ByVal changeArc As Boolean, ByVal changeRobotMove As Boolean) As CCommBase.ReceiveStatusEnum
        If (m_Comm.RecvDataLength < m_RecievSize) Then
            FixCount = (FixCount + 1) Mod 10000
            ' VB's / is floating division, so fps = 10 gives 3.33 and the flags clear on the 4th
            ' short poll.
            If (FixCount > fps / 3) Then
                If (changeArc) Then g_ArcOn(m_ControllerNo) = False
                If (changeRobotMove) Then g_RobotMove(m_ControllerNo) = False
                FixCount = 0
            End If
            Dim recvStatus As CCommBase.ReceiveStatusEnum = CCommBase.ReceiveStatusEnum.Waiting
            If (m_CommType = RobotRecvCommTypeEnum.UDP) Then
                If (m_Comm.IsRecvTimeout) Then recvStatus = CCommBase.ReceiveStatusEnum.Timeout
            End If
            Return (recvStatus)
        End If
        FixCount = 0
        Return (CCommBase.ReceiveStatusEnum.Complete)
    End Function

    ''' <summary>
    ''' Reads whole frames while at least one full frame is buffered and keeps only the last, so a
    ''' slow poller acts on the newest data rather than a backlog. Once any frame is read it returns
    ''' Complete and RecvData is replaced by a fresh array of m_RecievSize bytes; with nothing
    ''' buffered it returns Waiting and leaves RecvData as passed. A transport status other than
    ''' Complete is passed on only if no frame was read yet, and the loop stops after five seconds.
    ''' </summary>
    Private Function ReceiveData(ByRef RecvData() As Byte) As CCommBase.ReceiveStatusEnum

        Dim recvStatus As CCommBase.ReceiveStatusEnum = CCommBase.ReceiveStatusEnum.Waiting

        Dim dtNow As DateTime = Now
        Do While (True)
            If (m_Comm.RecvDataLength < m_RecievSize) Then Exit Do
            Dim temp(m_RecievSize - 1) As Byte
            Dim rv As CCommBase.ReceiveStatusEnum
            Dim num As Integer
            rv = m_Comm.Receive(m_RecievSize, temp, num)
            If (rv = CCommBase.ReceiveStatusEnum.Complete) Then
                ' A short read ends the loop but keeps any complete frame read before it.
                If (num < m_RecievSize) Then Exit Do
                recvStatus = CCommBase.ReceiveStatusEnum.Complete
                RecvData = temp
                If ((Now - dtNow).TotalMilliseconds >= 5000.0) Then Exit Do
            Else
                If (recvStatus <> CCommBase.ReceiveStatusEnum.Complete) Then recvStatus = rv
                Exit Do
            End If
        Loop

        Return (recvStatus)
    End Function

    ''' <summary>
    ''' Decodes one position frame into this controller's shared state and returns True, or False
    ''' when the frame is out of step or a required tool is missing in remote mode. Byte offsets:
    ''' Int16 job and step at 61 and 63, operating mode 67, tool number 65, motion flag 68, arc flag
    ''' 70, general inputs 71 to 85, general outputs 86 to 100, special inputs 101 to 120, special
    ''' outputs 121 to 140, and Int32 positions from offset 1.
    ''' </summary>
    Public Function GetPositionData(ByVal recvData() As Byte) As Boolean

        ' A frame without STX first and ETB at the expected end means the stream is out of step;
        ' the link is stopped, reopened and restarted in Position mode with clearTimeout False, so
        ' a repeated timeout is not announced again.
        If ((recvData(0) <> mc_STX) Or (recvData(m_RecievSize - 1) <> mc_ETB)) Then
            ExitComm()
            OpenComm(m_ControllerNo)
            StartComm(RecvDataModeEnum.Position, False)
            Return (False)
        End If

        ' ****************************
        ' **  姿勢変更実行時は読み飛ばす
        ' ****************************
        If SkipPositionCommand Then
            ' Even while skipping, the panel's mode key follows byte 67.
            If g_DispCtrl.m_Pannel = True Then
                g_OperateMode = GetSingle(recvData, 67)
                SET_operateMode()
            End If
            Return True
        End If

        Dim i As Integer
        Dim bGetPositionRequest As Boolean
        ' Per-instance static holding the moving flag from the previous frame.
        Static bMoveMessage As Boolean
        bGetPositionRequest = m_GetPositionRequest
        m_GetPositionRequest = False            '20240826 位置データ要求フラグクリア

        g_JobNo(m_ControllerNo) = GetInteger(recvData, 61)
        g_StepNo(m_ControllerNo) = GetInteger(recvData, 63)

        ' ***********************
        ' **  自動ツール切替え
        ' ***********************
        Dim toolNo As Integer
        ' Byte 67 is the operating mode that SET_operateMode turns into a panel key colour.
        g_OperateMode = GetSingle(recvData, 67)
        If g_RegData.ToolAutoChange = "True" Then

            ' The tool number arrives 1-based at byte 65; subtracting one gives the index into
            ' g_ToolNo and g_ToolExist, so a received 3 selects tool index 2.
            toolNo = GetSingle(recvData, &H41) - 1

            If g_ToolNo(m_ControllerNo) <> toolNo Then
                If g_ToolExist(m_ControllerNo, toolNo) Then
                    frmView.Instance.ToolChange(m_ControllerNo, toolNo)
                Else
                    ' In remote mode a missing tool stops and closes the link and fails the frame;
                    ' otherwise only a one-time warning is shown and decoding continues.
                    If g_RegData.RemoteMode = "True" Then
                        Dim strMsg As String = String.Format(My.Resources.ResourceManager.GetString("TC_Error_8"), toolNo + 1)
                        frmMsgBox.Instance.Disp(strMsg, MsgBoxStyle.Exclamation)
                        ExitComm()
                        CloseComm()
                        Return False
                    End If
                    If m_ToolChangeCautionFlag = True Then
                        Dim strMsg As String = String.Format(My.Resources.ResourceManager.GetString("TC_Error_8"), toolNo + 1)
                        frmMsgBox.Instance.Disp(strMsg, MsgBoxStyle.Exclamation)
                        m_ToolChangeCautionFlag = False
                    End If

                End If
            Else
                ' 同じNo.のときの処理
                If g_RobotMove(m_ControllerNo) = False Then
                    If GetSingle(recvData, 68) <> 0 Then frmView.Instance.ToolParamUpdate(m_ControllerNo)
                End If

            End If

        End If

        If g_DispCtrl.m_Pannel = True Then SET_operateMode()

        If (GetSingle(recvData, &H44) = 0) Then
            g_RobotMove(m_ControllerNo) = False
        Else
            g_RobotMove(m_ControllerNo) = True
        End If
        ' Because bMoveMessage still holds the previous state, positions are loaded for every
        ' moving frame and for the first frame after motion stops.
        If (g_RobotMove(m_ControllerNo) Or bMoveMessage) Then  ' 20240910 ワークの動きを追従するため
            bGetPositionRequest = True
        End If

        bMoveMessage = g_RobotMove(m_ControllerNo)  ' 20240910 動作中を検出


        If (GetSingle(recvData, &H46) = 0) Then
            g_ArcOn(m_ControllerNo) = False
        Else
            g_ArcOn(m_ControllerNo) = True
        End If

        ' Each of the 15 general input bytes is split into bits 1 to 120 of m_hanyoin.
        For i = 0 To 14
            Set_BitData(recvData(i + &H47), i, GeneralSpecialEnum.GeneralIn)
        Next
        ' Bit 2 (value 4) of the first general output byte is the search-active flag.
        g_SearchOn(m_ControllerNo) = If((recvData(&H56) And 4) = 0, False, True)
        For i = 0 To 14
            ' The raw output bytes are also kept in g_BitData through CStr, where SendBitComm of
            ' the partner controller picks them up.
            g_BitData(m_ControllerNo, i) = CStr(recvData(i + &H56))
            Set_BitData(recvData(i + &H56), i, GeneralSpecialEnum.GeneralOut)
        Next
        ' The 20 special input bytes fill m_senyoin, and the 20 output bytes below fill
        ' m_senyoout, indexes 1 to 160.
        For i = 0 To 19
            Set_BitData(recvData(i + &H65), i, GeneralSpecialEnum.SpecialIn)
        Next
        For i = 0 To 19
            Set_BitData(recvData(i + &H79), i, GeneralSpecialEnum.SpecialOut)
        Next

        Dim value As Single
        ' The six robot axes at offsets 1 to 21 divide by 100 on serial or 10000 on UDP, so a raw
        ' 123456 becomes 1234.56 or 12.3456. The three values at 25 to 33 and the six positioner
        ' axes at 37 to 57 always divide by 100. Each value is copied into the g_Receive arrays
        ' too.
        If bGetPositionRequest = True Then       ' 20240826 位置要求フラグが出力されている時だけ、読み込む
            value = If(m_CommType = RobotRecvCommTypeEnum.RS232C, 100.0F, 10000.0F)
            For i = 0 To 5
                g_RobotPosition(m_ControllerNo, i) = GetLong(recvData, i * 4 + 1) / value
                g_ReceiveRobotPosition(m_ControllerNo, i) = g_RobotPosition(m_ControllerNo, i)
            Next
            For i = 0 To 2
                g_RobotPosition(m_ControllerNo, i + 6) = GetLong(recvData, i * 4 + 25) / 100.0F
                g_ReceiveRobotPosition(m_ControllerNo, i + 6) = g_RobotPosition(m_ControllerNo, i + 6)
            Next
            For i = 0 To 5
                g_PositionerPosition(m_ControllerNo, i) = GetLong(recvData, i * 4 + 37) / 100.0F
                g_ReceivePositionerPosition(m_ControllerNo, i) = g_PositionerPosition(m_ControllerNo, i)
            Next
        End If

        ' Only 378-byte emulator frames carry the extra fields.
        If (m_RecievSize = mc_ACommandDataSize) Then GetACommandData(recvData)

        Return (True)
    End Function

    ''' <summary>
    ''' Reads the fields that follow the position block in a 378-byte emulator frame into this
    ''' controller's cycle-time, route-search and emulator state. Fixed offsets come first (mode
    ''' 0x43, status 0x90, Int16 error at 0xB3, 21 text bytes in code page 932 at 0xF0, UInt64 ticks
    ''' at 0x12D). A running index from 0x135 (309) then reads the route-search flag, Int16 type,
    ''' eleven Int32 values, the calc flag at 356, four UInt32 times, and the RAM-output response at
    ''' 373.
    ''' </summary>
    Private Sub GetACommandData(ByVal recvData() As Byte)
        ' *********************
        ' **  演算パラメータ
        ' *********************
        g_CycleTimeFactors(m_ControllerNo).OperationMode = recvData(&H43)
        g_CycleTimeFactors(m_ControllerNo).OperationStatus = recvData(&H90)
        g_CycleTimeFactors(m_ControllerNo).ErrorNo = BitConverter.ToInt16(recvData, &HB3)
        g_CycleTimeFactors(m_ControllerNo).KomMicsCode = System.Text.Encoding.GetEncoding(932).GetString(recvData, &HF0, 21).Replace(vbNullChar.ToString(), "")
        g_CycleTimeFactors(m_ControllerNo).Ticks = BitConverter.ToUInt64(recvData, &H12D)


        ' *********************************
        ' **  ルートサーチパラメータ
        ' *********************************
        Dim startIndex As Integer = &H135
        Dim work As Integer

        work = recvData(startIndex)
        g_RegRouteSearchParameter(m_ControllerNo).sFlg = work
        startIndex += 1

        g_RegRouteSearchParameter(m_ControllerNo).TypeNo = BitConverter.ToInt16(recvData, startIndex)
        startIndex += 2

        g_RegRouteSearchParameter(m_ControllerNo).sVecX = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sVecY = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sVecZ = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sSpeed = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sBack = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sRange = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sMaxDown = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sDetect = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sFeed = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sMaxFeed = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4
        g_RegRouteSearchParameter(m_ControllerNo).sCheck = BitConverter.ToInt32(recvData, startIndex)
        startIndex += 4

        ' *********************************
        ' **  サイクルタイム演算パラメータ
        ' *********************************
        g_CycleTimeInstantCalcFlagReceive(m_ControllerNo) = recvData(startIndex)
        startIndex += 1

        g_CycleTimeInstantCalcData.List(m_ControllerNo).Weld = BitConverter.ToUInt32(recvData, startIndex)
        startIndex += 4
        g_CycleTimeInstantCalcData.List(m_ControllerNo).Wait = BitConverter.ToUInt32(recvData, startIndex)
        startIndex += 4
        g_CycleTimeInstantCalcData.List(m_ControllerNo).Search = BitConverter.ToUInt32(recvData, startIndex)
        startIndex += 4
        g_CycleTimeInstantCalcData.List(m_ControllerNo).Move = BitConverter.ToUInt32(recvData, startIndex)
        startIndex += 4

        ' Response byte 1 means Execute, 2 means Complete, any other value None.
        Select Case recvData(startIndex)
            Case 1
                g_EmulatorRAMout(m_ControllerNo).response = EmulatorRAMOutResponse.Execute
            Case 2
                g_EmulatorRAMout(m_ControllerNo).response = EmulatorRAMOutResponse.Complete
            Case Else
                g_EmulatorRAMout(m_ControllerNo).response = EmulatorRAMOutResponse.None
        End Select
        startIndex += 1

        g_CycleTimeInstantCalcOperateMode(m_ControllerNo) = recvData(&H43)

        ' *********************************
        ' **  ルート自動生成・自動修正処理
        ' *********************************
        If g_RegRouteSearchParameter(m_ControllerNo).sFlg <> enSearchSequence.Request Then
            ClearRegRouteSearchData(m_ControllerNo)
        End If
        ' Byte 0x44 is the motion flag that GetPositionData also reads; when it is zero the
        ' recorded route-search job steps are cleared.
        g_EmulatorJobWorking(m_ControllerNo) = If(recvData(&H44) = 0, False, True)
        If g_EmulatorJobWorking(m_ControllerNo) = False Then
            g_RegRouteSearchJobStep(m_ControllerNo).Clear()
        End If
    End Sub

    ''' <summary>
    ''' Lighter decoder used by RecieveOnlyComm. It applies the same framing check and
    ''' resynchronisation as GetPositionData, then sets the moving flag and fills only the g_Receive
    ''' position arrays on every frame, with the same scaling. g_RobotPosition and the arc, I/O,
    ''' tool and emulator state are left alone.
    ''' </summary>
    Public Function GetPositionDataOnly(ByVal recvData() As Byte) As Boolean

        If ((recvData(0) <> mc_STX) Or (recvData(m_RecievSize - 1) <> mc_ETB)) Then
            ExitComm()
            OpenComm(m_ControllerNo)
            StartComm(RecvDataModeEnum.Position, False)
            Return (False)
        End If

        If (GetSingle(recvData, &H44) = 0) Then
            g_RobotMove(m_ControllerNo) = False
        Else
            g_RobotMove(m_ControllerNo) = True
        End If

        Dim i As Integer, value As Single

        value = If(m_CommType = RobotRecvCommTypeEnum.RS232C, 100.0F, 10000.0F)
        For i = 0 To 5
            g_ReceiveRobotPosition(m_ControllerNo, i) = GetLong(recvData, i * 4 + 1) / value
        Next
        For i = 0 To 2
            g_ReceiveRobotPosition(m_ControllerNo, i + 6) = GetLong(recvData, i * 4 + 25) / 100.0F
        Next
        For i = 0 To 5
            g_ReceivePositionerPosition(m_ControllerNo, i) = GetLong(recvData, i * 4 + 37) / 100.0F
        Next

        Return (True)
    End Function

    ''' <summary>
    ''' Decodes a monitoring frame into g_TumonData for this controller. The header must hold the
    ''' mc_NSRC byte, an Int32 zero at 1 and a body size of 394 at 5; any mismatch returns False
    ''' before the record is touched. Fields are then read in order, with sno advancing by each
    ''' field's width (1, 2 or 4 bytes), so resizing or inserting a field shifts every later one.
    ''' Code, work id, label and job name lengths come from the record, and all reads must stay
    ''' inside the 651-byte frame.
    ''' </summary>
    Public Function GetTumonData(ByVal recvData() As Byte) As Boolean

        Dim idx As Integer
        Dim sno As Integer = 0
        Dim i As Integer
        Dim value As Single = If(m_CommType = RobotRecvCommTypeEnum.RS232C, 100.0F, 10000.0F)
        Dim err As Boolean = False

        If (recvData(sno) <> mc_NSRC) Then err = True
        sno += 1
        idx = GetLong(recvData, sno)
        If (idx <> 0) Then err = True
        sno += 4
        idx = GetLong(recvData, sno)
        If (idx <> mc_TumonDataBodySize) Then err = True
        sno += 4
        If (err) Then Return False

        ' After the 9-byte header, 248 (0xF8) bytes are skipped, putting the body at 257; 257 +
        ' 394 = 651, the monitoring frame length.
        sno += &HF8

        '動作中のJOB番号
        Dim jobNo As Int16
        jobNo = CType(GetInteger(recvData, sno), Int16)
        g_TumonData(m_ControllerNo).ExecuteJobNo = jobNo
        sno = sno + 2
        '動作中のSTEP番号
        jobNo = CType(GetInteger(recvData, sno), Int16)
        g_TumonData(m_ControllerNo).ExecuteStepNo = jobNo
        sno = sno + 2
        '"E"START　"I,J,K,N,O"END
        g_TumonData(m_ControllerNo).StartEnd = recvData(sno)
        sno = sno + 1
        'メインJOB番号
        jobNo = CType(GetInteger(recvData, sno), Int16)
        g_TumonData(m_ControllerNo).MainJob = jobNo
        sno = sno + 2
        '不明
        g_TumonData(m_ControllerNo).Status = recvData(sno)
        sno = sno + 1

        Dim lReceiveData As Int32
        '圧力・流量現在値
        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).Current = lReceiveData
        sno = sno + 4
        '圧力・流量（１つ前の）目標値０
        For i = 0 To 2
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).SensXYZ(i) = lReceiveData
            sno = sno + 4
        Next i
        'シフト量 X,Y,Z
        For i = 0 To 2
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).ShiftXYZ(i) = lReceiveData
            sno = sno + 4
        Next
        'シフト量 A,B,C
        For i = 0 To 2
            ' The A,B,C shift values are Int16, two bytes each, unlike the Int32 X,Y,Z values
            ' around them.
            jobNo = GetInteger(recvData, sno)
            g_TumonData(m_ControllerNo).ShiftABC(i) = jobNo
            sno = sno + 2
        Next

        For i = 0 To 2
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).ShiftRST(i) = lReceiveData
            sno = sno + 4
        Next
        'エラーコード
        jobNo = GetInteger(recvData, sno)
        g_TumonData(m_ControllerNo).ErrorNo = jobNo
        sno = sno + 2

        '現在の動作モード
        g_TumonData(m_ControllerNo).OperationMode = recvData(sno)
        sno = sno + 1

        '動作ステップ数
        jobNo = GetInteger(recvData, sno)
        g_TumonData(m_ControllerNo).Count = jobNo
        sno = sno + 2

        'ロボットベース座標位置NO
        Dim BasePoNo As UInt16
        BasePoNo = GetUnsignedInteger(recvData, sno)
        g_TumonData(m_ControllerNo).RobotBase = BasePoNo
        sno = sno + 2

        'ロボット動作座標系
        g_TumonData(m_ControllerNo).RobotSP = recvData(sno)
        sno = sno + 1

        '回転シフト量 X,Y,Z
        For i = 0 To 2
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).RobotXYZ(i) = lReceiveData
            sno = sno + 4
        Next

        '回転シフト量 A,B,C
        For i = 0 To 2
            jobNo = GetInteger(recvData, sno)
            g_TumonData(m_ControllerNo).EulerABC(i) = jobNo
            sno = sno + 2
        Next

        For i = 0 To 2
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).SlideRST(i) = lReceiveData
            sno = sno + 4
        Next

        'ポジショナ座標（Ｕ〜Ｗ、Ｊ〜Ｌ）（mm,mrad）
        For i = 0 To 5
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).PosUVWJKL(i) = lReceiveData
            sno = sno + 4
        Next

        For i = 0 To 2
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).SearchShiftXYZ(i) = lReceiveData
            sno = sno + 4
        Next

        jobNo = GetInteger(recvData, sno)
        g_TumonData(m_ControllerNo).SearchGap = jobNo
        sno = sno + 2

        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).Volt = lReceiveData
        sno = sno + 4

        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).Speed = lReceiveData
        sno = sno + 4

        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).WvAmp = lReceiveData
        sno = sno + 4

        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).WvFreq = lReceiveData
        sno = sno + 4

        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).SensAimX = lReceiveData
        sno = sno + 4

        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).SensAimZ = lReceiveData
        sno = sno + 4

        '溶接電源番号
        Dim lLogNo As UInt16
        lLogNo = GetUnsignedInteger(recvData, sno)
        g_TumonData(m_ControllerNo).LogNo = lLogNo
        sno = sno + 2

        '溶接失敗（0:成功、1:失敗）
        lLogNo = GetUnsignedInteger(recvData, sno)
        g_TumonData(m_ControllerNo).ArcFailed = lLogNo
        sno = sno + 2

        'アーク時間・電流実績値
        Dim currval As CTumonData.ValueAndStdDev

        '電流実績値・平均値
        lReceiveData = GetLong(recvData, sno)
        currval.Value = lReceiveData
        sno = sno + 4
        lReceiveData = GetLong(recvData, sno)
        currval.StdDev = lReceiveData
        sno = sno + 4
        g_TumonData(m_ControllerNo).ArcCurrent = currval

        '電圧実績値・平均値
        lReceiveData = GetLong(recvData, sno)
        currval.Value = lReceiveData
        sno = sno + 4
        lReceiveData = GetLong(recvData, sno)
        currval.StdDev = lReceiveData
        sno = sno + 4
        g_TumonData(m_ControllerNo).ArcVolt = currval

        'CH3実績値・平均値
        lReceiveData = GetLong(recvData, sno)
        currval.Value = lReceiveData
        sno = sno + 4
        lReceiveData = GetLong(recvData, sno)
        currval.StdDev = lReceiveData
        sno = sno + 4
        g_TumonData(m_ControllerNo).CH3 = currval

        'CH4実績値・平均値
        lReceiveData = GetLong(recvData, sno)
        currval.Value = lReceiveData
        sno = sno + 4
        lReceiveData = GetLong(recvData, sno)
        currval.StdDev = lReceiveData
        sno = sno + 4
        g_TumonData(m_ControllerNo).CH4 = currval

        'ガスチェック（0：実行なし、1:実行）
        g_TumonData(m_ControllerNo).GasCheck = recvData(sno)
        sno = sno + 1

        '現在の電流モニタ値
        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).Im = lReceiveData
        sno = sno + 4

        'コード情報
        For i = 0 To g_TumonData(m_ControllerNo).CodeLength - 1
            g_TumonData(m_ControllerNo).Code(i) = recvData(sno)
            sno = sno + 1
        Next
        'アプリケーションコード情報
        For i = 0 To g_TumonData(m_ControllerNo).WorkIdLength - 1
            g_TumonData(m_ControllerNo).WorkId(i) = recvData(sno)
            sno = sno + 1
        Next

        '現在位置座標（mm,mrad）
        For i = 0 To 5
            lReceiveData = GetLong(recvData, sno)
            ' Only these axis positions are scaled, by the same 100 or 10000 divisor as position
            ' frames; every other field is stored raw.
            g_TumonData(m_ControllerNo).Axis(i) = lReceiveData / value
            sno = sno + 4
        Next

        'シフト量計算機で計算した目標値部補正量 X,Y,Z
        For i = 0 To 2
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).WvCorrectXYZ(i) = lReceiveData
            sno = sno + 4
        Next

        '現在動作中のスピード波形データ
        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).CurrentSpeed = lReceiveData
        sno = sno + 4

        'オリジナルデータ内のX-28
        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).CurrentWvAmp = lReceiveData
        sno = sno + 4

        '目標補正率
        lReceiveData = GetLong(recvData, sno)
        g_TumonData(m_ControllerNo).CorrectionRatio = lReceiveData
        sno = sno + 4

        '各軸のトルク(%)
        For i = 0 To 14
            lReceiveData = GetLong(recvData, sno)
            g_TumonData(m_ControllerNo).Torque(i) = lReceiveData
            sno = sno + 4
        Next

        '現在動作中のラベル
        For i = 0 To g_TumonData(m_ControllerNo).LabelLength - 1
            g_TumonData(m_ControllerNo).Label(i) = recvData(sno)
            sno = sno + 1
        Next
        '現在動作中のジョブ名
        For i = 0 To g_TumonData(m_ControllerNo).JobNameLength - 1
            g_TumonData(m_ControllerNo).JobName(i) = recvData(sno)
            sno = sno + 1
        Next

        '溶接現在時間(s)
        Dim ArcTime As UInt32
        ArcTime = GetUnsignedLong(recvData, sno)
        g_TumonData(m_ControllerNo).ArcTime = ArcTime
        sno = sno + 4

        'エラー発生時のJOB番号
        jobNo = GetInteger(recvData, sno)
        g_TumonData(m_ControllerNo).ErrorJob = jobNo
        sno = sno + 2

        'エラー不都合時のSTEP番号
        jobNo = GetInteger(recvData, sno)
        g_TumonData(m_ControllerNo).ErroStep = jobNo
        sno = sno + 2

        'シフト量計算機による目標値補正情報（０：シフトなし、１：シフト中、２：補正なし、３：補正あり）
        g_TumonData(m_ControllerNo).ShiftFlag = recvData(sno)
        sno = sno + 1

        Return (True)
    End Function

    ''' <summary>
    ''' Shows the message from GetExceptionMessage in a message box.
    ''' </summary>
    Public Sub ShowExceptionMessage(ByVal methodName As String, ByVal lineNo As Integer, ByVal exMessage As String)

        Dim showMessage As String
        showMessage = GetExceptionMessage(methodName, lineNo, exMessage)
        frmMsgBox.Instance.Disp(showMessage, MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' Picks the resource text by mode and link: the monitoring failure text in Tumon mode,
    ''' otherwise a serial or a UDP position failure text. It then appends the 1-based robot number,
    ''' e.g. ' (Robot No. 1)' for controller 0.
    ''' </summary>
    Public Function GetExceptionMessage(ByVal methodName As String, ByVal lineNo As Integer, Optional exMessage As String = "") As String

        Dim msgNo As String
        If (m_RecvDataMode = RecvDataModeEnum.Tumon) Then
            msgNo = "msgArcFailGetNo"
        Else
            If (m_CommType = RobotRecvCommTypeEnum.RS232C) Then
                msgNo = "str9106"
            Else
                msgNo = "msgPosFailUDP"
            End If
        End If

        Dim showMessage As String
        showMessage = My.Resources.ResourceManager.GetString(msgNo)
        showMessage += String.Format(" (Robot No. {0})", m_ControllerNo + 1)
        Return showMessage

    End Function

    ''' <summary>
    ''' Polling entry for full decoding. With fps of zero or more, CheckFixCount decides whether to
    ''' go on; with the default -1, only a UDP receive timeout stops early. The newest complete
    ''' frame is decoded for the current mode, returning Execute or Failed; other transport statuses
    ''' come back unchanged. Timeout, None and Failed also stop and close the link through
    ''' CheckRecvStatus.
    ''' </summary>
    Public Function RecieveComm(Optional ByRef fps As Integer = -1) As CCommBase.ReceiveStatusEnum

        ' Per-instance static frame counter for this method only; RecieveOnlyComm keeps its own.
        Static fcount As Integer = 0

        If (m_Comm.IsOpen = False) Then Return (CCommBase.ReceiveStatusEnum.None)

        ' *************************************************
        ' **  指定フレーム毎以外は、常に受信データ数を返す
        ' *************************************************
        Dim recvStatus As CCommBase.ReceiveStatusEnum
        If (fps >= 0) Then
            recvStatus = CheckFixCount(fps, fcount, True, True)
            If recvStatus <> CCommBase.ReceiveStatusEnum.Complete Then
                CheckRecvStatus(recvStatus, MethodBase.GetCurrentMethod.Name, GetLineNumber)
                Return recvStatus
            End If
        Else
            ' Without a frame rate, a short buffer is not an error by itself; ReceiveData then
            ' returns Waiting.
            If (m_Comm.RecvDataLength < m_RecievSize) Then
                If (m_CommType = RobotRecvCommTypeEnum.UDP) Then
                    If m_Comm.IsRecvTimeout() Then
                        CheckRecvStatus(CCommBase.ReceiveStatusEnum.Timeout, MethodBase.GetCurrentMethod.Name, GetLineNumber)
                        Return (CCommBase.ReceiveStatusEnum.Timeout)
                    End If
                End If
            End If
        End If

        Try
            Dim RecvDataBuffer(m_RecievSize - 1) As Byte
            recvStatus = ReceiveData(RecvDataBuffer)
            CheckRecvStatus(recvStatus, MethodBase.GetCurrentMethod.Name, GetLineNumber)

            If (recvStatus <> CCommBase.ReceiveStatusEnum.Complete) Then Return recvStatus

            ' Emulator frames starting with 'A' are reshaped so the shared decoders see STX/ETB
            ' framing.
            If (m_RecievSize = mc_ACommandDataSize) Then
                If (RecvDataBuffer(0) = mc_A) Then RecvDataBuffer = ConvertACommandToPositioData(RecvDataBuffer)
            End If

            Select Case m_RecvDataMode
                Case RecvDataModeEnum.Position
                    ' In Position mode a leftover monitoring frame (first byte mc_NSRC) is ignored
                    ' as Waiting. In Tumon mode a stray position frame, recognised by STX at 0 and
                    ' ETB at 141, is ignored the same way.
                    If (RecvDataBuffer(0) = mc_NSRC) Then Return CCommBase.ReceiveStatusEnum.Waiting
                    recvStatus = If(GetPositionData(RecvDataBuffer), CCommBase.ReceiveStatusEnum.Execute, CCommBase.ReceiveStatusEnum.Failed)
                Case RecvDataModeEnum.Tumon
                    If ((RecvDataBuffer(0) = mc_STX) And (RecvDataBuffer(mc_PositionDataSize - 1) = mc_ETB)) Then Return CCommBase.ReceiveStatusEnum.Waiting
                    recvStatus = If(GetTumonData(RecvDataBuffer), CCommBase.ReceiveStatusEnum.Execute, CCommBase.ReceiveStatusEnum.Failed)
                Case Else
                    recvStatus = CCommBase.ReceiveStatusEnum.Failed
            End Select
        Catch ex As TimeoutException
            Console.WriteLine(GetExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message))
        Catch ex As Exception
            ' Any other error stops and closes the link, shows a message and sets the failure
            ' latch, so CheckRecvStatus will not announce this failure again.
            ExitComm()
            CloseComm()
            ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message)
            m_RecvFailed = True
            Return CCommBase.ReceiveStatusEnum.Failed
        End Try

        ' Only Failed, None or Timeout cause any action here; Execute and Waiting pass through
        ' unchanged.
        CheckRecvStatus(recvStatus, MethodBase.GetCurrentMethod.Name, GetLineNumber, "Invalid data found !")

        Return recvStatus
    End Function

    ''' <summary>
    ''' Byte readers over BitConverter: st is a byte offset, values use the machine's byte order
    ''' (little-endian on the usual .NET platforms), and a read running past the array end throws.
    ''' </summary>
    Private Function GetInteger(ByVal inpByte() As Byte, ByVal st As Short) As Int16
        Return (BitConverter.ToInt16(inpByte, st))
    End Function

    Private Function GetUnsignedInteger(ByVal inpByte() As Byte, ByVal st As Short) As UInt16
        Return (BitConverter.ToUInt16(inpByte, st))
    End Function

    Private Function GetLong(ByVal inpByte() As Byte, ByVal st As Short) As Integer
        Return (BitConverter.ToInt32(inpByte, st))
    End Function

    Private Function GetUnsignedLong(ByVal inpByte() As Byte, ByVal st As Short) As UInt32
        Return (BitConverter.ToUInt32(inpByte, st))
    End Function

    ''' <summary>
    ''' Sends the I/O bytes this controller should receive: 15 value bytes, each paired with a mask
    ''' byte. Skipped in remote mode, when closed, or while a send is pending. Controllers 0 and 1,
    ''' and 2 and 3, each take bytes mapped from their partner robot. Emulators get the 'B' frame;
    ''' others get 32 bytes: STX, values at 1 to 15, masks at 16 to 30, ETB at 31.
    ''' </summary>
    Public Sub SendBitComm()

        Dim hinBit(14), maskBit(14) As Byte
        If g_RegData IsNot Nothing Then
            If g_RegData.RemoteMode = "True" Then Exit Sub
        End If

        If (m_Comm.IsOpen = False) Then Exit Sub
        If (m_Comm.IsSendDataExists) Then Exit Sub

        For i As Integer = 0 To 14
            hinBit(i) = 0
            maskBit(i) = 0
        Next

        If m_ControllerNo < 2 Then
            SetIOBitR1_2(hinBit, maskBit)
        Else
            SetIOBitR3_4(hinBit, maskBit)
        End If

        If g_RegData.IsEmulator(m_ControllerNo) Then
            SendBCommand(hinBit, maskBit)
        Else
            Dim SendDataBuffer(31) As Byte

            SendDataBuffer(0) = mc_STX
            For i As Integer = 0 To 14
                SendDataBuffer(i + 1) = hinBit(i)
            Next
            For i As Integer = 0 To 14
                SendDataBuffer(i + 16) = maskBit(i)
            Next

            SendDataBuffer(31) = mc_ETB
            Try
                m_Comm.Send(SendDataBuffer)
            Catch ex As Exception
                ExitComm()
                CloseComm()
                Console.WriteLine(GetExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message))
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds the 59-byte emulator frame: 'B' at 0, Int32 54 at 1 to 4 (the count of bytes after
    ''' these five), values 5 to 19, masks 20 to 34, Int16 high-speed flag 35 to 36, route-search
    ''' flag 37, X, Y, Z reference and width as 4 bytes each at 38 to 53, error as 2 bytes at 54 to
    ''' 55, cycle-time flag 56, RAM-output request 57 and pendant flag 58.
    ''' </summary>
    Private Sub SendBCommand(ByVal hinBit() As Byte, ByVal maskBit() As Byte)

        Dim SendDataBuffer(58) As Byte
        Dim counter As Integer = 0

        Try

            SendDataBuffer(0) = mc_B
            counter += 1

            'パケット全体のデータバイト数
            Dim vBytes() As Byte
            vBytes = BitConverter.GetBytes(54).Take(4).ToArray()
            Array.Copy(vBytes, 0, SendDataBuffer, counter, vBytes.Length)
            counter += vBytes.Length

            '汎用ビット
            Array.Copy(hinBit, 0, SendDataBuffer, counter, hinBit.Length)
            counter += hinBit.Length

            'マスク処理
            Array.Copy(maskBit, 0, SendDataBuffer, counter, maskBit.Length)
            counter += maskBit.Length

            Dim sub1 As Int16 = If(g_EmulatorHiSpeed, 1, 0)
            vBytes = BitConverter.GetBytes(sub1).Take(2).ToArray()
            Array.Copy(vBytes, 0, SendDataBuffer, counter, vBytes.Length)
            counter += vBytes.Length

            '自動生成許可フラグEnum
            SendDataBuffer(counter) = g_RegRouteSearchResult(m_ControllerNo).sFlg
            counter += 1

            '基準位置X
            vBytes = BitConverter.GetBytes(g_RegRouteSearchResult(m_ControllerNo).sRefPosX).Take(4).ToArray()
            Array.Copy(vBytes, 0, SendDataBuffer, counter, vBytes.Length)
            counter += vBytes.Length

            '基準位置Y
            vBytes = BitConverter.GetBytes(g_RegRouteSearchResult(m_ControllerNo).sRefPosY).Take(4).ToArray()
            Array.Copy(vBytes, 0, SendDataBuffer, counter, vBytes.Length)
            counter += vBytes.Length

            '基準位置Z
            vBytes = BitConverter.GetBytes(g_RegRouteSearchResult(m_ControllerNo).sRefPosZ).Take(4).ToArray()
            Array.Copy(vBytes, 0, SendDataBuffer, counter, vBytes.Length)
            counter += vBytes.Length

            'ルート幅
            vBytes = BitConverter.GetBytes(g_RegRouteSearchResult(m_ControllerNo).sWidth).Take(4).ToArray()
            Array.Copy(vBytes, 0, SendDataBuffer, counter, vBytes.Length)
            counter += vBytes.Length

            'エラー定数
            vBytes = BitConverter.GetBytes(g_RegRouteSearchResult(m_ControllerNo).sErr).Take(2).ToArray()
            Array.Copy(vBytes, 0, SendDataBuffer, counter, vBytes.Length)
            counter += vBytes.Length

            'サイクルタイム演算フラグ
            SendDataBuffer(counter) = g_CycleTimeInstantCalcFlagSend(m_ControllerNo)
            counter += 1

            ' RAM-output request byte: Start sends 1, Waiting sends 2, any other status 0.
            Select Case g_EmulatorRAMout(m_ControllerNo).status
                Case EmulatorRAMOutStatus.Start
                    SendDataBuffer(counter) = 1
                Case EmulatorRAMOutStatus.Waiting
                    SendDataBuffer(counter) = 2
                Case Else
                    SendDataBuffer(counter) = 0
            End Select
            counter += 1
            SendDataBuffer(counter) = g_ShowEmulatorPendant(m_ControllerNo)
            counter += 1

            m_Comm.Send(SendDataBuffer)

        Catch ex As TimeoutException
            Console.WriteLine(GetExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message))

        Catch ex As Exception
            ExitComm()
            CloseComm()
            Console.WriteLine(GetExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' For controllers 0 and 1, c picks the other robot of the pair. For each of that robot's 15
    ''' stored output bytes, a numeric port setting at index c*15+i between 1 and 15 routes the byte
    ''' to that slot with a full 0xFF mask. For controller 0, setting 17 = '5' copies g_BitData(1,
    ''' 2) into HinBit(4). Settings outside 1 to 15 are ignored, and the caller passes zeroed
    ''' arrays.
    ''' </summary>
    Private Sub SetIOBitR1_2(ByRef HinBit() As Byte, ByRef MaskBit() As Byte)
        Dim c As Integer = 1
        If (m_ControllerNo = 1) Then c = 0

        For i As Integer = 0 To 14
            If ((g_RegData.RobotIOConnect = "True") And (g_DispRobotEnable(c) = True) And (IsNumeric(g_RegData.RobotIOConnectPort((c * 15) + i)) = True)) Then
                Dim loc As Integer = CShort(g_RegData.RobotIOConnectPort((c * 15) + i))
                If (1 <= loc And loc <= 15) Then
                    HinBit(loc - 1) = g_BitData(c, i)
                    MaskBit(loc - 1) = &HFF
                End If
            Else
                ' When mapping is off for i = 0 and frmView.Instance.IsTortoise is True, bit 2
                ' (value 4) of the first byte is set with a matching mask; a mapped slot 1 written
                ' later in the loop overwrites it.
                If i = 0 Then
                    If frmView.Instance.IsTortoise(m_ControllerNo) Then
                        HinBit(i) = 4
                        MaskBit(i) = 4
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same mapping for controllers 2 and 3 using the R3_4 settings: controller 3 reads robot 2's
    ''' bytes, controller 2 reads robot 3's, and enable and bit data are indexed at c + 2.
    ''' </summary>
    Private Sub SetIOBitR3_4(ByRef HinBit() As Byte, ByRef MaskBit() As Byte)
        Dim c As Integer = 1
        If (m_ControllerNo = 3) Then c = 0

        For i As Integer = 0 To 14
            If ((g_RegData.IOConnectR3_4 = "True") And (g_DispRobotEnable(c + 2) = True) And (IsNumeric(g_RegData.IOPortR3_4((c * 15) + i)) = True)) Then
                Dim loc As Integer = CShort(g_RegData.IOPortR3_4((c * 15) + i))
                If (1 <= loc And loc <= 15) Then
                    HinBit(loc - 1) = g_BitData(c + 2, i)
                    MaskBit(loc - 1) = &HFF
                End If
            Else
                If i = 0 Then
                    If frmView.Instance.IsTortoise(m_ControllerNo) Then
                        HinBit(i) = 4
                        MaskBit(i) = 4
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Colours the key for g_OperateMode in this controller's row on the panel; an index below zero
    ''' leaves the keys as they are.
    ''' </summary>
    Public Sub SET_operateMode()
        ' *************************
        ' **  動作モードキーの色変更  
        ' *************************
        Dim index As Short = frmPannel.Instance.GetOperationModeIndex(g_OperateMode)
        If index >= 0 Then frmPannel.Instance.SetKeyColor(m_ControllerNo, index)
    End Sub

    ''' <summary>
    ''' Returns the single byte at offset st widened to Int16, not a floating value.
    ''' </summary>
    Private Function GetSingle(ByVal inpByte() As Byte, ByVal st As Int16) As Int16
        Return (inpByte(st))
    End Function

    ''' <summary>
    ''' Spreads one byte into 8 Booleans of the array picked by type, most significant bit first:
    ''' bit b of byte number no lands at index no*8 + b + 1. For no = 2 and data = &amp;H81, entries
    ''' 24 and 17 become True and 18 to 23 False.
    ''' </summary>
    Private Sub Set_BitData(ByVal data As Byte, ByVal no As Short, ByVal type As GeneralSpecialEnum)

        Dim i As Integer, j As Integer
        Dim bit As Boolean

        For i = 0 To 7
            j = no * 8 + 8 - i
            bit = If((data And (1 << (7 - i))) = 0, False, True)
            Select Case type
                Case GeneralSpecialEnum.GeneralIn
                    m_hanyoin(j) = bit
                Case GeneralSpecialEnum.GeneralOut
                    m_hanyoout(j) = bit
                Case GeneralSpecialEnum.SpecialIn
                    m_senyoin(j) = bit
                Case GeneralSpecialEnum.SpecialOut
                    m_senyoout(j) = bit
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Variant of RecieveComm that decodes position frames with GetPositionDataOnly and, when
    ''' throttled, clears only the moving flag, never the arc flag. Its own static counter keeps its
    ''' throttle separate from RecieveComm's.
    ''' </summary>
    Public Function RecieveOnlyComm(Optional ByRef fps As Integer = -1) As CCommBase.ReceiveStatusEnum

        Static fcount As Integer
        If (m_Comm.IsOpen = False) Then Return (CCommBase.ReceiveStatusEnum.None)

        ' *************************************************
        ' **  指定フレーム毎以外は、常に受信データ数を返す
        ' *************************************************
        Dim recvStatus As CCommBase.ReceiveStatusEnum
        If (fps >= 0) Then
            recvStatus = CheckFixCount(fps, fcount, False, True)
            If recvStatus <> CCommBase.ReceiveStatusEnum.Complete Then
                CheckRecvStatus(recvStatus, MethodBase.GetCurrentMethod.Name, GetLineNumber)
                Return recvStatus
            End If
        Else
            If (m_Comm.RecvDataLength < m_RecievSize) Then
                If (m_CommType = RobotRecvCommTypeEnum.UDP) Then
                    If m_Comm.IsRecvTimeout() Then
                        CheckRecvStatus(CCommBase.ReceiveStatusEnum.Timeout, MethodBase.GetCurrentMethod.Name, GetLineNumber)
                        Return (CCommBase.ReceiveStatusEnum.Timeout)
                    End If
                End If
            End If
        End If

        Try
            ' The buffer is one byte longer than a frame, but ReceiveData swaps in an exactly
            ' sized array whenever it returns Complete, the only case decoded below.
            Dim RecvDataBuffer(m_RecievSize) As Byte
            recvStatus = ReceiveData(RecvDataBuffer)
            CheckRecvStatus(recvStatus, MethodBase.GetCurrentMethod.Name, GetLineNumber)
            If (recvStatus <> CCommBase.ReceiveStatusEnum.Complete) Then Return recvStatus

            If (m_RecievSize = mc_ACommandDataSize) Then
                If (RecvDataBuffer(0) = mc_A) Then RecvDataBuffer = ConvertACommandToPositioData(RecvDataBuffer)
            End If

            Select Case m_RecvDataMode
                Case RecvDataModeEnum.Position
                    If (RecvDataBuffer(0) = mc_NSRC) Then Return CCommBase.ReceiveStatusEnum.Waiting
                    recvStatus = If(GetPositionDataOnly(RecvDataBuffer), CCommBase.ReceiveStatusEnum.Execute, CCommBase.ReceiveStatusEnum.Failed)
                Case RecvDataModeEnum.Tumon
                    If ((RecvDataBuffer(0) = mc_STX) And (RecvDataBuffer(mc_PositionDataSize - 1) = mc_ETB)) Then Return CCommBase.ReceiveStatusEnum.Waiting
                    recvStatus = If(GetTumonData(RecvDataBuffer), CCommBase.ReceiveStatusEnum.Execute, CCommBase.ReceiveStatusEnum.Failed)
                Case Else
                    recvStatus = CCommBase.ReceiveStatusEnum.Failed
            End Select
        Catch ex As TimeoutException
            Console.WriteLine(GetExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message))
        Catch ex As Exception
            ExitComm()
            CloseComm()
            ShowExceptionMessage(MethodBase.GetCurrentMethod.Name, GetLineNumber, ex.Message)
            m_RecvFailed = True
            Return CCommBase.ReceiveStatusEnum.Failed
        End Try

        CheckRecvStatus(recvStatus, MethodBase.GetCurrentMethod.Name, GetLineNumber, "Invalid data found !")

        Return recvStatus
    End Function

    ''' <summary>
    ''' Central reaction to a receive status. Timeout, None and Failed stop and close the link every
    ''' time, but the message appears only if the matching latch (m_RecvTimeout or m_RecvFailed) was
    ''' clear, and then the latch is set. A second timeout therefore shows nothing until StartComm
    ''' clears the latch. Complete, Waiting and any other status do nothing.
    ''' </summary>
    Private Sub CheckRecvStatus(ByVal status As CCommBase.ReceiveStatusEnum, ByVal funcName As String, ByVal lineNo As Integer, Optional submessage As String = "")

        Dim exitFlag As Boolean = False
        Dim errMessage As String = ""

        Select Case status
            Case CCommBase.ReceiveStatusEnum.Complete
            Case CCommBase.ReceiveStatusEnum.Timeout
                exitFlag = True
                If (m_RecvTimeout = False) Then
                    m_RecvTimeout = True
                    errMessage = "Receive Timeout"
                End If
            Case CCommBase.ReceiveStatusEnum.None, CCommBase.ReceiveStatusEnum.Failed
                exitFlag = True
                If (m_RecvFailed = False) Then
                    m_RecvFailed = True
                    errMessage = "Receive "
                    errMessage += status.ToString()
                    If (submessage <> "") Then errMessage += String.Format(" ({0})", submessage)
                End If
            Case CCommBase.ReceiveStatusEnum.Waiting
        End Select

        If (exitFlag = True) Then
            ExitComm()
            CloseComm()
        End If
        If (errMessage <> "") Then ShowExceptionMessage(funcName, lineNo, errMessage)

    End Sub

    ''' <summary>
    ''' Reshapes an 'A' emulator frame into STX/ETB layout: the 'A' byte and the four bytes after it
    ''' collapse into one STX, and the payload from byte 5 moves to byte 1 (373 bytes, ending at
    ''' 373). Bytes 374 to 376 stay zero and ETB goes at 377. The offsets in GetPositionData and
    ''' GetACommandData refer to this shifted layout.
    ''' </summary>
    Private Function ConvertACommandToPositioData(ByVal recvData() As Byte) As Byte()

        Dim RecvDataBuffer(mc_ACommandDataSize - 1) As Byte
        RecvDataBuffer(0) = mc_STX
        Array.Copy(recvData, 5, RecvDataBuffer, 1, mc_ACommandDataSize - 5)
        RecvDataBuffer(m_RecievSize - 1) = mc_ETB

        Return (RecvDataBuffer)
    End Function
End Class
