using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMVL.AppDashboards;

namespace Ralvero.VALVARIO.KMV.McOperationViews
{
	/// <summary>
	/// The real-time operation status: what each machine's path is doing now (its latest operation today), since
	/// when, in which program and process, and how long its programs ran today. Read again every refresh span.
	/// </summary>
	public class OperationViewSeq
	{
		public OperationViewSeq(AppDashboardSeq dashboardSeq)
		{
			DashboardSeq = dashboardSeq ?? new AppDashboardSeq();
		}

		public AppDashboardSeq DashboardSeq { get; }

		/// <summary>The machines shown (null: all the user can see).</summary>
		public List<string> McIds { get; set; }

		/// <summary>How the dashboard creates the window.</summary>
		public static Func<AppDashboardSeq, Form> GetFormFunc() => seq => new McOperationViewForm(new OperationViewSeq(seq));

		public void Show() => Program.AddChildForm(new McOperationViewForm(this));

		/// <summary>One row per machine and path: the latest operation of today and today's running time.</summary>
		public List<McOperationRow> ReadRows(DateTime now)
		{
			var mcs = Program.DbManager.GetMcList().Where(x => McIds == null || McIds.Contains(x.McId)).ToList();
			var ops = Operations.ReadAll(mcs, now.Date, now);
			var rows = new List<McOperationRow>();
			foreach (var mc in mcs)
			{
				var mine = ops.Where(x => x.McInfo?.McId == mc.McId).ToList();
				foreach (var path in mine.Select(x => x.PathNo).DefaultIfEmpty(0).Distinct().OrderBy(x => x))
				{
					var pathOps = mine.Where(x => x.PathNo == path).ToList();
					var last = pathOps.OrderBy(x => x.BeginDate).LastOrDefault();
					rows.Add(new McOperationRow
					{
						McInfo = mc,
						PathNo = path,
						Operation = last,
						RunTime = TimeSpan.FromSeconds(pathOps.Where(x => x.Type.IsPrgExec(true)).Sum(x => (x.EndDate - x.BeginDate).TotalSeconds)),
					});
				}
			}
			return rows;
		}
	}

	/// <summary>A row of the status: a path of a machine and what it does now (Operation null: nothing today).</summary>
	public class McOperationRow
	{
		public MachineInfo McInfo { get; set; }
		public int PathNo { get; set; }
		public Operation Operation { get; set; }
		public TimeSpan RunTime { get; set; }
	}

	public class McOperationViewForm : MdiChildFormBase, IDashboardApp
	{
		private readonly KmDataGridView grid = new KmDataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, RowHeadersVisible = false, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill };
		private readonly Timer timer = new Timer { Interval = 10000 };
		private readonly KmButton btnRefresh = new KmButton { Dock = DockStyle.Left, Width = 140 };

		public McOperationViewForm(OperationViewSeq seq)
		{
			Seq = seq;
			Text = ResStr(1);
			ConfigPanelVisible = false;
			pnlMain.Controls.Add(grid);
			pnlTool.Controls.Add(btnRefresh);
			btnRefresh.Text = ResStr(2);
			grid.ColumnCount = 7;
			for (var i = 0; i < 7; i++) grid.Columns[i].HeaderText = ResStr(3 + i);
			btnRefresh.Click += (_, _) => Skin.ExceptionMsg(Draw);
			timer.Tick += (_, _) => Skin.ExceptionResult(Draw);
			Load += (_, _) =>
			{
				Skin.ExceptionMsg(Draw);
				timer.Start();
			};
			FormClosed += (_, _) => timer.Dispose();
		}

		public static string GetMenuId() => "McOperationView";

		public override string MenuId => GetMenuId();

		public OperationViewSeq Seq { get; }

		public AppDashboardSeq DashboardSeq => Seq.DashboardSeq;

		/// <summary>Reads the machines' operations and shows them.</summary>
		public void Draw()
		{
			var rows = Seq.ReadRows(DateTime.Now);
			grid.Rows.Clear();
			foreach (var row in rows)
			{
				var op = row.Operation;
				var i = grid.Rows.Add(row.McInfo.Name, row.PathNo + 1,
					op == null ? ResStr(10) : op.Type.Name(),
					op?.BeginDate.ToString("HH:mm:ss") ?? "",
					op?.PrgName ?? "",
					op?.ProcessName ?? "",
					$"{(int)row.RunTime.TotalHours}:{row.RunTime.Minutes:00}");
				if (op != null) grid.Rows[i].Cells[2].Style.BackColor = Gui.GetBarGraphColor((int)op.Type);
				grid.Rows[i].Tag = row;
			}
		}

		public void UpdateAction(UpdateActionArgs args) => Skin.ExceptionMsg(Draw);

		public void SelectMcAction(UpdateActionArgs args)
		{
			Seq.McIds = args.McIdList.ToList();
			Skin.ExceptionMsg(Draw);
		}

		public bool OpenTimeChartAction(OpenTimeChartActionArgs args) => false;

		private static string ResStr(int no) => Program.ResStr.Get(nameof(McOperationViewForm), no);
	}
}
