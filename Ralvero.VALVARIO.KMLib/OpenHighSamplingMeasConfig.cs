using System;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.ShareConfigs;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>A shortcut that opens the high-speed sampling settings for a run (machine, run start and its process).</summary>
	public class OpenHighSamplingMeasConfig : DataShareConfigBase
	{
		public const string Guid = "5B6E2C1A-8D47-4F3B-9E21-7A0C4D9F1B63";

		public override string ConfigGuid => Guid;

		public string McId { get; set; } = "";

		/// <summary>The start of the run.</summary>
		public DateTime ProcessBeginDate { get; set; }

		public ProcessKey ProcessKey { get; } = new ProcessKey();

		private IniFlow<OpenHighSamplingMeasConfig> CreateFlow()
		{
			var f = CreateBaseFlow(this);
			f.Add(x => x.McId, "");
			f.Add(x => x.ProcessBeginDate, default(DateTime));
			f.AddChildConfig(ProcessKey, "ProcessKey");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>A process: part number, process name and main program.</summary>
	public class ProcessKey : ConfigBase
	{
		public string PartsNum { get; set; } = "";
		public string ProcessName { get; set; } = "";
		public string PrgName { get; set; } = "";

		private IniFlow<ProcessKey> Flow
		{
			get
			{
				var f = new IniFlow<ProcessKey>(this);
				f.Add(x => x.PartsNum, "");
				f.Add(x => x.ProcessName, "");
				f.Add(x => x.PrgName, "");
				return f;
			}
		}

		protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
	}
}
