/*
 * Extension methods that answer the viewer's questions about each history type. Most lookups first
 * pass the type through Base, which swaps an alias from HistoryDataSearchHelper.SameConditionTypes
 * for its target, so aliases share their target's row class, icon and support. Unknown types fall
 * back to ProcessEndColumns as a row class but still count as unsupported. IsGraph looks for
 * GraphDisplayAttribute on the row class's properties. Name looks up a localized string by the
 * enum's integer value. MenuCategory puts condition and tool-info types under Condition and
 * everything else under Data.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMV.DataSources;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using Ralvero.VALVARIO.KMV.Properties;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// What the viewer knows of each history type: its row class, menu id, name, icon, group and
	/// which functions its window offers.
	/// </summary>
	public static class MessageTypeMixIn
	{
		/// <summary>The row class of each history type (the types the menu names go by <see cref="HistoryDataSearchHelper.SameConditionTypes"/>).</summary>
		private static readonly Dictionary<MessageType, Type> ColumnsTypes = new Dictionary<MessageType, Type>
		{
			{ MessageType.Alarm, typeof(AlarmColumns) },
			{ MessageType.Aggregate, typeof(AggregateColumns) },
			{ MessageType.ProcessEnd, typeof(ProcessEndColumns) },
			{ MessageType.ProcessStart, typeof(ProcessStartColumns) },
			{ MessageType.ProcessPause, typeof(ProcessPauseColumns) },
			{ MessageType.ProcessStop, typeof(ProcessStopColumns) },
			{ MessageType.Photo, typeof(PhotoColumns) },
			{ MessageType.AiAlarm, typeof(AiAlarmColumns) },
			{ MessageType.ConsumableChange, typeof(ConsumableChangeColumns) },
			{ MessageType.CraneInspection, typeof(CraneInspectionColumns) },
			{ MessageType.ProcessRecord, typeof(ProcessRecordColumns) },
			{ MessageType.McIndicatorData, typeof(McIndicatorDataColumns) },
			{ MessageType.ReloadToolInfo, typeof(ToolingColumns) },
			{ MessageType.CuttingResult, typeof(CuttingCondition2Columns) },
			{ MessageType.LatestCuttingCondition, typeof(CuttingCondition2Columns) },
			{ MessageType.ToolMakerGetToolInfo, typeof(CuttingCondition2Columns) },
			{ MessageType.LatestHobCuttingCondition, typeof(HobColumns) },
			{ MessageType.NcWeldMessage, typeof(WeldingConditionColumns) },
			{ MessageType.NcWeldingSetCode, typeof(WeldingConditionColumns) },
			{ MessageType.ChangeOpState, typeof(MeasStartEndColumns) },
			{ MessageType.OnOffLine, typeof(MeasStartEndColumns) },
			{ MessageType.CuttingChipsChange, typeof(KMVL.DataColumns.CuttingChipsChangeColumns) },
			{ MessageType.ProductVolumeChange, typeof(ProductionVolumeColumns) },
		};

		/// <summary>The icon of each history type's window (as the menu shows it).</summary>
		private static readonly Dictionary<MessageType, Func<Icon>> Icons = new Dictionary<MessageType, Func<Icon>>
		{
			{ MessageType.Alarm, () => Resources.AlermIcon },
			{ MessageType.AiAlarm, () => Resources.AiAlarmIcon },
			{ MessageType.ToolMakerGetToolInfo, () => Resources.AnonymousCuttingConditionIcon },
			{ MessageType.CuttingChipsChange, () => Resources.chipChangeForn },
			{ MessageType.ConsumableChange, () => Resources.ConsumableChangeMenuIcon },
			{ MessageType.CraneInspection, () => Resources.CraneInspectionHistoryMenuIcon },
			{ MessageType.LatestCuttingCondition, () => Resources.CuttingConditionDbIcon },
			{ MessageType.CuttingResult, () => Resources.CuttingConditionIcon },
			{ MessageType.LatestHobCuttingCondition, () => Resources.GearHobbingConditionDbIcon },
			{ MessageType.McIndicatorData, () => Resources.IndicatorHistoryForm },
			{ MessageType.OnOffLine, () => Resources.OnOffIcon },
			{ MessageType.ChangeOpState, () => Resources.OperatingStatusIcon },
			{ MessageType.Photo, () => Resources.PhotoIcon },
			{ MessageType.ProcessEnd, () => Resources.ProcessEndIcon },
			{ MessageType.ProcessRecord, () => Resources.ProcessRecordIcon },
			{ MessageType.ProcessStart, () => Resources.ProcessStartIcon },
			{ MessageType.ProcessStop, () => Resources.ProcessStopIcon },
			{ MessageType.ProductVolumeChange, () => Resources.ProductionVolumeHistoryIcon },
			{ MessageType.ReloadToolInfo, () => Resources.SearchToolingList1 },
			{ MessageType.ProcessPause, () => Resources.StopInPrgIcon },
			{ MessageType.NcWeldingSetCode, () => Resources.WeldingConditionDbIcon },
			{ MessageType.NcWeldMessage, () => Resources.WeldingConditionIcon },
		};

		/// <summary>The type whose condition and rows the history type goes by.</summary>
		private static MessageType Base(MessageType type)
			=> HistoryDataSearchHelper.SameConditionTypes.TryGetValue(type, out var same) ? same : type;

		/// <summary>The row class of the type's grid.</summary>
		public static Type ColumnsType(this MessageType type) => ColumnsTypes.TryGetValue(Base(type), out var t) ? t : typeof(ProcessEndColumns);

		/// <summary>The history window supports the type.</summary>
		public static bool CheckIsSupported(this MessageType type) => ColumnsTypes.ContainsKey(Base(type));

		/// <summary>
		/// Built from the type itself, not its base, so an alias gets its own id. For example,
		/// MessageType.Alarm gives "HistoryAlarm".
		/// </summary>
		public static string MenuId(this MessageType type) => "History" + type;

		/// <summary>
		/// The resource key is the section nameof(MessageType) plus the enum's integer value, so
		/// reordering enum values changes which string each type gets.
		/// </summary>
		public static string Name(this MessageType type, string language)
		{
			// A null language uses the lookup overload that takes no language. Any other value is
			// passed on explicitly.
			var s = language == null ? Program.ResStr.Get(nameof(MessageType), (int)type) : Program.ResStr.Get(nameof(MessageType), (int)type, language);
			// A null or empty resource falls back to the enum name. A type with no string, for
			// example, shows as its identifier.
			return string.IsNullOrEmpty(s) ? type.ToString() : s;
		}

		/// <summary>
		/// Resolved through Base, so Hob shows the GearHobbingConditionDbIcon of
		/// LatestHobCuttingCondition. Aggregate, and with it KakouSyuukei, has no entry and gets
		/// null, so callers must accept a null icon. The resource getter runs again on every call.
		/// </summary>
		public static Icon Icon(this MessageType type) => Icons.TryGetValue(Base(type), out var icon) ? icon() : null;

		/// <summary>
		/// Compares the raw type, not Base, so only these two exact values count.
		/// </summary>
		public static bool IsWeldingCondition(this MessageType type)
			=> type == MessageType.NcWeldMessage || type == MessageType.NcWeldingSetCode;

		/// <summary>
		/// Also compares raw values. NcWeldingSetCode answers true here and in IsWeldingCondition.
		/// The alias targets LatestCuttingCondition and LatestHobCuttingCondition are not in this
		/// set, so they answer false.
		/// </summary>
		public static bool IsCuttingCondition(this MessageType type)
			=> type == MessageType.ToolSetCode || type == MessageType.NcWeldingSetCode || type == MessageType.GearHobbingConditionSetCode;

		/// <summary>The type's rows can be drawn as a graph.</summary>
		public static bool IsGraph(this MessageType type)
			=> type.ColumnsType().GetProperties().Any(p => p.GetCustomAttributes(typeof(GraphDisplayAttribute), true).Length > 0);

		/// <summary>
		/// Gives the same answer as CheckIsSupported: true for every type whose base has a row
		/// class.
		/// </summary>
		public static bool IsSupportShortcutFile(this MessageType type) => type.CheckIsSupported();

		/// <summary>
		/// A raw comparison, so only these two exact types offer the tool web search. The same two
		/// types also go to the Condition menu group.
		/// </summary>
		public static bool IsSupportToolWebSearch(this MessageType type) => type == MessageType.ReloadToolInfo || type == MessageType.ToolMakerGetToolInfo;

		/// <summary>The menu group the history app belongs to.</summary>
		public static MenuCategory MenuCategory(this MessageType type)
			=> type.IsCuttingCondition() || type == MessageType.ReloadToolInfo || type == MessageType.ToolMakerGetToolInfo
				? KMLib.MenuCategory.Condition : KMLib.MenuCategory.Data;
	}
}
