using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.AzureDb;
using GalleVio.OperationRates;
using GalleVio.SqlServerModel;
using OfficeOpenXml;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio;
using GalleVio.LoadViews;

namespace Ralvero.VALVARIO.KMLib.Operation
{
	/// <summary>A span in which a path of a machine was in one operation state (from the server's load-view data).</summary>
	public class Operation : IDateTimeRange
	{
		public MachineInfo McInfo { get; set; }
		public int PathNo { get; set; }
		public DateTime BeginDate { get; set; }
		public DateTime EndDate { get; set; }
		public OperationType Type { get; set; }
		public string PrgName { get; set; } = "";
		public string ProcessName { get; set; } = "";
		public int ToolNo { get; set; } = -1;
		/// <summary>Spindle load in percent (NaN when not measured).</summary>
		public double Load { get; set; } = double.NaN;
		public int VolumeCount { get; set; }

		/// <summary>The start of the machining run the span belongs to (the cut-result files are kept under it).</summary>
		public DateTime CutBeginDate { get; set; }

		public TimeSpan Span => EndDate - BeginDate;

		/// <summary>The process of the span: its process name, else (withPrg) its program name.</summary>
		public string GetProcessStr(bool withPrg)
			=> string.IsNullOrEmpty(ProcessName) && withPrg ? PrgName : ProcessName;

		public static Operation From(LoadViewOperation op, MachineInfo mc)
			=> new Operation
			{
				McInfo = mc,
				PathNo = op.PathNo,
				BeginDate = op.BeginDate,
				EndDate = op.EndDate,
				Type = op.Type,
				PrgName = op.PrgName,
				ProcessName = op.ProcessName,
				ToolNo = op.ToolNo,
				Load = op.Load,
				VolumeCount = op.VolumeCount,
			};
	}

	/// <summary>The operations of a machine over a period, read from the server (one list per path).</summary>
	public class Operations
	{
		public List<Operation> Items { get; } = new List<Operation>();

		/// <summary>The high-speed sampling measurements taken in the period read.</summary>
		public List<OperationHighSamplingMeasInfo> HighSamplingMeasInfos { get; } = new List<OperationHighSamplingMeasInfo>();

		/// <summary>Reads the machine's operations on the days of the dates.</summary>
		public void Read(MachineInfoKey mc, List<DateTime> dates)
		{
			if (dates == null || dates.Count == 0)
			{
				Items.Clear();
				return;
			}
			Read(mc, dates.Min().Date, dates.Max().Date.AddDays(1));
		}

		/// <summary>Reads the machine's operations between the dates.</summary>
		public void Read(MachineInfoKey mc, DateTime beginDate, DateTime endDate)
		{
			Items.Clear();
			var info = mc as MachineInfo ?? new MachineInfo(mc);
			Items.AddRange(ReadAll(new List<MachineInfo> { info }, beginDate, endDate));
			HighSamplingMeasInfos.Clear();
			HighSamplingMeasInfos.AddRange(OperationHighSamplingMeasInfo.Read(mc.McId, beginDate, endDate));
		}

		/// <summary>The operations of the machines between the dates, in time order.</summary>
		public static List<Operation> ReadAll(List<MachineInfo> mcs, DateTime beginDate, DateTime endDate)
		{
			var data = App.Service.GetLoadViewData(new LoadViewsArgs
			{
				McIds = mcs.Select(x => x.McId).ToList(),
				BeginDate = beginDate,
				EndDate = endDate,
			});
			var ret = (data?.Operations ?? new List<LoadViewOperation>())
				.Select(x => Operation.From(x, mcs.FirstOrDefault(m => m.McId == x.McId) ?? new MachineInfo { McId = x.McId }))
				.OrderBy(x => x.BeginDate)
				.ToList();
			// A run starts where the program starts executing; its spans keep that start.
			foreach (var g in ret.GroupBy(x => (x.McInfo.McId, x.PathNo)))
			{
				var runBegin = DateTime.MinValue;
				var inRun = false;
				foreach (var op in g)
				{
					var exec = op.Type.IsPrgExec(true);
					if (exec && inRun == false) runBegin = op.BeginDate;
					inRun = exec;
					op.CutBeginDate = exec ? runBegin : op.BeginDate;
				}
			}
			return ret;
		}

