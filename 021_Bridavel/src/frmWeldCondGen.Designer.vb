Partial Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWeldCondGen))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItemFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.StripMenuItemSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StripMenuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.StripMenuItemSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.StripMenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.StripMenuItemVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelFacilitiesInfomation = New System.Windows.Forms.Label()
        Me.ButtonResister = New System.Windows.Forms.Button()
        Me.LabelDrawingInformation = New System.Windows.Forms.Label()
        Me.ButtonLoad = New System.Windows.Forms.Button()
        Me.LabelWeldingInformation = New System.Windows.Forms.Label()
        Me.ButtonConditionGeneration = New System.Windows.Forms.Button()
        Me.LabelLaminatingMethod = New System.Windows.Forms.Label()
        Me.LabelGenerationConditions = New System.Windows.Forms.Label()
        Me.ButtonJobOutput = New System.Windows.Forms.Button()
        Me.LabelResisterStatus = New System.Windows.Forms.Label()
        Me.NumericUpDownPlateThickness1 = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanelDrawingInformation = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.LabelRootRadius = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.LabelRootFace = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.LabelRootGap = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.LabelGrooveLength = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.LabelGrooveAngle = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.LabelLegLength2 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.LabelLegLength1 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.LabelPlateThickness2 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LabelPlateThickness1 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.LabelJointShape = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComboBoxJointShape = New System.Windows.Forms.ComboBox()
        Me.NumericUpDownRootFace = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownRootGap = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownLegLength2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownLegLength1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownPlateThickness2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownGrooveLength = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownGrooveAngle = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownRootRadius = New System.Windows.Forms.NumericUpDown()
        Me.Bar1 = New System.Windows.Forms.Label()
        Me.Bar2 = New System.Windows.Forms.Label()
        Me.Bar3 = New System.Windows.Forms.Label()
        Me.Bar4 = New System.Windows.Forms.Label()
        Me.Bar5 = New System.Windows.Forms.Label()
        Me.Bar6 = New System.Windows.Forms.Label()
        Me.TableLayoutPanelWeldingInformation = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.LabelAmpere = New System.Windows.Forms.Label()
        Me.TextBoxCommandCurrentValue = New System.Windows.Forms.TextBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.LabelIncreaceLegLength = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.LabelCommandCurrentValue = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.LabelWeldingPosition = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.LabelPowerSupply = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ComboBoxIncreaceLegLength = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ComboBoxWeldingPotision = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ComboBoxPowerSupply = New System.Windows.Forms.ComboBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.CheckBoxHeatInputLimit = New System.Windows.Forms.CheckBox()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.LabelRecommendedRange = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.LabelJoule = New System.Windows.Forms.Label()
        Me.ComboBoxHeatInputLimit = New System.Windows.Forms.ComboBox()
        Me.LabelLaminatingMethodLeft = New System.Windows.Forms.Label()
        Me.LabelLaminatingMethodMid = New System.Windows.Forms.Label()
        Me.LabelLaminatingMethodRight = New System.Windows.Forms.Label()
        Me.DataGridViewGenerationConditions = New System.Windows.Forms.DataGridView()
        Me.ButtonPlus = New System.Windows.Forms.Button()
        Me.ButtonMinus = New System.Windows.Forms.Button()
        Me.PanelBack = New Bridavel.EnhancedScrollPanel()
        Me.PanelFront = New System.Windows.Forms.Panel()
        Me.MenuStrip.SuspendLayout()
        CType(Me.NumericUpDownPlateThickness1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelDrawingInformation.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumericUpDownRootFace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownRootGap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownLegLength2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownLegLength1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownPlateThickness2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownGrooveLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownGrooveAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownRootRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelWeldingInformation.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        CType(Me.DataGridViewGenerationConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBack.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.AllowMerge = False
        Me.MenuStrip.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemFile, Me.ToolStripMenuItemDisplay, Me.ToolStripMenuItemHelp})
        Me.MenuStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(8, 3, 0, 3)
        Me.MenuStrip.Size = New System.Drawing.Size(1024, 27)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip"
        '
        'ToolStripMenuItemFile
        '
        Me.ToolStripMenuItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StripMenuItemSave, Me.ToolStripSeparator1, Me.StripMenuItemExit})
        Me.ToolStripMenuItemFile.Name = "ToolStripMenuItemFile"
        Me.ToolStripMenuItemFile.Size = New System.Drawing.Size(57, 21)
        Me.ToolStripMenuItemFile.Text = "ファイル"
        '
        'StripMenuItemSave
        '
        Me.StripMenuItemSave.Name = "StripMenuItemSave"
        Me.StripMenuItemSave.Size = New System.Drawing.Size(164, 22)
        Me.StripMenuItemSave.Text = "溶接条件を保存"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(161, 6)
        '
        'StripMenuItemExit
        '
        Me.StripMenuItemExit.Name = "StripMenuItemExit"
        Me.StripMenuItemExit.Size = New System.Drawing.Size(164, 22)
        Me.StripMenuItemExit.Text = "終了"
        '
        'ToolStripMenuItemDisplay
        '
        Me.ToolStripMenuItemDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StripMenuItemSettings})
        Me.ToolStripMenuItemDisplay.Name = "ToolStripMenuItemDisplay"
        Me.ToolStripMenuItemDisplay.Size = New System.Drawing.Size(46, 21)
        Me.ToolStripMenuItemDisplay.Text = "表示"
        '
        'StripMenuItemSettings
        '
        Me.StripMenuItemSettings.Name = "StripMenuItemSettings"
        Me.StripMenuItemSettings.Size = New System.Drawing.Size(128, 22)
        Me.StripMenuItemSettings.Text = "詳細設定"
        '
        'ToolStripMenuItemHelp
        '
        Me.ToolStripMenuItemHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StripMenuItemHelp, Me.ToolStripSeparator2, Me.StripMenuItemVersion})
        Me.ToolStripMenuItemHelp.Name = "ToolStripMenuItemHelp"
        Me.ToolStripMenuItemHelp.Size = New System.Drawing.Size(52, 21)
        Me.ToolStripMenuItemHelp.Text = "ヘルプ"
        '
        'StripMenuItemHelp
        '
        Me.StripMenuItemHelp.Name = "StripMenuItemHelp"
        Me.StripMenuItemHelp.Size = New System.Drawing.Size(152, 22)
        Me.StripMenuItemHelp.Text = "ヘルプ"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'StripMenuItemVersion
        '
        Me.StripMenuItemVersion.Name = "StripMenuItemVersion"
        Me.StripMenuItemVersion.Size = New System.Drawing.Size(152, 22)
        Me.StripMenuItemVersion.Text = "バージョン情報"
        '
        'LabelFacilitiesInfomation
        '
        Me.LabelFacilitiesInfomation.AutoSize = True
        Me.LabelFacilitiesInfomation.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelFacilitiesInfomation.ForeColor = System.Drawing.Color.Gray
        Me.LabelFacilitiesInfomation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelFacilitiesInfomation.Location = New System.Drawing.Point(5, 35)
        Me.LabelFacilitiesInfomation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelFacilitiesInfomation.Name = "LabelFacilitiesInfomation"
        Me.LabelFacilitiesInfomation.Size = New System.Drawing.Size(69, 19)
        Me.LabelFacilitiesInfomation.TabIndex = 1
        Me.LabelFacilitiesInfomation.Text = "設備情報"
        '
        'ButtonResister
        '
        Me.ButtonResister.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonResister.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonResister.Location = New System.Drawing.Point(424, 69)
        Me.ButtonResister.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonResister.Name = "ButtonResister"
        Me.ButtonResister.Size = New System.Drawing.Size(98, 36)
        Me.ButtonResister.TabIndex = 3
        Me.ButtonResister.Text = "登録"
        Me.ButtonResister.UseVisualStyleBackColor = True
        '
        'LabelDrawingInformation
        '
        Me.LabelDrawingInformation.AutoSize = True
        Me.LabelDrawingInformation.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDrawingInformation.ForeColor = System.Drawing.Color.Gray
        Me.LabelDrawingInformation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelDrawingInformation.Location = New System.Drawing.Point(5, 140)
        Me.LabelDrawingInformation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDrawingInformation.Name = "LabelDrawingInformation"
        Me.LabelDrawingInformation.Size = New System.Drawing.Size(69, 19)
        Me.LabelDrawingInformation.TabIndex = 5
        Me.LabelDrawingInformation.Text = "図面情報"
        '
        'ButtonLoad
        '
        Me.ButtonLoad.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonLoad.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonLoad.Location = New System.Drawing.Point(372, 405)
        Me.ButtonLoad.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonLoad.Name = "ButtonLoad"
        Me.ButtonLoad.Size = New System.Drawing.Size(150, 35)
        Me.ButtonLoad.TabIndex = 8
        Me.ButtonLoad.Text = "3Dモデルから読み込み"
        Me.ButtonLoad.UseVisualStyleBackColor = True
        '
        'LabelWeldingInformation
        '
        Me.LabelWeldingInformation.AutoSize = True
        Me.LabelWeldingInformation.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelWeldingInformation.ForeColor = System.Drawing.Color.Gray
        Me.LabelWeldingInformation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelWeldingInformation.Location = New System.Drawing.Point(5, 455)
        Me.LabelWeldingInformation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelWeldingInformation.Name = "LabelWeldingInformation"
        Me.LabelWeldingInformation.Size = New System.Drawing.Size(69, 19)
        Me.LabelWeldingInformation.TabIndex = 8
        Me.LabelWeldingInformation.Text = "溶接情報"
        '
        'ButtonConditionGeneration
        '
        Me.ButtonConditionGeneration.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonConditionGeneration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonConditionGeneration.Location = New System.Drawing.Point(372, 629)
        Me.ButtonConditionGeneration.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonConditionGeneration.Name = "ButtonConditionGeneration"
        Me.ButtonConditionGeneration.Size = New System.Drawing.Size(150, 35)
        Me.ButtonConditionGeneration.TabIndex = 12
        Me.ButtonConditionGeneration.Text = "条件生成"
        Me.ButtonConditionGeneration.UseVisualStyleBackColor = True
        '
        'LabelLaminatingMethod
        '
        Me.LabelLaminatingMethod.AutoSize = True
        Me.LabelLaminatingMethod.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelLaminatingMethod.ForeColor = System.Drawing.Color.Gray
        Me.LabelLaminatingMethod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelLaminatingMethod.Location = New System.Drawing.Point(540, 35)
        Me.LabelLaminatingMethod.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelLaminatingMethod.Name = "LabelLaminatingMethod"
        Me.LabelLaminatingMethod.Size = New System.Drawing.Size(69, 19)
        Me.LabelLaminatingMethod.TabIndex = 11
        Me.LabelLaminatingMethod.Text = "積層方法"
        '
        'LabelGenerationConditions
        '
        Me.LabelGenerationConditions.AutoSize = True
        Me.LabelGenerationConditions.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelGenerationConditions.ForeColor = System.Drawing.Color.Gray
        Me.LabelGenerationConditions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelGenerationConditions.Location = New System.Drawing.Point(540, 365)
        Me.LabelGenerationConditions.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelGenerationConditions.Name = "LabelGenerationConditions"
        Me.LabelGenerationConditions.Size = New System.Drawing.Size(69, 19)
        Me.LabelGenerationConditions.TabIndex = 19
        Me.LabelGenerationConditions.Text = "生成条件"
        '
        'ButtonJobOutput
        '
        Me.ButtonJobOutput.Enabled = False
        Me.ButtonJobOutput.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonJobOutput.Location = New System.Drawing.Point(895, 639)
        Me.ButtonJobOutput.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonJobOutput.Name = "ButtonJobOutput"
        Me.ButtonJobOutput.Size = New System.Drawing.Size(116, 34)
        Me.ButtonJobOutput.TabIndex = 24
        Me.ButtonJobOutput.Text = "ジョブ出力"
        Me.ButtonJobOutput.UseVisualStyleBackColor = True
        '
        'LabelResisterStatus
        '
        Me.LabelResisterStatus.ForeColor = System.Drawing.Color.Red
        Me.LabelResisterStatus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelResisterStatus.Location = New System.Drawing.Point(236, 109)
        Me.LabelResisterStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelResisterStatus.Name = "LabelResisterStatus"
        Me.LabelResisterStatus.Size = New System.Drawing.Size(286, 22)
        Me.LabelResisterStatus.TabIndex = 4
        Me.LabelResisterStatus.Text = "設備名称 : １２３４５６７..."
        Me.LabelResisterStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumericUpDownPlateThickness1
        '
        Me.NumericUpDownPlateThickness1.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownPlateThickness1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownPlateThickness1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownPlateThickness1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownPlateThickness1.Location = New System.Drawing.Point(179, 32)
        Me.NumericUpDownPlateThickness1.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownPlateThickness1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownPlateThickness1.Name = "NumericUpDownPlateThickness1"
        Me.NumericUpDownPlateThickness1.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownPlateThickness1.TabIndex = 0
        '
        'TableLayoutPanelDrawingInformation
        '
        Me.TableLayoutPanelDrawingInformation.ColumnCount = 2
        Me.TableLayoutPanelDrawingInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanelDrawingInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel14, 0, 9)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel13, 0, 8)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel12, 0, 7)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel11, 0, 6)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel10, 0, 5)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel9, 0, 4)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel8, 0, 3)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel7, 0, 2)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel6, 0, 1)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel5, 0, 0)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownRootFace, 1, 8)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownRootGap, 1, 7)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownLegLength2, 1, 4)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownLegLength1, 1, 3)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownPlateThickness2, 1, 2)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownPlateThickness1, 1, 1)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownGrooveLength, 1, 6)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownGrooveAngle, 1, 5)
        Me.TableLayoutPanelDrawingInformation.Controls.Add(Me.NumericUpDownRootRadius, 1, 9)
        Me.TableLayoutPanelDrawingInformation.ForeColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanelDrawingInformation.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanelDrawingInformation.Location = New System.Drawing.Point(13, 170)
        Me.TableLayoutPanelDrawingInformation.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelDrawingInformation.Name = "TableLayoutPanelDrawingInformation"
        Me.TableLayoutPanelDrawingInformation.RowCount = 10
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanelDrawingInformation.Size = New System.Drawing.Size(324, 270)
        Me.TableLayoutPanelDrawingInformation.TabIndex = 7
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.White
        Me.Panel14.Controls.Add(Me.LabelRootRadius)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel14.Location = New System.Drawing.Point(1, 244)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(177, 25)
        Me.Panel14.TabIndex = 36
        '
        'LabelRootRadius
        '
        Me.LabelRootRadius.BackColor = System.Drawing.SystemColors.Control
        Me.LabelRootRadius.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelRootRadius.ForeColor = System.Drawing.Color.Black
        Me.LabelRootRadius.Location = New System.Drawing.Point(0, 0)
        Me.LabelRootRadius.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelRootRadius.Name = "LabelRootRadius"
        Me.LabelRootRadius.Size = New System.Drawing.Size(177, 25)
        Me.LabelRootRadius.TabIndex = 0
        Me.LabelRootRadius.Text = "ルート半径R"
        Me.LabelRootRadius.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.White
        Me.Panel13.Controls.Add(Me.LabelRootFace)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel13.Location = New System.Drawing.Point(1, 217)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(177, 26)
        Me.Panel13.TabIndex = 35
        '
        'LabelRootFace
        '
        Me.LabelRootFace.BackColor = System.Drawing.SystemColors.Control
        Me.LabelRootFace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelRootFace.ForeColor = System.Drawing.Color.Black
        Me.LabelRootFace.Location = New System.Drawing.Point(0, 0)
        Me.LabelRootFace.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelRootFace.Name = "LabelRootFace"
        Me.LabelRootFace.Size = New System.Drawing.Size(177, 26)
        Me.LabelRootFace.TabIndex = 0
        Me.LabelRootFace.Text = "ルートフェイス"
        Me.LabelRootFace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.White
        Me.Panel12.Controls.Add(Me.LabelRootGap)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(1, 190)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(177, 26)
        Me.Panel12.TabIndex = 34
        '
        'LabelRootGap
        '
        Me.LabelRootGap.BackColor = System.Drawing.SystemColors.Control
        Me.LabelRootGap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelRootGap.ForeColor = System.Drawing.Color.Black
        Me.LabelRootGap.Location = New System.Drawing.Point(0, 0)
        Me.LabelRootGap.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelRootGap.Name = "LabelRootGap"
        Me.LabelRootGap.Size = New System.Drawing.Size(177, 26)
        Me.LabelRootGap.TabIndex = 0
        Me.LabelRootGap.Text = "ルートギャップ"
        Me.LabelRootGap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.White
        Me.Panel11.Controls.Add(Me.LabelGrooveLength)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(1, 163)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(177, 26)
        Me.Panel11.TabIndex = 33
        '
        'LabelGrooveLength
        '
        Me.LabelGrooveLength.BackColor = System.Drawing.SystemColors.Control
        Me.LabelGrooveLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelGrooveLength.ForeColor = System.Drawing.Color.Black
        Me.LabelGrooveLength.Location = New System.Drawing.Point(0, 0)
        Me.LabelGrooveLength.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelGrooveLength.Name = "LabelGrooveLength"
        Me.LabelGrooveLength.Size = New System.Drawing.Size(177, 26)
        Me.LabelGrooveLength.TabIndex = 0
        Me.LabelGrooveLength.Text = "開先深さ"
        Me.LabelGrooveLength.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.LabelGrooveAngle)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(1, 136)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(177, 26)
        Me.Panel10.TabIndex = 32
        '
        'LabelGrooveAngle
        '
        Me.LabelGrooveAngle.BackColor = System.Drawing.SystemColors.Control
        Me.LabelGrooveAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelGrooveAngle.ForeColor = System.Drawing.Color.Black
        Me.LabelGrooveAngle.Location = New System.Drawing.Point(0, 0)
        Me.LabelGrooveAngle.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelGrooveAngle.Name = "LabelGrooveAngle"
        Me.LabelGrooveAngle.Size = New System.Drawing.Size(177, 26)
        Me.LabelGrooveAngle.TabIndex = 0
        Me.LabelGrooveAngle.Text = "開先角度"
        Me.LabelGrooveAngle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.Controls.Add(Me.LabelLegLength2)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(1, 109)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(177, 26)
        Me.Panel9.TabIndex = 31
        '
        'LabelLegLength2
        '
        Me.LabelLegLength2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLegLength2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelLegLength2.ForeColor = System.Drawing.Color.Black
        Me.LabelLegLength2.Location = New System.Drawing.Point(0, 0)
        Me.LabelLegLength2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelLegLength2.Name = "LabelLegLength2"
        Me.LabelLegLength2.Size = New System.Drawing.Size(177, 26)
        Me.LabelLegLength2.TabIndex = 0
        Me.LabelLegLength2.Text = "脚長2"
        Me.LabelLegLength2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Controls.Add(Me.LabelLegLength1)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(1, 82)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(177, 26)
        Me.Panel8.TabIndex = mc_FliletHorizonMinSize
        '
        'LabelLegLength1
        '
        Me.LabelLegLength1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLegLength1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelLegLength1.ForeColor = System.Drawing.Color.Black
        Me.LabelLegLength1.Location = New System.Drawing.Point(0, 0)
        Me.LabelLegLength1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelLegLength1.Name = "LabelLegLength1"
        Me.LabelLegLength1.Size = New System.Drawing.Size(177, 26)
        Me.LabelLegLength1.TabIndex = 0
        Me.LabelLegLength1.Text = "脚長1"
        Me.LabelLegLength1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.Controls.Add(Me.LabelPlateThickness2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(1, 55)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(177, 26)
        Me.Panel7.TabIndex = 29
        '
        'LabelPlateThickness2
        '
        Me.LabelPlateThickness2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelPlateThickness2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelPlateThickness2.ForeColor = System.Drawing.Color.Black
        Me.LabelPlateThickness2.Location = New System.Drawing.Point(0, 0)
        Me.LabelPlateThickness2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelPlateThickness2.Name = "LabelPlateThickness2"
        Me.LabelPlateThickness2.Size = New System.Drawing.Size(177, 26)
        Me.LabelPlateThickness2.TabIndex = 0
        Me.LabelPlateThickness2.Text = "板厚2"
        Me.LabelPlateThickness2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.LabelPlateThickness1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(1, 28)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(177, 26)
        Me.Panel6.TabIndex = 28
        '
        'LabelPlateThickness1
        '
        Me.LabelPlateThickness1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelPlateThickness1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelPlateThickness1.ForeColor = System.Drawing.Color.Black
        Me.LabelPlateThickness1.Location = New System.Drawing.Point(0, 0)
        Me.LabelPlateThickness1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelPlateThickness1.Name = "LabelPlateThickness1"
        Me.LabelPlateThickness1.Size = New System.Drawing.Size(177, 26)
        Me.LabelPlateThickness1.TabIndex = 0
        Me.LabelPlateThickness1.Text = "板厚1"
        Me.LabelPlateThickness1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.LabelJointShape)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(1, 2)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(1, 2, 0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(177, 25)
        Me.Panel5.TabIndex = 27
        '
        'LabelJointShape
        '
        Me.LabelJointShape.BackColor = System.Drawing.SystemColors.Control
        Me.LabelJointShape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelJointShape.ForeColor = System.Drawing.Color.Black
        Me.LabelJointShape.Location = New System.Drawing.Point(0, 0)
        Me.LabelJointShape.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelJointShape.Name = "LabelJointShape"
        Me.LabelJointShape.Size = New System.Drawing.Size(177, 25)
        Me.LabelJointShape.TabIndex = 0
        Me.LabelJointShape.Text = "継手形状"
        Me.LabelJointShape.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ComboBoxJointShape)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(179, 2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(1, 2, 1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(144, 25)
        Me.Panel1.TabIndex = 0
        '
        'ComboBoxJointShape
        '
        Me.ComboBoxJointShape.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBoxJointShape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxJointShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxJointShape.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxJointShape.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxJointShape.FormattingEnabled = True
        Me.ComboBoxJointShape.ItemHeight = 17
        Me.ComboBoxJointShape.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxJointShape.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.ComboBoxJointShape.MaxDropDownItems = 10
        Me.ComboBoxJointShape.Name = "ComboBoxJointShape"
        Me.ComboBoxJointShape.Size = New System.Drawing.Size(144, 25)
        Me.ComboBoxJointShape.TabIndex = 0
        '
        'NumericUpDownRootFace
        '
        Me.NumericUpDownRootFace.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownRootFace.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownRootFace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownRootFace.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownRootFace.Location = New System.Drawing.Point(179, 221)
        Me.NumericUpDownRootFace.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownRootFace.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownRootFace.Name = "NumericUpDownRootFace"
        Me.NumericUpDownRootFace.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownRootFace.TabIndex = 7
        '
        'NumericUpDownRootGap
        '
        Me.NumericUpDownRootGap.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownRootGap.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownRootGap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownRootGap.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownRootGap.Location = New System.Drawing.Point(179, 194)
        Me.NumericUpDownRootGap.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownRootGap.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownRootGap.Name = "NumericUpDownRootGap"
        Me.NumericUpDownRootGap.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownRootGap.TabIndex = 6
        '
        'NumericUpDownLegLength2
        '
        Me.NumericUpDownLegLength2.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownLegLength2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownLegLength2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownLegLength2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownLegLength2.Location = New System.Drawing.Point(179, 113)
        Me.NumericUpDownLegLength2.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownLegLength2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownLegLength2.Name = "NumericUpDownLegLength2"
        Me.NumericUpDownLegLength2.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownLegLength2.TabIndex = 3
        '
        'NumericUpDownLegLength1
        '
        Me.NumericUpDownLegLength1.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownLegLength1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownLegLength1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownLegLength1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownLegLength1.Location = New System.Drawing.Point(179, 86)
        Me.NumericUpDownLegLength1.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownLegLength1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownLegLength1.Name = "NumericUpDownLegLength1"
        Me.NumericUpDownLegLength1.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownLegLength1.TabIndex = 2
        '
        'NumericUpDownPlateThickness2
        '
        Me.NumericUpDownPlateThickness2.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownPlateThickness2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownPlateThickness2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownPlateThickness2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownPlateThickness2.Location = New System.Drawing.Point(179, 59)
        Me.NumericUpDownPlateThickness2.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownPlateThickness2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownPlateThickness2.Name = "NumericUpDownPlateThickness2"
        Me.NumericUpDownPlateThickness2.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownPlateThickness2.TabIndex = 1
        '
        'NumericUpDownGrooveLength
        '
        Me.NumericUpDownGrooveLength.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownGrooveLength.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownGrooveLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownGrooveLength.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownGrooveLength.Location = New System.Drawing.Point(179, 167)
        Me.NumericUpDownGrooveLength.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownGrooveLength.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownGrooveLength.Name = "NumericUpDownGrooveLength"
        Me.NumericUpDownGrooveLength.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownGrooveLength.TabIndex = 5
        '
        'NumericUpDownGrooveAngle
        '
        Me.NumericUpDownGrooveAngle.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownGrooveAngle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownGrooveAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownGrooveAngle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownGrooveAngle.Location = New System.Drawing.Point(179, 140)
        Me.NumericUpDownGrooveAngle.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownGrooveAngle.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumericUpDownGrooveAngle.Name = "NumericUpDownGrooveAngle"
        Me.NumericUpDownGrooveAngle.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownGrooveAngle.TabIndex = 4
        '
        'NumericUpDownRootRadius
        '
        Me.NumericUpDownRootRadius.BackColor = System.Drawing.SystemColors.Control
        Me.NumericUpDownRootRadius.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDownRootRadius.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownRootRadius.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownRootRadius.Location = New System.Drawing.Point(179, 248)
        Me.NumericUpDownRootRadius.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.NumericUpDownRootRadius.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownRootRadius.Name = "NumericUpDownRootRadius"
        Me.NumericUpDownRootRadius.Size = New System.Drawing.Size(144, mc_WallWidth)
        Me.NumericUpDownRootRadius.TabIndex = 8
        '
        'Bar1
        '
        Me.Bar1.BackColor = System.Drawing.Color.Gray
        Me.Bar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bar1.Location = New System.Drawing.Point(9, 55)
        Me.Bar1.Margin = New System.Windows.Forms.Padding(0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(513, 1)
        Me.Bar1.TabIndex = 2
        '
        'Bar2
        '
        Me.Bar2.BackColor = System.Drawing.Color.Gray
        Me.Bar2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bar2.Location = New System.Drawing.Point(9, 160)
        Me.Bar2.Margin = New System.Windows.Forms.Padding(0)
        Me.Bar2.Name = "Bar2"
        Me.Bar2.Size = New System.Drawing.Size(513, 1)
        Me.Bar2.TabIndex = 6
        '
        'Bar3
        '
        Me.Bar3.BackColor = System.Drawing.Color.Gray
        Me.Bar3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bar3.Location = New System.Drawing.Point(9, 475)
        Me.Bar3.Margin = New System.Windows.Forms.Padding(0)
        Me.Bar3.Name = "Bar3"
        Me.Bar3.Size = New System.Drawing.Size(513, 1)
        Me.Bar3.TabIndex = 9
        '
        'Bar4
        '
        Me.Bar4.BackColor = System.Drawing.Color.Gray
        Me.Bar4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bar4.Location = New System.Drawing.Point(542, 55)
        Me.Bar4.Margin = New System.Windows.Forms.Padding(0)
        Me.Bar4.Name = "Bar4"
        Me.Bar4.Size = New System.Drawing.Size(473, 1)
        Me.Bar4.TabIndex = 12
        '
        'Bar5
        '
        Me.Bar5.BackColor = System.Drawing.Color.Gray
        Me.Bar5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bar5.Location = New System.Drawing.Point(542, 387)
        Me.Bar5.Margin = New System.Windows.Forms.Padding(0)
        Me.Bar5.Name = "Bar5"
        Me.Bar5.Size = New System.Drawing.Size(473, 1)
        Me.Bar5.TabIndex = mc_WallWidth
        '
        'Bar6
        '
        Me.Bar6.BackColor = System.Drawing.Color.Gray
        Me.Bar6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bar6.Location = New System.Drawing.Point(532, 32)
        Me.Bar6.Margin = New System.Windows.Forms.Padding(0)
        Me.Bar6.Name = "Bar6"
        Me.Bar6.Size = New System.Drawing.Size(1, 648)
        Me.Bar6.TabIndex = 18
        '
        'TableLayoutPanelWeldingInformation
        '
        Me.TableLayoutPanelWeldingInformation.ColumnCount = 2
        Me.TableLayoutPanelWeldingInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanelWeldingInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel19, 1, 2)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel18, 0, 5)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel17, 0, 2)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel16, 0, 1)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel15, 0, 0)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel4, 1, 5)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel20, 0, 3)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel22, 0, 4)
        Me.TableLayoutPanelWeldingInformation.Controls.Add(Me.Panel21, 1, 3)
        Me.TableLayoutPanelWeldingInformation.ForeColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanelWeldingInformation.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanelWeldingInformation.Location = New System.Drawing.Point(13, 485)
        Me.TableLayoutPanelWeldingInformation.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelWeldingInformation.Name = "TableLayoutPanelWeldingInformation"
        Me.TableLayoutPanelWeldingInformation.RowCount = 6
        Me.TableLayoutPanelWeldingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanelWeldingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanelWeldingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanelWeldingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanelWeldingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanelWeldingInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanelWeldingInformation.Size = New System.Drawing.Size(324, 180)
        Me.TableLayoutPanelWeldingInformation.TabIndex = 11
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.LabelAmpere)
        Me.Panel19.Controls.Add(Me.TextBoxCommandCurrentValue)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel19.Location = New System.Drawing.Point(179, 55)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(144, 25)
        Me.Panel19.TabIndex = 2
        '
        'LabelAmpere
        '
        Me.LabelAmpere.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelAmpere.ForeColor = System.Drawing.Color.Black
        Me.LabelAmpere.Location = New System.Drawing.Point(127, 0)
        Me.LabelAmpere.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelAmpere.Name = "LabelAmpere"
        Me.LabelAmpere.Size = New System.Drawing.Size(16, 25)
        Me.LabelAmpere.TabIndex = 31
        Me.LabelAmpere.Text = "A"
        Me.LabelAmpere.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxCommandCurrentValue
        '
        Me.TextBoxCommandCurrentValue.BackColor = System.Drawing.SystemColors.Control
        Me.TextBoxCommandCurrentValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxCommandCurrentValue.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxCommandCurrentValue.Location = New System.Drawing.Point(0, 4)
        Me.TextBoxCommandCurrentValue.Margin = New System.Windows.Forms.Padding(1, 5, 1, 1)
        Me.TextBoxCommandCurrentValue.Name = "TextBoxCommandCurrentValue"
        Me.TextBoxCommandCurrentValue.Size = New System.Drawing.Size(110, 17)
        Me.TextBoxCommandCurrentValue.TabIndex = 0
        Me.TextBoxCommandCurrentValue.Text = "0"
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.White
        Me.Panel18.Controls.Add(Me.LabelIncreaceLegLength)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(1, 154)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(176, 25)
        Me.Panel18.TabIndex = 42
        '
        'LabelIncreaceLegLength
        '
        Me.LabelIncreaceLegLength.BackColor = System.Drawing.SystemColors.Control
        Me.LabelIncreaceLegLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelIncreaceLegLength.ForeColor = System.Drawing.Color.Black
        Me.LabelIncreaceLegLength.Location = New System.Drawing.Point(0, 0)
        Me.LabelIncreaceLegLength.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelIncreaceLegLength.Name = "LabelIncreaceLegLength"
        Me.LabelIncreaceLegLength.Size = New System.Drawing.Size(176, 25)
        Me.LabelIncreaceLegLength.TabIndex = 0
        Me.LabelIncreaceLegLength.Text = "増脚長"
        Me.LabelIncreaceLegLength.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.White
        Me.Panel17.Controls.Add(Me.LabelCommandCurrentValue)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel17.Location = New System.Drawing.Point(1, 55)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(176, 25)
        Me.Panel17.TabIndex = 41
        '
        'LabelCommandCurrentValue
        '
        Me.LabelCommandCurrentValue.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCommandCurrentValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCommandCurrentValue.ForeColor = System.Drawing.Color.Black
        Me.LabelCommandCurrentValue.Location = New System.Drawing.Point(0, 0)
        Me.LabelCommandCurrentValue.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelCommandCurrentValue.Name = "LabelCommandCurrentValue"
        Me.LabelCommandCurrentValue.Size = New System.Drawing.Size(176, 25)
        Me.LabelCommandCurrentValue.TabIndex = 0
        Me.LabelCommandCurrentValue.Text = "指令電流値"
        Me.LabelCommandCurrentValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.White
        Me.Panel16.Controls.Add(Me.LabelWeldingPosition)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel16.Location = New System.Drawing.Point(1, 28)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(176, 25)
        Me.Panel16.TabIndex = mc_Origin
        '
        'LabelWeldingPosition
        '
        Me.LabelWeldingPosition.BackColor = System.Drawing.SystemColors.Control
        Me.LabelWeldingPosition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelWeldingPosition.ForeColor = System.Drawing.Color.Black
        Me.LabelWeldingPosition.Location = New System.Drawing.Point(0, 0)
        Me.LabelWeldingPosition.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelWeldingPosition.Name = "LabelWeldingPosition"
        Me.LabelWeldingPosition.Size = New System.Drawing.Size(176, 25)
        Me.LabelWeldingPosition.TabIndex = 0
        Me.LabelWeldingPosition.Text = "溶接姿勢"
        Me.LabelWeldingPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.White
        Me.Panel15.Controls.Add(Me.LabelPowerSupply)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel15.Location = New System.Drawing.Point(1, 1)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(176, 25)
        Me.Panel15.TabIndex = 39
        '
        'LabelPowerSupply
        '
        Me.LabelPowerSupply.BackColor = System.Drawing.SystemColors.Control
        Me.LabelPowerSupply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelPowerSupply.ForeColor = System.Drawing.Color.Black
        Me.LabelPowerSupply.Location = New System.Drawing.Point(0, 0)
        Me.LabelPowerSupply.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LabelPowerSupply.Name = "LabelPowerSupply"
        Me.LabelPowerSupply.Size = New System.Drawing.Size(176, 25)
        Me.LabelPowerSupply.TabIndex = 0
        Me.LabelPowerSupply.Text = "電源"
        Me.LabelPowerSupply.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ComboBoxIncreaceLegLength)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(179, 154)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(144, 25)
        Me.Panel4.TabIndex = 5
        '
        'ComboBoxIncreaceLegLength
        '
        Me.ComboBoxIncreaceLegLength.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBoxIncreaceLegLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxIncreaceLegLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxIncreaceLegLength.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxIncreaceLegLength.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxIncreaceLegLength.FormattingEnabled = True
        Me.ComboBoxIncreaceLegLength.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxIncreaceLegLength.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.ComboBoxIncreaceLegLength.Name = "ComboBoxIncreaceLegLength"
        Me.ComboBoxIncreaceLegLength.Size = New System.Drawing.Size(144, 25)
        Me.ComboBoxIncreaceLegLength.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ComboBoxWeldingPotision)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(179, 28)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(144, 25)
        Me.Panel3.TabIndex = 1
        '
        'ComboBoxWeldingPotision
        '
        Me.ComboBoxWeldingPotision.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBoxWeldingPotision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxWeldingPotision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWeldingPotision.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxWeldingPotision.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxWeldingPotision.FormattingEnabled = True
        Me.ComboBoxWeldingPotision.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxWeldingPotision.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.ComboBoxWeldingPotision.Name = "ComboBoxWeldingPotision"
        Me.ComboBoxWeldingPotision.Size = New System.Drawing.Size(144, 25)
        Me.ComboBoxWeldingPotision.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ComboBoxPowerSupply)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(179, 1)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(144, 25)
        Me.Panel2.TabIndex = 0
        '
        'ComboBoxPowerSupply
        '
        Me.ComboBoxPowerSupply.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBoxPowerSupply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxPowerSupply.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPowerSupply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxPowerSupply.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxPowerSupply.FormattingEnabled = True
        Me.ComboBoxPowerSupply.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.ComboBoxPowerSupply.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxPowerSupply.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.ComboBoxPowerSupply.Name = "ComboBoxPowerSupply"
        Me.ComboBoxPowerSupply.Size = New System.Drawing.Size(144, 25)
        Me.ComboBoxPowerSupply.TabIndex = 0
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.SystemColors.Control
        Me.Panel20.Controls.Add(Me.CheckBoxHeatInputLimit)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel20.Location = New System.Drawing.Point(1, 82)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(176, 25)
        Me.Panel20.TabIndex = 3
        '
        'CheckBoxHeatInputLimit
        '
        Me.CheckBoxHeatInputLimit.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBoxHeatInputLimit.Enabled = False
        Me.CheckBoxHeatInputLimit.ForeColor = System.Drawing.Color.Black
        Me.CheckBoxHeatInputLimit.Location = New System.Drawing.Point(4, 0)
        Me.CheckBoxHeatInputLimit.Margin = New System.Windows.Forms.Padding(0)
        Me.CheckBoxHeatInputLimit.Name = "CheckBoxHeatInputLimit"
        Me.CheckBoxHeatInputLimit.Size = New System.Drawing.Size(172, 25)
        Me.CheckBoxHeatInputLimit.TabIndex = 0
        Me.CheckBoxHeatInputLimit.Text = "入熱制限"
        Me.CheckBoxHeatInputLimit.UseVisualStyleBackColor = False
        '
        'Panel22
        '
        Me.TableLayoutPanelWeldingInformation.SetColumnSpan(Me.Panel22, 2)
        Me.Panel22.Controls.Add(Me.LabelRecommendedRange)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel22.Location = New System.Drawing.Point(1, 109)
        Me.Panel22.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(322, 43)
        Me.Panel22.TabIndex = 44
        '
        'LabelRecommendedRange
        '
        Me.LabelRecommendedRange.BackColor = System.Drawing.Color.Transparent
        Me.LabelRecommendedRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelRecommendedRange.ForeColor = System.Drawing.Color.Black
        Me.LabelRecommendedRange.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelRecommendedRange.Location = New System.Drawing.Point(0, 0)
        Me.LabelRecommendedRange.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelRecommendedRange.Name = "LabelRecommendedRange"
        Me.LabelRecommendedRange.Size = New System.Drawing.Size(322, 43)
        Me.LabelRecommendedRange.TabIndex = 0
        Me.LabelRecommendedRange.Text = "推奨範囲 : 100 ～ 100 A"
        Me.LabelRecommendedRange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.LabelJoule)
        Me.Panel21.Controls.Add(Me.ComboBoxHeatInputLimit)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel21.Location = New System.Drawing.Point(179, 82)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(144, 25)
        Me.Panel21.TabIndex = 4
        '
        'LabelJoule
        '
        Me.LabelJoule.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelJoule.ForeColor = System.Drawing.Color.Black
        Me.LabelJoule.Location = New System.Drawing.Point(127, 0)
        Me.LabelJoule.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelJoule.Name = "LabelJoule"
        Me.LabelJoule.Size = New System.Drawing.Size(16, 25)
        Me.LabelJoule.TabIndex = 31
        Me.LabelJoule.Text = "J"
        Me.LabelJoule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBoxHeatInputLimit
        '
        Me.ComboBoxHeatInputLimit.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ComboBoxHeatInputLimit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxHeatInputLimit.Enabled = False
        Me.ComboBoxHeatInputLimit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxHeatInputLimit.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxHeatInputLimit.FormattingEnabled = True
        Me.ComboBoxHeatInputLimit.Items.AddRange(New Object() {"10000", "20000", "30000", "40000", "50000"})
        Me.ComboBoxHeatInputLimit.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxHeatInputLimit.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxHeatInputLimit.Name = "ComboBoxHeatInputLimit"
        Me.ComboBoxHeatInputLimit.Size = New System.Drawing.Size(127, 25)
        Me.ComboBoxHeatInputLimit.TabIndex = 0
        '
        'LabelLaminatingMethodLeft
        '
        Me.LabelLaminatingMethodLeft.AutoSize = True
        Me.LabelLaminatingMethodLeft.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelLaminatingMethodLeft.Location = New System.Drawing.Point(872, 169)
        Me.LabelLaminatingMethodLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelLaminatingMethodLeft.Name = "LabelLaminatingMethodLeft"
        Me.LabelLaminatingMethodLeft.Size = New System.Drawing.Size(58, 68)
        Me.LabelLaminatingMethodLeft.TabIndex = 16
        Me.LabelLaminatingMethodLeft.Text = "層数" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "パス数" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "狙い脚長" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E値"
        Me.LabelLaminatingMethodLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLaminatingMethodMid
        '
        Me.LabelLaminatingMethodMid.AutoSize = True
        Me.LabelLaminatingMethodMid.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelLaminatingMethodMid.Location = New System.Drawing.Point(932, 169)
        Me.LabelLaminatingMethodMid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelLaminatingMethodMid.Name = "LabelLaminatingMethodMid"
        Me.LabelLaminatingMethodMid.Size = New System.Drawing.Size(21, 68)
        Me.LabelLaminatingMethodMid.TabIndex = 17
        Me.LabelLaminatingMethodMid.Text = "：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "："
        '
        'LabelLaminatingMethodRight
        '
        Me.LabelLaminatingMethodRight.AutoSize = True
        Me.LabelLaminatingMethodRight.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelLaminatingMethodRight.Location = New System.Drawing.Point(952, 169)
        Me.LabelLaminatingMethodRight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelLaminatingMethodRight.Name = "LabelLaminatingMethodRight"
        Me.LabelLaminatingMethodRight.Size = New System.Drawing.Size(46, 68)
        Me.LabelLaminatingMethodRight.TabIndex = 18
        Me.LabelLaminatingMethodRight.Text = "4層" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4パス" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "31スミ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5.0"
        '
        'DataGridViewGenerationConditions
        '
        Me.DataGridViewGenerationConditions.AllowUserToAddRows = False
        Me.DataGridViewGenerationConditions.AllowUserToDeleteRows = False
        Me.DataGridViewGenerationConditions.AllowUserToResizeColumns = False
        Me.DataGridViewGenerationConditions.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewGenerationConditions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewGenerationConditions.ColumnHeadersHeight = 69
        Me.DataGridViewGenerationConditions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewGenerationConditions.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewGenerationConditions.Location = New System.Drawing.Point(545, 393)
        Me.DataGridViewGenerationConditions.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewGenerationConditions.MultiSelect = False
        Me.DataGridViewGenerationConditions.Name = "DataGridViewGenerationConditions"
        Me.DataGridViewGenerationConditions.ReadOnly = True
        Me.DataGridViewGenerationConditions.RowHeadersVisible = False
        Me.DataGridViewGenerationConditions.RowTemplate.Height = 21
        Me.DataGridViewGenerationConditions.ShowCellToolTips = False
        Me.DataGridViewGenerationConditions.Size = New System.Drawing.Size(467, 216)
        Me.DataGridViewGenerationConditions.TabIndex = 23
        Me.DataGridViewGenerationConditions.TabStop = False
        '
        'ButtonPlus
        '
        Me.ButtonPlus.Location = New System.Drawing.Point(832, 288)
        Me.ButtonPlus.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPlus.Name = "ButtonPlus"
        Me.ButtonPlus.Size = New System.Drawing.Size(25, 26)
        Me.ButtonPlus.TabIndex = 16
        Me.ButtonPlus.Text = "+"
        Me.ButtonPlus.UseVisualStyleBackColor = True
        '
        'ButtonMinus
        '
        Me.ButtonMinus.Location = New System.Drawing.Point(832, 323)
        Me.ButtonMinus.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonMinus.Name = "ButtonMinus"
        Me.ButtonMinus.Size = New System.Drawing.Size(25, 26)
        Me.ButtonMinus.TabIndex = 17
        Me.ButtonMinus.Text = "-"
        Me.ButtonMinus.UseVisualStyleBackColor = True
        '
        'PanelBack
        '
        Me.PanelBack.AutoScroll = True
        Me.PanelBack.BackColor = System.Drawing.Color.White
        Me.PanelBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBack.Controls.Add(Me.PanelFront)
        Me.PanelBack.Location = New System.Drawing.Point(545, 69)
        Me.PanelBack.Name = "PanelBack"
        Me.PanelBack.Size = New System.Drawing.Size(280, 280)
        Me.PanelBack.TabIndex = 15
        '
        'PanelFront
        '
        Me.PanelFront.BackColor = System.Drawing.Color.White
        Me.PanelFront.Location = New System.Drawing.Point(0, 0)
        Me.PanelFront.Name = "PanelFront"
        Me.PanelFront.Size = New System.Drawing.Size(200, 200)
        Me.PanelFront.TabIndex = 0
        '
        'frmWeldCondGen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 686)
        Me.Controls.Add(Me.ButtonMinus)
        Me.Controls.Add(Me.ButtonPlus)
        Me.Controls.Add(Me.PanelBack)
        Me.Controls.Add(Me.ButtonResister)
        Me.Controls.Add(Me.DataGridViewGenerationConditions)
        Me.Controls.Add(Me.LabelLaminatingMethodRight)
        Me.Controls.Add(Me.LabelLaminatingMethodMid)
        Me.Controls.Add(Me.LabelLaminatingMethodLeft)
        Me.Controls.Add(Me.TableLayoutPanelWeldingInformation)
        Me.Controls.Add(Me.Bar6)
        Me.Controls.Add(Me.Bar5)
        Me.Controls.Add(Me.Bar4)
        Me.Controls.Add(Me.Bar3)
        Me.Controls.Add(Me.Bar2)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.TableLayoutPanelDrawingInformation)
        Me.Controls.Add(Me.ButtonJobOutput)
        Me.Controls.Add(Me.LabelGenerationConditions)
        Me.Controls.Add(Me.LabelLaminatingMethod)
        Me.Controls.Add(Me.ButtonConditionGeneration)
        Me.Controls.Add(Me.LabelWeldingInformation)
        Me.Controls.Add(Me.ButtonLoad)
        Me.Controls.Add(Me.LabelDrawingInformation)
        Me.Controls.Add(Me.LabelFacilitiesInfomation)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.LabelResisterStatus)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWeldCondGen"
        Me.Text = "溶接条件自動生成機能"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.NumericUpDownPlateThickness1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelDrawingInformation.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.NumericUpDownRootFace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownRootGap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownLegLength2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownLegLength1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownPlateThickness2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownGrooveLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownGrooveAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownRootRadius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelWeldingInformation.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        CType(Me.DataGridViewGenerationConditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBack.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
