' Talks to one robot controller over TCP. It opens and watches the connection, reads soft limits,
' joint angles and external-axis values into the shared global position tables, and reads tool
' data into m_ToolData. It also solves a Cartesian request into joint angles with a search over
' external-axis and wrist offsets, writes poses back, and moves job files to and from the
' controller. Two exchange styles are used: command transactions that send ENQ, a command byte and
' CR, then trade fixed 262-byte frames and close with END or QIT; and text exchanges whose frames
' end in CR plus ETX or ETB and a two-byte additive checksum, acknowledged with ACK0 and ACK1 in
' turn. ChkState drives the lifecycle: OpenComm connects and sets m_CT to 1, and the next ChkState
' runs StartComm, which sets m_bOpen so the send and receive helpers act. Option Compare Text
' makes every string equality here case-insensitive, including the "True" registry flags, reply
' codes and echoed file names.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Imports devDept.Eyeshot
Imports devDept.Geometry

''' <summary>
''' One instance serves one controller; m_ControllerNo picks the row of every global table this
''' class reads or writes.
''' </summary>
Friend Class CCommRemote

    ''' <summary>
    ''' Control bytes of the wire protocol. Several later literals are these same values written as
    ''' numbers: 1 is mc_SOH, 2 is mc_STX, 3 is mc_ETX, 4 is mc_EOT, 5 is mc_ENQ, 6 is mc_ACK and 50
    ''' is mc_ACK01.
    ''' </summary>
    Private Const mc_SOH As Integer = &H1S
    Private Const mc_STX As Integer = &H2S
    Private Const mc_ETX As Integer = &H3S
    Private Const mc_EOT As Integer = &H4S
    Private Const mc_ENQ As Integer = &H5S
    Private Const mc_ACK As Integer = &H6S
    Private Const mc_CR As Integer = &HDS
    ''' <summary>
    ''' mc_DLE equals 16 and is also passed to Convert.ToInt16 as the radix, so
    ''' Convert.ToInt16("200", mc_DLE) parses hexadecimal and yields 512.
    ''' </summary>
    Private Const mc_DLE As Integer = &H10S
    Private Const mc_NAK As Integer = &H15S
    Private Const mc_ETB As Integer = &H17S
    Private Const mc_ACK0 As Integer = &H30S '0: StationNo.
    Private Const mc_ACK1 As Integer = &H31S '1: StationNo.
    Private Const mc_ACK01 As Integer = &H32S '2: StationNo.(when receive data from host computer)
    ''' <summary>
    ''' Command bytes sent through sendCmd. mc_MRC (77) is also used by the frame builders as the
    ''' byte index 77, not as a command.
    ''' </summary>
    Private Const mc_SRC As Integer = &H74S 't
    Private Const mc_RWC As Integer = &H4CS 'L
    Private Const mc_MRC As Integer = &H4DS 'M
    Private Const mc_MKC As Integer = &H6CS 'l
    Private Const mc_MTC As Integer = &H6BS 'k
    Private Const mc_MUC As Integer = &H6AS 'j
    Private Const mc_MGC As Integer = &H6DS 'm
    Private Const mc_RSC As Integer = &H6ES 'n
    Private Const mc_EMC As Integer = &H6FS 'o
    Private Const mc_OPC As Integer = &H71S 'q
    Private Const mc_STC As Integer = &H70S 'p
    Private Const mc_URC As Integer = &H72S 'r
    Private Const mc_QIT As Integer = &H51S 'Q
    Private Const mc_END As Integer = &H5AS 'Z
    Private Const mc_CCJ As Integer = &H45S '"E" change current job
    Private Const mc_CCS As Integer = &H46S '"F" change current step
    ''' <summary>
    ''' Serves as seconds in every Timer-based wait loop and as the number of 100 ms polls in
    ''' Chk_Connect.
    ''' </summary>
    Private Const mc_Timeout As Short = 5

    ''' <summary>
    ''' Values 0 to 7 are the same numbers SendMode switches on; recieveRSTATS only ever assigns
    ''' EmergencyRelease or Teaching.
    ''' </summary>
    Public Enum RobotModeEnum As Integer
        EmargencyStop = 0
        EmergencyRelease = 1
        Teaching = 2
        TestRun = 3
        Working = 4
        Origin = 5
        MoveStart = 6
        MoveStop = 7
    End Enum

    Private m_Time As Integer
    ''' <summary>
    ''' Gate checked first by every send and receive helper. Only StartComm sets it, so after
    ''' OpenComm the socket exists but no traffic flows until StartComm runs.
    ''' </summary>
    Private m_bOpen As Boolean
    ''' <summary>
    ''' Both are created by OpenComm. CloseComm closes both and clears m_tcp, and ChkState reads
    ''' m_tcp Is Nothing as a lost connection.
    ''' </summary>
    Private m_ns As NetworkStream
    Private m_tcp As TcpClient
    Private m_CtrlRobotGroup As Short
    Private m_CtrlStatGroup As Short
    ''' <summary>
    ''' Bytes 3 and 4 of the last 262-byte reply read by recievCtr. Every 262-byte frame builder
    ''' echoes them at the same positions, so a request carries the values from the previous
    ''' transaction's reply.
    ''' </summary>
    Private m_System(1) As Byte
    ''' <summary>
    ''' Filled by recievMon74Tool with lengths as raw/100/1000 and angles as raw/100. SendMyPosition
    ''' compares them with the kinematic object's tool.
    ''' </summary>
    Private Structure ToolData
        Dim ToolNo As Short
        Dim tx, ty, tz As Single
        Dim ta, tb, tc As Single
    End Structure
    Private m_ToolData As ToolData

    ''' <summary>
    ''' Fixed-point pose in the controller's frame format. rbt(0..2) are Cartesian values times
    ''' 100000, rbt(3..5) the a, b, c angles times 100, rbt(6..8) the three external robot axes
    ''' times 100, and ext(0..5) the positioner axes times 100. VBFixedArray(8) means nine elements,
    ''' indices 0 to 8.
    ''' </summary>
    Private Structure Positi
        Dim ctrl As Short
        Dim sp As Byte
        <VBFixedArray(8)> Dim rbt() As Integer
        <VBFixedArray(5)> Dim ang() As Single
        <VBFixedArray(2)> Dim bas() As Single
        <VBFixedArray(5)> Dim ext() As Integer

        ''' <summary>
        ''' Structure arrays stay Nothing until ReDim, so each instance needs this before rbt or ext
        ''' is indexed; the constructor calls it.
        ''' </summary>
        Public Sub Initialize()

            ReDim rbt(8)
            ReDim ang(5)
            ReDim bas(2)
            ReDim ext(5)
        End Sub
    End Structure
    ''' <summary>
    ''' m_SrcPositi holds the pose last built by GetRobotPosition and is where SendPosition starts.
    ''' m_dstPositi is the pose that SendPosition or SendMyPosition builds and sendReg serializes.
    ''' </summary>
    Private m_SrcPositi As New Positi
    Private m_dstPositi As New Positi

    ''' <summary>
    ''' Joint snapshot for the single undo level: jnt mirrors g_RobotPosition indices 0 to 8, and
    ''' ext mirrors the positioner axes.
    ''' </summary>
    Private Structure Jointi
        <VBFixedArray(8)> Dim jnt() As Single
        <VBFixedArray(5)> Dim ext() As Single
        Public Sub Initialize()
            ReDim jnt(8)
            ReDim ext(5)
        End Sub
    End Structure
    ''' <summary>
    ''' Set by SaveUndoPosition and cleared by UndoPosition, so each save allows one undo.
    ''' </summary>
    Private m_bUndoPos As Boolean
    Private m_UndoRobot As Short
    Private m_UndoJointi As New Jointi
    Private m_UndoRobotGroup As Short
    Private m_UndoStatGroup As Short
    ''' <summary>
    ''' Selects ChkState's action. 0 watches for a missing connection and 1 starts a session;
    ''' OpenComm sets 1, while CloseComm and ChkState put it back to 0.
    ''' </summary>
    Private m_CT As Short
    ''' <summary>
    ''' m_ControllerNo indexes the global robot tables. While m_bDisconnect is set, OpenComm,
    ''' StartComm and ChkState do nothing.
    ''' </summary>
    Private m_ControllerNo As Short, m_bDisconnect As Boolean
    ''' <summary>
    ''' Limits OpenComm's connection error message to one showing; nothing in this class clears it
    ''' again.
    ''' </summary>
    Private m_bWinsockErr As Boolean = False

    ''' <summary>
    ''' Allocates the arrays of the three position structures; without this, the first indexed
    ''' access would fail on a Nothing array.
    ''' </summary>
    Public Sub New()
        m_SrcPositi.Initialize()
        m_dstPositi.Initialize()
        m_UndoJointi.Initialize()
    End Sub

    ''' <summary>
    ''' Binds the instance to a controller index and resets m_CT, so the next ChkState only checks
    ''' the connection.
    ''' </summary>
    Public Sub initRemote(ByVal iNum As Short)
        m_CT = 0
        m_ControllerNo = iNum
    End Sub

    Public Property bDisconnect() As Boolean
        Get
            Return m_bDisconnect
        End Get
        Set(ByVal Value As Boolean)
            m_bDisconnect = Value
        End Set
    End Property

    Public ReadOnly Property bOpen() As Boolean
        Get
            Return m_bOpen
        End Get
    End Property

    Public ReadOnly Property bUndoPos() As Boolean
        Get
            Return m_bUndoPos
        End Get
    End Property

    ''' <summary>
    ''' Probes the address with Chk_Connect first, so an unreachable controller costs about half a
    ''' second instead of a blocking TcpClient connect. It then opens the real connection and sets
    ''' m_CT to 1, so the following ChkState runs StartComm. m_bOpen stays False here.
    ''' </summary>
    Public Sub OpenComm()

        If frmControl.Instance.m_bPrev Then Exit Sub
        If m_bDisconnect Then Exit Sub
        ' Cleared before any attempt so that a failed open leaves every helper inert.
        m_bOpen = False

        ' The connect flag for controller n sits at registry index 1 + 2n; for example, controller
        ' 1 uses index 3.
        If g_RegData.RobotConnect(CShort(1 + m_ControllerNo * 2)) = "True" Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' A failure shows at most one message, because m_bWinsockErr stays set afterwards.
            If Not Chk_Connect(g_RegData.RobotIPAddr(m_ControllerNo), g_RegData.RobotPort(m_ControllerNo)) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                If Not m_bWinsockErr Then
                    frmMsgBox.Instance.Disp(My.Resources.str4 & CStr(m_ControllerNo + 1) & " : " & My.Resources.str9432, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, My.Resources.str9432, False)
                    m_bWinsockErr = True

                End If
                Exit Sub

            End If
            Try

                m_tcp = New TcpClient(g_RegData.RobotIPAddr(m_ControllerNo), g_RegData.RobotPort(m_ControllerNo))
                m_ns = m_tcp.GetStream()

                ' Zero disables the timeouts. The receive helpers only call Read after Available
                ' reports enough data, so their reads do not wait here.
                m_tcp.ReceiveTimeout = 0
                m_tcp.SendTimeout = 0

                ' Defers StartComm to the next ChkState instead of starting traffic inside this
                ' call.
                SetCheckType(1)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Catch e As Exception
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                If Not m_bWinsockErr Then
                    frmMsgBox.Instance.Disp(My.Resources.str4 & CStr(m_ControllerNo + 1) & " : " & e.Message, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, My.Resources.str9432, False)
                    m_bWinsockErr = True

                End If

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Non-blocking reachability probe. Connect on a non-blocking socket raises an exception that
    ''' is swallowed, then the loop polls writability in 100 ms steps for at most mc_Timeout rounds
    ''' (about 0.5 s) and pumps UI messages between polls. A non-numeric port returns False before
    ''' any socket is made.
    ''' </summary>
    Private Function Chk_Connect(ByVal IpAddr As String, ByVal Port As String) As Boolean

        Dim ip As IPAddress
        Dim port_no As Integer
        Dim sock As Socket = Nothing
        Dim ep As IPEndPoint
        Dim cnt As Integer = 0
        Dim sts As Boolean

        ' IpAddr must be a numeric address string; Parse throws on anything else.
        ip = IPAddress.Parse(IpAddr)

        If Integer.TryParse(Port, port_no) = False Then
            Return False
        End If

        sts = True

        Try
            sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ep = New IPEndPoint(ip, port_no)
            sock.Blocking = False

            Try
                sock.Connect(ep)
            Catch ex As Exception

            End Try

            Do
                ' 100000 microseconds is 100 ms.
                sock.Poll(100000, SelectMode.SelectWrite)
                System.Windows.Forms.Application.DoEvents()
                cnt += 1
            Loop While sock.Connected = False And cnt < mc_Timeout

            If sock.Connected = False Then sts = False
        Catch e As Exception
            sts = False
        End Try

        If sts = True Then
            If sock.Connected = True Then
                ' The probe socket only tests reachability; it is shut down and closed, and
                ' OpenComm connects again with TcpClient.
                sock.Shutdown(SocketShutdown.Both)
            End If

        End If
        If sock IsNot Nothing Then sock.Close()

        Chk_Connect = sts

    End Function

    ''' <summary>
    ''' Drops the gate first so no helper touches the stream while it closes, and resets m_CT to 0
    ''' so ChkState can reconnect later. When m_tcp is already Nothing it returns at once, so
    ''' repeated calls do nothing.
    ''' </summary>
    Public Sub CloseComm()
        m_bOpen = False
        If m_tcp Is Nothing Then Exit Sub
        m_ns.Close()
        m_tcp.Close()
        m_tcp = Nothing

        SetCheckType(0)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the gate before reading, because GetSoftLimit and RefreshPosition return False while
    ''' m_bOpen is False. Both reads run even when the first fails, and one message covers either
    ''' failure.
    ''' </summary>
    Public Sub StartComm()
        Dim bErr As Boolean

        If m_bDisconnect Then Exit Sub
        bErr = False
        m_bOpen = True

        If Not GetSoftLimit() Then bErr = True
        If Not RefreshPosition() Then bErr = True
        If bErr Then
            frmMsgBox.Instance.Disp(My.Resources.str9103, MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground, "StartComm", False)
        End If

    End Sub

    ''' <summary>
    ''' Runs two MRC transactions in this order. Each sends the command, expects ACK, sends the
    ''' start/end number frame, expects ACK, sends ACK, and reads the reply header with recievCtr,
    ''' which refreshes m_System. It then sends ACK, reads the data frame, sends ACK and expects
    ''' END. The first range feeds recievMDLimit and the second recievMDSlfChk. A failed send leaves
    ''' at once; a failed receive jumps to QIT. Returns True only when both transactions complete.
    ''' </summary>
    Public Function GetSoftLimit() As Boolean
        Dim iSts As Byte
        If Not m_bOpen Then Exit Function

        Try

            iSts = mc_MRC
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT

            If Not sendMDataCtr(351, 380) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievCtr() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievMDLimit() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_END
            If Not recievSts(iSts) Then GoTo QIT

            iSts = mc_MRC
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT

            If Not sendMDataCtr(411, 416) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievCtr() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievMDSlfChk() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_END
            If Not recievSts(iSts) Then GoTo QIT

            GetSoftLimit = True

            Exit Try

' Abort path shared by receive failures; it sends the quit command and leaves the function result
' False.
QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)

        Catch e As Exception
            frmMsgBox.Instance.Disp(e.Message, MsgBoxStyle.Exclamation, "GetSoftLimit", False)

        End Try

    End Function

    ''' <summary>
    ''' With bGet and an open link, it first refreshes joint angles 0 to 5 in g_RobotPosition
    ''' through monitor 4; otherwise it uses the angles already stored. It then loads those angles
    ''' into the kinematic object, calls Cptob, and stores the resulting X to c, sp, external axes
    ''' and positioner axes in m_SrcPositi as fixed point.
    ''' </summary>
    Public Function GetRobotPosition(ByRef bGet As Boolean) As Boolean
        Dim k As Short
        Dim iSts As Byte
        Dim iCtrl As Short

        Try

            If bGet And m_bOpen Then

                iSts = mc_SRC
                If Not sendCmd(iSts) Then Exit Try
                iSts = mc_ACK
                If Not recievSts(iSts) Then GoTo QIT

                If Not sendMonCtr(4) Then Exit Try
                iSts = mc_ACK
                If Not recievSts(iSts) Then GoTo QIT
                iSts = mc_ACK
                If Not sendCmd(iSts) Then Exit Try
                If Not recievCtr() Then GoTo QIT
                iSts = mc_ACK
                If Not sendCmd(iSts) Then Exit Try
                If Not recievMon4Angle() Then GoTo QIT
                iSts = mc_ACK
                If Not sendCmd(iSts) Then Exit Try
                iSts = mc_END
                If Not recievSts(iSts) Then GoTo QIT

            End If

            ' Without a kinematic object the result is False and m_SrcPositi is untouched, though
            ' angles fetched above are already in g_RobotPosition.
            If g_RobotKinematic(m_ControllerNo, 1) Is Nothing Then Exit Try

            With g_RobotKinematic(m_ControllerNo, 1)
                For k = 0 To 5
                    .angle(k) = g_RobotPosition(m_ControllerNo, k)
                Next
                .Cptob()

                ' The control word always has 0x200, plus 0x100, 0x80 and 0x40 when external axes
                ' 6, 7 and 8 exist. With all three it is 0x3C0, that is 960.
                iCtrl = Convert.ToInt16("200", mc_DLE)

                If g_RobotAttribute(m_ControllerNo, 6).existAxis Then iCtrl = iCtrl Or Convert.ToInt16("100", mc_DLE)
                If g_RobotAttribute(m_ControllerNo, 7).existAxis Then iCtrl = iCtrl Or Convert.ToInt16("80", mc_DLE)
                If g_RobotAttribute(m_ControllerNo, 8).existAxis Then iCtrl = iCtrl Or Convert.ToInt16("40", mc_DLE)
                m_SrcPositi.ctrl = iCtrl

                m_SrcPositi.sp = .sp
                ' Cartesian values are scaled by 1000 and then 100, so X = 0.25 becomes 25000.
                ' Assigning to Integer rounds the product.
                m_SrcPositi.rbt(0) = .X * 1000S * 100
                m_SrcPositi.rbt(1) = .Y * 1000S * 100
                m_SrcPositi.rbt(2) = .z * 1000S * 100
                ' Angles keep two decimals: a = -12.345 gives -1234.5, which rounds to -1234.
                m_SrcPositi.rbt(3) = .a * 100
                m_SrcPositi.rbt(4) = .b * 100
                m_SrcPositi.rbt(5) = .c * 100

                ' g_RobotPosition indices 6 to 8 hold the external robot axes, which are stored
                ' times 100.
                For k = 6 To 8
                    m_SrcPositi.rbt(k) = g_RobotPosition(m_ControllerNo, k) * 100S
                Next
                For k = 0 To 5
                    m_SrcPositi.ext(k) = g_PositionerPosition(m_ControllerNo, k) * 100S
                Next
            End With

            GetRobotPosition = True

            Exit Try

QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)

        Catch e As Exception
            frmMsgBox.Instance.Disp(e.Message, MsgBoxStyle.Exclamation, "GetRobotPosition", False)

        End Try

    End Function


    ''' <summary>
    ''' Runs two SRC monitor transactions in a fixed order. Monitor 2 updates the external axes and
    ''' positioner values, then monitor 4 updates the six joint angles, both straight into the
    ''' global tables. If the first fails, the second is not tried.
    ''' </summary>
    Public Function RefreshPosition() As Boolean
        Dim iSts As Byte

        If Not m_bOpen Then Exit Function

        Try

            iSts = mc_SRC
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT

            If Not sendMonCtr(2) Then Exit Try 'Read back之位置為扣除Offset後之位置
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievCtr() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievMon2Ext() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_END
            If Not recievSts(iSts) Then GoTo QIT

            iSts = mc_SRC
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT

            If Not sendMonCtr(4) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievCtr() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievMon4Angle() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_END
            If Not recievSts(iSts) Then GoTo QIT

            RefreshPosition = True

            Exit Try
QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)

        Catch e As Exception
            frmMsgBox.Instance.Disp(e.Message, MsgBoxStyle.Exclamation, "RefreshPosition", False)

        End Try

    End Function

    ''' <summary>
    ''' Same monitor transaction shape with monitor number &amp;H4A. recievMon74Tool stores the
    ''' answer in m_ToolData for SendMyPosition.
    ''' </summary>
    Public Function GetToolData() As Boolean
        Dim iSts As Byte

        If Not m_bOpen Then Exit Function

        Try

            iSts = mc_SRC
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT

            If Not sendMonCtr(&H4AS) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievCtr() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            If Not recievMon74Tool() Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_END
            If Not recievSts(iSts) Then GoTo QIT

            GetToolData = True

            Exit Try

QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)

        Catch e As Exception
            frmMsgBox.Instance.Disp(e.Message, MsgBoxStyle.Exclamation, "GetToolData", False)

        End Try

    End Function

    ''' <summary>
    ''' Writes the kinematic object's current Cartesian pose to the controller as a position
    ''' register. It does nothing in remote mode or while the gate is closed. The pose is not
    ''' recomputed here: X to c and sp are sent as the kinematic object holds them.
    ''' </summary>
    Public Function SendMyPosition() As Boolean
        Dim iSts As Byte
        Dim k As Short, iCtrl As Short


        If g_RegData.RemoteMode = "True" Then Exit Function
        If Not m_bOpen Then Exit Function


        If g_RobotKinematic(m_ControllerNo, 1) Is Nothing Then Exit Function
        Try

            With g_RobotKinematic(m_ControllerNo, 1)

                If g_bCheckTool(m_ControllerNo) Then
                    g_bCheckTool(m_ControllerNo) = False
                    ' Exit Function inside the Try returns False and skips the send entirely when
                    ' the tool read fails.
                    If Not GetToolData() Then Exit Function
                    'check tool data
                    If Not g_bTandem(m_ControllerNo) And g_TorchNo(m_ControllerNo) = 0 Then
                        With g_RobotKinematic(m_ControllerNo, 1)
                            ' The check runs only when the setup is not tandem and the torch
                            ' number is 0. Positions may differ by up to 0.0000873 before counting
                            ' as a mismatch, while angles must match exactly. A mismatch only
                            ' shows a warning, and the pose is still sent.
                            If Math.Abs(m_ToolData.tx - .toolx) > 0.0000873 Or _
                                Math.Abs(m_ToolData.ty - .tooly) > 0.0000873 Or _
                                Math.Abs(m_ToolData.tz - .toolz) > 0.0000873 Or _
                                m_ToolData.ta <> .toola Or _
                                m_ToolData.tb <> .toolb Or _
                                m_ToolData.tc <> .toolc Then

                                If Not g_bCheckTool(m_ControllerNo) Then
                                    frmMsgBox.Instance.Disp("R" & (m_ControllerNo + 1).ToString & ":" & My.Resources.str9105, MsgBoxStyle.Exclamation, "", False)
                                End If

                            End If
                        End With
                    End If
                End If

                ' Same control word as in GetRobotPosition.
                iCtrl = Convert.ToInt16("200", mc_DLE)
                If g_RobotAttribute(m_ControllerNo, 6).existAxis Then iCtrl = iCtrl Or Convert.ToInt16("100", mc_DLE)
                If g_RobotAttribute(m_ControllerNo, 7).existAxis Then iCtrl = iCtrl Or Convert.ToInt16("80", mc_DLE)
                If g_RobotAttribute(m_ControllerNo, 8).existAxis Then iCtrl = iCtrl Or Convert.ToInt16("40", mc_DLE)
                m_dstPositi.ctrl = iCtrl

                m_dstPositi.sp = .sp
                m_dstPositi.rbt(0) = .X * 1000S * 100
                m_dstPositi.rbt(1) = .Y * 1000S * 100
                m_dstPositi.rbt(2) = .z * 1000S * 100
                m_dstPositi.rbt(3) = .a * 100
                m_dstPositi.rbt(4) = .b * 100
                m_dstPositi.rbt(5) = .c * 100

                For k = 6 To 8
                    m_dstPositi.rbt(k) = g_RobotPosition(m_ControllerNo, k) * 100S
                Next
                For k = 0 To 5
                    m_dstPositi.ext(k) = g_PositionerPosition(m_ControllerNo, k) * 100S
                Next

                ' Convert.ToInt16("9000", 16) gives -28672, so this Or sets bits 15 and 12 of the
                ' control word on top of the axis bits.
                m_dstPositi.ctrl = m_dstPositi.ctrl Or Convert.ToInt16("9000", mc_DLE)

                ' Register write sequence: RWC, ACK, the register header for register 254, ACK,
                ' the pose frame from sendReg, ACK, then END sent and END expected.
                iSts = mc_RWC
                If Not sendCmd(iSts) Then Exit Try
                iSts = mc_ACK
                If Not recievSts(iSts) Then GoTo QIT
                If Not sendRegCtr(254) Then Exit Try '254為世界座標系
                iSts = mc_ACK
                If Not recievSts(iSts) Then GoTo QIT
                If Not sendReg() Then Exit Try
                iSts = mc_ACK
                If Not recievSts(iSts) Then GoTo QIT
                iSts = mc_END
                If Not sendCmd(iSts) Then Exit Try
                iSts = mc_END
                If Not recievSts(iSts) Then GoTo QIT

            End With

            SendMyPosition = True

            Exit Try

QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)

        Catch e As Exception
            frmMsgBox.Instance.Disp(e.Message, MsgBoxStyle.Exclamation, "SendMyPosition", False)

        End Try

    End Function


    ''' <summary>
    ''' Solves a motion request into joint angles for this controller. It starts from m_SrcPositi,
    ''' so GetRobotPosition must have run first. The request chosen by mode becomes a fixed-point
    ''' Cartesian offset vact; part of it may go to external axes 6 to 8, and then a search looks
    ''' for a combination the kinematic object can solve. With bCheck it only tests reachability;
    ''' otherwise the found angles and axis values go to g_RobotPosition. Returns whether a solution
    ''' was found.
    ''' </summary>
    Public Function SendPosition(ByRef bCheck As Boolean, ByRef bExt As Boolean, ByRef mode As Short, ByRef vMov As Vector3D, ByRef eul() As Single, ByRef vNml As Vector3D) As Boolean
        Dim k As Short
        Dim vact As Vector3D
        Dim vInc As Vector3D
        Dim vLop As Vector3D
        Dim idmax As Vector3D
        Dim dv As Vector3D
        Dim sNeg As Short, sNegLop As Short
        Dim sEx1 As Short, sEx1Lop As Short
        Dim sEx2 As Short, sEx2Lop As Short
        Dim sP As Short, sPLop As Short
        Dim x, xlimit As Single
        Dim bCut As Boolean
        Dim lEx2 As Single
        Dim b() As Single

        '-------------------------
        Dim tmpV As Vector3D, tmpV2 As Vector3D
        Dim bDeg As Boolean
        Dim it As Single

        ReDim b(5)
        If g_RobotKinematic(m_ControllerNo, 1) Is Nothing Then Exit Function

        vact = New Vector3D
        idmax = New Vector3D
        vLop = New Vector3D
        dv = New Vector3D
        vInc = New Vector3D
        vact.Zero()
        idmax.Zero()
        vLop.Zero()
        dv.Zero()
        vInc.Zero()

        ' Working copy: the search edits m_dstPositi and never m_SrcPositi, so repeated calls
        ' start from the same pose.
        m_dstPositi.ctrl = m_SrcPositi.ctrl
        m_dstPositi.sp = m_SrcPositi.sp
        For k = 0 To 8
            m_dstPositi.rbt(k) = m_SrcPositi.rbt(k)
        Next
        For k = 0 To 5
            m_dstPositi.ext(k) = m_SrcPositi.ext(k)
        Next
        ' Seeds the kinematic solver with the current joint angles before any Cbtop call.
        For k = 0 To 5
            g_RobotKinematic(m_ControllerNo, 1).angle(k) = g_RobotPosition(m_ControllerNo, k)
        Next

        ' When axis 8's direction has a negative Z, bDeg is true. Axis 8 travel then counts
        ' against Z instead of with it throughout the search.
        bDeg = g_RobotAttribute(g_CommRobot, 8).vec.Z < 0
        ' The target is converted to fixed point and made relative. For example, vMov.X = 1.2
        ' gives 120000; with rbt(0) = 100000 and rbt(6) = 5000, the X offset is 15000. Axis 8 is
        ' left out of the Z offset when bDeg.
        tmpV = New Vector3D(vMov.X, vMov.Y, vMov.Z)
        tmpV = tmpV * 1000 * 100
        tmpV.X = tmpV.X - (m_SrcPositi.rbt(0) + m_SrcPositi.rbt(6))
        tmpV.Y = tmpV.Y - (m_SrcPositi.rbt(1) + m_SrcPositi.rbt(7))
        If Not bDeg Then
            tmpV.Z = tmpV.Z - (m_SrcPositi.rbt(2) + m_SrcPositi.rbt(8))
        Else
            tmpV.Z = tmpV.Z - (m_SrcPositi.rbt(2))
        End If
        ' The normal vector gets the same scaling and serves as the offset for modes 12, 13 and
        ' 15.
        tmpV2 = New Vector3D(vNml.X, vNml.Y, vNml.Z)
        tmpV2 = tmpV2 * 1000 * 100

        ' Mode effects: 0 and 31 move to vMov and keep orientation; 1 also takes a, b, c from eul;
        ' 11 only sets orientation; 12 and 15 move along vNml and 13 against it; 21 toggles bit 1
        ' of sp; 22 shifts joint 5 by 360. Any other mode leaves vact zero.
        Select Case mode
            Case 0, 31
                vact = tmpV

            Case 1
                vact = tmpV
                For k = 0 To 2
                    ' eul angles take the same two-decimal form, so 90.5 becomes 9050.
                    m_dstPositi.rbt(3 + k) = CInt(eul(k) * 100)
                Next

            Case 11 '絕對定位
                For k = 0 To 2
                    m_dstPositi.rbt(3 + k) = CInt(eul(k) * 100)
                Next

            Case 12
                vact = New Vector3D(tmpV2.X, tmpV2.Y, tmpV2.Z)

            Case 13
                vact = tmpV2 * -1

            Case 15
                vact = New Vector3D(tmpV2.X, tmpV2.Y, tmpV2.Z)

            Case 21
                m_dstPositi.sp = m_dstPositi.sp Xor 2

            Case 22
                With g_RobotKinematic(m_ControllerNo, 1)
                    ' Chooses whichever of angle + 360 and angle - 360 lies closer to zero: 100
                    ' becomes -260, and -100 becomes 260.
                    it = .angle(5) + 360
                    If Math.Abs(it - 720) < Math.Abs(it) Then
                        it = it - 720
                    End If
                    .angle(5) = it
                End With
        End Select

        ' Axis 6 takes over the X offset only when the caller allows it, the registry enables it,
        ' the control word holds the axis, and the axis exists and moves along X. The start guess
        ' idmax.X is the whole X offset clipped to the soft limits. For example, rbt(6) = 0, max
        ' 30 and an X offset of 5000 give idmax.X = 3000. dv.X = 50000 opens a search of ±50000
        ' around that guess.
        If bExt And g_RegData.RemoteExt(0) = "True" And (m_dstPositi.ctrl And Convert.ToInt16("100", mc_DLE)) <> 0 And g_RobotAttribute(m_ControllerNo, 6).existAxis And g_RobotAttribute(m_ControllerNo, 6).vec.X <> 0 Then
            With g_RobotAttribute(m_ControllerNo, 6)
                idmax.X = vact.X
                If .limitCheck Then
                    If m_dstPositi.rbt(6) + idmax.X < (.min * 100) Then idmax.X = (.min * 100) - m_dstPositi.rbt(6)
                    If m_dstPositi.rbt(6) + idmax.X > (.max * 100) Then idmax.X = (.max * 100) - m_dstPositi.rbt(6)
                End If
            End With
            dv.X = 50000
        End If
        If bExt And g_RegData.RemoteExt(1) = "True" And (m_dstPositi.ctrl And Convert.ToInt16("80", mc_DLE)) <> 0 And g_RobotAttribute(m_ControllerNo, 7).existAxis And g_RobotAttribute(m_ControllerNo, 7).vec.Y <> 0 Then
            With g_RobotAttribute(m_ControllerNo, 7)
                idmax.Y = vact.Y
                If .limitCheck Then
                    If m_dstPositi.rbt(7) + idmax.Y < (.min * 100) Then idmax.Y = (.min * 100) - m_dstPositi.rbt(7)
                    If m_dstPositi.rbt(7) + idmax.Y > (.max * 100) Then idmax.Y = (.max * 100) - m_dstPositi.rbt(7)
                End If
            End With
            dv.Y = 50000
        End If
        ' With bDeg the axis position falls as idmax.Z grows, so the limit tests use rbt(8) -
        ' idmax.Z.
        If bExt And g_RegData.RemoteExt(2) = "True" And (m_dstPositi.ctrl And Convert.ToInt16("40", mc_DLE)) <> 0 And g_RobotAttribute(m_ControllerNo, 8).existAxis And g_RobotAttribute(m_ControllerNo, 8).vec.Z <> 0 Then
            With g_RobotAttribute(m_ControllerNo, 8)
                idmax.Z = vact.Z
                If .limitCheck Then
                    If bDeg Then
                        If m_dstPositi.rbt(8) - idmax.Z < (.min * 100) Then idmax.Z = m_dstPositi.rbt(8) - (.min * 100)
                        If m_dstPositi.rbt(8) - idmax.Z > (.max * 100) Then idmax.Z = m_dstPositi.rbt(8) - (.max * 100)

                    Else
                        If m_dstPositi.rbt(8) + idmax.Z < (.min * 100) Then idmax.Z = (.min * 100) - m_dstPositi.rbt(8)
                        If m_dstPositi.rbt(8) + idmax.Z > (.max * 100) Then idmax.Z = (.max * 100) - m_dstPositi.rbt(8)
                    End If
                End If
            End With
            dv.Z = 50000
        End If
        ' Nested search, outermost first: axis 6 offset, axis 7, axis 8, then the c-angle offset.
        ' Each level steps by 5000 (500 for c) and tries minus before plus, with 0 tried once. So
        ' axis 6 runs idmax.X, idmax.X - 5000, idmax.X + 5000, idmax.X - 10000 and on to ±50000.
        ' The first solvable combination wins, which favours the smallest axis 6 deviation, then
        ' axis 7, axis 8 and c.
        For vLop.X = 0 To dv.X Step 5000
            If vLop.X = 0 Then sNeg = 0 Else sNeg = 1
            For sNegLop = -1 To sNeg Step 2
                vInc.X = sNegLop * vLop.X + idmax.X
                ' Candidates outside the soft limits are skipped; a missing axis or a disabled
                ' limit check accepts any value. And binds tighter than Or here.
                If Not g_RobotAttribute(m_ControllerNo, 6).existAxis Or Not g_RobotAttribute(m_ControllerNo, 6).limitCheck Or m_dstPositi.rbt(6) + vInc.X >= (g_RobotAttribute(m_ControllerNo, 6).min * 100) And m_dstPositi.rbt(6) + vInc.X <= (g_RobotAttribute(m_ControllerNo, 6).max * 100) Then
                    For vLop.Y = 0 To dv.Y Step 5000
                        If vLop.Y = 0 Then sEx1 = 0 Else sEx1 = 1
                        For sEx1Lop = -1 To sEx1 Step 2
                            vInc.Y = sEx1Lop * vLop.Y + idmax.Y
                            If Not g_RobotAttribute(m_ControllerNo, 7).existAxis Or Not g_RobotAttribute(m_ControllerNo, 7).limitCheck Or m_dstPositi.rbt(7) + vInc.Y >= (g_RobotAttribute(m_ControllerNo, 7).min * 100) And m_dstPositi.rbt(7) + vInc.Y <= (g_RobotAttribute(m_ControllerNo, 7).max * 100) Then
                                For vLop.Z = 0 To dv.Z Step 5000
                                    If vLop.Z = 0 Then sEx2 = 0 Else sEx2 = 1
                                    For sEx2Lop = -1 To sEx2 Step 2
                                        If Not bDeg Then
                                            vInc.Z = sEx2Lop * vLop.Z + idmax.Z
                                        Else
                                            vInc.Z = sEx2Lop * vLop.Z - idmax.Z
                                        End If
                                        If bDeg Then
                                            lEx2 = m_dstPositi.rbt(8) - vInc.Z
                                        Else
                                            lEx2 = m_dstPositi.rbt(8) + vInc.Z
                                        End If
                                        ' When the candidate axis 8 value lEx2 is within limits,
                                        ' tmpV2 is reused for the part of vact the external axes
                                        ' do not cover, which the robot itself must travel.
                                        If Not g_RobotAttribute(m_ControllerNo, 8).existAxis Or Not g_RobotAttribute(m_ControllerNo, 8).limitCheck Or lEx2 >= (g_RobotAttribute(m_ControllerNo, 8).min * 100) And lEx2 <= (g_RobotAttribute(m_ControllerNo, 8).max * 100) Then
                                            '---------------------------------------------------
                                            tmpV2.X = vact.X - vInc.X
                                            tmpV2.Y = vact.Y - vInc.Y
                                            If Not bDeg Then
                                                tmpV2.Z = vact.Z - vInc.Z
                                            Else
                                                tmpV2.Z = vact.Z + vInc.Z
                                            End If

                                            With g_RobotKinematic(m_ControllerNo, 1)

                                                ' The c-angle search reaches ±4500, that is ±45.00
                                                ' in two-decimal form. It runs only when registry
                                                ' flag 3 is on, the setup is not tandem, and the
                                                ' call is not a mode 0 move with external axes;
                                                ' otherwise only offset 0 is tried.
                                                If g_RegData.RemoteExt(3) = "True" And Not g_bTandem(m_ControllerNo) And Not (mode = 0 And bExt) Then xlimit = 4500 Else xlimit = 0
                                                For x = 0 To xlimit Step 500
                                                    If x = 0 Then sP = 0 Else sP = 1
                                                    For sPLop = -1 To sP Step 2

                                                        .sp = m_dstPositi.sp
                                                        ' The candidate pose goes back to the kinematic
                                                        ' object's scale as rbt plus the remainder, divided
                                                        ' by 100000.
                                                        .X = CSng(m_dstPositi.rbt(0) + tmpV2.X) / 1000 / 100
                                                        .Y = CSng(m_dstPositi.rbt(1) + tmpV2.Y) / 1000 / 100
                                                        .z = CSng(m_dstPositi.rbt(2) + tmpV2.Z) / 1000 / 100
                                                        .a = m_dstPositi.rbt(3) / 100.0F
                                                        .b = m_dstPositi.rbt(4) / 100.0F
                                                        .c = (m_dstPositi.rbt(5) + sPLop * x) / 100
                                                        ' A candidate is accepted when Cbtop succeeds and
                                                        ' joint 4 is more than 5 away from zero in either
                                                        ' direction. The offsets are then committed to
                                                        ' m_dstPositi, and the joint angles are copied to b
                                                        ' before anything else changes them.
                                                        If .Cbtop And (Math.Abs(.angle(4)) > 5) Then
                                                            bCut = True

                                                            m_dstPositi.sp = .sp
                                                            m_dstPositi.rbt(0) = m_dstPositi.rbt(0) + tmpV2.X
                                                            m_dstPositi.rbt(1) = m_dstPositi.rbt(1) + tmpV2.Y
                                                            m_dstPositi.rbt(2) = m_dstPositi.rbt(2) + tmpV2.Z
                                                            m_dstPositi.rbt(6) = m_dstPositi.rbt(6) + vInc.X
                                                            m_dstPositi.rbt(7) = m_dstPositi.rbt(7) + vInc.Y
                                                            If bDeg Then
                                                                m_dstPositi.rbt(8) = m_dstPositi.rbt(8) - vInc.Z
                                                            Else
                                                                m_dstPositi.rbt(8) = m_dstPositi.rbt(8) + vInc.Z
                                                            End If
                                                            m_dstPositi.rbt(5) = m_dstPositi.rbt(5) + sPLop * x

                                                            For k = 0 To 5
                                                                b(k) = .angle(k)
                                                            Next

                                                            ' Each level leaves its loop once bCut is set,
                                                            ' unwinding the whole search.
                                                            Exit For
                                                        End If

                                                    Next

                                                    If bCut Then Exit For

                                                Next

                                            End With

                                        End If
                                        If bCut Then Exit For
                                    Next
                                    If bCut Then Exit For
                                Next
                            End If
                            If bCut Then Exit For
                        Next
                        If bCut Then Exit For
                    Next
                End If
                If bCut Then Exit For
            Next
            If bCut Then Exit For
        Next

        ' In check mode, or when nothing was found, the global tables stay as they were.
        If bCut And Not bCheck Then
            For k = 0 To 5
                g_RobotPosition(m_ControllerNo, k) = b(k)
            Next
            For k = 0 To 2
                ' External axes come back from fixed point, so 3000 becomes 30.
                g_RobotPosition(m_ControllerNo, k + 6) = m_dstPositi.rbt(k + 6) / 100
            Next
            For k = 0 To 5
                ' The positioner values return unchanged from m_SrcPositi, because the search
                ' never edits ext.
                g_PositionerPosition(m_ControllerNo, k) = m_dstPositi.ext(k) / 100
            Next
        End If

        SendPosition = bCut

    End Function


    ''' <summary>
    ''' Takes a one-level snapshot of this controller's joints 0 to 8 and positioner axes, together
    ''' with the controller index that UndoPosition restores into. A later save overwrites it.
    ''' </summary>
    Public Sub SaveUndoPosition()
        Dim k As Short
        m_bUndoPos = True
        m_UndoRobot = m_ControllerNo
        m_UndoRobotGroup = g_RobotGroup
        m_UndoStatGroup = g_StatGroup

        For k = 0 To 8
            m_UndoJointi.jnt(k) = g_RobotPosition(m_ControllerNo, k)
        Next
        For k = 0 To 5
            m_UndoJointi.ext(k) = g_PositionerPosition(m_ControllerNo, k)
        Next
    End Sub

    ''' <summary>
    ''' Restores the snapshot once and clears it; returns False when there is nothing to restore.
    ''' Only the global tables change, and nothing is sent to the controller.
    ''' </summary>
    Public Function UndoPosition() As Boolean
        Dim k As Short
        If Not m_bUndoPos Then Exit Function

        For k = 0 To 8
            g_RobotPosition(m_UndoRobot, k) = m_UndoJointi.jnt(k)
        Next
        For k = 0 To 5
            g_PositionerPosition(m_UndoRobot, k) = m_UndoJointi.ext(k)
        Next
        m_bUndoPos = False
        UndoPosition = True

    End Function


    ''' <summary>
    ''' Text exchange after a 1 s pause: ENQ, expect ACK0, send the query frame, expect ACK1, send
    ''' EOT. The controller then sends ENQ, gets ACK0, returns its answer frame, gets ACK1 and ends
    ''' with a bare EOT. Each sendCmd call wraps its byte as ENQ, byte, CR, while recieveSts expects
    ''' bare bytes. Any failed step skips to QIT with the result False.
    ''' </summary>
    Public Function GetRobotBase(ByRef toolno As Short, ByRef Rconf As Byte, ByRef rPos() As Single, ByRef bpos() As Single) As Boolean
        Dim iSts As Byte

        If Not m_bOpen Then Exit Function

        Try
            waitTime()

            '---------------------------------------------------------
            iSts = 5
            If Not sendCmd(iSts) Then GoTo QIT
            iSts = mc_ACK0

            If Not recieveSts(iSts) Then GoTo QIT
            If Not sendRPOSC() Then GoTo QIT
            iSts = mc_ACK1
            If Not recieveSts(iSts) Then GoTo QIT

            iSts = 4
            If Not sendCmd(iSts) Then GoTo QIT
            iSts = 5
            If Not recieveSts(iSts) Then GoTo QIT
            iSts = mc_ACK0
            If Not sendCmd(iSts) Then GoTo QIT

            ' Parsing happens inside recieveRPOSC, so on a False result the arguments may already
            ' be partly filled. rPos needs six elements and bpos three.
            If Not recieveRPOSC(toolno, Rconf, rPos, bpos) Then GoTo QIT

            iSts = mc_ACK1
            If Not sendCmd(iSts) Then GoTo QIT
            iSts = 4
            If Not recieveSts(iSts) Then GoTo QIT
            GetRobotBase = True


QIT:
            SetTime()

        Catch e As Exception
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & e.Message, MsgBoxStyle.Exclamation)
        End Try

        If Err.Number Then
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & Err.Description, MsgBoxStyle.Exclamation)
            Call Err.Clear()
        End If

    End Function

    ''' <summary>
    ''' Maps mode 0 to 7 onto one command byte each; any other value leaves iSts 0 and sends that.
    ''' After the command's ACK it sends ACK and reads the closing END without checking it.
    ''' </summary>
    Public Function SendMode(ByRef mode As Short) As Boolean
        Dim iSts As Byte

        If Not m_bOpen Then Exit Function

        Try
            Select Case mode
                Case 0
                    iSts = mc_EMC
                Case 1
                    iSts = mc_RSC
                Case 2
                    iSts = mc_MKC
                Case 3
                    iSts = mc_MTC
                Case 4
                    iSts = mc_MUC
                Case 5
                    iSts = mc_MGC
                Case 6
                    iSts = mc_OPC
                Case 7
                    iSts = mc_STC
            End Select
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)
            SendMode = True

            Exit Try

QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)

        Catch e As Exception
            frmMsgBox.Instance.Disp(e.Message, MsgBoxStyle.Exclamation, "SendMode", False)

        End Try

    End Function

    ''' <summary>
    ''' Builds a fixed request frame and appends the checksum: the sum of every byte after the
    ''' first, written as four hex digits with the low byte first. For a sum of 0x3A7 the string is
    ''' "03A7", and the trailer bytes are A7 then 03. Sums above 0xFFFF keep only their low 16 bits.
    ''' </summary>
    Private Function sendRPOSC() As Boolean
        Dim k As Short
        Dim sAry As Object
        Dim lAry As Short
        Dim sdata() As Byte
        Dim sum As Integer
        Dim hsum As String

        If Not m_bOpen Then Exit Function


        sAry = New Object() {1, mc_ACK0, mc_ACK1, 44, mc_ACK0, mc_ACK0, mc_ACK0, 2, 82, 80, 79, 83, 67, 32, mc_ACK1, 44, mc_ACK1, mc_CR, 3}

        lAry = UBound(sAry)

        ReDim sdata(lAry + 2)
        sum = 0
        For k = 0 To lAry

            sdata(k) = sAry(k)

            If k > 0 Then
                sum = sum + sdata(k)
            End If

        Next
        hsum = Strings.Right("0000" & Hex(sum), 4)
        sdata(lAry + 1) = CByte("&H" & Strings.Right(hsum, 2))
        sdata(lAry + 2) = CByte("&H" & Strings.Left(hsum, 2))

        sendRPOSC = sendByteData(sdata)

    End Function

    ''' <summary>
    ''' Reads the fixed 8-byte header, then reads bytes until CR, ETX and two checksum bytes have
    ''' arrived, and verifies the checksum. It then splits the text between header and CR at commas
    ''' and needs exactly 14 fields. Fields 0 to 5 fill rPos, 6 gives Rconf, 7 gives toolno, and 8
    ''' to 10 fill bpos.
    ''' </summary>
    Private Function recieveRPOSC(ByRef toolno As Short, ByRef Rconf As Byte, ByRef rPos() As Single, ByRef bpos() As Single) As Boolean
        Dim l As Short
        Dim k As Short
        Dim sdata() As Byte
        Dim d As Byte
        Dim bFail As Boolean
        Dim sAry As Object
        Dim sum As Integer
        Dim hsum As String
        Dim istr As Object

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, 57, mc_ACK0, 44, mc_ACK0, mc_ACK0, mc_ACK1, 2}
        l = 0

        For k = 0 To UBound(sAry)
            If recieveByte(d) = False Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1

            ' Header byte 6 must be ACK1. A mismatch is only recorded, so the rest of the frame is
            ' still read off the socket before the method returns False.
            If k = 6 Then
                If d <> mc_ACK1 Then
                    bFail = True
                Else
                    bFail = False
                End If
            Else
                If d <> sAry(k) Then Exit Function
            End If

        Next

        ' Reads until the fourth-last byte is CR and the third-last is ETX, so the two checksum
        ' bytes are already in the buffer.
        Do
            If recieveByte(d) = False Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
        Loop Until sdata(l - 4) = mc_CR And sdata(l - 3) = mc_ETX


        sum = 0
        ' The checksum covers index 1 through ETX at l - 3; the trailer at l - 2 and l - 1 holds
        ' the low byte, then the high byte.
        For k = 1 To l - 3
            sum = sum + sdata(k)
        Next
        hsum = Strings.Right("0000" & Hex(sum), 4)
        If CByte("&H" & Strings.Right(hsum, 2)) <> sdata(l - 2) Or CByte("&H" & Strings.Left(hsum, 2)) <> sdata(l - 1) Then bFail = True
        If bFail Then Exit Function

        hsum = ""

        k = UBound(sAry) + 1
        ' The text starts right after the 8-byte header and runs up to CR.
        Do Until sdata(k) = mc_CR
            hsum = hsum & Chr(sdata(k))
            k = k + 1
        Loop

        istr = Split(hsum, ",")

        ' UBound 13 means exactly 14 fields.
        If UBound(istr) <> 13 Then Exit Function

        For k = 0 To 5
            If Not IsNumeric(istr(k + 2)) Then Exit Function

            rPos(k) = CSng(istr(k))

        Next

        If Not IsNumeric(istr(6)) Then Exit Function
        Rconf = CByte(istr(6))

        If Not IsNumeric(istr(7)) Then Exit Function

        toolno = CShort(istr(7))


        For k = 0 To 2
            If Not IsNumeric(istr(k + 8)) Then Exit Function

            bpos(k) = CSng(istr(k + 8))

        Next

        recieveRPOSC = True

    End Function

    ''' <summary>
    ''' Reads and checks the frame the same way as recieveRPOSC, then reads the first field, up to a
    ''' comma (44) or CR, as a number. Bit 32 gives EmergencyRelease, otherwise bit 64 gives
    ''' Teaching; with neither, mode keeps the caller's value. A non-numeric field returns False.
    ''' </summary>
    Private Function recieveRSTATS(ByRef mode As Short) As Boolean
        Dim l As Short
        Dim k As Short
        Dim sdata() As Byte
        Dim d As Byte
        Dim bFail As Boolean
        Dim sAry As Object
        Dim sum As Integer
        Dim hsum As String

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, 57, mc_ACK0, 44, mc_ACK0, mc_ACK0, mc_ACK1, 2}
        l = 0

        For k = 0 To UBound(sAry)
            If recieveByte(d) = False Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1

            If k = 6 Then
                If d <> mc_ACK1 Then
                    bFail = True
                Else
                    bFail = False
                End If
            Else
                If d <> sAry(k) Then Exit Function
            End If

        Next

        Do
            If recieveByte(d) = False Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
        Loop Until sdata(l - 4) = mc_CR And sdata(l - 3) = mc_ETX


        sum = 0
        For k = 1 To l - 3
            sum = sum + sdata(k)
        Next
        hsum = Strings.Right("0000" & Hex(sum), 4)
        If CByte("&H" & Strings.Right(hsum, 2)) <> sdata(l - 2) Or CByte("&H" & Strings.Left(hsum, 2)) <> sdata(l - 1) Then bFail = True
        If bFail Then Exit Function

        hsum = ""

        k = UBound(sAry) + 1
        Do Until sdata(k) = 44 Or sdata(k) = mc_CR
            hsum = hsum & Chr(sdata(k))
            k = k + 1
        Loop
        If IsNumeric(hsum) Then
            k = hsum
            If (k And 32) Then
                mode = CShort(CCommRemote.RobotModeEnum.EmergencyRelease)
            ElseIf (k And 64) Then
                mode = CShort(CCommRemote.RobotModeEnum.Teaching)
            End If

            recieveRSTATS = True

        Else
            recieveRSTATS = False
        End If

    End Function


    ''' <summary>
    ''' Reply frame whose header must match all eight bytes. On a valid checksum, imsg gets the text
    ''' between header and CR, such as the four-character codes DeleteJob and LoadJob test.
    ''' </summary>
    Private Function recieveOK(ByRef imsg As String) As Boolean
        Dim sAry As Object
        Dim k As Short
        Dim sdata() As Byte
        Dim l As Short
        Dim d As Byte
        Dim sum As Integer
        Dim hsum As String

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, 57, mc_ACK0, 44, mc_ACK0, mc_ACK0, mc_ACK0, 2}
        l = 0

        For k = 0 To UBound(sAry)
            If Not recieveByte(d) Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
            If d <> sAry(k) Then Exit Function
        Next

        Do
            If Not recieveByte(d) Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
        Loop Until sdata(l - 4) = mc_CR And sdata(l - 3) = mc_ETX

        sum = 0
        For k = 1 To l - 3
            sum = sum + sdata(k)
        Next
        hsum = Strings.Right("0000" & Hex(sum), 4)
        If CByte("&H" & Strings.Right(hsum, 2)) <> sdata(l - 2) Or CByte("&H" & Strings.Left(hsum, 2)) <> sdata(l - 1) Then Exit Function

        For k = 0 To UBound(sAry)
            If sdata(k) <> sAry(k) Then Exit Function
        Next

        imsg = ""
        ' l - 5 is the last text byte, since CR, ETX and two checksum bytes follow it.
        For k = UBound(sAry) + 1 To l - 5
            imsg = imsg & Chr(sdata(k))
        Next

        recieveOK = True

    End Function

    ''' <summary>
    ''' Same construction and checksum as sendRPOSC, with another request body.
    ''' </summary>
    Private Function sendRJDIR() As Boolean
        Dim k As Short
        Dim sAry As Object
        Dim lAry As Short
        Dim sdata() As Byte
        Dim sum As Integer
        Dim hsum As String

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, mc_ACK0, mc_ACK1, 44, mc_ACK0, mc_ACK0, mc_ACK0, 2, 82, 74, 68, 73, 82, 32, 42, mc_CR, 3}
        lAry = UBound(sAry)

        ReDim sdata(lAry + 2)
        sum = 0
        For k = 0 To lAry

            sdata(k) = sAry(k)

            If k > 0 Then
                sum = sum + sdata(k)
            End If

        Next
        hsum = Strings.Right("0000" & Hex(sum), 4)
        sdata(lAry + 1) = CByte("&H" & Strings.Right(hsum, 2))
        sdata(lAry + 2) = CByte("&H" & Strings.Left(hsum, 2))

        sendByteData(sdata)
        sendRJDIR = True

    End Function

    ''' <summary>
    ''' Reads a list that may span several blocks. Each block ends with ETB, or with CR and ETX,
    ''' followed by two checksum bytes covering index 1 through the terminator. Names are split at
    ''' comma or CR, empty pieces dropped, and appended to vJobs, which is created with the first
    ''' name. Blocks are acknowledged with ACK1, ACK0, ACK1 and so on, and the loop ends after the
    ''' block ending in ETX. A checksum failure returns False without acknowledging.
    ''' </summary>
    Private Function recieveRJDIR(ByRef vJobs) As Boolean
        Dim k As Short, kk As Short, k1 As Short
        Dim b() As Byte
        Dim sAry As Object
        Dim l As Integer
        Dim d As Byte
        Dim iSts As Byte
        Dim hsum As String
        Dim s As String = ""
        Dim bFir As Boolean
        Dim bACK As Boolean

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, 57, mc_ACK0, 44, mc_ACK0, mc_ACK0, mc_ACK1, 2}
        k = 0

        For k1 = 0 To UBound(sAry)
            If Not recieveByte(d) Then Exit Function
            ReDim Preserve b(k)
            b(k) = d
            k = k + 1
            If d <> sAry(k1) Then Exit Function
        Next

        bFir = True
        Do
            Do
                If Not recieveByte(d) Then Exit Function

                ReDim Preserve b(k)
                b(k) = d

                If k > 2 Then
                    ' With b(k) the newest byte, b(k-2) is the terminator and b(k-1), b(k) are the
                    ' checksum.
                    If b(k - 2) = mc_ETB Or b(k - 3) = mc_CR And b(k - 2) = mc_ETX Then Exit Do
                End If
                k = k + 1
            Loop

            'receive complete check sum
            l = 0
            For k1 = 1 To k - 2
                l = l + b(k1)
            Next

            hsum = Strings.Right("0000" & Hex(l), 4)
            If CByte("&H" & Strings.Right(hsum, 2)) <> b(k - 1) Or CByte("&H" & Strings.Left(hsum, 2)) <> b(k) Then GoTo QIT

            If bFir Then
                kk = UBound(sAry) + 1
            Else
                kk = 1
            End If
            For k1 = kk To k - 3
                If b(k1) = 44 Or b(k1) = mc_CR Then

                    ' s is not cleared between blocks, so a name split across a block boundary is
                    ' joined with its continuation.
                    If s <> "" Then
                        s = s.ToString
                        If IsNothing(vJobs) Then
                            vJobs = New Object() {s}
                        Else
                            ReDim Preserve vJobs(UBound(vJobs) + 1)
                            vJobs(UBound(vJobs)) = s
                        End If
                    End If
                    s = ""
                Else
                    s = s & Chr(b(k1))
                End If
            Next

            If bACK Then
                iSts = mc_ACK0
                If Not sendCmd(iSts) Then Exit Function
            Else
                iSts = mc_ACK1
                If Not sendCmd(iSts) Then Exit Function
            End If
            bACK = Not bACK

            ' The next block overwrites b from index 0, and its lead byte is skipped, which is why
            ' kk becomes 1.
            If b(k - 2) = mc_ETX Then Exit Do

            'in case over 256 bytes
            k = 0
            bFir = False

        Loop

        recieveRJDIR = True

QIT:
    End Function


    ''' <summary>
    ''' Frame layout: the fixed header and request text, then the job name as one byte per
    ''' character, CR, ETX, and the checksum over index 1 to ETX. k1 tracks the last filled index.
    ''' It is 14 after the fixed part, so a 5-character name fills 15 to 19, CR and ETX sit at 20
    ''' and 21, and the checksum at 22 and 23.
    ''' </summary>
    Private Function sendDELETE(ByRef sJob As String) As Boolean
        Dim k As Short
        Dim sAry As Object
        Dim lAry As Short
        Dim sdata() As Byte
        Dim sum As Integer
        Dim hsum As String
        Dim k1 As Short
        Dim sJobLen As Short
        Dim itmp As String

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, mc_ACK0, mc_ACK1, 44, mc_ACK0, mc_ACK0, mc_ACK0, 2, 68, mc_CCJ, mc_RWC, mc_CCJ, 84, mc_CCJ, 32}
        k1 = 0
        lAry = UBound(sAry)
        ReDim sdata(lAry)

        For k = 0 To lAry

            sdata(k) = sAry(k)

        Next

        k1 = k1 + lAry

        itmp = sJob.ToString()
        sJobLen = Len(itmp)
        ReDim Preserve sdata(k1 + sJobLen)
        For k = 1 To sJobLen
            ' Asc of Mid gives the code of the k-th character, so each character becomes one byte.
            sdata(k1 + k) = Asc(Mid(itmp, k))
        Next

        k1 = k1 + sJobLen

        sAry = New Object() {mc_CR, 3}
        lAry = UBound(sAry) + 1
        ReDim Preserve sdata(k1 + lAry + 2)
        For k = 1 To lAry
            sdata(k1 + k) = sAry(k - 1)
        Next
        k1 = k1 + lAry

        sum = 0
        For k = 1 To k1
            sum = sum + sdata(k)
        Next

        hsum = Strings.Right("0000" & Hex(sum), 4)
        sdata(k1 + 1) = CByte("&H" & Strings.Right(hsum, 2))
        sdata(k1 + 2) = CByte("&H" & Strings.Left(hsum, 2))

        sendByteData(sdata)
        sendDELETE = True

    End Function

    ''' <summary>
    ''' Builds a file-name frame the same way as sendDELETE. bLoad picks both the header variant and
    ''' the terminator: ETB when the file contents follow in more blocks from sendFile, ETX when the
    ''' name is sent alone for a save.
    ''' </summary>
    Private Function sendFileName(ByRef bLoad As Boolean, ByRef sFile As String) As Boolean
        Dim k As Short
        Dim sAry As Object
        Dim lAry As Short
        Dim sdata() As Byte
        Dim sum As Integer
        Dim hsum As String
        Dim k1 As Short
        Dim sFileLen As Short
        Dim itmp As String

        If Not m_bOpen Then Exit Function

        If bLoad Then
            sAry = New Object() {1, mc_ACK0, mc_ACK01, 44, mc_ACK0, mc_ACK0, mc_ACK1, 2}
        Else
            sAry = New Object() {1, mc_ACK0, mc_ACK01, 44, mc_ACK0, 53, mc_ACK1, 2}
        End If
        k1 = 0
        lAry = UBound(sAry)
        ReDim sdata(lAry + 2)

        For k = 0 To lAry
            sdata(k) = sAry(k)
        Next

        k1 = k1 + lAry

        itmp = sFile
        sFileLen = Len(itmp)
        ReDim Preserve sdata(k1 + sFileLen)
        For k = 1 To sFileLen
            sdata(k1 + k) = Asc(Mid(itmp, k))
        Next

        k1 = k1 + sFileLen
        If bLoad Then

            sAry = New Object() {mc_CR, mc_ETB}
        Else

            sAry = New Object() {mc_CR, 3}
        End If
        lAry = UBound(sAry) + 1
        ReDim Preserve sdata(k1 + lAry + 2)
        For k = 1 To lAry
            sdata(k1 + k) = sAry(k - 1)
        Next
        k1 = k1 + lAry

        sum = 0
        For k = 1 To k1
            sum = sum + sdata(k)
        Next

        hsum = Strings.Right("0000" & Hex(sum), 4)
        sdata(k1 + 1) = CByte("&H" & Strings.Right(hsum, 2))
        sdata(k1 + 2) = CByte("&H" & Strings.Left(hsum, 2))

        sendByteData(sdata)
        sendFileName = True

    End Function

    ''' <summary>
    ''' Accepts either of two headers. With the first, the frame runs to ETB, and True requires the
    ''' echoed name to equal sFile. With the second, the frame runs to ETX; the method acknowledges
    ''' with ACK1, waits for EOT and returns False, which SaveJob answers with a message.
    ''' </summary>
    Private Function recieveFileName(ByRef sFile As String) As Boolean
        Dim sAry As Object
        Dim sAry2 As Object
        Dim bSts(1) As Boolean
        Dim k As Short
        Dim sdata() As Byte
        Dim l As Short
        Dim d As Byte
        Dim sum As Integer
        Dim hsum As String
        Dim itmp As String

        If Not m_bOpen Then Exit Function

        ReDim sdata(0)
        sAry = New Object() {1, mc_ACK0, mc_ACK01, 44, mc_ACK0, mc_ACK0, mc_ACK1, 2}
        sAry2 = New Object() {1, 57, mc_ACK0, 44, mc_ACK0, mc_ACK0, mc_ACK0, 2}
        l = 0

        For k = 0 To UBound(sAry)
            If Not recieveByte(d) Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
        Next

        ' k past UBound after this loop means every header byte matched.
        For k = 0 To UBound(sAry)
            If sdata(k) <> sAry(k) Then Exit For
        Next
        If k > UBound(sAry) Then
            bSts(0) = True
        Else
            For k = 0 To UBound(sAry2)
                If sdata(k) <> sAry2(k) Then Exit For
            Next
            If k > UBound(sAry2) Then bSts(1) = True Else Exit Function
        End If

        Do

            If Not recieveByte(d) Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
            If bSts(0) Then
                If sdata(l - 3) = mc_ETB Then Exit Do
            Else
                If sdata(l - 3) = mc_ETX Then Exit Do
            End If
        Loop

        'receive complete check sum
        sum = 0
        For k = 1 To l - 3
            sum = sum + sdata(k)
        Next
        hsum = Strings.Right("0000" & Hex(sum), 4)
        If CByte("&H" & Strings.Right(hsum, 2)) <> sdata(l - 2) Or CByte("&H" & Strings.Left(hsum, 2)) <> sdata(l - 1) Then Exit Function

        If bSts(0) Then

            itmp = ""
            For k = UBound(sAry) + 1 To l - 5
                itmp = itmp & Chr(sdata(k))
            Next
            itmp = itmp.ToString
            If itmp = sFile Then
                recieveFileName = True
            End If
        Else 'ACK
            d = mc_ACK1
            If Not sendCmd(d) Then Exit Function
            d = 4
            If Not recieveSts(d) Then Exit Function
        End If

    End Function

    ''' <summary>
    ''' Same name-frame layout as sendFileName, with its own header and always terminated by CR and
    ''' ETX.
    ''' </summary>
    Private Function sendSaveToolData(ByRef sFile As String) As Boolean
        Dim k As Short
        Dim sAry As Object
        Dim lAry As Short
        Dim sdata() As Byte
        Dim sum As Integer
        Dim hsum As String
        Dim k1 As Short
        Dim sFileLen As Short
        Dim itmp As String

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, mc_ACK0, mc_ACK01, 44, 51, mc_ACK0, mc_ACK0, 2}
        k1 = 0
        lAry = UBound(sAry)
        ReDim sdata(lAry + 2)

        For k = 0 To lAry
            sdata(k) = sAry(k)
        Next
        k1 = k1 + lAry

        itmp = sFile.ToString
        sFileLen = Len(itmp)
        ReDim Preserve sdata(k1 + sFileLen)
        For k = 1 To sFileLen
            sdata(k1 + k) = Asc(Mid(itmp, k))
        Next
        k1 = k1 + sFileLen

        sAry = New Object() {mc_CR, 3}

        lAry = UBound(sAry) + 1
        ReDim Preserve sdata(k1 + lAry + 2)
        For k = 1 To lAry
            sdata(k1 + k) = sAry(k - 1)
        Next
        k1 = k1 + lAry

        sum = 0
        For k = 1 To k1
            sum = sum + sdata(k)
        Next

        hsum = Strings.Right("0000" & Hex(sum), 4)
        sdata(k1 + 1) = CByte("&H" & Strings.Right(hsum, 2))
        sdata(k1 + 2) = CByte("&H" & Strings.Left(hsum, 2))

        sendByteData(sdata)
        sendSaveToolData = True

    End Function

    ''' <summary>
    ''' The header must match exactly and the frame runs to ETB. True requires the echoed name to
    ''' equal sFile, ignoring case.
    ''' </summary>
    Private Function recieveSaveToolData(ByRef sFile As String) As Boolean
        Dim sAry As Object
        Dim k As Short
        Dim sdata() As Byte
        Dim l As Short
        Dim d As Byte
        Dim sum As Integer
        Dim hsum As String
        Dim itmp As String

        If Not m_bOpen Then Exit Function

        sAry = New Object() {1, mc_ACK0, mc_ACK01, 44, mc_ACK01, mc_ACK0, mc_ACK0, 2}
        l = 0

        For k = 0 To UBound(sAry)
            If Not recieveByte(d) Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
            If d <> sAry(k) Then Exit Function
        Next

        Do

            If Not recieveByte(d) Then Exit Function
            ReDim Preserve sdata(l)
            sdata(l) = d
            l = l + 1
        Loop Until sdata(l - 3) = mc_ETB

        'receive complete check sum
        sum = 0
        For k = 1 To l - 3
            sum = sum + sdata(k)
        Next
        hsum = Strings.Right("0000" & Hex(sum), 4)
        If CByte("&H" & Strings.Right(hsum, 2)) <> sdata(l - 2) Or CByte("&H" & Strings.Left(hsum, 2)) <> sdata(l - 1) Then Exit Function

        itmp = ""
        For k = UBound(sAry) + 1 To l - 5
            itmp = itmp & Chr(sdata(k))
        Next
        itmp = itmp.ToString
        If itmp = sFile Then
            recieveSaveToolData = True
        End If

    End Function

    ''' <summary>
    ''' Sends the file at sPath in blocks. Each block is STX, up to 256 file bytes, then ETB (or ETX
    ''' for the block that reaches end of file), then the checksum over index 1 through the
    ''' terminator. After each block it waits for ACK followed by ACK0 or ACK1; 50 selects that
    ''' mc_ACK01 case in recieveSts. A 600-byte file goes out as blocks of 256, 256 and 88 bytes. An
    ''' empty file sends nothing and returns True.
    ''' </summary>
    Private Function sendFile(ByRef sPath As String) As Boolean
        Dim k As Integer
        Dim iSts As Byte

        Dim tcnt As Boolean
        Dim cfil As Short
        Dim hsum As String
        Dim dataCnt As Integer
        Dim sum As Integer
        Dim sdata() As Byte
        Dim s As String

        cfil = FreeFile()

        FileOpen(cfil, sPath, OpenMode.Binary, OpenAccess.Read)

        s = ""

        Try
        While Loc(cfil) < LOF(cfil)

            dataCnt = 0
            ReDim sdata(dataCnt)
            sdata(dataCnt) = mc_STX

            While Loc(cfil) < LOF(cfil)
                dataCnt = dataCnt + 1
                ReDim Preserve sdata(dataCnt)
                FileGet(cfil, sdata(dataCnt))
                ' dataCnt counts from index 1, so the block holds 256 bytes when this test first
                ' passes.
                If dataCnt > 255 Then Exit While
            End While

            If Loc(cfil) < LOF(cfil) Then
                tcnt = False
            Else
                tcnt = True
            End If


            ' Makes room for the terminator and the two checksum bytes.
            ReDim Preserve sdata(dataCnt + 3)
            dataCnt = dataCnt + 1
            If tcnt Then

                sdata(dataCnt) = mc_ETX
            Else

                sdata(dataCnt) = mc_ETB
            End If

            sum = 0
            For k = 1 To dataCnt
                sum = sum + sdata(k)
            Next
            hsum = Strings.Right("0000" & Hex(sum), 4)
            sdata(dataCnt + 1) = CByte("&H" & Strings.Right(hsum, 2))
            sdata(dataCnt + 2) = CByte("&H" & Strings.Left(hsum, 2))

            sendByteData(sdata)

            iSts = 50
            If Not recieveSts(iSts) Then GoTo QIT

        End While
        Catch ex As Exception
            Call FileClose(cfil)
            Throw
        End Try

        sendFile = True
