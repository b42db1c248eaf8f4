namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    partial class SamplingSettingPage
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region コンポーネント デザイナーで生成されたコード

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle2 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption2 = new Ralvero.Common.UI.DataGridViewSortOption();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SamplingSettingPage));
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.lblDetail = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.txtSettingName = new System.Windows.Forms.TextBox();
            this.boolIsEnabledMacroValueFeedback = new Ralvero.Common.UI.BoolBox();
            this.boolIsEnabled = new Ralvero.Common.UI.BoolBox();
            this.caption1 = new Ralvero.Common.UI.Caption();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.dgvAd = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.clmCh = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmMeasEnabled = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
            this.clmAdChName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmNoiseFilterChkAd = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
            this.dgvMc = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.clmNo = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmAxis = new System.Windows.Forms.DataGridViewComboBoxColumn();
            this.clmDataType = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmNoiseFilterChkMc = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
            this.lpDeviceSelect = new Ralvero.Common.UI.LinerPanel();
            this.bolDeviceSelect = new Ralvero.Common.UI.BoolBox();
            this.panel9 = new System.Windows.Forms.Panel();
            this.lbl = new System.Windows.Forms.Label();
            this.panel3 = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.linerPanel15 = new Ralvero.Common.UI.LinerPanel();
            this.btnNoiseCheck = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.linerPanel14 = new Ralvero.Common.UI.LinerPanel();
            this.label8 = new System.Windows.Forms.Label();
            this.linerPanel13 = new Ralvero.Common.UI.LinerPanel();
            this.numNoiseFilterSize = new Ralvero.Common.UI.NumericBox();
            this.panel11 = new System.Windows.Forms.Panel();
            this.linerPanel12 = new Ralvero.Common.UI.LinerPanel();
            this.label7 = new System.Windows.Forms.Label();
            this.linerPanel11 = new Ralvero.Common.UI.LinerPanel();
            this.cboNoiseFilterMethod = new System.Windows.Forms.ComboBox();
            this.panel10 = new System.Windows.Forms.Panel();
            this.linerPanel10 = new Ralvero.Common.UI.LinerPanel();
            this.label6 = new System.Windows.Forms.Label();
            this.linerPanel9 = new Ralvero.Common.UI.LinerPanel();
            this.label5 = new System.Windows.Forms.Label();
            this.caption3 = new Ralvero.Common.UI.Caption();
            this.pnlPrgChangeAdapting2 = new Ralvero.Common.UI.LinerPanel();
            this.boolPrgChangeAdapting = new Ralvero.Common.UI.BoolBox();
            this.panel13 = new System.Windows.Forms.Panel();
            this.pnlPrgChangeAdapting = new Ralvero.Common.UI.LinerPanel();
            this.label10 = new System.Windows.Forms.Label();
            this.linerPanel17 = new Ralvero.Common.UI.LinerPanel();
            this.panel12 = new System.Windows.Forms.Panel();
            this.bolSaveSpan = new Ralvero.Common.UI.BoolBox();
            this.linerPanel16 = new Ralvero.Common.UI.LinerPanel();
            this.label9 = new System.Windows.Forms.Label();
            this.linerPanel6 = new Ralvero.Common.UI.LinerPanel();
            this.panel5 = new System.Windows.Forms.Panel();
            this.linerPanel5 = new Ralvero.Common.UI.LinerPanel();
            this.label2 = new System.Windows.Forms.Label();
            this.pnlMacro = new System.Windows.Forms.Panel();
            this.lpMeasMacroWarning = new Ralvero.Common.UI.LinerPanel();
            this.label3 = new System.Windows.Forms.Label();
            this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.label1 = new System.Windows.Forms.Label();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.caption2 = new Ralvero.Common.UI.Caption();
            this.linerPanel7 = new Ralvero.Common.UI.LinerPanel();
            this.panel6 = new System.Windows.Forms.Panel();
            this.linerPanel8 = new Ralvero.Common.UI.LinerPanel();
            this.panel8 = new System.Windows.Forms.Panel();
            this.btnSaveAndNext = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.btnSaveAndEnd = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.panel7 = new System.Windows.Forms.Panel();
            this.pnlMain.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvAd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvMc)).BeginInit();
            this.lpDeviceSelect.SuspendLayout();
            this.panel2.SuspendLayout();
            this.linerPanel15.SuspendLayout();
            this.linerPanel14.SuspendLayout();
            this.linerPanel13.SuspendLayout();
            this.linerPanel12.SuspendLayout();
            this.linerPanel11.SuspendLayout();
            this.linerPanel10.SuspendLayout();
            this.linerPanel9.SuspendLayout();
            this.pnlPrgChangeAdapting2.SuspendLayout();
            this.pnlPrgChangeAdapting.SuspendLayout();
            this.linerPanel17.SuspendLayout();
            this.linerPanel16.SuspendLayout();
            this.linerPanel6.SuspendLayout();
            this.linerPanel5.SuspendLayout();
            this.pnlMacro.SuspendLayout();
            this.lpMeasMacroWarning.SuspendLayout();
            this.linerPanel4.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            this.linerPanel7.SuspendLayout();
            this.panel6.SuspendLayout();
            this.linerPanel8.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.linerPanel7);
            this.pnlMain.Controls.Add(this.panel6);
            this.pnlMain.Controls.Add(this.lblDetail);
            this.pnlMain.Size = new System.Drawing.Size(1300, 800);
            this.pnlMain.TabIndex = 1;
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            this.editor.AfterUpdate += new System.EventHandler(this.editor_AfterUpdate);
            // 
            // lblDetail
            // 
            this.lblDetail.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblDetail.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblDetail.Location = new System.Drawing.Point(0, 0);
            this.lblDetail.Name = "lblDetail";
            this.lblDetail.Size = new System.Drawing.Size(1300, 80);
            this.lblDetail.TabIndex = 4;
            this.lblDetail.Text = "||サンプリング対象のデータを選択してください。\r\n最大8chまで設定可能です。||";
            this.lblDetail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label4
            // 
            this.label4.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.label4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label4.Location = new System.Drawing.Point(0, 7);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(120, 20);
            this.label4.TabIndex = 6;
            this.label4.Text = "||設定名称||";
            this.linerPanel2.SetVerticalDock(this.label4, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // txtSettingName
            // 
            this.linerPanel2.SetHorizontalDock(this.txtSettingName, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.txtSettingName.Location = new System.Drawing.Point(120, 6);
            this.txtSettingName.Name = "txtSettingName";
            this.txtSettingName.Size = new System.Drawing.Size(250, 23);
            this.txtSettingName.TabIndex = 7;
            this.linerPanel2.SetVerticalDock(this.txtSettingName, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.txtSettingName.Validated += new System.EventHandler(this.ctrl_Changed);
            // 
            // boolIsEnabledMacroValueFeedback
            // 
            this.boolIsEnabledMacroValueFeedback.FalseText = "||行わない||";
            this.linerPanel4.SetHorizontalDock(this.boolIsEnabledMacroValueFeedback, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.boolIsEnabledMacroValueFeedback.IsVertical = false;
            this.boolIsEnabledMacroValueFeedback.Location = new System.Drawing.Point(120, -3);
            this.boolIsEnabledMacroValueFeedback.Name = "boolIsEnabledMacroValueFeedback";
            this.boolIsEnabledMacroValueFeedback.ReversArrange = false;
            this.boolIsEnabledMacroValueFeedback.Size = new System.Drawing.Size(250, 40);
            this.boolIsEnabledMacroValueFeedback.Style = Ralvero.Common.UI.BoolBoxStyle.RadioButton;
            this.boolIsEnabledMacroValueFeedback.TabIndex = 8;
            this.boolIsEnabledMacroValueFeedback.TrueText = "||行う||";
            this.boolIsEnabledMacroValueFeedback.Value = false;
            this.linerPanel4.SetVerticalDock(this.boolIsEnabledMacroValueFeedback, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.boolIsEnabledMacroValueFeedback.ValueChanged += new System.EventHandler(this.ctrl_Changed);
            // 
            // boolIsEnabled
            // 
            this.boolIsEnabled.FalseText = "||無効||";
            this.linerPanel6.SetHorizontalDock(this.boolIsEnabled, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.boolIsEnabled.IsVertical = false;
            this.boolIsEnabled.Location = new System.Drawing.Point(120, 0);
            this.boolIsEnabled.Name = "boolIsEnabled";
            this.boolIsEnabled.ReversArrange = false;
            this.boolIsEnabled.Size = new System.Drawing.Size(250, 35);
            this.boolIsEnabled.Style = Ralvero.Common.UI.BoolBoxStyle.RadioButton;
            this.boolIsEnabled.TabIndex = 9;
            this.boolIsEnabled.TrueText = "||有効||";
            this.boolIsEnabled.Value = false;
            this.linerPanel6.SetVerticalDock(this.boolIsEnabled, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.boolIsEnabled.ValueChanged += new System.EventHandler(this.ctrl_Changed);
            // 
            // caption1
            // 
            this.caption1.CaptionBackColor = System.Drawing.Color.Empty;
            this.caption1.Dock = System.Windows.Forms.DockStyle.Top;
            this.caption1.Location = new System.Drawing.Point(0, 0);
            this.caption1.Name = "caption1";
            this.caption1.Size = new System.Drawing.Size(473, 40);
            this.caption1.Style = Ralvero.Common.UI.CaptionStyle.Default;
            this.caption1.TabIndex = 10;
            this.caption1.TabStop = false;
            this.caption1.Text = "||測定値の設定||";
            // 
            // linerPanel1
            // 
            this.linerPanel1.BackColor = System.Drawing.Color.Transparent;
            this.linerPanel1.Controls.Add(this.panel1);
            this.linerPanel1.Controls.Add(this.panel3);
            this.linerPanel1.Controls.Add(this.panel2);
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel7.SetHorizontalDock(this.linerPanel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.linerPanel1.Location = new System.Drawing.Point(200, 0);
            this.linerPanel1.MaximumSize = new System.Drawing.Size(1100, 600);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Padding = new System.Windows.Forms.Padding(10, 10, 10, 20);
            this.linerPanel1.Size = new System.Drawing.Size(900, 600);
            this.linerPanel1.TabIndex = 11;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            this.linerPanel7.SetVerticalDock(this.linerPanel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.dgvAd);
            this.panel1.Controls.Add(this.dgvMc);
            this.panel1.Controls.Add(this.lpDeviceSelect);
            this.panel1.Controls.Add(this.caption1);
            this.linerPanel1.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.panel1.Location = new System.Drawing.Point(10, 10);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(473, 570);
            this.panel1.TabIndex = 0;
            this.linerPanel1.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // dgvAd
            // 
            this.dgvAd.AllowUserToAddRows = false;
            this.dgvAd.AllowUserToDeleteRows = false;
            this.dgvAd.AllowUserToResizeColumns = false;
            this.dgvAd.AllowUserToResizeRows = false;
            this.dgvAd.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgvAd.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvAd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvAd.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmCh,
            this.clmMeasEnabled,
            this.clmAdChName,
            this.clmNoiseFilterChkAd});
            this.dgvAd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvAd.DoubleBuffered = true;
            this.dgvAd.HideSelection = false;
            this.dgvAd.Location = new System.Drawing.Point(0, 80);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgvAd.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgvAd.Name = "dgvAd";
            this.dgvAd.ReadOnlyCellSkip = false;
            this.dgvAd.RowHeadersVisible = false;
            this.dgvAd.RowTemplate.Height = 28;
            this.dgvAd.Size = new System.Drawing.Size(473, 490);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgvAd.SortOption = dataGridViewSortOption1;
            this.dgvAd.TabIndex = 13;
            this.dgvAd.UseEditMenu = false;
            this.dgvAd.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Dark;
            this.dgvAd.CellValidated += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvAd_CellValidated);
            // 
            // clmCh
            // 
            this.clmCh.HeaderText = "ChNo.";
            this.clmCh.Name = "clmCh";
            this.clmCh.ReadOnly = true;
            this.clmCh.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmCh.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.clmCh.Width = 80;
            // 
            // clmMeasEnabled
            // 
            this.clmMeasEnabled.HeaderText = "||有効||";
            this.clmMeasEnabled.Name = "clmMeasEnabled";
            this.clmMeasEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmMeasEnabled.Width = 80;
            // 
            // clmAdChName
            // 
            this.clmAdChName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmAdChName.HeaderText = "||データ名称||";
            this.clmAdChName.Name = "clmAdChName";
            this.clmAdChName.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmAdChName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // clmNoiseFilterChkAd
            // 
            this.clmNoiseFilterChkAd.HeaderText = "||ノイズ処理有効||";
            this.clmNoiseFilterChkAd.Name = "clmNoiseFilterChkAd";
            this.clmNoiseFilterChkAd.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmNoiseFilterChkAd.Width = 80;
            // 
            // dgvMc
            // 
            this.dgvMc.AllowUserToAddRows = false;
            this.dgvMc.AllowUserToDeleteRows = false;
            this.dgvMc.AllowUserToResizeRows = false;
            this.dgvMc.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgvMc.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvMc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvMc.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmNo,
            this.clmAxis,
            this.clmDataType,
            this.clmNoiseFilterChkMc});
            this.dgvMc.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvMc.DoubleBuffered = true;
            this.dgvMc.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter;
            this.dgvMc.HideSelection = true;
            this.dgvMc.Location = new System.Drawing.Point(0, 80);
            dataGridViewMouseOverCellStyle2.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgvMc.MouseOverCellStyle = dataGridViewMouseOverCellStyle2;
            this.dgvMc.MultiSelect = false;
            this.dgvMc.Name = "dgvMc";
            this.dgvMc.ReadOnlyCellSkip = false;
            this.dgvMc.RowHeadersVisible = false;
            this.dgvMc.RowTemplate.Height = 28;
            this.dgvMc.Size = new System.Drawing.Size(473, 490);
            dataGridViewSortOption2.ValueEmptyIsLast = false;
            this.dgvMc.SortOption = dataGridViewSortOption2;
            this.dgvMc.TabIndex = 11;
            this.dgvMc.UseEditMenu = false;
            this.dgvMc.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Dark;
            this.dgvMc.CellMouseClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgv_CellMouseClick);
            // 
            // clmNo
            // 
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.clmNo.DefaultCellStyle = dataGridViewCellStyle1;
            this.clmNo.HeaderText = "No";
            this.clmNo.Name = "clmNo";
            this.clmNo.ReadOnly = true;
            this.clmNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.clmNo.Width = 40;
            // 
            // clmAxis
            // 
            this.clmAxis.HeaderText = "||測定軸||";
            this.clmAxis.Name = "clmAxis";
            this.clmAxis.Width = 120;
            // 
            // clmDataType
            // 
            this.clmDataType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmDataType.HeaderText = "||測定データ||";
            this.clmDataType.Name = "clmDataType";
            this.clmDataType.ReadOnly = true;
            this.clmDataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // clmNoiseFilterChkMc
            // 
            this.clmNoiseFilterChkMc.HeaderText = "||ノイズ処理有効||";
            this.clmNoiseFilterChkMc.Name = "clmNoiseFilterChkMc";
            this.clmNoiseFilterChkMc.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmNoiseFilterChkMc.Width = 80;
            // 
            // lpDeviceSelect
            // 
            this.lpDeviceSelect.Controls.Add(this.bolDeviceSelect);
            this.lpDeviceSelect.Controls.Add(this.panel9);
            this.lpDeviceSelect.Controls.Add(this.lbl);
            this.lpDeviceSelect.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpDeviceSelect.Header.FontSize = 0F;
            this.lpDeviceSelect.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpDeviceSelect.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpDeviceSelect.Header.Text = "";
            this.lpDeviceSelect.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpDeviceSelect.Header.Visible = false;
            this.lpDeviceSelect.Header.Width = 150;
            this.lpDeviceSelect.Location = new System.Drawing.Point(0, 40);
            this.lpDeviceSelect.Name = "lpDeviceSelect";
            this.lpDeviceSelect.Size = new System.Drawing.Size(473, 40);
            this.lpDeviceSelect.TabIndex = 12;
            this.lpDeviceSelect.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpDeviceSelect.UnderlineVisible = false;
            // 
            // bolDeviceSelect
            // 
            this.bolDeviceSelect.FalseText = "||ADユニット||";
            this.lpDeviceSelect.SetHorizontalDock(this.bolDeviceSelect, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.bolDeviceSelect.IsVertical = false;
            this.bolDeviceSelect.Location = new System.Drawing.Point(112, 0);
            this.bolDeviceSelect.Name = "bolDeviceSelect";
            this.bolDeviceSelect.ReversArrange = false;
            this.bolDeviceSelect.Size = new System.Drawing.Size(361, 40);
            this.bolDeviceSelect.Style = Ralvero.Common.UI.BoolBoxStyle.Button;
            this.bolDeviceSelect.TabIndex = 1;
            this.bolDeviceSelect.TrueText = "||加工機||";
            this.bolDeviceSelect.Value = true;
            this.lpDeviceSelect.SetVerticalDock(this.bolDeviceSelect, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.bolDeviceSelect.ValueChanged += new System.EventHandler(this.ctrl_Changed);
            // 
            // panel9
            // 
            this.lpDeviceSelect.SetHorizontalDock(this.panel9, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel9.Location = new System.Drawing.Point(102, 0);
            this.panel9.Name = "panel9";
            this.panel9.Size = new System.Drawing.Size(10, 40);
            this.panel9.TabIndex = 2;
            this.lpDeviceSelect.SetVerticalDock(this.panel9, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lbl
            // 
            this.lbl.AutoSize = true;
            this.lbl.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpDeviceSelect.SetHorizontalDock(this.lbl, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lbl.Location = new System.Drawing.Point(0, 13);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(102, 15);
            this.lbl.TabIndex = 0;
            this.lbl.Text = "||データ取得先||";
            this.lpDeviceSelect.SetVerticalDock(this.lbl, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // panel3
            // 
            this.linerPanel1.SetHorizontalDock(this.panel3, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.panel3.Location = new System.Drawing.Point(483, 10);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(20, 570);
            this.panel3.TabIndex = 2;
            this.linerPanel1.SetVerticalDock(this.panel3, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // panel2
            // 
            this.panel2.AutoScroll = true;
            this.panel2.Controls.Add(this.linerPanel15);
            this.panel2.Controls.Add(this.linerPanel14);
            this.panel2.Controls.Add(this.linerPanel13);
            this.panel2.Controls.Add(this.linerPanel12);
            this.panel2.Controls.Add(this.linerPanel11);
            this.panel2.Controls.Add(this.linerPanel10);
            this.panel2.Controls.Add(this.linerPanel9);
            this.panel2.Controls.Add(this.caption3);
            this.panel2.Controls.Add(this.pnlPrgChangeAdapting2);
            this.panel2.Controls.Add(this.pnlPrgChangeAdapting);
            this.panel2.Controls.Add(this.linerPanel17);
            this.panel2.Controls.Add(this.linerPanel16);
            this.panel2.Controls.Add(this.linerPanel6);
            this.panel2.Controls.Add(this.linerPanel5);
            this.panel2.Controls.Add(this.pnlMacro);
            this.panel2.Controls.Add(this.linerPanel2);
            this.panel2.Controls.Add(this.caption2);
            this.linerPanel1.SetHorizontalDock(this.panel2, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.panel2.Location = new System.Drawing.Point(503, 10);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(387, 570);
            this.panel2.TabIndex = 1;
            this.linerPanel1.SetVerticalDock(this.panel2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel15
            // 
            this.linerPanel15.Controls.Add(this.btnNoiseCheck);
            this.linerPanel15.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel15.Header.FontSize = 0F;
            this.linerPanel15.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel15.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel15.Header.Text = "";
            this.linerPanel15.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel15.Header.Visible = false;
            this.linerPanel15.Header.Width = 150;
            this.linerPanel15.Location = new System.Drawing.Point(0, 585);
            this.linerPanel15.Name = "linerPanel15";
            this.linerPanel15.Size = new System.Drawing.Size(370, 40);
            this.linerPanel15.TabIndex = 28;
            this.linerPanel15.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel15.UnderlineVisible = false;
            // 
            // btnNoiseCheck
            // 
            this.btnNoiseCheck.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnNoiseCheck.BackgroundImage")));
            this.btnNoiseCheck.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnNoiseCheck.BackgroundSize = 0;
            this.btnNoiseCheck.DisabledImage = null;
            this.btnNoiseCheck.EnabledImage = null;
            this.btnNoiseCheck.FillColor = System.Drawing.Color.Transparent;
            this.btnNoiseCheck.FillColor2 = System.Drawing.Color.Transparent;
            this.linerPanel15.SetHorizontalDock(this.btnNoiseCheck, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnNoiseCheck.Location = new System.Drawing.Point(0, 0);
            this.btnNoiseCheck.Name = "btnNoiseCheck";
            this.btnNoiseCheck.Size = new System.Drawing.Size(161, 40);
            this.btnNoiseCheck.Style = Ralvero.Common.UI.ButtonStyle.Default;
            this.btnNoiseCheck.TabIndex = 0;
            this.btnNoiseCheck.Text = "||ノイズ処理確認||";
            this.btnNoiseCheck.UseVisualStyleBackColor = true;
            this.linerPanel15.SetVerticalDock(this.btnNoiseCheck, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnNoiseCheck.Click += new System.EventHandler(this.btnNoiseCheck_Click);
            // 
            // linerPanel14
            // 
            this.linerPanel14.Controls.Add(this.label8);
            this.linerPanel14.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel14.Header.FontSize = 0F;
            this.linerPanel14.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel14.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel14.Header.Text = "";
            this.linerPanel14.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel14.Header.Visible = false;
            this.linerPanel14.Header.Width = 150;
            this.linerPanel14.Location = new System.Drawing.Point(0, 555);
            this.linerPanel14.Name = "linerPanel14";
            this.linerPanel14.Size = new System.Drawing.Size(370, 30);
            this.linerPanel14.TabIndex = 27;
            this.linerPanel14.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel14.UnderlineVisible = false;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel14.SetHorizontalDock(this.label8, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label8.Location = new System.Drawing.Point(0, 3);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(218, 24);
            this.label8.TabIndex = 12;
            this.label8.Text = "||*データ数はSavitzky-Golay法は 5-31まで \r\n他は3-99までの奇数で入力可能||";
            this.linerPanel14.SetVerticalDock(this.label8, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel13
            // 
            this.linerPanel13.Controls.Add(this.numNoiseFilterSize);
            this.linerPanel13.Controls.Add(this.panel11);
            this.linerPanel13.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel13.Header.FontSize = 0F;
            this.linerPanel13.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel13.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel13.Header.Text = "";
            this.linerPanel13.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel13.Header.Visible = false;
            this.linerPanel13.Header.Width = 150;
            this.linerPanel13.Location = new System.Drawing.Point(0, 525);
            this.linerPanel13.Name = "linerPanel13";
            this.linerPanel13.Size = new System.Drawing.Size(370, 30);
            this.linerPanel13.TabIndex = 26;
            this.linerPanel13.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel13.UnderlineVisible = false;
            // 
            // numNoiseFilterSize
            // 
            this.linerPanel13.SetHorizontalDock(this.numNoiseFilterSize, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numNoiseFilterSize.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.numNoiseFilterSize.Location = new System.Drawing.Point(60, 4);
            this.numNoiseFilterSize.Name = "numNoiseFilterSize";
            this.numNoiseFilterSize.Size = new System.Drawing.Size(100, 23);
            this.numNoiseFilterSize.TabIndex = 11;
            this.numNoiseFilterSize.Text = "0";
            this.numNoiseFilterSize.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.linerPanel13.SetVerticalDock(this.numNoiseFilterSize, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.numNoiseFilterSize.Validated += new System.EventHandler(this.ctrl_Changed);
            // 
            // panel11
            // 
            this.linerPanel13.SetHorizontalDock(this.panel11, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel11.Location = new System.Drawing.Point(0, 0);
            this.panel11.Name = "panel11";
            this.panel11.Size = new System.Drawing.Size(60, 30);
            this.panel11.TabIndex = 10;
            this.linerPanel13.SetVerticalDock(this.panel11, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel12
            // 
            this.linerPanel12.Controls.Add(this.label7);
            this.linerPanel12.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel12.Header.FontSize = 0F;
            this.linerPanel12.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel12.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel12.Header.Text = "";
            this.linerPanel12.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel12.Header.Visible = false;
            this.linerPanel12.Header.Width = 150;
            this.linerPanel12.Location = new System.Drawing.Point(0, 495);
            this.linerPanel12.Name = "linerPanel12";
            this.linerPanel12.Size = new System.Drawing.Size(370, 30);
            this.linerPanel12.TabIndex = 25;
            this.linerPanel12.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel12.UnderlineVisible = false;
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel12.SetHorizontalDock(this.label7, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label7.Location = new System.Drawing.Point(0, 8);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(218, 15);
            this.label7.TabIndex = 12;
            this.label7.Text = "||フィルタに使用するデータ数(奇数)||";
            this.linerPanel12.SetVerticalDock(this.label7, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel11
            // 
            this.linerPanel11.Controls.Add(this.cboNoiseFilterMethod);
            this.linerPanel11.Controls.Add(this.panel10);
            this.linerPanel11.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel11.Header.FontSize = 0F;
            this.linerPanel11.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel11.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel11.Header.Text = "";
            this.linerPanel11.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel11.Header.Visible = false;
            this.linerPanel11.Header.Width = 150;
            this.linerPanel11.Location = new System.Drawing.Point(0, 465);
            this.linerPanel11.Name = "linerPanel11";
            this.linerPanel11.Size = new System.Drawing.Size(370, 30);
            this.linerPanel11.TabIndex = 24;
            this.linerPanel11.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel11.UnderlineVisible = false;
            // 
            // cboNoiseFilterMethod
            // 
            this.cboNoiseFilterMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboNoiseFilterMethod.FormattingEnabled = true;
            this.linerPanel11.SetHorizontalDock(this.cboNoiseFilterMethod, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.cboNoiseFilterMethod.Location = new System.Drawing.Point(60, 3);
            this.cboNoiseFilterMethod.Name = "cboNoiseFilterMethod";
            this.cboNoiseFilterMethod.Size = new System.Drawing.Size(310, 24);
            this.cboNoiseFilterMethod.TabIndex = 11;
            this.linerPanel11.SetVerticalDock(this.cboNoiseFilterMethod, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.cboNoiseFilterMethod.SelectionChangeCommitted += new System.EventHandler(this.ctrl_Changed);
            // 
            // panel10
            // 
            this.linerPanel11.SetHorizontalDock(this.panel10, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel10.Location = new System.Drawing.Point(0, 0);
            this.panel10.Name = "panel10";
            this.panel10.Size = new System.Drawing.Size(60, 30);
            this.panel10.TabIndex = 10;
            this.linerPanel11.SetVerticalDock(this.panel10, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel10
            // 
            this.linerPanel10.Controls.Add(this.label6);
            this.linerPanel10.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel10.Header.FontSize = 0F;
            this.linerPanel10.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel10.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel10.Header.Text = "";
            this.linerPanel10.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel10.Header.Visible = false;
            this.linerPanel10.Header.Width = 150;
            this.linerPanel10.Location = new System.Drawing.Point(0, 435);
            this.linerPanel10.Name = "linerPanel10";
            this.linerPanel10.Size = new System.Drawing.Size(370, 30);
            this.linerPanel10.TabIndex = 23;
            this.linerPanel10.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel10.UnderlineVisible = false;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel10.SetHorizontalDock(this.label6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label6.Location = new System.Drawing.Point(0, 8);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(116, 15);
            this.label6.TabIndex = 12;
            this.label6.Text = "||ノイズ除去方法||";
            this.linerPanel10.SetVerticalDock(this.label6, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel9
            // 
            this.linerPanel9.Controls.Add(this.label5);
            this.linerPanel9.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel9.Header.FontSize = 0F;
            this.linerPanel9.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel9.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel9.Header.Text = "";
            this.linerPanel9.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel9.Header.Visible = false;
            this.linerPanel9.Header.Width = 150;
            this.linerPanel9.Location = new System.Drawing.Point(0, 405);
            this.linerPanel9.Name = "linerPanel9";
            this.linerPanel9.Size = new System.Drawing.Size(370, 30);
            this.linerPanel9.TabIndex = 22;
            this.linerPanel9.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel9.UnderlineVisible = false;
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel9.SetHorizontalDock(this.label5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label5.Location = new System.Drawing.Point(0, 8);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(290, 15);
            this.label5.TabIndex = 12;
            this.label5.Text = "||ノイズ除去は有効なデータにのみ適用されます||";
            this.linerPanel9.SetVerticalDock(this.label5, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // caption3
            // 
            this.caption3.CaptionBackColor = System.Drawing.Color.Empty;
            this.caption3.Dock = System.Windows.Forms.DockStyle.Top;
            this.caption3.Location = new System.Drawing.Point(0, 365);
            this.caption3.Name = "caption3";
            this.caption3.Size = new System.Drawing.Size(370, 40);
            this.caption3.Style = Ralvero.Common.UI.CaptionStyle.Default;
            this.caption3.TabIndex = 21;
            this.caption3.TabStop = false;
            this.caption3.Text = "||ノイズ除去設定||";
            // 
            // pnlPrgChangeAdapting2
            // 
            this.pnlPrgChangeAdapting2.Controls.Add(this.boolPrgChangeAdapting);
            this.pnlPrgChangeAdapting2.Controls.Add(this.panel13);
            this.pnlPrgChangeAdapting2.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlPrgChangeAdapting2.Header.FontSize = 0F;
            this.pnlPrgChangeAdapting2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlPrgChangeAdapting2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.pnlPrgChangeAdapting2.Header.Text = "";
            this.pnlPrgChangeAdapting2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.pnlPrgChangeAdapting2.Header.Visible = false;
            this.pnlPrgChangeAdapting2.Header.Width = 150;
            this.pnlPrgChangeAdapting2.Location = new System.Drawing.Point(0, 330);
            this.pnlPrgChangeAdapting2.Name = "pnlPrgChangeAdapting2";
            this.pnlPrgChangeAdapting2.Size = new System.Drawing.Size(370, 35);
            this.pnlPrgChangeAdapting2.TabIndex = 30;
            this.pnlPrgChangeAdapting2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.pnlPrgChangeAdapting2.UnderlineVisible = false;
            // 
            // boolPrgChangeAdapting
            // 
            this.boolPrgChangeAdapting.FalseText = "||無効||";
            this.pnlPrgChangeAdapting2.SetHorizontalDock(this.boolPrgChangeAdapting, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.boolPrgChangeAdapting.IsVertical = false;
            this.boolPrgChangeAdapting.Location = new System.Drawing.Point(120, 0);
            this.boolPrgChangeAdapting.Name = "boolPrgChangeAdapting";
            this.boolPrgChangeAdapting.ReversArrange = false;
            this.boolPrgChangeAdapting.Size = new System.Drawing.Size(250, 35);
            this.boolPrgChangeAdapting.Style = Ralvero.Common.UI.BoolBoxStyle.RadioButton;
            this.boolPrgChangeAdapting.TabIndex = 9;
            this.boolPrgChangeAdapting.TrueText = "||有効||";
            this.boolPrgChangeAdapting.Value = false;
            this.pnlPrgChangeAdapting2.SetVerticalDock(this.boolPrgChangeAdapting, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // panel13
            // 
            this.pnlPrgChangeAdapting2.SetHorizontalDock(this.panel13, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel13.Location = new System.Drawing.Point(0, 0);
            this.panel13.Name = "panel13";
            this.panel13.Size = new System.Drawing.Size(120, 35);
            this.panel13.TabIndex = 10;
            this.pnlPrgChangeAdapting2.SetVerticalDock(this.panel13, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // pnlPrgChangeAdapting
            // 
            this.pnlPrgChangeAdapting.Controls.Add(this.label10);
            this.pnlPrgChangeAdapting.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlPrgChangeAdapting.Header.FontSize = 0F;
            this.pnlPrgChangeAdapting.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlPrgChangeAdapting.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.pnlPrgChangeAdapting.Header.Text = "";
            this.pnlPrgChangeAdapting.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.pnlPrgChangeAdapting.Header.Visible = false;
            this.pnlPrgChangeAdapting.Header.Width = 150;
            this.pnlPrgChangeAdapting.Location = new System.Drawing.Point(0, 300);
            this.pnlPrgChangeAdapting.Name = "pnlPrgChangeAdapting";
            this.pnlPrgChangeAdapting.Size = new System.Drawing.Size(370, 30);
            this.pnlPrgChangeAdapting.TabIndex = 29;
            this.pnlPrgChangeAdapting.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.pnlPrgChangeAdapting.UnderlineVisible = false;
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.pnlPrgChangeAdapting.SetHorizontalDock(this.label10, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label10.Location = new System.Drawing.Point(0, 8);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(171, 15);
            this.label10.TabIndex = 13;
            this.label10.Text = "||プログラムの変化に追従する||";
            this.pnlPrgChangeAdapting.SetVerticalDock(this.label10, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel17
            // 
            this.linerPanel17.Controls.Add(this.bolSaveSpan);
            this.linerPanel17.Controls.Add(this.panel12);
            this.linerPanel17.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel17.Header.FontSize = 0F;
            this.linerPanel17.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel17.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel17.Header.Text = "";
            this.linerPanel17.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel17.Header.Visible = false;
            this.linerPanel17.Header.Width = 150;
            this.linerPanel17.Location = new System.Drawing.Point(0, 265);
            this.linerPanel17.Name = "linerPanel17";
            this.linerPanel17.Size = new System.Drawing.Size(370, 35);
            this.linerPanel17.TabIndex = 30;
            this.linerPanel17.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel17.UnderlineVisible = false;
            // 
            // panel12
            // 
            this.linerPanel17.SetHorizontalDock(this.panel12, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel12.Location = new System.Drawing.Point(0, 0);
            this.panel12.Name = "panel12";
            this.panel12.Size = new System.Drawing.Size(120, 35);
            this.panel12.TabIndex = 9;
            this.linerPanel17.SetVerticalDock(this.panel12, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // bolSaveSpan
            // 
            this.bolSaveSpan.FalseText = "||10msec毎||";
            this.linerPanel17.SetHorizontalDock(this.bolSaveSpan, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.bolSaveSpan.IsVertical = false;
            this.bolSaveSpan.Location = new System.Drawing.Point(120, 0);
            this.bolSaveSpan.Name = "bolSaveSpan";
            this.bolSaveSpan.ReversArrange = false;
            this.bolSaveSpan.Size = new System.Drawing.Size(267, 35);
            this.bolSaveSpan.Style = Ralvero.Common.UI.BoolBoxStyle.RadioButton;
            this.bolSaveSpan.TabIndex = 10;
            this.bolSaveSpan.TrueText = "||1msec毎||";
            this.bolSaveSpan.Value = false;
            this.linerPanel17.SetVerticalDock(this.bolSaveSpan, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.bolSaveSpan.ValueChanged += new System.EventHandler(this.ctrl_Changed);
            // 
            // linerPanel16
            // 
            this.linerPanel16.Controls.Add(this.label9);
            this.linerPanel16.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel16.Header.FontSize = 0F;
            this.linerPanel16.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel16.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel16.Header.Text = "";
            this.linerPanel16.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel16.Header.Visible = false;
            this.linerPanel16.Header.Width = 150;
            this.linerPanel16.Location = new System.Drawing.Point(0, 235);
            this.linerPanel16.Name = "linerPanel16";
            this.linerPanel16.Size = new System.Drawing.Size(370, 30);
            this.linerPanel16.TabIndex = 29;
            this.linerPanel16.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel16.UnderlineVisible = false;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel16.SetHorizontalDock(this.label9, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label9.Location = new System.Drawing.Point(0, 8);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(131, 15);
            this.label9.TabIndex = 12;
            this.label9.Text = "||測定データ保存間隔||";
            this.linerPanel16.SetVerticalDock(this.label9, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel6
            // 
            this.linerPanel6.Controls.Add(this.boolIsEnabled);
            this.linerPanel6.Controls.Add(this.panel5);
            this.linerPanel6.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel6.Header.FontSize = 0F;
            this.linerPanel6.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel6.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel6.Header.Text = "";
            this.linerPanel6.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel6.Header.Visible = false;
            this.linerPanel6.Header.Width = 150;
            this.linerPanel6.Location = new System.Drawing.Point(0, 200);
            this.linerPanel6.Name = "linerPanel6";
            this.linerPanel6.Size = new System.Drawing.Size(370, 35);
            this.linerPanel6.TabIndex = 18;
            this.linerPanel6.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel6.UnderlineVisible = false;
            // 
            // panel5
            // 
            this.linerPanel6.SetHorizontalDock(this.panel5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel5.Location = new System.Drawing.Point(0, 0);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(120, 35);
            this.panel5.TabIndex = 9;
            this.linerPanel6.SetVerticalDock(this.panel5, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel5
            // 
            this.linerPanel5.Controls.Add(this.label2);
            this.linerPanel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel5.Header.FontSize = 0F;
            this.linerPanel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel5.Header.Text = "";
            this.linerPanel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel5.Header.Visible = false;
            this.linerPanel5.Header.Width = 150;
            this.linerPanel5.Location = new System.Drawing.Point(0, 170);
            this.linerPanel5.Name = "linerPanel5";
            this.linerPanel5.Size = new System.Drawing.Size(370, 30);
            this.linerPanel5.TabIndex = 17;
            this.linerPanel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel5.UnderlineVisible = false;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel5.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label2.Location = new System.Drawing.Point(0, 8);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(120, 15);
            this.label2.TabIndex = 13;
            this.label2.Text = "||Loggerでの測定||";
            this.linerPanel5.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // pnlMacro
            // 
            this.pnlMacro.AutoSize = true;
            this.pnlMacro.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlMacro.Controls.Add(this.lpMeasMacroWarning);
            this.pnlMacro.Controls.Add(this.linerPanel4);
            this.pnlMacro.Controls.Add(this.linerPanel3);
            this.pnlMacro.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlMacro.Location = new System.Drawing.Point(0, 75);
            this.pnlMacro.Name = "pnlMacro";
            this.pnlMacro.Size = new System.Drawing.Size(370, 95);
            this.pnlMacro.TabIndex = 20;
            // 
            // lpMeasMacroWarning
            // 
            this.lpMeasMacroWarning.Controls.Add(this.label3);
            this.lpMeasMacroWarning.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpMeasMacroWarning.Header.FontSize = 0F;
            this.lpMeasMacroWarning.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpMeasMacroWarning.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpMeasMacroWarning.Header.Text = "";
            this.lpMeasMacroWarning.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpMeasMacroWarning.Header.Visible = false;
            this.lpMeasMacroWarning.Header.Width = 150;
            this.lpMeasMacroWarning.Location = new System.Drawing.Point(0, 65);
            this.lpMeasMacroWarning.Name = "lpMeasMacroWarning";
            this.lpMeasMacroWarning.Size = new System.Drawing.Size(370, 30);
            this.lpMeasMacroWarning.TabIndex = 19;
            this.lpMeasMacroWarning.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpMeasMacroWarning.UnderlineVisible = false;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.ForeColor = System.Drawing.Color.Yellow;
            this.lpMeasMacroWarning.SetHorizontalDock(this.label3, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.label3.Location = new System.Drawing.Point(2, 7);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(368, 16);
            this.label3.TabIndex = 12;
            this.label3.Text = "||* Loggerの設定でOFFな場合は通知は行われません。||";
            this.lpMeasMacroWarning.SetVerticalDock(this.label3, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel4
            // 
            this.linerPanel4.Controls.Add(this.boolIsEnabledMacroValueFeedback);
            this.linerPanel4.Controls.Add(this.panel4);
            this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel4.Header.FontSize = 0F;
            this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel4.Header.Text = "";
            this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel4.Header.Visible = false;
            this.linerPanel4.Header.Width = 150;
            this.linerPanel4.Location = new System.Drawing.Point(0, 30);
            this.linerPanel4.Name = "linerPanel4";
            this.linerPanel4.Size = new System.Drawing.Size(370, 35);
            this.linerPanel4.TabIndex = 16;
            this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel4.UnderlineVisible = false;
            // 
            // panel4
            // 
            this.linerPanel4.SetHorizontalDock(this.panel4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel4.Location = new System.Drawing.Point(0, 0);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(120, 35);
            this.panel4.TabIndex = 9;
            this.linerPanel4.SetVerticalDock(this.panel4, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel3
            // 
            this.linerPanel3.Controls.Add(this.label1);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(0, 0);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Size = new System.Drawing.Size(370, 30);
            this.linerPanel3.TabIndex = 15;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label1.Location = new System.Drawing.Point(0, 8);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(279, 15);
            this.label1.TabIndex = 12;
            this.label1.Text = "||測定開始/終了をマクロ変数でフィードバック||";
            this.linerPanel3.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.txtSettingName);
            this.linerPanel2.Controls.Add(this.label4);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 40);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Size = new System.Drawing.Size(370, 35);
            this.linerPanel2.TabIndex = 14;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // caption2
            // 
            this.caption2.CaptionBackColor = System.Drawing.Color.Empty;
            this.caption2.Dock = System.Windows.Forms.DockStyle.Top;
            this.caption2.Location = new System.Drawing.Point(0, 0);
            this.caption2.Name = "caption2";
            this.caption2.Size = new System.Drawing.Size(370, 40);
            this.caption2.Style = Ralvero.Common.UI.CaptionStyle.Default;
            this.caption2.TabIndex = 11;
            this.caption2.TabStop = false;
            this.caption2.Text = "||その他||";
            // 
            // linerPanel7
            // 
            this.linerPanel7.Controls.Add(this.linerPanel1);
            this.linerPanel7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel7.Header.FontSize = 0F;
            this.linerPanel7.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel7.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel7.Header.Text = "";
            this.linerPanel7.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel7.Header.Visible = false;
            this.linerPanel7.Header.Width = 150;
            this.linerPanel7.Location = new System.Drawing.Point(0, 80);
            this.linerPanel7.Name = "linerPanel7";
            this.linerPanel7.Size = new System.Drawing.Size(1300, 636);
            this.linerPanel7.TabIndex = 12;
            this.linerPanel7.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel7.UnderlineVisible = false;
            // 
            // panel6
            // 
            this.panel6.Controls.Add(this.linerPanel8);
            this.panel6.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel6.Location = new System.Drawing.Point(0, 716);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(1300, 84);
            this.panel6.TabIndex = 13;
            // 
            // linerPanel8
            // 
            this.linerPanel8.Controls.Add(this.panel8);
            this.linerPanel8.Controls.Add(this.btnSaveAndNext);
            this.linerPanel8.Controls.Add(this.btnSaveAndEnd);
            this.linerPanel8.Controls.Add(this.panel7);
            this.linerPanel8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel8.Header.FontSize = 0F;
            this.linerPanel8.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel8.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel8.Header.Text = "";
            this.linerPanel8.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel8.Header.Visible = false;
            this.linerPanel8.Header.Width = 150;
            this.linerPanel8.Location = new System.Drawing.Point(0, 0);
            this.linerPanel8.Name = "linerPanel8";
            this.linerPanel8.Size = new System.Drawing.Size(1300, 84);
            this.linerPanel8.TabIndex = 0;
            this.linerPanel8.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel8.UnderlineVisible = false;
            // 
            // panel8
            // 
            this.linerPanel8.SetHorizontalDock(this.panel8, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.panel8.Location = new System.Drawing.Point(1037, 0);
            this.panel8.Name = "panel8";
            this.panel8.Size = new System.Drawing.Size(200, 84);
            this.panel8.TabIndex = 3;
            this.linerPanel8.SetVerticalDock(this.panel8, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnSaveAndNext
            // 
            this.btnSaveAndNext.BackColor = System.Drawing.Color.Transparent;
            this.btnSaveAndNext.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel8.SetHorizontalDock(this.btnSaveAndNext, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.btnSaveAndNext.Image = null;
            this.btnSaveAndNext.Location = new System.Drawing.Point(712, 12);
            this.btnSaveAndNext.Name = "btnSaveAndNext";
            this.btnSaveAndNext.Size = new System.Drawing.Size(200, 60);
            this.btnSaveAndNext.TabIndex = 0;
            this.btnSaveAndNext.Text = "||設定保存し閾値設定へ||";
            this.linerPanel8.SetVerticalDock(this.btnSaveAndNext, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.btnSaveAndNext.Click += new System.EventHandler(this.btnSaveAndNext_Click);
            // 
            // btnSaveAndEnd
            // 
            this.btnSaveAndEnd.BackColor = System.Drawing.Color.Transparent;
            this.btnSaveAndEnd.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel8.SetHorizontalDock(this.btnSaveAndEnd, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.btnSaveAndEnd.Image = null;
            this.btnSaveAndEnd.Location = new System.Drawing.Point(387, 12);
            this.btnSaveAndEnd.Name = "btnSaveAndEnd";
            this.btnSaveAndEnd.Size = new System.Drawing.Size(200, 60);
            this.btnSaveAndEnd.TabIndex = 1;
            this.btnSaveAndEnd.Text = "||設定保存し終了||";
            this.linerPanel8.SetVerticalDock(this.btnSaveAndEnd, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.btnSaveAndEnd.Click += new System.EventHandler(this.btnSaveAndEnd_Click);
            // 
            // panel7
            // 
            this.linerPanel8.SetHorizontalDock(this.panel7, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.panel7.Location = new System.Drawing.Point(62, 0);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(200, 84);
            this.panel7.TabIndex = 2;
            this.linerPanel8.SetVerticalDock(this.panel7, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // SamplingSettingPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "SamplingSettingPage";
            this.Size = new System.Drawing.Size(1400, 800);
            this.Load += new System.EventHandler(this.SamplingSettingPage_Load);
            this.VisibleChanged += new System.EventHandler(this.SamplingSettingPage_VisibleChanged);
            this.pnlMain.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvAd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvMc)).EndInit();
            this.lpDeviceSelect.ResumeLayout(false);
            this.lpDeviceSelect.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.linerPanel15.ResumeLayout(false);
            this.linerPanel14.ResumeLayout(false);
            this.linerPanel14.PerformLayout();
            this.linerPanel13.ResumeLayout(false);
            this.linerPanel13.PerformLayout();
            this.linerPanel12.ResumeLayout(false);
            this.linerPanel12.PerformLayout();
            this.linerPanel11.ResumeLayout(false);
            this.linerPanel10.ResumeLayout(false);
            this.linerPanel10.PerformLayout();
            this.linerPanel9.ResumeLayout(false);
            this.linerPanel9.PerformLayout();
            this.pnlPrgChangeAdapting2.ResumeLayout(false);
            this.pnlPrgChangeAdapting.ResumeLayout(false);
            this.pnlPrgChangeAdapting.PerformLayout();
            this.linerPanel17.ResumeLayout(false);
            this.linerPanel16.ResumeLayout(false);
            this.linerPanel16.PerformLayout();
            this.linerPanel6.ResumeLayout(false);
            this.linerPanel5.ResumeLayout(false);
            this.linerPanel5.PerformLayout();
            this.pnlMacro.ResumeLayout(false);
            this.lpMeasMacroWarning.ResumeLayout(false);
            this.lpMeasMacroWarning.PerformLayout();
            this.linerPanel4.ResumeLayout(false);
            this.linerPanel3.ResumeLayout(false);
            this.linerPanel3.PerformLayout();
            this.linerPanel2.ResumeLayout(false);
            this.linerPanel2.PerformLayout();
            this.linerPanel7.ResumeLayout(false);
            this.panel6.ResumeLayout(false);
            this.linerPanel8.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private Ralvero.Common.UI.Editor editor;
        private System.Windows.Forms.Label lblDetail;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox txtSettingName;
        private Ralvero.Common.UI.BoolBox boolIsEnabledMacroValueFeedback;
        private Ralvero.Common.UI.BoolBox boolIsEnabled;
        private Ralvero.Common.UI.Caption caption1;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private Ralvero.Common.UI.LinerPanel linerPanel4;
        private Ralvero.Common.UI.LinerPanel linerPanel3;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private Ralvero.Common.UI.LinerPanel linerPanel6;
        private System.Windows.Forms.Panel panel5;
        private Ralvero.Common.UI.LinerPanel linerPanel5;
        private System.Windows.Forms.Panel panel4;
        private Ralvero.Common.UI.Caption caption2;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgvMc;
        private Ralvero.Common.UI.LinerPanel linerPanel7;
        private Ralvero.Common.UI.LinerPanel lpMeasMacroWarning;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Panel panel6;
        private Ralvero.Common.UI.LinerPanel linerPanel8;
        private System.Windows.Forms.Panel panel8;
        private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnSaveAndNext;
        private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnSaveAndEnd;
        private System.Windows.Forms.Panel panel7;
        private Ralvero.Common.UI.LinerPanel lpDeviceSelect;
        private System.Windows.Forms.Panel panel9;
        private Ralvero.Common.UI.BoolBox bolDeviceSelect;
        private System.Windows.Forms.Label lbl;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgvAd;
        private System.Windows.Forms.Panel pnlMacro;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmCh;
        private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmMeasEnabled;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmAdChName;
        private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmNoiseFilterChkAd;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmNo;
        private System.Windows.Forms.DataGridViewComboBoxColumn clmAxis;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmDataType;
        private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmNoiseFilterChkMc;
        private Ralvero.Common.UI.LinerPanel linerPanel10;
        private System.Windows.Forms.Label label6;
        private Ralvero.Common.UI.LinerPanel linerPanel9;
        private System.Windows.Forms.Label label5;
        private Ralvero.Common.UI.Caption caption3;
        private Ralvero.Common.UI.LinerPanel linerPanel11;
        private System.Windows.Forms.ComboBox cboNoiseFilterMethod;
        private System.Windows.Forms.Panel panel10;
        private Ralvero.Common.UI.LinerPanel linerPanel13;
        private System.Windows.Forms.Panel panel11;
        private Ralvero.Common.UI.LinerPanel linerPanel12;
        private System.Windows.Forms.Label label7;
        private Ralvero.Common.UI.LinerPanel linerPanel14;
        private System.Windows.Forms.Label label8;
        private Ralvero.Common.UI.NumericBox numNoiseFilterSize;
        private Ralvero.Common.UI.LinerPanel linerPanel15;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnNoiseCheck;
        private Ralvero.Common.UI.LinerPanel linerPanel17;
        private Ralvero.Common.UI.LinerPanel linerPanel16;
        private Ralvero.Common.UI.BoolBox bolSaveSpan;
        private Ralvero.Common.UI.LinerPanel pnlPrgChangeAdapting;
        private System.Windows.Forms.Label label9;
        private Ralvero.Common.UI.LinerPanel pnlPrgChangeAdapting2;
        private Ralvero.Common.UI.BoolBox boolPrgChangeAdapting;
        private System.Windows.Forms.Panel panel12;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Panel panel13;
    }
}
