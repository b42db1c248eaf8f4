namespace Ralvero.VALVARIO.MailNotifications
{
    partial class SettingForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgvDatas;
        private Ralvero.Common.UI.Editor editor;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnDelete;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnEdit;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnAdd;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn3;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn4;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn5;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn6;
        private Common.UI.LinerPanel linerPanel4;
        private KMLib.Controls.PrimaryButton btnRefresh;
        private KMV.Controls.CheckableMcSelectCtrl ctrlMc;
        private KMV.Controls.CheckableStringsSelectCtrl ctrlMailAddress;
        private KMV.Controls.CheckableStringsSelectCtrl ctrlRemarks;
        private Common.UI.Editor conditionEditor;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SettingForm));
            this.dgvDatas = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.btnDelete = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnEdit = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnAdd = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn5 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn6 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
            this.btnRefresh = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.ctrlMc = new KMV.Controls.CheckableMcSelectCtrl();
            this.ctrlMailAddress = new KMV.Controls.CheckableStringsSelectCtrl();
            this.ctrlRemarks = new KMV.Controls.CheckableStringsSelectCtrl();
            this.conditionEditor = new Ralvero.Common.UI.Editor(this.components);
            this.clmMc = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmAddres = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmNotification = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmRemarks = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmProcesses = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmEndProcess = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmAlarm = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmEnOceanSensorTypes = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmPgChangeProcess = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.pnlConfig.SuspendLayout();
            this.pnlTool.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.pnlConfigTool.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvDatas)).BeginInit();
            this.linerPanel4.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlConfig
            // 
            this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
            this.pnlConfig.Controls.Add(this.ctrlRemarks);
            this.pnlConfig.Controls.Add(this.ctrlMailAddress);
            this.pnlConfig.Controls.Add(this.ctrlMc);
            this.pnlConfig.Location = new System.Drawing.Point(0, 0);
            this.pnlConfig.Size = new System.Drawing.Size(200, 863);
            // 
            // pnlTool
            // 
            this.pnlTool.Controls.Add(this.btnDelete);
            this.pnlTool.Controls.Add(this.btnEdit);
            this.pnlTool.Controls.Add(this.btnAdd);
            this.pnlTool.Size = new System.Drawing.Size(1288, 34);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.dgvDatas);
            this.pnlMain.Location = new System.Drawing.Point(210, 38);
            this.pnlMain.Size = new System.Drawing.Size(1078, 923);
            // 
            // pnlConfigTool
            // 
            this.pnlConfigTool.Controls.Add(this.linerPanel4);
            this.pnlConfigTool.Size = new System.Drawing.Size(200, 60);
            // 
            // pnlBottom
            // 
            this.pnlBottom.Location = new System.Drawing.Point(0, 961);
            this.pnlBottom.Size = new System.Drawing.Size(1288, 0);
            // 
            // dgvDatas
            // 
            this.dgvDatas.AllowUserToAddRows = false;
            this.dgvDatas.AllowUserToDeleteRows = false;
            this.dgvDatas.AllowUserToResizeColumns = false;
            this.dgvDatas.AllowUserToResizeRows = false;
            this.dgvDatas.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgvDatas.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvDatas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvDatas.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmMc,
            this.clmAddres,
            this.clmNotification,
            this.clmRemarks,
            this.clmProcesses,
            this.clmEndProcess,
            this.clmAlarm,
            this.clmEnOceanSensorTypes,
            this.clmPgChangeProcess});
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvDatas.DefaultCellStyle = dataGridViewCellStyle1;
            this.dgvDatas.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvDatas.DoubleBuffered = true;
            this.dgvDatas.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgvDatas.HideSelection = false;
            this.dgvDatas.Location = new System.Drawing.Point(0, 0);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = true;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.CellContent;
            this.dgvDatas.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgvDatas.MultiSelect = false;
            this.dgvDatas.Name = "dgvDatas";
            this.dgvDatas.ReadOnly = true;
            this.dgvDatas.ReadOnlyCellSkip = false;
            this.dgvDatas.RowHeadersVisible = false;
            this.dgvDatas.RowTemplate.Height = 21;
            this.dgvDatas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvDatas.Size = new System.Drawing.Size(1078, 923);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgvDatas.SortOption = dataGridViewSortOption1;
            this.dgvDatas.TabIndex = 0;
            this.dgvDatas.UseEditMenu = true;
            this.dgvDatas.VisualStyle = KMLib.Controls.DataGridViewVisualStyle.Aqua;
            this.dgvDatas.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvDatas_CellDoubleClick);
            this.dgvDatas.SelectionChanged += new System.EventHandler(this.dgvDatas_SelectionChanged);
            this.dgvDatas.Resize += new System.EventHandler(this.dgvDatas_Resize);
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            // 
            // btnDelete
            // 
            this.btnDelete.AutoSize = true;
            this.btnDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnDelete.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnDelete.BackgroundImage")));
            this.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnDelete.BackgroundSize = 0;
            this.btnDelete.DisabledImage = null;
            this.btnDelete.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnDelete.EnabledImage = null;
            this.btnDelete.FillColor = System.Drawing.Color.Transparent;
            this.btnDelete.FillColor2 = System.Drawing.Color.Transparent;
            this.btnDelete.Image = global::Ralvero.VALVARIO.MailNotifications.Properties.Resources.Delete20;
            this.btnDelete.Location = new System.Drawing.Point(244, 2);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.btnDelete.Size = new System.Drawing.Size(105, 30);
            this.btnDelete.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.btnDelete.TabIndex = 2;
            this.btnDelete.Text = "||削除||";
            this.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDelete.UseVisualStyleBackColor = true;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnEdit
            // 
            this.btnEdit.AutoSize = true;
            this.btnEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnEdit.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnEdit.BackgroundImage")));
            this.btnEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnEdit.BackgroundSize = 0;
            this.btnEdit.DisabledImage = null;
            this.btnEdit.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnEdit.EnabledImage = null;
            this.btnEdit.FillColor = System.Drawing.Color.Transparent;
            this.btnEdit.FillColor2 = System.Drawing.Color.Transparent;
            this.btnEdit.Image = global::Ralvero.VALVARIO.MailNotifications.Properties.Resources.Edit20;
            this.btnEdit.Location = new System.Drawing.Point(139, 2);
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.btnEdit.Size = new System.Drawing.Size(105, 30);
            this.btnEdit.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.btnEdit.TabIndex = 1;
            this.btnEdit.Text = "||編集||";
            this.btnEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEdit.UseVisualStyleBackColor = true;
            this.btnEdit.Click += new System.EventHandler(this.btnEdit_Click);
            // 
            // btnAdd
            // 
            this.btnAdd.AutoSize = true;
            this.btnAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnAdd.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnAdd.BackgroundImage")));
            this.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnAdd.BackgroundSize = 0;
            this.btnAdd.DisabledImage = null;
            this.btnAdd.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnAdd.EnabledImage = null;
            this.btnAdd.FillColor = System.Drawing.Color.Transparent;
            this.btnAdd.FillColor2 = System.Drawing.Color.Transparent;
            this.btnAdd.Image = global::Ralvero.VALVARIO.MailNotifications.Properties.Resources.Add20;
            this.btnAdd.Location = new System.Drawing.Point(2, 2);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.btnAdd.Size = new System.Drawing.Size(137, 30);
            this.btnAdd.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.btnAdd.TabIndex = 0;
            this.btnAdd.Text = "||新規追加||";
            this.btnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAdd.UseVisualStyleBackColor = true;
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // dataGridViewTextBoxColumn1
            // 
            this.dataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewTextBoxColumn1.FillWeight = 150F;
            this.dataGridViewTextBoxColumn1.HeaderText = "||対象設備||";
            this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            // 
            // dataGridViewTextBoxColumn2
            // 
            this.dataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewTextBoxColumn2.FillWeight = 70F;
            this.dataGridViewTextBoxColumn2.HeaderText = "||対象アドレス||";
            this.dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
            // 
            // dataGridViewTextBoxColumn3
            // 
            this.dataGridViewTextBoxColumn3.HeaderText = "||通知イベント||";
            this.dataGridViewTextBoxColumn3.Name = "dataGridViewTextBoxColumn3";
            this.dataGridViewTextBoxColumn3.Width = 150;
            // 
            // dataGridViewTextBoxColumn4
            // 
            this.dataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewTextBoxColumn4.HeaderText = "||開始工程||";
            this.dataGridViewTextBoxColumn4.Name = "dataGridViewTextBoxColumn4";
            // 
            // dataGridViewTextBoxColumn5
            // 
            this.dataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewTextBoxColumn5.HeaderText = "||終了工程||";
            this.dataGridViewTextBoxColumn5.Name = "dataGridViewTextBoxColumn5";
            // 
            // dataGridViewTextBoxColumn6
            // 
            this.dataGridViewTextBoxColumn6.FillWeight = 50F;
            this.dataGridViewTextBoxColumn6.HeaderText = "||通知アラーム番号||";
            this.dataGridViewTextBoxColumn6.Name = "dataGridViewTextBoxColumn6";
            this.dataGridViewTextBoxColumn6.Width = 150;
            // 
            // linerPanel4
            // 
            this.linerPanel4.Controls.Add(this.btnRefresh);
            this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel4.Header.FontSize = 0F;
            this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel4.Header.Text = "";
            this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel4.Header.Visible = false;
            this.linerPanel4.Header.Width = 150;
            this.linerPanel4.Location = new System.Drawing.Point(0, 0);
            this.linerPanel4.Name = "linerPanel4";
            this.linerPanel4.Size = new System.Drawing.Size(200, 60);
            this.linerPanel4.TabIndex = 2;
            this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel4.UnderlineVisible = false;
            // 
            // btnRefresh
            // 
            this.btnRefresh.BackColor = System.Drawing.Color.Transparent;
            this.btnRefresh.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnRefresh.BackgroundImage")));
            this.btnRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnRefresh.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel4.SetHorizontalDock(this.btnRefresh, Common.UI.LinerPanelHorizontalDock.Center);
            this.btnRefresh.Image = Properties.Resources.Refresh24;
            this.btnRefresh.Location = new System.Drawing.Point(12, 9);
            this.btnRefresh.Name = "btnRefresh";
            this.btnRefresh.Size = new System.Drawing.Size(177, 43);
            this.btnRefresh.TabIndex = 0;
            this.btnRefresh.Text = "||更新||";
            this.linerPanel4.SetVerticalDock(this.btnRefresh, Common.UI.LinerPanelVerticalDock.Middle);
            this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
            // 
            // ctrlMc
            // 
            this.ctrlMc.AutoSize = true;
            this.ctrlMc.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ctrlMc.CanMultiSelect = true;
            this.ctrlMc.Dock = System.Windows.Forms.DockStyle.Top;
            this.ctrlMc.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.ctrlMc.Location = new System.Drawing.Point(6, 6);
            this.ctrlMc.Margin = new System.Windows.Forms.Padding(0);
            this.ctrlMc.Name = "ctrlMc";
            this.ctrlMc.Padding = new System.Windows.Forms.Padding(10, 32, 0, 0);
            this.ctrlMc.SelectedUpperLimit = int.MaxValue;
            this.ctrlMc.Size = new System.Drawing.Size(188, 75);
            this.ctrlMc.TabIndex = 74;
            this.ctrlMc.Text = "||設備||";
            this.ctrlMc.TitleCheckBoxVisible = true;
            this.ctrlMc.TitleChecked = true;
            this.ctrlMc.CtlChange += new System.EventHandler<Ralvero.Common.UI.ConfigCtlChangeEventArgs>(this.Ctrl_Change);
            // 
            // ctrlMailAddress
            // 
            this.ctrlMailAddress.AutoSize = true;
            this.ctrlMailAddress.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ctrlMailAddress.Dock = System.Windows.Forms.DockStyle.Top;
            this.ctrlMailAddress.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.ctrlMailAddress.Location = new System.Drawing.Point(6, 81);
            this.ctrlMailAddress.Margin = new System.Windows.Forms.Padding(0);
            this.ctrlMailAddress.Name = "ctrlMailAddress";
            this.ctrlMailAddress.Padding = new System.Windows.Forms.Padding(10, 32, 0, 0);
            this.ctrlMailAddress.Size = new System.Drawing.Size(188, 92);
            this.ctrlMailAddress.SubText = "||アドレス||";
            this.ctrlMailAddress.TabIndex = 85;
            this.ctrlMailAddress.Text = "||メールアドレス||";
            this.ctrlMailAddress.TitleCheckBoxVisible = true;
            this.ctrlMailAddress.TitleChecked = true;
            this.ctrlMailAddress.CtlChange += new System.EventHandler<Ralvero.Common.UI.ConfigCtlChangeEventArgs>(this.Ctrl_Change);
            // 
            // ctrlRemarks
            // 
            this.ctrlRemarks.AutoSize = true;
            this.ctrlRemarks.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ctrlRemarks.Dock = System.Windows.Forms.DockStyle.Top;
            this.ctrlRemarks.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.ctrlRemarks.Location = new System.Drawing.Point(6, 173);
            this.ctrlRemarks.Margin = new System.Windows.Forms.Padding(0);
            this.ctrlRemarks.Name = "ctrlRemarks";
            this.ctrlRemarks.Padding = new System.Windows.Forms.Padding(10, 32, 0, 0);
            this.ctrlRemarks.Size = new System.Drawing.Size(188, 92);
            this.ctrlRemarks.SubText = "||キーワード||";
            this.ctrlRemarks.TabIndex = 86;
            this.ctrlRemarks.Text = "||備考||";
            this.ctrlRemarks.TitleCheckBoxVisible = true;
            this.ctrlRemarks.TitleChecked = true;
            this.ctrlRemarks.CtlChange += new System.EventHandler<Ralvero.Common.UI.ConfigCtlChangeEventArgs>(this.Ctrl_Change);
            // 
            // conditionEditor
            // 
            this.conditionEditor.ConfigToCtl += new System.EventHandler(this.conditionEditor_ConfigToCtl);
            this.conditionEditor.CtlToConfig += new System.EventHandler(this.conditionEditor_CtlToConfig);
            // 
            // clmMc
            // 
            this.clmMc.FillWeight = 150F;
            this.clmMc.HeaderText = "||対象設備||";
            this.clmMc.Name = "clmMc";
            this.clmMc.ReadOnly = true;
            this.clmMc.Width = 200;
            // 
            // clmAddres
            // 
            this.clmAddres.HeaderText = "||対象アドレス||";
            this.clmAddres.Name = "clmAddres";
            this.clmAddres.ReadOnly = true;
            this.clmAddres.Width = 200;
            // 
            // clmNotification
            // 
            this.clmNotification.HeaderText = "||通知イベント||";
            this.clmNotification.Name = "clmNotification";
            this.clmNotification.ReadOnly = true;
            this.clmNotification.Width = 170;
            // 
            // clmRemarks
            // 
            this.clmRemarks.FillWeight = 110F;
            this.clmRemarks.HeaderText = "||備考||";
            this.clmRemarks.Name = "clmRemarks";
            this.clmRemarks.ReadOnly = true;
            this.clmRemarks.Width = 300;
            // 
            // clmProcesses
            // 
            this.clmProcesses.HeaderText = "||開始工程||";
            this.clmProcesses.Name = "clmProcesses";
            this.clmProcesses.ReadOnly = true;
            this.clmProcesses.Width = 250;
            // 
            // clmEndProcess
            // 
            this.clmEndProcess.HeaderText = "||終了工程||";
            this.clmEndProcess.Name = "clmEndProcess";
            this.clmEndProcess.ReadOnly = true;
            this.clmEndProcess.Width = 250;
            // 
            // clmAlarm
            // 
            this.clmAlarm.FillWeight = 50F;
            this.clmAlarm.HeaderText = "||通知アラーム番号||";
            this.clmAlarm.Name = "clmAlarm";
            this.clmAlarm.ReadOnly = true;
            this.clmAlarm.Width = 150;
            // 
            // clmEnOceanSensorTypes
            // 
            this.clmEnOceanSensorTypes.HeaderText = "||対象センサ||";
            this.clmEnOceanSensorTypes.Name = "clmEnOceanSensorTypes";
            this.clmEnOceanSensorTypes.ReadOnly = true;
            this.clmEnOceanSensorTypes.Width = 120;
            // 
            // clmPgChangeProcess
            // 
            this.clmPgChangeProcess.HeaderText = "||指令プログラム変更通知工程||";
            this.clmPgChangeProcess.Name = "clmPgChangeProcess";
            this.clmPgChangeProcess.ReadOnly = true;
            this.clmPgChangeProcess.Width = 250;
            // 
            // SettingForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(1288, 961);
            this.ConfigPanelWidth = 200;
            this.ConfigTitleVisible = false;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "SettingForm";
            this.Text = "||メール通知機能||";
            this.Load += new System.EventHandler(this.SettingForm_Load);
            this.pnlConfig.ResumeLayout(false);
            this.pnlConfig.PerformLayout();
            this.pnlTool.ResumeLayout(false);
            this.pnlTool.PerformLayout();
            this.pnlMain.ResumeLayout(false);
            this.pnlConfigTool.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvDatas)).EndInit();
            this.linerPanel4.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.DataGridViewTextBoxColumn clmMc;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmAddres;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmNotification;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmRemarks;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmProcesses;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmEndProcess;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmAlarm;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmEnOceanSensorTypes;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmPgChangeProcess;
    }
}