		/// <summary>The operation of the path at the time (null when none).</summary>
		public Operation GetOperation(DateTime date, int pathNo)
			=> Items.LastOrDefault(x => x.PathNo == Math.Max(pathNo, 0) && x.BeginDate <= date && date < x.EndDate);

		/// <summary>The operation state of the path at each of the times (None when unknown).</summary>
		public List<OperationType> GetOperationTypes(List<DateTime> dates, int pathNo)
			=> dates.Select(d => GetOperation(d, pathNo)?.Type ?? OperationType.None).ToList();
	}

	/// <summary>A machine as the operation graphs show it (the machine with its operations).</summary>
	public class MachineInfoForOperation : MachineInfo
	{
		public List<Operation> Operations { get; } = new List<Operation>();
	}

	/// <summary>The label rows of the load-result graphs' time axis.</summary>
	public class OperationSpan
	{
		/// <summary>How many text rows an axis label takes: a range of days ("from\n-to") takes two.</summary>
		public int GetGraphLabelRows(LoadResult result)
			=> result.Config.AggregateType == LoadAggregateType.Daily && result.Config.EnableDayNightShiftTime == false ? 1 : 2;
	}

	/// <summary>Where a graph value sits (series and point index).</summary>
	public class GraphIndexInfo
	{
		public int SeriesIndex { get; set; }
		public int ValueIndex { get; set; }
	}
}

namespace Ralvero.VALVARIO.KMLib.OperationRates
{
	public static class OperationRateThresholdMixIn
	{
		/// <summary>The server's thresholds of the operation-rate values (read once after sign-in).</summary>
		public static Dictionary<OperationRateValueType, OperationRateThreshold> ServerThresholds { get; set; }
			= new Dictionary<OperationRateValueType, OperationRateThreshold>();
	}


	/// <summary>
	/// Edits the thresholds of the operation-rate values (the server's, or local ones). The
	/// viewer's form decides where they come from (<see cref="LoadInner"/>) and what saving does.
	/// </summary>
	public class OperationRateThresholdForm : KmDialogBase
	{
		protected readonly PropertyGrid editorGrid = new PropertyGrid { Dock = DockStyle.Fill };
		protected readonly ThresholdEditor editor;

		public OperationRateThresholdForm()
		{
			editor = new ThresholdEditor(this);
			pnlMain.Controls.Add(editorGrid);
			AddOkCancelButtons(() =>
			{
				BtnWriteClickInner();
				return true;
			});
			Load += (_, _) => LoadInner();
		}

		public bool IsViewer { get; set; }
		public Dictionary<OperationRateValueType, OperationRateThreshold> ServerThresholds { get; } = new Dictionary<OperationRateValueType, OperationRateThreshold>();
		public Dictionary<OperationRateValueType, OperationRateThreshold> Thresholds { get; } = new Dictionary<OperationRateValueType, OperationRateThreshold>();
		public Dictionary<OperationRateValueType, OperationRateThreshold> OldThresholds { get; } = new Dictionary<OperationRateValueType, OperationRateThreshold>();

		protected virtual void LoadInner()
		{
		}

		protected virtual void BtnWriteClickInner()
		{
		}

		protected static void CopyThresholds(Dictionary<OperationRateValueType, OperationRateThreshold> src, Dictionary<OperationRateValueType, OperationRateThreshold> dest)
		{
			dest.Clear();
			foreach (var kv in src) dest[kv.Key] = (OperationRateThreshold)kv.Value.Clone();
		}

		/// <summary>True when the edited thresholds differ from the server's.</summary>
		public bool ConfigChangedFromServer()
			=> Thresholds.Any(kv => ServerThresholds.TryGetValue(kv.Key, out var s) == false || s.EqualsConfig(kv.Value) == false);

