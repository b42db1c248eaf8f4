Partial Class frmSetting
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで必要です。"
    Friend WithEvents Remote_btnEvacuationAxis4Right As System.Windows.Forms.Button
    Friend WithEvents Remote_btnEvacuationAxis3Right As System.Windows.Forms.Button
    Friend WithEvents Remote_btnEvacuationAxis2Right As System.Windows.Forms.Button
    Friend WithEvents Remote_btnEvacuationAxis6Left As System.Windows.Forms.Button
    Friend WithEvents Remote_btnEvacuationAxis5Left As System.Windows.Forms.Button
    Friend WithEvents Remote_btnEvacuationAxis4Left As System.Windows.Forms.Button
    Friend WithEvents Remote_btnEvacuationAxis3Left As System.Windows.Forms.Button
    Friend WithEvents Remote_btnEvacuationAxis2Left As System.Windows.Forms.Button
    Friend WithEvents Remote_btnRemoteControllerPath As System.Windows.Forms.Button
    Friend WithEvents Remote_lblRemoteSoftPath As System.Windows.Forms.Label
    Friend WithEvents tmrEvacuationAxisButton As System.Windows.Forms.Timer
    Friend WithEvents _chkMrk_0 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkLmt_0 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkLmt_5 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkLmt_4 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkLmt_3 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkLmt_2 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkLmt_1 As System.Windows.Forms.CheckBox
    Friend WithEvents fraCollision As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnableCollision As System.Windows.Forms.CheckBox
    Friend WithEvents _sldOpe_0 As System.Windows.Forms.TrackBar
    Friend WithEvents _sldOpe_5 As System.Windows.Forms.TrackBar
    Friend WithEvents _sldOpe_4 As System.Windows.Forms.TrackBar
    Friend WithEvents _sldOpe_3 As System.Windows.Forms.TrackBar
    Friend WithEvents _sldOpe_2 As System.Windows.Forms.TrackBar
    Friend WithEvents _sldOpe_1 As System.Windows.Forms.TrackBar
    Friend WithEvents ConnectSettings1 As ConnectSettings
    Friend WithEvents ConnectSettings2 As ConnectSettings
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Public WithEvents _fraTab_7 As System.Windows.Forms.GroupBox
#End Region
End Class
