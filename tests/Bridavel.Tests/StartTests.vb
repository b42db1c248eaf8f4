Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The program's start-up, as the application framework runs it before the launcher opens.
''' Needs a display (xvfb-run).
''' </summary>
<Collection("Bridavel")>
Public Class StartTests

    <Fact>
    Public Sub StartUpOpensTheLauncherAndTheViewWithTheirMenus()
        ' First start: no settings stored yet under the program's title.
        Dim title As String = Bridavel.My.MyProject.Application.Info.Title
        If GetAllSettings(title, "COMMON") IsNot Nothing Then DeleteSetting(title)
        Bridavel.My.MyApplication.InitializeGlobals()

        ' Settings from the defaults shipped with the program: every robot link on this machine.
        For i As Short = 0 To 3
            Assert.Equal("127.0.0.1", Bridavel.g_RegData.RobotIPAddr(i))
            Assert.NotNull(Bridavel.g_CommRemote(i))
            Assert.NotNull(Bridavel.g_CommPosition(i))
        Next
        Assert.NotNull(Bridavel.g_KOMMICSPosition)

        Dim launcher As Bridavel.frmControl = Bridavel.frmControl.Instance
        launcher.Show()
        Application.DoEvents()
        Assert.True(launcher.Visible)
        Assert.Same(Bridavel.ClsEditorMgr.Instance, launcher.m_CEditorMgr)

        ' A robot's job folder is what the launcher's default property hands to the view and the emulator.
        Dim folder As String = IO.Path.GetTempPath()
        launcher.txtJob2.Text = folder
        launcher.chkJob2.Checked = True
        Assert.Equal(folder, CStr(launcher(1)))
        Assert.True(launcher.isJobChecked(1))

        Dim view As Bridavel.frmView = Bridavel.frmView.Instance
        view.Show()
        Application.DoEvents()
        Dim menus As New List(Of String)
        For Each item As ToolStripItem In view._MainMenu.Items
            menus.Add(item.Name)
        Next
        Assert.Equal({"mnFile", "mnDisp", "mnLayer", "mnTool", "mnTest", "mnRemote", "mnHelp"}, menus.ToArray())
        ' The menu texts come from the resources when the view loads.
        Assert.Equal(Bridavel.My.Resources.ResourceManager.GetString("str410"), view.mnDisp.Text)
        Assert.Equal(20, view._PopupMenu.Items.Count)

        view.Close()
        launcher.Close()
    End Sub

End Class
