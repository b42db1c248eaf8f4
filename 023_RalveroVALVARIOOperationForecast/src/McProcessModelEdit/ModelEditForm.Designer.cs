namespace Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit
{
    partial class ModelEditForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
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
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.mcSelectCtrl = new Ralvero.VALVARIO.KMV.Controls.CheckableMcSelectCtrl();
            this.btnModelSelect = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.lblProcess = new System.Windows.Forms.Label();
            this.btnRefresh = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.btnDebugModelOut = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.pnlModelInfo = new System.Windows.Forms.TableLayoutPanel();
            this.lblMcName_pre = new System.Windows.Forms.Label();
            this.lblMcName = new System.Windows.Forms.Label();
            this.lblPartsNum_pre = new System.Windows.Forms.Label();
            this.lblPartsNum = new System.Windows.Forms.Label();
            this.lblProcessName_pre = new System.Windows.Forms.Label();
            this.lblProcessName = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.lblMainPrg = new System.Windows.Forms.Label();
            this.lblProcessDuration_pre = new System.Windows.Forms.Label();
            this.lblProcessDuration = new System.Windows.Forms.Label();
            this.lblModelDate = new System.Windows.Forms.Label();
            this.lblNextProcessingTime = new System.Windows.Forms.Label();
            this.lblProcessColor = new System.Windows.Forms.Label();
            this.lblPauseColor = new System.Windows.Forms.Label();
            this.checkablePanel1 = new Ralvero.VALVARIO.KMV.Controls.CheckablePanel();
            this.pnlManual = new System.Windows.Forms.Panel();
            this.lblNoManual = new System.Windows.Forms.Label();
            this.pnlManualFileName = new System.Windows.Forms.Panel();
            this.lblManual = new System.Windows.Forms.LinkLabel();
            this.btnDeleteManual = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btmAddManual = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.label3 = new System.Windows.Forms.Label();
            this.pnlGraph = new System.Windows.Forms.Panel();
            this.modelGraph = new Ralvero.Common.UI.TChartEx();
            this.pnlGraphZoom = new System.Windows.Forms.Panel();
            this.btnGraphZoomIn = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnGraphZoomOut = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.pnlFrame = new System.Windows.Forms.Panel();
            this.lblFrameInfo = new System.Windows.Forms.Label();
            this.lblFrameDuration_pre = new System.Windows.Forms.Label();
            this.numFrameDuration = new Ralvero.Common.UI.NumericBox();
            this.btnUpdateModel = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.pnlPause = new System.Windows.Forms.Panel();
            this.pnlPauseHistory = new System.Windows.Forms.Panel();
            this.pauseDgv = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.clmStartDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmPauseTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmWorkerLinkWorkingTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lblPauseHistory = new System.Windows.Forms.Label();
            this.pnlPauseHistogram = new System.Windows.Forms.Panel();
            this.histogram = new Ralvero.Common.UI.TChartEx();
            this.lblPauseHistogram = new System.Windows.Forms.Label();
            this.pnlModelInfo.SuspendLayout();
            this.checkablePanel1.SuspendLayout();
            this.pnlManual.SuspendLayout();
            this.pnlManualFileName.SuspendLayout();
            this.pnlGraph.SuspendLayout();
            this.pnlGraphZoom.SuspendLayout();
            this.pnlFrame.SuspendLayout();
            this.pnlPause.SuspendLayout();
            this.pnlPauseHistory.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pauseDgv)).BeginInit();
            this.pnlPauseHistogram.SuspendLayout();
            this.SuspendLayout();
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            this.editor.AfterUpdate += new System.EventHandler(this.editor_AfterUpdate);
            // 
            // pnlTool
            // 
            this.pnlTool.Controls.Add(this.lblProcess);
            this.pnlTool.Controls.Add(this.btnDebugModelOut);
            this.pnlTool.Controls.Add(this.btnRefresh);
            this.pnlTool.Controls.Add(this.btnModelSelect);
            this.pnlTool.Controls.Add(this.mcSelectCtrl);
            this.pnlTool.Height = 64;
            // 
            // mcSelectCtrl
            // 
            this.mcSelectCtrl.CanMultiSelect = false;
            this.mcSelectCtrl.Dock = System.Windows.Forms.DockStyle.Left;
            this.mcSelectCtrl.Name = "mcSelectCtrl";
            this.mcSelectCtrl.TitleCheckBoxVisible = false;
            this.mcSelectCtrl.Width = 320;
            this.mcSelectCtrl.CtlChange += new System.EventHandler<Ralvero.Common.UI.ConfigCtlChangeEventArgs>(this.ctrl_Change);
            // 
            // btnModelSelect
            // 
            this.btnModelSelect.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnModelSelect.Name = "btnModelSelect";
            this.btnModelSelect.Width = 130;
            this.btnModelSelect.Click += new System.EventHandler(this.btnModelSelect_Click);
            // 
            // btnRefresh
            // 
            this.btnRefresh.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnRefresh.Image = global::Ralvero.VALVARIO.OperationForecastPlugin.Properties.Resources.Refresh24;
            this.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnRefresh.Name = "btnRefresh";
            this.btnRefresh.Width = 110;
            this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
            // 
            // btnDebugModelOut
            // 
            this.btnDebugModelOut.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnDebugModelOut.Name = "btnDebugModelOut";
            this.btnDebugModelOut.Text = "Debug";
            this.btnDebugModelOut.Visible = false;
            this.btnDebugModelOut.Width = 80;
            // 
            // lblProcess
            // 
            this.lblProcess.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblProcess.Name = "lblProcess";
            this.lblProcess.Padding = new System.Windows.Forms.Padding(8, 0, 0, 0);
            this.lblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlModelInfo
            // 
            this.pnlModelInfo.AutoSize = true;
            this.pnlModelInfo.ColumnCount = 4;
            this.pnlModelInfo.Controls.Add(this.lblMcName_pre, 0, 0);
            this.pnlModelInfo.Controls.Add(this.lblMcName, 1, 0);
            this.pnlModelInfo.Controls.Add(this.lblPartsNum_pre, 2, 0);
            this.pnlModelInfo.Controls.Add(this.lblPartsNum, 3, 0);
            this.pnlModelInfo.Controls.Add(this.lblProcessName_pre, 0, 1);
            this.pnlModelInfo.Controls.Add(this.lblProcessName, 1, 1);
            this.pnlModelInfo.Controls.Add(this.label1, 2, 1);
            this.pnlModelInfo.Controls.Add(this.lblMainPrg, 3, 1);
            this.pnlModelInfo.Controls.Add(this.lblProcessDuration_pre, 0, 2);
            this.pnlModelInfo.Controls.Add(this.lblProcessDuration, 1, 2);
            this.pnlModelInfo.Controls.Add(this.lblModelDate, 2, 2);
            this.pnlModelInfo.Controls.Add(this.lblNextProcessingTime, 3, 2);
            this.pnlModelInfo.Controls.Add(this.lblProcessColor, 0, 3);
            this.pnlModelInfo.Controls.Add(this.lblPauseColor, 1, 3);
            this.pnlModelInfo.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlModelInfo.Name = "pnlModelInfo";
            this.pnlModelInfo.RowCount = 4;
            // 
            // labels of the model
            // 
            this.lblMcName_pre.AutoSize = true;
            this.lblMcName_pre.Name = "lblMcName_pre";
            this.lblMcName.AutoSize = true;
            this.lblMcName.Name = "lblMcName";
            this.lblPartsNum_pre.AutoSize = true;
            this.lblPartsNum_pre.Name = "lblPartsNum_pre";
            this.lblPartsNum.AutoSize = true;
            this.lblPartsNum.Name = "lblPartsNum";
            this.lblProcessName_pre.AutoSize = true;
            this.lblProcessName_pre.Name = "lblProcessName_pre";
            this.lblProcessName.AutoSize = true;
            this.lblProcessName.Name = "lblProcessName";
            this.label1.AutoSize = true;
            this.label1.Name = "label1";
            this.lblMainPrg.AutoSize = true;
            this.lblMainPrg.Name = "lblMainPrg";
            this.lblProcessDuration_pre.AutoSize = true;
            this.lblProcessDuration_pre.Name = "lblProcessDuration_pre";
            this.lblProcessDuration.AutoSize = true;
            this.lblProcessDuration.Name = "lblProcessDuration";
            this.lblModelDate.AutoSize = true;
            this.lblModelDate.Name = "lblModelDate";
            this.lblNextProcessingTime.AutoSize = true;
            this.lblNextProcessingTime.Name = "lblNextProcessingTime";
            this.lblProcessColor.AutoSize = true;
            this.lblProcessColor.BackColor = System.Drawing.Color.FromArgb(0, 176, 80);
            this.lblProcessColor.ForeColor = System.Drawing.Color.White;
            this.lblProcessColor.Name = "lblProcessColor";
            this.lblProcessColor.Padding = new System.Windows.Forms.Padding(4, 2, 4, 2);
            this.lblPauseColor.AutoSize = true;
            this.lblPauseColor.BackColor = System.Drawing.Color.FromArgb(255, 192, 0);
            this.lblPauseColor.Name = "lblPauseColor";
            this.lblPauseColor.Padding = new System.Windows.Forms.Padding(4, 2, 4, 2);
            // 
            // checkablePanel1
            // 
            this.checkablePanel1.Controls.Add(this.pnlManual);
            this.checkablePanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.checkablePanel1.Height = 72;
            this.checkablePanel1.Name = "checkablePanel1";
            this.checkablePanel1.TitleCheckBoxVisible = false;
            // 
            // pnlManual
            // 
            this.pnlManual.Controls.Add(this.pnlManualFileName);
            this.pnlManual.Controls.Add(this.lblNoManual);
            this.pnlManual.Controls.Add(this.btmAddManual);
            this.pnlManual.Controls.Add(this.label3);
            this.pnlManual.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlManual.Name = "pnlManual";
            // 
            // label3
            // 
            this.label3.Dock = System.Windows.Forms.DockStyle.Left;
            this.label3.Name = "label3";
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label3.Width = 120;
            // 
            // lblNoManual
            // 
            this.lblNoManual.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblNoManual.Name = "lblNoManual";
            this.lblNoManual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlManualFileName
            // 
            this.pnlManualFileName.Controls.Add(this.lblManual);
            this.pnlManualFileName.Controls.Add(this.btnDeleteManual);
            this.pnlManualFileName.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlManualFileName.Name = "pnlManualFileName";
            // 
            // lblManual
            // 
            this.lblManual.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblManual.Name = "lblManual";
            this.lblManual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblManual.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblManual_LinkClicked);
            // 
            // btnDeleteManual
            // 
            this.btnDeleteManual.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnDeleteManual.Name = "btnDeleteManual";
            this.btnDeleteManual.Text = "×";
            this.btnDeleteManual.Width = 40;
            this.btnDeleteManual.Click += new System.EventHandler(this.btnDeleteManual_Click);
            // 
            // btmAddManual
            // 
            this.btmAddManual.Dock = System.Windows.Forms.DockStyle.Right;
            this.btmAddManual.Image = global::Ralvero.VALVARIO.OperationForecastPlugin.Properties.Resources.OperationManualImg32;
            this.btmAddManual.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btmAddManual.Name = "btmAddManual";
            this.btmAddManual.Width = 140;
            this.btmAddManual.Click += new System.EventHandler(this.btmAddManual_Click);
            // 
            // pnlGraph
            // 
            this.pnlGraph.Controls.Add(this.modelGraph);
            this.pnlGraph.Controls.Add(this.pnlGraphZoom);
            this.pnlGraph.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlGraph.Height = 180;
            this.pnlGraph.Name = "pnlGraph";
            // 
            // modelGraph
            // 
            this.modelGraph.Dock = System.Windows.Forms.DockStyle.Fill;
            this.modelGraph.Name = "modelGraph";
            this.modelGraph.MouseClick += new System.Windows.Forms.MouseEventHandler(this.modelGraph_MouseClick);
            // 
            // pnlGraphZoom
            // 
            this.pnlGraphZoom.Controls.Add(this.btnGraphZoomOut);
            this.pnlGraphZoom.Controls.Add(this.btnGraphZoomIn);
            this.pnlGraphZoom.Dock = System.Windows.Forms.DockStyle.Right;
            this.pnlGraphZoom.Name = "pnlGraphZoom";
            this.pnlGraphZoom.Width = 48;
            // 
            // btnGraphZoomIn
            // 
            this.btnGraphZoomIn.Dock = System.Windows.Forms.DockStyle.Top;
            this.btnGraphZoomIn.Height = 40;
            this.btnGraphZoomIn.Name = "btnGraphZoomIn";
            this.btnGraphZoomIn.Text = "+";
            this.btnGraphZoomIn.Click += new System.EventHandler(this.btnGraphZoomIn_Click);
            // 
            // btnGraphZoomOut
            // 
            this.btnGraphZoomOut.Dock = System.Windows.Forms.DockStyle.Top;
            this.btnGraphZoomOut.Height = 40;
            this.btnGraphZoomOut.Name = "btnGraphZoomOut";
            this.btnGraphZoomOut.Text = "-";
            this.btnGraphZoomOut.Click += new System.EventHandler(this.btnGraphZoomOut_Click);
            // 
            // pnlFrame
            // 
            this.pnlFrame.Controls.Add(this.lblFrameInfo);
            this.pnlFrame.Controls.Add(this.btnUpdateModel);
            this.pnlFrame.Controls.Add(this.numFrameDuration);
            this.pnlFrame.Controls.Add(this.lblFrameDuration_pre);
            this.pnlFrame.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlFrame.Height = 36;
            this.pnlFrame.Name = "pnlFrame";
            this.pnlFrame.Visible = false;
            // 
            // lblFrameDuration_pre
            // 
            this.lblFrameDuration_pre.Dock = System.Windows.Forms.DockStyle.Left;
            this.lblFrameDuration_pre.Name = "lblFrameDuration_pre";
            this.lblFrameDuration_pre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblFrameDuration_pre.Width = 120;
            // 
            // numFrameDuration
            // 
            this.numFrameDuration.Dock = System.Windows.Forms.DockStyle.Left;
            this.numFrameDuration.Name = "numFrameDuration";
            this.numFrameDuration.Width = 100;
            // 
            // btnUpdateModel
            // 
            this.btnUpdateModel.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnUpdateModel.Name = "btnUpdateModel";
            this.btnUpdateModel.Width = 120;
            this.btnUpdateModel.Click += new System.EventHandler(this.btnUpdateModel_Click);
            // 
            // lblFrameInfo
            // 
            this.lblFrameInfo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblFrameInfo.Name = "lblFrameInfo";
            this.lblFrameInfo.Padding = new System.Windows.Forms.Padding(8, 0, 0, 0);
            this.lblFrameInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlPause
            // 
            this.pnlPause.Controls.Add(this.pnlPauseHistogram);
            this.pnlPause.Controls.Add(this.pnlPauseHistory);
            this.pnlPause.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlPause.Name = "pnlPause";
            // 
            // pnlPauseHistory
            // 
            this.pnlPauseHistory.Controls.Add(this.pauseDgv);
            this.pnlPauseHistory.Controls.Add(this.lblPauseHistory);
            this.pnlPauseHistory.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlPauseHistory.Name = "pnlPauseHistory";
            this.pnlPauseHistory.Width = 420;
            // 
            // lblPauseHistory
            // 
            this.lblPauseHistory.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblPauseHistory.Height = 24;
            this.lblPauseHistory.Name = "lblPauseHistory";
            // 
            // pauseDgv
            // 
            this.pauseDgv.AllowUserToAddRows = false;
            this.pauseDgv.AllowUserToDeleteRows = false;
            this.pauseDgv.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmStartDate,
            this.clmPauseTime,
            this.clmWorkerLinkWorkingTime});
            this.pauseDgv.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pauseDgv.Name = "pauseDgv";
            this.pauseDgv.ReadOnly = true;
            this.pauseDgv.RowHeadersVisible = false;
            this.pauseDgv.VirtualMode = false;
            // 
            // clmStartDate
            // 
            this.clmStartDate.Name = "clmStartDate";
            this.clmStartDate.Width = 160;
            // 
            // clmPauseTime
            // 
            this.clmPauseTime.Name = "clmPauseTime";
            this.clmPauseTime.Width = 110;
            // 
            // clmWorkerLinkWorkingTime
            // 
            this.clmWorkerLinkWorkingTime.Name = "clmWorkerLinkWorkingTime";
            this.clmWorkerLinkWorkingTime.Width = 130;
            // 
            // pnlPauseHistogram
            // 
            this.pnlPauseHistogram.Controls.Add(this.histogram);
            this.pnlPauseHistogram.Controls.Add(this.lblPauseHistogram);
            this.pnlPauseHistogram.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlPauseHistogram.Name = "pnlPauseHistogram";
            // 
            // lblPauseHistogram
            // 
            this.lblPauseHistogram.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblPauseHistogram.Height = 24;
            this.lblPauseHistogram.Name = "lblPauseHistogram";
            // 
            // histogram
            // 
            this.histogram.Dock = System.Windows.Forms.DockStyle.Fill;
            this.histogram.Name = "histogram";
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.pnlPause);
            this.pnlMain.Controls.Add(this.pnlFrame);
            this.pnlMain.Controls.Add(this.pnlGraph);
            this.pnlMain.Controls.Add(this.checkablePanel1);
            this.pnlMain.Controls.Add(this.pnlModelInfo);
            // 
            // ModelEditForm
            // 
            this.ClientSize = new System.Drawing.Size(1200, 800);
            this.ConfigPanelVisible = false;
            this.Name = "ModelEditForm";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form_FormClosed);
            this.Load += new System.EventHandler(this.Form_Load);
            this.Shown += new System.EventHandler(this.Form_Shown);
            this.SizeChanged += new System.EventHandler(this.Form_SizeChanged);
            this.pnlModelInfo.ResumeLayout(false);
            this.pnlModelInfo.PerformLayout();
            this.checkablePanel1.ResumeLayout(false);
            this.pnlManual.ResumeLayout(false);
            this.pnlManualFileName.ResumeLayout(false);
            this.pnlGraph.ResumeLayout(false);
            this.pnlGraphZoom.ResumeLayout(false);
            this.pnlFrame.ResumeLayout(false);
            this.pnlPause.ResumeLayout(false);
            this.pnlPauseHistory.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pauseDgv)).EndInit();
            this.pnlPauseHistogram.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private Ralvero.Common.UI.Editor editor;
        private Ralvero.VALVARIO.KMV.Controls.CheckableMcSelectCtrl mcSelectCtrl;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnModelSelect;
        private System.Windows.Forms.Label lblProcess;
        private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnRefresh;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnDebugModelOut;
        private System.Windows.Forms.TableLayoutPanel pnlModelInfo;
        private System.Windows.Forms.Label lblMcName_pre;
        private System.Windows.Forms.Label lblMcName;
        private System.Windows.Forms.Label lblPartsNum_pre;
        private System.Windows.Forms.Label lblPartsNum;
        private System.Windows.Forms.Label lblProcessName_pre;
        private System.Windows.Forms.Label lblProcessName;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblMainPrg;
        private System.Windows.Forms.Label lblProcessDuration_pre;
        private System.Windows.Forms.Label lblProcessDuration;
        private System.Windows.Forms.Label lblModelDate;
        private System.Windows.Forms.Label lblNextProcessingTime;
        private System.Windows.Forms.Label lblProcessColor;
        private System.Windows.Forms.Label lblPauseColor;
        private Ralvero.VALVARIO.KMV.Controls.CheckablePanel checkablePanel1;
        private System.Windows.Forms.Panel pnlManual;
        private System.Windows.Forms.Label lblNoManual;
        private System.Windows.Forms.Panel pnlManualFileName;
        private System.Windows.Forms.LinkLabel lblManual;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnDeleteManual;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btmAddManual;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Panel pnlGraph;
        private Ralvero.Common.UI.TChartEx modelGraph;
        private System.Windows.Forms.Panel pnlGraphZoom;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnGraphZoomIn;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnGraphZoomOut;
        private System.Windows.Forms.Panel pnlFrame;
        private System.Windows.Forms.Label lblFrameInfo;
        private System.Windows.Forms.Label lblFrameDuration_pre;
        private Ralvero.Common.UI.NumericBox numFrameDuration;
        private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnUpdateModel;
        private System.Windows.Forms.Panel pnlPause;
        private System.Windows.Forms.Panel pnlPauseHistory;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView pauseDgv;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmStartDate;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmPauseTime;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmWorkerLinkWorkingTime;
        private System.Windows.Forms.Label lblPauseHistory;
        private System.Windows.Forms.Panel pnlPauseHistogram;
        private Ralvero.Common.UI.TChartEx histogram;
        private System.Windows.Forms.Label lblPauseHistogram;
    }
}
