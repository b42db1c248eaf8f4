Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    Friend WithEvents ConnectSettings4 As ConnectSettings
    Friend WithEvents ConnectSettings3 As ConnectSettings
    Public WithEvents fraBit2 As System.Windows.Forms.GroupBox
    Public WithEvents chkBit2 As System.Windows.Forms.CheckBox
    Public WithEvents _cboBit2_29 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_28 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_27 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_26 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_25 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_24 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_23 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_22 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_21 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_20 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_19 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_18 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_15 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_16 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_17 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_14 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_13 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_12 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_11 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_10 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_9 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_8 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_7 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_6 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit2_0 As System.Windows.Forms.ComboBox
    Public WithEvents _lblBitId2_1 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_29 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_28 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_27 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_26 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_25 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_24 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_23 As System.Windows.Forms.Label
    Public WithEvents _lblBit2_22 As System.Windows.Forms.Label

End Class
