' Declares the settings form's designer controls (open, save and color dialogs, paired numeric
' inputs, language radio buttons and a tool auto-change check box) along with a shared instance
' reference and private state fields.
Option Strict Off
Option Explicit On

Partial Friend Class frmSetting
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public cdlSettingOpen As System.Windows.Forms.OpenFileDialog
	Public cdlSettingSave As System.Windows.Forms.SaveFileDialog
	Public cdlSettingColor As System.Windows.Forms.ColorDialog
	Friend WithEvents fraSing As System.Windows.Forms.GroupBox
	''' <summary>
	''' These are numeric up-down controls despite the label prefix, and the _1 and _0 suffixes pair
	''' them with _lblSing_1 and _lblSing_0.
	''' </summary>
	Friend WithEvents _lblSingValNum_1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblSingValNum_0 As System.Windows.Forms.NumericUpDown
	Friend WithEvents _lblSing_1 As System.Windows.Forms.Label
	Friend WithEvents _lblSing_0 As System.Windows.Forms.Label
	Friend WithEvents fraLanguage As System.Windows.Forms.GroupBox
	Friend WithEvents rdoLanguage1 As System.Windows.Forms.RadioButton
	Friend WithEvents rdoLanguage0 As System.Windows.Forms.RadioButton
	Friend WithEvents grpToolChange As System.Windows.Forms.GroupBox
	Friend WithEvents chkToolAutoChange As System.Windows.Forms.CheckBox
#End Region

	''' <summary>
	''' Because this field is Shared, the class holds one reference for all form objects rather than
	''' one per form.
	''' </summary>
	Private Shared _instance As frmSetting

	Const MAX_ROBOT As Integer = 3

	Private m_bSliderShowValue As Boolean
	Private m_bIsChangeComm As Boolean
	Private m_TimerEventKind As Integer
	Private m_TimerEventSender As Object
	Private m_TimerEventArgs As MouseEventArgs

End Class
