Partial Class frmInfo
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer"
    Friend WithEvents _txtDevBtnL_13 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_12 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_12 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_11 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_11 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_10 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_10 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_9 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_9 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_8 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_8 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_7 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_7 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_6 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_6 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_5 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_5 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_4 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_4 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_3 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_3 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_2 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_2 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnR_1 As System.Windows.Forms.Button
    Friend WithEvents _txtDevBtnL_1 As System.Windows.Forms.Button
    Friend WithEvents TimerForButton As System.Windows.Forms.Timer
    Friend WithEvents tabInfo As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents pos_reverse As System.Windows.Forms.Button
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents _optRCrdnt_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optRCrdnt_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optRobot_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optRobot_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optRAxis_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optRAxis_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _rdoTool_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _rdoTool_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _rdoTool_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _txtCrdntBtnR_Tool As System.Windows.Forms.Button
    Friend WithEvents _txtCrdntBtnL_Tool As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label

    Public Shared ReadOnly Property Instance As frmInfo
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmInfo
                _instance.CreateControlArrays()
            End If
            Return _instance
        End Get
    End Property
#End Region
End Class
