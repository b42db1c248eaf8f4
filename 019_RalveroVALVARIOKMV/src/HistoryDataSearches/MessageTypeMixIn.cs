using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMV.DataSources;
using Ralvero.VALVARIO.KMV.Properties;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches
{
	/// <summary>
	/// What the viewer knows of each history type: its row class, menu id, name, icon, group and
	/// which functions its window offers.
	/// </summary>
	public static class MessageTypeMixIn
	{
		private static readonly Dictionary<MessageType, Type> ColumnsTypes = new Dictionary<MessageType, Type>
		{
			{ MessageType.Alarm, typeof(AlarmColumns) },
			{ MessageType.Aggregate, typeof(AggregateColumns) },
			{ MessageType.ProcessEnd, typeof(ProcessEndColumns) },
			{ MessageType.HeadMachineProcessStart, typeof(ProcessStartColumns) },
			{ MessageType.ProcessPause, typeof(ProcessPauseColumns) },
			{ MessageType.ProcessStop, typeof(ProcessStopColumns) },
			{ MessageType.HeadMachineProcessStop, typeof(ProcessStopColumns) },
			{ MessageType.Photo, typeof(PhotoColumns) },
			{ MessageType.AiAlarm, typeof(AiAlarmColumns) },
			{ MessageType.ConsumableReplacement, typeof(ConsumableChangeColumns) },
			{ MessageType.CraneInspection, typeof(CraneInspectionColumns) },
			{ MessageType.ProcessRecord, typeof(ProcessRecordColumns) },
			{ MessageType.IndicatorHistory, typeof(McIndicatorDataColumns) },
			{ MessageType.ReloadToolInfo, typeof(ToolingColumns) },
			{ MessageType.ToolSetCode, typeof(CuttingCondition2Columns) },
			{ MessageType.NcWeldingSetCode, typeof(WeldingConditionColumns) },
			{ MessageType.GearHobbingConditionSetCode, typeof(HobColumns) },
		};

		/// <summary>The row class of the type's grid.</summary>
		public static Type ColumnsType(this MessageType type) => ColumnsTypes.TryGetValue(type, out var t) ? t : typeof(ProcessEndColumns);

		/// <summary>The history window supports the type.</summary>
		public static bool CheckIsSupported(this MessageType type) => ColumnsTypes.ContainsKey(type);

		public static string MenuId(this MessageType type) => "History" + type;

		public static string Name(this MessageType type) => Name(type, null);

		public static string Name(this MessageType type, string language)
		{
			var s = language == null ? Program.ResStr.Get(nameof(MessageType), (int)type) : Program.ResStr.Get(nameof(MessageType), (int)type, language);
			return string.IsNullOrEmpty(s) ? type.ToString() : s;
		}

		public static Icon Icon(this MessageType type) => Resources.ViewerIcon;

		public static bool IsCuttingCondition(this MessageType type)
			=> type == MessageType.ToolSetCode || type == MessageType.NcWeldingSetCode || type == MessageType.GearHobbingConditionSetCode;

		/// <summary>The type's rows can be drawn as a graph.</summary>
		public static bool IsGraph(this MessageType type)
			=> type.ColumnsType().GetProperties().Any(p => p.GetCustomAttributes(typeof(GraphDisplayAttribute), true).Length > 0);

		public static bool IsSupportShortcutFile(this MessageType type) => type.CheckIsSupported();

		public static bool IsSupportToolWebSearch(this MessageType type) => type == MessageType.ReloadToolInfo || type == MessageType.ToolMakerGetToolInfo;

		/// <summary>The menu group the history app belongs to.</summary>
		public static MenuCategory MenuCategory(this MessageType type)
			=> type.IsCuttingCondition() || type == MessageType.ReloadToolInfo || type == MessageType.ToolMakerGetToolInfo
				? KMLib.MenuCategory.Condition : KMLib.MenuCategory.Data;
	}
}