QIT:
        Call FileClose(cfil)

    End Function

    ''' <summary>
    ''' Writes blocks to sPath until one ends in ETX. A block runs until the byte two before the
    ''' newest is ETB or ETX, and its checksum over index 1 through that terminator must match. The
    ''' bytes between the lead byte and the terminator are appended to the file. Blocks are
    ''' acknowledged ACK0, ACK1, ACK0 and so on. A gap in the data or a bad checksum closes the file
    ''' and returns False, keeping what was already written.
    ''' </summary>
    Private Function recieveFile(ByRef sPath As String) As Boolean
        Dim cfil As Short
        Dim k As Integer
        Dim sdata() As Byte
        Dim d As Byte
        Dim hsum As String
        Dim dataCnt As Integer
        Dim sum As Integer
        Dim bAck As Boolean

        cfil = FreeFile()
        FileOpen(cfil, sPath, OpenMode.Binary, OpenAccess.Write)

        Try
        Do
            dataCnt = 0

            Do
                If recieveByte(d) = False Then GoTo QIT
                ReDim Preserve sdata(dataCnt)
                sdata(dataCnt) = d
                If dataCnt > 2 Then
                    If sdata(dataCnt - 2) = mc_ETB Or sdata(dataCnt - 2) = mc_ETX Then Exit Do
                End If
                dataCnt = dataCnt + 1
            Loop

            sum = 0
            For k = 1 To dataCnt - 2
                sum = sum + sdata(k)
            Next
            hsum = Strings.Right("0000" & Hex(sum), 4)
            If CByte("&H" & Strings.Right(hsum, 2)) <> sdata(dataCnt - 1) Or CByte("&H" & Strings.Left(hsum, 2)) <> sdata(dataCnt) Then GoTo QIT

            hsum = ""

            For k = 1 To dataCnt - 3
                Call FilePut(cfil, CByte(sdata(k)))
            Next

            If bAck Then
                d = mc_ACK1
                If Not sendCmd(d) Then GoTo QIT
            Else
                d = mc_ACK0
                If Not sendCmd(d) Then GoTo QIT
            End If
            bAck = Not bAck

        Loop Until sdata(dataCnt - 2) = mc_ETX
        Catch ex As Exception
            Call FileClose(cfil)
            Throw
        End Try

        recieveFile = True

QIT:
        Call FileClose(cfil)

    End Function


    ''' <summary>
    ''' URC transaction: after the ACK it sends 6 (mc_ACK) as a command, reads the 262-byte mode
    ''' frame, acknowledges it and expects END.
    ''' </summary>
    Public Function GetMode(ByRef mode As Short) As Boolean
        Dim iSts As Byte

        If Not m_bOpen Then Exit Function

        Try
            iSts = mc_URC
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_ACK
            If Not recievSts(iSts) Then GoTo QIT
            iSts = 6
            If Not sendCmd(iSts) Then Exit Try
            If Not recievMode(mode) Then GoTo QIT
            iSts = mc_ACK
            If Not sendCmd(iSts) Then Exit Try
            iSts = mc_END
            If Not recievSts(iSts) Then GoTo QIT
            GetMode = True

            Exit Try

QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            Call recievSts(iSts)

        Catch e As Exception
            frmMsgBox.Instance.Disp(e.Message, MsgBoxStyle.Exclamation, "GetMode", False)

        End Try

    End Function

    ''' <summary>
    ''' Same text exchange as GetRobotBase, with the listing request. recieveRJDIR appends names to
    ''' vJobs, which must be Nothing or an existing array. Raised errors fall to L1 and are shown;
    ''' the successful path also passes through QIT and L1, where Err.Number is 0.
    ''' </summary>
    Public Function ListJob(ByRef vJobs) As Boolean
        Dim iSts As Byte
        If Not m_bOpen Then Exit Function
        On Error GoTo L1

        waitTime()

        '---------------------------------------------------------
        iSts = 5
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not recieveSts(iSts) Then GoTo QIT
        If Not sendRJDIR() Then GoTo QIT
        iSts = mc_ACK1
        If Not recieveSts(iSts) Then GoTo QIT

        iSts = 4
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = 5
        If Not recieveSts(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not sendCmd(iSts) Then GoTo QIT

        If Not recieveRJDIR(vJobs) Then GoTo QIT

        iSts = 4
        If Not recieveSts(iSts) Then GoTo QIT
        ListJob = True

QIT:
        SetTime()

L1:
        If Err.Number Then
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & Err.Description, MsgBoxStyle.Exclamation)
            Call Err.Clear()
        End If

    End Function

    ''' <summary>
    ''' Same exchange with the delete frame, and the reply text decides the outcome. "0000" sets
    ''' JobExist True and "4040" sets it False, both returning True. Any other text returns False
    ''' and leaves JobExist untouched.
    ''' </summary>
    Public Function DeleteJob(ByRef sJob As String, ByRef JobExist As Boolean) As Boolean
        Dim iSts As Byte
        Dim sAck As String
        If Not m_bOpen Then Exit Function
        On Error GoTo L1

        sAck = ""
        waitTime()

        '---------------------------------------------------------
        iSts = 5
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not recieveSts(iSts) Then GoTo QIT
        If Not sendDELETE(sJob) Then GoTo QIT
        iSts = mc_ACK1
        If Not recieveSts(iSts) Then GoTo QIT

        iSts = 4
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = 5
        If Not recieveSts(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not sendCmd(iSts) Then GoTo QIT

        If Not recieveOK(sAck) Then GoTo QIT

        iSts = mc_ACK1
        If Not sendCmd(iSts) Then GoTo QIT

        iSts = 4
        If Not recieveSts(iSts) Then GoTo QIT

        If sAck = "4040" Then
            JobExist = False
            DeleteJob = True
        ElseIf sAck = "0000" Then
            JobExist = True
            DeleteJob = True
        End If

QIT:
        SetTime()

L1:
        If Err.Number Then
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & Err.Description, MsgBoxStyle.Exclamation)
            Call Err.Clear()

        End If

    End Function

    ''' <summary>
    ''' Sends the name frame with bLoad True, then the file contents with sendFile, then takes the
    ''' controller's result code through recieveOK. "0000" returns True; "4030" and any other code
    ''' show different messages and return False. A failed file transfer shows a message and returns
    ''' True.
    ''' </summary>
    Public Function LoadJob(ByRef sFile As String, ByRef sPath As String) As Boolean
        Dim iSts As Byte
        Dim sAck As String
        If Not m_bOpen Then Exit Function
        On Error GoTo L1
        sAck = ""
        waitTime()

        '---------------------------------------------------------
        iSts = 5
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not recieveSts(iSts) Then GoTo QIT
        If Not sendFileName(True, sFile) Then GoTo QIT
        iSts = mc_ACK1
        If Not recieveSts(iSts) Then GoTo QIT
        If Not sendFile(sPath) Then

            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & My.Resources.ResourceManager.GetString("str9113"), MsgBoxStyle.Exclamation)
            LoadJob = True 'Error確認後, 再執行LoadJob
            GoTo QIT
        End If

        iSts = 4
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = 5
        If Not recieveSts(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not sendCmd(iSts) Then GoTo QIT

        If Not recieveOK(sAck) Then GoTo QIT

        iSts = mc_ACK1
        If Not sendCmd(iSts) Then GoTo QIT

        iSts = 4
        If Not recieveSts(iSts) Then GoTo QIT

        If sAck <> "0000" Then

            If sAck = "4030" Then
                MsgBox("C" & CStr(m_ControllerNo + 1) & " " & My.Resources.ResourceManager.GetString("str9112") & sAck, MsgBoxStyle.Exclamation)
            Else
                MsgBox("C" & CStr(m_ControllerNo + 1) & " " & My.Resources.ResourceManager.GetString("str9120") & sAck, MsgBoxStyle.Exclamation)
            End If
        Else
            LoadJob = True
        End If

QIT:
        SetTime()

L1:
        If Err.Number Then
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & Err.Description, MsgBoxStyle.Exclamation)
            Call Err.Clear()

        End If

    End Function

    ''' <summary>
    ''' Sends the name frame with bLoad False. When the controller echoes the name, it sends ACK1
    ''' and writes the incoming blocks to sPath, then expects EOT. When the echo does not arrive as
    ''' expected, a message is shown and the function returns True without receiving a file.
    ''' </summary>
    Public Function SaveJob(ByRef sFile As String, ByRef sPath As String) As Boolean
        Dim iSts As Byte
        If Not m_bOpen Then Exit Function
        On Error GoTo L1

        waitTime()

        '---------------------------------------------------------
        iSts = 5
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not recieveSts(iSts) Then GoTo QIT
        If Not sendFileName(False, sFile) Then GoTo QIT
        iSts = mc_ACK1
        If Not recieveSts(iSts) Then GoTo QIT

        iSts = 4
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = 5
        If Not recieveSts(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not sendCmd(iSts) Then GoTo QIT

        If Not recieveFileName(sFile) Then

            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & My.Resources.ResourceManager.GetString("str9111"), MsgBoxStyle.Exclamation)
            SaveJob = True

            GoTo QIT

        End If

        iSts = mc_ACK1
        If Not sendCmd(iSts) Then GoTo QIT
        If Not recieveFile(sPath) Then GoTo QIT
        iSts = 4
        If Not recieveSts(iSts) Then GoTo QIT
        SaveJob = True

