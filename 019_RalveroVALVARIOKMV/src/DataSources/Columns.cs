/*
 * Builds grid rows from the server's history records by copying each public property whose name
 * matches and whose type fits, using reflection. Each ToColumns extension picks a row type and
 * calls Copy. The crane inspection overload also fills values that have no same-named source
 * property. Rows implement small interfaces (machine id, process begin date, power-meter count) so
 * that shared code can treat different histories alike. Some row types keep static tool and
 * material lists that all rows of that type share. Shared display texts are read from the
 * program's resource strings under this class's section.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.SqlServerModel;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.ToolRelated;

namespace Ralvero.VALVARIO.KMV.DataSources
{
	/// <summary>A history row that belongs to a machine.</summary>
	public interface IMcColumns
	{
		string McId { get; }
	}

	/// <summary>A history row of a process (opens its cut result).</summary>
	public interface IProcessColumns : IMcColumns
	{
		/// <summary>
		/// ProcessStartColumns and ProcessEndColumns return their StartDate here.
		/// CuttingCondition2Columns stores this value as its own settable column.
		/// </summary>
		DateTime ProcessBeginDate { get; }
	}

	/// <summary>A history row that carries power-meter values.</summary>
	public interface IWattMeterColumns
	{
		/// <summary>The power-meter channels the row's machine measures.</summary>
		int WattMeterCount { get; }
	}

	/// <summary>
	/// Turns the server's history records into grid rows (same-named properties are copied) and
	/// holds the texts the rows share.
	/// </summary>
	public static class CommonColumns
	{
		/// <summary>The power-meter channels of the row (the energy view needs one).</summary>
		public static int WattMeterChCount(this IWattMeterColumns row) => row.WattMeterCount;

		/// <summary>Copies the properties of the record that the row has too.</summary>
		public static TColumns Copy<TColumns>(object source) where TColumns : new()
		{
			// The row is created before the null check, so a null record gives a row with initial
			// values: "" for the strings that have initializers and default(DateTime) for dates.
			var ret = new TColumns();
			if (source == null) return ret;
			// Only writable public instance properties of the row can be filled, keyed by their
			// exact, case-sensitive name. Properties with no setter, such as ProcessBeginDate on
			// the process rows, are never targets.
			var props = typeof(TColumns).GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(x => x.CanWrite).ToDictionary(x => x.Name);
			// Indexers are left out, because reading them with GetValue and no index arguments
			// would throw.
			foreach (var p in source.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(x => x.CanRead && x.GetIndexParameters().Length == 0))
			{
				// A value is copied only if the row's property type can hold the record's type.
				// For example, string to string or int to object is copied, but int to long or
				// int? to int is skipped, and the row keeps its initial value.
				if (props.TryGetValue(p.Name, out var dest) && dest.PropertyType.IsAssignableFrom(p.PropertyType))
				{
					// The value is assigned as it is, so a reference-type value ends up shared
					// between the record and the row.
					dest.SetValue(ret, p.GetValue(source));
				}
			}
			return ret;
		}

		/// <summary>
		/// Any row property with no same-named, type-compatible property on the record keeps its
		/// initializer value.
		/// </summary>
		public static AlarmColumns ToColumns(this Alarm source) => Copy<AlarmColumns>(source);
		public static AggregateColumns ToColumns(this Aggregate source) => Copy<AggregateColumns>(source);
		public static ProcessPauseColumns ToColumns(this ProcessPause source) => Copy<ProcessPauseColumns>(source);
		public static ProcessEndColumns ToColumns(this ProcessEnd source) => Copy<ProcessEndColumns>(source);
		public static ProcessStartColumns ToColumns(this ProcessStart source) => Copy<ProcessStartColumns>(source);
		public static ProcessStopColumns ToColumns(this ProcessStop source) => Copy<ProcessStopColumns>(source);
		public static MeasStartEndColumns ToColumns(this MeasStartEnd source) => Copy<MeasStartEndColumns>(source);
		public static PhotoColumns ToColumns(this Photo source) => Copy<PhotoColumns>(source);
		public static AiAlarmColumns ToColumns(this AiAlarm source) => Copy<AiAlarmColumns>(source);
		public static ConsumableChangeColumns ToColumns(this ConsumableChange source) => Copy<ConsumableChangeColumns>(source);
		public static CraneInspectionColumns ToColumns(this CraneInspection source)
		{
			var ret = Copy<CraneInspectionColumns>(source);
			// The record names this value InspectionDate, so Copy cannot match it to Date and it
			// is set by hand here.
			ret.Date = source.InspectionDate;
			// The row holds the whole record, so the inspection's other values stay reachable from
			// the grid row.
			ret.Soruce = source;
			return ret;
		}
		public static CuttingCondition2Columns ToColumns(this CuttingCondition2 source) => Copy<CuttingCondition2Columns>(source);
		/// <summary>
		/// The latest-condition record maps onto the same row type as the history record, and only
		/// the properties both share are filled.
		/// </summary>
		public static CuttingCondition2Columns ToColumns(this LatestCuttingCondition2 source) => Copy<CuttingCondition2Columns>(source);
		/// <summary>
		/// This row type lives in another namespace, so its name is written in full.
		/// </summary>
		public static KMVL.DataColumns.CuttingChipsChangeColumns ToColumns(this CuttingChipsChange source) => Copy<KMVL.DataColumns.CuttingChipsChangeColumns>(source);
		public static ToolingColumns ToColumns(this ToolingList source) => Copy<ToolingColumns>(source);
		public static HobColumns ToColumns(this LatestHobCuttingCondition source) => Copy<HobColumns>(source);
		public static ProcessRecordColumns ToColumns(this ProcessRecord source) => Copy<ProcessRecordColumns>(source);
		public static McIndicatorDataColumns ToColumns(this McIndicatorData source) => Copy<McIndicatorDataColumns>(source);
		public static WeldingConditionColumns ToColumns(this WeldingCondition source) => Copy<WeldingConditionColumns>(source);
		/// <summary>
		/// Like the cutting overloads, a latest welding record and a history welding record give
		/// the same row type.
		/// </summary>
		public static WeldingConditionColumns ToColumns(this LatestWeldingCondition source) => Copy<WeldingConditionColumns>(source);
		public static ProductionVolumeColumns ToColumns(this ProductionVolume source) => Copy<ProductionVolumeColumns>(source);

		/// <summary>Texts of the cutting roughness values (by value).</summary>
		public static string[] CuttingRoughnessStrings => Texts(nameof(CommonColumns), 1, 4);

		/// <summary>Texts of the ways a cut ended (by value).</summary>
		public static string[] CutEndTypeStrings => Texts(nameof(CommonColumns), 11, 4);

		/// <summary>"○" for true, "" for false, "-" when unknown.</summary>
		public static string ToTF(bool? value) => value == null ? "-" : value.Value ? "○" : "";

		/// <summary>
		/// Reads count resource ids in a row, starting at first. For example, CutEndTypeStrings
		/// passes (11, 4), which reads ids 11, 12, 13 and 14, so array index 0 holds id 11. The
		/// properties that call this build a new array on every read.
		/// </summary>
		private static string[] Texts(string section, int first, int count)
			=> Enumerable.Range(first, count).Select(i => Program.ResStr.Get(section, i)).ToArray();
	}

	/// <summary>
	/// Each GridDisplay attribute gives a column its resource number, column order and, for dates,
	/// its format string.
	/// </summary>
	public class AlarmColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime AlarmStartDate { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2, Format = "yy/MM/dd HH:mm:ss")] public DateTime AlarmEndDate { get; set; }
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string McId { get; set; } = "";
		[GridDisplay(Resource = 4, ColumnOrder = 4)] public string AlarmNo { get; set; } = "";
		[GridDisplay(Resource = 5, ColumnOrder = 5)] public string AlarmContent { get; set; } = "";
	}

	/// <summary>
	/// WattMeterCount has no GridDisplay attribute, but Copy still fills it when the record has a
	/// writable-compatible property of the same name.
	/// </summary>
	public class AggregateColumns : ColumnsBase, IMcColumns, IWattMeterColumns
	{
		public int WattMeterCount { get; set; }
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm")] public DateTime AggregateFrom { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2, Format = "yy/MM/dd HH:mm")] public DateTime AggregateTo { get; set; }
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string McId { get; set; } = "";
	}

	/// <summary>
	/// Columns 9 to 15 carry IsDetail = true. All other displayed columns leave it unset.
	/// </summary>
	public class ProcessEndColumns : ColumnsBase, IProcessColumns, IWattMeterColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime StartDate { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2, Format = "yy/MM/dd HH:mm:ss")] public DateTime EndDate { get; set; }
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string McId { get; set; } = "";
		[GridDisplay(Resource = 4, ColumnOrder = 4)] public string ProcessName { get; set; } = "";
		[GridDisplay(Resource = 5, ColumnOrder = 5)] public string WorkPartsNo { get; set; } = "";
		[GridDisplay(Resource = 6, ColumnOrder = 6)] public string WorkPartsName { get; set; } = "";
		[GridDisplay(Resource = 7, ColumnOrder = 7)] public string Material { get; set; } = "";
		[GridDisplay(Resource = 8, ColumnOrder = 8)] public string MainPrgNo { get; set; } = "";
		[GridDisplay(Resource = 9, ColumnOrder = 9, IsDetail = true)] public string Country { get; set; } = "";
		[GridDisplay(Resource = 10, ColumnOrder = 10, IsDetail = true)] public string Company { get; set; } = "";
		[GridDisplay(Resource = 11, ColumnOrder = 11, IsDetail = true)] public string Factory { get; set; } = "";
		[GridDisplay(Resource = 12, ColumnOrder = 12, IsDetail = true)] public string Building { get; set; } = "";
		[GridDisplay(Resource = 13, ColumnOrder = 13, IsDetail = true)] public string LineName { get; set; } = "";
		[GridDisplay(Resource = 14, ColumnOrder = 14, IsDetail = true)] public string EquipmentName { get; set; } = "";
		[GridDisplay(Resource = 15, ColumnOrder = 15, IsDetail = true)] public string EquipmentType { get; set; } = "";
		public int WattMeterCount { get; set; }

		/// <summary>
		/// This is a get-only alias of StartDate, so it satisfies IProcessColumns without being a
		/// second copied value.
		/// </summary>
		public DateTime ProcessBeginDate => StartDate;

		/// <summary>The process (machine, work, program) of the row.</summary>
		public PipeProcessInfo GetProcessInfo() => new PipeProcessInfo { PartsNum = WorkPartsNo, ProcessName = ProcessName, PrgName = MainPrgNo };

		/// <summary>The machine of the row (the fields the row carries; its name is the row's equipment name).</summary>
		public MachineInfo CreateMachineInfo()
		{
			// Copy takes the row's own properties that MachineInfo can also hold. Name is then
			// overwritten with the equipment name, because the row has no property called Name.
			var ret = CommonColumns.Copy<MachineInfo>(this);
			ret.Name = EquipmentName;
			return ret;
		}
	}

	/// <summary>
	/// This row type has fewer columns than ProcessEndColumns. When it is copied into an end row,
	/// the end row's missing columns keep their "" or default values.
	/// </summary>
	public class ProcessStartColumns : ColumnsBase, IProcessColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime StartDate { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2)] public string McId { get; set; } = "";
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string ProcessName { get; set; } = "";
		[GridDisplay(Resource = 4, ColumnOrder = 4)] public string WorkPartsNo { get; set; } = "";
		[GridDisplay(Resource = 5, ColumnOrder = 5)] public string MainPrgNo { get; set; } = "";

		public DateTime ProcessBeginDate => StartDate;

		/// <summary>The row as a process-end row (for what process ends offer).</summary>
		public ProcessEndColumns ToEndColmuns() => CommonColumns.Copy<ProcessEndColumns>(this);
	}

	/// <summary>
	/// A stop row carries a power-meter count, so it can be handed to WattMeterChCount.
	/// </summary>
	public class ProcessStopColumns : ColumnsBase, IMcColumns, IWattMeterColumns
	{
		public int WattMeterCount { get; set; }
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime StartDate { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2, Format = "yy/MM/dd HH:mm:ss")] public DateTime EndDate { get; set; }
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string McId { get; set; } = "";
	}

	public class MeasStartEndColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime StartDate { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2, Format = "yy/MM/dd HH:mm:ss")] public DateTime EndDate { get; set; }
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string McId { get; set; } = "";
	}

	public class PhotoColumns : ColumnsBase, IMcColumns
	{
		/// <summary>
		/// ToolInfos is static, so Copy, which only reads and writes instance properties, never
		/// touches it. Every photo row sees the same list.
		/// </summary>
		public static Tools ToolInfos { get; set; } = new Tools();
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime Date { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2)] public string McId { get; set; } = "";
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string Id { get; set; } = "";
		/// <summary>
		/// IsDriveRecorder has no GridDisplay attribute. It is filled by Copy like the displayed
		/// columns.
		/// </summary>
		public bool IsDriveRecorder { get; set; }

		/// <summary>The photo has image-judgement files.</summary>
		public bool HasJudgeFile { get; set; }
	}

	public class AiAlarmColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime StartDate { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2, Format = "yy/MM/dd HH:mm:ss")] public DateTime EndDate { get; set; }
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string McId { get; set; } = "";
		[GridDisplay(Resource = 4, ColumnOrder = 4)] public string LearningResultName { get; set; } = "";
		/// <summary>
		/// LearningResultNo is an int, so a record property of another numeric type under this name
		/// would not be copied.
		/// </summary>
		[GridDisplay(Resource = 5, ColumnOrder = 5)] public int LearningResultNo { get; set; }
		/// <summary>
		/// The id is copied with the row but has no GridDisplay attribute.
		/// </summary>
		public string LearningResultId { get; set; } = "";
	}

	public class ConsumableChangeColumns : ColumnsBase, IMcColumns
	{
		/// <summary>A photo of the reset consumable was registered.</summary>
		public bool HasPhoto { get; set; }
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime Date { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2)] public string McId { get; set; } = "";
		/// <summary>
		/// Id is copied from the record without a GridDisplay attribute.
		/// </summary>
		public string Id { get; set; } = "";
	}

	/// <summary>
	/// Date comes from the record's InspectionDate in the ToColumns overload, not from Copy.
	/// </summary>
	public class CraneInspectionColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime Date { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2)] public string McId { get; set; } = "";

		/// <summary>The inspection record the row shows.</summary>
		public GalleVio.AzureDb.CraneInspection Soruce { get; set; } = new GalleVio.AzureDb.CraneInspection();
	}

	/// <summary>
	/// Here ProcessBeginDate is a settable property, so Copy fills it directly from a record
	/// property of the same name.
	/// </summary>
	public class CuttingCondition2Columns : ColumnsBase, IProcessColumns
	{
		public static Tools ToolInfos { get; set; } = new Tools();
		/// <summary>
		/// This list is static and shared by every cutting-condition row, and it starts empty.
		/// </summary>
		public static List<WorkMaterial> WorkMaterials { get; set; } = new List<WorkMaterial>();
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime ProcessBeginDate { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2)] public string McId { get; set; } = "";
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public string ToolNo { get; set; } = "";
	}

	public class ToolingColumns : ColumnsBase, IMcColumns
	{
		public static Tools ToolInfos { get; set; } = new Tools();
		[GridDisplay(Resource = 1, ColumnOrder = 1)] public string McId { get; set; } = "";
	}

	public class HobColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1)] public string McId { get; set; } = "";
	}

	public class ProcessRecordColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1)] public string McId { get; set; } = "";
	}

	public class McIndicatorDataColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1)] public string McId { get; set; } = "";
	}

	public class WeldingConditionColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1)] public string McId { get; set; } = "";
	}

	public class ProductionVolumeColumns : ColumnsBase, IMcColumns
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")] public DateTime Date { get; set; }
		[GridDisplay(Resource = 2, ColumnOrder = 2)] public string McId { get; set; } = "";
		/// <summary>
		/// Volume is an int column and is copied only from a record property whose type an int can
		/// hold.
		/// </summary>
		[GridDisplay(Resource = 3, ColumnOrder = 3)] public int Volume { get; set; }
	}
}
