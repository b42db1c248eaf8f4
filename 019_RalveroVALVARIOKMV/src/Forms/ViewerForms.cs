/*
 * Holds the viewer's smaller windows: CutResultForm and McInfoViewForm as child windows, and
 * dialogs for the version, the debug log, the history export settings, power values, crane
 * inspections, run search, welder data, grid columns and time-chart bands. Each places its content
 * in pnlMain. Buttons come from AddButtons, or from AddOkCancelButtons with a callback that either
 * checks that a choice was made or stores the edits and returns true. Most dialogs expose a Config
 * or data property: the caller fills it before the dialog is shown, and Load copies it into the
 * controls. CutResultForm.Search opens CutResultSearchForm and opens the run picked there.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.DataSources;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// The cut-result app: a run's program, trends and graphs (<see cref="CutPrgView"/>). Opened on a
	/// run, or (SearchEnabled) empty with the run search.
	/// </summary>
	public class CutResultForm : MdiChildFormBase
	{
		private readonly CutPrgView view = new CutPrgView { Dock = DockStyle.Fill };
		/// <summary>The run's trends over its time; the view's graphs put their time cursor on it.</summary>
		private readonly CutGraph cutGraph = new CutGraph { Dock = DockStyle.Bottom, Height = 220 };
		private readonly KmButton btnSearch = new KmButton { Dock = DockStyle.Left, Width = 140 };

		public CutResultForm()
		{
			Text = Program.ResStr.Get(nameof(CutResultForm), 1);
			ConfigPanelVisible = false;
			pnlMain.Controls.Add(view);
			// cutGraph is added last, so it docks first and takes the bottom 220 pixels; the view
			// fills the rest.
			pnlMain.Controls.Add(cutGraph);
			view.AttachCutGraphControl(cutGraph);
			btnSearch.Text = Program.ResStr.Get(nameof(CutResultForm), 2);
			pnlTool.Controls.Add(btnSearch);
			btnSearch.Click += (_, _) => Search();
		}

		/// <summary>
		/// Builds a CutResultSeq for the chosen path, shows it, and draws one dated line on
		/// cutGraph for each trend.
		/// </summary>
		public CutResultForm(ICutResult result, int pathIndex, int toolNo, SkinCancelableProgressArgs cancel) : this()
		{
			var seq = new CutResultSeq();
			seq.SetResult(result, pathIndex);
			view.Init(seq);
			// These are the trend sample times at result.TrendInterval, matched to the values by
			// index.
			var dates = result.GetDates(result.TrendInterval);
			foreach (var trend in result.TargetPathResult.Trends)
			{
				var line = new Steema.TeeChart.Styles.Line(cutGraph.Graph.Chart) { Title = result.TrendName(trend.Key) };
				line.XValues.DateTime = true;
				// Only as many points as both lists share are drawn, e.g. 100 dates and 98 values
				// give 98 points.
				for (var i = 0; i < Math.Min(dates.Count, trend.Value.Count); i++) line.Add(dates[i], trend.Value[i]);
			}
			// The title gains the machine name and the run's start time.
			Text += " " + result.Mc.Name + " " + result.BeginDate.ToString("yyyy/MM/dd HH:mm");
			// A negative toolNo leaves the selection alone.
			if (toolNo >= 0) view.Select(toolNo, -1);
		}

		public static string GetMenuId() => "9B6C2A7E-4D13-4F0A-8E55-C1D7A3F92B60";

		public override string MenuId => GetMenuId();

		/// <summary>The run search is shown (opened from the menu).</summary>
		public bool SearchEnabled
		{
			// This reads the button's Visible, which WinForms reports as false while the window
			// itself is not yet shown.
			get => btnSearch.Visible;
			set => btnSearch.Visible = value;
		}

		public void Select(int toolNo, int blockNo) => view.Select(toolNo, blockNo);

		/// <summary>The shortcut the window was opened from (null: none).</summary>
		public KMLib.ShareConfigs.CutResultFormShareConfig ShareConfig { get; private set; }

		/// <summary>Takes the shortcut the window shows: its run's path and tool.</summary>
		public void SetShareConfig(KMLib.ShareConfigs.CutResultFormShareConfig config)
		{
			ShareConfig = config;
			// A negative ToolNo keeps the current selection.
			if (config.ToolNo >= 0) view.Select(config.ToolNo, -1);
		}

		private void Search()
		{
			// The search dialog gets every machine to choose from.
			using (var frm = new Forms.CutResultSearchForm { AllMcs = Program.DbManager.GetMcList() })
			{
				// Nothing happens on cancel or when no run is picked.
				if (frm.ShowDialog(this) != DialogResult.OK || frm.SelectedProcess == null) return;
				var end = frm.SelectedProcess;
				// Opens the picked run through CutResult, using its start date and machine id.
				new CutResult().Show(end.StartDate, -1, end.McId);
			}
		}
	}
}

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>The machine information app (the machine list of the user).</summary>
	public class McInfoViewForm : MdiChildFormBase
	{
		private readonly McInfoView view = new McInfoView { Dock = DockStyle.Fill };

		public McInfoViewForm()
		{
			Text = Program.ResStr.Get(nameof(McInfoViewForm), 1);
			ClientSize = new Size(1264, 681);
			ConfigPanelVisible = false;
			ToolPanelVisible = false;
			pnlMain.Controls.Add(view);
		}

		/// <summary>Opens on the machines of a shortcut file.</summary>
		public static void Show(KMLib.ShareConfigs.MachineInfoShareConfig config)
		{
			var form = new McInfoViewForm();
			// The form is added as a child window before its machines are drawn.
			Program.AddChildForm(form);
			form.view.DrawMcInfos(config.McIds);
		}

		public static string GetMenuId() => "2E7F5B3A-61C8-4A9D-B0E4-53A8C1D6F274";

		public override string MenuId => GetMenuId();
	}

	/// <summary>The version of the viewer.</summary>
	public class VersionForm : KmDialogBase
	{
		private readonly Label lbl = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter };

		public VersionForm()
		{
			Text = "Version";
			ClientSize = new Size(360, 160);
			pnlMain.Controls.Add(lbl);
			AddButtons();
			// The text is built on Load, so a CompanyName set after construction still shows; the
			// new property hides Form.CompanyName, so the caller's value is shown.
			Load += (_, _) => lbl.Text = Program.Name + Environment.NewLine + "Ver." + Application.ProductVersion + Environment.NewLine + CompanyName;
		}

		/// <summary>The user's company (shown under the version).</summary>
		public new string CompanyName { get; set; } = "";
	}

	/// <summary>The developer's window: the viewer's log as it is written.</summary>
	public class DebugForm : DebugFormBase
	{
		private readonly TextBox txt = new TextBox { Dock = DockStyle.Fill, Multiline = true, ScrollBars = ScrollBars.Both, ReadOnly = true };

		public DebugForm()
		{
			Text = "Debug";
			Size = new Size(600, 400);
			Controls.Add(txt);
			// Log.Added may fire off the UI thread; BeginInvoke moves the append onto it, and
			// nothing is appended once the form is disposed.
			Action<DateTime, string> add = (d, s) => { if (IsDisposed.Not()) BeginInvoke((Action)(() => txt.AppendText(d.ToString("HH:mm:ss ") + s + Environment.NewLine))); };
			Log.Added += add;
			// Unsubscribing on close stops the log from calling into the closed window.
			FormClosed += (_, _) => Log.Added -= add;
		}
	}

	/// <summary>
	/// The history types and folder of the automatic history export: the types offered are those
	/// whose search condition serves an export (<see cref="IHistoryExportCondition"/>).
	/// </summary>
	public class HistoryExportForm : KmDialogBase
	{
		private readonly CheckBox chkEnabled = new CheckBox { Dock = DockStyle.Top, Height = 30 };
		private readonly Label lblFolder = new Label { Dock = DockStyle.Top, Height = 24, TextAlign = ContentAlignment.BottomLeft };
		private readonly TextBox txtFolder = new TextBox { Dock = DockStyle.Fill };
		private readonly KmButton btnFolder = new KmButton { Dock = DockStyle.Right, Width = 60, Text = "..." };
		private readonly Label lblTypes = new Label { Dock = DockStyle.Top, Height = 24, TextAlign = ContentAlignment.BottomLeft };
		private readonly CheckedListBox lstTypes = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
		private readonly List<MessageType> types = HistoryDataSearches.HistoryDataSearchHelper.GetAllConditions().Where(x => x.Value is IHistoryExportCondition).Select(x => x.Key).ToList();

		public HistoryExportForm()
		{
			Text = ResStr(1);
			chkEnabled.Text = ResStr(2);
			lblFolder.Text = ResStr(3);
			lblTypes.Text = ResStr(4);
			ClientSize = new Size(480, 360);
			var folder = new Panel { Dock = DockStyle.Top, Height = 28 };
			folder.Controls.Add(txtFolder);
			folder.Controls.Add(btnFolder);
			pnlMain.Padding = new Padding(10);
			// The last control in the array docks first, so from the top come chkEnabled,
			// lblFolder, the folder row and lblTypes, and lstTypes fills the rest.
			pnlMain.Controls.AddRange(new Control[] { lstTypes, lblTypes, folder, lblFolder, chkEnabled });
			lstTypes.Items.AddRange(types.Select(x => (object)x.Name(null)).ToArray());
			btnFolder.Click += (_, _) =>
			{
				var path = Ralvero.Common.Utils.SelectFolder2(this, txtFolder.Text);
				// An empty result from the folder dialog keeps the old folder.
				if (path.IsNullOrEmpty().Not()) txtFolder.Text = path;
			};
			AddOkCancelButtons(() =>
			{
				// OK writes the controls back into Config; types are stored as
				// MessageType.ToString() strings, the same form Load compares against.
				Config.Enabled = chkEnabled.Checked;
				Config.OutputDirectory = txtFolder.Text.Trim();
				Config.MessageTypes = lstTypes.CheckedIndices.Cast<int>().Select(i => types[i].ToString()).ToList();
				return true;
			});
			Load += (_, _) =>
			{
				// Config must be filled before the dialog is shown; Load copies it into the
				// controls.
				chkEnabled.Checked = Config.Enabled;
				txtFolder.Text = Config.OutputDirectory;
				for (var i = 0; i < types.Count; i++) lstTypes.SetItemChecked(i, Config.MessageTypes.Contains(types[i].ToString()));
			};
		}

		public HistoryExportConfig Config { get; } = new HistoryExportConfig();

		private static string ResStr(int no) => Program.ResStr.Get(nameof(HistoryExportForm), no);
	}

	/// <summary>The power values of a process (a history row).</summary>
	public class EnergyForm : KmDialogBase
	{
		private readonly PropertyGrid grid = new PropertyGrid { Dock = DockStyle.Fill, ToolbarVisible = false, HelpVisible = false };

		public EnergyForm()
		{
			Text = Program.ResStr.Get(nameof(EnergyForm), 1);
			ClientSize = new Size(420, 360);
			pnlMain.Controls.Add(grid);
			AddButtons();
			// Shows whatever Info was set before the dialog opened.
			Load += (_, _) => grid.SelectedObject = Info;
		}

		public IWattMeterColumns Info { get; set; }
	}

	/// <summary>Shows and edits a crane inspection record.</summary>
	public class CraneInspectionResultForm : KmDialogBase
	{
		private readonly PropertyGrid grid = new PropertyGrid { Dock = DockStyle.Fill, ToolbarVisible = false };

		public CraneInspectionResultForm(GalleVio.AzureDb.CraneInspection insp)
		{
			// The PropertyGrid writes edits straight into Insp, whichever button then closes the
			// dialog.
			Insp = insp;
			Text = Program.ResStr.Get(nameof(CraneInspectionResultForm), 1);
			ClientSize = new Size(480, 480);
			pnlMain.Controls.Add(grid);
			AddButtons();
			Load += (_, _) => grid.SelectedObject = Insp;
		}

		public GalleVio.AzureDb.CraneInspection Insp { get; }
	}

	/// <summary>Picks a run (process end) of a machine in a period.</summary>
	public class CutResultSearchForm : KmDialogBase
	{
		private readonly ComboBox cboMc = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
		private readonly DateTimePicker dtpFrom = new DateTimePicker { Dock = DockStyle.Top };
		private readonly DateTimePicker dtpTo = new DateTimePicker { Dock = DockStyle.Top };
		private readonly KmButton btnSearch = new KmButton { Dock = DockStyle.Top, Height = 30 };
		private readonly ListBox lstEnds = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };

		public CutResultSearchForm()
		{
			Text = Program.ResStr.Get(nameof(CutResultSearchForm), 1);
			btnSearch.Text = Program.ResStr.Get(nameof(CutResultSearchForm), 2);
			ClientSize = new Size(480, 480);
			pnlMain.Controls.Add(lstEnds);
			pnlMain.Controls.Add(btnSearch);
			pnlMain.Controls.Add(dtpTo);
			pnlMain.Controls.Add(dtpFrom);
			pnlMain.Controls.Add(cboMc);
			dtpFrom.Value = DateTime.Today.AddDays(-7);
			// The default range runs from seven days ago to tomorrow, so today's runs fall inside
			// it once both dates are cut to .Date.
			dtpTo.Value = DateTime.Today.AddDays(1);
			AddOkCancelButtons(() => lstEnds.SelectedItem != null);
			Load += (_, _) =>
			{
				// AllMcs is set by the caller before showing; the combo lists the machines by
				// Name.
				cboMc.Items.AddRange(AllMcs.Cast<object>().ToArray());
				cboMc.DisplayMember = "Name";
				// Preselects the machine saved in Config by McId, or else the first one.
				cboMc.SelectedItem = AllMcs.FirstOrDefault(x => x.McId == Config.SelectedMachine?.McId);
				if (cboMc.SelectedIndex < 0 && cboMc.Items.Count > 0) cboMc.SelectedIndex = 0;
			};
			btnSearch.Click += (_, _) => Search();
		}

		public List<MachineInfo> AllMcs { get; set; } = new List<MachineInfo>();
		public CutResultSearchConfig Config { get; } = new CutResultSearchConfig();

		/// <summary>The run picked (a process end).</summary>
		public ProcessEnd SelectedProcess => (lstEnds.SelectedItem as EndItem)?.End;

		private void Search()
		{
			// Nothing is searched until a machine is chosen.
			if (cboMc.SelectedItem is MachineInfo mc == false) return;
			// The chosen machine is kept in Config for the next time the dialog opens.
			Config.SelectedMachine = mc;
			var cond = new ProcessEndSearchCondition { FromDate = dtpFrom.Value.Date, ToDate = dtpTo.Value.Date, McIdFilterEnabled = true, SelectedMcIdList = new List<string> { mc.McId } };
			var ends = Program.Service.SearchDwhProcessEnd(cond, int.MaxValue, 0).ResultList;
			lstEnds.Items.Clear();
			// The list is replaced by every run returned, each shown by start time and process
			// name.
			lstEnds.Items.AddRange(ends.Select(x => (object)new EndItem(x)).ToArray());
		}

		private class EndItem
		{
			public EndItem(ProcessEnd end) => End = end;
			public ProcessEnd End { get; }
			public override string ToString() => End.StartDate.ToString("yyyy/MM/dd HH:mm:ss") + "  " + End.ProcessName;
		}
	}

	/// <summary>Edits the welder information of a machine.</summary>
	public class WelderInfoEditForm : KmDialogBase
	{
		private readonly PropertyGrid grid = new PropertyGrid { Dock = DockStyle.Fill, ToolbarVisible = false };

		public WelderInfoEditForm()
		{
			Text = Program.ResStr.Get(nameof(WelderInfoEditForm), 1);
			ClientSize = new Size(420, 400);
			pnlMain.Controls.Add(grid);
			AddButtons();
			// The grid edits Config in place; the caller reads it after the dialog closes.
			Load += (_, _) => grid.SelectedObject = Config;
		}

		public MachineInfo Config { get; } = new MachineInfo();
	}

	/// <summary>Picks which columns of the history grid are shown.</summary>
	public class CommonColumnVisibleSelectForm : KmDialogBase
	{
		private readonly CheckedListBox list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };

		public CommonColumnVisibleSelectForm()
		{
			Text = Program.ResStr.Get(nameof(CommonColumnVisibleSelectForm), 1);
			ClientSize = new Size(360, 480);
			pnlMain.Controls.Add(list);
			AddButtons();
		}

		/// <summary>The columns picked (the shown ones when cancelled).</summary>
		public static HashSet<string> Select(IWin32Window owner, List<GridDisplayInfo> columns, HashSet<string> shown, bool showDetail)
		{
			using (var form = new CommonColumnVisibleSelectForm())
			{
				// Detail columns are offered only when showDetail is set.
				foreach (var c in columns.Where(x => showDetail || x.IsDetail.Not()))
				{
					// A null shown set checks every column.
					form.list.Items.Add(new Item(c), shown == null || shown.Contains(c.DisplayProperty));
				}
				// Cancel returns the given set itself, null included.
				if (form.ShowDialog(owner) != DialogResult.OK) return shown;
				return new HashSet<string>(form.list.CheckedItems.Cast<Item>().Select(x => x.Info.DisplayProperty));
			}
		}

		private class Item
		{
			public Item(GridDisplayInfo info) => Info = info;
			public GridDisplayInfo Info { get; }
			/// <summary>
			/// Falls back to the property name when the column has no header.
			/// </summary>
			public override string ToString() => Info.Header.IsNullOrEmpty() ? Info.DisplayProperty : Info.Header;
		}
	}

	/// <summary>Edits the bands of the time chart: ten spans of the day (use, start, end, colour) drawn behind the operations.</summary>
	public class TimeChartBandForm : KmDialogBase
	{
		private readonly DataGridView grid = new DataGridView
		{
			Dock = DockStyle.Fill, AutoGenerateColumns = false, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
			RowHeadersVisible = false, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill,
		};
		/// <summary>
		/// Read-only: the colour is changed through the dialog opened on click, not by typing.
		/// </summary>
		private readonly DataGridViewTextBoxColumn colColor = new DataGridViewTextBoxColumn { ReadOnly = true };

		public TimeChartBandForm()
		{
			Text = Program.ResStr.Get(nameof(TimeChartBandForm), 1);
			ClientSize = new Size(420, 400);
			grid.Columns.Add(new DataGridViewCheckBoxColumn { DataPropertyName = nameof(TimeChartBandItemConfig.Use), HeaderText = Program.ResStr.Get(nameof(TimeChartBandForm), 2) });
			grid.Columns.Add(new DataGridViewTextBoxColumn { DataPropertyName = nameof(TimeChartBandItemConfig.StartTimeStr), HeaderText = Program.ResStr.Get(nameof(TimeChartBandForm), 3) });
			grid.Columns.Add(new DataGridViewTextBoxColumn { DataPropertyName = nameof(TimeChartBandItemConfig.EndTimeStr), HeaderText = Program.ResStr.Get(nameof(TimeChartBandForm), 4) });
			colColor.HeaderText = Program.ResStr.Get(nameof(TimeChartBandForm), 5);
			grid.Columns.Add(colColor);
			grid.CellFormatting += (_, e) =>
			{
				// Setting the selection colour too keeps a selected cell showing its band colour.
				if (e.ColumnIndex == colColor.Index) e.CellStyle.BackColor = e.CellStyle.SelectionBackColor = Config.Items[e.RowIndex].Color;
			};
			// A click on the colour picks it.
			grid.CellClick += (_, e) =>
			{
				// Clicks on other columns or on the header row (index -1) are ignored.
				if (e.ColumnIndex != colColor.Index || e.RowIndex < 0) return;
				using (var dlg = new ColorDialog { Color = Config.Items[e.RowIndex].Color })
				{
					if (dlg.ShowDialog(this) != DialogResult.OK) return;
					Config.Items[e.RowIndex].Color = dlg.Color;
					// The row is repainted so the new colour shows at once.
					grid.InvalidateRow(e.RowIndex);
				}
			};
			// The grid is bound to Config.Items, a clone of the viewer's bands, so edits reach the
			// shared config only on OK.
			grid.DataSource = Config.Items;
			pnlMain.Controls.Add(grid);
			AddOkCancelButtons(() =>
			{
				// EndEdit commits a cell still being edited before the copy.
				grid.EndEdit();
				// Copies the edited bands into the shared config, saves it with Write, then lets
				// the caller redraw; Cancel skips all of this.
				Program.EditedConfig.TimeChartBand.CopyFrom(Config);
				Program.EditedConfig.Write();
				ApplyAction?.Invoke();
				return true;
			});
		}

		/// <summary>The bands as edited (the viewer's bands on OK).</summary>
		public TimeChartBandConfig Config { get; } = (TimeChartBandConfig)Program.EditedConfig.TimeChartBand.Clone();

		/// <summary>Redraws the chart with the edited bands.</summary>
		public Action ApplyAction { get; set; }
	}
}
