using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using GalleVio.LoadViews;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.Forms;

namespace Ralvero.VALVARIO.KMV.LoadResultForms
{
	/// <summary>
	/// Opens the load-result window (time chart, load, operation and volume graphs) and holds what its
	/// graphs share: the result with its settings, the saved settings, the operations read from the server.
	/// </summary>
	public class LoadResultFormSeq
	{
		/// <summary>The graphs the window has a view for.</summary>
		public static readonly List<LoadGraphType> DrawableTypes = new List<LoadGraphType>
		{
			LoadGraphType.TimeChart, LoadGraphType.Load, LoadGraphType.Operation, LoadGraphType.OperationRate, LoadGraphType.Volume,
		};

		private List<Operation> operations;
		private string operationsKey = "";

		public LoadResultFormSeq(LoadResult result, IList<LoadGraphType> types, AppDashboardSeq dashboardSeq)
		{
			LoadResult = result;
			GraphTypes = types.Where(x => DrawableTypes.Contains(x)).Distinct().ToList();
			if (GraphTypes.Count == 0) GraphTypes.Add(DrawableTypes.Contains(result.Config.GraphType) ? result.Config.GraphType : LoadGraphType.Load);
			result.Config.GraphType = GraphTypes.ValidateValue(result.Config.GraphType);
			SaveConfig = (LoadResultConfig)result.Config.Clone();
			IsDashboardApp = dashboardSeq != null;
			DashboardSeq = dashboardSeq ?? new AppDashboardSeq();
			DashboardSeq.GetAppConfig = () => Config;
			if (DashboardSeq.Config == null) DashboardSeq.CreateConfig(() => new LoadResultConfig());
			if (IsDashboardApp)
			{
				DashboardSeq.LoadConfigAct();
				Config.CopyFrom(DashboardSeq.Config);
				Config.GraphType = GraphTypes.ValidateValue(Config.GraphType);
			}
		}

		public LoadResult LoadResult { get; }

		public LoadResultConfig Config => LoadResult.Config;

		/// <summary>The settings last drawn (the window's "back" keeps earlier ones).</summary>
		public LoadResultConfig SaveConfig { get; }

		/// <summary>The graphs the window offers.</summary>
		public List<LoadGraphType> GraphTypes { get; }

		public AppDashboardSeq DashboardSeq { get; }

		public bool IsDashboardApp { get; }

		/// <summary>Where the window keeps its values.</summary>
		public AppValuesConfig AppValues => App.AppValues;

		/// <summary>The operations of the shown machines on the days of the shown period, its end date's day too (read from the server once per machines and period).</summary>
		public List<Operation> GetOperations(bool reload = false)
		{
			var mcs = Config.GetTargetMcs();
			var key = string.Join(",", mcs.Select(x => x.McId)) + "|" + Config.BeginDate.Ticks + "|" + Config.EndDate.Ticks;
			if (reload || operations == null || key != operationsKey)
			{
				operations = Operations.ReadAll(mcs, Config.BeginDate.Date, Config.EndDate.Date.AddDays(1));
				operationsKey = key;
			}
			return operations;
		}

		/// <summary>The window closes: its settings become the start of the next one.</summary>
		public void OnClosed()
		{
			var key = SaveConfig.GraphType.ToString();
			AppValues.Set(nameof(LoadResultForm), key + ".AggregateType", SaveConfig.AggregateType);
			AppValues.Set(nameof(LoadResultForm), key + ".IsAutoUpdate", SaveConfig.IsAutoUpdate);
			if (IsDashboardApp)
			{
				DashboardSeq.Config?.CopyFrom(SaveConfig);
				return;
			}
			Program.EditedConfig.LoadResultConfig.CopyFrom(SaveConfig);
		}

		/// <summary>Opens the window for the graphs (the first is shown), with the last settings.</summary>
		public static void Show(IList<LoadGraphType> types)
		{
			var result = new LoadResult();
			result.Config.CopyFrom(Program.EditedConfig.LoadResultConfig);
			if (types.Contains(result.Config.GraphType) == false) result.Config.GraphType = types.First();
			Program.AddChildForm(CreateForm(result, types, null));
		}

		/// <summary>The window for the graphs (seq: the dashboard it sits on, null when alone).</summary>
		public static Form CreateForm(LoadResult result, IList<LoadGraphType> types, AppDashboardSeq seq)
			=> new LoadResultForm(new LoadResultFormSeq(result, types, seq));

		/// <summary>Opens the window with the result's settings and draws it at once (graphTypeFixed: it offers only that graph).</summary>
		public static void ShowAndDraw(LoadResult result, bool graphTypeFixed = false)
		{
			var types = graphTypeFixed ? new List<LoadGraphType> { result.Config.GraphType } : DrawableTypes;
			var form = new LoadResultForm(new LoadResultFormSeq(result, types, null));
			form.Shown += (_, _) => form.BeginInvoke(new Action(() => Skin.ExceptionMsg(() => form.DrawCtrls())));
			Program.AddChildForm(form);
		}

		/// <summary>Opens the graph of a shortcut file.</summary>
		public static void OpenFromShareConfig(LoadResultShareConfig config)
		{
			var result = new LoadResult();
			result.Config.CopyFrom(config.Config);
			ShowAndDraw(result, true);
		}
	}
}