		public Dictionary<OperationRateValueType, OperationRateThreshold> GetEditedConfig() => Thresholds.ToDictionary(x => x.Key, x => x.Value);

		/// <summary>Shows the thresholds being edited.</summary>
		protected class ThresholdEditor
		{
			private readonly OperationRateThresholdForm owner;

			public ThresholdEditor(OperationRateThresholdForm owner) => this.owner = owner;

			public void Update() => owner.editorGrid.SelectedObjects = owner.Thresholds.Values.Cast<object>().ToArray();
		}
	}

	/// <summary>The operation-rate app (rates of the machines per day).</summary>
	public class OperationRateForm : MdiChildFormBase
	{
		public static string GetMenuId() => "3F0B7D28-5C61-4E9A-8B42-6D1E2A9C0F37";

		public override string MenuId => GetMenuId();

		public OperationRateForm()
		{
			Text = "Operation rate";
		}
	}
}

namespace Ralvero.VALVARIO.KMLib.DataSearchs
{
	/// <summary>The kinds of data the data-search export reads (by their sheet names).</summary>
	public enum DataSearchType
	{
		取付支給取外し,
		プロセス終了,
		プロセス中断,
		プロセス完了時,
		加工集計,
	}

	/// <summary>A search that a data-search sheet describes.</summary>
	public interface IDataSearchSeq
	{
		DataSearchType SearchType { get; }

		/// <summary>The search condition the sheet describes.</summary>
		ConfigBase Config { get; }
	}

	public static class DataSearchTypeMixIn
	{
		/// <summary>The name of the kind (its sheet name).</summary>
		public static string Name(this DataSearchType type) => type.ToString();
	}

	/// <summary>One cell of a sheet (row, column, text).</summary>
	public class CellInfo
	{
		public int Row { get; set; }
		public int Column { get; set; }
		public string Text { get; set; } = "";

		/// <summary>The non-empty cells of a sheet.</summary>
		public static List<CellInfo> FromSheet(ExcelWorksheet sheet)
		{
			var ret = new List<CellInfo>();
			if (sheet.Dimension == null) return ret;
			for (var r = 1; r <= sheet.Dimension.End.Row; r++)
			{
				for (var c = 1; c <= sheet.Dimension.End.Column; c++)
				{
					var t = sheet.Cells[r, c].Text;
					if (string.IsNullOrEmpty(t) == false) ret.Add(new CellInfo { Row = r, Column = c, Text = t });
				}
			}
			return ret;
		}
	}
}

namespace Ralvero.VALVARIO.KMLib.EdgeDevices
{
	/// <summary>The apps installed on a machine's edge device (from the server).</summary>
	public class DeviceInstallAppListSeq
	{
		/// <summary>Shows the apps installed on the PC of the machine's logger.</summary>
		public static void Show(string pcName, string mcId)
		{
			var apps = Skin.Progress("", () => App.Service.SearchDeviceInstallAppList(new GalleVio.ServiceArgses.SearchDeviceInstallAppListArgs { McId = mcId }));
			using (var form = new Forms.KmDialogBase { Text = pcName, Size = new Size(640, 480), FormBorderStyle = FormBorderStyle.Sizable })
			{
				var dgv = new Controls.KmDataGridView { Dock = DockStyle.Fill, ReadOnly = true, AutoGenerateColumns = true, DataSource = apps };
				form.MainPanel.Controls.Add(dgv);
				form.AddButtons();
				form.ShowDialog();
			}
		}
	}
}

namespace Ralvero.VALVARIO.KMLib.TimeChartFuncs
{
	using Ralvero.Common.Data.EPPlus;

	/// <summary>The operations of a machine, by path and by day (an operation over midnight is split).</summary>
	public class McOperations
	{
		public MachineInfo McInfo { get; set; }

		public Dictionary<int, Dictionary<DateTime, List<Operation.Operation>>> PathItems { get; } = new Dictionary<int, Dictionary<DateTime, List<Operation.Operation>>>();

