''' <summary>
''' Reusable dialog that asks for a tag name and a layer. Instance returns one shared form,
''' rebuilding it once disposed; callers may preset m_TagName before showing it. On load, labels and
''' up to eight layer choices come from resources. OK checks the text, stores m_Layer and m_TagName,
''' and closes with OK; Cancel closes without touching either property.
''' </summary>
Friend Class frmInput
    Private Shared _instance As frmInput
    Public Shared ReadOnly Property Instance() As frmInput
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmInput
            End If
            Return _instance
        End Get
    End Property

    Public Property m_Layer As String
    Public Property m_TagName As String

    Private Sub frmInput_Load(sender As Object, e As EventArgs) Handles Me.Load

        _lbl_Tag.Text = My.Resources.ResourceManager.GetString("FF_Input_01")
        _lbl_layer.Text = My.Resources.ResourceManager.GetString("FF_Input_02")
        _btn_OK.Text = My.Resources.ResourceManager.GetString("FF_Input_03")
        _btn_Cancel.Text = My.Resources.ResourceManager.GetString("FF_Input_04")

        Dim strHcAddLayer As New List(Of String)
        For i = 0 To 7
            ' Builds keys FF_Make_200 to FF_Make_207; for i = 3 the key is "FF_Make_203".
            Dim Ftag = "FF_Make_" & (200 + i).ToString("000")
            strHcAddLayer.Add(My.Resources.ResourceManager.GetString(Ftag))
        Next
        For Each s In strHcAddLayer
            ' Equal texts are added once, so the list may hold fewer than eight entries and later
            ' indexes shift down.
            If Not _cbo_layer.Items.Contains(s) Then
                _cbo_layer.Items.Add(s)
            End If
        Next
        _cbo_layer.SelectedIndex = 0
        If m_TagName IsNot Nothing Then
            _txt_Tag.Text = m_TagName
        End If

    End Sub

    Private Sub _btn_OK_Click(sender As Object, e As EventArgs) Handles _btn_OK.Click

        If String.IsNullOrEmpty(_txt_Tag.Text) Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Input_05"))
            Exit Sub
        End If
        If _txt_Tag.Text.Contains(",") Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Input_06"))
            Exit Sub
        End If
        ' Stores the position as text, so the third entry gives "2", not its label.
        m_Layer = _cbo_layer.SelectedIndex.ToString
        m_TagName = _txt_Tag.Text

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub _btn_Cancel_Click(sender As Object, e As EventArgs) Handles _btn_Cancel.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub _txt_Tag_KeyDown(sender As Object, e As KeyEventArgs) Handles _txt_Tag.KeyDown

        ' Enter runs the same validation and close path as clicking OK.
        If e.KeyCode = Keys.Enter Then _btn_OK_Click(Nothing, Nothing)

    End Sub

End Class
