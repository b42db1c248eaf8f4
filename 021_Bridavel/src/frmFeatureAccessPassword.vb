Public Class frmFeatureAccessPassword

    Public Sub New()
        InitializeComponent()
        LocalizeControls()
    End Sub

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property

    Private Sub LocalizeControls()

        Me.Text = GetResource("FeatureAccess_PasswordTitle")
        lblPrompt.Text = GetResource("FeatureAccess_PasswordPrompt")
        btnOk.Text = GetResource("FeatureAccess_Ok")
        btnCancel.Text = GetResource("FeatureAccess_Cancel")

    End Sub

    Private Shared Function GetResource(key As String) As String
        Dim rv As Object = My.Resources.ResourceManager.GetString(key)

        Return CStr(If(String.IsNullOrEmpty(CStr(rv)), key, rv))
    End Function
End Class
