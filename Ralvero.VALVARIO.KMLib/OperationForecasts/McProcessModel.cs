using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using GalleVio;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.OperationForecasts
{
	/// <summary>
	/// 加工モデル: the steps of one process of a machine in their order (processing steps and the stops where an
	/// operator works), as the logger recorded them or as a user edited them.
	/// </summary>
	public class McProcessModel : IEnumerable<McProcessModelInfo>
	{
		public McProcessModel()
		{
		}

		public McProcessModel(IEnumerable<McProcessModelInfo> items)
		{
			Items = items.OrderBy(x => x.ExecOrder).ToList();
			EditedDate = Items.Select(x => x.EditedDate).DefaultIfEmpty().Max();
		}

		public List<McProcessModelInfo> Items { get; set; } = new List<McProcessModelInfo>();

		private McProcessModelInfo First => Items.FirstOrDefault() ?? new McProcessModelInfo();

		public string McId => First.McId;
		public string PartsNum => First.PartsNum;
		public string ProcessName => First.ProcessName;
		public string MainPrgNo => First.MainPrgNo;
		public string ProcessGuid => First.ProcessGuid;
		public DateTime ProcessStartDate => First.ProcessStartDate;

		/// <summary>When the model was edited (the edited model's).</summary>
		public DateTime EditedDate { get; set; }

		/// <summary>所要時間[秒] (all steps)</summary>
		public double Duration => Items.Sum(x => x.Duration);

		/// <summary>
		/// 次処理加工時間: the processing after the step (from the start when none is given) up to the next stop or the end.
		/// </summary>
		public TimeSpan GetNextProcessingTime(McProcessModelInfo selected)
		{
			var rest = selected == null ? Items : Items.SkipWhile(x => x != selected).Skip(1);
			return TimeSpan.FromSeconds(rest.TakeWhile(x => x.IsPauseData.Not()).Sum(x => x.Duration));
		}

		/// <summary>A copy whose steps can be edited without touching this model.</summary>
		public McProcessModel Clone() => new McProcessModel(Items.Select(x => x.Clone<McProcessModelInfo>())) { EditedDate = EditedDate };

		/// <summary>Whether the manual belongs to this model's process (machine, part, process and main program).</summary>
		public bool EqualsProcessInfo(OperationManualInfo info)
			=> info.McId == McId && info.PartsNum == PartsNum && info.ProcessName == ProcessName && info.MainPrgNo == MainPrgNo;

		public IEnumerator<McProcessModelInfo> GetEnumerator() => Items.GetEnumerator();

		IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
	}

	/// <summary>The models of machines as the server keeps them: each process's original and edited model.</summary>
	public class McProcessModelCollection
	{
		private readonly List<McProcessModelInfo> infos;

		public McProcessModelCollection(IEnumerable<McProcessModelInfo> infos)
		{
			this.infos = infos.ToList();
		}

		/// <summary>
		/// The latest original and the latest edited model of the process (a blank part number or process name
		/// matches any); null where there is none.
		/// </summary>
		public (McProcessModel original, McProcessModel edited) GetModel(string mcId, string partsNum, string processName, string mainPrgNo)
		{
			var steps = infos.Where(x => x.McId == mcId
				&& (partsNum.IsNullOrEmpty() || x.PartsNum == partsNum)
				&& (processName.IsNullOrEmpty() || x.ProcessName == processName)
				&& (mainPrgNo.IsNullOrEmpty() || x.MainPrgNo == mainPrgNo)).ToList();
			McProcessModel Latest(bool edited, Func<McProcessModel, DateTime> date)
				=> steps.Where(x => x.Edited == edited).GroupBy(x => x.ProcessGuid)
					.Select(x => new McProcessModel(x)).OrderByDescending(date).FirstOrDefault();
			return (Latest(false, x => x.ProcessStartDate), Latest(true, x => x.EditedDate));
		}
	}

	public static class McProcessModelMixin
	{
		/// <summary>Whether two processes are the same for a model (part number, process name and main program).</summary>
		public static bool EqualsProcessInfoForModel(PipeProcessInfo x, PipeProcessInfo y)
			=> x.PartsNum == y.PartsNum && x.ProcessName == y.ProcessName && x.PrgName == y.PrgName;

		/// <summary>"part / process / main program" (the blank ones left out).</summary>
		public static string ToProcessKeyForModel(this PipeProcessInfo info)
			=> new[] { info.PartsNum, info.ProcessName, info.PrgName }.Where(x => x.IsNullOrWhiteSpace().Not()).JoinStr(" / ");

		/// <summary>The process a model step belongs to.</summary>
		public static PipeProcessInfo ToProcessInfo(this McProcessModelInfo info)
		{
			var ret = new PipeProcessInfo() { PartsNum = info.PartsNum, ProcessName = info.ProcessName, PrgName = info.MainPrgNo };
			ret.ProcessKey = ret.ToProcessKeyForModel();
			return ret;
		}
	}

	/// <summary>中断要因 (the work an operator does at a stop of a model)</summary>
	public static class PauseFactorForOpeForecast
	{
		/// <summary>The name of a pause factor (the string table's "PauseFactorForOpeForecast" section; the number itself when it has none).</summary>
		public static string GetStr(int pauseFactor)
		{
			var str = App.ResStr?.Get(nameof(PauseFactorForOpeForecast), pauseFactor) ?? "";
			return str.IsNullOrEmpty() ? pauseFactor.ToString() : str;
		}
	}
}
