using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.LoadEqualizeFuncs;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>A window that holds equalisation tabs (single run or several runs).</summary>
	public interface ILoadEqualizeTabOwner
	{
		/// <summary>The window equalises several runs at once.</summary>
		bool IsMultiEqualize { get; }

		/// <summary>The path (NC channel) equalised.</summary>
		int PathIndex { get; }

		ICutResult Result { get; }
		LoadEqualizeConfig Config { get; }
		List<CutResultGraphDisplayItem> DisplayGraphItems { get; }
	}

	/// <summary>Tells which condition control a tab created or disposed.</summary>
	public class LoadEqualizeConditionsCtrlEventArgs : EventArgs
	{
		public LoadEqualizeConditionsCtrlEventArgs(LoadEqualizeConditionsCtrl ctrl) => Ctrl = ctrl;

		public LoadEqualizeConditionsCtrl Ctrl { get; }
	}

	/// <summary>The program of a run in an equalisation tab: the selected blocks are the spans to equalise.</summary>
	public class LoadEqualizePrgCtrl : PrgCodeViewCtrl
	{
	}

	/// <summary>
	/// One equalisation condition: the trend, the target load and the feed limits, the program
	/// spans it applies to (chosen in the program view), and the load graph.
	/// </summary>
	public class LoadEqualizeConditionsCtrl : UserControl
	{
		private readonly CutGraph graph = new CutGraph { Dock = DockStyle.Fill };
		private readonly LoadEqualizePrgCtrl prgCtrl = new LoadEqualizePrgCtrl { Dock = DockStyle.Left, Width = 320 };
		private readonly ComboBox cboTargetLoad = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
		private readonly PropertyGrid configGrid = new PropertyGrid { Dock = DockStyle.Right, Width = 280, HelpVisible = false, ToolbarVisible = false };
		private ILoadEqualizeTabOwner owner;

		public LoadEqualizeConditionsCtrl()
		{
			Controls.Add(graph);
			Controls.Add(prgCtrl);
			Controls.Add(configGrid);
			Controls.Add(cboTargetLoad);
			configGrid.SelectedObject = Config;
			cboTargetLoad.SelectedIndexChanged += (_, _) =>
			{
				if (cboTargetLoad.SelectedItem is CutResultTrendInfo info) Config.TargetLoad = info;
				configGrid.Refresh();
				UpdateControlNotification?.Invoke(this);
			};
			prgCtrl.SelectionChange += (_, _) =>
			{
				TargetSpans = prgCtrl.SelectedAllSpans;
				UpdateControlNotification?.Invoke(this);
			};
		}

		/// <summary>Called when the condition or the chosen spans change.</summary>
		public Action<LoadEqualizeConditionsCtrl> UpdateControlNotification { get; set; }

		/// <summary>Called once the tab's controls are filled (restores shared settings).</summary>
		public Action<LoadEqualizeConditionsCtrl> AfterLoadAct { get; set; }

		public LoadEqualizeConditionsConfig Config { get; } = new LoadEqualizeConditionsConfig();

		/// <summary>How the trends of the condition's graph are drawn.</summary>
		public List<CutResultGraphDisplayItem> DisplayGraphItems { get; } = new List<CutResultGraphDisplayItem>();

		/// <summary>Draws the condition's graph again (the run's target load with its line).</summary>
		public void Draw()
		{
			// A single run's window: the run's target load (the multi-run window draws its runs itself).
			if (owner?.IsMultiEqualize == false && Result is CutResult run) graph.DrawMultiDataGraph(new List<CutResult> { run }, KMLib.ToolRelated.Tool.InvalidNo, null, Config.TargetLoad);
			graph.DrawTargetLineForMultiEqualize();
			graph.Invalidate();
		}

		/// <summary>The spans the condition equalises.</summary>
		public List<PrgSpan> TargetSpans { get; set; } = new List<PrgSpan>();

		public CutResultTrendInfo TargetLoadType => Config.TargetLoad;

		public ICutResult Result { get; private set; } = new CutResultNull();

		public void Init(ILoadEqualizeTabOwner owner)
		{
			this.owner = owner;
			Config.CopyFrom(owner.Config.Conditions);
			ConfigCtrlInit();
			// A single run's window hands its run on through the owner; the multi-run window sets its runs itself.
			if (owner.IsMultiEqualize.Not() && owner.Result.IsNull.Not())
			{
				SetResult(owner.Result);
				UpdateTargetLoadCombobox();
				UpdatePrgCtrl();
			}
		}

		public void ConfigCtrlInit() => configGrid.SelectedObject = Config;

		public CutGraph GetGraph() => graph;

		public LoadEqualizePrgCtrl GetPrgCtrl() => prgCtrl;

		public void SetResult(ICutResult result)
		{
			Result = result ?? new CutResultNull();
		}

		public void UpdateTargetLoadCombobox()
		{
			cboTargetLoad.Items.Clear();
			foreach (var info in Result.TargetPathResult.TrendInfos(Result)) cboTargetLoad.Items.Add(info);
			SetTargetLoadCombobox(Config.TargetLoad);
		}

		public void SetTargetLoadCombobox(CutResultTrendInfo info)
		{
			var item = cboTargetLoad.Items.Cast<CutResultTrendInfo>().FirstOrDefault(x => x.TrendType == info?.TrendType);
			if (item != null) cboTargetLoad.SelectedItem = item;
			else if (cboTargetLoad.Items.Count > 0 && cboTargetLoad.SelectedIndex < 0) cboTargetLoad.SelectedIndex = 0;
		}

		public void UpdatePrgCtrl()
		{
			var seq = new CutResultSeq();
			seq.SetResult(Result, Result.TargetPathNo);
			prgCtrl.Init(seq);
		}

		public void UpdateControlStateForced() => Enabled = Result.IsNull.Not();

		/// <summary>The spans to equalise, their lines selected in the program view.</summary>
		public void SetHighLight(List<PrgSpan> spans)
		{
			TargetSpans = spans?.ToList() ?? new List<PrgSpan>();
			prgCtrl.SetSelectedSpans(TargetSpans);
		}

		/// <summary>Draws the target-load line over the graph.</summary>
		public void DrawLine() => graph.DrawTargetLineForMultiEqualize();

		/// <summary>Errors and warnings of the condition before output.</summary>
		public LoadEqualizeOutInfo CheckCondition()
		{
			var info = new LoadEqualizeOutInfo();
			if (TargetSpans.Count == 0) info.Error.Add(Program.ResStr.Get(nameof(LoadEqualizeConditionsCtrl), 1));
			if (Config.TargetValue <= 0) info.Error.Add(Program.ResStr.Get(nameof(LoadEqualizeConditionsCtrl), 2));
			return info;
		}

		/// <summary>The programs the condition rewrites.</summary>
		public List<string> OutputPrgNos() => TargetSpans.Select(x => x.PrgName).Distinct().ToList();

		/// <summary>Equalises the load of the spans: a new feed rate per block from its peak load.</summary>
		public LoadEqualizeResult CalcProgram()
		{
			var ret = new LoadEqualizeResult { Config = Config };
			var path = Result.TargetPathResult;
			var codes = Result.PrgCodes.ElementAtOrDefault(Result.TargetPathNo) ?? new Dictionary<string, McPrgCode>();
			var newFeeds = new Dictionary<(string, int), double>();
			foreach (var group in TargetSpans.GroupBy(x => x.PrgName))
			{
				if (codes.TryGetValue(group.Key, out var code).Not()) continue;
				var before = code.ToList();
				var lines = before.ToList();
				foreach (var span in group)
				{
					var loads = path.GetTrend(Config.TargetLoad).Count == 0 ? new List<float>() : path.GetTrend(Config.TargetLoad.TrendType ?? default, span);
					var feeds = path.GetTrend(KMLib.Enums.CutResultTrendType.ModalF, span).Where(x => float.IsNaN(x).Not()).ToList();
					if (loads.Count == 0 || feeds.Count == 0 || span.BlockNo < 0 || span.BlockNo >= lines.Count) continue;
					var max = loads.Max();
					if (max <= 0) continue;
					var rate = Config.TargetValue / max;
					if (max > Config.TargetValue && Config.EnabledTargetOverEqualize.Not()) continue;
					var feed = Config.MaxFeedRateIsValue ? Math.Min(feeds.Max() * rate, Config.MaxFeedRateValue) : feeds.Max() * Math.Min(rate, Config.MaxFeedRateTimes);
					if (feed >= Config.MaxFeedRateValue) ret.MaxFeedRateBlocks.Add($"{span.PrgName} N{span.BlockNo}");
					newFeeds[(span.PrgName, span.BlockNo)] = Math.Round(feed, 1);
					lines[span.BlockNo] = McPrgCode.RemoveComment(lines[span.BlockNo]).Split(' ').Where(x => x.StartsWith("F").Not()).JoinStr(" ")
						+ " F" + NcValueHelper.GetDotString(Math.Round(feed, 1));
				}
				ret.Prg[group.Key] = new LoadEqualizePrg(before, lines);
			}
			ret.CutForce[Config.TargetLoad] = path.GetTrend(Config.TargetLoad);
			// The load after: a sample of a rewritten block runs at the block's new feed, its load in proportion to
			// the feed and its time in inverse proportion (resampled at the run's interval).
			var targetLoads = path.GetTrend(Config.TargetLoad);
			var modalFs = path.GetTrend(KMLib.Enums.CutResultTrendType.ModalF);
			var after = new List<float>();
			var end = 0.0;
			for (var i = 0; i < targetLoads.Count; i++)
			{
				var s = path.SampleSpans.ElementAtOrDefault(i);
				var ratio = s != null && newFeeds.TryGetValue((s.PrgName, s.BlockNo), out var f) && i < modalFs.Count && modalFs[i] > 0 ? f / modalFs[i] : 1;
				for (end += 1 / ratio; after.Count < end - 1e-6;) after.Add((float)(targetLoads[i] * ratio));
			}
			ret.AftForce[Config.TargetLoad] = after;
			return ret;
		}
	}

	/// <summary>The tabs of an equalisation window: one condition each, a "+" tab adds one.</summary>
	public class LoadEqualizeTab : TabControl
	{
		private ILoadEqualizeTabOwner owner;

		public event EventHandler<LoadEqualizeConditionsCtrlEventArgs> ConditionsCtrlCreated = delegate { };
		public event EventHandler<LoadEqualizeConditionsCtrlEventArgs> ConditionsCtrlDisposed = delegate { };
		public event EventHandler<LoadEqualizeConditionNoEventArgs> ConfigNoChange = delegate { };

		public LoadEqualizeTab()
		{
			SelectedIndexChanged += (_, _) => ConfigNoChange(this, new LoadEqualizeConditionNoEventArgs(SelectedTabIndex + 1));
		}

		/// <summary>Whether a condition tab may be added.</summary>
		public bool AddBtnEnabled { get; set; } = true;

		public List<LoadEqualizeConditionsCtrl> ConditionCtrls
			=> TabPages.Cast<TabPage>().Select(x => x.Controls.OfType<LoadEqualizeConditionsCtrl>().FirstOrDefault()).Where(x => x != null).ToList();

		/// <summary>The condition numbers (1-based) of the tabs.</summary>
		public List<int> TabNos => Enumerable.Range(1, ConditionCtrls.Count).ToList();

		public int SelectedTabIndex => Math.Max(0, SelectedIndex);

		public void Init(ILoadEqualizeTabOwner owner) => this.owner = owner;

		/// <summary>Starts again with one condition tab.</summary>
		public void InitTab()
		{
			CloseAllTabs();
			AddTab(true);
		}

		public void AddTab(bool select)
		{
			if (AddBtnEnabled.Not() && TabPages.Count > 0) return;
			var ctrl = new LoadEqualizeConditionsCtrl { Dock = DockStyle.Fill };
			if (owner != null) ctrl.Init(owner);
			var page = new TabPage((TabPages.Count + 1).ToString());
			page.Controls.Add(ctrl);
			TabPages.Add(page);
			ConditionsCtrlCreated(this, new LoadEqualizeConditionsCtrlEventArgs(ctrl));
			if (select) SelectedTab = page;
		}

		public void SelectTab(int conditionNo)
		{
			if (conditionNo >= 1 && conditionNo <= TabPages.Count) SelectedIndex = conditionNo - 1;
		}

		public void CloseAllTabs()
		{
			foreach (var ctrl in ConditionCtrls)
			{
				ConditionsCtrlDisposed(this, new LoadEqualizeConditionsCtrlEventArgs(ctrl));
				ctrl.Dispose();
			}
			TabPages.Clear();
		}
	}
}
