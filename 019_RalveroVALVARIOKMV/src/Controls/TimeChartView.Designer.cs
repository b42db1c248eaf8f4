namespace Ralvero.VALVARIO.KMV.Controls
{
    partial class TimeChartView
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Panel pnlTop;
        private System.Windows.Forms.Label lblPrgNo;
        private System.Windows.Forms.ComboBox cboPrgNo;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnBandEdit;
        private Ralvero.Common.UI.TChartEx graph;
        private Ralvero.Common.UI.TChartEx subGraph;
        private System.Windows.Forms.FlowLayoutPanel pnlPieChartScroll;
        private System.Windows.Forms.ContextMenuStrip cmsOutput;
        private System.Windows.Forms.ToolStripMenuItem tsmTimeChart;
        private System.Windows.Forms.ToolStripMenuItem tsmOutputImage;
        private System.Windows.Forms.ToolStripMenuItem tsmOutputCutResult;
        private System.Windows.Forms.ToolStripMenuItem tsmOutputSensorDataExcel;

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlTop = new System.Windows.Forms.Panel();
            this.lblPrgNo = new System.Windows.Forms.Label();
            this.cboPrgNo = new System.Windows.Forms.ComboBox();
            this.btnBandEdit = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.graph = new Ralvero.Common.UI.TChartEx();
            this.subGraph = new Ralvero.Common.UI.TChartEx();
            this.pnlPieChartScroll = new System.Windows.Forms.FlowLayoutPanel();
            this.cmsOutput = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmTimeChart = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmOutputImage = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmOutputCutResult = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmOutputSensorDataExcel = new System.Windows.Forms.ToolStripMenuItem();
            this.pnlTop.SuspendLayout();
            this.cmsOutput.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlTop
            // 
            this.pnlTop.Controls.Add(this.btnBandEdit);
            this.pnlTop.Controls.Add(this.cboPrgNo);
            this.pnlTop.Controls.Add(this.lblPrgNo);
            this.pnlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTop.Name = "pnlTop";
            this.pnlTop.Padding = new System.Windows.Forms.Padding(2);
            this.pnlTop.Size = new System.Drawing.Size(954, 34);
            // 
            // lblPrgNo
            // 
            this.lblPrgNo.Dock = System.Windows.Forms.DockStyle.Left;
            this.lblPrgNo.Name = "lblPrgNo";
            this.lblPrgNo.Size = new System.Drawing.Size(90, 30);
            this.lblPrgNo.Text = "||工程||";
            this.lblPrgNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cboPrgNo
            // 
            this.cboPrgNo.Dock = System.Windows.Forms.DockStyle.Left;
            this.cboPrgNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboPrgNo.Name = "cboPrgNo";
            this.cboPrgNo.Size = new System.Drawing.Size(240, 28);
            this.cboPrgNo.SelectedIndexChanged += new System.EventHandler(this.cboPrgNo_SelectedIndexChanged);
            // 
            // btnBandEdit
            // 
            this.btnBandEdit.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnBandEdit.Name = "btnBandEdit";
            this.btnBandEdit.Size = new System.Drawing.Size(140, 30);
            this.btnBandEdit.Text = "||時間帯の設定||";
            this.btnBandEdit.Click += new System.EventHandler(this.btnBandEdit_Click);
            // 
            // graph
            // 
            this.graph.Dock = System.Windows.Forms.DockStyle.Fill;
            this.graph.Name = "graph";
            this.graph.ClickSeries += new Steema.TeeChart.SeriesEventHandler(this.graph_ClickSeries);
            // 
            // subGraph
            // 
            this.subGraph.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.subGraph.Name = "subGraph";
            this.subGraph.Size = new System.Drawing.Size(954, 170);
            this.subGraph.Visible = false;
            this.subGraph.GetAxisLabel += new Steema.TeeChart.GetAxisLabelEventHandler(this.subGraph_GetAxisLabel);
            this.subGraph.MouseClick += new System.Windows.Forms.MouseEventHandler(this.subGraph_MouseClick);
            // 
            // pnlPieChartScroll
            // 
            this.pnlPieChartScroll.AutoScroll = true;
            this.pnlPieChartScroll.Dock = System.Windows.Forms.DockStyle.Right;
            this.pnlPieChartScroll.FlowDirection = System.Windows.Forms.FlowDirection.TopDown;
            this.pnlPieChartScroll.Name = "pnlPieChartScroll";
            this.pnlPieChartScroll.Size = new System.Drawing.Size(230, 628);
            this.pnlPieChartScroll.WrapContents = false;
            // 
            // cmsOutput
            // 
            this.cmsOutput.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmTimeChart,
            this.tsmOutputImage,
            this.tsmOutputCutResult,
            this.tsmOutputSensorDataExcel});
            this.cmsOutput.Name = "cmsOutput";
            // 
            // tsmTimeChart
            // 
            this.tsmTimeChart.Name = "tsmTimeChart";
            this.tsmTimeChart.Text = "||タイムチャート出力||";
            this.tsmTimeChart.Click += new System.EventHandler(this.tsmTimeChart_Click);
            // 
            // tsmOutputImage
            // 
            this.tsmOutputImage.Name = "tsmOutputImage";
            this.tsmOutputImage.Text = "||画像出力||";
            this.tsmOutputImage.Click += new System.EventHandler(this.tsmOutputImage_Click);
            // 
            // tsmOutputCutResult
            // 
            this.tsmOutputCutResult.Name = "tsmOutputCutResult";
            this.tsmOutputCutResult.Text = "||加工過程一括出力||";
            this.tsmOutputCutResult.Click += new System.EventHandler(this.tsmOutputCutResult_Click);
            // 
            // tsmOutputSensorDataExcel
            // 
            this.tsmOutputSensorDataExcel.Name = "tsmOutputSensorDataExcel";
            this.tsmOutputSensorDataExcel.Text = "||センサーデータ出力||";
            this.tsmOutputSensorDataExcel.Click += new System.EventHandler(this.tsmOutputSensorDataExcel_Click);
            // 
            // TimeChartView
            // 
            this.Controls.Add(this.graph);
            this.Controls.Add(this.subGraph);
            this.Controls.Add(this.pnlPieChartScroll);
            this.Controls.Add(this.pnlTop);
            this.Name = "TimeChartView";
            this.Size = new System.Drawing.Size(954, 662);
            this.SizeChanged += new System.EventHandler(this.TimeChartView_SizeChanged);
            this.pnlTop.ResumeLayout(false);
            this.cmsOutput.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
