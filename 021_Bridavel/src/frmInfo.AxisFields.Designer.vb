Partial Class frmInfo
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents _txtAxis_6 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_7 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_8 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_5 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtAxis_4 As System.Windows.Forms.TextBox
    Public WithEvents _lblAxis_6 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_7 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_8 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_9 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_10 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_11 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_12 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_13 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_14 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_5 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_4 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_3 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_2 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_1 As System.Windows.Forms.Label
    Public WithEvents _lblAxis_0 As System.Windows.Forms.Label
    Public WithEvents _fraInfo_0 As System.Windows.Forms.GroupBox
    Public WithEvents _fraTab_3 As System.Windows.Forms.GroupBox
#End Region
End Class
