Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports Bridavel
Imports Xunit

''' <summary>
''' The facilities registration reading a controller backup, and the KOMMICS pose listener
''' (CKOMMICSrecieve) with a small sender. Needs a display (xvfb-run) and MONO_IOMAP=all.
''' </summary>
<Collection("Bridavel")>
Public Class ToolsTests

    Public Sub New()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        If g_RegData Is Nothing Then Bridavel.My.MyApplication.InitializeGlobals()
    End Sub

    <Fact>
    Public Sub FacilitiesRegistrationReadsCurrentsFromAC4Backup()
        ' A C4 backup: machine data BDC30\J-50.RBT (256-byte header, 2000 constants); from byte 256
        ' seven (current, output) pairs for power supply 1 and, 64 bytes on, for supply 2.
        Dim md(256 + 2000 * 4 - 1) As Byte
        For k As Integer = 0 To 6
            BitConverter.GetBytes(100 + k * 50).CopyTo(md, 256 + k * 8)
            BitConverter.GetBytes(60 + k * 25).CopyTo(md, 256 + k * 8 + 4)
            BitConverter.GetBytes(80 + k * 40).CopyTo(md, 256 + 64 + k * 8)
            BitConverter.GetBytes(50 + k * 20).CopyTo(md, 256 + 64 + k * 8 + 4)
        Next
        Dim backup As String = Path.Combine(Path.GetTempPath(), "bcomm_backup_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(backup, "BDC30"))
        Dim file As String = Path.Combine(backup, "BDC30", "J-50.RBT")
        IO.File.WriteAllBytes(file, md)

        Dim f As New frmFacilitiesRegistration()
        f.Show()
        Application.DoEvents()
        Try
            f.ComboBoxWeldingRobot.SelectedIndex = 1              ' C4
            f.ComboBoxWeldingPowerSupply.SelectedIndex = 0
            f.ComboBoxWireMaterial.SelectedIndex = 0
            f.ComboBoxWireDiameter.SelectedIndex = 0
            f.ComboBoxWeldingMethod1.SelectedIndex = 0
            f.ComboBoxWireExtension1.SelectedIndex = 0
            f.ComboBoxWeldingMethod2.SelectedIndex = 1
            f.ComboBoxWireExtension2.SelectedIndex = 0
            ' The "load from data" buttons ask for the backup folder and then read this file.
            Dim load As Reflection.MethodInfo = GetType(frmFacilitiesRegistration).GetMethod("LoadBinalyData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.True(CBool(load.Invoke(f, {file})))
            Assert.Equal(100, CInt(f.DataGridView1.Rows(0).Cells(1).Value))
            Assert.Equal(400, CInt(f.DataGridView1.Rows(0).Cells(7).Value))
            Assert.Equal(320, CInt(f.DataGridView2.Rows(0).Cells(7).Value))
            Assert.Equal(60, CInt(f.DataGridView1.Rows(1).Cells(1).Value))
            ' Feed follows from the output through the equipment's coefficients: it rises with it.
            Dim feed1 As Double = Double.Parse(CStr(f.DataGridView1.Rows(2).Cells(1).Value))
            Dim feed7 As Double = Double.Parse(CStr(f.DataGridView1.Rows(2).Cells(7).Value))
            Assert.True(feed1 > 0 AndAlso feed7 > feed1)
            Assert.Equal("", CStr(f.DataGridView3.Rows(0).Cells(1).Value))
        Finally
            f.Close()
            Directory.Delete(backup, True)
        End Try
    End Sub

    <Fact>
    Public Sub KommicsPosePushMovesRobotOne()
        Dim kin As New CKinematicG
        kin.jiku = {0.45, 0.15, 0.6, 0.15, 0.64, 0.1, 0, 0, 0, 0, 0, 0}
        g_RobotKinematic(0, 0) = kin
        ' The pose the KOMMICS program pushes: x,y,z in 1/100000 m, a,b,c in 1/100 degree.
        Dim x As Double = 0.8, y As Double = 0.1, z As Double = 0.7
        Dim a As Integer = 0, b As Integer = 90, c As Integer = 0
        Dim expected As New CKinematicG With {.jiku = kin.jiku, .X = x, .Y = y, .Z = z, .a = a, .b = b, .c = c, .sp = 0}
        Assert.True(expected.Cbtop(True) OrElse expected.Cbtop(False))

        Dim payload(25 + 1 + 12 + 6 + 12 + 24 - 1) As Byte
        payload(25) = 0                                                       ' sp
        BitConverter.GetBytes(CInt(x * 100000)).CopyTo(payload, 26)
        BitConverter.GetBytes(CInt(y * 100000)).CopyTo(payload, 30)
        BitConverter.GetBytes(CInt(z * 100000)).CopyTo(payload, 34)
        BitConverter.GetBytes(CShort(a * 100)).CopyTo(payload, 38)
        BitConverter.GetBytes(CShort(b * 100)).CopyTo(payload, 40)
        BitConverter.GetBytes(CShort(c * 100)).CopyTo(payload, 42)
        BitConverter.GetBytes(12300).CopyTo(payload, 44)                      ' external axis 1: 123
        Dim head() As Byte = {0, AscW("A"c), 0, 0}
        BitConverter.GetBytes(CShort(payload.Length)).CopyTo(head, 2)

        g_KOMMICSflg = True
        g_KOMMICSPosition.initKOMMICS()
        Try
            Using client As New TcpClient()
                Dim t As DateTime = Now
                Do
                    Try
                        client.Connect("127.0.0.1", 50000)
                        Exit Do
                    Catch ex As SocketException When (Now - t).TotalSeconds < 5
                        Threading.Thread.Sleep(100)
                    End Try
                Loop
                Dim s As NetworkStream = client.GetStream()
                s.Write(head, 0, head.Length)
                s.Write(payload, 0, payload.Length)
                t = Now
                Do While g_RobotPosition(0, 6) <> 123 AndAlso (Now - t).TotalSeconds < 5
                    Threading.Thread.Sleep(50)
                Loop
            End Using
            For i As Integer = 0 To 5
                Assert.Equal(expected.angle(i), CDbl(g_RobotPosition(0, i)), 2)
            Next
            Assert.Equal(123.0F, g_RobotPosition(0, 6))
        Finally
            g_KOMMICSflg = False
            g_KOMMICSPosition.initKOMMICS()
            g_RobotKinematic(0, 0) = Nothing
        End Try
    End Sub

End Class
