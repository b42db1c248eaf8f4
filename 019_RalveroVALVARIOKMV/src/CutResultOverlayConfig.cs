using System;
using System.Collections.Generic;
using System.Linq;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// What the cut-result overlay (plug-in) draws over each other: the runs of one process of a
	/// machine in a period, with the run the user came from.
	/// </summary>
	public class CutResultOverlayConfig : ConfigBase
	{
		public MachineInfo TargetMc { get; set; } = new MachineInfo();
		public PipeProcessInfo TargetProcess { get; set; } = new PipeProcessInfo();
		public DateTime BeginDate { get; set; } = DateTime.Today.AddDays(-7);
		public DateTime EndDate { get; set; } = DateTime.Today;
		public DateTime SelectedBeginDate { get; set; }

		/// <summary>What is overlaid: the cut results' trends, or high-speed sampling data.</summary>
		public CutResultOverlayDataType DataType { get; set; } = CutResultOverlayDataType.CutResult;

		/// <summary>The high-speed sampling setting whose data is overlaid.</summary>
		public HighSpeedSamplingSetting SelectedHighSpeedSampling { get; set; } = new HighSpeedSamplingSetting();

		/// <summary>The runs whose data is overlaid (not kept).</summary>
		public List<ProcessEnd> TargetProcessEnds { get; set; } = new List<ProcessEnd>();

		/// <summary>Most runs drawn when the window opens on a run.</summary>
		public int MaxCount { get; set; } = 10;

		public Range<int> MaxCountRange => new Range<int>(1, 50);

		/// <summary>Keeps the period in order (the end not before the beginning) and the count in its range.</summary>
		public void Validated()
		{
			if (EndDate < BeginDate) EndDate = BeginDate;
			MaxCount = MaxCountRange.ValidateValue(MaxCount);
		}

		private IniFlow<CutResultOverlayConfig> CreateFlow()
		{
			var f = new IniFlow<CutResultOverlayConfig>(this);
			f.AddRead(() =>
			{
				// The machine as the user's machine list has it (name and place), once signed in.
				var mcId = f.Ini.GetValue("TargetMc", "");
				TargetMc = new MachineInfo { McId = mcId };
				var known = Program.Service?.IsConnected == true ? Program.DbManager.GetMcList().FirstOrDefault(x => x.McId == mcId) : null;
				if (known != null) TargetMc.CopyFrom(known);
				TargetProcess = new PipeProcessInfo
				{
					ProcessKey = f.Ini.GetValue("ProcessKey", ""),
					PartsNum = f.Ini.GetValue("PartsNum", ""),
					ProcessName = f.Ini.GetValue("ProcessName", ""),
					PrgName = f.Ini.GetValue("PrgName", ""),
				};
			});
			f.AddWrite(() =>
			{
				f.Ini.SetValue("TargetMc", TargetMc?.McId ?? "");
				f.Ini.SetValue("ProcessKey", TargetProcess?.ProcessKey ?? "");
				f.Ini.SetValue("PartsNum", TargetProcess?.PartsNum ?? "");
				f.Ini.SetValue("ProcessName", TargetProcess?.ProcessName ?? "");
				f.Ini.SetValue("PrgName", TargetProcess?.PrgName ?? "");
			});
			f.Add(x => x.BeginDate, DateTime.Today.AddDays(-7));
			f.Add(x => x.EndDate, DateTime.Today);
			f.Add(x => x.SelectedBeginDate, default(DateTime));
			f.Add(x => x.DataType, CutResultOverlayDataType.CutResult);
			f.Add(x => x.MaxCount, 10);
			f.AddChildConfig(SelectedHighSpeedSampling, nameof(SelectedHighSpeedSampling));
			return f;
		}

		/// <summary>Copies the saved values; the machine comes over whole (the ini keeps only its id).</summary>
		public override void CopyFrom(ConfigBase src)
		{
			base.CopyFrom(src);
			if (src is CutResultOverlayConfig config && config.TargetMc != null && config.TargetMc.McId == TargetMc.McId) TargetMc.CopyFrom(config.TargetMc);
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}
}
