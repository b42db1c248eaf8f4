/*
 * Lets the user edit auto-scale, minimum and maximum for the graph axes held in Items, plus a
 * log-scale flag for the power axis. The caller sets a mode flag and fills Items before showing
 * the dialog. On Load, ConfigToCtrl copies each GraphScaleConfig into a grid row. OK runs
 * CtrlToConfig to write the grid back into those same objects, then validates them before closing
 * with DialogResult.OK. In three-axis mode, row 2 holds a time value shown as hh:mm:ss.fff and
 * edited as a plain number.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.Properties;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
	public class SelectFftGraphScaleForm : KmDialogBase
	{
		private System.ComponentModel.IContainer components;

		private KmDataGridView dgv;

		private KmCheckBox chkPowerLogScale;

		private KmButton btnCancel;

		private KmButton btnOk;

		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;

		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;

		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn3;

		private System.Windows.Forms.DataGridViewTextBoxColumn clmDisplayValueName;

		private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmAutoScale;

		private System.Windows.Forms.DataGridViewTextBoxColumn clmScaleMin;

		private System.Windows.Forms.DataGridViewTextBoxColumn clmScaleMax;

		public bool IsFft2d
		{
			get;
			internal set;
		}

		public bool IsFft3d
		{
			get;
			internal set;
		}

		public bool IsCuttingCond2d
		{
			get;
			internal set;
		}

		public bool IsPowerAxisLogarithmic
		{
			get;
			set;
		}

		/// <summary>
		/// Needs at least two entries, or three when IsFft3d is set, because ConfigToCtrl indexes
		/// them directly; CtrlToConfig reads one grid row per entry.
		/// </summary>
		public List<GraphScaleConfig> Items { get; set; } = new List<GraphScaleConfig>();


		/// <summary>
		/// Entry i lets item i keep a negative minimum in btnOk_Click; indexes past the list go
		/// through ValueOrDefault.
		/// </summary>
		public List<bool> ItemIsSupportedMinusScales { get; set; } = new List<bool>();


		/// <summary>
		/// Resource strings replace the designer captions, so this must run after
		/// InitializeComponent has created the controls.
		/// </summary>
		public SelectFftGraphScaleForm()
		{
			InitializeComponent();
			ControlMixIn.ChangeFont(this);
			Gui.Init(this);
			clmDisplayValueName.HeaderText = ResStr(11);
			clmAutoScale.HeaderText = ResStr(12);
			clmScaleMin.HeaderText = ResStr(13);
			clmScaleMax.HeaderText = ResStr(14);
			chkPowerLogScale.Text = ResStr(15);
			btnCancel.Text = ResStr(16);
		}

		private static string ResStr(int no)
		{
			return Program.ResStr.Get("SelectFftGraphScaleForm", no);
		}

		private void SelectFftGraphScaleForm_Load(object sender, EventArgs e)
		{
			ConfigToCtrl();
		}

		private void ConfigToCtrl()
		{
			// Both FFT modes fill the same first two rows, and IsFft3d adds a third below. Values
			// use up to four decimals, e.g. 0.123456 becomes "0.1235".
			if (IsFft2d || IsFft3d)
			{
				Text = ResStr(1);
				dgv.RowCount = 2;
				GraphScaleConfig graphScaleConfig = Items[0];
				dgv[clmDisplayValueName, 0].Value = ResStr(2);
				dgv[clmAutoScale, 0].Value = graphScaleConfig.IsAutoScale;
				dgv[clmScaleMax, 0].Value = graphScaleConfig.Maximum.ToString("0.####");
				dgv[clmScaleMin, 0].Value = graphScaleConfig.Minimum.ToString("0.####");
				graphScaleConfig = Items[1];
				dgv[clmDisplayValueName, 1].Value = ResStr(3);
				dgv[clmAutoScale, 1].Value = graphScaleConfig.IsAutoScale;
				dgv[clmScaleMax, 1].Value = graphScaleConfig.Maximum.ToString("0.####");
				dgv[clmScaleMin, 1].Value = graphScaleConfig.Minimum.ToString("0.####");
				chkPowerLogScale.Checked = IsPowerAxisLogarithmic;
			}
			else
			{
				// With no mode flag set this throws during Load, so a flag must be set before the
				// dialog is shown.
				if (!IsCuttingCond2d)
				{
					throw new NotSupportedException();
				}
				Text = ResStr(4);
				dgv.RowCount = 2;
				GraphScaleConfig graphScaleConfig2 = Items[0];
				dgv[clmDisplayValueName, 0].Value = ResStr(5);
				dgv[clmAutoScale, 0].Value = graphScaleConfig2.IsAutoScale;
				dgv[clmScaleMax, 0].Value = graphScaleConfig2.Maximum.ToString("0.####");
				dgv[clmScaleMin, 0].Value = graphScaleConfig2.Minimum.ToString("0.####");
				graphScaleConfig2 = Items[1];
				dgv[clmDisplayValueName, 1].Value = ResStr(6);
				dgv[clmAutoScale, 1].Value = graphScaleConfig2.IsAutoScale;
				dgv[clmScaleMax, 1].Value = graphScaleConfig2.Maximum.ToString("0.####");
				dgv[clmScaleMin, 1].Value = graphScaleConfig2.Minimum.ToString("0.####");
				chkPowerLogScale.Visible = false;
			}
			// Overrides the title set above; the third row uses three decimals passed through
			// FormatTimeStyle.
			if (IsFft3d)
			{
				Text = ResStr(7);
				dgv.RowCount = 3;
				dgv[clmDisplayValueName, 2].Value = ResStr(8);
				GraphScaleConfig graphScaleConfig3 = Items[2];
				dgv[clmAutoScale, 2].Value = graphScaleConfig3.IsAutoScale;
				dgv[clmScaleMax, 2].Value = FormatTimeStyle(graphScaleConfig3.Maximum.ToString("0.###"));
				dgv[clmScaleMin, 2].Value = FormatTimeStyle(graphScaleConfig3.Minimum.ToString("0.###"));
			}
			foreach (DataGridViewRow item in dgv.Rows.ToList())
			{
				item.Cell(clmScaleMax).SetReadOnly(false);
				item.Cell(clmScaleMin).SetReadOnly(false);
			}
		}

		private void CtrlToConfig()
		{
			// Row 2 is parsed by stripping colons, so "00:01:30.500" gives 130.5, the hhmmss
			// digits as one number rather than seconds. For other rows an empty cell gives 0.
			for (int i = 0; i < Items.Count; i++)
			{
				GraphScaleConfig graphScaleConfig = Items[i];
				if (IsTimeScale(i))
				{
					graphScaleConfig.Minimum = (double)ParseTimeStyle(dgv[clmScaleMin.Index, i].GetValue(""));
					graphScaleConfig.Maximum = (double)ParseTimeStyle(dgv[clmScaleMax.Index, i].GetValue(""));
				}
				else
				{
					GraphScaleConfig graphScaleConfig2 = graphScaleConfig;
					object value = dgv[clmScaleMin, i].AsText().Value;
					graphScaleConfig2.Minimum = ((value == null) ? 0f : value.ToString().ToFloat());
					GraphScaleConfig graphScaleConfig3 = graphScaleConfig;
					value = dgv[clmScaleMax, i].AsText().Value;
					graphScaleConfig3.Maximum = ((value == null) ? 0f : value.ToString().ToFloat());
				}
				// An unchecked box or a non-bool value yields false.
				graphScaleConfig.IsAutoScale = (dgv[clmAutoScale, i].AsCheck().Value as bool?).GetValueOrDefault();
			}
			IsPowerAxisLogarithmic = chkPowerLogScale.Checked;
		}

		/// <summary>
		/// Only index 2 counts, whatever the mode; only IsFft3d creates a third row.
		/// </summary>
		private bool IsTimeScale(int index)
		{
			return 2 == index;
		}

		/// <summary>
		/// Unparsable text gives 0, since TryParse leaves the default value in result.
		/// </summary>
		private decimal ParseTimeStyle(string raw)
		{
			decimal.TryParse((raw ?? "").Replace(":", ""), out var result);
			return result;
		}

		private void btnOk_Click(object sender, EventArgs e)
		{
			CtrlToConfig();
			// First pass: a negative minimum is rejected unless auto-scale is on or the item
			// allows it. Second pass: the minimum must be below the maximum. On failure the
			// offending cell is selected and the dialog stays open.
			for (int i = 0; i < Items.Count; i++)
			{
				GraphScaleConfig graphScaleConfig = Items[i];
				bool vOrD = ItemIsSupportedMinusScales.ValueOrDefault(i);
				if (graphScaleConfig.Minimum < 0.0 && !graphScaleConfig.IsAutoScale && !vOrD)
				{
					dgv[clmScaleMin, i].Selected = true;
					Program.ShowErrMsgBox(ResStr(9), MsgBoxButtons.OK);
					return;
				}
			}
			for (int j = 0; j < Items.Count; j++)
			{
				GraphScaleConfig graphScaleConfig2 = Items[j];
				if (graphScaleConfig2.Minimum >= graphScaleConfig2.Maximum && !graphScaleConfig2.IsAutoScale)
				{
					dgv[clmScaleMax, j].Selected = true;
					Program.ShowErrMsgBox(ResStr(10), MsgBoxButtons.OK);
					return;
				}
			}
			base.DialogResult = DialogResult.OK;
			Close();
		}

		private void btnCancel_Click(object sender, EventArgs e)
		{
			base.DialogResult = DialogResult.Cancel;
			Close();
		}

		/// <summary>
		/// Columns 2 and 3 are min and max, so this targets row 2's time cells. For editing it
		/// shows the packed number, e.g. "01:02:03.500" becomes "10203.5".
		/// </summary>
		private void dgv_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
		{
			if (e.ColumnIndex >= 2 && e.RowIndex == 2)
			{
				string value = dgv[e.ColumnIndex, e.RowIndex].GetValue("");
				decimal.TryParse((value ?? "").Replace(":", ""), out var result);
				dgv[e.ColumnIndex, e.RowIndex].Value = result.ToString("0.###");
			}
		}

		/// <summary>
		/// Turns the edited number back into time text so the cell shows hh:mm:ss.fff again.
		/// </summary>
		private void dgv_CellEndEdit(object sender, DataGridViewCellEventArgs e)
		{
			if (e.ColumnIndex >= 2 && e.RowIndex == 2)
			{
				double value = dgv[e.ColumnIndex, e.RowIndex].GetValue(0.0);
				string value2 = FormatTimeStyle(value.ToString("0.###") ?? "");
				dgv[e.ColumnIndex, e.RowIndex].Value = value2;
			}
		}

		/// <summary>
		/// Reads the digits as hhmmss. For example, 10203.5 gives whole 10203, seconds 3, rest 102,
		/// minutes 2, hours 1, fraction .5, and so "01:02:03.500". Unparsable input, or 60 or more
		/// seconds or minutes, yields "00:00:00.000".
		/// </summary>
		private static string FormatTimeStyle(string val)
		{
			if (!decimal.TryParse(val.Replace(":", ""), out var result))
			{
				result = decimal.MinValue;
			}
			string text = "";
			if (result != decimal.MinValue)
			{
				int wholePart = (int)result;
				int seconds = wholePart % 100;
				int hoursAndMinutes = wholePart / 100;
				int minutes = hoursAndMinutes % 100;
				int hours = hoursAndMinutes / 100;
				decimal secondsWithFraction = (decimal)seconds + result % 1m;
				text = ((seconds < 60 && minutes < 60)
					? $"{hours:00}:{minutes:00}:{secondsWithFraction:00.000}"
					: "00:00:00.000");
			}
			else
			{
				text = "00:00:00.000";
			}
			return text;
		}

		private void checkBoxEx1_CheckedChanged(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Disposes the designer container before the base dialog releases its own resources.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Columns are added in the order name, auto, min, max. The edit handlers rely on this
		/// through their ColumnIndex &gt;= 2 test. The constructor later replaces the header texts
		/// set here.
		/// </summary>
		private void InitializeComponent()
		{
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
			Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SelectFftGraphScaleForm));
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
			dgv = new KmDataGridView();
			clmDisplayValueName = new System.Windows.Forms.DataGridViewTextBoxColumn();
			clmAutoScale = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
			clmScaleMin = new System.Windows.Forms.DataGridViewTextBoxColumn();
			clmScaleMax = new System.Windows.Forms.DataGridViewTextBoxColumn();
			chkPowerLogScale = new KmCheckBox();
			btnOk = new KmButton();
			btnCancel = new KmButton();
			dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			dataGridViewTextBoxColumn3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			pnlMenu.SuspendLayout();
			pnlMain.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)dgv).BeginInit();
			SuspendLayout();
			pnlMenu.Controls.Add(btnOk);
			pnlMenu.Controls.Add(btnCancel);
			pnlMenu.Location = new System.Drawing.Point(0, 191);
			pnlMenu.Size = new System.Drawing.Size(614, 40);
			pnlMain.Controls.Add(dgv);
			pnlMain.Controls.Add(chkPowerLogScale);
			pnlMain.Padding = new System.Windows.Forms.Padding(6);
			pnlMain.Size = new System.Drawing.Size(614, 183);
			dgv.AllowUserToAddRows = false;
			dgv.AllowUserToDeleteRows = false;
			dgv.AllowUserToResizeColumns = false;
			dgv.AllowUserToResizeRows = false;
			dgv.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
			dgv.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
			dataGridViewCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
			dataGridViewCellStyle.BackColor = System.Drawing.SystemColors.Control;
			dataGridViewCellStyle.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
			dataGridViewCellStyle.ForeColor = System.Drawing.SystemColors.WindowText;
			dataGridViewCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
			dataGridViewCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
			dataGridViewCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
			dgv.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle;
			dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			dgv.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[]
			{
				clmDisplayValueName,
				clmAutoScale,
				clmScaleMin,
				clmScaleMax
			});
			dgv.Dock = System.Windows.Forms.DockStyle.Fill;
			dgv.DoubleBuffered = true;
			dgv.HideSelection = false;
			dgv.Location = new System.Drawing.Point(6, 6);
			dataGridViewMouseOverCellStyle.BackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle.ColumnFrozenIgnore = false;
			dataGridViewMouseOverCellStyle.ForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle.RowFrozenIgnore = false;
			dataGridViewMouseOverCellStyle.SelectionBackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle.SelectionForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.Row;
			dgv.MouseOverCellStyle = dataGridViewMouseOverCellStyle;
			dgv.MultiSelect = false;
			dgv.Name = "dgv";
			dgv.ReadOnlyCellSkip = false;
			dgv.RowHeadersVisible = false;
			dgv.RowTemplate.Height = 26;
			dgv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			dgv.ShowCellErrors = false;
			dgv.ShowCellToolTips = false;
			dgv.ShowEditingIcon = false;
			dgv.ShowRowErrors = false;
			dgv.Size = new System.Drawing.Size(602, 138);
			dgv.TabIndex = 4;
			dgv.UseEditMenu = false;
			dgv.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.AutoBlue;
			dgv.CellBeginEdit += new System.Windows.Forms.DataGridViewCellCancelEventHandler(dgv_CellBeginEdit);
			dgv.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(dgv_CellEndEdit);
			clmDisplayValueName.HeaderText = "||名称||";
			clmDisplayValueName.Name = "clmDisplayValueName";
			clmDisplayValueName.ReadOnly = true;
			clmDisplayValueName.Resizable = System.Windows.Forms.DataGridViewTriState.False;
			clmDisplayValueName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			clmDisplayValueName.Width = 250;
			clmAutoScale.HeaderText = "||オート||";
			clmAutoScale.Name = "clmAutoScale";
			clmAutoScale.Width = 80;
			clmScaleMin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			dataGridViewCellStyle2.NullValue = "0";
			clmScaleMin.DefaultCellStyle = dataGridViewCellStyle2;
			clmScaleMin.HeaderText = "||最小||";
			clmScaleMin.Name = "clmScaleMin";
			clmScaleMin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			clmScaleMax.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			dataGridViewCellStyle3.NullValue = "0";
			clmScaleMax.DefaultCellStyle = dataGridViewCellStyle3;
			clmScaleMax.HeaderText = "||最大||";
			clmScaleMax.Name = "clmScaleMax";
			clmScaleMax.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			chkPowerLogScale.BackgroundImage = (System.Drawing.Image)resources.GetObject("chkPowerLogScale.BackgroundImage");
			chkPowerLogScale.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			chkPowerLogScale.Dock = System.Windows.Forms.DockStyle.Bottom;
			chkPowerLogScale.FillColor = System.Drawing.Color.Transparent;
			chkPowerLogScale.FillColor2 = System.Drawing.Color.Transparent;
			chkPowerLogScale.Font = new System.Drawing.Font("MS UI Gothic", 12f);
			chkPowerLogScale.Location = new System.Drawing.Point(6, 144);
			chkPowerLogScale.Name = "chkPowerLogScale";
			chkPowerLogScale.PressColorRate = 80;
			chkPowerLogScale.Size = new System.Drawing.Size(602, 33);
			chkPowerLogScale.Style = Ralvero.Common.UI.ButtonStyle.Button;
			chkPowerLogScale.TabIndex = 18;
			chkPowerLogScale.Text = "||パワー[(mv/g)^2]軸 ログスケール表示||";
			chkPowerLogScale.UseVisualStyleBackColor = true;
			btnOk.BackgroundImage = (System.Drawing.Image)resources.GetObject("btnOk.BackgroundImage");
			btnOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			btnOk.BackgroundSize = 0;
			btnOk.DisabledImage = null;
			btnOk.Dock = System.Windows.Forms.DockStyle.Right;
			btnOk.EnabledImage = null;
			btnOk.FillColor = System.Drawing.Color.Transparent;
			btnOk.FillColor2 = System.Drawing.Color.Transparent;
			btnOk.Font = new System.Drawing.Font("MS UI Gothic", 12f);
			btnOk.Image = Ralvero.VALVARIO.KMV.Properties.Resources.Ok15;
			btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			btnOk.Location = new System.Drawing.Point(332, 2);
			btnOk.Name = "btnOk";
			btnOk.Size = new System.Drawing.Size(140, 36);
			btnOk.Style = Ralvero.Common.UI.ButtonStyle.Button;
			btnOk.TabIndex = 5;
			btnOk.Text = "OK";
			btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			btnOk.UseVisualStyleBackColor = true;
			btnOk.Click += new System.EventHandler(btnOk_Click);
			btnCancel.BackgroundImage = (System.Drawing.Image)resources.GetObject("btnCancel.BackgroundImage");
			btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			btnCancel.BackgroundSize = 0;
			btnCancel.DisabledImage = null;
			btnCancel.Dock = System.Windows.Forms.DockStyle.Right;
			btnCancel.EnabledImage = null;
			btnCancel.FillColor = System.Drawing.Color.Transparent;
			btnCancel.FillColor2 = System.Drawing.Color.Transparent;
			btnCancel.Font = new System.Drawing.Font("MS UI Gothic", 12f);
			btnCancel.Image = Ralvero.VALVARIO.KMV.Properties.Resources.Cancel15;
			btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			btnCancel.Location = new System.Drawing.Point(472, 2);
			btnCancel.Name = "btnCancel";
			btnCancel.Size = new System.Drawing.Size(140, 36);
			btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Button;
			btnCancel.TabIndex = 4;
			btnCancel.Text = "||キャンセル||";
			btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			btnCancel.UseVisualStyleBackColor = true;
			btnCancel.Click += new System.EventHandler(btnCancel_Click);
			dataGridViewTextBoxColumn1.HeaderText = "||名称||";
			dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
			dataGridViewTextBoxColumn1.ReadOnly = true;
			dataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.False;
			dataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			dataGridViewTextBoxColumn1.Width = 130;
			dataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			dataGridViewCellStyle4.NullValue = "0";
			dataGridViewTextBoxColumn2.DefaultCellStyle = dataGridViewCellStyle4;
			dataGridViewTextBoxColumn2.HeaderText = "||最小||";
			dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
			dataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			dataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			dataGridViewCellStyle5.NullValue = "0";
			dataGridViewTextBoxColumn3.DefaultCellStyle = dataGridViewCellStyle5;
			dataGridViewTextBoxColumn3.HeaderText = "||最大||";
			dataGridViewTextBoxColumn3.Name = "dataGridViewTextBoxColumn3";
			dataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			base.ClientSize = new System.Drawing.Size(614, 231);
			base.Name = "SelectFftGraphScaleForm";
			Text = "SelectFftGraphScaleForm";
			base.Load += new System.EventHandler(SelectFftGraphScaleForm_Load);
			pnlMenu.ResumeLayout(false);
			pnlMain.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)dgv).EndInit();
			ResumeLayout(false);
		}
	}
}