		public static McOperations From(MachineInfo mc, IEnumerable<Operation.Operation> ops)
		{
			var ret = new McOperations { McInfo = mc };
			foreach (var op in ops.OrderBy(x => x.BeginDate))
			{
				if (ret.PathItems.TryGetValue(op.PathNo, out var days) == false) ret.PathItems[op.PathNo] = days = new Dictionary<DateTime, List<Operation.Operation>>();
				for (var day = op.BeginDate.Date; day < op.EndDate || day == op.BeginDate.Date; day = day.AddDays(1))
				{
					var part = new Operation.Operation
					{
						McInfo = op.McInfo, PathNo = op.PathNo, Type = op.Type, PrgName = op.PrgName, ProcessName = op.ProcessName,
						ToolNo = op.ToolNo, Load = op.Load, VolumeCount = op.VolumeCount, CutBeginDate = op.CutBeginDate,
						BeginDate = op.BeginDate > day ? op.BeginDate : day,
						EndDate = op.EndDate < day.AddDays(1) ? op.EndDate : day.AddDays(1),
					};
					if (days.TryGetValue(day, out var list) == false) days[day] = list = new List<Operation.Operation>();
					list.Add(part);
					if (op.EndDate <= day.AddDays(1)) break;
				}
			}
			return ret;
		}
	}

	/// <summary>One row of the time chart: a path of a machine on a day.</summary>
	public class TimeChartRowInfo
	{
		public MachineInfo McInfo { get; set; }
		public int PathNo { get; set; }
		public DateTime Date { get; set; }
		public List<Operation.Operation> Operations { get; set; } = new List<Operation.Operation>();
	}

	/// <summary>
	/// Writes the time chart to Excel: a sheet with a row per operation of the shown rows (machine, path, day,
	/// begin, end, state, program, process, tool) and a sheet of the machines' error stops.
	/// </summary>
	public class ExcelOutPutSeq
	{
		private readonly List<TimeChartRowInfo> rows;
		private readonly Dictionary<string, McOperations> operations;
		private readonly Dictionary<string, List<Operation.Operation>> errors;
		private readonly System.Drawing.Image graphImage;
		private readonly ICancellationPending cancel;

		public ExcelOutPutSeq(List<TimeChartRowInfo> rows, Dictionary<string, McOperations> operations,
			Dictionary<string, List<Operation.Operation>> errors, System.Drawing.Image graphImage, ICancellationPending cancel)
		{
			this.rows = rows ?? new List<TimeChartRowInfo>();
			this.operations = operations ?? new Dictionary<string, McOperations>();
			this.errors = errors ?? new Dictionary<string, List<Operation.Operation>>();
			this.graphImage = graphImage;
			this.cancel = cancel;
		}

		private static string ResStr(int no) => App.ResStr?.Get(nameof(ExcelOutPutSeq), no) ?? "";