QIT:
        SetTime()

L1:
        If Err.Number Then
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & Err.Description, MsgBoxStyle.Exclamation)
            Call Err.Clear()

        End If

    End Function

    ''' <summary>
    ''' Same sequence as SaveJob, using the tool-data name frame and its reply check.
    ''' </summary>
    Public Function SaveToolData(ByRef sFile As String, ByRef sPath As String) As Boolean
        Dim iSts As Byte
        If Not m_bOpen Then Exit Function
        On Error GoTo L1

        waitTime()

        '---------------------------------------------------------
        iSts = 5
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not recieveSts(iSts) Then GoTo QIT
        If Not sendSaveToolData(sFile) Then GoTo QIT
        iSts = mc_ACK1
        If Not recieveSts(iSts) Then GoTo QIT

        iSts = 4
        If Not sendCmd(iSts) Then GoTo QIT
        iSts = 5
        If Not recieveSts(iSts) Then GoTo QIT
        iSts = mc_ACK0
        If Not sendCmd(iSts) Then GoTo QIT
        If Not recieveSaveToolData(sFile) Then
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & My.Resources.ResourceManager.GetString("str9111"), MsgBoxStyle.Exclamation)

            SaveToolData = True

            GoTo QIT

        End If

        iSts = mc_ACK1
        If Not sendCmd(iSts) Then GoTo QIT
        If Not recieveFile(sPath) Then GoTo QIT
        iSts = 4
        If Not recieveSts(iSts) Then GoTo QIT
        SaveToolData = True

QIT:
        SetTime()

L1:
        If Err.Number Then
            MsgBox("C" & CStr(m_ControllerNo + 1) & " " & Err.Description, MsgBoxStyle.Exclamation)
            Call Err.Clear()
        End If

    End Function

    ''' <summary>
    ''' Before writing, it reads and discards whatever is waiting on the socket four times, 10 ms
    ''' apart, so a stale reply cannot be taken as the answer to this frame. Returns False when the
    ''' gate is closed or the client reports disconnected.
    ''' </summary>
    Private Function sendByteData(ByRef SendData() As Byte) As Boolean

        Dim p_data(2) As Byte
        Dim RcvLen As Short
        Dim k As Short
        Dim ByteArray() As Byte

        If Not m_bOpen Then Exit Function

        For k = 0 To 3
            If m_tcp.Connected = False Then Exit Function
            RcvLen = m_tcp.Available()
            If RcvLen Then
                ReDim ByteArray(RcvLen)
                m_ns.Read(ByteArray, 0, CInt(RcvLen))
            End If
            Sleep(10)
        Next

        '==================================================================
        If m_tcp.Connected = False Then Exit Function
        m_ns.Write(SendData, 0, SendData.Length)
        '==================================================================
        System.Windows.Forms.Application.DoEvents()
        sendByteData = True

    End Function

    ''' <summary>
    ''' Waits one 10 ms slice; if no byte is available then, it returns False at once, so a frame
    ''' reader stops on any pause longer than that.
    ''' </summary>
    Private Function recieveByte(ByRef bData As Byte) As Boolean

        Dim RcvLen As Short
        Dim ByteArray() As Byte

        If Not m_bOpen Then
            recieveByte = False
            Exit Function
        End If

        System.Windows.Forms.Application.DoEvents()
        Sleep(10)

        RcvLen = m_tcp.Available()

        If RcvLen = 0 Then Exit Function

        ReDim ByteArray(1)
        m_ns.Read(ByteArray, 0, 1)

        bData = ByteArray(0)
        recieveByte = True

    End Function

    ''' <summary>
    ''' Every command goes out as three bytes, ENQ, Cmd and CR, after the same four-pass drain as
    ''' sendByteData.
    ''' </summary>
    Private Function sendCmd(ByRef Cmd As Byte) As Boolean
        Dim SendData(2) As Byte
        Dim RcvLen As Short
        Dim k As Short
        Dim ByteArray() As Byte

        If Not m_bOpen Then Exit Function

        For k = 0 To 3
            If m_tcp.Connected = False Then Exit Function
            RcvLen = m_tcp.Available
            If RcvLen Then
                ReDim ByteArray(RcvLen)
                m_ns.Read(ByteArray, 0, CInt(RcvLen))
            End If

            Sleep(10)
        Next

        If m_tcp.Connected = False Then Exit Function
        SendData(0) = mc_ENQ : SendData(1) = Cmd : SendData(2) = mc_CR
        '==================================================================
        m_ns.Write(SendData, 0, SendData.Length)
        '==================================================================

        System.Windows.Forms.Application.DoEvents()

        sendCmd = True

    End Function

    ''' <summary>
    ''' Waits up to mc_Timeout seconds for three bytes and succeeds only if they are ENQ, sts and
    ''' CR, the shape sendCmd sends. Timer counts seconds since midnight, so the start time is reset
    ''' if the clock wraps.
    ''' </summary>
    Private Function recievSts(ByRef sts As Byte) As Boolean
        Dim iSts(2) As Byte
        Dim s As Single
        Dim bCheck As Boolean

        If Not m_bOpen Then Exit Function
        s = Microsoft.VisualBasic.DateAndTime.Timer
        Do
            bCheck = recievChk(3, iSts)
            If Microsoft.VisualBasic.DateAndTime.Timer > s + mc_Timeout Then Exit Function
            If Microsoft.VisualBasic.DateAndTime.Timer < s Then
                s = Microsoft.VisualBasic.DateAndTime.Timer
            End If

        Loop Until bCheck = True

        If iSts(0) = mc_ENQ And iSts(1) = sts And iSts(2) = mc_CR Then
            recievSts = True

        End If

    End Function

    ''' <summary>
    ''' Checks a bare reply for the text exchanges. ACK0, ACK1 and ACK01 expect two bytes, ACK then
    ''' the station byte, and ACK01 accepts ACK0 or ACK1 as the second. Any other value expects that
    ''' single byte. The loop stops at the first mismatch, leaving k below l, so success needs every
    ''' expected byte.
    ''' </summary>
    Private Function recieveSts(ByRef sts As Byte) As Boolean
        Dim iAck(1) As Byte
        Dim bdat As Byte
        Dim k, l As Short

        If Not m_bOpen Then Exit Function

        Select Case sts
            Case mc_ACK0
                l = 2
                iAck(0) = mc_ACK : iAck(1) = sts

            Case mc_ACK1
                l = 2
                iAck(0) = mc_ACK : iAck(1) = sts

            Case mc_ACK01
                l = 2
                iAck(0) = mc_ACK : iAck(1) = sts

            Case Else
                l = 1
                iAck(0) = sts
        End Select

        For k = 0 To l - 1

            If recieveByte(bdat) = False Then Exit Function

            If k = 1 And sts = mc_ACK01 Then

                If bdat <> mc_ACK0 And bdat <> mc_ACK1 Then Exit For
            Else
                If iAck(k) <> bdat Then Exit For
            End If
        Next


        If k = l Then
            recieveSts = True

        End If

    End Function


    ''' <summary>
    ''' Reads exactly p_cnt bytes, and only once that many are waiting. With fewer, it returns False
    ''' without consuming anything, and callers retry until their timeout.
    ''' </summary>
    Private Function recievChk(ByRef p_cnt As Integer, ByRef rcvData() As Byte) As Boolean

        Dim RcvLen As Short
        Dim ByteArray() As Byte
        Dim k As Short

        If Not m_bOpen Then

            recievChk = False
            Exit Function
        End If

        System.Windows.Forms.Application.DoEvents()
        Sleep(10)

        RcvLen = m_tcp.Available()
        If RcvLen = 0 Then Exit Function

        If RcvLen < p_cnt Then

            recievChk = False
            Exit Function
        End If

        ReDim ByteArray(p_cnt)

        m_ns.Read(ByteArray, 0, p_cnt)

        For k = 0 To p_cnt - 1
            rcvData(k) = ByteArray(k)
        Next

        recievChk = True

    End Function

    ''' <summary>
    ''' Waits for one 262-byte frame (&amp;H106) and keeps its bytes 3 and 4 in m_System for the
    ''' following requests.
    ''' </summary>
    Private Function recievCtr() As Boolean
        Dim buf(&H105S) As Byte
        Dim s As Single
        Dim bCheck As Boolean

        If Not m_bOpen Then Exit Function
        s = Microsoft.VisualBasic.DateAndTime.Timer
        Do
            bCheck = recievChk(&H106S, buf)
            If Microsoft.VisualBasic.DateAndTime.Timer > s + mc_Timeout Then Exit Function
            If Microsoft.VisualBasic.DateAndTime.Timer < s Then
                s = Microsoft.VisualBasic.DateAndTime.Timer
            End If

        Loop Until bCheck = True

        m_System(0) = buf(3) : m_System(1) = buf(4)
        recievCtr = True

    End Function

    ''' <summary>
    ''' Builds the 262-byte request layout shared by the frame builders: STX at 0, m_System at 3 and
    ''' 4, fields low byte first, the checksum over indices 1 to 258 at 259 and 260, and ETB at 261.
    ''' Here the start number goes to 77 and 78 (77 being the value of mc_MRC) and the end number to
    ''' 79 and 80. 351 becomes 5F then 01.
    ''' </summary>
    Private Function sendMDataCtr(ByRef stNo As Short, ByRef EnNo As Short) As Boolean
        Dim bytes(&H105S) As Byte
        Dim i As Short, sum As Short

        If Not m_bOpen Then Exit Function

        bytes(0) = mc_STX : bytes(3) = m_System(0) : bytes(4) = m_System(1)
        bytes(mc_MRC) = GetByte(stNo, 1) : bytes(78) = GetByte(stNo, 2)
        bytes(79) = GetByte(EnNo, 1) : bytes(80) = GetByte(EnNo, 2)
        sum = 0 : i = 1
        Do While i <= &H102S : sum = sum + bytes(i) : i = i + 1 : Loop
        bytes(259) = GetByte(sum, 1) : bytes(260) = GetByte(sum, 2)
        bytes(261) = mc_ETB
        m_ns.Write(bytes, 0, bytes.Length)
        sendMDataCtr = True
    End Function

    ''' <summary>
    ''' Runs two transactions in a fixed order, change job then change step. Each sends the command,
    ''' expects ACK, sends the value frame, expects ACK, sends ACK and reads END without checking
    ''' it. A failed receive abandons through QIT and skips the step change.
    ''' </summary>
    Public Function sendJobStepNo(ByVal jobNo As UShort, ByVal stepNo As UShort) As Boolean
        Dim sts As Boolean = False
        If Not m_bOpen Then Exit Function
        Try
            '0:change job, 1: change step
            Dim CCJS As Byte() = New Byte() {mc_CCJ, mc_CCS}
            Dim value As UShort
            Dim i As Integer
            Dim iSts As Byte
            For i = 0 To CCJS.Length - 1
                Sleep(10)
                ' Picks the value that belongs to the current command.
                value = If(CCJS(i) = mc_CCJ, jobNo, stepNo)
                If Not sendCmd(CCJS(i)) Then Exit Try
                iSts = mc_ACK
                If Not recievSts(iSts) Then GoTo QIT
                If Not sendJobStepNo(value) Then Exit Try
                iSts = mc_ACK
                If Not recievSts(iSts) Then GoTo QIT
                iSts = mc_ACK
                If Not sendCmd(iSts) Then Exit Try
                iSts = mc_END
                recievSts(iSts)
            Next
            Sleep(10)
            sts = True

            Exit Try

