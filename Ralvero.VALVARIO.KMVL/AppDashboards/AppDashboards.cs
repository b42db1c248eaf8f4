using System;
using System.Collections.Generic;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio.LoadViews;

namespace Ralvero.VALVARIO.KMVL.AppDashboards
{
	/// <summary>The apps that can sit on a dashboard.</summary>
	public enum DashboardAppType
	{
		LoadGraph,
		TimeChart,
		Volume,
		Mc360Detail,
		AlarmHistory,
		ProcessEndHistory,
		ProcessStartHistory,
		ProcessPauseHistory,
		ChangeOpStateHistory,
		OperationForecast,
	}

	public static class DashboardAppTypeMixIn
	{
		public static List<DashboardAppType> GetAll() => Enum.GetValues(typeof(DashboardAppType)).Cast<DashboardAppType>().ToList();

		/// <summary>The menu id of the app that the dashboard app is.</summary>
		public static string GetMenuId(this DashboardAppType type)
		{
			switch (type)
			{
				case DashboardAppType.LoadGraph: return LoadGraphType.Load.MenuId();
				case DashboardAppType.TimeChart: return LoadGraphType.TimeChart.MenuId();
				case DashboardAppType.Volume: return LoadGraphType.Volume.MenuId();
				default: return "Dashboard" + type;
			}
		}

		/// <summary>The dashboard app of a history type (null: none).</summary>
		public static DashboardAppType? GetAppType(MessageType type)
			=> Enum.TryParse<DashboardAppType>(type + "History", out var ret) ? ret : (DashboardAppType?)null;
	}

	/// <summary>An app window that can sit on a dashboard.</summary>
	public interface IDashboardApp
	{
		AppDashboardSeq DashboardSeq { get; }

		/// <summary>Another app of the dashboard changed (period, machines).</summary>
		void UpdateAction(UpdateActionArgs args);

		/// <summary>Another app of the dashboard selected machines.</summary>
		void SelectMcAction(UpdateActionArgs args);

		/// <summary>Opens the time chart of a machine (false: this app does not).</summary>
		bool OpenTimeChartAction(OpenTimeChartActionArgs args);
	}

	/// <summary>A shortcut to a history search: the history types, the one shown, the conditions, the machines.</summary>
	public class HistoryDataShareConfig : DataShareConfigBase
	{
		public override string ConfigGuid => "A4D1C6E2-93B7-4F58-B0E3-2C7F19D85A6B";

		public List<MessageType> MessageTypes { get; set; } = new List<MessageType>();
		public MessageType DisplayMsgType { get; set; }
		public Dictionary<MessageType, ConfigBase> Conditions { get; set; } = new Dictionary<MessageType, ConfigBase>();

		protected override bool ReadInner(IniBase ini)
		{
			var ret = CreateBaseFlow(this).Read(ini);
			var f = new IniFlow<HistoryDataShareConfig>(this);
			f.Add(x => x.MessageTypes, new List<MessageType>());
			f.Add(x => x.DisplayMsgType, default(MessageType));
			ret &= f.Read(ini);
			foreach (var kv in Conditions) kv.Value.ReadChild(ini, kv.Key.ToString());
			return ret;
		}

		protected override bool WriteInner(IniBase ini, bool all)
		{
			var ret = CreateBaseFlow(this).Write(ini, all);
			var f = new IniFlow<HistoryDataShareConfig>(this);
			f.Add(x => x.MessageTypes, new List<MessageType>());
			f.Add(x => x.DisplayMsgType, default(MessageType));
			ret &= f.Write(ini, all);
			foreach (var kv in Conditions) kv.Value.WriteChild(ini, all, kv.Key.ToString());
			return ret;
		}
	}
}
