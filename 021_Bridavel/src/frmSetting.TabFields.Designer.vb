Partial Class frmSetting
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents lblMrkValNum As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblTCPValNum_1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblTCPValNum_0 As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblTouchValNum_1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblTouchValNum_0 As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblTCPValNum_2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblIntValNum As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblSrchValNum As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblJMrkValNum_0 As System.Windows.Forms.NumericUpDown
	Friend WithEvents tabSetting As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
	Public WithEvents _fraRbt_2 As System.Windows.Forms.GroupBox
	Friend WithEvents chkKOMMICS As System.Windows.Forms.CheckBox
	Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
	Friend WithEvents _fraTab_6 As System.Windows.Forms.GroupBox
	Friend WithEvents Remote_grpEvacuationPosture As System.Windows.Forms.GroupBox
	Friend WithEvents Remote_txtEvacuationAxis6 As System.Windows.Forms.TextBox
	Friend WithEvents Remote_txtEvacuationAxis5 As System.Windows.Forms.TextBox
	Friend WithEvents Remote_txtEvacuationAxis4 As System.Windows.Forms.TextBox
	Friend WithEvents Remote_txtEvacuationAxis3 As System.Windows.Forms.TextBox
	Friend WithEvents Remote_txtEvacuationAxis2 As System.Windows.Forms.TextBox
	Friend WithEvents Remote_txtEvacuationAxis1 As System.Windows.Forms.TextBox
	Friend WithEvents Remote_lblEvacuationAxis6 As System.Windows.Forms.Label
	Friend WithEvents Remote_lblEvacuationAxis5 As System.Windows.Forms.Label
	Friend WithEvents Remote_lblEvacuationAxis4 As System.Windows.Forms.Label
	Friend WithEvents Remote_lblEvacuationAxis3 As System.Windows.Forms.Label
	Friend WithEvents Remote_lblEvacuationAxis2 As System.Windows.Forms.Label
	Friend WithEvents Remote_lblEvacuationAxis1 As System.Windows.Forms.Label
	Public WithEvents _cmdInit_7 As System.Windows.Forms.Button
	Friend WithEvents Remote_grpTrajectFolder As System.Windows.Forms.GroupBox
	Friend WithEvents Remote_txtRemoteControllerPath As System.Windows.Forms.TextBox
	Friend WithEvents Remote_grpModeChange As System.Windows.Forms.GroupBox
	Public WithEvents Remote_btnDisconnectModeBack As System.Windows.Forms.Button
	Friend WithEvents Remote_lblDisconnectModeBack As System.Windows.Forms.Label
	Friend WithEvents Remote_chkRemoteMode As System.Windows.Forms.CheckBox
	Friend WithEvents Remote_btnEvacuationAxis1Right As System.Windows.Forms.Button
	Friend WithEvents Remote_btnEvacuationAxis1Left As System.Windows.Forms.Button
	Friend WithEvents ImageList As System.Windows.Forms.ImageList
	Friend WithEvents Remote_btnEvacuationAxis6Right As System.Windows.Forms.Button
	Friend WithEvents Remote_btnEvacuationAxis5Right As System.Windows.Forms.Button
#End Region 
End Class
