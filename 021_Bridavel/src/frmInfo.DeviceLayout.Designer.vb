Partial Class frmInfo
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfo))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._MainMenu = New System.Windows.Forms.MenuStrip()
        Me.mnSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSearch_13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnWire = New System.Windows.Forms.ToolStripMenuItem()
        Me._fraTab_4 = New System.Windows.Forms.GroupBox()
        Me.fraSpeed3 = New System.Windows.Forms.GroupBox()
        Me._optSpeed3_0 = New System.Windows.Forms.RadioButton()
        Me._optSpeed3_1 = New System.Windows.Forms.RadioButton()
        Me._optSpeed3_2 = New System.Windows.Forms.RadioButton()
        Me._fraInfo_5 = New System.Windows.Forms.GroupBox()
        Me._txtDevBtnR_14 = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me._txtDevBtnL_14 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_13 = New System.Windows.Forms.Button()
        Me._txtDev_0 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_13 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_12 = New System.Windows.Forms.Button()
        Me._txtDevBtnL_12 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_11 = New System.Windows.Forms.Button()
        Me._txtDevBtnL_11 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_10 = New System.Windows.Forms.Button()
        Me._txtDev_14 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_10 = New System.Windows.Forms.Button()
        Me._txtDev_13 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnR_9 = New System.Windows.Forms.Button()
        Me._txtDev_12 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_9 = New System.Windows.Forms.Button()
        Me._txtDev_11 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnR_8 = New System.Windows.Forms.Button()
        Me._txtDev_10 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_8 = New System.Windows.Forms.Button()
        Me._txtDev_9 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnR_7 = New System.Windows.Forms.Button()
        Me._txtDev_8 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_7 = New System.Windows.Forms.Button()
        Me._txtDev_7 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnR_6 = New System.Windows.Forms.Button()
        Me._txtDev_6 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_6 = New System.Windows.Forms.Button()
        Me._txtDev_5 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnR_5 = New System.Windows.Forms.Button()
        Me._txtDev_1 = New System.Windows.Forms.TextBox()
        Me._txtDev_2 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_5 = New System.Windows.Forms.Button()
        Me._txtDev_4 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnR_4 = New System.Windows.Forms.Button()
        Me._txtDev_3 = New System.Windows.Forms.TextBox()
        Me._txtDevBtnL_4 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_3 = New System.Windows.Forms.Button()
        Me._txtDevBtnL_3 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_2 = New System.Windows.Forms.Button()
        Me._txtDevBtnL_2 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_1 = New System.Windows.Forms.Button()
        Me._txtDevBtnL_1 = New System.Windows.Forms.Button()
        Me._txtDevBtnR_0 = New System.Windows.Forms.Button()
        Me._txtDevBtnL_0 = New System.Windows.Forms.Button()
        Me._cmdInit_1 = New System.Windows.Forms.Button()
        Me._cmdInit_0 = New System.Windows.Forms.Button()
        Me._lblDev_14 = New System.Windows.Forms.Label()
        Me._lblDev_13 = New System.Windows.Forms.Label()
        Me._lblDev_12 = New System.Windows.Forms.Label()
        Me._lblDev_11 = New System.Windows.Forms.Label()
        Me._lblDev_10 = New System.Windows.Forms.Label()
        Me._lblDev_9 = New System.Windows.Forms.Label()
        Me._lblDev_8 = New System.Windows.Forms.Label()
        Me._lblDev_7 = New System.Windows.Forms.Label()
        Me._lblDev_6 = New System.Windows.Forms.Label()
        Me._lblDev_5 = New System.Windows.Forms.Label()
        Me._lblDev_0 = New System.Windows.Forms.Label()
        Me._lblDev_1 = New System.Windows.Forms.Label()
        Me._lblDev_2 = New System.Windows.Forms.Label()
        Me._lblDev_3 = New System.Windows.Forms.Label()
        Me._lblDev_4 = New System.Windows.Forms.Label()
        Me._fraTab_2 = New System.Windows.Forms.GroupBox()
        Me._fraInfo_10 = New System.Windows.Forms.GroupBox()
        Me._txtSngl_1 = New System.Windows.Forms.TextBox()
        Me._txtSngl_0 = New System.Windows.Forms.TextBox()
        Me._lblSngl_0 = New System.Windows.Forms.Label()
        Me._lblSngl_1 = New System.Windows.Forms.Label()
        Me.fraSpeed2 = New System.Windows.Forms.GroupBox()
        Me._optSpeed2_0 = New System.Windows.Forms.RadioButton()
        Me._optSpeed2_1 = New System.Windows.Forms.RadioButton()
        Me._optSpeed2_2 = New System.Windows.Forms.RadioButton()
        Me._fraInfo_8 = New System.Windows.Forms.GroupBox()
        Me._txtCrdntBtnR_Tool = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_Tool = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._optRCrdnt_3 = New System.Windows.Forms.RadioButton()
        Me._optRCrdnt_2 = New System.Windows.Forms.RadioButton()
        Me._txtCrdntBtnR_8 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_8 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_7 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_7 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_6 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_6 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_5 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_5 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_4 = New System.Windows.Forms.Button()
        Me._txtCrdnt_7 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnL_4 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_3 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_3 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_2 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_2 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_1 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_1 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_0 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_0 = New System.Windows.Forms.Button()
        Me._txtCrdnt_6 = New System.Windows.Forms.TextBox()
        Me._txtCrdnt_8 = New System.Windows.Forms.TextBox()
        Me._optRCrdnt_1 = New System.Windows.Forms.RadioButton()
        Me._optRCrdnt_0 = New System.Windows.Forms.RadioButton()
        Me._txtCrdnt_4 = New System.Windows.Forms.TextBox()
        Me._txtCrdnt_0 = New System.Windows.Forms.TextBox()
        Me._txtCrdnt_1 = New System.Windows.Forms.TextBox()
        Me._txtCrdnt_2 = New System.Windows.Forms.TextBox()
        Me._txtCrdnt_3 = New System.Windows.Forms.TextBox()
        Me._txtCrdnt_5 = New System.Windows.Forms.TextBox()
        Me._lblCrdnt_6 = New System.Windows.Forms.Label()
        Me._lblCrdnt_7 = New System.Windows.Forms.Label()
        Me._lblCrdnt_8 = New System.Windows.Forms.Label()
        Me._lblCrdnt_0 = New System.Windows.Forms.Label()
        Me._lblCrdnt_1 = New System.Windows.Forms.Label()
        Me._lblCrdnt_2 = New System.Windows.Forms.Label()
        Me._lblCrdnt_3 = New System.Windows.Forms.Label()
        Me._lblCrdnt_4 = New System.Windows.Forms.Label()
        Me._lblCrdnt_5 = New System.Windows.Forms.Label()
        Me._fraTab_0 = New System.Windows.Forms.GroupBox()
        Me._fraInfo_11 = New System.Windows.Forms.GroupBox()
        Me._optRobot_3 = New System.Windows.Forms.RadioButton()
        Me._optRobot_2 = New System.Windows.Forms.RadioButton()
        Me._optRobot_1 = New System.Windows.Forms.RadioButton()
        Me._optRobot_0 = New System.Windows.Forms.RadioButton()
        Me.fraSpeed4 = New System.Windows.Forms.GroupBox()
        Me._optSpeed4_0 = New System.Windows.Forms.RadioButton()
        Me._optSpeed4_1 = New System.Windows.Forms.RadioButton()
        Me._optSpeed4_2 = New System.Windows.Forms.RadioButton()
        Me._fraInfo_9 = New System.Windows.Forms.GroupBox()
        Me._rdoTool_1 = New System.Windows.Forms.RadioButton()
        Me._rdoTool_0 = New System.Windows.Forms.RadioButton()
        Me._rdoTool_2 = New System.Windows.Forms.RadioButton()
        Me._txtCrdntBtnR_20 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_20 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_19 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_19 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_18 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_18 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_17 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_17 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_16 = New System.Windows.Forms.Button()
        Me._txtCrdnt_15 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnL_16 = New System.Windows.Forms.Button()
        Me._txtCrdnt_14 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnR_15 = New System.Windows.Forms.Button()
        Me._txtCrdnt_13 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnL_15 = New System.Windows.Forms.Button()
        Me._txtCrdnt_12 = New System.Windows.Forms.TextBox()
        Me._txtCrdnt_11 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnR_14 = New System.Windows.Forms.Button()
        Me._txtCrdnt_10 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnL_14 = New System.Windows.Forms.Button()
        Me._txtCrdnt_9 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnR_13 = New System.Windows.Forms.Button()
        Me._txtCrdnt_16 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnL_13 = New System.Windows.Forms.Button()
        Me._txtCrdnt_20 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnR_12 = New System.Windows.Forms.Button()
        Me._txtCrdnt_17 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnL_12 = New System.Windows.Forms.Button()
        Me._txtCrdnt_18 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnR_11 = New System.Windows.Forms.Button()
        Me._txtCrdnt_19 = New System.Windows.Forms.TextBox()
        Me._txtCrdntBtnL_11 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_10 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_10 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnR_9 = New System.Windows.Forms.Button()
        Me._txtCrdntBtnL_9 = New System.Windows.Forms.Button()
        Me._lblCrdnt_20 = New System.Windows.Forms.Label()
        Me._lblCrdnt_19 = New System.Windows.Forms.Label()
        Me._lblCrdnt_18 = New System.Windows.Forms.Label()
        Me._lblCrdnt_17 = New System.Windows.Forms.Label()
        Me._lblCrdnt_16 = New System.Windows.Forms.Label()
        Me._lblCrdnt_15 = New System.Windows.Forms.Label()
        Me._lblCrdnt_14 = New System.Windows.Forms.Label()
        Me._lblCrdnt_13 = New System.Windows.Forms.Label()
        Me._lblCrdnt_12 = New System.Windows.Forms.Label()
        Me._lblCrdnt_11 = New System.Windows.Forms.Label()
        Me._lblCrdnt_10 = New System.Windows.Forms.Label()
        Me._lblCrdnt_9 = New System.Windows.Forms.Label()
        Me._fraInfo_7 = New System.Windows.Forms.GroupBox()
        Me.Line1 = New System.Windows.Forms.Label()
        Me._lblTorch_2 = New System.Windows.Forms.Label()
        Me._lblTorch_1 = New System.Windows.Forms.Label()
        Me._txtTorchBtnR_1 = New System.Windows.Forms.Button()
        Me._txtTorchBtnL_1 = New System.Windows.Forms.Button()
        Me._txtTorchBtnR_0 = New System.Windows.Forms.Button()
        Me._txtTorchBtnL_0 = New System.Windows.Forms.Button()
        Me.chkTorch = New System.Windows.Forms.CheckBox()
        Me._txtTorch_0 = New System.Windows.Forms.TextBox()
        Me._txtTorch_1 = New System.Windows.Forms.TextBox()
        Me.cmdTorch = New System.Windows.Forms.Button()
        Me._txtTorchVal_1 = New System.Windows.Forms.TextBox()
        Me._txtTorchVal_0 = New System.Windows.Forms.TextBox()
        Me._txtTorchVal_2 = New System.Windows.Forms.TextBox()
        Me._lblTorch_4 = New System.Windows.Forms.Label()
        Me._lblTorch_3 = New System.Windows.Forms.Label()
        Me._lblTorch_0 = New System.Windows.Forms.Label()
        Me._fraInfo_6 = New System.Windows.Forms.GroupBox()
        Me.pos_reverse = New System.Windows.Forms.Button()
        Me.cmdAngle = New System.Windows.Forms.Button()
        Me._chkPosture_0 = New System.Windows.Forms.CheckBox()
        Me._txtPosture_2 = New System.Windows.Forms.TextBox()
        Me._chkPosture_2 = New System.Windows.Forms.CheckBox()
        Me._chkPosture_1 = New System.Windows.Forms.CheckBox()
        Me.cmdPosture = New System.Windows.Forms.Button()
        Me._txtPosture_1 = New System.Windows.Forms.TextBox()
        Me._txtPosture_0 = New System.Windows.Forms.TextBox()
        Me.cmdDelJMark = New System.Windows.Forms.Button()
        Me._txtPostureVal_3 = New System.Windows.Forms.TextBox()
        Me._txtPostureVal_2 = New System.Windows.Forms.TextBox()
        Me._txtPostureVal_1 = New System.Windows.Forms.TextBox()
        Me._txtPostureVal_0 = New System.Windows.Forms.TextBox()
        Me._lblPosture_4 = New System.Windows.Forms.Label()
        Me._lblPosture_5 = New System.Windows.Forms.Label()
        Me._lblPosture_3 = New System.Windows.Forms.Label()
        Me._lblPosture_2 = New System.Windows.Forms.Label()
        Me._lblPosture_1 = New System.Windows.Forms.Label()
        Me._lblPosture_0 = New System.Windows.Forms.Label()
        Me._lblPosture_6 = New System.Windows.Forms.Label()
        Me._fraTab_1 = New System.Windows.Forms.GroupBox()
        Me._fraInfo_4 = New System.Windows.Forms.GroupBox()
        Me._txtCursor_11 = New System.Windows.Forms.TextBox()
        Me._txtCursor_8 = New System.Windows.Forms.TextBox()
        Me._txtCursor_7 = New System.Windows.Forms.TextBox()
        Me._txtCursor_6 = New System.Windows.Forms.TextBox()
        Me._txtCursor_9 = New System.Windows.Forms.TextBox()
        Me._txtCursor_10 = New System.Windows.Forms.TextBox()
        Me._lblCursor_11 = New System.Windows.Forms.Label()
        Me._lblCursor_8 = New System.Windows.Forms.Label()
        Me._lblCursor_7 = New System.Windows.Forms.Label()
        Me._lblCursor_6 = New System.Windows.Forms.Label()
        Me._lblCursor_9 = New System.Windows.Forms.Label()
        Me._lblCursor_10 = New System.Windows.Forms.Label()
        Me._fraInfo_3 = New System.Windows.Forms.GroupBox()
        Me._txtCursor_5 = New System.Windows.Forms.TextBox()
        Me._txtCursor_3 = New System.Windows.Forms.TextBox()
        Me._txtCursor_0 = New System.Windows.Forms.TextBox()
        Me._txtCursor_1 = New System.Windows.Forms.TextBox()
        Me._txtCursor_2 = New System.Windows.Forms.TextBox()
        Me._txtCursor_4 = New System.Windows.Forms.TextBox()
        Me._lblCursor_3 = New System.Windows.Forms.Label()
        Me._lblCursor_0 = New System.Windows.Forms.Label()
        Me._lblCursor_1 = New System.Windows.Forms.Label()
        Me._lblCursor_2 = New System.Windows.Forms.Label()
        Me._lblCursor_5 = New System.Windows.Forms.Label()
        Me._lblCursor_4 = New System.Windows.Forms.Label()
        Me._fraInfo_1 = New System.Windows.Forms.GroupBox()
        Me._txtMouse_0 = New System.Windows.Forms.TextBox()
        Me._txtMouse_1 = New System.Windows.Forms.TextBox()
        Me._txtMouse_2 = New System.Windows.Forms.TextBox()
        Me._lblMouse_0 = New System.Windows.Forms.Label()
        Me._lblMouse_1 = New System.Windows.Forms.Label()
        Me._lblMouse_2 = New System.Windows.Forms.Label()
        Me._fraInfo_2 = New System.Windows.Forms.GroupBox()
        Me._txtMouse_3 = New System.Windows.Forms.TextBox()
        Me._txtMouse_4 = New System.Windows.Forms.TextBox()
        Me._txtMouse_5 = New System.Windows.Forms.TextBox()
        Me._lblMouse_3 = New System.Windows.Forms.Label()
        Me._lblMouse_4 = New System.Windows.Forms.Label()
        Me._lblMouse_5 = New System.Windows.Forms.Label()
        Me._fraTab_3 = New System.Windows.Forms.GroupBox()
        Me.fraSpeed1 = New System.Windows.Forms.GroupBox()
        Me._optSpeed1_2 = New System.Windows.Forms.RadioButton()
        Me._optSpeed1_1 = New System.Windows.Forms.RadioButton()
        Me._optSpeed1_0 = New System.Windows.Forms.RadioButton()
        Me._fraInfo_0 = New System.Windows.Forms.GroupBox()
        Me._optRAxis_3 = New System.Windows.Forms.RadioButton()
        Me._optRAxis_2 = New System.Windows.Forms.RadioButton()
        Me._txtAxisBtnR_14 = New System.Windows.Forms.Button()
        Me._txtAxisBtnL_14 = New System.Windows.Forms.Button()
        Me._txtAxisBtnR_13 = New System.Windows.Forms.Button()
        Me._txtAxisBtnL_13 = New System.Windows.Forms.Button()
        Me._txtAxisBtnR_12 = New System.Windows.Forms.Button()
        Me._txtAxisBtnL_12 = New System.Windows.Forms.Button()
        Me._txtAxisBtnR_11 = New System.Windows.Forms.Button()
        Me._txtAxisBtnL_11 = New System.Windows.Forms.Button()
        Me._txtAxisBtnR_10 = New System.Windows.Forms.Button()
        Me._txtAxis_6 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_10 = New System.Windows.Forms.Button()
        Me._txtAxis_7 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnR_9 = New System.Windows.Forms.Button()
        Me._txtAxis_8 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_9 = New System.Windows.Forms.Button()
        Me._txtAxis_9 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnR_8 = New System.Windows.Forms.Button()
        Me._txtAxis_10 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_8 = New System.Windows.Forms.Button()
        Me._txtAxis_11 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnR_7 = New System.Windows.Forms.Button()
        Me._txtAxis_12 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_7 = New System.Windows.Forms.Button()
        Me._txtAxis_13 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnR_6 = New System.Windows.Forms.Button()
        Me._txtAxis_14 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_6 = New System.Windows.Forms.Button()
        Me._txtAxis_5 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnR_5 = New System.Windows.Forms.Button()
        Me._txtAxis_3 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_5 = New System.Windows.Forms.Button()
        Me._txtAxis_2 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnR_4 = New System.Windows.Forms.Button()
        Me._txtAxis_4 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_4 = New System.Windows.Forms.Button()
        Me._txtAxis_1 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnR_3 = New System.Windows.Forms.Button()
        Me._txtAxis_0 = New System.Windows.Forms.TextBox()
        Me._txtAxisBtnL_3 = New System.Windows.Forms.Button()
        Me._txtAxisBtnR_2 = New System.Windows.Forms.Button()
        Me._txtAxisBtnL_2 = New System.Windows.Forms.Button()
        Me._txtAxisBtnR_1 = New System.Windows.Forms.Button()
        Me._txtAxisBtnL_1 = New System.Windows.Forms.Button()
        Me._txtAxisBtnR_0 = New System.Windows.Forms.Button()
        Me._txtAxisBtnL_0 = New System.Windows.Forms.Button()
        Me._optRAxis_1 = New System.Windows.Forms.RadioButton()
        Me._optRAxis_0 = New System.Windows.Forms.RadioButton()
        Me._lblAxis_6 = New System.Windows.Forms.Label()
        Me._lblAxis_7 = New System.Windows.Forms.Label()
        Me._lblAxis_8 = New System.Windows.Forms.Label()
        Me._lblAxis_9 = New System.Windows.Forms.Label()
        Me._lblAxis_10 = New System.Windows.Forms.Label()
        Me._lblAxis_11 = New System.Windows.Forms.Label()
        Me._lblAxis_12 = New System.Windows.Forms.Label()
        Me._lblAxis_13 = New System.Windows.Forms.Label()
        Me._lblAxis_14 = New System.Windows.Forms.Label()
        Me._lblAxis_5 = New System.Windows.Forms.Label()
        Me._lblAxis_4 = New System.Windows.Forms.Label()
        Me._lblAxis_3 = New System.Windows.Forms.Label()
        Me._lblAxis_2 = New System.Windows.Forms.Label()
        Me._lblAxis_1 = New System.Windows.Forms.Label()
        Me._lblAxis_0 = New System.Windows.Forms.Label()
        Me.TimerForButton = New System.Windows.Forms.Timer(Me.components)
        Me.tabInfo = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me._MainMenu.SuspendLayout()
        Me._fraTab_4.SuspendLayout()
        Me.fraSpeed3.SuspendLayout()
        Me._fraInfo_5.SuspendLayout()
        Me._fraTab_2.SuspendLayout()
        Me._fraInfo_10.SuspendLayout()
        Me.fraSpeed2.SuspendLayout()
        Me._fraInfo_8.SuspendLayout()
        Me._fraTab_0.SuspendLayout()
        Me._fraInfo_11.SuspendLayout()
        Me.fraSpeed4.SuspendLayout()
        Me._fraInfo_9.SuspendLayout()
        Me._fraInfo_7.SuspendLayout()
        Me._fraInfo_6.SuspendLayout()
        Me._fraTab_1.SuspendLayout()
        Me._fraInfo_4.SuspendLayout()
        Me._fraInfo_3.SuspendLayout()
        Me._fraInfo_1.SuspendLayout()
        Me._fraInfo_2.SuspendLayout()
        Me._fraTab_3.SuspendLayout()
        Me.fraSpeed1.SuspendLayout()
        Me._fraInfo_0.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        '_MainMenu
        '
        Me._MainMenu.BackColor = System.Drawing.SystemColors.ControlLight
        Me._MainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me._MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnSearch, Me.mnWire})
        Me._MainMenu.Location = New System.Drawing.Point(0, 0)
        Me._MainMenu.Name = "_MainMenu"
        Me._MainMenu.Size = New System.Drawing.Size(177, 24)
        Me._MainMenu.TabIndex = 0
        '
        'mnSearch
        '
        Me.mnSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubSearch_0, Me._mnSubSearch_1, Me._mnSubSearch_2, Me._mnSubSearch_3, Me._mnSubSearch_4, Me._mnSubSearch_5, Me._mnSubSearch_6, Me._mnSubSearch_7, Me._mnSubSearch_8, Me._mnSubSearch_9, Me._mnSubSearch_10, Me._mnSubSearch_11, Me._mnSubSearch_12, Me._mnSubSearch_13})
        Me.mnSearch.Name = "mnSearch"
        Me.mnSearch.Size = New System.Drawing.Size(42, 20)
        Me.mnSearch.Text = "Inch"
        '
        '_mnSubSearch_0
        '
        Me._mnSubSearch_0.Name = "_mnSubSearch_0"
        Me._mnSubSearch_0.Size = New System.Drawing.Size(100, 22)
        Me._mnSubSearch_0.Text = "1mm"
        '
        '_mnSubSearch_1
        '
        Me._mnSubSearch_1.Name = "_mnSubSearch_1"
        Me._mnSubSearch_1.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_2
        '
        Me._mnSubSearch_2.Name = "_mnSubSearch_2"
        Me._mnSubSearch_2.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_3
        '
        Me._mnSubSearch_3.Name = "_mnSubSearch_3"
        Me._mnSubSearch_3.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_4
        '
        Me._mnSubSearch_4.Name = "_mnSubSearch_4"
        Me._mnSubSearch_4.Size = New System.Drawing.Size(100, 22)
        Me._mnSubSearch_4.Text = "5mm"
        '
        '_mnSubSearch_5
        '
        Me._mnSubSearch_5.Name = "_mnSubSearch_5"
        Me._mnSubSearch_5.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_6
        '
        Me._mnSubSearch_6.Name = "_mnSubSearch_6"
        Me._mnSubSearch_6.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_7
        '
        Me._mnSubSearch_7.Name = "_mnSubSearch_7"
        Me._mnSubSearch_7.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_8
        '
        Me._mnSubSearch_8.Name = "_mnSubSearch_8"
        Me._mnSubSearch_8.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_9
        '
        Me._mnSubSearch_9.Name = "_mnSubSearch_9"
        Me._mnSubSearch_9.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_10
        '
        Me._mnSubSearch_10.Name = "_mnSubSearch_10"
        Me._mnSubSearch_10.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_11
        '
        Me._mnSubSearch_11.Name = "_mnSubSearch_11"
        Me._mnSubSearch_11.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_12
        '
        Me._mnSubSearch_12.Name = "_mnSubSearch_12"
        Me._mnSubSearch_12.Size = New System.Drawing.Size(100, 22)
        '
        '_mnSubSearch_13
        '
        Me._mnSubSearch_13.Name = "_mnSubSearch_13"
        Me._mnSubSearch_13.Size = New System.Drawing.Size(100, 22)
        '
        'mnWire
        '
        Me.mnWire.Name = "mnWire"
        Me.mnWire.Size = New System.Drawing.Size(43, 20)
        Me.mnWire.Text = "Wire"
        '
        '_fraTab_4
        '
        Me._fraTab_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraTab_4.Controls.Add(Me.fraSpeed3)
        Me._fraTab_4.Controls.Add(Me._fraInfo_5)
        Me._fraTab_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraTab_4.Location = New System.Drawing.Point(3, 8)
        Me._fraTab_4.Name = "_fraTab_4"
        Me._fraTab_4.Padding = New System.Windows.Forms.Padding(0)
        Me._fraTab_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraTab_4.Size = New System.Drawing.Size(161, 413)
        Me._fraTab_4.TabIndex = 4
        Me._fraTab_4.TabStop = False
        '
        'fraSpeed3
        '
        Me.fraSpeed3.BackColor = System.Drawing.SystemColors.Control
        Me.fraSpeed3.Controls.Add(Me._optSpeed3_0)
        Me.fraSpeed3.Controls.Add(Me._optSpeed3_1)
        Me.fraSpeed3.Controls.Add(Me._optSpeed3_2)
        Me.fraSpeed3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSpeed3.Location = New System.Drawing.Point(0, 372)
        Me.fraSpeed3.Name = "fraSpeed3"
        Me.fraSpeed3.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSpeed3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSpeed3.Size = New System.Drawing.Size(161, 41)
        Me.fraSpeed3.TabIndex = 1
        Me.fraSpeed3.TabStop = False
        Me.fraSpeed3.Text = "操作量"
        '
        '_optSpeed3_0
        '
        Me._optSpeed3_0.AutoSize = True
        Me._optSpeed3_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSpeed3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSpeed3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSpeed3_0.Location = New System.Drawing.Point(16, 16)
        Me._optSpeed3_0.Name = "_optSpeed3_0"
        Me._optSpeed3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSpeed3_0.Size = New System.Drawing.Size(32, 17)
        Me._optSpeed3_0.TabIndex = 0
        Me._optSpeed3_0.Text = "1"
        Me._optSpeed3_0.UseVisualStyleBackColor = False
        '
        '_optSpeed3_1
        '
        Me._optSpeed3_1.AutoSize = True
        Me._optSpeed3_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSpeed3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSpeed3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSpeed3_1.Location = New System.Drawing.Point(64, 16)
        Me._optSpeed3_1.Name = "_optSpeed3_1"
        Me._optSpeed3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSpeed3_1.Size = New System.Drawing.Size(32, 17)
        Me._optSpeed3_1.TabIndex = 1
        Me._optSpeed3_1.Text = "5"
        Me._optSpeed3_1.UseVisualStyleBackColor = False
        '
        '_optSpeed3_2
        '
        Me._optSpeed3_2.AutoSize = True
        Me._optSpeed3_2.BackColor = System.Drawing.SystemColors.Control
        Me._optSpeed3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSpeed3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSpeed3_2.Location = New System.Drawing.Point(112, 16)
        Me._optSpeed3_2.Name = "_optSpeed3_2"
        Me._optSpeed3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSpeed3_2.Size = New System.Drawing.Size(39, 17)
        Me._optSpeed3_2.TabIndex = 2
        Me._optSpeed3_2.Text = "10"
        Me._optSpeed3_2.UseVisualStyleBackColor = False
        '
        '_fraInfo_5
        '
        Me._fraInfo_5.BackColor = System.Drawing.SystemColors.Control
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_14)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_14)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_13)
        Me._fraInfo_5.Controls.Add(Me._txtDev_0)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_13)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_12)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_12)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_11)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_11)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_10)
        Me._fraInfo_5.Controls.Add(Me._txtDev_14)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_10)
        Me._fraInfo_5.Controls.Add(Me._txtDev_13)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_9)
        Me._fraInfo_5.Controls.Add(Me._txtDev_12)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_9)
        Me._fraInfo_5.Controls.Add(Me._txtDev_11)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_8)
        Me._fraInfo_5.Controls.Add(Me._txtDev_10)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_8)
        Me._fraInfo_5.Controls.Add(Me._txtDev_9)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_7)
        Me._fraInfo_5.Controls.Add(Me._txtDev_8)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_7)
        Me._fraInfo_5.Controls.Add(Me._txtDev_7)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_6)
        Me._fraInfo_5.Controls.Add(Me._txtDev_6)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_6)
        Me._fraInfo_5.Controls.Add(Me._txtDev_5)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_5)
        Me._fraInfo_5.Controls.Add(Me._txtDev_1)
        Me._fraInfo_5.Controls.Add(Me._txtDev_2)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_5)
        Me._fraInfo_5.Controls.Add(Me._txtDev_4)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_4)
        Me._fraInfo_5.Controls.Add(Me._txtDev_3)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_4)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_3)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_3)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_2)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_2)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_1)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_1)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnR_0)
        Me._fraInfo_5.Controls.Add(Me._txtDevBtnL_0)
        Me._fraInfo_5.Controls.Add(Me._cmdInit_1)
        Me._fraInfo_5.Controls.Add(Me._cmdInit_0)
        Me._fraInfo_5.Controls.Add(Me._lblDev_14)
        Me._fraInfo_5.Controls.Add(Me._lblDev_13)
        Me._fraInfo_5.Controls.Add(Me._lblDev_12)
        Me._fraInfo_5.Controls.Add(Me._lblDev_11)
        Me._fraInfo_5.Controls.Add(Me._lblDev_10)
        Me._fraInfo_5.Controls.Add(Me._lblDev_9)
        Me._fraInfo_5.Controls.Add(Me._lblDev_8)
        Me._fraInfo_5.Controls.Add(Me._lblDev_7)
        Me._fraInfo_5.Controls.Add(Me._lblDev_6)
        Me._fraInfo_5.Controls.Add(Me._lblDev_5)
        Me._fraInfo_5.Controls.Add(Me._lblDev_0)
        Me._fraInfo_5.Controls.Add(Me._lblDev_1)
        Me._fraInfo_5.Controls.Add(Me._lblDev_2)
        Me._fraInfo_5.Controls.Add(Me._lblDev_3)
        Me._fraInfo_5.Controls.Add(Me._lblDev_4)
        Me._fraInfo_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraInfo_5.Location = New System.Drawing.Point(0, 0)
        Me._fraInfo_5.Name = "_fraInfo_5"
        Me._fraInfo_5.Padding = New System.Windows.Forms.Padding(0)
        Me._fraInfo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraInfo_5.Size = New System.Drawing.Size(161, 366)
        Me._fraInfo_5.TabIndex = 0
        Me._fraInfo_5.TabStop = False
        Me._fraInfo_5.Text = "装置"
        '
        '_txtDevBtnR_14
        '
        Me._txtDevBtnR_14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_14.ImageIndex = 1
        Me._txtDevBtnR_14.ImageList = Me.ImageList
        Me._txtDevBtnR_14.Location = New System.Drawing.Point(140, 293)
        Me._txtDevBtnR_14.Name = "_txtDevBtnR_14"
        Me._txtDevBtnR_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_14.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_14.TabIndex = 59
        Me._txtDevBtnR_14.TabStop = False
        Me._txtDevBtnR_14.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "TriangleLeft.png")
        Me.ImageList.Images.SetKeyName(1, "TriangleRight.png")
        '
        '_txtDevBtnL_14
        '
        Me._txtDevBtnL_14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_14.ImageIndex = 0
        Me._txtDevBtnL_14.ImageList = Me.ImageList
        Me._txtDevBtnL_14.Location = New System.Drawing.Point(121, 293)
        Me._txtDevBtnL_14.Name = "_txtDevBtnL_14"
        Me._txtDevBtnL_14.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_14.TabIndex = 58
        Me._txtDevBtnL_14.TabStop = False
        Me._txtDevBtnL_14.UseVisualStyleBackColor = True
        '
        '_txtDevBtnR_13
        '
        Me._txtDevBtnR_13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_13.ImageIndex = 1
        Me._txtDevBtnR_13.ImageList = Me.ImageList
        Me._txtDevBtnR_13.Location = New System.Drawing.Point(140, 273)
        Me._txtDevBtnR_13.Name = "_txtDevBtnR_13"
        Me._txtDevBtnR_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_13.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_13.TabIndex = 55
        Me._txtDevBtnR_13.TabStop = False
        Me._txtDevBtnR_13.UseVisualStyleBackColor = True
        '
        '_txtDev_0
        '
        Me._txtDev_0.AcceptsReturn = True
        Me._txtDev_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_0.Location = New System.Drawing.Point(40, 13)
        Me._txtDev_0.MaxLength = 0
        Me._txtDev_0.Name = "_txtDev_0"
        Me._txtDev_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_0.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_0.TabIndex = 1
        Me._txtDev_0.TabStop = False
        Me._txtDev_0.Text = "0"
        Me._txtDev_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnL_13
        '
        Me._txtDevBtnL_13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_13.ImageIndex = 0
        Me._txtDevBtnL_13.ImageList = Me.ImageList
        Me._txtDevBtnL_13.Location = New System.Drawing.Point(121, 273)
        Me._txtDevBtnL_13.Name = "_txtDevBtnL_13"
        Me._txtDevBtnL_13.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_13.TabIndex = 54
        Me._txtDevBtnL_13.TabStop = False
        Me._txtDevBtnL_13.UseVisualStyleBackColor = True
        '
        '_txtDevBtnR_12
        '
        Me._txtDevBtnR_12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_12.ImageIndex = 1
        Me._txtDevBtnR_12.ImageList = Me.ImageList
        Me._txtDevBtnR_12.Location = New System.Drawing.Point(140, 253)
        Me._txtDevBtnR_12.Name = "_txtDevBtnR_12"
        Me._txtDevBtnR_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_12.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_12.TabIndex = 51
        Me._txtDevBtnR_12.TabStop = False
        Me._txtDevBtnR_12.UseVisualStyleBackColor = True
        '
        '_txtDevBtnL_12
        '
        Me._txtDevBtnL_12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_12.ImageIndex = 0
        Me._txtDevBtnL_12.ImageList = Me.ImageList
        Me._txtDevBtnL_12.Location = New System.Drawing.Point(121, 253)
        Me._txtDevBtnL_12.Name = "_txtDevBtnL_12"
        Me._txtDevBtnL_12.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_12.TabIndex = 50
        Me._txtDevBtnL_12.TabStop = False
        Me._txtDevBtnL_12.UseVisualStyleBackColor = True
        '
        '_txtDevBtnR_11
        '
        Me._txtDevBtnR_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_11.ImageIndex = 1
        Me._txtDevBtnR_11.ImageList = Me.ImageList
        Me._txtDevBtnR_11.Location = New System.Drawing.Point(140, 233)
        Me._txtDevBtnR_11.Name = "_txtDevBtnR_11"
        Me._txtDevBtnR_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_11.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_11.TabIndex = 47
        Me._txtDevBtnR_11.TabStop = False
        Me._txtDevBtnR_11.UseVisualStyleBackColor = True
        '
        '_txtDevBtnL_11
        '
        Me._txtDevBtnL_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_11.ImageIndex = 0
        Me._txtDevBtnL_11.ImageList = Me.ImageList
        Me._txtDevBtnL_11.Location = New System.Drawing.Point(121, 233)
        Me._txtDevBtnL_11.Name = "_txtDevBtnL_11"
        Me._txtDevBtnL_11.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_11.TabIndex = 46
        Me._txtDevBtnL_11.TabStop = False
        Me._txtDevBtnL_11.UseVisualStyleBackColor = True
        '
        '_txtDevBtnR_10
        '
        Me._txtDevBtnR_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_10.ImageIndex = 1
        Me._txtDevBtnR_10.ImageList = Me.ImageList
        Me._txtDevBtnR_10.Location = New System.Drawing.Point(140, 213)
        Me._txtDevBtnR_10.Name = "_txtDevBtnR_10"
        Me._txtDevBtnR_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_10.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_10.TabIndex = 43
        Me._txtDevBtnR_10.TabStop = False
        Me._txtDevBtnR_10.UseVisualStyleBackColor = True
        '
        '_txtDev_14
        '
        Me._txtDev_14.AcceptsReturn = True
        Me._txtDev_14.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_14.Location = New System.Drawing.Point(40, 293)
        Me._txtDev_14.MaxLength = 0
        Me._txtDev_14.Name = "_txtDev_14"
        Me._txtDev_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_14.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_14.TabIndex = 57
        Me._txtDev_14.TabStop = False
        Me._txtDev_14.Text = "0"
        Me._txtDev_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnL_10
        '
        Me._txtDevBtnL_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_10.ImageIndex = 0
        Me._txtDevBtnL_10.ImageList = Me.ImageList
        Me._txtDevBtnL_10.Location = New System.Drawing.Point(121, 213)
        Me._txtDevBtnL_10.Name = "_txtDevBtnL_10"
        Me._txtDevBtnL_10.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_10.TabIndex = 42
        Me._txtDevBtnL_10.TabStop = False
        Me._txtDevBtnL_10.UseVisualStyleBackColor = True
        '
        '_txtDev_13
        '
        Me._txtDev_13.AcceptsReturn = True
        Me._txtDev_13.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_13.Location = New System.Drawing.Point(40, 273)
        Me._txtDev_13.MaxLength = 0
        Me._txtDev_13.Name = "_txtDev_13"
        Me._txtDev_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_13.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_13.TabIndex = 53
        Me._txtDev_13.TabStop = False
        Me._txtDev_13.Text = "0"
        Me._txtDev_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnR_9
        '
        Me._txtDevBtnR_9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_9.ImageIndex = 1
        Me._txtDevBtnR_9.ImageList = Me.ImageList
        Me._txtDevBtnR_9.Location = New System.Drawing.Point(140, 193)
        Me._txtDevBtnR_9.Name = "_txtDevBtnR_9"
        Me._txtDevBtnR_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_9.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_9.TabIndex = 39
        Me._txtDevBtnR_9.TabStop = False
        Me._txtDevBtnR_9.UseVisualStyleBackColor = True
        '
        '_txtDev_12
        '
        Me._txtDev_12.AcceptsReturn = True
        Me._txtDev_12.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_12.Location = New System.Drawing.Point(40, 253)
        Me._txtDev_12.MaxLength = 0
        Me._txtDev_12.Name = "_txtDev_12"
        Me._txtDev_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_12.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_12.TabIndex = 49
        Me._txtDev_12.TabStop = False
        Me._txtDev_12.Text = "0"
        Me._txtDev_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnL_9
        '
        Me._txtDevBtnL_9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_9.ImageIndex = 0
        Me._txtDevBtnL_9.ImageList = Me.ImageList
        Me._txtDevBtnL_9.Location = New System.Drawing.Point(121, 193)
        Me._txtDevBtnL_9.Name = "_txtDevBtnL_9"
        Me._txtDevBtnL_9.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_9.TabIndex = 38
        Me._txtDevBtnL_9.TabStop = False
        Me._txtDevBtnL_9.UseVisualStyleBackColor = True
        '
        '_txtDev_11
        '
        Me._txtDev_11.AcceptsReturn = True
        Me._txtDev_11.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_11.Location = New System.Drawing.Point(40, 233)
        Me._txtDev_11.MaxLength = 0
        Me._txtDev_11.Name = "_txtDev_11"
        Me._txtDev_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_11.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_11.TabIndex = 45
        Me._txtDev_11.TabStop = False
        Me._txtDev_11.Text = "0"
        Me._txtDev_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnR_8
        '
        Me._txtDevBtnR_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_8.ImageIndex = 1
        Me._txtDevBtnR_8.ImageList = Me.ImageList
        Me._txtDevBtnR_8.Location = New System.Drawing.Point(140, 173)
        Me._txtDevBtnR_8.Name = "_txtDevBtnR_8"
        Me._txtDevBtnR_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_8.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_8.TabIndex = 35
        Me._txtDevBtnR_8.TabStop = False
        Me._txtDevBtnR_8.UseVisualStyleBackColor = True
        '
        '_txtDev_10
        '
        Me._txtDev_10.AcceptsReturn = True
        Me._txtDev_10.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_10.Location = New System.Drawing.Point(40, 213)
        Me._txtDev_10.MaxLength = 0
        Me._txtDev_10.Name = "_txtDev_10"
        Me._txtDev_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_10.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_10.TabIndex = 41
        Me._txtDev_10.TabStop = False
        Me._txtDev_10.Text = "0"
        Me._txtDev_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnL_8
        '
        Me._txtDevBtnL_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_8.ImageIndex = 0
        Me._txtDevBtnL_8.ImageList = Me.ImageList
        Me._txtDevBtnL_8.Location = New System.Drawing.Point(121, 173)
        Me._txtDevBtnL_8.Name = "_txtDevBtnL_8"
        Me._txtDevBtnL_8.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_8.TabIndex = 34
        Me._txtDevBtnL_8.TabStop = False
        Me._txtDevBtnL_8.UseVisualStyleBackColor = True
        '
        '_txtDev_9
        '
        Me._txtDev_9.AcceptsReturn = True
        Me._txtDev_9.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_9.Location = New System.Drawing.Point(40, 193)
        Me._txtDev_9.MaxLength = 0
        Me._txtDev_9.Name = "_txtDev_9"
        Me._txtDev_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_9.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_9.TabIndex = 37
        Me._txtDev_9.TabStop = False
        Me._txtDev_9.Text = "0"
        Me._txtDev_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnR_7
        '
        Me._txtDevBtnR_7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_7.ImageIndex = 1
        Me._txtDevBtnR_7.ImageList = Me.ImageList
        Me._txtDevBtnR_7.Location = New System.Drawing.Point(140, 153)
        Me._txtDevBtnR_7.Name = "_txtDevBtnR_7"
        Me._txtDevBtnR_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_7.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_7.TabIndex = 31
        Me._txtDevBtnR_7.TabStop = False
        Me._txtDevBtnR_7.UseVisualStyleBackColor = True
        '
        '_txtDev_8
        '
        Me._txtDev_8.AcceptsReturn = True
        Me._txtDev_8.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_8.Location = New System.Drawing.Point(40, 173)
        Me._txtDev_8.MaxLength = 0
        Me._txtDev_8.Name = "_txtDev_8"
        Me._txtDev_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_8.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_8.TabIndex = 33
        Me._txtDev_8.TabStop = False
        Me._txtDev_8.Text = "0"
        Me._txtDev_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnL_7
        '
        Me._txtDevBtnL_7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_7.ImageIndex = 0
        Me._txtDevBtnL_7.ImageList = Me.ImageList
        Me._txtDevBtnL_7.Location = New System.Drawing.Point(121, 153)
        Me._txtDevBtnL_7.Name = "_txtDevBtnL_7"
        Me._txtDevBtnL_7.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_7.TabIndex = 30
        Me._txtDevBtnL_7.TabStop = False
        Me._txtDevBtnL_7.UseVisualStyleBackColor = True
        '
        '_txtDev_7
        '
        Me._txtDev_7.AcceptsReturn = True
        Me._txtDev_7.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_7.Location = New System.Drawing.Point(40, 153)
        Me._txtDev_7.MaxLength = 0
        Me._txtDev_7.Name = "_txtDev_7"
        Me._txtDev_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_7.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_7.TabIndex = 29
        Me._txtDev_7.TabStop = False
        Me._txtDev_7.Text = "0"
        Me._txtDev_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnR_6
        '
        Me._txtDevBtnR_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_6.ImageIndex = 1
        Me._txtDevBtnR_6.ImageList = Me.ImageList
        Me._txtDevBtnR_6.Location = New System.Drawing.Point(140, 133)
        Me._txtDevBtnR_6.Name = "_txtDevBtnR_6"
        Me._txtDevBtnR_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_6.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_6.TabIndex = 27
        Me._txtDevBtnR_6.TabStop = False
        Me._txtDevBtnR_6.UseVisualStyleBackColor = True
        '
        '_txtDev_6
        '
        Me._txtDev_6.AcceptsReturn = True
        Me._txtDev_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_6.Location = New System.Drawing.Point(40, 133)
        Me._txtDev_6.MaxLength = 0
        Me._txtDev_6.Name = "_txtDev_6"
        Me._txtDev_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_6.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_6.TabIndex = 25
        Me._txtDev_6.TabStop = False
        Me._txtDev_6.Text = "0"
        Me._txtDev_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnL_6
        '
        Me._txtDevBtnL_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_6.ImageIndex = 0
        Me._txtDevBtnL_6.ImageList = Me.ImageList
        Me._txtDevBtnL_6.Location = New System.Drawing.Point(121, 133)
        Me._txtDevBtnL_6.Name = "_txtDevBtnL_6"
        Me._txtDevBtnL_6.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_6.TabIndex = 26
        Me._txtDevBtnL_6.TabStop = False
        Me._txtDevBtnL_6.UseVisualStyleBackColor = True
        '
        '_txtDev_5
        '
        Me._txtDev_5.AcceptsReturn = True
        Me._txtDev_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_5.Location = New System.Drawing.Point(40, 113)
        Me._txtDev_5.MaxLength = 0
        Me._txtDev_5.Name = "_txtDev_5"
        Me._txtDev_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_5.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_5.TabIndex = 21
        Me._txtDev_5.TabStop = False
        Me._txtDev_5.Text = "0"
        Me._txtDev_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnR_5
        '
        Me._txtDevBtnR_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnR_5.ImageIndex = 1
        Me._txtDevBtnR_5.ImageList = Me.ImageList
        Me._txtDevBtnR_5.Location = New System.Drawing.Point(140, 113)
        Me._txtDevBtnR_5.Name = "_txtDevBtnR_5"
        Me._txtDevBtnR_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDevBtnR_5.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnR_5.TabIndex = 23
        Me._txtDevBtnR_5.TabStop = False
        Me._txtDevBtnR_5.UseVisualStyleBackColor = True
        '
        '_txtDev_1
        '
        Me._txtDev_1.AcceptsReturn = True
        Me._txtDev_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_1.Location = New System.Drawing.Point(40, 33)
        Me._txtDev_1.MaxLength = 0
        Me._txtDev_1.Name = "_txtDev_1"
        Me._txtDev_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_1.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_1.TabIndex = 5
        Me._txtDev_1.TabStop = False
        Me._txtDev_1.Text = "0"
        Me._txtDev_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDev_2
        '
        Me._txtDev_2.AcceptsReturn = True
        Me._txtDev_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_2.Location = New System.Drawing.Point(40, 53)
        Me._txtDev_2.MaxLength = 0
        Me._txtDev_2.Name = "_txtDev_2"
        Me._txtDev_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDev_2.Size = New System.Drawing.Size(81, 20)
        Me._txtDev_2.TabIndex = 9
        Me._txtDev_2.TabStop = False
        Me._txtDev_2.Text = "0"
        Me._txtDev_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDevBtnL_5
        '
        Me._txtDevBtnL_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._txtDevBtnL_5.ImageIndex = 0
        Me._txtDevBtnL_5.ImageList = Me.ImageList
        Me._txtDevBtnL_5.Location = New System.Drawing.Point(121, 113)
        Me._txtDevBtnL_5.Name = "_txtDevBtnL_5"
        Me._txtDevBtnL_5.Size = New System.Drawing.Size(20, 20)
        Me._txtDevBtnL_5.TabIndex = 22
        Me._txtDevBtnL_5.TabStop = False
        Me._txtDevBtnL_5.UseVisualStyleBackColor = True
        '
        '_txtDev_4
        '
        Me._txtDev_4.AcceptsReturn = True
        Me._txtDev_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtDev_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDev_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDev_4.Location = New System.Drawing.Point(40, 93)
        Me._txtDev_4.MaxLength = 0
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
#End Region
End Class
