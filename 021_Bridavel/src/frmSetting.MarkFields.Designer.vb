Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    Public WithEvents _cmdColor_15 As System.Windows.Forms.Button
    Public WithEvents _lblColor_16 As System.Windows.Forms.Label
    Public WithEvents _lblJMrk_0 As System.Windows.Forms.Label
    Public WithEvents _lblColor_15 As System.Windows.Forms.Label
    Public WithEvents fraJMrk As System.Windows.Forms.GroupBox
    Public WithEvents _cmdInit_1 As System.Windows.Forms.Button
    Public WithEvents _chkMExt_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkMExt_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkMExt_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkMExt_0 As System.Windows.Forms.CheckBox
    Public WithEvents fraMExt As System.Windows.Forms.GroupBox
    Public WithEvents _cmdColor_6 As System.Windows.Forms.Button
    Public WithEvents _cmdColor_7 As System.Windows.Forms.Button
    Public WithEvents _lblColor_7 As System.Windows.Forms.Label
    Public WithEvents _lblColor_6 As System.Windows.Forms.Label
    Public WithEvents lblMrk As System.Windows.Forms.Label
    Public WithEvents fraMrk As System.Windows.Forms.GroupBox
    Public WithEvents _fraTab_0 As System.Windows.Forms.GroupBox
    Public WithEvents _cmdInit_0 As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
End Class
