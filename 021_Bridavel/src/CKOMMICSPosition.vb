Imports System.Net
Imports System.Net.Sockets

'----------------------------------------------------------
' KOMMICS point info disassembly and save
'----------------------------------------------------------
Friend Class CKOMMICSPosition

    'Const
    Public Const mc_ipString As String = "127.0.0.1"
    Public Const mc_portNo As Integer = 50000
    'Variable
    Public ipAdrs As System.Net.IPAddress = IPAddress.Parse(mc_ipString)
    Private KOMMICScomm As CKOMMICSrecieve
    Private isAlive As Boolean
    Private isSpecial(5) As Integer

    '-------------------------------------------------------
    ' KOMMICS initial check
    '-------------------------------------------------------
    Public Sub initKOMMICS()

        'If set KOMMICS connection flag, it and not connecting, connection start
        If g_KOMMICSflg = True And isAlive = False Then
            g_KOMMICSPosition.KOMMICSstart()
            isAlive = True

        ElseIf g_KOMMICSflg = False Then
            g_KOMMICSPosition.close()
        End If


    End Sub

    '-------------------------------------------------------
    ' KOMMICS start functoin
    '-------------------------------------------------------
    Public Sub KOMMICSstart()
        KOMMICScomm = New CKOMMICSrecieve(ipAdrs, mc_portNo)
    End Sub

    '------------------------------------------------------------
    ' KOMMICS close
    '------------------------------------------------------------
    Public Sub close()

        If KOMMICScomm IsNot Nothing Then
            KOMMICScomm.ConnectClose()
        End If
        isAlive = False
    End Sub
    '-----------------------------------------------------------
    ' KOMMICS Integer[4byte] get function
    '-----------------------------------------------------------
    Public Function GetLong(ByVal inpByte As Byte(), ByVal st As Short) As Integer
        Return BitConverter.ToInt32(inpByte, st)
    End Function
    Public Function GetInteger(ByVal inpByte As Byte(), ByVal st As Short) As Short

        Return BitConverter.ToInt16(inpByte, st)
    End Function
    '------------------------------------------------------------
    ' KOMMICS-A information eporting completion
    '------------------------------------------------------------
    Public Sub renewPositionCommandA(ByVal recieveData As Byte())

        Try

            Dim i As Integer
            Dim j As Integer
            Dim data1(5) As Integer
            Dim data2 As Integer
            Dim data3(2) As Integer
            Dim data4(2) As Integer
            Dim data5(2) As Integer
            Dim data6(5) As Integer

            '1 set pot pos is data order
            j = 1

            'For data1(Pot pos) get
            For i = 0 To 5

                'Move unit is um by "Millimeters" 
                data1(i) = CInt(GetLong(recieveData, j) / 100.0F)

                '32bit is After the 4 byte +
                j = j + 4

            Next i


            'Unit speed is 0.01mm/sec Conversion 
            data2 = recieveData(25)

            'Unit speed is "Millimeters" Conversion
            j = j + 1

            For i = 0 To 2

                'For data3(Parametar item div) get
                data3(i) = CInt(GetLong(recieveData, j) / 100.0F)

                '32bit is After the 4 byte +
                j = j + 4

            Next i


            For i = 0 To 2

                'For data4(Parametar item num), data3(Comment) get
                data4(i) = CInt(GetInteger(recieveData, j) / 100.0F)

                '16bit is After the 2 byte +
                j = j + 2
            Next i

            With g_RobotKinematic(0, 0)
                .x = data3(0) / 1000 '.1MILE mm -> um
                .y = data3(1) / 1000
                .z = data3(2) / 1000
                .sp = data2
                .a = data4(0)
                .b = data4(1)
                .c = data4(2)

                'If cbtop is False, it is not allowed to work so skip the angles
                If Not (.cbtop(True) = False AndAlso .cbtop(False) = False) Then

                    'If cbtop is True, it is allowed to work so get the value
                    For i = 0 To 5

                        'For data5(Axis count rotate angle) assign value setup
                        g_RobotPosition(0, i) = .angle(i)

                    Next i
                End If
            End With

            For i = 0 To 2

                data5(i) = CInt(GetLong(recieveData, j) / 100.0F)

                'Robot tool point unit is "um" assign value setup
                g_RobotPosition(0, i + 6) = data5(i)
                '32bit byte add +
                j = j + 4

            Next i

            For i = 0 To 5

                If isSpecial(i) = 1 Then

                    data6(i) = CInt(GetLong(recieveData, j) / 100.0F)
                    '16bit value assign into g_PositionerPosition
                    g_PositionerPosition(0, i) = data6(i)

                ElseIf isSpecial(i) = 0 Then

                    data6(i) = CInt(GetLong(recieveData, j) / 100.0F)
                    '12bit value assign into g_PositionerPosition
                    g_PositionerPosition(0, i) = data6(i)

                ElseIf isSpecial(i) = 2 Then

                    data6(i) = CInt(GetLong(recieveData, j) / 100.0F)
                    '16bit value assign into g_PositionerPosition
                    g_PositionerPosition(0, i) = data6(i)
                End If
                j = j + 4

            Next i


        Catch ex As Exception

        End Try
    End Sub
    '------------------------------------------------------------
    ' KOMMICS-B information eporting completion
    '------------------------------------------------------------
    Public Sub renewPositionCommandB(ByVal recieveData As Byte())

        Try

            Dim j As Integer
            Dim k As Integer
            Dim l As Integer
            Dim data1(5) As Integer
            Dim data2 As Integer
            Dim data3(2) As Integer
            Dim data4(2) As Integer
            Dim data5(2) As Integer
            Dim data6(5) As Integer
            Dim motSTY(4) As Integer

            '1 set pot pos is data order get
            l = 0

            'mot type get
            For j = 0 To 3

                motSTY(j) = recieveData(l)
                l = l + 80
            Next j

            For k = 0 To 3

                'mot type check robot data get
                If motSTY(k) > 0 And motSTY(k) < 5 Then

                    'Robot data start space add
                    l = 1 + k * 80
                    'point axis data get
                    For j = 0 To 5

                        'Move unit is um by "Millimeters" 
                        data1(j) = CInt(GetLong(recieveData, l) / 100.0F)

                        '32bit is After the 4 byte +
                        l = l + 4

                    Next j


                    'Unit speed is 0.01mm/sec Conversion 
                    data2 = recieveData(l)

                    'Unit speed is "Millimeters" Conversion
                    l = l + 1

                    For j = 0 To 2

                        'For data3(Parametar item div) get
                        data3(j) = CInt(GetLong(recieveData, l) / 100.0F)

                        '32bit is After the 4 byte +
                        l = l + 4

                    Next j


                    For j = 0 To 2

                        'For data4(Parametar item num), data3(Comment) get
                        data4(j) = CInt(GetInteger(recieveData, l) / 100.0F)

                        '16bit is After the 2 byte +
                        l = l + 2
                    Next j


                    If g_RobotKinematic(motSTY(k) - 1, 0) IsNot Nothing Then

                        With g_RobotKinematic(motSTY(k) - 1, 0)
                            .x = data3(0) / 1000 '.1MILE mm -> um
                            .y = data3(1) / 1000
                            .z = data3(2) / 1000
                            .sp = data2
                            .a = data4(0)
                            .b = data4(1)
                            .c = data4(2)

                            'If cbtop is False, it is not allowed to work so skip the angles
                            If Not (.cbtop(True) = False AndAlso .cbtop(False) = False) Then

                                'If cbtop is True, it is allowed to work so get the value
                                For j = 0 To 5

                                    'For data5(Axis count rotate angle) assign value setup
                                    g_RobotPosition(motSTY(k) - 1, j) = .angle(j)
                                Next j
                            End If
                        End With

                    End If

                    For j = 0 To 2

                        data5(j) = CInt(GetLong(recieveData, l) / 100.0F)

                        'Robot tool point unit is "um" assign value setup
                        g_RobotPosition(motSTY(k) - 1, j + 6) = data5(j)

                        '32bit byte add +
                        l = l + 4

                    Next j
                End If
                'Positioner Data (a,b,c,d,e,f) start
                l = 56

                For j = 0 To 5

                    If isSpecial(j) = 1 Then
                        '16bit check
                        data6(j) = CInt(GetLong(recieveData, l) / 100.0F)
                        '16bit value assign into g_PositionerPosition
                        g_PositionerPosition(0, j) = data6(j)

                    ElseIf isSpecial(j) = 0 Then

                        data6(j) = CInt(GetLong(recieveData, l) / 100.0F)
                        '12bit value assign into g_PositionerPosition
                        g_PositionerPosition(0, j) = data6(j)

                    ElseIf isSpecial(j) = 2 Then

                        data6(j) = CInt(GetLong(recieveData, l) / 100.0F)
                        '16bit value assign into g_PositionerPosition
                        g_PositionerPosition(0, j) = data6(j)

                    End If
                    l = l + 4

                Next j


            Next k


        Catch ex As Exception

        End Try
    End Sub

    '------------------------------------------------------------
    ' KOMMICS-C information eporting completion
    '------------------------------------------------------------
    Public Sub renewPositionCommandC(ByVal recieveData As Byte())

        Try

            Dim i As Integer
            Dim j As Integer
            Dim data1(5) As Integer
            Dim data2 As Integer
            Dim data3(2) As Integer
            Dim data4(2) As Integer
            Dim data5(2) As Integer
            Dim data6(5) As Integer

            '1 set pot pos is data order
            j = 1

            'For data1(Pot pos) get
            For i = 0 To 5

                'Move unit is um by "Millimeters" 
                data1(i) = CInt(GetLong(recieveData, j) / 100.0F)

                '32bit is After the 4 byte +
                j = j + 4

            Next i


            'Unit speed is 0.01mm/sec Conversion 
            data2 = recieveData(25)

            'Unit speed is "Millimeters" Conversion
            j = j + 1

            For i = 0 To 2

                'For data3(Parametar item div) get
                data3(i) = CInt(GetLong(recieveData, j) / 100.0F)

                '32bit is After the 4 byte +
                j = j + 4

            Next i


            For i = 0 To 2

                'For data4(Parametar item num), data3(Comment) get
                data4(i) = CInt(GetInteger(recieveData, j) / 100.0F)

                '16bit is After the 2 byte +
                j = j + 2
            Next i


            For i = 0 To 2

                data5(i) = CInt(GetLong(recieveData, j) / 100.0F)

                'Robot tool point unit is "um" assign value setup
                g_RobotPosition(0, i + 6) = data5(i)

                '32bit byte add +
                j = j + 4

            Next i


            For i = 0 To 5

                If isSpecial(i) = 1 Then

                    data6(i) = CInt(GetLong(recieveData, j) / 100.0F)
                    '16bit value assign into g_PositionerPosition
                    g_PositionerPosition(0, i) = data6(i)

                ElseIf isSpecial(i) = 0 Then

                    data6(i) = CInt(GetLong(recieveData, j) / 100.0F)
                    '12bit value assign into g_PositionerPosition
                    g_PositionerPosition(0, i) = data6(i)

                ElseIf isSpecial(i) = 2 Then

                    data6(i) = CInt(GetLong(recieveData, j) / 100.0F)
                    '16bit value assign into g_PositionerPosition
                    g_PositionerPosition(0, i) = data6(i)
                End If

                j = j + 4

            Next i

        Catch ex As Exception

        End Try
    End Sub

    '-------------------------------------------------------
    ' check SpecialSlide
    '-------------------------------------------------------
    Public Sub checkSpecialSlide()
        Dim i As Integer
        For i = 0 To 5

            isSpecial(i) = 0

        Next i


    End Sub

End Class
