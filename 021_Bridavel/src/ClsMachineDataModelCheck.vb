''' <summary>
''' Checks the robot axis lengths and tool parameters stored in a job folder against the model
''' values from ClsChkModel for the same robot, and shows a warning dialog for any differences.
''' Check is the entry point: it stops without a message when the folder is missing or Kind is
''' neither 0 nor 1, then runs the axis-length check and then the tool-parameter check, and each can
''' show its own dialog. For Kind 0, both checks read job file 50000 through ClsMachineData. For
''' Kind 1, axis lengths come from file 50100 and tool parameters from file 50300 through
''' ClsC5EnvData. A missing or unreadable file skips that check without a message.
''' </summary>
Public Class ClsMachineDataModelCheck
    ''' <summary>
    ''' MACHINE DATA（機械データ）の読込後にE2P モデルとのチェックを行う
    ''' </summary>
    ''' <param name="RbtNo">ロボットNo</param>
    ''' <param name="JobFolder">JOBフォルダパス</param>
    ''' <param name="Kind">機種種別  0:C4,1:C5</param>
    ''' <param name="Owner">オーナーフォーム</param>
    Public Shared Sub Check(RbtNo As Integer, JobFolder As String, Kind As Integer, Owner As Form)
        ' With an empty path or a folder that does not exist, nothing is checked and nothing is
        ' shown.
        If String.IsNullOrEmpty(JobFolder) OrElse IO.Directory.Exists(JobFolder) = False Then Return

        Select Case Kind
            Case 0, 1 'C4/C5
            Case Else
                Return
        End Select

        ' The axis-length warning, if any, is shown and closed before the tool-parameter check
        ' starts. The two checks do not depend on each other's result.
        CheckAxisLengths(RbtNo, JobFolder, Kind, Owner)
        CheckToolParameters(RbtNo, JobFolder, Kind, Owner)
    End Sub

    ''' <summary>
    ''' 機種軸長 E2Pモデルとのチェック
    ''' </summary>
    ''' <param name="RbtNo">ロボットNo</param>
    ''' <param name="JobFolder">JOBフォルダパス</param>
    ''' <param name="Kind">機種種別  0:C4,1:C5</param>
    ''' <param name="Owner">オーナーフォーム</param>
    Private Shared Sub CheckAxisLengths(RbtNo As Integer, JobFolder As String, Kind As Integer, Owner As Form)
        Dim jFile As New ClsJobFile()

        ' Stays Nothing unless a file is read. The found flag keeps the comparison from running
        ' with it.
        Dim machineLengths As Integer() = Nothing
        Dim found As Boolean = False
        Dim sourceLabel As String
        Dim checkItemName As String
        Dim sourceFile As String

        ' For Kind 0, the source label and the check item name use the same MACHINE DATA string.
        ' For Kind 1, the source label is SYSTEM DATA and the check item name is a separate
        ' resource.
        If Kind = 0 Then
            sourceLabel = ClsResource.Instance.GetString("CJ_JobFile_02") 'MACHINE DATA
            checkItemName = sourceLabel
            sourceFile = ClsResource.Instance.GetString("FJ_Main_AxisLength_C4CheckItems")
            Dim filePath = IO.Path.Combine(JobFolder, jFile.JobDirName(50000), jFile.JobFileName(50000))

            If IO.File.Exists(filePath) Then
                Dim machineData As New ClsMachineData()
                If machineData.ReadFile(filePath) Then
                    machineLengths = machineData.GetC4RobotAxisLengths()
                    found = True
                End If
            End If
        Else
            sourceLabel = ClsResource.Instance.GetString("CJ_JobFile_07") 'SYSTEM DATA
            checkItemName = ClsResource.Instance.GetString("FJ_Main_AxisLength_SystemDataGenerated")
            sourceFile = ClsResource.Instance.GetString("FJ_Main_AxisLength_C5CheckItems")
            Dim filePath = IO.Path.Combine(JobFolder, jFile.JobDirName(50100), jFile.JobFileName(50100))
            If IO.File.Exists(filePath) Then
                Dim systemData As New ClsMachineData()
                If systemData.ReadFile(filePath) Then
                    Dim rLength As Integer = 0
                    Dim bwsLength As Integer = 0
                    ' found takes the Try result directly, so data that is read but yields no
                    ' lengths also skips the comparison. rLength and bwsLength are not used after
                    ' this call.
                    found = systemData.TryGetC5RobotAxisLengths(machineLengths, rLength, bwsLength)
                End If
            End If
        End If


        If Not found Then Return

        Dim model As New ClsChkModel()
        Dim mismatches As List(Of ClsChkModel.AXIS_LENGTH_MISMATCH) = model.GetAxisLengthMismatch(RbtNo, machineLengths)
        If mismatches.Count = 0 Then Return

        Dim detailLines As New System.Text.StringBuilder()
        ' The robot number is shown 1-based, so RbtNo 0 appears as 1.
        detailLines.AppendLine(String.Format(ClsResource.Instance.GetString("FJ_Main_AxisLength_RobotNo"), RbtNo + 1))
        For Each mismatch In mismatches
            ' Both lengths are divided by 100.0 for display. For example, a stored 12345 is shown
            ' as 123.45.
            detailLines.AppendLine(String.Format(ClsResource.Instance.GetString("FJ_Main_AxisLength_Detail"), mismatch.AxisNo, mismatch.ModelLength / 100.0, checkItemName, mismatch.ControllerLength / 100.0))
        Next

        ' TrimEnd drops the line break left by the last AppendLine.
        Dim message As String = String.Format(ClsResource.Instance.GetString("FJ_Main_AxisLength_Message"), sourceLabel, detailLines.ToString().TrimEnd(), sourceFile)

        MessageBox.Show(Owner, message, ClsResource.Instance.GetString("FJ_Main_AxisLength_Title"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' ツールパラメータ E2Pモデルとのチェック
    ''' </summary>
    ''' <param name="RbtNo">ロボットNo</param>
    ''' <param name="JobFolder">JOBフォルダパス</param>
    ''' <param name="Kind">機種種別  0:C4,1:C5</param>
    ''' <param name="Owner">オーナーフォーム</param>
    Private Shared Sub CheckToolParameters(RbtNo As Integer, JobFolder As String, Kind As Integer, Owner As Form)
        Dim jFile As New ClsJobFile()

        ' Bounds 7 and 5 give 8 tools × 6 values. Values are copied by position, so a tool that
        ' returns fewer than six values leaves the rest at 0.
        Dim machineParameters(7, 5) As Double
        Dim found As Boolean = False
        Dim sourceLabel As String = If(Kind = 0, My.Resources.ResourceManager.GetString("TC_ToolComp_MachineData"), My.Resources.ResourceManager.GetString("TC_ToolComp_EnvironmentData"))

        If Kind = 0 Then
            Dim filePath = IO.Path.Combine(JobFolder, jFile.JobDirName(50000), jFile.JobFileName(50000))
            If IO.File.Exists(filePath) Then
                ' MACHINE DATA読込 ツールパラメータ
                Dim machineData As New ClsMachineData()
                If machineData.ReadFile(filePath) Then
                    For toolNo As Integer = 0 To 7
                        ' In the Kind 0 path, the machine data reader is given job number 50000
                        ' along with the tool number 0 to 7.
                        Dim vals = machineData.GetToolParameter(50000, toolNo)
                        For i As Integer = 0 To vals.Length - 1
                            machineParameters(toolNo, i) = vals(i)
                        Next
                    Next
                    found = True
                End If
            End If
        Else
            ' C5/C6 ENV.DAT読込処理 ツールパラメータ
            Dim filePath = IO.Path.Combine(JobFolder, jFile.JobDirName(50300), jFile.JobFileName(50300))
            If IO.File.Exists(filePath) Then
                Dim envData As New ClsC5EnvData()
                If envData.ReadFile(filePath) Then
                    For toolNo As Integer = 0 To 7
                        Dim vals = envData.GetToolParameter(toolNo)
                        For i As Integer = 0 To vals.Length - 1
                            machineParameters(toolNo, i) = vals(i)
                        Next
                    Next
                    found = True
                End If
            End If
        End If

        ' The comparison runs only when the file exists and was read successfully.
        If Not found Then Return

        Dim model As New ClsChkModel()
        Dim mismatches As List(Of ClsChkModel.TOOL_PARAMETER_MISMATCH) = model.GetToolParameterMismatch(RbtNo, machineParameters)
        If mismatches.Count = 0 Then Return

        Dim detailLines As New System.Text.StringBuilder()
        ' Each mismatch adds four lines: a header with the robot (1-based) and tool number, the
        ' model row, the row from the read file, and a blank separator. TrimEnd removes the final
        ' blank line.
        For Each mismatch In mismatches
            detailLines.AppendLine(String.Format(My.Resources.ResourceManager.GetString("TC_ToolComp_ToolNo"), RbtNo + 1, mismatch.ToolNo))
            detailLines.AppendLine(String.Format(My.Resources.ResourceManager.GetString("TC_ToolComp_Parameter"), My.Resources.ResourceManager.GetString("TC_ToolComp_Model"), mismatch.ModelParameter(0), mismatch.ModelParameter(1), mismatch.ModelParameter(2), mismatch.ModelParameter(3), mismatch.ModelParameter(4), mismatch.ModelParameter(5)))
            detailLines.AppendLine(String.Format(My.Resources.ResourceManager.GetString("TC_ToolComp_Parameter"), sourceLabel, mismatch.MachineParameter(0), mismatch.MachineParameter(1), mismatch.MachineParameter(2), mismatch.MachineParameter(3), mismatch.MachineParameter(4), mismatch.MachineParameter(5)))
            detailLines.AppendLine()
        Next

        ' The format receives the detail block first and the source label second.
        Dim message As String = String.Format(My.Resources.ResourceManager.GetString("TC_Error_9"), detailLines.ToString().TrimEnd(), sourceLabel)

        MessageBox.Show(Owner, message, My.Resources.ResourceManager.GetString("TC_ToolComp_Title"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


End Class
