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

		/// <summary>The logger's high-speed sampling part.</summary>
		public LoggerHighSamplingConfig HighSampling { get; } = new LoggerHighSamplingConfig();

		/// <summary>Whether the viewer may switch the AI alarm's macro writing.</summary>
		public bool AiAlarmMacroWriteEnabledEditable { get; set; }

		private IniFlow<LoggerConfig> CreateFlow()
		{
			var f = new IniFlow<LoggerConfig>(this);
			f.Add(x => x.AiAlarmMacroWriteEnabledEditable, false);
			f.AddChildConfig(Mc, "Mc");
			f.AddChildConfig(HighSampling, "HighSampling");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>The high-speed sampling part of a logger's settings.</summary>
	public class LoggerHighSamplingConfig : ConfigBase
	{
		/// <summary>The logger writes the start and end of a measurement into a macro variable.</summary>
		public bool HighSpeedMeasMacroWriteEnabled { get; set; }

		private IniFlow<LoggerHighSamplingConfig> CreateFlow()
		{
			var f = new IniFlow<LoggerHighSamplingConfig>(this);
			f.Add(x => x.HighSpeedMeasMacroWriteEnabled, false);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>The machine part of a logger's settings.</summary>
	public class LoggerMcConfig : ConfigBase
	{
		/// <summary>The torque characteristics of the machine's axes.</summary>
		public List<AxisTorqueChara> AxisCharas { get; } = new List<AxisTorqueChara>();

		public bool AiAlarmMacroWriteEnabled { get; set; }

		/// <summary>The macro variable the AI alarm is written to.</summary>
		public int AiAlarmMacroNo { get; set; }

		private IniFlow<LoggerMcConfig> CreateFlow()
		{
			var f = new IniFlow<LoggerMcConfig>(this);
			f.Add(x => x.AiAlarmMacroWriteEnabled, false);
			f.Add(x => x.AiAlarmMacroNo, 0);
			f.AddConfigList(AxisCharas, "AxisCharas");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}
}
