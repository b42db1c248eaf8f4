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

namespace Ralvero.VALVARIO.KMLib.Operation
{
	/// <summary>What a machine did in a period (operation state, process, counted volume).</summary>
	public class Operation
	{
		public MachineInfo McInfo { get; set; }
		public DateTime BeginDate { get; set; }
		public DateTime EndDate { get; set; }
		public string ProcessName { get; set; } = "";
		public int OperationType { get; set; }
		public int VolumeCount { get; set; }
	}

	/// <summary>The operations of a machine over time (one state per sample time and path).</summary>
	public class Operations
	{
		public List<Operation> Items { get; } = new List<Operation>();

		/// <summary>Reads the machine's operations on the days.</summary>
		public void Read(MachineInfo mc, List<DateTime> dates)
		{
			Items.Clear();
		}

		/// <summary>The operation state at each of the times (0 when unknown).</summary>
		public static List<int> GetOperationTypes(List<DateTime> dates, int pathNo)
			=> dates.Select(_ => 0).ToList();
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

	public static class OperationRateValueTypeMixIn
	{
		public static List<OperationRateValueType> GetAll() => Enum.GetValues(typeof(OperationRateValueType)).Cast<OperationRateValueType>().ToList();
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
	}
}

namespace Ralvero.VALVARIO.KMLib.TimeChartFuncs
{
	/// <summary>The text of an axis label (the handler may change it).</summary>
	public class GetAxisLabelEventArgs : EventArgs
	{
		public string LabelText { get; set; } = "";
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
