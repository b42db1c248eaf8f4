/*
 * Shows a child window listing the daily operation rate of each machine over a date range.
 * SearchConfig holds the selected machine ids and the sort settings: it is filled from
 * Program.EditedConfig on Load and copied back on FormClosed, so the next window starts with the
 * same choice. The update button runs Draw. Draw builds a daily aggregate condition, asks the
 * service for the rates under a progress display, turns the results into RunningTimeRateModel rows
 * with machine names, sorts them by the configured column and binds them. The grid's
 * CellFormatting then colours each rate against the server's thresholds.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.OperationRates;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.OperationRates;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Controls;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>
	/// The operation-rate monitor: the daily operation rate of the chosen machines in a period, as
	/// the server aggregates it, each rate coloured by the thresholds (good / bad).
	/// </summary>
	public class OperationRateForm : MdiChildFormBase
	{
		/// <summary>
		/// With the title box hidden, the date range always applies.
		/// </summary>
		private readonly CheckableDateRangeCtrl dateRange = new CheckableDateRangeCtrl { Dock = DockStyle.Top, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, TitleCheckBoxVisible = false };
		private readonly CheckableMcSelectCtrl mcSelect = new CheckableMcSelectCtrl { Dock = DockStyle.Top, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink };
		private readonly KmButton btnUpdate = new KmButton { Dock = DockStyle.Right, Width = 100 };
		private readonly KmButton btnThreshold = new KmButton { Dock = DockStyle.Right, Width = 100 };
		/// <summary>
		/// Columns come from GridDisplayInfo in the constructor, so automatic column generation is
		/// off.
		/// </summary>
		private readonly KmDataGridView dgv = new KmDataGridView { Dock = DockStyle.Fill, ReadOnly = true, AutoGenerateColumns = false };

		/// <summary>The machines and sort order searched last.</summary>
		private RunningTimeRateReportSearchConfig SearchConfig { get; } = new RunningTimeRateReportSearchConfig();

		public static string GetMenuId() => "OperationRate";

		public override string MenuId => GetMenuId();

		public OperationRateForm()
		{
			Text = ResStr(1);
			ClientSize = new Size(1264, 681);
			ConfigTitle = ResStr(2);
			dateRange.Text = ResStr(3);
			mcSelect.Text = ResStr(4);
			btnUpdate.Text = ResStr(5);
			btnThreshold.Text = ResStr(6);
			// The default period runs from seven days ago through today.
			dateRange.SetValue(DateTime.Today.AddDays(-7), DateTime.Today);
			pnlConfig.Controls.Add(mcSelect);
			// Added after mcSelect, so it docks above it at the top of the panel.
			pnlConfig.Controls.Add(dateRange);
			pnlConfig.Controls.SetChildIndex(pnlConfigTool, 0);
			pnlConfigTool.Controls.Add(btnThreshold);
			pnlConfigTool.Controls.Add(btnUpdate);
			pnlMain.Controls.Add(dgv);
			ToolPanelVisible = false;
			foreach (var info in GridDisplayInfo.GetDisplayColumns(typeof(RunningTimeRateModel), null))
			{
				dgv.Columns.Add(info.ToColumn(dgv));
			}
			dgv.CellFormatting += Dgv_CellFormatting;
			btnUpdate.Click += (_, _) => Draw();
			btnThreshold.Click += (_, _) => OperationRateThresholdForm.ShowDialog();
			// The selector fetches the full machine list only when it needs one.
			mcSelect.GetMcInfosFunc = () => Program.DbManager.GetMcList();
			Load += (_, _) =>
			{
				// SearchConfig is filled from the shared config here and written back at close, so
				// changes inside the window reach the shared config only then.
				SearchConfig.CopyFrom(Program.EditedConfig.RunningTimeRateReportSearch);
				var mcs = Program.DbManager.GetMcList();
				// Only machines that are both in the current machine list and in the saved ids are
				// restored; saved ids no longer in the list are dropped.
				mcSelect.McInfos = mcs.Where(x => SearchConfig.SelectedMcIdList.Contains(x.McId)).ToList();
				// The title box is checked only when ids were saved; unchecked means all machines.
				mcSelect.TitleChecked = SearchConfig.SelectedMcIdList.Count > 0;
			};
			FormClosed += (_, _) => Program.EditedConfig.RunningTimeRateReportSearch.CopyFrom(SearchConfig);
		}

		/// <summary>Searches the daily rates of the chosen machines (all machines when none is chosen).</summary>
		private void Draw()
		{
			var (from, to) = dateRange.GetValue();
			// With the title box unchecked an empty list is stored, which also turns
			// McIdFilterEnabled off, so every machine is searched.
			SearchConfig.SelectedMcIdList = mcSelect.TitleChecked ? mcSelect.McInfos.Select(x => x.McId).ToList() : new List<string>();
			var condition = new AggregateSearchCondition
			{
				FromDate = from,
				ToDate = to,
				McIdFilterEnabled = SearchConfig.SelectedMcIdList.Count > 0,
				SelectedMcIdList = SearchConfig.SelectedMcIdList,
				SelectedAggregateType = AggregateType.Daily,
			};
			// The service call runs inside Skin.Progress with the window title; its result feeds
			// the rows below.
			var result = Skin.Progress(Text, () => Program.Service.GetAggregatedDailyOperationRate(condition));
			// ToDictionary needs each McId only once; a result whose machine is not in the list
			// gets the name "".
			var names = Program.DbManager.GetMcList().ToDictionary(x => x.McId, x => x.Name);
			var rows = result.ResultList.Select(x => new RunningTimeRateModel
			{
				McId = x.McId,
				McName = names.ValueOrDefault(x.McId) ?? "",
				Date = x.Date,
				OperationRate = x.OperationRate,
			});
			// SortColumn names a property of the row model; a name that matches none, e.g. "Foo",
			// sorts by McId instead.
			var prop = typeof(RunningTimeRateModel).GetProperty(SearchConfig.SortColumn) ?? typeof(RunningTimeRateModel).GetProperty(nameof(RunningTimeRateModel.McId));
			// The sort key is read by reflection on each row; Acending chooses the direction.
			rows = SearchConfig.Acending ? rows.OrderBy(x => prop.GetValue(x)) : rows.OrderByDescending(x => prop.GetValue(x));
			dgv.DataSource = rows.ToList();
			// A message from the server is shown after the grid has been filled.
			if (result.Message.IsNullOrEmpty().Not()) MsgBox.Show(result.Message, Text);
		}

		/// <summary>Good rates green, bad ones red (the thresholds of the operation rate).</summary>
		private void Dgv_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
		{
			// Only cells of the OperationRate column that hold a double are coloured.
			if (dgv.Columns[e.ColumnIndex].DataPropertyName != nameof(RunningTimeRateModel.OperationRate) || e.Value is double rate == false) return;
			// When the server gives no threshold for the operation rate, a default
			// OperationRateThreshold is used.
			var threshold = OperationRateThresholdMixIn.ServerThresholds.ValueOrDefault(OperationRateValueType.OperationRate) ?? new OperationRateThreshold();
			// Good is tested first, e.g. with Good 80 and Bad 50: 85 turns green, 50 turns pink,
			// and 60 keeps its colour.
			if (rate >= threshold.Good) e.CellStyle.BackColor = Color.PaleGreen;
			else if (rate <= threshold.Bad) e.CellStyle.BackColor = Color.LightPink;
		}

		private static string ResStr(int no) => Program.ResStr.Get(nameof(OperationRateForm), no);
	}
}