		public bool OutPut(string path)
			=> ExcelEPPlus.Write(path, "", true, cancel, wb =>
			{
				var sheet = wb.Worksheets[1];
				sheet.Name = ResStr(1);
				var header = new[] { ResStr(3), ResStr(4), ResStr(5), ResStr(6), ResStr(7), ResStr(8), ResStr(9), ResStr(10), ResStr(11) };
				for (var c = 0; c < header.Length; c++) sheet.Cells[1, c + 1].Value = header[c];
				var r = 2;
				foreach (var row in rows)
				{
					foreach (var op in row.Operations)
					{
						var values = new object[] { row.McInfo?.Name, row.PathNo + 1, row.Date, op.BeginDate, op.EndDate, op.Type.Name(), op.PrgName, op.ProcessName, op.ToolNo < 0 ? null : (object)op.ToolNo };
						for (var c = 0; c < values.Length; c++) sheet.Cells[r, c + 1].Value = values[c];
						r++;
					}
				}
				sheet.Column(3).Style.Numberformat.Format = "yyyy/mm/dd";
				sheet.Column(4).Style.Numberformat.Format = "yyyy/mm/dd hh:mm:ss";
				sheet.Column(5).Style.Numberformat.Format = "yyyy/mm/dd hh:mm:ss";

				var err = wb.Worksheets.Add(ResStr(2));
				for (var c = 0; c < 6; c++) err.Cells[1, c + 1].Value = header[c == 0 ? 0 : c + 2];
				r = 2;
				foreach (var kv in errors)
				{
					var name = operations.TryGetValue(kv.Key, out var mc) ? mc.McInfo?.Name : kv.Key;
					foreach (var op in kv.Value)
					{
						var values = new object[] { name, op.BeginDate, op.EndDate, op.Type.Name(), op.PrgName, op.ProcessName };
						for (var c = 0; c < values.Length; c++) err.Cells[r, c + 1].Value = values[c];
						r++;
					}
				}
				err.Column(2).Style.Numberformat.Format = "yyyy/mm/dd hh:mm:ss";
				err.Column(3).Style.Numberformat.Format = "yyyy/mm/dd hh:mm:ss";

				if (graphImage != null)
				{
					var img = wb.Worksheets.Add(ResStr(12));
					img.Drawings.AddPicture("TimeChart", graphImage);
				}
			});
	}
}

namespace Ralvero.VALVARIO.KMLib.WorkMaterials
{
	/// <summary>The work materials a user chooses from.</summary>
	public class WorkMaterialSelectArgs
	{
		public List<WorkMaterial> SelectItems { get; set; } = new List<WorkMaterial>();
		public List<WorkMaterialCategory> Categories { get; set; } = new List<WorkMaterialCategory>();
	}
}

namespace Ralvero.VALVARIO.KMLib.CycleTimeAnalysis
{
	/// <summary>A row of the cycle-time analysis.</summary>
	public class CycleTimeAnalysisColumns
	{
	}
}

namespace Ralvero.VALVARIO.KMLib.LoggerLib
{
	/// <summary>An alarm of a machine during a run.</summary>
	public class McAlarm
	{
		public DateTime BeginDate { get; set; }
		public DateTime EndDate { get; set; }
		public string No { get; set; } = "";
		public string Message { get; set; } = "";
	}
}

namespace Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos
{
	/// <summary>The comment the equalisation writes into the programs it outputs.</summary>
	public class OutPgCommentInfo
	{
		public string WorkMaterial { get; set; } = "";
		public string Comment { get; set; } = "";
	}

	/// <summary>The comment check of the programs before output.</summary>
	public class CheckPrgCommentInfo
	{
		public List<string> PrgNames { get; set; } = new List<string>();
	}

	/// <summary>Errors and warnings of an equalisation condition before output.</summary>
	public class LoadEqualizeOutInfo
	{
		public List<string> Error { get; } = new List<string>();
		public List<string> Warning { get; } = new List<string>();
	}
}

namespace Ralvero.VALVARIO.KMLib.Helpers
{
	/// <summary>The graph settings of the history search.</summary>
	public class HistoryDataSearchGraphConfig : ConfigBase
	{
		protected override bool ReadInner(IniBase ini) => true;

		protected override bool WriteInner(IniBase ini, bool all) => true;
	}
}

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>Chooses the column to sort by and the direction (checkable).</summary>
	public class CheckableSortColumnCtrl : UserControl
	{
		private readonly ComboBox cbo = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
		private readonly CheckBox chkAsc = new CheckBox { Dock = DockStyle.Right, Text = "▲", Width = 40 };

		public CheckableSortColumnCtrl()
		{
			Controls.Add(cbo);
			Controls.Add(chkAsc);
			Height = 26;
		}

		public void SetColumns(IEnumerable<string> names)
		{
			cbo.Items.Clear();
			cbo.Items.AddRange(names.Cast<object>().ToArray());
		}

		public string PropertyName
		{
			get => cbo.SelectedItem as string ?? "";
			set => cbo.SelectedItem = value;
		}

		public bool Ascending
		{
			get => chkAsc.Checked;
			set => chkAsc.Checked = value;
		}
	}
}
