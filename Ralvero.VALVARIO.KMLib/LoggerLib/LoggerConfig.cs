using System.Collections.Generic;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Configs;

namespace Ralvero.VALVARIO.KMLib.LoggerLib
{
	/// <summary>
	/// The settings of a machine's logger as the server keeps them (an ini file); the viewer reads
	/// the machine part of it.
	/// </summary>
	public class LoggerConfig : ConfigBase
	{
		public LoggerMcConfig Mc { get; } = new LoggerMcConfig();

		protected override bool ReadInner(IniBase ini) => Mc.ReadChild(ini, "Mc");

		protected override bool WriteInner(IniBase ini, bool all) => Mc.WriteChild(ini, all, "Mc");
	}

	/// <summary>The machine part of a logger's settings.</summary>
	public class LoggerMcConfig : ConfigBase
	{
		/// <summary>The torque characteristics of the machine's axes.</summary>
		public List<AxisTorqueChara> AxisCharas { get; } = new List<AxisTorqueChara>();

		public bool AiAlarmMacroWriteEnabled { get; set; }
		public bool AiAlarmMacroWriteEnabledEditable { get; set; }

		private IniFlow<LoggerMcConfig> CreateFlow()
		{
			var f = new IniFlow<LoggerMcConfig>(this);
			f.Add(x => x.AiAlarmMacroWriteEnabled, false);
			f.Add(x => x.AiAlarmMacroWriteEnabledEditable, false);
			f.AddConfigList(AxisCharas, "AxisCharas");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}
}
