Partial Class frmInfo
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents _fraInfo_11 As System.Windows.Forms.GroupBox
    Public WithEvents _optSpeed4_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optSpeed4_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optSpeed4_2 As System.Windows.Forms.RadioButton
    Public WithEvents fraSpeed4 As System.Windows.Forms.GroupBox
    Public WithEvents _txtCrdnt_20 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_19 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_18 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_17 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_16 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_15 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtCrdnt_9 As System.Windows.Forms.TextBox
    Public WithEvents _lblCrdnt_20 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_19 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_18 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_17 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_16 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_15 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_14 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_13 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_12 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_11 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_10 As System.Windows.Forms.Label
    Public WithEvents _lblCrdnt_9 As System.Windows.Forms.Label
    Public WithEvents _fraInfo_9 As System.Windows.Forms.GroupBox
    Public WithEvents chkTorch As System.Windows.Forms.CheckBox
    Public WithEvents _txtTorch_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtTorch_1 As System.Windows.Forms.TextBox
    Public WithEvents cmdTorch As System.Windows.Forms.Button
    Public WithEvents _txtTorchVal_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtTorchVal_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtTorchVal_2 As System.Windows.Forms.TextBox
    Public WithEvents _lblTorch_4 As System.Windows.Forms.Label
    Public WithEvents _lblTorch_3 As System.Windows.Forms.Label
    Public WithEvents _lblTorch_0 As System.Windows.Forms.Label
    Public WithEvents _lblTorch_2 As System.Windows.Forms.Label
    Public WithEvents _lblTorch_1 As System.Windows.Forms.Label
    Public WithEvents _fraInfo_7 As System.Windows.Forms.GroupBox
    Public WithEvents cmdAngle As System.Windows.Forms.Button
    Public WithEvents _chkPosture_0 As System.Windows.Forms.CheckBox
    Public WithEvents _txtPosture_2 As System.Windows.Forms.TextBox
#End Region
End Class
