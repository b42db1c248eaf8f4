using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.Properties;
using GalleVio;
using Steema.TeeChart.Tools;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class LoginAggregateForm : MdiChildFormBase, IUserOperationInfo
    {
        /// <summary>
        /// dgvExcelData starts hidden behind dgvDisplayData; dtpEndDate calls ctrl_Change on Leave
        /// and Validated, dtpBeginDate only on Validated.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LoginAggregateForm));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle2 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption2 = new Ralvero.Common.UI.DataGridViewSortOption();
            dtpBeginDate = new System.Windows.Forms.DateTimePicker();
            dtpEndDate = new System.Windows.Forms.DateTimePicker();
            btnExcel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            btnUpdate = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            pie1 = new Steema.TeeChart.Styles.Pie();
            this.splitContainer1 = new Ralvero.VALVARIO.KMLib.Controls.KmSplitContainer();
            this.panel4 = new System.Windows.Forms.Panel();
            this.graph = new Ralvero.Common.UI.TChartEx();
            this.pnlPie = new System.Windows.Forms.Panel();
            this.tChartEx1 = new Ralvero.Common.UI.TChartEx();
            this.dragMarks1 = new Steema.TeeChart.Tools.DragMarks();
            this.panel7 = new System.Windows.Forms.Panel();
            this.dgvExcelData = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.dgvDisplayData = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.cboUnit = new System.Windows.Forms.ComboBox();
            this.cboItem = new System.Windows.Forms.ComboBox();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.caption1 = new Ralvero.Common.UI.Caption();
            this.linerPanel5 = new Ralvero.Common.UI.LinerPanel();
            this.linerPanel8 = new Ralvero.Common.UI.LinerPanel();
            this.picDate = new Ralvero.VALVARIO.KMLib.Controls.KmPictureBox();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.pnlDate = new System.Windows.Forms.Panel();
            this.pnlAggregate = new System.Windows.Forms.Panel();
            this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
            this.capUnit = new Ralvero.Common.UI.Caption();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.capItem = new Ralvero.Common.UI.Caption();
            this.pnlConfig.SuspendLayout();
            this.pnlTool.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.pnlConfigTool.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.panel4.SuspendLayout();
            this.pnlPie.SuspendLayout();
            this.panel7.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvExcelData)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvDisplayData)).BeginInit();
            this.linerPanel2.SuspendLayout();
            this.linerPanel5.SuspendLayout();
            this.linerPanel8.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picDate)).BeginInit();
            this.linerPanel1.SuspendLayout();
            this.pnlDate.SuspendLayout();
            this.pnlAggregate.SuspendLayout();
            this.linerPanel4.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlConfig
            // 
            this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
            this.pnlConfig.Controls.Add(this.pnlAggregate);
            this.pnlConfig.Controls.Add(this.pnlDate);
            this.pnlConfig.Size = new System.Drawing.Size(200, 555);
            // 
            // pnlTool
            // 
            this.pnlTool.Controls.Add(this.btnExcel);
            this.pnlTool.Size = new System.Drawing.Size(1264, 34);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.splitContainer1);
            this.pnlMain.Location = new System.Drawing.Point(210, 38);
            this.pnlMain.Size = new System.Drawing.Size(1054, 645);
            // 
            // pnlConfigTool
            // 
            this.pnlConfigTool.Controls.Add(this.linerPanel2);
            this.pnlConfigTool.Size = new System.Drawing.Size(200, 60);
            // 
            // pnlBottom
            // 
            this.pnlBottom.Location = new System.Drawing.Point(0, 683);
            this.pnlBottom.Size = new System.Drawing.Size(1264, 0);
            // 
            // dtpBeginDate
            // 
            this.dtpBeginDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.linerPanel5.SetHorizontalDock(this.dtpBeginDate, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.dtpBeginDate.Location = new System.Drawing.Point(10, -1);
            this.dtpBeginDate.Margin = new System.Windows.Forms.Padding(0);
            this.dtpBeginDate.Name = "dtpBeginDate";
            this.dtpBeginDate.Size = new System.Drawing.Size(178, 22);
            this.dtpBeginDate.TabIndex = 38;
            this.linerPanel5.SetVerticalDock(this.dtpBeginDate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.dtpBeginDate.Validated += new System.EventHandler(this.ctrl_Change);
            // 
            // dtpEndDate
            // 
            this.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.linerPanel1.SetHorizontalDock(this.dtpEndDate, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.dtpEndDate.Location = new System.Drawing.Point(10, -1);
            this.dtpEndDate.Margin = new System.Windows.Forms.Padding(0);
            this.dtpEndDate.Name = "dtpEndDate";
            this.dtpEndDate.Size = new System.Drawing.Size(178, 22);
            this.dtpEndDate.TabIndex = 40;
            this.linerPanel1.SetVerticalDock(this.dtpEndDate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.dtpEndDate.Leave += new System.EventHandler(this.ctrl_Change);
            this.dtpEndDate.Validated += new System.EventHandler(this.ctrl_Change);
            // 
            // btnExcel
            // 
            this.btnExcel.AutoSize = true;
            this.btnExcel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnExcel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnExcel.BackgroundImage")));
            this.btnExcel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnExcel.BackgroundSize = 0;
            this.btnExcel.DisabledImage = null;
            this.btnExcel.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnExcel.EnabledImage = null;
            this.btnExcel.FillColor = System.Drawing.Color.Transparent;
            this.btnExcel.FillColor2 = System.Drawing.Color.Transparent;
            this.btnExcel.FlatAppearance.BorderSize = 0;
            this.btnExcel.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Excel20;
            this.btnExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnExcel.Location = new System.Drawing.Point(2, 2);
            this.btnExcel.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            this.btnExcel.Name = "btnExcel";
            this.btnExcel.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.btnExcel.Size = new System.Drawing.Size(141, 30);
            this.btnExcel.Style = Ralvero.Common.UI.ButtonStyle.Blue;
            this.btnExcel.TabIndex = 62;
            this.btnExcel.Text = "||Excel出力||";
            this.btnExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnExcel.UseVisualStyleBackColor = true;
            this.btnExcel.Click += new System.EventHandler(this.buttonExcel_Click);
            // 
            // btnUpdate
            // 
            this.btnUpdate.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnUpdate.BackColor = System.Drawing.Color.Transparent;
            this.btnUpdate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnUpdate.BackgroundImage")));
            this.btnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnUpdate.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.btnUpdate, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnUpdate.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Refresh24;
            this.btnUpdate.Location = new System.Drawing.Point(25, 5);
            this.btnUpdate.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.Size = new System.Drawing.Size(150, 50);
            this.btnUpdate.TabIndex = 60;
            this.btnUpdate.Text = "||更新||";
            this.linerPanel2.SetVerticalDock(this.btnUpdate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
            // 
            // pie1
            // 
            this.pie1.Brush.Color = System.Drawing.Color.FromArgb(242, 192, 93);
            this.pie1.Brush.Style = System.Drawing.Drawing2D.HatchStyle.DiagonalCross;
            this.pie1.Circled = true;
            this.pie1.Color = System.Drawing.Color.FromArgb(68, 102, 163);
            this.pie1.LabelMember = "Labels";
            this.pie1.Marks.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.pie1.Marks.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.pie1.Marks.Bevel.StringColorOne = "FFFFFFFF";
            this.pie1.Marks.Bevel.StringColorTwo = "FF808080";
            this.pie1.Marks.Font.Name = "||ＭＳ Ｐゴシック||";
            this.pie1.Marks.MultiLine = true;
            this.pie1.Marks.Style = Steema.TeeChart.Styles.MarksStyles.LabelPercent;
            this.pie1.Marks.Symbol.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.pie1.Marks.Symbol.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.pie1.Marks.Symbol.Bevel.StringColorOne = "FFFFFFFF";
            this.pie1.Marks.Symbol.Bevel.StringColorTwo = "FF808080";
            this.pie1.Marks.Visible = false;
            this.pie1.MarksPie.LegSize = 0;
            this.pie1.MarksPie.VertCenter = false;
            this.pie1.MultiPie = Steema.TeeChart.Styles.MultiPies.Automatic;
            this.pie1.OtherSlice.Color = System.Drawing.Color.Empty;
            this.pie1.OtherSlice.Style = Steema.TeeChart.Styles.PieOtherStyles.None;
            this.pie1.OtherSlice.Text = "";
            this.pie1.OtherSlice.Value = 0D;
            this.pie1.RotationAngle = 90;
            this.pie1.Title = "pie1";
            this.pie1.Transparency = 0;
            this.pie1.UniqueCustomRadius = true;
            this.pie1.XValues.DataMember = "||角度||";
            this.pie1.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending;
            this.pie1.YValues.DataMember = "||円||";
            // 
            // splitContainer1
            // 
            this.splitContainer1.BackColor = System.Drawing.SystemColors.Control;
            this.splitContainer1.CanExpand = true;
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(0, 0);
            this.splitContainer1.MouseOverSplitterColor = System.Drawing.Color.Empty;
            this.splitContainer1.Name = "splitContainer1";
            this.splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control;
            this.splitContainer1.Panel1.Controls.Add(this.panel4);
            this.splitContainer1.Panel1.Controls.Add(this.pnlPie);
            this.splitContainer1.Panel1MinSize = 0;
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control;
            this.splitContainer1.Panel2.Controls.Add(this.panel7);
            this.splitContainer1.Panel2MinSize = 0;
            this.splitContainer1.Size = new System.Drawing.Size(1054, 645);
            this.splitContainer1.SplitterDistance = 309;
            this.splitContainer1.SplitterWidth = 10;
            this.splitContainer1.TabIndex = 63;
            this.splitContainer1.TabStop = false;
            this.splitContainer1.SplitterMoved += new System.Windows.Forms.SplitterEventHandler(this.splitContainer1_SplitterMoved);
            // 
            // panel4
            // 
            this.panel4.Controls.Add(this.graph);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel4.Location = new System.Drawing.Point(310, 0);
            this.panel4.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(744, 309);
            this.panel4.TabIndex = 2;
            // 
            // graph
            // 
            this.graph.Aspect.View3D = false;
            this.graph.Axes.Bottom.Automatic = false;
            this.graph.Axes.Bottom.AutomaticMaximum = false;
            this.graph.Axes.Bottom.AutomaticMinimum = false;
            this.graph.Axes.Bottom.AxisPen.Width = 1;
            this.graph.Axes.Bottom.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Bottom.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Bottom.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Bottom.Labels.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Bottom.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Bottom.Labels.Font.Size = 9;
            this.graph.Axes.Bottom.Labels.Font.SizeFloat = 9F;
            this.graph.Axes.Bottom.Labels.Separation = 1;
            this.graph.Axes.Bottom.Labels.ValueFormat = "0.#####;;0";
            this.graph.Axes.Bottom.Maximum = 100D;
            this.graph.Axes.Bottom.MaximumOffset = 1;
            this.graph.Axes.Bottom.Minimum = 0D;
            this.graph.Axes.Bottom.MinimumOffset = 1;
            this.graph.Axes.Bottom.MinorTicks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Bottom.MinorTicks.Length = 1;
            this.graph.Axes.Bottom.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.graph.Axes.Bottom.Ticks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Bottom.Ticks.Length = 3;
            this.graph.Axes.Bottom.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Bottom.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Bottom.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Bottom.Title.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Bottom.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Bottom.Title.Font.Size = 9;
            this.graph.Axes.Bottom.Title.Font.SizeFloat = 9F;
            this.graph.Axes.Depth.Automatic = false;
            this.graph.Axes.Depth.AutomaticMaximum = false;
            this.graph.Axes.Depth.AutomaticMinimum = false;
            this.graph.Axes.Depth.AxisPen.Width = 1;
            this.graph.Axes.Depth.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Depth.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Depth.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Depth.Labels.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Depth.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Depth.Labels.Font.Size = 9;
            this.graph.Axes.Depth.Labels.Font.SizeFloat = 9F;
            this.graph.Axes.Depth.Labels.Separation = 1;
            this.graph.Axes.Depth.Labels.ValueFormat = "0.#####;;0";
            this.graph.Axes.Depth.LabelsAsSeriesTitles = true;
            this.graph.Axes.Depth.Maximum = 100D;
            this.graph.Axes.Depth.MaximumOffset = 1;
            this.graph.Axes.Depth.Minimum = 0D;
            this.graph.Axes.Depth.MinimumOffset = 1;
            this.graph.Axes.Depth.MinorTicks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Depth.MinorTicks.Length = 1;
            this.graph.Axes.Depth.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.graph.Axes.Depth.RelativePosition = 1D;
            this.graph.Axes.Depth.Ticks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Depth.Ticks.Length = 3;
            this.graph.Axes.Depth.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Depth.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Depth.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Depth.Title.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Depth.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Depth.Title.Font.Size = 9;
            this.graph.Axes.Depth.Title.Font.SizeFloat = 9F;
            this.graph.Axes.DepthTop.Automatic = false;
            this.graph.Axes.DepthTop.AutomaticMaximum = false;
            this.graph.Axes.DepthTop.AutomaticMinimum = false;
            this.graph.Axes.DepthTop.AxisPen.Width = 1;
            this.graph.Axes.DepthTop.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.DepthTop.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.DepthTop.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.DepthTop.Labels.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.DepthTop.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.DepthTop.Labels.Font.Size = 9;
            this.graph.Axes.DepthTop.Labels.Font.SizeFloat = 9F;
            this.graph.Axes.DepthTop.Labels.Separation = 1;
            this.graph.Axes.DepthTop.Labels.ValueFormat = "0.#####;;0";
            this.graph.Axes.DepthTop.LabelsAsSeriesTitles = true;
            this.graph.Axes.DepthTop.Maximum = 100D;
            this.graph.Axes.DepthTop.MaximumOffset = 1;
            this.graph.Axes.DepthTop.Minimum = 0D;
            this.graph.Axes.DepthTop.MinimumOffset = 1;
            this.graph.Axes.DepthTop.MinorTicks.Color = System.Drawing.Color.Black;
            this.graph.Axes.DepthTop.MinorTicks.Length = 1;
            this.graph.Axes.DepthTop.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.graph.Axes.DepthTop.Ticks.Color = System.Drawing.Color.Black;
            this.graph.Axes.DepthTop.Ticks.Length = 3;
            this.graph.Axes.DepthTop.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.DepthTop.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.DepthTop.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.DepthTop.Title.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.DepthTop.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.DepthTop.Title.Font.Size = 9;
            this.graph.Axes.DepthTop.Title.Font.SizeFloat = 9F;
            this.graph.Axes.Left.AxisPen.Width = 1;
            this.graph.Axes.Left.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Left.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Left.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Left.Labels.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Left.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Left.Labels.Font.Size = 9;
            this.graph.Axes.Left.Labels.Font.SizeFloat = 9F;
            this.graph.Axes.Left.Labels.Separation = 1;
            this.graph.Axes.Left.Labels.ValueFormat = "0.#####;;0";
            this.graph.Axes.Left.MaximumOffset = 1;
            this.graph.Axes.Left.MinimumOffset = 1;
            this.graph.Axes.Left.MinorTicks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Left.MinorTicks.Length = 1;
            this.graph.Axes.Left.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.graph.Axes.Left.Ticks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Left.Ticks.Length = 3;
            this.graph.Axes.Left.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Left.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Left.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Left.Title.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Left.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Left.Title.Font.Size = 9;
            this.graph.Axes.Left.Title.Font.SizeFloat = 9F;
            this.graph.Axes.Right.Automatic = false;
            this.graph.Axes.Right.AutomaticMaximum = false;
            this.graph.Axes.Right.AutomaticMinimum = false;
            this.graph.Axes.Right.AxisPen.Width = 1;
            this.graph.Axes.Right.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Right.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Right.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Right.Labels.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Right.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Right.Labels.Font.Size = 9;
            this.graph.Axes.Right.Labels.Font.SizeFloat = 9F;
            this.graph.Axes.Right.Labels.Separation = 1;
            this.graph.Axes.Right.Labels.ValueFormat = "0.#####;;0";
            this.graph.Axes.Right.Maximum = 100D;
            this.graph.Axes.Right.MaximumOffset = 1;
            this.graph.Axes.Right.Minimum = 0D;
            this.graph.Axes.Right.MinimumOffset = 1;
            this.graph.Axes.Right.MinorTicks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Right.MinorTicks.Length = 1;
            this.graph.Axes.Right.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.graph.Axes.Right.RelativePosition = 1D;
            this.graph.Axes.Right.Ticks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Right.Ticks.Length = 3;
            this.graph.Axes.Right.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Right.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Right.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Right.Title.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Right.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Right.Title.Font.Size = 9;
            this.graph.Axes.Right.Title.Font.SizeFloat = 9F;
            this.graph.Axes.Right.Visible = false;
            this.graph.Axes.Top.Automatic = false;
            this.graph.Axes.Top.AutomaticMaximum = false;
            this.graph.Axes.Top.AutomaticMinimum = false;
            this.graph.Axes.Top.AxisPen.Width = 1;
            this.graph.Axes.Top.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Top.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Top.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Top.Labels.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Top.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Top.Labels.Font.Size = 9;
            this.graph.Axes.Top.Labels.Font.SizeFloat = 9F;
            this.graph.Axes.Top.Labels.Separation = 1;
            this.graph.Axes.Top.Labels.ValueFormat = "0.#####;;0";
            this.graph.Axes.Top.Maximum = 100D;
            this.graph.Axes.Top.MaximumOffset = 1;
            this.graph.Axes.Top.Minimum = 0D;
            this.graph.Axes.Top.MinimumOffset = 1;
            this.graph.Axes.Top.MinorTicks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Top.MinorTicks.Length = 1;
            this.graph.Axes.Top.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.graph.Axes.Top.RelativePosition = 1D;
            this.graph.Axes.Top.Ticks.Color = System.Drawing.Color.Black;
            this.graph.Axes.Top.Ticks.Length = 3;
            this.graph.Axes.Top.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Axes.Top.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Axes.Top.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Axes.Top.Title.Bevel.StringColorTwo = "FF808080";
            this.graph.Axes.Top.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Axes.Top.Title.Font.Size = 9;
            this.graph.Axes.Top.Title.Font.SizeFloat = 9F;
            this.graph.Axes.Top.Visible = false;
            this.graph.Axes.Visible = false;
            this.graph.BackColor = System.Drawing.Color.Transparent;
            this.graph.BufferStyle = Steema.TeeChart.Drawing.BufferStyle.OptimizedBuffer;
            this.graph.CanMovePosLabelToHorizon = false;
            this.graph.Dock = System.Windows.Forms.DockStyle.Fill;
            this.graph.Footer.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Footer.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Footer.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Footer.Bevel.StringColorTwo = "FF808080";
            this.graph.Footer.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Header.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Header.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Header.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Header.Bevel.StringColorTwo = "FF808080";
            this.graph.Header.Font.Brush.Color = System.Drawing.Color.Black;
            this.graph.Header.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Header.Lines = new string[0];
            this.graph.Header.Visible = false;
            this.graph.Legend.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Legend.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Legend.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Legend.Bevel.StringColorTwo = "FF808080";
            this.graph.Legend.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series;
            this.graph.Legend.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Legend.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Legend.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Legend.Title.Bevel.StringColorTwo = "FF808080";
            this.graph.Legend.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.Legend.Visible = false;
            this.graph.Location = new System.Drawing.Point(0, 0);
            this.graph.Name = "graph";
            this.graph.Panel.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Panel.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None;
            this.graph.Panel.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Panel.Bevel.StringColorTwo = "FF808080";
            this.graph.Panel.Brush.Color = System.Drawing.Color.FromArgb(216, 216, 216);
            this.graph.Panel.Brush.Gradient.Visible = false;
            this.graph.Panel.MarginBottom = 6D;
            this.graph.Panel.MarginLeft = 6D;
            this.graph.Panel.MarginRight = 6D;
            this.graph.Panel.MarginTop = 12D;
            this.graph.Panel.MarginUnits = Steema.TeeChart.PanelMarginUnits.Pixels;
            this.graph.Panel.Transparent = true;
            this.graph.Panning.Allow = Steema.TeeChart.ScrollModes.None;
            this.graph.PosLabelBackColor = SystemColors.ControlLight;
            this.graph.PosLabelForeColor = SystemColors.ControlText;
            this.graph.PosLabelTextAlign = Way2H.Center;
            this.graph.ShowPosLabel = false;
            this.graph.Size = new System.Drawing.Size(744, 309);
            this.graph.SubFooter.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.SubFooter.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.SubFooter.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.SubFooter.Bevel.StringColorTwo = "FF808080";
            this.graph.SubFooter.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.SubHeader.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.SubHeader.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.SubHeader.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.SubHeader.Bevel.StringColorTwo = "FF808080";
            this.graph.SubHeader.Font.Name = "||ＭＳ Ｐゴシック||";
            this.graph.TabIndex = 1;
            this.graph.Walls.Back.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Walls.Back.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Walls.Back.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Walls.Back.Bevel.StringColorTwo = "FF808080";
            this.graph.Walls.Back.Brush.Color = System.Drawing.Color.White;
            this.graph.Walls.Back.Brush.Gradient.Visible = false;
            this.graph.Walls.Bottom.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Walls.Bottom.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Walls.Bottom.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Walls.Bottom.Bevel.StringColorTwo = "FF808080";
            this.graph.Walls.Left.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Walls.Left.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Walls.Left.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Walls.Left.Bevel.StringColorTwo = "FF808080";
            this.graph.Walls.Right.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.graph.Walls.Right.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.graph.Walls.Right.Bevel.StringColorOne = "FFFFFFFF";
            this.graph.Walls.Right.Bevel.StringColorTwo = "FF808080";
            this.graph.Walls.Visible = false;
            this.graph.WheelZoomAllow = null;
            this.graph.Zoom.Allow = false;
            this.graph.Zoom.AnimatedSteps = 16;
            this.graph.Zoom.Brush.Color = System.Drawing.Color.Blue;
            this.graph.Zoom.Brush.Visible = false;
            this.graph.Zoom.History = true;
            this.graph.Zoom.MinPixels = 4;
            this.graph.Zoom.Pen.Color = System.Drawing.Color.Blue;
            // 
            // pnlPie
            // 
            this.pnlPie.Controls.Add(this.tChartEx1);
            this.pnlPie.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlPie.Location = new System.Drawing.Point(0, 0);
            this.pnlPie.Margin = new System.Windows.Forms.Padding(0);
            this.pnlPie.Name = "pnlPie";
            this.pnlPie.Padding = new System.Windows.Forms.Padding(5);
            this.pnlPie.Size = new System.Drawing.Size(310, 309);
            this.pnlPie.TabIndex = 0;
            // 
            // tChartEx1
            // 
            this.tChartEx1.Aspect.Elevation = 315;
            this.tChartEx1.Aspect.ElevationFloat = 315D;
            this.tChartEx1.Aspect.Orthogonal = false;
            this.tChartEx1.Aspect.Perspective = 0;
            this.tChartEx1.Aspect.Rotation = 360;
            this.tChartEx1.Aspect.RotationFloat = 360D;
            this.tChartEx1.Aspect.View3D = false;
            this.tChartEx1.Axes.Bottom.Automatic = false;
            this.tChartEx1.Axes.Bottom.AutomaticMaximum = false;
            this.tChartEx1.Axes.Bottom.AutomaticMinimum = false;
            this.tChartEx1.Axes.Bottom.AxisPen.Width = 1;
            this.tChartEx1.Axes.Bottom.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Bottom.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Bottom.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Bottom.Labels.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Bottom.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Bottom.Labels.Font.Size = 9;
            this.tChartEx1.Axes.Bottom.Labels.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Bottom.Labels.Separation = 1;
            this.tChartEx1.Axes.Bottom.Labels.ValueFormat = "0.#####;;0";
            this.tChartEx1.Axes.Bottom.Maximum = 100D;
            this.tChartEx1.Axes.Bottom.MaximumOffset = 1;
            this.tChartEx1.Axes.Bottom.Minimum = 0D;
            this.tChartEx1.Axes.Bottom.MinimumOffset = 1;
            this.tChartEx1.Axes.Bottom.MinorTicks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Bottom.MinorTicks.Length = 1;
            this.tChartEx1.Axes.Bottom.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.tChartEx1.Axes.Bottom.Ticks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Bottom.Ticks.Length = 3;
            this.tChartEx1.Axes.Bottom.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Bottom.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Bottom.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Bottom.Title.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Bottom.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Bottom.Title.Font.Size = 9;
            this.tChartEx1.Axes.Bottom.Title.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Depth.Automatic = false;
            this.tChartEx1.Axes.Depth.AutomaticMaximum = false;
            this.tChartEx1.Axes.Depth.AutomaticMinimum = false;
            this.tChartEx1.Axes.Depth.AxisPen.Width = 1;
            this.tChartEx1.Axes.Depth.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Depth.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Depth.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Depth.Labels.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Depth.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Depth.Labels.Font.Size = 9;
            this.tChartEx1.Axes.Depth.Labels.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Depth.Labels.Separation = 1;
            this.tChartEx1.Axes.Depth.Labels.ValueFormat = "0.#####;;0";
            this.tChartEx1.Axes.Depth.LabelsAsSeriesTitles = true;
            this.tChartEx1.Axes.Depth.Maximum = 100D;
            this.tChartEx1.Axes.Depth.MaximumOffset = 1;
            this.tChartEx1.Axes.Depth.Minimum = 0D;
            this.tChartEx1.Axes.Depth.MinimumOffset = 1;
            this.tChartEx1.Axes.Depth.MinorTicks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Depth.MinorTicks.Length = 1;
            this.tChartEx1.Axes.Depth.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.tChartEx1.Axes.Depth.RelativePosition = 1D;
            this.tChartEx1.Axes.Depth.Ticks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Depth.Ticks.Length = 3;
            this.tChartEx1.Axes.Depth.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Depth.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Depth.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Depth.Title.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Depth.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Depth.Title.Font.Size = 9;
            this.tChartEx1.Axes.Depth.Title.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.DepthTop.Automatic = false;
            this.tChartEx1.Axes.DepthTop.AutomaticMaximum = false;
            this.tChartEx1.Axes.DepthTop.AutomaticMinimum = false;
            this.tChartEx1.Axes.DepthTop.AxisPen.Width = 1;
            this.tChartEx1.Axes.DepthTop.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.DepthTop.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.DepthTop.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.DepthTop.Labels.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.DepthTop.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.DepthTop.Labels.Font.Size = 9;
            this.tChartEx1.Axes.DepthTop.Labels.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.DepthTop.Labels.Separation = 1;
            this.tChartEx1.Axes.DepthTop.Labels.ValueFormat = "0.#####;;0";
            this.tChartEx1.Axes.DepthTop.LabelsAsSeriesTitles = true;
            this.tChartEx1.Axes.DepthTop.Maximum = 100D;
            this.tChartEx1.Axes.DepthTop.MaximumOffset = 1;
            this.tChartEx1.Axes.DepthTop.Minimum = 0D;
            this.tChartEx1.Axes.DepthTop.MinimumOffset = 1;
            this.tChartEx1.Axes.DepthTop.MinorTicks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.DepthTop.MinorTicks.Length = 1;
            this.tChartEx1.Axes.DepthTop.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.tChartEx1.Axes.DepthTop.Ticks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.DepthTop.Ticks.Length = 3;
            this.tChartEx1.Axes.DepthTop.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.DepthTop.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.DepthTop.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.DepthTop.Title.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.DepthTop.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.DepthTop.Title.Font.Size = 9;
            this.tChartEx1.Axes.DepthTop.Title.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Left.Automatic = false;
            this.tChartEx1.Axes.Left.AutomaticMaximum = false;
            this.tChartEx1.Axes.Left.AutomaticMinimum = false;
            this.tChartEx1.Axes.Left.AxisPen.Width = 1;
            this.tChartEx1.Axes.Left.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Left.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Left.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Left.Labels.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Left.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Left.Labels.Font.Size = 9;
            this.tChartEx1.Axes.Left.Labels.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Left.Labels.Separation = 1;
            this.tChartEx1.Axes.Left.Labels.ValueFormat = "0.#####;;0";
            this.tChartEx1.Axes.Left.Maximum = 100D;
            this.tChartEx1.Axes.Left.MaximumOffset = 1;
            this.tChartEx1.Axes.Left.Minimum = 0D;
            this.tChartEx1.Axes.Left.MinimumOffset = 1;
            this.tChartEx1.Axes.Left.MinorTicks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Left.MinorTicks.Length = 1;
            this.tChartEx1.Axes.Left.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.tChartEx1.Axes.Left.Ticks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Left.Ticks.Length = 3;
            this.tChartEx1.Axes.Left.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Left.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Left.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Left.Title.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Left.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Left.Title.Font.Size = 9;
            this.tChartEx1.Axes.Left.Title.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Right.Automatic = false;
            this.tChartEx1.Axes.Right.AutomaticMaximum = false;
            this.tChartEx1.Axes.Right.AutomaticMinimum = false;
            this.tChartEx1.Axes.Right.AxisPen.Width = 1;
            this.tChartEx1.Axes.Right.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Right.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Right.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Right.Labels.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Right.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Right.Labels.Font.Size = 9;
            this.tChartEx1.Axes.Right.Labels.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Right.Labels.Separation = 1;
            this.tChartEx1.Axes.Right.Labels.ValueFormat = "0.#####;;0";
            this.tChartEx1.Axes.Right.Maximum = 100D;
            this.tChartEx1.Axes.Right.MaximumOffset = 1;
            this.tChartEx1.Axes.Right.Minimum = 0D;
            this.tChartEx1.Axes.Right.MinimumOffset = 1;
            this.tChartEx1.Axes.Right.MinorTicks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Right.MinorTicks.Length = 1;
            this.tChartEx1.Axes.Right.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.tChartEx1.Axes.Right.RelativePosition = 1D;
            this.tChartEx1.Axes.Right.Ticks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Right.Ticks.Length = 3;
            this.tChartEx1.Axes.Right.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Right.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Right.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Right.Title.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Right.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Right.Title.Font.Size = 9;
            this.tChartEx1.Axes.Right.Title.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Right.Visible = false;
            this.tChartEx1.Axes.Top.Automatic = false;
            this.tChartEx1.Axes.Top.AutomaticMaximum = false;
            this.tChartEx1.Axes.Top.AutomaticMinimum = false;
            this.tChartEx1.Axes.Top.AxisPen.Width = 1;
            this.tChartEx1.Axes.Top.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Top.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Top.Labels.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Top.Labels.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Top.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Top.Labels.Font.Size = 9;
            this.tChartEx1.Axes.Top.Labels.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Top.Labels.Separation = 1;
            this.tChartEx1.Axes.Top.Labels.ValueFormat = "0.#####;;0";
            this.tChartEx1.Axes.Top.Maximum = 100D;
            this.tChartEx1.Axes.Top.MaximumOffset = 1;
            this.tChartEx1.Axes.Top.Minimum = 0D;
            this.tChartEx1.Axes.Top.MinimumOffset = 1;
            this.tChartEx1.Axes.Top.MinorTicks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Top.MinorTicks.Length = 1;
            this.tChartEx1.Axes.Top.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
            this.tChartEx1.Axes.Top.RelativePosition = 1D;
            this.tChartEx1.Axes.Top.Ticks.Color = System.Drawing.Color.Black;
            this.tChartEx1.Axes.Top.Ticks.Length = 3;
            this.tChartEx1.Axes.Top.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Axes.Top.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Axes.Top.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Axes.Top.Title.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Axes.Top.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Axes.Top.Title.Font.Size = 9;
            this.tChartEx1.Axes.Top.Title.Font.SizeFloat = 9F;
            this.tChartEx1.Axes.Top.Visible = false;
            this.tChartEx1.BackColor = System.Drawing.Color.Transparent;
            this.tChartEx1.BufferStyle = Steema.TeeChart.Drawing.BufferStyle.OptimizedBuffer;
            this.tChartEx1.CanMovePosLabelToHorizon = false;
            this.tChartEx1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tChartEx1.Footer.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Footer.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Footer.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Footer.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Footer.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Header.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Header.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Header.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Header.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Header.Font.Brush.Color = System.Drawing.Color.Black;
            this.tChartEx1.Header.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Header.Lines = new string[0];
            this.tChartEx1.Header.Visible = false;
            this.tChartEx1.Legend.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Legend.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Legend.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Legend.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Legend.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series;
            this.tChartEx1.Legend.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Legend.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Legend.Title.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Legend.Title.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Legend.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.Legend.Visible = false;
            this.tChartEx1.Location = new System.Drawing.Point(5, 5);
            this.tChartEx1.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            this.tChartEx1.Name = "tChartEx1";
            this.tChartEx1.Panel.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Panel.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None;
            this.tChartEx1.Panel.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Panel.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Panel.Brush.Color = System.Drawing.Color.FromArgb(216, 216, 216);
            this.tChartEx1.Panel.Brush.Gradient.Visible = false;
            this.tChartEx1.Panel.MarginBottom = 6D;
            this.tChartEx1.Panel.MarginLeft = 6D;
            this.tChartEx1.Panel.MarginRight = 6D;
            this.tChartEx1.Panel.MarginTop = 12D;
            this.tChartEx1.Panel.MarginUnits = Steema.TeeChart.PanelMarginUnits.Pixels;
            this.tChartEx1.Panel.Transparent = true;
            this.tChartEx1.Panning.Allow = Steema.TeeChart.ScrollModes.None;
            this.tChartEx1.PosLabelBackColor = SystemColors.ControlLight;
            this.tChartEx1.PosLabelForeColor = SystemColors.ControlText;
            this.tChartEx1.PosLabelTextAlign = Way2H.Center;
            this.tChartEx1.Series.Add(this.pie1);
            this.tChartEx1.ShowPosLabel = false;
            this.tChartEx1.Size = new System.Drawing.Size(300, 299);
            this.tChartEx1.SubFooter.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.SubFooter.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.SubFooter.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.SubFooter.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.SubFooter.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.SubHeader.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.SubHeader.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.SubHeader.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.SubHeader.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.SubHeader.Font.Name = "||ＭＳ Ｐゴシック||";
            this.tChartEx1.TabIndex = 0;
            this.tChartEx1.Tools.Add(this.dragMarks1);
            this.tChartEx1.Walls.Back.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Walls.Back.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Walls.Back.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Walls.Back.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Walls.Back.Brush.Color = System.Drawing.Color.White;
            this.tChartEx1.Walls.Back.Brush.Gradient.Visible = false;
            this.tChartEx1.Walls.Bottom.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Walls.Bottom.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Walls.Bottom.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Walls.Bottom.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Walls.Left.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Walls.Left.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Walls.Left.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Walls.Left.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.Walls.Right.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
            this.tChartEx1.Walls.Right.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
            this.tChartEx1.Walls.Right.Bevel.StringColorOne = "FFFFFFFF";
            this.tChartEx1.Walls.Right.Bevel.StringColorTwo = "FF808080";
            this.tChartEx1.WheelZoomAllow = null;
            this.tChartEx1.Zoom.Allow = false;
            this.tChartEx1.Zoom.AnimatedSteps = 16;
            this.tChartEx1.Zoom.Brush.Color = System.Drawing.Color.Blue;
            this.tChartEx1.Zoom.Brush.Visible = false;
            this.tChartEx1.Zoom.History = true;
            this.tChartEx1.Zoom.MinPixels = 4;
            this.tChartEx1.Zoom.Pen.Color = System.Drawing.Color.Blue;
            this.tChartEx1.MouseLeave += new System.EventHandler(this.tChartEx1_MouseLeave);
            // 
            // panel7
            // 
            this.panel7.Controls.Add(this.dgvExcelData);
            this.panel7.Controls.Add(this.dgvDisplayData);
            this.panel7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel7.Location = new System.Drawing.Point(0, 0);
            this.panel7.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(1054, 326);
            this.panel7.TabIndex = 4;
            // 
            // dgvExcelData
            // 
            this.dgvExcelData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells;
            this.dgvExcelData.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
            this.dgvExcelData.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgvExcelData.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgvExcelData.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvExcelData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvExcelData.DefaultCellStyle = dataGridViewCellStyle1;
            this.dgvExcelData.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvExcelData.DoubleBuffered = true;
            this.dgvExcelData.EnableHeadersVisualStyles = false;
            this.dgvExcelData.HideSelection = true;
            this.dgvExcelData.Location = new System.Drawing.Point(0, 0);
            this.dgvExcelData.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgvExcelData.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgvExcelData.Name = "dgvExcelData";
            this.dgvExcelData.ReadOnlyCellSkip = false;
            this.dgvExcelData.RowHeadersVisible = false;
            this.dgvExcelData.RowTemplate.Height = 21;
            this.dgvExcelData.Size = new System.Drawing.Size(1054, 326);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgvExcelData.SortOption = dataGridViewSortOption1;
            this.dgvExcelData.TabIndex = 1;
            this.dgvExcelData.UseEditMenu = false;
            this.dgvExcelData.Visible = false;
            this.dgvExcelData.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Office2013;
            // 
            // dgvDisplayData
            // 
            this.dgvDisplayData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells;
            this.dgvDisplayData.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
            this.dgvDisplayData.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgvDisplayData.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgvDisplayData.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvDisplayData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvDisplayData.DefaultCellStyle = dataGridViewCellStyle2;
            this.dgvDisplayData.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvDisplayData.DoubleBuffered = true;
            this.dgvDisplayData.EnableHeadersVisualStyles = false;
            this.dgvDisplayData.HideSelection = true;
            this.dgvDisplayData.Location = new System.Drawing.Point(0, 0);
            this.dgvDisplayData.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            dataGridViewMouseOverCellStyle2.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgvDisplayData.MouseOverCellStyle = dataGridViewMouseOverCellStyle2;
            this.dgvDisplayData.Name = "dgvDisplayData";
            this.dgvDisplayData.ReadOnlyCellSkip = false;
            this.dgvDisplayData.RowHeadersVisible = false;
            this.dgvDisplayData.RowTemplate.Height = 21;
            this.dgvDisplayData.Size = new System.Drawing.Size(1054, 326);
            dataGridViewSortOption2.ValueEmptyIsLast = false;
            this.dgvDisplayData.SortOption = dataGridViewSortOption2;
            this.dgvDisplayData.TabIndex = 0;
            this.dgvDisplayData.UseEditMenu = false;
            this.dgvDisplayData.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Office2013;
            // 
            // cboUnit
            // 
            this.cboUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboUnit.FormattingEnabled = true;
            this.linerPanel4.SetHorizontalDock(this.cboUnit, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.cboUnit.Location = new System.Drawing.Point(10, 0);
            this.cboUnit.Margin = new System.Windows.Forms.Padding(0);
            this.cboUnit.Name = "cboUnit";
            this.cboUnit.Size = new System.Drawing.Size(178, 23);
            this.cboUnit.TabIndex = 60;
            this.linerPanel4.SetVerticalDock(this.cboUnit, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.cboUnit.SelectedValueChanged += new System.EventHandler(this.cboUnit_SelectedValueChanged);
            // 
            // cboItem
            // 
            this.cboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboItem.FormattingEnabled = true;
            this.linerPanel3.SetHorizontalDock(this.cboItem, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.cboItem.Location = new System.Drawing.Point(10, 0);
            this.cboItem.Margin = new System.Windows.Forms.Padding(0);
            this.cboItem.Name = "cboItem";
            this.cboItem.Size = new System.Drawing.Size(178, 23);
            this.cboItem.TabIndex = 59;
            this.linerPanel3.SetVerticalDock(this.cboItem, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.cboItem.SelectedValueChanged += new System.EventHandler(this.cboItem_SelectedValueChanged);
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.btnUpdate);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 0);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Size = new System.Drawing.Size(200, 60);
            this.linerPanel2.TabIndex = 61;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // caption1
            // 
            this.caption1.CaptionBackColor = System.Drawing.Color.Empty;
            this.caption1.Dock = System.Windows.Forms.DockStyle.Top;
            this.caption1.Location = new System.Drawing.Point(0, 0);
            this.caption1.Name = "caption1";
            this.caption1.Size = new System.Drawing.Size(188, 30);
            this.caption1.Style = Ralvero.Common.UI.CaptionStyle.Level4;
            this.caption1.TabIndex = 41;
            this.caption1.TabStop = false;
            this.caption1.Text = "||期間||";
            // 
            // linerPanel5
            // 
            this.linerPanel5.AutoSize = true;
            this.linerPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel5.Controls.Add(this.dtpBeginDate);
            this.linerPanel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel5.Header.FontSize = 0F;
            this.linerPanel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel5.Header.Text = "";
            this.linerPanel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel5.Header.Visible = false;
            this.linerPanel5.Header.Width = 150;
            this.linerPanel5.Location = new System.Drawing.Point(0, 30);
            this.linerPanel5.Margin = new System.Windows.Forms.Padding(0);
            this.linerPanel5.Name = "linerPanel5";
            this.linerPanel5.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.linerPanel5.Size = new System.Drawing.Size(188, 21);
            this.linerPanel5.TabIndex = 42;
            this.linerPanel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel5.UnderlineVisible = false;
            // 
            // linerPanel8
            // 
            this.linerPanel8.AutoSize = true;
            this.linerPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel8.Controls.Add(this.picDate);
            this.linerPanel8.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel8.Header.FontSize = 0F;
            this.linerPanel8.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel8.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel8.Header.Text = "";
            this.linerPanel8.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel8.Header.Visible = false;
            this.linerPanel8.Header.Width = 150;
            this.linerPanel8.Location = new System.Drawing.Point(0, 51);
            this.linerPanel8.Margin = new System.Windows.Forms.Padding(0);
            this.linerPanel8.Name = "linerPanel8";
            this.linerPanel8.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.linerPanel8.Size = new System.Drawing.Size(188, 14);
            this.linerPanel8.TabIndex = 43;
            this.linerPanel8.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel8.UnderlineVisible = false;
            // 
            // picDate
            // 
            this.picDate.DarkModeImageInvert = true;
            this.linerPanel8.SetHorizontalDock(this.picDate, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.picDate.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.ArrowBottom14B;
            this.picDate.Location = new System.Drawing.Point(92, 0);
            this.picDate.Margin = new System.Windows.Forms.Padding(0);
            this.picDate.Name = "picDate";
            this.picDate.Size = new System.Drawing.Size(14, 14);
            this.picDate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picDate.TabIndex = 4;
            this.picDate.TabStop = false;
            this.linerPanel8.SetVerticalDock(this.picDate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel1
            // 
            this.linerPanel1.AutoSize = true;
            this.linerPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel1.Controls.Add(this.dtpEndDate);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(0, 65);
            this.linerPanel1.Margin = new System.Windows.Forms.Padding(0);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.linerPanel1.Size = new System.Drawing.Size(188, 21);
            this.linerPanel1.TabIndex = 44;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // pnlDate
            // 
            this.pnlDate.AutoSize = true;
            this.pnlDate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlDate.Controls.Add(this.linerPanel1);
            this.pnlDate.Controls.Add(this.linerPanel8);
            this.pnlDate.Controls.Add(this.linerPanel5);
            this.pnlDate.Controls.Add(this.caption1);
            this.pnlDate.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlDate.Location = new System.Drawing.Point(6, 6);
            this.pnlDate.Name = "pnlDate";
            this.pnlDate.Size = new System.Drawing.Size(188, 86);
            this.pnlDate.TabIndex = 45;
            // 
            // pnlAggregate
            // 
            this.pnlAggregate.AutoSize = true;
            this.pnlAggregate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlAggregate.BackColor = System.Drawing.Color.Transparent;
            this.pnlAggregate.Controls.Add(this.linerPanel4);
            this.pnlAggregate.Controls.Add(this.capUnit);
            this.pnlAggregate.Controls.Add(this.linerPanel3);
            this.pnlAggregate.Controls.Add(this.capItem);
            this.pnlAggregate.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlAggregate.Location = new System.Drawing.Point(6, 92);
            this.pnlAggregate.Name = "pnlAggregate";
            this.pnlAggregate.Size = new System.Drawing.Size(188, 106);
            this.pnlAggregate.TabIndex = 46;
            // 
            // linerPanel4
            // 
            this.linerPanel4.AutoSize = true;
            this.linerPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel4.BackColor = System.Drawing.Color.Transparent;
            this.linerPanel4.Controls.Add(this.cboUnit);
            this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel4.Header.FontSize = 0F;
            this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel4.Header.Text = "";
            this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel4.Header.Visible = false;
            this.linerPanel4.Header.Width = 150;
            this.linerPanel4.Location = new System.Drawing.Point(0, 83);
            this.linerPanel4.Margin = new System.Windows.Forms.Padding(0);
            this.linerPanel4.Name = "linerPanel4";
            this.linerPanel4.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.linerPanel4.Size = new System.Drawing.Size(188, 23);
            this.linerPanel4.TabIndex = 62;
            this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel4.UnderlineVisible = false;
            // 
            // capUnit
            // 
            this.capUnit.CaptionBackColor = System.Drawing.Color.Empty;
            this.capUnit.Dock = System.Windows.Forms.DockStyle.Top;
            this.capUnit.Location = new System.Drawing.Point(0, 53);
            this.capUnit.Name = "capUnit";
            this.capUnit.Size = new System.Drawing.Size(188, 30);
            this.capUnit.Style = Ralvero.Common.UI.CaptionStyle.Level4;
            this.capUnit.TabIndex = 60;
            this.capUnit.TabStop = false;
            this.capUnit.Text = "||集計単位||";
            // 
            // linerPanel3
            // 
            this.linerPanel3.AutoSize = true;
            this.linerPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel3.Controls.Add(this.cboItem);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(0, 30);
            this.linerPanel3.Margin = new System.Windows.Forms.Padding(0);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.linerPanel3.Size = new System.Drawing.Size(188, 23);
            this.linerPanel3.TabIndex = 61;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // capItem
            // 
            this.capItem.CaptionBackColor = System.Drawing.Color.Empty;
            this.capItem.Dock = System.Windows.Forms.DockStyle.Top;
            this.capItem.Location = new System.Drawing.Point(0, 0);
            this.capItem.Name = "capItem";
            this.capItem.Size = new System.Drawing.Size(188, 30);
            this.capItem.Style = Ralvero.Common.UI.CaptionStyle.Level4;
            this.capItem.TabIndex = 41;
            this.capItem.TabStop = false;
            this.capItem.Text = "||集計項目||";
            // 
            // LoginAggregate
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(1264, 683);
            this.ConfigPanelWidth = 200;
            this.ConfigTitle = "||検索条件||";
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new System.Windows.Forms.Padding(5, 6, 5, 6);
            this.Name = "LoginAggregate";
            this.Text = "||Viewer利用状況||";
            this.Load += new System.EventHandler(this.LoginAggregate_Load);
            this.pnlConfig.ResumeLayout(false);
            this.pnlConfig.PerformLayout();
            this.pnlTool.ResumeLayout(false);
            this.pnlTool.PerformLayout();
            this.pnlMain.ResumeLayout(false);
            this.pnlConfigTool.ResumeLayout(false);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            this.panel4.ResumeLayout(false);
            this.pnlPie.ResumeLayout(false);
            this.panel7.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvExcelData)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvDisplayData)).EndInit();
            this.linerPanel2.ResumeLayout(false);
            this.linerPanel5.ResumeLayout(false);
            this.linerPanel8.ResumeLayout(false);
            this.linerPanel8.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picDate)).EndInit();
            this.linerPanel1.ResumeLayout(false);
            this.pnlDate.ResumeLayout(false);
            this.pnlDate.PerformLayout();
            this.pnlAggregate.ResumeLayout(false);
            this.pnlAggregate.PerformLayout();
            this.linerPanel4.ResumeLayout(false);
            this.linerPanel3.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
