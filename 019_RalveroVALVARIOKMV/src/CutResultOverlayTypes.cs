using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.ShareConfigs;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>What the cut-result overlay draws.</summary>
	public enum CutResultOverlayDataType
	{
		/// <summary>The cut results' trends</summary>
		CutResult,
		/// <summary>High-speed sampling data measured by a sampling setting</summary>
		HighSpeedSampling,
		/// <summary>High-speed sampling data from a CSV device</summary>
		HighSamplingCsv,
		/// <summary>(the same as HighSpeedSampling)</summary>
		HighSampling = HighSpeedSampling,
	}

	public static class CutResultOverlayDataTypeMixIn
	{
		public static List<CutResultOverlayDataType> GetAll()
			=> new List<CutResultOverlayDataType>() { CutResultOverlayDataType.CutResult, CutResultOverlayDataType.HighSpeedSampling, CutResultOverlayDataType.HighSamplingCsv };

		/// <summary>Whether the data is high-speed sampling data (from a setting or a CSV device).</summary>
		public static bool IsHighSampling(this CutResultOverlayDataType type) => type != CutResultOverlayDataType.CutResult;

		/// <summary>The name shown (the viewer's string table, section CutResultOverlayDataType).</summary>
		public static string Name(this CutResultOverlayDataType type) => Program.ResStr.Get(nameof(CutResultOverlayDataType), (int)type + 1);
	}
}

namespace Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs
{
	/// <summary>A run of an overlay shortcut (its start and end).</summary>
	public class OverlayProcessEndConfig : ConfigBase
	{
		public DateTime BeginDate { get; set; }
		public DateTime EndDate { get; set; }

		private IniFlow<OverlayProcessEndConfig> CreateFlow()
		{
			var f = new IniFlow<OverlayProcessEndConfig>(this);
			f.Add(x => x.BeginDate, default(DateTime));
			f.Add(x => x.EndDate, default(DateTime));
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>A shortcut to a cut-result overlay: its settings, the runs drawn and whether they were drawn.</summary>
	public class CutResultOverlayShareConfig : DataShareConfigBase
	{
		public const string Guid = "3E9A6C21-58D4-4B07-A1F3-6C0B9E2D47A8";

		public override string ConfigGuid => Guid;
		public TargetFormType TargetType { get; set; } = TargetFormType.CutResultOverlay;
		public CutResultOverlayConfig Config { get; } = new CutResultOverlayConfig();
		public List<OverlayProcessEndConfig> ProcessEnds { get; } = new List<OverlayProcessEndConfig>();
		public bool Calculated { get; set; }

		private IniFlow<CutResultOverlayShareConfig> CreateFlow()
		{
			var f = new IniFlow<CutResultOverlayShareConfig>(this);
			// The machine of the settings is the shortcut's machine.
			f.AddWrite(() => McIds = new List<string>() { Config.TargetMc?.McId ?? "" }.Where(x => x.Length > 0).ToList());
			f.AddFlow(CreateBaseFlow(this));
			f.Add(x => x.TargetType, TargetFormType.CutResultOverlay);
			f.Add(x => x.Calculated, false);
			f.AddChildConfig(Config, nameof(Config));
			f.AddConfigList(ProcessEnds, nameof(ProcessEnds));
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}
}
