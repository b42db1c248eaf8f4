namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    partial class WaveMatchingPage
    {
        /// <summary> 
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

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

        #region コンポーネント デザイナーで生成されたコード

        /// <summary> 
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(WaveMatchingPage));
            this.panel1 = new System.Windows.Forms.Panel();
            this.pnlTrendType = new System.Windows.Forms.Panel();
            this.panelEx1 = new Ralvero.Common.UI.PanelEx();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.cboTrendType = new System.Windows.Forms.ComboBox();
            this.label1 = new System.Windows.Forms.Label();
            this.pnlEnabled = new System.Windows.Forms.Panel();
            this.panelEx3 = new Ralvero.Common.UI.PanelEx();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.blnEnabled = new Ralvero.Common.UI.BoolBox();
            this.label4 = new System.Windows.Forms.Label();
            this.panel3 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.panel5 = new System.Windows.Forms.Panel();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.label3 = new System.Windows.Forms.Label();
            this.graph = new Ralvero.VALVARIO.AbnormalDetectionAiPlugin.TrendGraph();
            this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
            this.legendView = new Ralvero.Common.UI.LegendView();
            this.lblDate = new System.Windows.Forms.Label();
            this.panelEx2 = new Ralvero.Common.UI.PanelEx();
            this.linerPanel5 = new Ralvero.Common.UI.LinerPanel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.pnlMatchThreshold = new System.Windows.Forms.Panel();
            this.panelEx5 = new Ralvero.Common.UI.PanelEx();
            this.linerPanel7 = new Ralvero.Common.UI.LinerPanel();
            this.btnMatchThresholdCalc = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.numMatchThreshold = new Ralvero.Common.UI.NumericBox();
            this.label7 = new System.Windows.Forms.Label();
            this.panel6 = new System.Windows.Forms.Panel();
            this.pnlGraph = new System.Windows.Forms.Panel();
            this.pnlMain.SuspendLayout();
            this.panel1.SuspendLayout();
            this.pnlTrendType.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            this.pnlEnabled.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.linerPanel4.SuspendLayout();
            this.linerPanel5.SuspendLayout();
            this.panel4.SuspendLayout();
            this.pnlMatchThreshold.SuspendLayout();
            this.linerPanel7.SuspendLayout();
            this.panel6.SuspendLayout();
            this.pnlGraph.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.AutoScroll = true;
            this.pnlMain.Controls.Add(this.linerPanel5);
            this.pnlMain.Controls.Add(this.pnlGraph);
            this.pnlMain.Controls.Add(this.linerPanel1);
            this.pnlMain.Size = new System.Drawing.Size(1200, 900);
            this.pnlMain.TabIndex = 1;
            // 
            // panel1
            // 
            this.panel1.AutoSize = true;
            this.panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.panel1.Controls.Add(this.pnlTrendType);
            this.panel1.Controls.Add(this.pnlEnabled);
            this.panel1.Controls.Add(this.panel3);
            this.panel1.Controls.Add(this.label2);
            this.panel1.Controls.Add(this.panel5);
            this.linerPanel1.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.panel1.Location = new System.Drawing.Point(250, 0);
            this.panel1.MaximumSize = new System.Drawing.Size(700, 0);
            this.panel1.MinimumSize = new System.Drawing.Size(700, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(700, 265);
            this.panel1.TabIndex = 0;
            this.linerPanel1.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            // 
            // pnlTrendType
            // 
            this.pnlTrendType.AutoSize = true;
            this.pnlTrendType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlTrendType.Controls.Add(this.panelEx1);
            this.pnlTrendType.Controls.Add(this.linerPanel2);
            this.pnlTrendType.Controls.Add(this.label1);
            this.pnlTrendType.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTrendType.Location = new System.Drawing.Point(0, 166);
            this.pnlTrendType.Name = "pnlTrendType";
            this.pnlTrendType.Size = new System.Drawing.Size(700, 96);
            this.pnlTrendType.TabIndex = 22;
            // 
            // panelEx1
            // 
            this.panelEx1.AutoScrollControlIntoView = true;
            this.panelEx1.BackColor = System.Drawing.Color.Transparent;
            this.panelEx1.BorderColor = System.Drawing.Color.Black;
            this.panelEx1.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx1.BorderWidth = 0;
            this.panelEx1.Curvature = 0;
            this.panelEx1.Cutting = 0;
            this.panelEx1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx1.FillColor = System.Drawing.Color.Transparent;
            this.panelEx1.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx1.FillColor2Position = 0.5F;
            this.panelEx1.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx1.Location = new System.Drawing.Point(0, 56);
            this.panelEx1.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx1.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx1.MouseWheelEnabled = true;
            this.panelEx1.Name = "panelEx1";
            this.panelEx1.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx1.SeparatorWidth = 1;
            this.panelEx1.ShowHSeparator = true;
            this.panelEx1.ShowVSeparator = false;
            this.panelEx1.Size = new System.Drawing.Size(700, 40);
            this.panelEx1.TabIndex = 18;
            this.panelEx1.UseCurvatureLeftBottom = true;
            this.panelEx1.UseCurvatureLeftTop = true;
            this.panelEx1.UseCurvatureRightBottom = true;
            this.panelEx1.UseCurvatureRightTop = true;
            this.panelEx1.UseCuttingLeftBottom = true;
            this.panelEx1.UseCuttingLeftTop = true;
            this.panelEx1.UseCuttingRightBottom = true;
            this.panelEx1.UseCuttingRightTop = true;
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.cboTrendType);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 16);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Size = new System.Drawing.Size(700, 40);
            this.linerPanel2.TabIndex = 17;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // cboTrendType
            // 
            this.cboTrendType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboTrendType.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.cboTrendType.FormattingEnabled = true;
            this.linerPanel2.SetHorizontalDock(this.cboTrendType, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.cboTrendType.Location = new System.Drawing.Point(0, 6);
            this.cboTrendType.Name = "cboTrendType";
            this.cboTrendType.Size = new System.Drawing.Size(700, 29);
            this.cboTrendType.TabIndex = 0;
            this.linerPanel2.SetVerticalDock(this.cboTrendType, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.cboTrendType.SelectedIndexChanged += new System.EventHandler(this.cboTrendType_SelectedIndexChanged);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Dock = System.Windows.Forms.DockStyle.Top;
            this.label1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label1.Location = new System.Drawing.Point(0, 0);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(124, 16);
            this.label1.TabIndex = 16;
            this.label1.Text = "||対象データ項目||";
            // 
            // pnlEnabled
            // 
            this.pnlEnabled.AutoSize = true;
            this.pnlEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlEnabled.Controls.Add(this.panelEx3);
            this.pnlEnabled.Controls.Add(this.linerPanel3);
            this.pnlEnabled.Controls.Add(this.label4);
            this.pnlEnabled.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlEnabled.Location = new System.Drawing.Point(0, 70);
            this.pnlEnabled.Name = "pnlEnabled";
            this.pnlEnabled.Size = new System.Drawing.Size(700, 96);
            this.pnlEnabled.TabIndex = 21;
            // 
            // panelEx3
            // 
            this.panelEx3.AutoScrollControlIntoView = true;
            this.panelEx3.BackColor = System.Drawing.Color.Transparent;
            this.panelEx3.BorderColor = System.Drawing.Color.Black;
            this.panelEx3.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx3.BorderWidth = 0;
            this.panelEx3.Curvature = 0;
            this.panelEx3.Cutting = 0;
            this.panelEx3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx3.FillColor = System.Drawing.Color.Transparent;
            this.panelEx3.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx3.FillColor2Position = 0.5F;
            this.panelEx3.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx3.Location = new System.Drawing.Point(0, 56);
            this.panelEx3.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx3.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx3.MouseWheelEnabled = true;
            this.panelEx3.Name = "panelEx3";
            this.panelEx3.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx3.SeparatorWidth = 1;
            this.panelEx3.ShowHSeparator = true;
            this.panelEx3.ShowVSeparator = false;
            this.panelEx3.Size = new System.Drawing.Size(700, 40);
            this.panelEx3.TabIndex = 18;
            this.panelEx3.UseCurvatureLeftBottom = true;
            this.panelEx3.UseCurvatureLeftTop = true;
            this.panelEx3.UseCurvatureRightBottom = true;
            this.panelEx3.UseCurvatureRightTop = true;
            this.panelEx3.UseCuttingLeftBottom = true;
            this.panelEx3.UseCuttingLeftTop = true;
            this.panelEx3.UseCuttingRightBottom = true;
            this.panelEx3.UseCuttingRightTop = true;
            // 
            // linerPanel3
            // 
            this.linerPanel3.Controls.Add(this.blnEnabled);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(0, 16);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Size = new System.Drawing.Size(700, 40);
            this.linerPanel3.TabIndex = 17;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // blnEnabled
            // 
            this.blnEnabled.FalseText = "||行わない||";
            this.blnEnabled.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.blnEnabled, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.blnEnabled.IsVertical = false;
            this.blnEnabled.Location = new System.Drawing.Point(0, 0);
            this.blnEnabled.Name = "blnEnabled";
            this.blnEnabled.ReversArrange = false;
            this.blnEnabled.Size = new System.Drawing.Size(700, 40);
            this.blnEnabled.Style = Ralvero.Common.UI.BoolBoxStyle.Default;
            this.blnEnabled.TabIndex = 19;
            this.blnEnabled.TrueText = "||行う||";
            this.blnEnabled.Value = true;
            this.linerPanel3.SetVerticalDock(this.blnEnabled, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            this.blnEnabled.ValueChanged += new System.EventHandler(this.ctl_CtlChange);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Dock = System.Windows.Forms.DockStyle.Top;
            this.label4.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label4.Location = new System.Drawing.Point(0, 0);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(99, 16);
            this.label4.TabIndex = 16;
            this.label4.Text = "||波形合わせ||";
            // 
            // panel3
            // 
            this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel3.Location = new System.Drawing.Point(0, 50);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(700, 20);
            this.panel3.TabIndex = 4;
            // 
            // label2
            // 
            this.label2.Dock = System.Windows.Forms.DockStyle.Top;
            this.label2.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label2.Location = new System.Drawing.Point(0, 20);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(700, 30);
            this.label2.TabIndex = 3;
            this.label2.Text = "||波形合わせの設定を行ってください。||";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel5
            // 
            this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel5.Location = new System.Drawing.Point(0, 0);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(700, 20);
            this.panel5.TabIndex = 9;
            // 
            // linerPanel1
            // 
            this.linerPanel1.AutoSize = true;
            this.linerPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel1.Controls.Add(this.panel1);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(0, 0);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(1200, 265);
            this.linerPanel1.TabIndex = 2;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel4.SetHorizontalDock(this.label3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label3.Location = new System.Drawing.Point(0, 7);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(119, 16);
            this.label3.TabIndex = 17;
            this.label3.Text = "||波形範囲選択||";
            this.linerPanel4.SetVerticalDock(this.label3, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // graph
            // 
            this.graph.CanLineSelect = false;
            this.graph.CanMultiSelect = false;
            this.graph.Dock = System.Windows.Forms.DockStyle.Fill;
            this.graph.HeaderText = "";
            this.graph.Location = new System.Drawing.Point(0, 0);
            this.graph.Margin = new System.Windows.Forms.Padding(21, 12, 21, 12);
            this.graph.Name = "graph";
            this.graph.SelectedItem = null;
            this.graph.Size = new System.Drawing.Size(1200, 350);
            this.graph.TabIndex = 18;
            this.graph.XAxisTypeAuto = true;
            this.graph.VBandDragged += new System.EventHandler(this.graph_VBandDragged);
            // 
            // linerPanel4
            // 
            this.linerPanel4.Controls.Add(this.legendView);
            this.linerPanel4.Controls.Add(this.lblDate);
            this.linerPanel4.Controls.Add(this.label3);
            this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel4.Header.FontSize = 0F;
            this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel4.Header.Text = "";
            this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel4.Header.Visible = false;
            this.linerPanel4.Header.Width = 150;
            this.linerPanel4.Location = new System.Drawing.Point(0, 0);
            this.linerPanel4.Name = "linerPanel4";
            this.linerPanel4.Size = new System.Drawing.Size(1200, 30);
            this.linerPanel4.TabIndex = 19;
            this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel4.UnderlineVisible = false;
            // 
            // legendView
            // 
            this.legendView.CanContainInvisibleSeries = false;
            this.legendView.CheckVisible = false;
            this.legendView.ColorTextEnabled = false;
            this.legendView.HighlightForeColor = System.Drawing.Color.Empty;
            this.linerPanel4.SetHorizontalDock(this.legendView, Ralvero.Common.UI.LinerPanelHorizontalDock.Middle);
            this.legendView.ItemAlignment = Ralvero.Common.UI.LegendItemAlignment.LeftTopToRightBottom;
            this.legendView.ItemHeight = 30;
            this.legendView.ItemSeparatorSize = 4;
            this.legendView.ItemWidth = 100;
            this.legendView.Location = new System.Drawing.Point(869, 0);
            this.legendView.Margin = new System.Windows.Forms.Padding(0);
            this.legendView.MarkWidth = 20;
            this.legendView.MinimumSize = new System.Drawing.Size(1, 1);
            this.legendView.Name = "legendView";
            this.legendView.Size = new System.Drawing.Size(300, 30);
            this.legendView.TabIndex = 19;
            this.linerPanel4.SetVerticalDock(this.legendView, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            this.legendView.WordWrap = false;
            // 
            // lblDate
            // 
            this.lblDate.AutoSize = true;
            this.lblDate.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblDate.MinimumSize = new System.Drawing.Size(1, 1);
            this.linerPanel4.SetHorizontalDock(this.lblDate, Ralvero.Common.UI.LinerPanelHorizontalDock.Middle);
            this.lblDate.Location = new System.Drawing.Point(1169, 7);
            this.lblDate.Name = "lblDate";
            this.lblDate.Size = new System.Drawing.Size(31, 16);
            this.lblDate.TabIndex = 18;
            this.lblDate.Text = "***";
            this.linerPanel4.SetVerticalDock(this.lblDate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // panelEx2
            // 
            this.panelEx2.AutoScrollControlIntoView = true;
            this.panelEx2.BackColor = System.Drawing.Color.Transparent;
            this.panelEx2.BorderColor = System.Drawing.Color.Black;
            this.panelEx2.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx2.BorderWidth = 0;
            this.panelEx2.Curvature = 0;
            this.panelEx2.Cutting = 0;
            this.panelEx2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx2.FillColor = System.Drawing.Color.Transparent;
            this.panelEx2.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx2.FillColor2Position = 0.5F;
            this.panelEx2.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx2.Location = new System.Drawing.Point(0, 380);
            this.panelEx2.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx2.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx2.MouseWheelEnabled = true;
            this.panelEx2.Name = "panelEx2";
            this.panelEx2.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx2.SeparatorWidth = 1;
            this.panelEx2.ShowHSeparator = true;
            this.panelEx2.ShowVSeparator = false;
            this.panelEx2.Size = new System.Drawing.Size(1200, 40);
            this.panelEx2.TabIndex = 20;
            this.panelEx2.UseCurvatureLeftBottom = true;
            this.panelEx2.UseCurvatureLeftTop = true;
            this.panelEx2.UseCurvatureRightBottom = true;
            this.panelEx2.UseCurvatureRightTop = true;
            this.panelEx2.UseCuttingLeftBottom = true;
            this.panelEx2.UseCuttingLeftTop = true;
            this.panelEx2.UseCuttingRightBottom = true;
            this.panelEx2.UseCuttingRightTop = true;
            // 
            // linerPanel5
            // 
            this.linerPanel5.AutoSize = true;
            this.linerPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel5.Controls.Add(this.panel4);
            this.linerPanel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel5.Header.FontSize = 0F;
            this.linerPanel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel5.Header.Text = "";
            this.linerPanel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel5.Header.Visible = false;
            this.linerPanel5.Header.Width = 150;
            this.linerPanel5.Location = new System.Drawing.Point(0, 685);
            this.linerPanel5.Name = "linerPanel5";
            this.linerPanel5.Size = new System.Drawing.Size(1200, 99);
            this.linerPanel5.TabIndex = 21;
            this.linerPanel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel5.UnderlineVisible = false;
            // 
            // panel4
            // 
            this.panel4.AutoSize = true;
            this.panel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.panel4.Controls.Add(this.pnlMatchThreshold);
            this.linerPanel5.SetHorizontalDock(this.panel4, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.panel4.Location = new System.Drawing.Point(250, 0);
            this.panel4.MaximumSize = new System.Drawing.Size(700, 0);
            this.panel4.MinimumSize = new System.Drawing.Size(700, 0);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(700, 99);
            this.panel4.TabIndex = 0;
            this.linerPanel5.SetVerticalDock(this.panel4, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            // 
            // pnlMatchThreshold
            // 
            this.pnlMatchThreshold.AutoSize = true;
            this.pnlMatchThreshold.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlMatchThreshold.Controls.Add(this.panelEx5);
            this.pnlMatchThreshold.Controls.Add(this.linerPanel7);
            this.pnlMatchThreshold.Controls.Add(this.label7);
            this.pnlMatchThreshold.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlMatchThreshold.Location = new System.Drawing.Point(0, 0);
            this.pnlMatchThreshold.Name = "pnlMatchThreshold";
            this.pnlMatchThreshold.Size = new System.Drawing.Size(700, 96);
            this.pnlMatchThreshold.TabIndex = 21;
            // 
            // panelEx5
            // 
            this.panelEx5.AutoScrollControlIntoView = true;
            this.panelEx5.BackColor = System.Drawing.Color.Transparent;
            this.panelEx5.BorderColor = System.Drawing.Color.Black;
            this.panelEx5.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx5.BorderWidth = 0;
            this.panelEx5.Curvature = 0;
            this.panelEx5.Cutting = 0;
            this.panelEx5.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx5.FillColor = System.Drawing.Color.Transparent;
            this.panelEx5.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx5.FillColor2Position = 0.5F;
            this.panelEx5.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx5.Location = new System.Drawing.Point(0, 56);
            this.panelEx5.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx5.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx5.MouseWheelEnabled = true;
            this.panelEx5.Name = "panelEx5";
            this.panelEx5.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx5.SeparatorWidth = 1;
            this.panelEx5.ShowHSeparator = true;
            this.panelEx5.ShowVSeparator = false;
            this.panelEx5.Size = new System.Drawing.Size(700, 40);
            this.panelEx5.TabIndex = 18;
            this.panelEx5.UseCurvatureLeftBottom = true;
            this.panelEx5.UseCurvatureLeftTop = true;
            this.panelEx5.UseCurvatureRightBottom = true;
            this.panelEx5.UseCurvatureRightTop = true;
            this.panelEx5.UseCuttingLeftBottom = true;
            this.panelEx5.UseCuttingLeftTop = true;
            this.panelEx5.UseCuttingRightBottom = true;
            this.panelEx5.UseCuttingRightTop = true;
            // 
            // linerPanel7
            // 
            this.linerPanel7.Controls.Add(this.btnMatchThresholdCalc);
            this.linerPanel7.Controls.Add(this.numMatchThreshold);
            this.linerPanel7.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel7.Header.FontSize = 0F;
            this.linerPanel7.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel7.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel7.Header.Text = "";
            this.linerPanel7.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel7.Header.Visible = false;
            this.linerPanel7.Header.Width = 150;
            this.linerPanel7.Location = new System.Drawing.Point(0, 16);
            this.linerPanel7.Name = "linerPanel7";
            this.linerPanel7.Size = new System.Drawing.Size(700, 40);
            this.linerPanel7.TabIndex = 17;
            this.linerPanel7.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel7.UnderlineVisible = false;
            // 
            // btnMatchThresholdCalc
            // 
            this.btnMatchThresholdCalc.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnMatchThresholdCalc.BackgroundImage")));
            this.btnMatchThresholdCalc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnMatchThresholdCalc.BackgroundSize = 0;
            this.btnMatchThresholdCalc.DisabledImage = null;
            this.btnMatchThresholdCalc.EnabledImage = null;
            this.btnMatchThresholdCalc.FillColor = System.Drawing.Color.Transparent;
            this.btnMatchThresholdCalc.FillColor2 = System.Drawing.Color.Transparent;
            this.btnMatchThresholdCalc.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel7.SetHorizontalDock(this.btnMatchThresholdCalc, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnMatchThresholdCalc.Location = new System.Drawing.Point(200, 0);
            this.btnMatchThresholdCalc.Name = "btnMatchThresholdCalc";
            this.btnMatchThresholdCalc.Size = new System.Drawing.Size(150, 40);
            this.btnMatchThresholdCalc.Style = Ralvero.Common.UI.ButtonStyle.Default;
            this.btnMatchThresholdCalc.TabIndex = 9;
            this.btnMatchThresholdCalc.Text = "||自動計算||";
            this.btnMatchThresholdCalc.UseVisualStyleBackColor = true;
            this.linerPanel7.SetVerticalDock(this.btnMatchThresholdCalc, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            this.btnMatchThresholdCalc.Click += new System.EventHandler(this.btnMatchThresholdCalc_Click);
            // 
            // numMatchThreshold
            // 
            this.numMatchThreshold.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel7.SetHorizontalDock(this.numMatchThreshold, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numMatchThreshold.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.numMatchThreshold.Location = new System.Drawing.Point(0, 6);
            this.numMatchThreshold.Name = "numMatchThreshold";
            this.numMatchThreshold.Size = new System.Drawing.Size(200, 28);
            this.numMatchThreshold.TabIndex = 2;
            this.numMatchThreshold.Text = "0";
            this.numMatchThreshold.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.linerPanel7.SetVerticalDock(this.numMatchThreshold, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.numMatchThreshold.Validated += new System.EventHandler(this.ctl_CtlChange);
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Dock = System.Windows.Forms.DockStyle.Top;
            this.label7.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label7.Location = new System.Drawing.Point(0, 0);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(194, 16);
            this.label7.TabIndex = 16;
            this.label7.Text = "||トリガー波形の類似度閾値||";
            // 
            // panel6
            // 
            this.panel6.Controls.Add(this.graph);
            this.panel6.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel6.Location = new System.Drawing.Point(0, 30);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(1200, 350);
            this.panel6.TabIndex = 22;
            // 
            // pnlGraph
            // 
            this.pnlGraph.AutoSize = true;
            this.pnlGraph.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlGraph.Controls.Add(this.panelEx2);
            this.pnlGraph.Controls.Add(this.panel6);
            this.pnlGraph.Controls.Add(this.linerPanel4);
            this.pnlGraph.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlGraph.Location = new System.Drawing.Point(0, 265);
            this.pnlGraph.Name = "pnlGraph";
            this.pnlGraph.Size = new System.Drawing.Size(1200, 420);
            this.pnlGraph.TabIndex = 19;
            // 
            // WaveMatchingPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "WaveMatchingPage";
            this.Size = new System.Drawing.Size(1300, 900);
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.pnlTrendType.ResumeLayout(false);
            this.pnlTrendType.PerformLayout();
            this.linerPanel2.ResumeLayout(false);
            this.pnlEnabled.ResumeLayout(false);
            this.pnlEnabled.PerformLayout();
            this.linerPanel3.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel1.PerformLayout();
            this.linerPanel4.ResumeLayout(false);
            this.linerPanel4.PerformLayout();
            this.linerPanel5.ResumeLayout(false);
            this.linerPanel5.PerformLayout();
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            this.pnlMatchThreshold.ResumeLayout(false);
            this.pnlMatchThreshold.PerformLayout();
            this.linerPanel7.ResumeLayout(false);
            this.linerPanel7.PerformLayout();
            this.panel6.ResumeLayout(false);
            this.pnlGraph.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Panel panel5;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private System.Windows.Forms.Panel pnlEnabled;
        private Ralvero.Common.UI.PanelEx panelEx3;
        private Ralvero.Common.UI.LinerPanel linerPanel3;
        private Ralvero.Common.UI.BoolBox blnEnabled;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Panel pnlTrendType;
        private Ralvero.Common.UI.PanelEx panelEx1;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.ComboBox cboTrendType;
        private System.Windows.Forms.Label label3;
        private TrendGraph graph;
        private Ralvero.Common.UI.LinerPanel linerPanel4;
        private Ralvero.Common.UI.LegendView legendView;
        private System.Windows.Forms.Label lblDate;
        private Ralvero.Common.UI.PanelEx panelEx2;
        private Ralvero.Common.UI.LinerPanel linerPanel5;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel pnlMatchThreshold;
        private Ralvero.Common.UI.PanelEx panelEx5;
        private Ralvero.Common.UI.LinerPanel linerPanel7;
        private System.Windows.Forms.Label label7;
        private Common.UI.NumericBox numMatchThreshold;
        private KMLib.Controls.KmButton btnMatchThresholdCalc;
        private System.Windows.Forms.Panel panel6;
        private System.Windows.Forms.Panel pnlGraph;
    }
}
