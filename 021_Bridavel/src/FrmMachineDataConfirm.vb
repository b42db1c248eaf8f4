''' <summary>
''' Confirmation dialog that lists pending machine data changes, each with its number, name, old
''' value and new value, and reports Save or Cancel through DialogResult. The constructor copies the
''' given changes, and the Load handler sets the localized texts and fills the grid from that copy.
''' </summary>
Public Class FrmMachineDataConfirm
    Public Sub New(changedData As IList(Of ChangedMachineData))
        InitializeComponent()

        ' Copying into a new list means that later adds or removes on the caller's collection
        ' change neither the rows nor the count shown.
        m_ChangedData = New List(Of ChangedMachineData)(changedData)
    End Sub

    Private Sub FrmMachineDataConfirm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = ClsResource.Instance.GetString("FJ_MachineDataConfirm_Title")
        ' The message resource is a format string whose {0} receives the number of changed items.
        LabelMessage.Text = String.Format(ClsResource.Instance.GetString("FJ_MachineDataConfirm_Message"), m_ChangedData.Count)
        ColumnDataNo.HeaderText = ClsResource.Instance.GetString("FJ_MachineDataConfirm_DataNo")
        ColumnDataName.HeaderText = ClsResource.Instance.GetString("FJ_MachineDataConfirm_DataName")
        ColumnBefore.HeaderText = ClsResource.Instance.GetString("FJ_MachineDataConfirm_Before")
        ColumnAfter.HeaderText = ClsResource.Instance.GetString("FJ_MachineDataConfirm_After")
        ButtonSave.Text = ClsResource.Instance.GetString("FJ_MachineDataConfirm_Save")
        ButtonCancel.Text = ClsResource.Instance.GetString("FJ_MachineDataConfirm_Cancel")

        For Each changedItem As ChangedMachineData In m_ChangedData
            ' The values fill cells in column order, and DataNo is zero-padded to four digits, so
            ' 7 shows as "No.0007".
            DgvChanges.Rows.Add("No." & changedItem.DataNo.ToString("0000"), changedItem.DataName, changedItem.BeforeValue, changedItem.AfterValue)
        Next
    End Sub

    Private ReadOnly m_ChangedData As IList(Of ChangedMachineData)

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        ' A caller using ShowDialog reads OK here, or Cancel from the other button, to decide
        ' whether to save.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Public Class ChangedMachineData
        Public Property DataNo As Integer
        Public Property DataName As String
        Public Property BeforeValue As String
        Public Property AfterValue As String
    End Class
End Class
