Option Compare Text
Option Strict On
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO

'---------------------------------------------------------
' KOMMICS protocol with Imoov
' KOMMICS points receive function
'---------------------------------------------------------
Friend Class CKOMMICSrecieve
    Inherits TcpListener

    ''' <summary>
    ''' Start byte of the protocol; no method shown here reads or checks it.
    ''' </summary>
    Const mc_STX As Integer = &H2
    Const mc_ETB As Integer = &H17

    Public Property myEncoding As Encoding
    ''' <summary>
    ''' Set by KOMMICSthread when a client is accepted, and read by the receive loop.
    ''' </summary>
    Public socketClient As TcpClient

    Private acceptThraed As Threading.Thread
    ''' <summary>
    ''' Decoder shared by both readers: getHeadder reads the size through its GetInteger, and
    ''' getDataSection hands each payload to one of its renewPositionCommand methods.
    ''' </summary>
    Private position As CKOMMICSPosition = New CKOMMICSPosition

    Private acceptThraedFlag As Boolean = True
    ''' <summary>
    ''' The receive loop accepts only while this is False; KOMMICSclose resets it so the next pass
    ''' listens again.
    ''' </summary>
    Private connectionFlag As Boolean = False
    Private positionFlag As Boolean = False

    Private receiveText As String
    Private receiveSubtext As String

    Private Property commandType As String
    ''' <summary>
    ''' A Short, so a payload holds at most 32767 bytes; getHeadder treats a negative value as
    ''' failure.
    ''' </summary>
    Private Property dataSize As Short

    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    '-------------------------------------------------------
    Public Sub New(ByVal ipAdrs As IPAddress, ByVal portNo As Integer)

        MyBase.New(ipAdrs, portNo)

        Dim acceptLoopThreadDelegate As New System.Threading.ThreadStart(AddressOf Me.acceptLoopThread)

        ' The worker runs before the constructor returns and, as a foreground thread, keeps the
        ' process alive until ConnectClose stops it.
        acceptThraed = New System.Threading.Thread(acceptLoopThreadDelegate)
        acceptThraed.Start()

    End Sub
    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    '-------------------------------------------------------
    Private Sub acceptLoopThread()

        Dim result As Boolean

        Try
            ' Each pass accepts if needed, reads the 4-byte header, then reads and dispatches the
            ' payload. Any exception closes the connection and the loop continues, so only
            ' ConnectClose ends it.
            While acceptThraedFlag
                Try

                'If there is no accept, the Accept
                If connectionFlag = False Then
                    KOMMICSaccept()
                End If
                If socketClient IsNot Nothing Then

                    result = getHeadder(socketClient)

                    If result = True Then

                        result = getDataSection(socketClient)
                    Else
                        ' The peer closing or a negative size closes both client and listener; the
                        ' next pass sees connectionFlag False and listens again.
                        KOMMICSclose()
                    End If

                End If

                Catch ex As Exception
                    KOMMICSclose()
                End Try
            End While

            If connectionFlag = True Then
                KOMMICSclose()
            End If
        Catch ex As Exception

        End Try

    End Sub

    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    '-------------------------------------------------------
    Private Sub KOMMICSaccept()

        Try
            Dim acceptThread As Threading.Thread


            Start()

            ' AcceptSocket blocks and Join waits for it, so this returns only once a client
            ' connects or the accept fails; Start is needed each time because KOMMICSclose stops
            ' the listener.
            acceptThread = New Threading.Thread(AddressOf KOMMICSthread)
            acceptThread.Start()
            acceptThread.Join()

        Catch ex As Exception

        End Try

    End Sub

    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    '-------------------------------------------------------
    Private Sub KOMMICSthread()

        Dim newclient As TcpClient
        Dim newSocket As Socket

        newclient = Nothing

        Try

            'Accept
            newSocket = AcceptSocket()
            newclient = New TcpClient()
            newclient.Client = newSocket
            socketClient = newclient
            connectionFlag = True
        Catch ex As Exception

        End Try
    End Sub

    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    'connection close
    '-------------------------------------------------------
    Private Sub KOMMICSclose()

        connectionFlag = False
        Try
            socketClient.Close()
            ' Stopping the listener means one client at a time; nothing new is accepted until
            ' KOMMICSaccept calls Start again.
            [Stop]()
        Catch ex As Exception

        End Try
    End Sub

    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    'connection close start
    '-------------------------------------------------------
    Public Sub ConnectClose()

        ' Cleared first so that, once the close below makes a blocked Read or AcceptSocket throw,
        ' the loop exits.
        acceptThraedFlag = False

        Try
            If connectionFlag = True Then
                socketClient.Close()
            End If
            [Stop]()
        Catch ex As Exception

        End Try

    End Sub
    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    'Header receive
    '-------------------------------------------------------
    Private Function getHeadder(client As TcpClient) As Boolean

        Dim stream As NetworkStream
        Dim n As Integer = 0
        Dim bytes(3) As Byte

        Try

            stream = client.GetStream()

            ' Byte 1 carries the command character and offset 2 the size read by GetInteger; byte
            ' 0 is not examined. A Read of 0 means the peer closed.
            n = stream.Read(bytes, 0, bytes.Length)

            If (n = 0) Then
                Return False
            End If

            Dim total As Integer = n
            ' Read may return fewer bytes than asked, so it repeats until all 4 arrive.
            While total < bytes.Length
                n = stream.Read(bytes, total, bytes.Length - total)
                If (n = 0) Then
                    Return False
                End If
                total = total + n
            End While

            ' ChrW maps the byte value to a character, e.g. 0x41 becomes "A".
            commandType = ChrW(bytes(1))
            dataSize = position.GetInteger(bytes, 2)
            If dataSize < 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    '-------------------------------------------------------
    ' KOMMICS protocol with Imoov
    'point receive
    '-------------------------------------------------------
    Private Function getDataSection(client As TcpClient) As Boolean

        Dim stream As NetworkStream
        Dim n As Integer = 0
        ' Sized from the header, so getHeadder must run first on the same stream; a dataSize of 0
        ' gives an empty buffer, Read returns 0 and the result is False.
        Dim bytes(CInt(dataSize) - 1) As Byte

        Try
            stream = client.GetStream()

            n = stream.Read(bytes, 0, bytes.Length)
            If (n = 0) Then
                Return False
            End If

            Dim total As Integer = n
            While total < CInt(dataSize)
                n = stream.Read(bytes, total, bytes.Length - total)
                If (n = 0) Then
                    Return False
                End If
                total = total + n
            End While

            ' Option Compare Text makes these matches case-insensitive, so a command byte 0x61
            ' ("a") is handled like "A"; other types are read, dropped and still return True.
            Select Case commandType

                Case "A"
                    position.renewPositionCommandA(bytes)
                Case "B"
                    position.renewPositionCommandB(bytes)
                Case "C"
                    position.renewPositionCommandC(bytes)

            End Select

            Return True
        Catch ex As Exception
            Throw ex

        End Try
    End Function
End Class
