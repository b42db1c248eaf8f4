' Shows the lockable features in two grids, one for the Additional category and one for all
' others, lets the user switch each on or off, and saves the choices. The constructor localizes
' the text and then fills the grids from FeatureAccessManager. Each row is tagged with its
' definition, and its starting state is stored in m_rowStates. Switching a feature on requires a
' password checked against the feature's category. OK collects every row's state by key and passes
' it to SaveLocalAccess.
Imports System.Collections.Generic

Public Class frmFeatureAccessSetting
    ''' <summary>
    ''' Last accepted checked state of each grid row, which tells an off-to-on change from other
    ''' changes. Every row must be present, because the value-changed handler indexes it directly.
    ''' </summary>
    Private ReadOnly m_rowStates As New Dictionary(Of DataGridViewRow, Boolean)
    ''' <summary>
    ''' Set while code writes checkbox values, so CellValueChanged ignores those writes.
    ''' </summary>
    Private m_suppressCheckEvent As Boolean

    Public Sub New()
        'Designer の初期化を呼び出す
        InitializeComponent()
        ' ローカライズを適用する
        LocalizeControls()
        ' 機能制御行を初期化する
        InitializeFeatureControls()
    End Sub

    Private Sub LocalizeControls()
        Text = GetResource("FeatureAccess_Title")
        lblInstruction.Text = GetResource("FeatureAccess_Instruction")
        grpAdditional.Text = GetResource("FeatureAccess_Category_Additional")
        grpRestricted.Text = GetResource("FeatureAccess_Category_Restricted")
        colAdditionalEnabled.HeaderText = GetResource("FeatureAccess_EnabledColumn")
        colAdditionalName.HeaderText = GetResource("FeatureAccess_NameColumn")
        colAdditionalDescription.HeaderText = GetResource("FeatureAccess_DescriptionColumn")
        colRestrictedEnabled.HeaderText = GetResource("FeatureAccess_EnabledColumn")
        colRestrictedName.HeaderText = GetResource("FeatureAccess_NameColumn")
        colRestrictedDescription.HeaderText = GetResource("FeatureAccess_DescriptionColumn")
        lblNotice.Text = GetResource("FeatureAccess_RestartNotice")
        btnOk.Text = GetResource("FeatureAccess_Ok")
        btnCancel.Text = GetResource("FeatureAccess_Cancel")
    End Sub

    Private Sub InitializeFeatureControls()
        ' Keeps the handler from running for rows that are not yet recorded in m_rowStates.
        m_suppressCheckEvent = True
        Try
            dgvAdditionalFeatures.Rows.Clear()
            dgvRestrictedFeatures.Rows.Clear()
            m_rowStates.Clear()

            For Each definition In FeatureAccessManager.GetLockedDefinitions()
                Dim targetGrid = If(definition.Category = FeatureAccessManager.FeatureCategory.Additional, dgvAdditionalFeatures, dgvRestrictedFeatures)
                Dim isEnabled = FeatureAccessManager.GetLocalAccess(definition.Key)
                ' Values follow column order: checkbox, name, description. Both handlers assume
                ' column 0 is the checkbox.
                Dim rowIndex = targetGrid.Rows.Add(isEnabled, GetResource(definition.DisplayNameKey), GetResource(definition.DescriptionKey))
                Dim row = targetGrid.Rows(rowIndex)
                row.Tag = definition
                m_rowStates.Add(row, isEnabled)
            Next
        Finally
            m_suppressCheckEvent = False
        End Try
        ' A group whose grid has no rows is hidden.
        grpAdditional.Visible = dgvAdditionalFeatures.Rows.Count > 0
        grpRestricted.Visible = dgvRestrictedFeatures.Rows.Count > 0
    End Sub

    Private Sub FeatureGrid_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles _
        dgvAdditionalFeatures.CurrentCellDirtyStateChanged,
        dgvRestrictedFeatures.CurrentCellDirtyStateChanged
        Dim grid = CType(sender, DataGridView)
        ' A checkbox edit stays pending until the cell loses focus. Committing it here makes
        ' CellValueChanged fire as soon as the box is clicked.
        If grid.IsCurrentCellDirty Then
            grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub FeatureGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles _
        dgvAdditionalFeatures.CellValueChanged,
        dgvRestrictedFeatures.CellValueChanged
        ' Skips the header row and every column except the checkbox.
        If m_suppressCheckEvent OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> 0 Then
            Return
        End If

        Dim grid = CType(sender, DataGridView)
        Dim row = grid.Rows(e.RowIndex)
        Dim previousValue = m_rowStates(row)
        Dim newValue = Convert.ToBoolean(row.Cells(0).Value)

        ' Only a change from unchecked to checked asks for a password. Unchecking is accepted
        ' without a prompt.
        If newValue AndAlso Not previousValue Then
            Dim definition = CType(row.Tag, FeatureAccessManager.FeatureDefinition)
            Dim password As String = Nothing
            ' Short-circuits, so VerifyPassword runs only when the dialog returned OK.
            If Not TryInputPassword(password) OrElse Not FeatureAccessManager.VerifyPassword(definition.Category, password) Then
                m_suppressCheckEvent = True
                Try
                    ' This write would raise CellValueChanged again, so the flag mutes it.
                    row.Cells(0).Value = False
                Finally
                    m_suppressCheckEvent = False
                End Try
                m_rowStates(row) = False
                ' The password is Nothing only after a cancel. A cancel therefore reverts
                ' silently, while a wrong password shows a warning.
                If password IsNot Nothing Then
                    MessageBox.Show(Me, GetResource("FeatureAccess_PasswordIncorrect"), Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return
            End If
        End If

        m_rowStates(row) = newValue
    End Sub

    Private Function TryInputPassword(ByRef password As String) As Boolean
        Using dialog As New frmFeatureAccessPassword()
            If dialog.ShowDialog(Me) <> DialogResult.OK Then
                password = Nothing
                Return False
            End If
            password = dialog.Password
            Return True
        End Using
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' Add throws on a key that appears twice across both grids. The Catch below reports
            ' this as a failed save and leaves the form open.
            Dim localAccess As New Dictionary(Of String, Boolean)(StringComparer.Ordinal)
            AddFeatureValues(dgvAdditionalFeatures, localAccess)
            AddFeatureValues(dgvRestrictedFeatures, localAccess)
            FeatureAccessManager.SaveLocalAccess(localAccess)
            MessageBox.Show(Me, GetResource("FeatureAccess_SaveSuccess"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            MessageBox.Show(Me, GetResource("FeatureAccess_SaveFailed") & Environment.NewLine & ex.Message,
                            Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Shared Sub AddFeatureValues(grid As DataGridView, values As IDictionary(Of String, Boolean))
        For Each row As DataGridViewRow In grid.Rows
            Dim definition = CType(row.Tag, FeatureAccessManager.FeatureDefinition)
            ' If the cell value is Nothing, Convert.ToBoolean gives False, so the feature is saved
            ' as off.
            values.Add(definition.Key, Convert.ToBoolean(row.Cells(0).Value))
        Next
    End Sub

    Private Shared Function GetResource(key As String) As String
        Dim value = My.Resources.Resources.ResourceManager.GetString(key)
        ' A missing or empty resource falls back to the key itself, so the text "FeatureAccess_Ok"
        ' would appear on the button.
        Return If(String.IsNullOrEmpty(value), key, value)
    End Function
End Class
