' A Windows Forms dialog that lists automatic job backups from AutoJobBackupService. The user can
' filter them by robot and by source-folder text, see details of the selected backup and copy it
' to a folder of their choice. Load sets the localized captions, fills the robot filter and then
' calls LoadHistory. LoadHistory caches the service's list in m_Backups, and every filter change
' rebuilds the grid from that cache without asking the service again. Each grid row keeps its
' metadata object in Tag, which the details label and the copy button read back.
Imports System.Globalization

Friend Class frmAutoJobBackupHistory
    ''' <summary>
    ''' Full, unfiltered backup list from the last successful GetBackups call. Filtering only reads
    ''' it, and it starts empty so a filter pass before loading simply finds no rows.
    ''' </summary>
    Private m_Backups As New List(Of AutoJobBackupMetadata)

    Private Sub frmAutoJobBackupHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_02")
        ColumnBackupDate.HeaderText = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_03")
        ColumnRobot.HeaderText = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_04")
        ColumnSourceFolder.HeaderText = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_05")
        ColumnJobCount.HeaderText = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_06")
        ColumnSize.HeaderText = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_07")
        ButtonCopy.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_09")
        ButtonClose.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_10")
        LabelDetails.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_11")
        LabelRobotFilter.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_19")
        LabelFolderFilter.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_20")

        ComboBoxRobotFilter.Items.Clear()
        ComboBoxRobotFilter.Items.Add(My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_21"))
        ' Index 0 is the "all robots" entry, so index n lines up with robot number n. ApplyFilter
        ' relies on this when it compares SelectedIndex with RobotNumber.
        For robot As Integer = 1 To 4
            ComboBoxRobotFilter.Items.Add("R" & robot.ToString(CultureInfo.InvariantCulture))
        Next
        ' Setting this raises SelectedIndexChanged, which FilterChanged forwards only once the
        ' form handle exists. At this point m_Backups is still empty.
        ComboBoxRobotFilter.SelectedIndex = 0

        LoadHistory()
        ' The total is the size of the whole backup folder, not of the filtered rows. It is
        ' computed outside LoadHistory's Try, so a failure here is not caught by that handler.
        LabelTotalSize.Text = String.Format(CultureInfo.CurrentCulture,
                                            My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_22"),
                                            FormatFileSize(AutoJobBackupService.GetBackupFolderSize()))
    End Sub

    Private Sub LoadHistory()
        ' The grid is emptied before fetching, so a failed GetBackups leaves no stale rows on
        ' screen while m_Backups keeps its previous contents.
        DataGridViewHistory.Rows.Clear()
        Try
            m_Backups = AutoJobBackupService.GetBackups()
            ApplyFilter()
        Catch ex As Exception
            MessageBox.Show(My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_13") &
                            Environment.NewLine & ex.Message,
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ApplyFilter()
        DataGridViewHistory.Rows.Clear()
        ' Zero means no robot filter. For example, index 2 keeps only backups whose RobotNumber is
        ' 2.
        Dim selectedRobot As Integer = ComboBoxRobotFilter.SelectedIndex
        Dim folderFilter As String = TextBoxFolderFilter.Text.Trim()
        For Each metadata As AutoJobBackupMetadata In m_Backups
            If selectedRobot > 0 AndAlso metadata.RobotNumber <> selectedRobot Then
                Continue For
            End If
            ' Case-insensitive substring match on the trimmed text, so "jobs" matches
            ' "C:\Data\JOBS\A". Text that trims to empty turns this filter off.
            If folderFilter <> "" AndAlso metadata.SourceFolderPath.IndexOf(folderFilter, StringComparison.CurrentCultureIgnoreCase) < 0 Then
                Continue For
            End If
            ' The Size cell stores the raw ArchiveSize number, and CellFormatting turns it into
            ' readable text only for display.
            Dim rowIndex As Integer = DataGridViewHistory.Rows.Add(
                metadata.LastConfirmedAt,
                "R" & metadata.RobotNumber.ToString(CultureInfo.InvariantCulture),
                metadata.SourceFolderPath,
                metadata.JobCount,
                metadata.ArchiveSize)
            ' GetSelectedMetadata reads this Tag back, so the detail view and the copy use the
            ' object itself and never re-parse the cell text.
            DataGridViewHistory.Rows(rowIndex).Tag = metadata
        Next

        ' Selecting the first row and then refreshing the details keeps the label in step even
        ' when the selection does not change.
        If DataGridViewHistory.Rows.Count > 0 Then
            DataGridViewHistory.Rows(0).Selected = True
            ShowSelectedDetails()
        Else
            LabelDetails.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_12")
        End If
    End Sub

    Private Sub FilterChanged(sender As Object, e As EventArgs) Handles ComboBoxRobotFilter.SelectedIndexChanged,
                                                                        TextBoxFolderFilter.TextChanged
        ' Skips filter events raised before the form handle exists, such as those fired while the
        ' controls are first set up.
        If Me.IsHandleCreated Then
            ApplyFilter()
        End If
    End Sub

    Private Sub DataGridViewHistory_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewHistory.SelectionChanged
        ShowSelectedDetails()
    End Sub

    Private Sub DataGridViewHistory_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridViewHistory.CellFormatting
        ' Only the size column is reformatted, and empty cells are left alone.
        If e.ColumnIndex = ColumnSize.Index AndAlso e.Value IsNot Nothing Then
            e.Value = FormatFileSize(Convert.ToInt64(e.Value, CultureInfo.InvariantCulture))
            e.FormattingApplied = True
        End If
    End Sub

    Private Sub ShowSelectedDetails()
        Dim metadata As AutoJobBackupMetadata = GetSelectedMetadata()
        If metadata Is Nothing Then
            LabelDetails.Text = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_11")
            Return
        End If

        ' The resource format string receives the robot label, the display folder name and the job
        ' count as arguments 0, 1 and 2. The full source path goes into the tooltip instead.
        LabelDetails.Text = String.Format(CultureInfo.CurrentCulture,
                                          My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_14"),
                                          "R" & metadata.RobotNumber.ToString(CultureInfo.InvariantCulture),
                                          metadata.DisplayFolderName,
                                          metadata.JobCount)
        ToolTipDetails.SetToolTip(LabelDetails, metadata.SourceFolderPath)
    End Sub

    Private Function GetSelectedMetadata() As AutoJobBackupMetadata
        If DataGridViewHistory.SelectedRows.Count = 0 Then
            Return Nothing
        End If
        ' Only the first selected row counts. TryCast yields Nothing when the Tag holds no
        ' metadata, which callers treat as "no selection".
        Return TryCast(DataGridViewHistory.SelectedRows(0).Tag, AutoJobBackupMetadata)
    End Function

    Private Sub ButtonCopy_Click(sender As Object, e As EventArgs) Handles ButtonCopy.Click
        Dim metadata As AutoJobBackupMetadata = GetSelectedMetadata()
        If metadata Is Nothing Then
            MessageBox.Show(My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_11"),
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return
        End If

        Dim selectFolderText As String = My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_15")
        Dim defaultFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        ' An empty result means the user cancelled the folder dialog, so the method returns
        ' without any message.
        Dim destinationFolder As String = mdlSelDir.SelectFolder(selectFolderText, defaultFolder)
        If String.IsNullOrEmpty(destinationFolder) Then
            Return
        End If

        Dim createdFolderName As String = ""
        Dim errorMessage As String = ""
        ' The created folder name and the error text are read from these two variables after the
        ' call and shown in the success or failure message.
        If AutoJobBackupService.CopyBackup(metadata, destinationFolder, createdFolderName, errorMessage) Then
            MessageBox.Show(String.Format(CultureInfo.CurrentCulture,
                                          My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_16"),
                                          createdFolderName),
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show(My.Resources.Resources.ResourceManager.GetString("FF_AutoBackup_17") &
                            Environment.NewLine & errorMessage,
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uses binary units with one decimal in the current culture, for example 1,572,864 bytes gives
    ''' "1.5 MB". Sizes below 1 KB still show as KB, so 512 bytes gives "0.5 KB".
    ''' </summary>
    Private Shared Function FormatFileSize(ByVal size As Long) As String
        If size >= 1024 * 1024 * 1024 Then
            Return (size / (1024 * 1024 * 1024)).ToString("N1", CultureInfo.CurrentCulture) & " GB"
        ElseIf size >= 1024 * 1024 Then
            Return (size / (1024 * 1024)).ToString("N1", CultureInfo.CurrentCulture) & " MB"
        End If
        ' Division with / yields a Double, so fractions of a KB survive rather than being
        ' truncated.
        Return (size / 1024).ToString("N1", CultureInfo.CurrentCulture) & " KB"
    End Function
End Class
