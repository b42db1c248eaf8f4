/*
 * Keeps two tables for history search conditions: one maps a history type to a factory that makes
 * its default condition, the other maps an alias type to the type whose condition it shares.
 * GetAllConditions reads the factory table first and then fills in each alias by calling its
 * target's factory. Because every factory call builds a new object, each entry is its own
 * instance, and callers can edit one without changing another or a later call. The alias table is
 * public, and MessageTypeMixIn also reads it to look up row classes, icons and support.
 * HistorySearchCondition only carries a search period.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches
{
	/// <summary>Which search condition each history type is searched with.</summary>
	public static class HistoryDataSearchHelper
	{
		/// <summary>The condition of each history type the search condition editor handles.</summary>
		private static readonly Dictionary<MessageType, Func<ConfigBase>> NewConditions = new Dictionary<MessageType, Func<ConfigBase>>
		{
			{ MessageType.Aggregate, () => new AggregateSearchCondition() },
			{ MessageType.CraneInspection, () => new CraneInspectionSearchCondition() },
			{ MessageType.LatestHobCuttingCondition, () => new HobSearchCondition() },
			{ MessageType.ConsumableChange, () => new ConsumableChangeSearchCondition() },
			{ MessageType.ProcessRecord, () => new ProcessRecordSearchCondition() },
			{ MessageType.McIndicatorData, () => new McIndicatorDataSearchCondition() },
			{ MessageType.Photo, () => new PhotoSearchCondition() },
			{ MessageType.AiAlarm, () => new AiAlarmSearchCondition() },
			{ MessageType.Alarm, () => new AlarmSearchCondition() },
			{ MessageType.ToolMakerGetToolInfo, () => new AnonymousCuttingConditionSearchCondition() },
			{ MessageType.CuttingChipsChange, () => new CuttingChipsChangeSearchCondition() },
			{ MessageType.CuttingResult, () => new CuttingConditionSearchCondition() },
			{ MessageType.LatestCuttingCondition, () => new LatestCuttingConditionSearchCondition() },
			{ MessageType.NcWeldingSetCode, () => new LatestWeldingConditionSearchCondition() },
			{ MessageType.OnOffLine, () => new McPowerOnOffSearchCondition() },
			{ MessageType.ChangeOpState, () => new MeasStartEndSearchCondition() },
			{ MessageType.ProcessEnd, () => new ProcessEndSearchCondition() },
			{ MessageType.ProcessPause, () => new ProcessPauseSearchCondition() },
			{ MessageType.ProcessStart, () => new ProcessStartSearchCondition() },
			{ MessageType.ProcessStop, () => new ProcessStopSearchCondition() },
			{ MessageType.ProductVolumeChange, () => new ProductionVolumeSearchCondition() },
			{ MessageType.ReloadToolInfo, () => new ToolingListSearchCondition() },
			{ MessageType.NcWeldMessage, () => new WeldingConditionSearchCondition() },
		};

		/// <summary>
		/// The history types the menu opens under the name of the machine message they come from,
		/// with the type whose condition searches them.
		/// </summary>
		public static IReadOnlyDictionary<MessageType, MessageType> SameConditionTypes { get; } = new Dictionary<MessageType, MessageType>
		{
			{ MessageType.KakouSyuukei, MessageType.Aggregate },
			{ MessageType.AlarmHistory, MessageType.Alarm },
			{ MessageType.Okuri, MessageType.Alarm },
			{ MessageType.NormalMessage, MessageType.CuttingResult },
			{ MessageType.ToolSetCode, MessageType.LatestCuttingCondition },
			{ MessageType.GearHobbingConditionSetCode, MessageType.LatestHobCuttingCondition },
			{ MessageType.Hob, MessageType.LatestHobCuttingCondition },
			{ MessageType.HeadMachineProcessStart, MessageType.ProcessStart },
			{ MessageType.InStop, MessageType.ProcessPause },
			{ MessageType.HeadMachineProcessStop, MessageType.ProcessStop },
			{ MessageType.ProcessStopEnd, MessageType.ProcessStop },
			{ MessageType.McActiveMessage, MessageType.OnOffLine },
			{ MessageType.ChipChange, MessageType.CuttingChipsChange },
			{ MessageType.ConsumableReplacement, MessageType.ConsumableChange },
			{ MessageType.ConsumableReset, MessageType.ConsumableChange },
			{ MessageType.IndicatorHistory, MessageType.McIndicatorData },
			{ MessageType.McIndicator, MessageType.McIndicatorData },
		};

		/// <summary>A new condition (defaults) for every history type that has one.</summary>
		public static Dictionary<MessageType, ConfigBase> GetAllConditions()
		{
			// Calls each factory exactly once, so every direct type gets a new default condition
			// on each call to this method.
			var ret = NewConditions.ToDictionary(x => x.Key, x => x.Value());
			// Every alias target in the table has a factory, so the NewConditions indexer finds
			// one. An alias whose target had no factory would throw KeyNotFoundException here. Two
			// aliases of the same target get separate objects: Okuri and AlarmHistory each get
			// their own new AlarmSearchCondition.
			foreach (var (type, same) in SameConditionTypes) ret[type] = NewConditions[same]();
			// No alias key appears in the factory table as shown, so no direct entry is
			// overwritten. The result holds the direct types plus the aliases.
			return ret;
		}
	}

	/// <summary>The period of the search the history window showed (handed to the row menu).</summary>
	public class HistorySearchCondition
	{
		/// <summary>
		/// Both dates are stored as given. The class keeps no rule between them, so their order is
		/// up to the code that fills them.
		/// </summary>
		public DateTime BeginDate { get; set; }
		public DateTime EndDate { get; set; }
	}
}
