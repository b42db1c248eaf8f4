Imports System.IO
Imports System.Windows.Forms
Imports Bridavel
Imports Xunit

''' <summary>
''' The facilities registration reading a controller backup. Needs a display (xvfb-run) and MONO_IOMAP=all.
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

    ''' <summary>
    ''' The registered equipment, the registration opened: a facilities file opened in it shows in the form, and
    ''' Cancel leaves the registered equipment as it was.
    ''' </summary>
    <Fact>
    Public Sub FacilitiesFileOpenedAndCancelledLeavesTheRegisteredEquipment()
        RegisterEquipment()
        Dim file As String = Path.Combine(Path.GetTempPath(), "bcomm_facilities_" & Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllLines(file, {"Data type,value,comment", "FacilitiesName,Cell 2,name", "PowerSupply1Current1,120,current"})
        Dim f As New frmFacilitiesRegistration()
        f.Show()
        Application.DoEvents()
        Try
            ToolJobsTests.AnswerFileDialog(file, "Open")
            f.ButtonOpen.PerformClick()
            Assert.Equal("Cell 2", f.TextBoxFacilitiesName.Text)
            f.ButtonCancel.PerformClick()
            Assert.Equal("Cell 1", FacilitiesInformationSettingData.Instance.FacilitiesName)
            Assert.Equal("100", FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(0).Current(0))
        Finally
            f.Close()
            IO.File.Delete(file)
        End Try
    End Sub

End Class
