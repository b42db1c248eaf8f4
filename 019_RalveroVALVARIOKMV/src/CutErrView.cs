/*
 * Shows the selected machine's alarms as a one-column grid of distinct alarm strings, and lets the
 * grid and the time chart drive each other. Init stores the CutResultSeq and rebuilds the rows now
 * and on every SelectedMcChanged, so AlarmList is read only after Init has set Seq. Choosing a row
 * highlights the time range of every alarm that McAlarm.Analays splits into an item with the same
 * string. Select(date) goes the other way: it finds the alarm that covers the date and selects its
 * matching row.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static Ralvero.VALVARIO.KMLib.Powers.Analyzer;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>窚の時系列データで,チャャトコンポネント虐COMBOBOXで選択する盄の窚のトレンド表示を行うチャャー</summary>
	public class CutErrView : CutViewBase
	{
		private IContainer components;
		private KmDataGridView dgvSpan;
		private DataGridViewTextBoxColumn clmErrStr;

		public CutErrView()
		{
			InitializeComponent();

			// In design mode this returns before Gui.Init and before the header text is read from
			// resources.
			if (Program.IsDesignMode) return; // インストールするとVisualStudioがクラッシュする魔対片

			Gui.Init(this);

			clmErrStr.HeaderText = ResStr(2);
		}
		/// <summary>最大値が全盄で同じなので0で写らん</summary>
		public override double GetMaxValue(CutResultTrendInfo info)
		{
			return 0;
		}
		private int SelectedIndex
		{
			get
			{
				// The value is -1 when nothing is selected, and SelectedError2 then returns an
				// empty McAlarm.
				var i = -1;
				if (dgvSpan.SelectedRows.Count >= 1)
				{
					i = (dgvSpan.SelectedRows[0]).Index;
				}

				return i;
			}
		}
		private McAlarm SelectedError2
		{
			get
			{
				var i = SelectedIndex;
				// Row indexes match DistinctAlarmList indexes because OnSelectedMcChanged fills
				// the rows in list order.
				if (DistinctAlarmList.ContainsIndex(i).Not()) return new McAlarm();

				return DistinctAlarmList[i];
			}
		}
		private List<McAlarm> DistinctAlarmList { get; } = new List<McAlarm>();

		private List<McAlarm> AlarmList => Seq.SelectedMc.AlarmList;

		public override void Init(CutResultSeq seq)
		{
			Seq = seq;

			Seq.SelectedMcChanged += (_, _) => OnSelectedMcChanged();

			OnSelectedMcChanged();
		}
		private void OnSelectedMcChanged()
		{
			DistinctAlarmList.Clear();
			foreach (var el in AlarmList)
			{
				var analyzed = McAlarm.Analays(el);

				foreach (var item in analyzed)
				{
					// Items count as duplicates when their "\n"-joined alarm strings are equal, so
					// only the first item with each string gets a row.
					if (DistinctAlarmList.Any(x => x.GetAlarmStr("\n") == item.GetAlarmStr("\n")).Not())
						DistinctAlarmList.Add(item);
				}
			}

			// Selections are cleared here so that the check at the end can put the selection on
			// row 0.
			foreach (DataGridViewRow row in dgvSpan.Rows.ToList())
			{
				row.Selected = false;
			}
			dgvSpan.RowCount = DistinctAlarmList.Count;
			for (int index = 0; index < DistinctAlarmList.Count; index++)
			{
				dgvSpan[clmErrStr, index].Value = DistinctAlarmList[index].GetAlarmStr("\n");
				// The Tag keeps the McAlarm so that Select can compare rows with alarms.
				dgvSpan.Rows[index].Tag = DistinctAlarmList[index];
			}

			if (dgvSpan.SelectedRows.Count <= 0 && dgvSpan.Rows.Count >= 1)
			{
				dgvSpan.Rows[0].Selected = true;
			}
		}

		public override void Select(DateTime date)
		{
			int selindex = -1;

			var targetErr = new McAlarm();
			foreach (var el in AlarmList)
			{
				// If several ranges cover the date, the last one in AlarmList wins; if none does,
				// the empty McAlarm matches no row.
				if (date.IsBetween(el.BeginDate, el.EndDate)) targetErr = el;
			}

			for (int i = 0; i < dgvSpan.RowCount; i++)
			{
				var selectedErrs = McAlarm.Analays(targetErr); // 異常を種類ごとに分解

				string selectedMcErr = ((McAlarm)dgvSpan.Rows[i].Tag).GetAlarmStr("\n");

				// If several rows match, the last index wins.
				foreach (var _ in selectedErrs.Where(err => selectedMcErr == err.GetAlarmStr("\n"))) selindex = i;
			}

			// The selection changes only when the row differs from the current one, so
			// SelectionChanged does not fire again for the same row.
			if (selindex >= 0 && selindex != SelectedIndex && selindex < dgvSpan.RowCount)
			{
				dgvSpan.ClearSelection();
				dgvSpan[0, selindex].Selected = true;
			}
		}

		private void dgvSpan_SelectionChanged(object sender, EventArgs e)
		{
			var hlites = AlarmList
				.Where(err => McAlarm.Analays(err).Any(x => x.GetAlarmStr("\n") == SelectedError2.GetAlarmStr("\n"))) // 前と窚同じもののみ
				.Select(err => new DateTimeRange() { BeginDate = err.BeginDate, EndDate = err.EndDate })
				.Cast<IDateTimeRange>()
				.ToList();
			SetHighLights(hlites);
		}

		/// <summary>この窚で使供ResourceString</summary>
		private static string ResStr(int no)
		{
			return Program.ResStr.Get("CutErrView", no);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.dgvSpan = new KmDataGridView();
			this.clmErrStr = new DataGridViewTextBoxColumn();
			((ISupportInitialize)(this.dgvSpan)).BeginInit();
			this.SuspendLayout();
			// 
			// dgvSpan
			// 
			this.dgvSpan.AllowUserToAddRows = false;
			this.dgvSpan.AllowUserToDeleteRows = false;
			this.dgvSpan.AllowUserToResizeColumns = false;
			this.dgvSpan.AllowUserToResizeRows = false;
			this.dgvSpan.BorderColor = SystemColors.ControlDarkDark;
			this.dgvSpan.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
			this.dgvSpan.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dgvSpan.Columns.AddRange(new DataGridViewColumn[] {
			this.clmErrStr});
			this.dgvSpan.Dock = DockStyle.Fill;
			this.dgvSpan.DoubleBuffered = true;
			this.dgvSpan.HideSelection = false;
			this.dgvSpan.Location = new Point(0, 0);
			this.dgvSpan.Name = "dgvSpan";
			this.dgvSpan.ReadOnlyCellSkip = false;
			this.dgvSpan.RowHeadersVisible = false;
			this.dgvSpan.RowTemplate.Height = 30;
			this.dgvSpan.ScrollBars = ScrollBars.Vertical;
			this.dgvSpan.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
			this.dgvSpan.ShowCellErrors = false;
			this.dgvSpan.ShowCellToolTips = false;
			this.dgvSpan.ShowEditingIcon = false;
			this.dgvSpan.ShowRowErrors = false;
			this.dgvSpan.Size = new Size(1280, 300);
			this.dgvSpan.TabIndex = 2;
			this.dgvSpan.UseEditMenu = false;
			this.dgvSpan.VisualStyle = DataGridViewVisualStyle.Dark;
			this.dgvSpan.SelectionChanged += new EventHandler(this.dgvSpan_SelectionChanged);
			// 
			// clmErrStr
			// 
			this.clmErrStr.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
			this.clmErrStr.FillWeight = 5F;
			this.clmErrStr.HeaderText = "||アラーム内容||";
			this.clmErrStr.Name = "clmErrStr";
			this.clmErrStr.ReadOnly = true;
			// 
			// CutErrView
			// 
			this.AutoScaleDimensions = new SizeF(6F, 12F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.Controls.Add(this.dgvSpan);
			this.Name = "CutErrView";
			((ISupportInitialize)(this.dgvSpan)).EndInit();
			this.ResumeLayout(false);
		}
	}
}
