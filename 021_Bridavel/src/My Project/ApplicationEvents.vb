Namespace My

    ''' <summary>
    ''' The start-up that the program's globals expect before the launcher opens: the settings under
    ''' the program title (defaults from defbridavel.ini on the first start), the culture chosen in
    ''' the settings and its job definitions, the exception log, the temporary folder, the robot links and the feature locks.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            InitializeGlobals()
        End Sub

        ''' <summary>
        ''' Sets up every global the forms read. The registry sections are those that
        ''' defbridavel.ini's tags name (COMMON, ROBOT, WORK).
        ''' </summary>
        Friend Shared Sub InitializeGlobals()
            g_RegData = New RegData
            g_RegData.CommonSection = "COMMON"
            g_RegData.RobotSection = "ROBOT"
            g_RegData.WorkSection = "WORK"
            g_RegData.WindowPosSection = "WINDOWPOS"
            ' First start: no settings yet, so the defaults shipped with the program are loaded.
            If GetAllSettings(My.Application.Info.Title, "COMMON") Is Nothing Then
                g_RegData.ReadAllReg(My.Application.Info.DirectoryPath & "\defbridavel.ini")
            End If

            ' Language 0 is Japanese, 1 English (frmSetting); a change applies at the next start.
            Dim cultureName As String = If(g_RegData.Language = "0", "ja-JP", "en-US")
            My.Application.ChangeCulture(cultureName)
            My.Application.ChangeUICulture(cultureName)
            ' The job definitions of that language, read once for every window that looks up ClsJobDefine.
            ClsEditorMgr.Instance.ReadJobDef()

            g_ExpLog = New clsExpLog
            IO.Directory.CreateDirectory(System.Windows.Forms.Application.StartupPath & clsExpLog.LOG_DIR)
            g_ExpLog.DelExpLog()

            g_TempFolder = My.Application.Info.DirectoryPath & "\TEMP"
            IO.Directory.CreateDirectory(g_TempFolder)

            For i As Integer = 0 To 3
                g_CommRemote(i) = New CCommRemote
                g_CommRemote(i).initRemote(CShort(i))
                g_CommPosition(i) = New CCommPosition
                g_TumonData(i) = New CTumonData
            Next
            g_KOMMICSPosition = New CKOMMICSPosition

            FeatureAccessManager.Initialize()
        End Sub
    End Class
End Namespace