QIT:
            iSts = mc_QIT
            If sendCmd(iSts) Then Exit Try
            iSts = mc_END
            recievSts(iSts)
        Catch ex As Exception
            frmMsgBox.Instance.Disp(ex.Message, MsgBoxStyle.Exclamation, MethodBase.GetCurrentMethod().Name, False)
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' Value frame: the 16-bit number sits at indices 5 and 6, low byte first on a little-endian
    ''' host, so 300 gives 2C then 01. The rest follows the sendMDataCtr layout.
    ''' </summary>
    Private Function sendJobStepNo(ByVal value As UShort) As Boolean
        Dim bytes(&H105S) As Byte
        Dim i As Short, sum As Short

        If Not m_bOpen Then Exit Function

        Dim ibyte As Byte() = BitConverter.GetBytes(value)
        bytes(0) = mc_STX : bytes(3) = m_System(0) : bytes(4) = m_System(1)
        bytes(5) = ibyte(0)
        bytes(6) = ibyte(1)
        sum = 0 : i = 1
        Do While i <= &H102S : sum = sum + bytes(i) : i = i + 1 : Loop
        bytes(259) = GetByte(sum, 1) : bytes(260) = GetByte(sum, 2)
        bytes(261) = mc_ETB
        m_ns.Write(bytes, 0, bytes.Length)
        sendJobStepNo = True

    End Function

    ''' <summary>
    ''' Reads the soft-limit frame: nine robot axes, then six positioner axes, each a four-byte min
    ''' and max divided by 100. Axes 0 to 5 are narrowed by 0.01 on each side, so a raw max of 18000
    ''' becomes 179.99. If any value differs from the current settings, the user is asked once; No
    ''' keeps the old limits and still returns True. Otherwise the new limits go to the attributes,
    ''' both kinematic objects, the registry and the INI file.
    ''' </summary>
    Private Function recievMDLimit() As Boolean
        Dim bytes(&H105S) As Byte
        Dim s As Single
        Dim i, j, ii As Short, bCheck As Boolean
        Dim x, y As RobotAttribute(,)
        Dim ret As DialogResult
        Dim vMsg
        Dim kinematic As Object

        If Not m_bOpen Then Exit Function

        s = Microsoft.VisualBasic.DateAndTime.Timer
        Do
            bCheck = recievChk(&H106S, bytes)
            If Microsoft.VisualBasic.DateAndTime.Timer > s + mc_Timeout Then Exit Function
            If Microsoft.VisualBasic.DateAndTime.Timer < s Then s = Microsoft.VisualBasic.DateAndTime.Timer

        Loop Until bCheck = True

        j = 4
        ' Temporary tables sized for controller indices 0 to 3; only row m_ControllerNo is filled.
        x = New RobotAttribute(&H3, 8) {}
        y = New RobotAttribute(&H3, 5) {}

        For i = 0 To 8
            With x(m_ControllerNo, i)
                .limitCheck = True
                ' GetVal's position is one-based: j = 4 reads indices 3 to 6, and each value moves
                ' j on by 4.
                .min = GetVal(bytes, j, 4S) / 100 : j = j + 4
                .max = GetVal(bytes, j, 4S) / 100 : j = j + 4
                If i < 6 Then .min = .min + 0.01 : .max = .max - 0.01
            End With
        Next
        For i = 0 To 5
            With y(m_ControllerNo, i)
                .limitCheck = True
                .min = GetVal(bytes, j, 4S) / 100 : j = j + 4
                .max = GetVal(bytes, j, 4S) / 100 : j = j + 4
            End With
        Next

        ret = DialogResult.None

        ' Indices 0 to 8 compare robot axes and 9 to 14 compare positioner axes 0 to 5. The first
        ' difference asks the user and ends the scan.
        For i = 0 To 14
            If i < 9 Then
                If g_RobotAttribute(m_ControllerNo, i).min <> x(m_ControllerNo, i).min Then
                    ret = MessageBox.Show(String.Format("R{0} {1}", m_ControllerNo + 1, My.Resources.ResourceManager.GetString("MessageSoftLimitDiff")), "BRIDAVEL2", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Exit For
                ElseIf g_RobotAttribute(m_ControllerNo, i).max <> x(m_ControllerNo, i).max Then
                    ret = MessageBox.Show(String.Format("R{0} {1}", m_ControllerNo + 1, My.Resources.ResourceManager.GetString("MessageSoftLimitDiff")), "BRIDAVEL2", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Exit For
                End If
            Else
                If g_PositionerAttribute(m_ControllerNo, i - 9).min <> y(m_ControllerNo, i - 9).min Then
                    ret = MessageBox.Show(String.Format("R{0} {1}", m_ControllerNo + 1, My.Resources.ResourceManager.GetString("MessageSoftLimitDiff")), "BRIDAVEL2", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Exit For
                ElseIf g_PositionerAttribute(m_ControllerNo, i - 9).max <> y(m_ControllerNo, i - 9).max Then
                    ret = MessageBox.Show(String.Format("R{0} {1}", m_ControllerNo + 1, My.Resources.ResourceManager.GetString("MessageSoftLimitDiff")), "BRIDAVEL2", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Exit For
                End If
            End If
        Next

        If ret = DialogResult.No Then
            recievMDLimit = True
            Exit Function
        End If

        ' The registry keeps three slots per controller for the external axes; controller 1 uses
        ' slots 3, 4 and 5 for axes 6, 7 and 8.
        vMsg = m_ControllerNo * 3
        For i = 0 To 8
            With g_RobotAttribute(m_ControllerNo, i)
                .limitCheck = True
                .min = x(m_ControllerNo, i).min
                .max = x(m_ControllerNo, i).max
                If i >= 6 Then
                    g_RegData.SoftlimitCheck(CShort(vMsg)) = .limitCheck.ToString
                    g_RegData.SoftlimitMin(CShort(vMsg)) = .min.ToString("0.00")
                    g_RegData.SoftlimitMax(CShort(vMsg)) = .max.ToString("0.00")
                    vMsg = vMsg + 1
                End If
            End With
        Next

        For i = 0 To 1
            If g_RobotKinematic(m_ControllerNo, i) IsNot Nothing Then
                ' Both kinematic objects take the limits of axes 0-5. kinematic is late-bound under
                ' Option Strict Off.
                kinematic = g_RobotKinematic(m_ControllerNo, i)

                For ii = 0 To 5
                    kinematic.min(ii) = g_RobotAttribute(m_ControllerNo, ii).min
                    kinematic.max(ii) = g_RobotAttribute(m_ControllerNo, ii).max
                Next
            End If
        Next

        For i = 0 To 5
            With g_PositionerAttribute(m_ControllerNo, i)
                .limitCheck = True
                .min = y(m_ControllerNo, i).min
                .max = y(m_ControllerNo, i).max
            End With
        Next

        ' Keeps an open settings window in step with the new limits.
        If frmSetting.Instance.Visible Then
            frmSetting.Instance.UpdateSoftLimit(m_ControllerNo)
            frmSetting.Instance.Refresh()
        End If

        g_RegData.WriteRobotReg(My.Application.Info.DirectoryPath & "\TMP\model1.INI")   'WriteRobotReg は1回にする
        recievMDLimit = True


    End Function

    ''' <summary>
    ''' Reads six four-byte values from one-based position 4 and stores raw/100/1000 in slfchk of
    ''' each kinematic object present; 150000 becomes 1.5.
    ''' </summary>
    Private Function recievMDSlfChk() As Boolean
        Dim bytes(&H105S) As Byte
        Dim s As Single
        Dim i, j, ii As Short, bCheck As Boolean

        If Not m_bOpen Then Exit Function

        s = Microsoft.VisualBasic.DateAndTime.Timer
        Do
            bCheck = recievChk(&H106S, bytes)
            If Microsoft.VisualBasic.DateAndTime.Timer > s + mc_Timeout Then Exit Function
            If Microsoft.VisualBasic.DateAndTime.Timer < s Then
                s = Microsoft.VisualBasic.DateAndTime.Timer

            End If

        Loop Until bCheck = True


        For i = 0 To 1
            If g_RobotKinematic(m_ControllerNo, i) IsNot Nothing Then
                With g_RobotKinematic(m_ControllerNo, i)
                    j = 4
                    For ii = 0 To 5
                        .slfchk(ii) = GetVal(bytes, j, 4S) / 100.0F / 1000 : j = j + 4
                    Next
                End With
            End If
        Next
        recievMDSlfChk = True

    End Function

    ''' <summary>
    ''' Monitor request: the monitor number goes at 77 and 78, with everything else laid out as in
    ''' sendMDataCtr. Monitor 2 gives 02 00.
    ''' </summary>
    Private Function sendMonCtr(ByRef mNo As Short) As Boolean
        Dim bytes(&H105S) As Byte
        Dim i As Short, sum As Short

        If Not m_bOpen Then Exit Function

        bytes(0) = mc_STX : bytes(3) = m_System(0) : bytes(4) = m_System(1)
        bytes(mc_MRC) = GetByte(mNo, 1) : bytes(78) = GetByte(mNo, 2)
        sum = 0 : i = 1
        Do While i <= &H102S : sum = sum + bytes(i) : i = i + 1 : Loop
        bytes(259) = GetByte(sum, 1) : bytes(260) = GetByte(sum, 2)
        bytes(261) = mc_ETB
        m_ns.Write(bytes, 0, bytes.Length)
        sendMonCtr = True

    End Function

    ''' <summary>
    ''' Monitor 2 reply: from one-based position 33, three external robot axes go into
    ''' g_RobotPosition 6 to 8, then six positioner axes follow. Each is four bytes divided by 100.
    ''' </summary>
    Private Function recievMon2Ext() As Boolean
        Dim sData(&H105S) As Byte
        Dim i, j As Short

        If Not recievMonData(sData) Then Exit Function
        j = 33
        For i = 0 To 2
            g_RobotPosition(m_ControllerNo, i + 6) = GetVal(sData, j, 4S) / 100 : j = j + 4
        Next
        For i = 0 To 5
            g_PositionerPosition(m_ControllerNo, i) = GetVal(sData, j, 4S) / 100 : j = j + 4
        Next
        recievMon2Ext = True

    End Function

    ''' <summary>
    ''' Monitor 4 reply: six joint angles from one-based position 8, four bytes each divided by 100,
    ''' so -9000 becomes -90.
    ''' </summary>
    Private Function recievMon4Angle() As Boolean
        Dim sData(&H105S) As Byte
        Dim i, j As Short

        If Not recievMonData(sData) Then Exit Function
        j = 8
        For i = 0 To 5
            g_RobotPosition(m_ControllerNo, i) = GetVal(sData, j, 4S) / 100 : j = j + 4
        Next
        recievMon4Angle = True

    End Function

    ''' <summary>
    ''' Shared wait for one 262-byte frame within mc_Timeout seconds; sData must hold at least 262
    ''' elements.
    ''' </summary>
    Private Function recievMonData(ByRef sData() As Byte) As Boolean

        Dim s As Single
        Dim bCheck As Boolean

        If Not m_bOpen Then Exit Function

        s = Microsoft.VisualBasic.DateAndTime.Timer
        Do
            bCheck = recievChk(&H106S, sData)
            If Microsoft.VisualBasic.DateAndTime.Timer > s + mc_Timeout Then Exit Function
            If Microsoft.VisualBasic.DateAndTime.Timer < s Then _
               s = Microsoft.VisualBasic.DateAndTime.Timer
        Loop Until bCheck = True
        recievMonData = True
    End Function

    ''' <summary>
    ''' Converts the two-byte value at one-based position 6 into the caller's mode number, with -1
    ''' for unlisted values. Returns True whenever a frame arrived, including when mode is -1.
    ''' </summary>
    Private Function recievMode(ByRef mode As Short) As Boolean

        Dim bytes(&H105S) As Byte
        Dim s As Single
        Dim bCheck As Boolean

        If Not m_bOpen Then Exit Function

        s = Microsoft.VisualBasic.DateAndTime.Timer
        Do
            bCheck = recievChk(&H106S, bytes)
            If Microsoft.VisualBasic.DateAndTime.Timer > s + mc_Timeout Then Exit Function
            If Microsoft.VisualBasic.DateAndTime.Timer < s Then _
               s = Microsoft.VisualBasic.DateAndTime.Timer
        Loop Until bCheck = True
        Select Case GetVal(bytes, &H6S, 2S)
            Case 2 : mode = 5 : '"M2101" Teaching
            Case 3 : mode = 2 : '"M2102" Working
            Case 4 : mode = 4 : '"M2103" Test run
            Case 5 : mode = 3 : '"M2105" Playback
            Case Else : mode = -1
        End Select
        recievMode = True
    End Function

    ''' <summary>
    ''' Tool frame from one-based position 6: a one-byte tool number, then x, y, z as raw/100/1000
    ''' and a, b, c as raw/100, four bytes each. A raw x of 12345 becomes 0.12345.
    ''' </summary>
    Private Function recievMon74Tool() As Boolean
        Dim bytes(&H105S) As Byte
        Dim j As Short
        Dim s As Single
        Dim bCheck As Boolean

        If Not m_bOpen Then Exit Function

        s = Microsoft.VisualBasic.DateAndTime.Timer
        Do
            bCheck = recievChk(&H106S, bytes)
            If Microsoft.VisualBasic.DateAndTime.Timer > s + mc_Timeout Then Exit Function
            If Microsoft.VisualBasic.DateAndTime.Timer < s Then _
               s = Microsoft.VisualBasic.DateAndTime.Timer

        Loop Until bCheck = True

        j = 6
        With m_ToolData
            .ToolNo = CShort(GetVal(bytes, j, 1S)) : j = j + 1
            .tx = GetVal(bytes, j, 4S) / 100.0F / 1000 : j = j + 4
            .ty = GetVal(bytes, j, 4S) / 100.0F / 1000 : j = j + 4
            .tz = GetVal(bytes, j, 4S) / 100.0F / 1000 : j = j + 4
            .ta = GetVal(bytes, j, 4S) / 100.0F : j = j + 4
            .tb = GetVal(bytes, j, 4S) / 100.0F : j = j + 4
            .tc = GetVal(bytes, j, 4S) / 100.0F
        End With
        recievMon74Tool = True
    End Function

    ''' <summary>
    ''' Register request: fixed bytes at 7 and 9, and the register number both at 77 and 78 and at
    ''' 79 and 80. This is the start/end pair of sendMDataCtr with both ends equal.
    ''' </summary>
    Private Function sendRegCtr(ByRef regNo As Short) As Boolean
        Dim bytes(&H105S) As Byte
        Dim i As Short, sum As Short

        If Not m_bOpen Then Exit Function

        bytes(0) = mc_STX
        bytes(3) = m_System(0) : bytes(4) = m_System(1)
        bytes(7) = 1 : bytes(8) = 0
        bytes(9) = 57 : bytes(10) = 0
        bytes(mc_MRC) = GetByte(regNo, 1) : bytes(78) = GetByte(regNo, 2)
        bytes(79) = bytes(mc_MRC) : bytes(80) = bytes(78)
        sum = 0 : i = 1
        Do While i <= &H102S : sum = sum + bytes(i) : i = i + 1 : Loop
        bytes(259) = GetByte(sum, 1) : bytes(260) = GetByte(sum, 2)
        bytes(261) = mc_ETB
        m_ns.Write(bytes, 0, bytes.Length)
        sendRegCtr = True

    End Function

    ''' <summary>
    ''' Pose frame from m_dstPositi: fixed bytes at 1 and 2, the control word at 3 and 4, sp at 5.
    ''' From index 6 come rbt(0..2) at four bytes each, rbt(3..5) at two bytes each, rbt(6..8) at
    ''' four bytes, then the six ext values at four bytes each, ending at index 59. The checksum
    ''' covers 1 to 258, as in the other builders.
    ''' </summary>
    Private Function sendReg() As Boolean
        Dim bytes(&H105S) As Byte
        Dim i, j As Short, sum As Short, sz As Short
        Dim j1 As Short

        If Not m_bOpen Then Exit Function

        bytes(0) = mc_STX : bytes(1) = 1 : bytes(2) = 0
        bytes(3) = GetByte(m_dstPositi.ctrl, 1) : bytes(4) = GetByte(m_dstPositi.ctrl, 2)
        bytes(5) = m_dstPositi.sp : j = 6
        For i = 0 To 8 'rbt(0)-rbt(2): x, y, z ; rbt(3)-rbt(5);a, b, c ; rbt(6)-rbt(8): 1EX, 2EX, 3EX
            ' Angles fit in two bytes because they are stored times 100. GetByte keeps two's
            ' complement, so -100 goes out as 9C then FF.
            If i >= 3 And i <= 5 Then sz = 2 Else sz = 4
            For j1 = 1 To sz
                bytes(j) = GetByte(m_dstPositi.rbt(i), j1) : j = j + 1
            Next
        Next
        For i = 0 To 5
            For j1 = 1 To 4
                bytes(j) = GetByte(m_dstPositi.ext(i), j1) : j = j + 1
            Next
        Next
        sum = 0 : i = 1
        Do While i <= 258 : sum = sum + bytes(i) : i = i + 1 : Loop
        bytes(259) = GetByte(sum, 1) : bytes(260) = GetByte(sum, 2)
        bytes(261) = mc_ETB
        m_ns.Write(bytes, 0, bytes.Length)
        sendReg = True

    End Function

    '---------------------------------------------------------------------------------------
    'GetVal gets a value from the byte data in hex using pst and lngth
    '
    'bytesData() - byte array of length that represents data + header + footer of KCmon using
    '              receMon function
    'pst - Start position of the array, e.g. the first value after the 2nd footer is 25 for 2EX
    'lngth - 1, 2, 4 represents byte, short, and int respectively
    'returns - numerical data of an axis
    '
    '---------------------------------------------------------------------------------------
    Private Function GetVal(ByRef bytesData() As Byte, ByRef pst As Short, ByRef lngth As Short) As Integer
        Dim k As Short
        Dim s As String
        Dim s2 As String
        s = ""

        ' Bytes are read low first, and each new one is prepended to the hex string, so 34 12
        ' gives "1234", which is 4660. Lengths 2 and 4 are read as signed, so FF FF gives -1;
        ' length 1 is unsigned, and any other length returns 0.
        For k = 0 To lngth - 1
            s2 = Hex(bytesData(pst - 1 + k))
            If Len(s2) = 1 Then s2 = "0" & s2
            s = s2 & s
        Next
        Select Case lngth
            Case 1 : GetVal = CByte("&H" & s)
            Case 2 : GetVal = Convert.ToInt16(s, 16)
            Case 4 : GetVal = Convert.ToInt32(s, 16)
        End Select

    End Function

    ''' <summary>
    ''' Returns byte pst (1 is least significant) of lval's 32-bit two's-complement form, taken from
    ''' the eight-digit hex string. For 0x1234, pst 1 gives 34 and pst 2 gives 12; for -1, every
    ''' byte is FF.
    ''' </summary>
    Private Function GetByte(ByRef lval As Integer, ByRef pst As Short) As Byte
        Dim s As String
        Dim k As Short

        s = Hex(lval)
        If lval < 0 Then
            s = "FFFFFFFF" & s
        Else
            s = "00000000" & s
        End If
        s = Strings.Right(s, 4 * 2)
        k = 2 * (4 - pst) + 1
        GetByte = CByte("&H" & Mid(s, k, 2))

    End Function

    ''' <summary>
    ''' Fixed one-second pause before each text exchange, blocking the calling thread.
    ''' </summary>
    Private Sub waitTime()
        Sleep(1000)
    End Sub

    Private Sub SetTime()
    End Sub

    ''' <summary>
    ''' Sets the value ChkState switches on: 0 to watch the connection, 1 to run StartComm once.
    ''' </summary>
    Public Sub SetCheckType(ByVal iCT As Short)
        m_CT = iCT
    End Sub

    ''' <summary>
    ''' Timer-driven state step. It disables this controller's connection timer while working,
    ''' because the DoEvents calls inside could otherwise let another tick re-enter. With m_CT 0 it
    ''' reconnects when m_tcp is Nothing and the registry flag is on; with m_CT 1 it runs StartComm
    ''' once and falls back to 0. With m_bDisconnect set, it returns before re-enabling the timer.
    ''' </summary>
    Public Sub ChkState()

        frmView.Instance.EnableConnTimer(m_ControllerNo, False)
        If m_bDisconnect Then Exit Sub

        Select Case m_CT
            Case 0
                If m_tcp Is Nothing Then
                    m_bOpen = False
                    If g_RegData.RobotConnect(CShort(1 + m_ControllerNo * 2)) = "True" Then
                        Call CloseComm()
                        Call OpenComm()
                    End If
                End If

            Case 1
                Call StartComm()
                m_CT = 0

        End Select

        frmView.Instance.EnableConnTimer(m_ControllerNo, True)

    End Sub

End Class
