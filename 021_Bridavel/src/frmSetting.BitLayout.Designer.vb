Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更します。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._MainMenu = New System.Windows.Forms.MenuStrip()
        Me.mnFile = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_1 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubFile_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_4 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubFile_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_6 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubFile_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._fraTab_5 = New System.Windows.Forms.GroupBox()
        Me.ConnectSettings2 = New Bridavel.ConnectSettings()
        Me.ConnectSettings1 = New Bridavel.ConnectSettings()
        Me._fraRbt_2 = New System.Windows.Forms.GroupBox()
        Me.chkKOMMICS = New System.Windows.Forms.CheckBox()
        Me.fraBit = New System.Windows.Forms.GroupBox()
        Me.chkBit = New System.Windows.Forms.CheckBox()
        Me._cboBit_29 = New System.Windows.Forms.ComboBox()
        Me._cboBit_28 = New System.Windows.Forms.ComboBox()
        Me._cboBit_27 = New System.Windows.Forms.ComboBox()
        Me._cboBit_26 = New System.Windows.Forms.ComboBox()
        Me._cboBit_25 = New System.Windows.Forms.ComboBox()
        Me._cboBit_24 = New System.Windows.Forms.ComboBox()
        Me._cboBit_23 = New System.Windows.Forms.ComboBox()
        Me._cboBit_22 = New System.Windows.Forms.ComboBox()
        Me._cboBit_21 = New System.Windows.Forms.ComboBox()
        Me._cboBit_20 = New System.Windows.Forms.ComboBox()
        Me._cboBit_19 = New System.Windows.Forms.ComboBox()
        Me._cboBit_18 = New System.Windows.Forms.ComboBox()
        Me._cboBit_15 = New System.Windows.Forms.ComboBox()
        Me._cboBit_16 = New System.Windows.Forms.ComboBox()
        Me._cboBit_17 = New System.Windows.Forms.ComboBox()
        Me._cboBit_14 = New System.Windows.Forms.ComboBox()
        Me._cboBit_13 = New System.Windows.Forms.ComboBox()
        Me._cboBit_12 = New System.Windows.Forms.ComboBox()
        Me._cboBit_11 = New System.Windows.Forms.ComboBox()
        Me._cboBit_10 = New System.Windows.Forms.ComboBox()
        Me._cboBit_9 = New System.Windows.Forms.ComboBox()
        Me._cboBit_8 = New System.Windows.Forms.ComboBox()
        Me._cboBit_7 = New System.Windows.Forms.ComboBox()
        Me._cboBit_6 = New System.Windows.Forms.ComboBox()
        Me._cboBit_5 = New System.Windows.Forms.ComboBox()
        Me._cboBit_4 = New System.Windows.Forms.ComboBox()
        Me._cboBit_3 = New System.Windows.Forms.ComboBox()
        Me._cboBit_2 = New System.Windows.Forms.ComboBox()
        Me._cboBit_1 = New System.Windows.Forms.ComboBox()
        Me._cboBit_0 = New System.Windows.Forms.ComboBox()
        Me._lblBitId_1 = New System.Windows.Forms.Label()
        Me._lblBit_29 = New System.Windows.Forms.Label()
        Me._lblBit_28 = New System.Windows.Forms.Label()
        Me._lblBit_27 = New System.Windows.Forms.Label()
        Me._lblBit_26 = New System.Windows.Forms.Label()
        Me._lblBit_25 = New System.Windows.Forms.Label()
        Me._lblBit_24 = New System.Windows.Forms.Label()
        Me._lblBit_23 = New System.Windows.Forms.Label()
        Me._lblBit_22 = New System.Windows.Forms.Label()
        Me._lblBit_21 = New System.Windows.Forms.Label()
        Me._lblBit_20 = New System.Windows.Forms.Label()
        Me._lblBit_19 = New System.Windows.Forms.Label()
        Me._lblBit_18 = New System.Windows.Forms.Label()
        Me._lblBit_17 = New System.Windows.Forms.Label()
        Me._lblBit_16 = New System.Windows.Forms.Label()
        Me._lblBit_15 = New System.Windows.Forms.Label()
        Me._lblBitId_0 = New System.Windows.Forms.Label()
        Me._lblBit_0 = New System.Windows.Forms.Label()
        Me._lblBit_1 = New System.Windows.Forms.Label()
        Me._lblBit_2 = New System.Windows.Forms.Label()
        Me._lblBit_3 = New System.Windows.Forms.Label()
        Me._lblBit_4 = New System.Windows.Forms.Label()
        Me._lblBit_5 = New System.Windows.Forms.Label()
        Me._lblBit_6 = New System.Windows.Forms.Label()
        Me._lblBit_7 = New System.Windows.Forms.Label()
        Me._lblBit_8 = New System.Windows.Forms.Label()
        Me._lblBit_9 = New System.Windows.Forms.Label()
        Me._lblBit_10 = New System.Windows.Forms.Label()
        Me._lblBit_11 = New System.Windows.Forms.Label()
        Me._lblBit_12 = New System.Windows.Forms.Label()
        Me._lblBit_13 = New System.Windows.Forms.Label()
        Me._lblBit_14 = New System.Windows.Forms.Label()
        Me._cmdInit_6 = New System.Windows.Forms.Button()
        Me._fraTab_2 = New System.Windows.Forms.GroupBox()
        Me._fraLmt_3 = New System.Windows.Forms.GroupBox()
        Me._chkLmt_11 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_10 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_9 = New System.Windows.Forms.CheckBox()
        Me._txtLmt_18 = New System.Windows.Forms.TextBox()
        Me._txtLmt_19 = New System.Windows.Forms.TextBox()
        Me._txtLmt_20 = New System.Windows.Forms.TextBox()
        Me._txtLmt_21 = New System.Windows.Forms.TextBox()
        Me._txtLmt_22 = New System.Windows.Forms.TextBox()
        Me._txtLmt_23 = New System.Windows.Forms.TextBox()
        Me._lblLmt_18 = New System.Windows.Forms.Label()
        Me._lblLmt_19 = New System.Windows.Forms.Label()
        Me._lblLmt_20 = New System.Windows.Forms.Label()
        Me._lblLmt_21 = New System.Windows.Forms.Label()
        Me._lblLmt_22 = New System.Windows.Forms.Label()
        Me._lblLmt_23 = New System.Windows.Forms.Label()
        Me._fraLmt_2 = New System.Windows.Forms.GroupBox()
        Me._chkLmt_8 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_7 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_6 = New System.Windows.Forms.CheckBox()
        Me._txtLmt_17 = New System.Windows.Forms.TextBox()
        Me._txtLmt_16 = New System.Windows.Forms.TextBox()
        Me._txtLmt_15 = New System.Windows.Forms.TextBox()
        Me._txtLmt_14 = New System.Windows.Forms.TextBox()
        Me._txtLmt_13 = New System.Windows.Forms.TextBox()
        Me._txtLmt_12 = New System.Windows.Forms.TextBox()
        Me._lblLmt_17 = New System.Windows.Forms.Label()
        Me._lblLmt_16 = New System.Windows.Forms.Label()
        Me._lblLmt_15 = New System.Windows.Forms.Label()
        Me._lblLmt_14 = New System.Windows.Forms.Label()
        Me._lblLmt_13 = New System.Windows.Forms.Label()
        Me._lblLmt_12 = New System.Windows.Forms.Label()
        Me._fraLmt_1 = New System.Windows.Forms.GroupBox()
        Me._chkLmt_5 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_4 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_3 = New System.Windows.Forms.CheckBox()
        Me._txtLmt_6 = New System.Windows.Forms.TextBox()
        Me._txtLmt_7 = New System.Windows.Forms.TextBox()
        Me._txtLmt_8 = New System.Windows.Forms.TextBox()
        Me._txtLmt_9 = New System.Windows.Forms.TextBox()
        Me._txtLmt_10 = New System.Windows.Forms.TextBox()
        Me._txtLmt_11 = New System.Windows.Forms.TextBox()
        Me._lblLmt_6 = New System.Windows.Forms.Label()
        Me._lblLmt_7 = New System.Windows.Forms.Label()
        Me._lblLmt_8 = New System.Windows.Forms.Label()
        Me._lblLmt_9 = New System.Windows.Forms.Label()
        Me._lblLmt_10 = New System.Windows.Forms.Label()
        Me._lblLmt_11 = New System.Windows.Forms.Label()
        Me._cmdInit_3 = New System.Windows.Forms.Button()
        Me._fraLmt_0 = New System.Windows.Forms.GroupBox()
        Me._chkLmt_2 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_1 = New System.Windows.Forms.CheckBox()
        Me._chkLmt_0 = New System.Windows.Forms.CheckBox()
        Me._txtLmt_5 = New System.Windows.Forms.TextBox()
        Me._txtLmt_4 = New System.Windows.Forms.TextBox()
        Me._txtLmt_3 = New System.Windows.Forms.TextBox()
        Me._txtLmt_2 = New System.Windows.Forms.TextBox()
        Me._txtLmt_1 = New System.Windows.Forms.TextBox()
        Me._txtLmt_0 = New System.Windows.Forms.TextBox()
        Me._lblLmt_5 = New System.Windows.Forms.Label()
        Me._lblLmt_4 = New System.Windows.Forms.Label()
        Me._lblLmt_3 = New System.Windows.Forms.Label()
        Me._lblLmt_2 = New System.Windows.Forms.Label()
        Me._lblLmt_1 = New System.Windows.Forms.Label()
        Me._lblLmt_0 = New System.Windows.Forms.Label()
        Me._fraTab_4 = New System.Windows.Forms.GroupBox()
        Me.fraLanguage = New System.Windows.Forms.GroupBox()
        Me.rdoLanguage1 = New System.Windows.Forms.RadioButton()
        Me.rdoLanguage0 = New System.Windows.Forms.RadioButton()
        Me.fraCollision = New System.Windows.Forms.GroupBox()
        Me.chkEnableCollision = New System.Windows.Forms.CheckBox()
        Me._cmdInit_5 = New System.Windows.Forms.Button()
        Me.fraLight = New System.Windows.Forms.GroupBox()
        Me.chkLight = New System.Windows.Forms.CheckBox()
        Me.fraSrch = New System.Windows.Forms.GroupBox()
        Me.lblSrchValNum = New System.Windows.Forms.NumericUpDown()
        Me.chkSrch = New System.Windows.Forms.CheckBox()
        Me.lblSrch = New System.Windows.Forms.Label()
        Me.fraOpe = New System.Windows.Forms.GroupBox()
        Me._sldOpe_5 = New System.Windows.Forms.TrackBar()
        Me._sldOpe_0 = New System.Windows.Forms.TrackBar()
        Me._sldOpe_4 = New System.Windows.Forms.TrackBar()
        Me._lblOpe_0 = New System.Windows.Forms.Label()
        Me._sldOpe_3 = New System.Windows.Forms.TrackBar()
        Me._lblOpe_1 = New System.Windows.Forms.Label()
        Me._sldOpe_2 = New System.Windows.Forms.TrackBar()
        Me._lblOpe_2 = New System.Windows.Forms.Label()
        Me._sldOpe_1 = New System.Windows.Forms.TrackBar()
        Me._lblOpe_3 = New System.Windows.Forms.Label()
        Me._lblOpe_4 = New System.Windows.Forms.Label()
        Me._lblOpe_5 = New System.Windows.Forms.Label()
        Me.lblQuick = New System.Windows.Forms.Label()
        Me.lblSlow = New System.Windows.Forms.Label()
        Me._fraTab_1 = New System.Windows.Forms.GroupBox()
        Me.grpToolChange = New System.Windows.Forms.GroupBox()
        Me.chkToolAutoChange = New System.Windows.Forms.CheckBox()
        Me.fraSing = New System.Windows.Forms.GroupBox()
        Me._lblSingValNum_1 = New System.Windows.Forms.NumericUpDown()
        Me._lblSingValNum_0 = New System.Windows.Forms.NumericUpDown()
        Me._lblSing_1 = New System.Windows.Forms.Label()
        Me._lblSing_0 = New System.Windows.Forms.Label()
        Me.fraGrid = New System.Windows.Forms.GroupBox()
        Me.lblIntValNum = New System.Windows.Forms.NumericUpDown()
        Me._chkGrid_5 = New System.Windows.Forms.CheckBox()
        Me._chkGrid_4 = New System.Windows.Forms.CheckBox()
        Me._cmdColor_1 = New System.Windows.Forms.Button()
        Me._cmdColor_2 = New System.Windows.Forms.Button()
        Me._chkGrid_2 = New System.Windows.Forms.CheckBox()
        Me._chkGrid_1 = New System.Windows.Forms.CheckBox()
        Me._chkGrid_0 = New System.Windows.Forms.CheckBox()
        Me._chkGrid_3 = New System.Windows.Forms.CheckBox()
        Me.lblInt = New System.Windows.Forms.Label()
        Me._lblColor_1 = New System.Windows.Forms.Label()
        Me._lblColor_2 = New System.Windows.Forms.Label()
        Me._cmdInit_2 = New System.Windows.Forms.Button()
        Me.fraColor = New System.Windows.Forms.GroupBox()
        Me.chkDispCable = New System.Windows.Forms.CheckBox()
        Me.chkDispArc = New System.Windows.Forms.CheckBox()
        Me._fraTab_0 = New System.Windows.Forms.GroupBox()
        Me.fraTouch = New System.Windows.Forms.GroupBox()
        Me._lblTouchValNum_1 = New System.Windows.Forms.NumericUpDown()
        Me._lblTouchValNum_0 = New System.Windows.Forms.NumericUpDown()
        Me._cmdColor_9 = New System.Windows.Forms.Button()
        Me._cmdColor_10 = New System.Windows.Forms.Button()
        Me._lblTouch_0 = New System.Windows.Forms.Label()
        Me._lblColor_9 = New System.Windows.Forms.Label()
        Me._lblColor_10 = New System.Windows.Forms.Label()
        Me._lblTouch_1 = New System.Windows.Forms.Label()
        Me.fraTCP = New System.Windows.Forms.GroupBox()
        Me._lblTCPValNum_2 = New System.Windows.Forms.NumericUpDown()
        Me._lblTCPValNum_1 = New System.Windows.Forms.NumericUpDown()
        Me._lblTCPValNum_0 = New System.Windows.Forms.NumericUpDown()
        Me._cmdColor_5 = New System.Windows.Forms.Button()
        Me._lblTCP_2 = New System.Windows.Forms.Label()
        Me._lblTCP_1 = New System.Windows.Forms.Label()
        Me._lblTCP_0 = New System.Windows.Forms.Label()
        Me._lblColor_5 = New System.Windows.Forms.Label()
        Me.fraJMrk = New System.Windows.Forms.GroupBox()
        Me._lblJMrkValNum_0 = New System.Windows.Forms.NumericUpDown()
        Me._cmdColor_16 = New System.Windows.Forms.Button()
        Me._cmdColor_15 = New System.Windows.Forms.Button()
        Me._lblColor_16 = New System.Windows.Forms.Label()
        Me._lblJMrk_0 = New System.Windows.Forms.Label()
        Me._lblColor_15 = New System.Windows.Forms.Label()
        Me._cmdInit_1 = New System.Windows.Forms.Button()
        Me.fraMExt = New System.Windows.Forms.GroupBox()
        Me._chkMExt_3 = New System.Windows.Forms.CheckBox()
        Me._chkMExt_2 = New System.Windows.Forms.CheckBox()
        Me._chkMExt_1 = New System.Windows.Forms.CheckBox()
        Me._chkMExt_0 = New System.Windows.Forms.CheckBox()
        Me.fraMrk = New System.Windows.Forms.GroupBox()
        Me._chkMrk_0 = New System.Windows.Forms.CheckBox()
        Me.lblMrkValNum = New System.Windows.Forms.NumericUpDown()
        Me._cmdColor_6 = New System.Windows.Forms.Button()
        Me._cmdColor_7 = New System.Windows.Forms.Button()
        Me._lblColor_7 = New System.Windows.Forms.Label()
        Me._lblColor_6 = New System.Windows.Forms.Label()
        Me.lblMrk = New System.Windows.Forms.Label()
        Me._cmdInit_0 = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me._cmdInit_7 = New System.Windows.Forms.Button()
        Me.tabSetting = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me._fraTab_7 = New System.Windows.Forms.GroupBox()
        Me.ConnectSettings4 = New Bridavel.ConnectSettings()
        Me.ConnectSettings3 = New Bridavel.ConnectSettings()
        Me.fraBit2 = New System.Windows.Forms.GroupBox()
        Me.chkBit2 = New System.Windows.Forms.CheckBox()
        Me._cboBit2_29 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_28 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_27 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_26 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_25 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_24 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_23 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_22 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_21 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_20 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_19 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_18 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_15 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_16 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_17 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_14 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_13 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_12 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_11 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_10 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_9 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_8 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_7 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_6 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_5 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_4 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_3 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_2 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_1 = New System.Windows.Forms.ComboBox()
        Me._cboBit2_0 = New System.Windows.Forms.ComboBox()
        Me._lblBitId2_1 = New System.Windows.Forms.Label()
        Me._lblBit2_29 = New System.Windows.Forms.Label()
        Me._lblBit2_28 = New System.Windows.Forms.Label()
        Me._lblBit2_27 = New System.Windows.Forms.Label()
        Me._lblBit2_26 = New System.Windows.Forms.Label()
        Me._lblBit2_25 = New System.Windows.Forms.Label()
        Me._lblBit2_24 = New System.Windows.Forms.Label()
        Me._lblBit2_23 = New System.Windows.Forms.Label()
        Me._lblBit2_22 = New System.Windows.Forms.Label()
        Me._lblBit2_21 = New System.Windows.Forms.Label()
        Me._lblBit2_20 = New System.Windows.Forms.Label()
        Me._lblBit2_19 = New System.Windows.Forms.Label()
        Me._lblBit2_18 = New System.Windows.Forms.Label()
        Me._lblBit2_17 = New System.Windows.Forms.Label()
        Me._lblBit2_16 = New System.Windows.Forms.Label()
        Me._lblBit2_15 = New System.Windows.Forms.Label()
        Me._lblBitId2_0 = New System.Windows.Forms.Label()
        Me._lblBit2_0 = New System.Windows.Forms.Label()
        Me._lblBit2_1 = New System.Windows.Forms.Label()
        Me._lblBit2_2 = New System.Windows.Forms.Label()
        Me._lblBit2_3 = New System.Windows.Forms.Label()
        Me._lblBit2_4 = New System.Windows.Forms.Label()
        Me._lblBit2_5 = New System.Windows.Forms.Label()
        Me._lblBit2_6 = New System.Windows.Forms.Label()
        Me._lblBit2_7 = New System.Windows.Forms.Label()
        Me._lblBit2_8 = New System.Windows.Forms.Label()
        Me._lblBit2_9 = New System.Windows.Forms.Label()
        Me._lblBit2_10 = New System.Windows.Forms.Label()
        Me._lblBit2_11 = New System.Windows.Forms.Label()
        Me._lblBit2_12 = New System.Windows.Forms.Label()
        Me._lblBit2_13 = New System.Windows.Forms.Label()
        Me._lblBit2_14 = New System.Windows.Forms.Label()
        Me._cmdInit2_6 = New System.Windows.Forms.Button()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me._fraTab_6 = New System.Windows.Forms.GroupBox()
        Me.Remote_grpModeChange = New System.Windows.Forms.GroupBox()
        Me.Remote_btnDisconnectModeBack = New System.Windows.Forms.Button()
        Me.Remote_lblDisconnectModeBack = New System.Windows.Forms.Label()
        Me.Remote_chkRemoteMode = New System.Windows.Forms.CheckBox()
        Me.Remote_grpTrajectFolder = New System.Windows.Forms.GroupBox()
        Me.Remote_btnRemoteControllerPath = New System.Windows.Forms.Button()
        Me.Remote_lblRemoteSoftPath = New System.Windows.Forms.Label()
        Me.Remote_txtRemoteControllerPath = New System.Windows.Forms.TextBox()
        Me.Remote_grpEvacuationPosture = New System.Windows.Forms.GroupBox()
        Me.Remote_btnEvacuationAxis6Right = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Remote_btnEvacuationAxis5Right = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis4Right = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis3Right = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis2Right = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis1Right = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis6Left = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis5Left = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis4Left = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis3Left = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis2Left = New System.Windows.Forms.Button()
        Me.Remote_btnEvacuationAxis1Left = New System.Windows.Forms.Button()
        Me.Remote_lblEvacuationAxis1 = New System.Windows.Forms.Label()
        Me.Remote_txtEvacuationAxis1 = New System.Windows.Forms.TextBox()
        Me.Remote_txtEvacuationAxis2 = New System.Windows.Forms.TextBox()
        Me.Remote_lblEvacuationAxis2 = New System.Windows.Forms.Label()
        Me.Remote_lblEvacuationAxis3 = New System.Windows.Forms.Label()
        Me.Remote_txtEvacuationAxis3 = New System.Windows.Forms.TextBox()
        Me.Remote_lblEvacuationAxis4 = New System.Windows.Forms.Label()
        Me.Remote_txtEvacuationAxis4 = New System.Windows.Forms.TextBox()
        Me.Remote_lblEvacuationAxis5 = New System.Windows.Forms.Label()
        Me.Remote_txtEvacuationAxis5 = New System.Windows.Forms.TextBox()
        Me.Remote_lblEvacuationAxis6 = New System.Windows.Forms.Label()
        Me.Remote_txtEvacuationAxis6 = New System.Windows.Forms.TextBox()
        Me.cdlSettingOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cdlSettingSave = New System.Windows.Forms.SaveFileDialog()
        Me.cdlSettingColor = New System.Windows.Forms.ColorDialog()
        Me.tmrEvacuationAxisButton = New System.Windows.Forms.Timer(Me.components)
        Me._MainMenu.SuspendLayout()
        Me._fraTab_5.SuspendLayout()
        Me._fraRbt_2.SuspendLayout()
        Me.fraBit.SuspendLayout()
        Me._fraTab_2.SuspendLayout()
        Me._fraLmt_3.SuspendLayout()
        Me._fraLmt_2.SuspendLayout()
        Me._fraLmt_1.SuspendLayout()
        Me._fraLmt_0.SuspendLayout()
        Me._fraTab_4.SuspendLayout()
        Me.fraLanguage.SuspendLayout()
        Me.fraCollision.SuspendLayout()
        Me.fraLight.SuspendLayout()
        Me.fraSrch.SuspendLayout()
        CType(Me.lblSrchValNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraOpe.SuspendLayout()
        CType(Me._sldOpe_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._sldOpe_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._sldOpe_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._sldOpe_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._sldOpe_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._sldOpe_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._fraTab_1.SuspendLayout()
        Me.grpToolChange.SuspendLayout()
        Me.fraSing.SuspendLayout()
        CType(Me._lblSingValNum_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._lblSingValNum_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraGrid.SuspendLayout()
        CType(Me.lblIntValNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraColor.SuspendLayout()
        Me._fraTab_0.SuspendLayout()
        Me.fraTouch.SuspendLayout()
        CType(Me._lblTouchValNum_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._lblTouchValNum_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTCP.SuspendLayout()
        CType(Me._lblTCPValNum_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._lblTCPValNum_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._lblTCPValNum_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraJMrk.SuspendLayout()
        CType(Me._lblJMrkValNum_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraMExt.SuspendLayout()
        Me.fraMrk.SuspendLayout()
        CType(Me.lblMrkValNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSetting.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me._fraTab_7.SuspendLayout()
        Me.fraBit2.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me._fraTab_6.SuspendLayout()
        Me.Remote_grpModeChange.SuspendLayout()
        Me.Remote_grpTrajectFolder.SuspendLayout()
        Me.Remote_grpEvacuationPosture.SuspendLayout()
        Me.SuspendLayout()
        '
        '_MainMenu
        '
        Me._MainMenu.BackColor = System.Drawing.SystemColors.ControlLight
        Me._MainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me._MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFile})
        resources.ApplyResources(Me._MainMenu, "_MainMenu")
        Me._MainMenu.Name = "_MainMenu"
        '
        'mnFile
        '
        Me.mnFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubFile_0, Me._mnSubFile_1, Me._mnSubFile_2, Me._mnSubFile_3, Me._mnSubFile_4, Me._mnSubFile_5, Me._mnSubFile_6, Me._mnSubFile_7})
        Me.mnFile.Name = "mnFile"
        resources.ApplyResources(Me.mnFile, "mnFile")
        '
        '_mnSubFile_0
        '
        Me._mnSubFile_0.Name = "_mnSubFile_0"
        resources.ApplyResources(Me._mnSubFile_0, "_mnSubFile_0")
        '
        '_mnSubFile_1
        '
        Me._mnSubFile_1.Name = "_mnSubFile_1"
        resources.ApplyResources(Me._mnSubFile_1, "_mnSubFile_1")
        '
        '_mnSubFile_2
        '
        Me._mnSubFile_2.Name = "_mnSubFile_2"
        resources.ApplyResources(Me._mnSubFile_2, "_mnSubFile_2")
        '
        '_mnSubFile_3
        '
        Me._mnSubFile_3.Name = "_mnSubFile_3"
        resources.ApplyResources(Me._mnSubFile_3, "_mnSubFile_3")
        '
        '_mnSubFile_4
        '
        Me._mnSubFile_4.Name = "_mnSubFile_4"
        resources.ApplyResources(Me._mnSubFile_4, "_mnSubFile_4")
        '
        '_mnSubFile_5
        '
        Me._mnSubFile_5.Name = "_mnSubFile_5"
        resources.ApplyResources(Me._mnSubFile_5, "_mnSubFile_5")
        '
        '_mnSubFile_6
        '
        Me._mnSubFile_6.Name = "_mnSubFile_6"
        resources.ApplyResources(Me._mnSubFile_6, "_mnSubFile_6")
        '
        '_mnSubFile_7
        '
        Me._mnSubFile_7.Name = "_mnSubFile_7"
        resources.ApplyResources(Me._mnSubFile_7, "_mnSubFile_7")
        '
        '_fraTab_5
        '
        Me._fraTab_5.BackColor = System.Drawing.SystemColors.Control
        Me._fraTab_5.Controls.Add(Me.ConnectSettings2)
        Me._fraTab_5.Controls.Add(Me.ConnectSettings1)
        Me._fraTab_5.Controls.Add(Me._fraRbt_2)
        Me._fraTab_5.Controls.Add(Me.fraBit)
        Me._fraTab_5.Controls.Add(Me._cmdInit_6)
        Me._fraTab_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraTab_5, "_fraTab_5")
        Me._fraTab_5.Name = "_fraTab_5"
        Me._fraTab_5.TabStop = False
        '
        'ConnectSettings2
        '
        Me.ConnectSettings2.CommMethod = Bridavel.RobotRecvCommTypeEnum.UDP
        Me.ConnectSettings2.ComPort = Nothing
        Me.ConnectSettings2.ControlStatus = ConnectSettings.Status.Starting
        Me.ConnectSettings2.IpAddress = "..."
        Me.ConnectSettings2.IsError = False
        resources.ApplyResources(Me.ConnectSettings2, "ConnectSettings2")
        Me.ConnectSettings2.Name = "ConnectSettings2"
        Me.ConnectSettings2.RecvCheck = True
        Me.ConnectSettings2.RobotNo = CType(2, Short)
        Me.ConnectSettings2.RobotPortNo = ""
        Me.ConnectSettings2.SendCheck = True
        Me.ConnectSettings2.UdpPortNo = ""
        '
        'ConnectSettings1
        '
        Me.ConnectSettings1.CommMethod = Bridavel.RobotRecvCommTypeEnum.UDP
        Me.ConnectSettings1.ComPort = Nothing
        Me.ConnectSettings1.ControlStatus = ConnectSettings.Status.Starting
        Me.ConnectSettings1.IpAddress = "..."
        Me.ConnectSettings1.IsError = False
        resources.ApplyResources(Me.ConnectSettings1, "ConnectSettings1")
        Me.ConnectSettings1.Name = "ConnectSettings1"
        Me.ConnectSettings1.RecvCheck = True
        Me.ConnectSettings1.RobotNo = CType(1, Short)
        Me.ConnectSettings1.RobotPortNo = ""
        Me.ConnectSettings1.SendCheck = True
        Me.ConnectSettings1.UdpPortNo = ""
        '
        '_fraRbt_2
        '
        Me._fraRbt_2.Controls.Add(Me.chkKOMMICS)
        resources.ApplyResources(Me._fraRbt_2, "_fraRbt_2")
        Me._fraRbt_2.Name = "_fraRbt_2"
        Me._fraRbt_2.TabStop = False
        '
        'chkKOMMICS
        '
        resources.ApplyResources(Me.chkKOMMICS, "chkKOMMICS")
        Me.chkKOMMICS.Name = "chkKOMMICS"
        Me.chkKOMMICS.UseVisualStyleBackColor = False
        '
        'fraBit
        '
        Me.fraBit.BackColor = System.Drawing.SystemColors.Control
        Me.fraBit.Controls.Add(Me.chkBit)
        Me.fraBit.Controls.Add(Me._cboBit_29)
        Me.fraBit.Controls.Add(Me._cboBit_28)
        Me.fraBit.Controls.Add(Me._cboBit_27)
        Me.fraBit.Controls.Add(Me._cboBit_26)
        Me.fraBit.Controls.Add(Me._cboBit_25)
        Me.fraBit.Controls.Add(Me._cboBit_24)
        Me.fraBit.Controls.Add(Me._cboBit_23)
        Me.fraBit.Controls.Add(Me._cboBit_22)
        Me.fraBit.Controls.Add(Me._cboBit_21)
        Me.fraBit.Controls.Add(Me._cboBit_20)
        Me.fraBit.Controls.Add(Me._cboBit_19)
        Me.fraBit.Controls.Add(Me._cboBit_18)
        Me.fraBit.Controls.Add(Me._cboBit_15)
        Me.fraBit.Controls.Add(Me._cboBit_16)
        Me.fraBit.Controls.Add(Me._cboBit_17)
        Me.fraBit.Controls.Add(Me._cboBit_14)
        Me.fraBit.Controls.Add(Me._cboBit_13)
        Me.fraBit.Controls.Add(Me._cboBit_12)
        Me.fraBit.Controls.Add(Me._cboBit_11)
        Me.fraBit.Controls.Add(Me._cboBit_10)
        Me.fraBit.Controls.Add(Me._cboBit_9)
        Me.fraBit.Controls.Add(Me._cboBit_8)
        Me.fraBit.Controls.Add(Me._cboBit_7)
        Me.fraBit.Controls.Add(Me._cboBit_6)
        Me.fraBit.Controls.Add(Me._cboBit_5)
        Me.fraBit.Controls.Add(Me._cboBit_4)
        Me.fraBit.Controls.Add(Me._cboBit_3)
        Me.fraBit.Controls.Add(Me._cboBit_2)
        Me.fraBit.Controls.Add(Me._cboBit_1)
        Me.fraBit.Controls.Add(Me._cboBit_0)
        Me.fraBit.Controls.Add(Me._lblBitId_1)
        Me.fraBit.Controls.Add(Me._lblBit_29)
        Me.fraBit.Controls.Add(Me._lblBit_28)
        Me.fraBit.Controls.Add(Me._lblBit_27)
        Me.fraBit.Controls.Add(Me._lblBit_26)
        Me.fraBit.Controls.Add(Me._lblBit_25)
        Me.fraBit.Controls.Add(Me._lblBit_24)
        Me.fraBit.Controls.Add(Me._lblBit_23)
        Me.fraBit.Controls.Add(Me._lblBit_22)
        Me.fraBit.Controls.Add(Me._lblBit_21)
        Me.fraBit.Controls.Add(Me._lblBit_20)
        Me.fraBit.Controls.Add(Me._lblBit_19)
        Me.fraBit.Controls.Add(Me._lblBit_18)
        Me.fraBit.Controls.Add(Me._lblBit_17)
        Me.fraBit.Controls.Add(Me._lblBit_16)
        Me.fraBit.Controls.Add(Me._lblBit_15)
        Me.fraBit.Controls.Add(Me._lblBitId_0)
        Me.fraBit.Controls.Add(Me._lblBit_0)
        Me.fraBit.Controls.Add(Me._lblBit_1)
        Me.fraBit.Controls.Add(Me._lblBit_2)
        Me.fraBit.Controls.Add(Me._lblBit_3)
        Me.fraBit.Controls.Add(Me._lblBit_4)
        Me.fraBit.Controls.Add(Me._lblBit_5)
        Me.fraBit.Controls.Add(Me._lblBit_6)
        Me.fraBit.Controls.Add(Me._lblBit_7)
        Me.fraBit.Controls.Add(Me._lblBit_8)
        Me.fraBit.Controls.Add(Me._lblBit_9)
        Me.fraBit.Controls.Add(Me._lblBit_10)
        Me.fraBit.Controls.Add(Me._lblBit_11)
        Me.fraBit.Controls.Add(Me._lblBit_12)
        Me.fraBit.Controls.Add(Me._lblBit_13)
        Me.fraBit.Controls.Add(Me._lblBit_14)
        Me.fraBit.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.fraBit, "fraBit")
        Me.fraBit.Name = "fraBit"
        Me.fraBit.TabStop = False
        '
        'chkBit
        '
        resources.ApplyResources(Me.chkBit, "chkBit")
        Me.chkBit.BackColor = System.Drawing.SystemColors.Control
        Me.chkBit.Checked = True
        Me.chkBit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBit.Name = "chkBit"
        Me.chkBit.UseVisualStyleBackColor = False
        '
        '_cboBit_29
        '
        Me._cboBit_29.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_29.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_29.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_29.Items.AddRange(New Object() {resources.GetString("_cboBit_29.Items"), resources.GetString("_cboBit_29.Items1"), resources.GetString("_cboBit_29.Items2"), resources.GetString("_cboBit_29.Items3"), resources.GetString("_cboBit_29.Items4"), resources.GetString("_cboBit_29.Items5"), resources.GetString("_cboBit_29.Items6"), resources.GetString("_cboBit_29.Items7"), resources.GetString("_cboBit_29.Items8"), resources.GetString("_cboBit_29.Items9"), resources.GetString("_cboBit_29.Items10"), resources.GetString("_cboBit_29.Items11"), resources.GetString("_cboBit_29.Items12"), resources.GetString("_cboBit_29.Items13"), resources.GetString("_cboBit_29.Items14"), resources.GetString("_cboBit_29.Items15")})
        resources.ApplyResources(Me._cboBit_29, "_cboBit_29")
        Me._cboBit_29.Name = "_cboBit_29"
        '
        '_cboBit_28
        '
        Me._cboBit_28.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_28.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_28.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_28.Items.AddRange(New Object() {resources.GetString("_cboBit_28.Items"), resources.GetString("_cboBit_28.Items1"), resources.GetString("_cboBit_28.Items2"), resources.GetString("_cboBit_28.Items3"), resources.GetString("_cboBit_28.Items4"), resources.GetString("_cboBit_28.Items5"), resources.GetString("_cboBit_28.Items6"), resources.GetString("_cboBit_28.Items7"), resources.GetString("_cboBit_28.Items8"), resources.GetString("_cboBit_28.Items9"), resources.GetString("_cboBit_28.Items10"), resources.GetString("_cboBit_28.Items11"), resources.GetString("_cboBit_28.Items12"), resources.GetString("_cboBit_28.Items13"), resources.GetString("_cboBit_28.Items14"), resources.GetString("_cboBit_28.Items15")})
        resources.ApplyResources(Me._cboBit_28, "_cboBit_28")
        Me._cboBit_28.Name = "_cboBit_28"
        '
        '_cboBit_27
        '
        Me._cboBit_27.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_27.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_27.Items.AddRange(New Object() {resources.GetString("_cboBit_27.Items"), resources.GetString("_cboBit_27.Items1"), resources.GetString("_cboBit_27.Items2"), resources.GetString("_cboBit_27.Items3"), resources.GetString("_cboBit_27.Items4"), resources.GetString("_cboBit_27.Items5"), resources.GetString("_cboBit_27.Items6"), resources.GetString("_cboBit_27.Items7"), resources.GetString("_cboBit_27.Items8"), resources.GetString("_cboBit_27.Items9"), resources.GetString("_cboBit_27.Items10"), resources.GetString("_cboBit_27.Items11"), resources.GetString("_cboBit_27.Items12"), resources.GetString("_cboBit_27.Items13"), resources.GetString("_cboBit_27.Items14"), resources.GetString("_cboBit_27.Items15")})
        resources.ApplyResources(Me._cboBit_27, "_cboBit_27")
        Me._cboBit_27.Name = "_cboBit_27"
        '
        '_cboBit_26
        '
        Me._cboBit_26.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_26.Items.AddRange(New Object() {resources.GetString("_cboBit_26.Items"), resources.GetString("_cboBit_26.Items1"), resources.GetString("_cboBit_26.Items2"), resources.GetString("_cboBit_26.Items3"), resources.GetString("_cboBit_26.Items4"), resources.GetString("_cboBit_26.Items5"), resources.GetString("_cboBit_26.Items6"), resources.GetString("_cboBit_26.Items7"), resources.GetString("_cboBit_26.Items8"), resources.GetString("_cboBit_26.Items9"), resources.GetString("_cboBit_26.Items10"), resources.GetString("_cboBit_26.Items11"), resources.GetString("_cboBit_26.Items12"), resources.GetString("_cboBit_26.Items13"), resources.GetString("_cboBit_26.Items14"), resources.GetString("_cboBit_26.Items15")})
        resources.ApplyResources(Me._cboBit_26, "_cboBit_26")
        Me._cboBit_26.Name = "_cboBit_26"
        '
        '_cboBit_25
        '
        Me._cboBit_25.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_25.Items.AddRange(New Object() {resources.GetString("_cboBit_25.Items"), resources.GetString("_cboBit_25.Items1"), resources.GetString("_cboBit_25.Items2"), resources.GetString("_cboBit_25.Items3"), resources.GetString("_cboBit_25.Items4"), resources.GetString("_cboBit_25.Items5"), resources.GetString("_cboBit_25.Items6"), resources.GetString("_cboBit_25.Items7"), resources.GetString("_cboBit_25.Items8"), resources.GetString("_cboBit_25.Items9"), resources.GetString("_cboBit_25.Items10"), resources.GetString("_cboBit_25.Items11"), resources.GetString("_cboBit_25.Items12"), resources.GetString("_cboBit_25.Items13"), resources.GetString("_cboBit_25.Items14"), resources.GetString("_cboBit_25.Items15")})
        resources.ApplyResources(Me._cboBit_25, "_cboBit_25")
        Me._cboBit_25.Name = "_cboBit_25"
        '
        '_cboBit_24
        '
        Me._cboBit_24.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_24.Items.AddRange(New Object() {resources.GetString("_cboBit_24.Items"), resources.GetString("_cboBit_24.Items1"), resources.GetString("_cboBit_24.Items2"), resources.GetString("_cboBit_24.Items3"), resources.GetString("_cboBit_24.Items4"), resources.GetString("_cboBit_24.Items5"), resources.GetString("_cboBit_24.Items6"), resources.GetString("_cboBit_24.Items7"), resources.GetString("_cboBit_24.Items8"), resources.GetString("_cboBit_24.Items9"), resources.GetString("_cboBit_24.Items10"), resources.GetString("_cboBit_24.Items11"), resources.GetString("_cboBit_24.Items12"), resources.GetString("_cboBit_24.Items13"), resources.GetString("_cboBit_24.Items14"), resources.GetString("_cboBit_24.Items15")})
        resources.ApplyResources(Me._cboBit_24, "_cboBit_24")
        Me._cboBit_24.Name = "_cboBit_24"
        '
        '_cboBit_23
        '
        Me._cboBit_23.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_23.Items.AddRange(New Object() {resources.GetString("_cboBit_23.Items"), resources.GetString("_cboBit_23.Items1"), resources.GetString("_cboBit_23.Items2"), resources.GetString("_cboBit_23.Items3"), resources.GetString("_cboBit_23.Items4"), resources.GetString("_cboBit_23.Items5"), resources.GetString("_cboBit_23.Items6"), resources.GetString("_cboBit_23.Items7"), resources.GetString("_cboBit_23.Items8"), resources.GetString("_cboBit_23.Items9"), resources.GetString("_cboBit_23.Items10"), resources.GetString("_cboBit_23.Items11"), resources.GetString("_cboBit_23.Items12"), resources.GetString("_cboBit_23.Items13"), resources.GetString("_cboBit_23.Items14"), resources.GetString("_cboBit_23.Items15")})
        resources.ApplyResources(Me._cboBit_23, "_cboBit_23")
        Me._cboBit_23.Name = "_cboBit_23"
        '
        '_cboBit_22
        '
        Me._cboBit_22.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_22.Items.AddRange(New Object() {resources.GetString("_cboBit_22.Items"), resources.GetString("_cboBit_22.Items1"), resources.GetString("_cboBit_22.Items2"), resources.GetString("_cboBit_22.Items3"), resources.GetString("_cboBit_22.Items4"), resources.GetString("_cboBit_22.Items5"), resources.GetString("_cboBit_22.Items6"), resources.GetString("_cboBit_22.Items7"), resources.GetString("_cboBit_22.Items8"), resources.GetString("_cboBit_22.Items9"), resources.GetString("_cboBit_22.Items10"), resources.GetString("_cboBit_22.Items11"), resources.GetString("_cboBit_22.Items12"), resources.GetString("_cboBit_22.Items13"), resources.GetString("_cboBit_22.Items14"), resources.GetString("_cboBit_22.Items15")})
        resources.ApplyResources(Me._cboBit_22, "_cboBit_22")
        Me._cboBit_22.Name = "_cboBit_22"
        '
        '_cboBit_21
        '
        Me._cboBit_21.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_21.Items.AddRange(New Object() {resources.GetString("_cboBit_21.Items"), resources.GetString("_cboBit_21.Items1"), resources.GetString("_cboBit_21.Items2"), resources.GetString("_cboBit_21.Items3"), resources.GetString("_cboBit_21.Items4"), resources.GetString("_cboBit_21.Items5"), resources.GetString("_cboBit_21.Items6"), resources.GetString("_cboBit_21.Items7"), resources.GetString("_cboBit_21.Items8"), resources.GetString("_cboBit_21.Items9"), resources.GetString("_cboBit_21.Items10"), resources.GetString("_cboBit_21.Items11"), resources.GetString("_cboBit_21.Items12"), resources.GetString("_cboBit_21.Items13"), resources.GetString("_cboBit_21.Items14"), resources.GetString("_cboBit_21.Items15")})
        resources.ApplyResources(Me._cboBit_21, "_cboBit_21")
        Me._cboBit_21.Name = "_cboBit_21"
        '
        '_cboBit_20
        '
        Me._cboBit_20.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_20.Items.AddRange(New Object() {resources.GetString("_cboBit_20.Items"), resources.GetString("_cboBit_20.Items1"), resources.GetString("_cboBit_20.Items2"), resources.GetString("_cboBit_20.Items3"), resources.GetString("_cboBit_20.Items4"), resources.GetString("_cboBit_20.Items5"), resources.GetString("_cboBit_20.Items6"), resources.GetString("_cboBit_20.Items7"), resources.GetString("_cboBit_20.Items8"), resources.GetString("_cboBit_20.Items9"), resources.GetString("_cboBit_20.Items10"), resources.GetString("_cboBit_20.Items11"), resources.GetString("_cboBit_20.Items12"), resources.GetString("_cboBit_20.Items13"), resources.GetString("_cboBit_20.Items14"), resources.GetString("_cboBit_20.Items15")})
        resources.ApplyResources(Me._cboBit_20, "_cboBit_20")
        Me._cboBit_20.Name = "_cboBit_20"
        '
        '_cboBit_19
        '
        Me._cboBit_19.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_19.Items.AddRange(New Object() {resources.GetString("_cboBit_19.Items"), resources.GetString("_cboBit_19.Items1"), resources.GetString("_cboBit_19.Items2"), resources.GetString("_cboBit_19.Items3"), resources.GetString("_cboBit_19.Items4"), resources.GetString("_cboBit_19.Items5"), resources.GetString("_cboBit_19.Items6"), resources.GetString("_cboBit_19.Items7"), resources.GetString("_cboBit_19.Items8"), resources.GetString("_cboBit_19.Items9"), resources.GetString("_cboBit_19.Items10"), resources.GetString("_cboBit_19.Items11"), resources.GetString("_cboBit_19.Items12"), resources.GetString("_cboBit_19.Items13"), resources.GetString("_cboBit_19.Items14"), resources.GetString("_cboBit_19.Items15")})
        resources.ApplyResources(Me._cboBit_19, "_cboBit_19")
        Me._cboBit_19.Name = "_cboBit_19"
        '
        '_cboBit_18
        '
        Me._cboBit_18.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_18.Items.AddRange(New Object() {resources.GetString("_cboBit_18.Items"), resources.GetString("_cboBit_18.Items1"), resources.GetString("_cboBit_18.Items2"), resources.GetString("_cboBit_18.Items3"), resources.GetString("_cboBit_18.Items4"), resources.GetString("_cboBit_18.Items5"), resources.GetString("_cboBit_18.Items6"), resources.GetString("_cboBit_18.Items7"), resources.GetString("_cboBit_18.Items8"), resources.GetString("_cboBit_18.Items9"), resources.GetString("_cboBit_18.Items10"), resources.GetString("_cboBit_18.Items11"), resources.GetString("_cboBit_18.Items12"), resources.GetString("_cboBit_18.Items13"), resources.GetString("_cboBit_18.Items14"), resources.GetString("_cboBit_18.Items15")})
        resources.ApplyResources(Me._cboBit_18, "_cboBit_18")
        Me._cboBit_18.Name = "_cboBit_18"
        '
        '_cboBit_15
        '
        Me._cboBit_15.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_15.Items.AddRange(New Object() {resources.GetString("_cboBit_15.Items"), resources.GetString("_cboBit_15.Items1"), resources.GetString("_cboBit_15.Items2"), resources.GetString("_cboBit_15.Items3"), resources.GetString("_cboBit_15.Items4"), resources.GetString("_cboBit_15.Items5"), resources.GetString("_cboBit_15.Items6"), resources.GetString("_cboBit_15.Items7"), resources.GetString("_cboBit_15.Items8"), resources.GetString("_cboBit_15.Items9"), resources.GetString("_cboBit_15.Items10"), resources.GetString("_cboBit_15.Items11"), resources.GetString("_cboBit_15.Items12"), resources.GetString("_cboBit_15.Items13"), resources.GetString("_cboBit_15.Items14"), resources.GetString("_cboBit_15.Items15")})
        resources.ApplyResources(Me._cboBit_15, "_cboBit_15")
        Me._cboBit_15.Name = "_cboBit_15"
        '
        '_cboBit_16
        '
        Me._cboBit_16.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_16.Items.AddRange(New Object() {resources.GetString("_cboBit_16.Items"), resources.GetString("_cboBit_16.Items1"), resources.GetString("_cboBit_16.Items2"), resources.GetString("_cboBit_16.Items3"), resources.GetString("_cboBit_16.Items4"), resources.GetString("_cboBit_16.Items5"), resources.GetString("_cboBit_16.Items6"), resources.GetString("_cboBit_16.Items7"), resources.GetString("_cboBit_16.Items8"), resources.GetString("_cboBit_16.Items9"), resources.GetString("_cboBit_16.Items10"), resources.GetString("_cboBit_16.Items11"), resources.GetString("_cboBit_16.Items12"), resources.GetString("_cboBit_16.Items13"), resources.GetString("_cboBit_16.Items14"), resources.GetString("_cboBit_16.Items15")})
        resources.ApplyResources(Me._cboBit_16, "_cboBit_16")
        Me._cboBit_16.Name = "_cboBit_16"
        '
        '_cboBit_17
        '
        Me._cboBit_17.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_17.Items.AddRange(New Object() {resources.GetString("_cboBit_17.Items"), resources.GetString("_cboBit_17.Items1"), resources.GetString("_cboBit_17.Items2"), resources.GetString("_cboBit_17.Items3"), resources.GetString("_cboBit_17.Items4"), resources.GetString("_cboBit_17.Items5"), resources.GetString("_cboBit_17.Items6"), resources.GetString("_cboBit_17.Items7"), resources.GetString("_cboBit_17.Items8"), resources.GetString("_cboBit_17.Items9"), resources.GetString("_cboBit_17.Items10"), resources.GetString("_cboBit_17.Items11"), resources.GetString("_cboBit_17.Items12"), resources.GetString("_cboBit_17.Items13"), resources.GetString("_cboBit_17.Items14"), resources.GetString("_cboBit_17.Items15")})
        resources.ApplyResources(Me._cboBit_17, "_cboBit_17")
        Me._cboBit_17.Name = "_cboBit_17"
        '
        '_cboBit_14
        '
        Me._cboBit_14.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_14.Items.AddRange(New Object() {resources.GetString("_cboBit_14.Items"), resources.GetString("_cboBit_14.Items1"), resources.GetString("_cboBit_14.Items2"), resources.GetString("_cboBit_14.Items3"), resources.GetString("_cboBit_14.Items4"), resources.GetString("_cboBit_14.Items5"), resources.GetString("_cboBit_14.Items6"), resources.GetString("_cboBit_14.Items7"), resources.GetString("_cboBit_14.Items8"), resources.GetString("_cboBit_14.Items9"), resources.GetString("_cboBit_14.Items10"), resources.GetString("_cboBit_14.Items11"), resources.GetString("_cboBit_14.Items12"), resources.GetString("_cboBit_14.Items13"), resources.GetString("_cboBit_14.Items14"), resources.GetString("_cboBit_14.Items15")})
        resources.ApplyResources(Me._cboBit_14, "_cboBit_14")
        Me._cboBit_14.Name = "_cboBit_14"
        '
        '_cboBit_13
        '
        Me._cboBit_13.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_13.Items.AddRange(New Object() {resources.GetString("_cboBit_13.Items"), resources.GetString("_cboBit_13.Items1"), resources.GetString("_cboBit_13.Items2"), resources.GetString("_cboBit_13.Items3"), resources.GetString("_cboBit_13.Items4"), resources.GetString("_cboBit_13.Items5"), resources.GetString("_cboBit_13.Items6"), resources.GetString("_cboBit_13.Items7"), resources.GetString("_cboBit_13.Items8"), resources.GetString("_cboBit_13.Items9"), resources.GetString("_cboBit_13.Items10"), resources.GetString("_cboBit_13.Items11"), resources.GetString("_cboBit_13.Items12"), resources.GetString("_cboBit_13.Items13"), resources.GetString("_cboBit_13.Items14"), resources.GetString("_cboBit_13.Items15")})
        resources.ApplyResources(Me._cboBit_13, "_cboBit_13")
        Me._cboBit_13.Name = "_cboBit_13"
        '
        '_cboBit_12
        '
        Me._cboBit_12.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_12.Items.AddRange(New Object() {resources.GetString("_cboBit_12.Items"), resources.GetString("_cboBit_12.Items1"), resources.GetString("_cboBit_12.Items2"), resources.GetString("_cboBit_12.Items3"), resources.GetString("_cboBit_12.Items4"), resources.GetString("_cboBit_12.Items5"), resources.GetString("_cboBit_12.Items6"), resources.GetString("_cboBit_12.Items7"), resources.GetString("_cboBit_12.Items8"), resources.GetString("_cboBit_12.Items9"), resources.GetString("_cboBit_12.Items10"), resources.GetString("_cboBit_12.Items11"), resources.GetString("_cboBit_12.Items12"), resources.GetString("_cboBit_12.Items13"), resources.GetString("_cboBit_12.Items14"), resources.GetString("_cboBit_12.Items15")})
        resources.ApplyResources(Me._cboBit_12, "_cboBit_12")
        Me._cboBit_12.Name = "_cboBit_12"
        '
        '_cboBit_11
        '
        Me._cboBit_11.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_11.Items.AddRange(New Object() {resources.GetString("_cboBit_11.Items"), resources.GetString("_cboBit_11.Items1"), resources.GetString("_cboBit_11.Items2"), resources.GetString("_cboBit_11.Items3"), resources.GetString("_cboBit_11.Items4"), resources.GetString("_cboBit_11.Items5"), resources.GetString("_cboBit_11.Items6"), resources.GetString("_cboBit_11.Items7"), resources.GetString("_cboBit_11.Items8"), resources.GetString("_cboBit_11.Items9"), resources.GetString("_cboBit_11.Items10"), resources.GetString("_cboBit_11.Items11"), resources.GetString("_cboBit_11.Items12"), resources.GetString("_cboBit_11.Items13"), resources.GetString("_cboBit_11.Items14"), resources.GetString("_cboBit_11.Items15")})
        resources.ApplyResources(Me._cboBit_11, "_cboBit_11")
        Me._cboBit_11.Name = "_cboBit_11"
        '
        '_cboBit_10
        '
        Me._cboBit_10.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_10.Items.AddRange(New Object() {resources.GetString("_cboBit_10.Items"), resources.GetString("_cboBit_10.Items1"), resources.GetString("_cboBit_10.Items2"), resources.GetString("_cboBit_10.Items3"), resources.GetString("_cboBit_10.Items4"), resources.GetString("_cboBit_10.Items5"), resources.GetString("_cboBit_10.Items6"), resources.GetString("_cboBit_10.Items7"), resources.GetString("_cboBit_10.Items8"), resources.GetString("_cboBit_10.Items9"), resources.GetString("_cboBit_10.Items10"), resources.GetString("_cboBit_10.Items11"), resources.GetString("_cboBit_10.Items12"), resources.GetString("_cboBit_10.Items13"), resources.GetString("_cboBit_10.Items14"), resources.GetString("_cboBit_10.Items15")})
        resources.ApplyResources(Me._cboBit_10, "_cboBit_10")
        Me._cboBit_10.Name = "_cboBit_10"
        '
        '_cboBit_9
        '
        Me._cboBit_9.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_9.Items.AddRange(New Object() {resources.GetString("_cboBit_9.Items"), resources.GetString("_cboBit_9.Items1"), resources.GetString("_cboBit_9.Items2"), resources.GetString("_cboBit_9.Items3"), resources.GetString("_cboBit_9.Items4"), resources.GetString("_cboBit_9.Items5"), resources.GetString("_cboBit_9.Items6"), resources.GetString("_cboBit_9.Items7"), resources.GetString("_cboBit_9.Items8"), resources.GetString("_cboBit_9.Items9"), resources.GetString("_cboBit_9.Items10"), resources.GetString("_cboBit_9.Items11"), resources.GetString("_cboBit_9.Items12"), resources.GetString("_cboBit_9.Items13"), resources.GetString("_cboBit_9.Items14"), resources.GetString("_cboBit_9.Items15")})
        resources.ApplyResources(Me._cboBit_9, "_cboBit_9")
        Me._cboBit_9.Name = "_cboBit_9"
        '
        '_cboBit_8
        '
        Me._cboBit_8.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_8.Items.AddRange(New Object() {resources.GetString("_cboBit_8.Items"), resources.GetString("_cboBit_8.Items1"), resources.GetString("_cboBit_8.Items2"), resources.GetString("_cboBit_8.Items3"), resources.GetString("_cboBit_8.Items4"), resources.GetString("_cboBit_8.Items5"), resources.GetString("_cboBit_8.Items6"), resources.GetString("_cboBit_8.Items7"), resources.GetString("_cboBit_8.Items8"), resources.GetString("_cboBit_8.Items9"), resources.GetString("_cboBit_8.Items10"), resources.GetString("_cboBit_8.Items11"), resources.GetString("_cboBit_8.Items12"), resources.GetString("_cboBit_8.Items13"), resources.GetString("_cboBit_8.Items14"), resources.GetString("_cboBit_8.Items15")})
        resources.ApplyResources(Me._cboBit_8, "_cboBit_8")
        Me._cboBit_8.Name = "_cboBit_8"
        '
        '_cboBit_7
        '
        Me._cboBit_7.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_7.ForeColor = System.Drawing.SystemColors.WindowText
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
