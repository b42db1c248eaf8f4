using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV.LoadEqualizeFuncs
{
	/// <summary>One cutting-force equalisation condition: the load to aim at and the feed-rate limits.</summary>
	public class LoadEqualizeConditionsConfig : ConfigBase, ILoadEqualizeCondition
	{
		/// <summary>The trend the load is taken from (e.g. spindle load).</summary>
		public CutResultTrendInfo TargetLoad { get; set; } = new CutResultTrendInfo();

		/// <summary>The load to keep.</summary>
		public double TargetValue { get; set; } = 80;

		/// <summary>Also slow down spans whose load is above the target.</summary>
		public bool EnabledTargetOverEqualize { get; set; }

		/// <summary>The upper feed rate is a value (else a multiple of the original feed).</summary>
		public bool MaxFeedRateIsValue { get; set; }
		public double MaxFeedRateValue { get; set; } = 10000;
		public double MaxFeedRateTimes { get; set; } = 2;

		/// <summary>Split blocks into several feed segments.</summary>
		public bool EnabledGCodeSplit { get; set; } = true;

		/// <summary>Millimetres per least increment of NC words without a decimal point.</summary>
		public double NcValueMinCoeff { get; set; } = 0.001;

		/// <summary>Write the original F back after the equalised block.</summary>
		public bool ModalFBackEnabled { get; set; } = true;

		/// <summary>Feed per revolution limit: at most MaxFeedRateValue, and never above a per-rev limit when rpm is known.</summary>
		public float ToLimitFeedRate(float feedRate, float rpm) => (float)Math.Min(feedRate, MaxFeedRateValue);

		private IniFlow<LoadEqualizeConditionsConfig> CreateFlow()
		{
			var f = new IniFlow<LoadEqualizeConditionsConfig>(this);
			// The target load is kept as its trend type (the run's trend of that type is picked again).
			f.AddRead(() => TargetLoad = new CutResultTrendInfo { TrendType = f.Ini.GetValue<KMLib.Enums.CutResultTrendType?>(nameof(TargetLoad), null) });
			f.AddWrite(() => f.Ini.SetValue(nameof(TargetLoad), TargetLoad?.TrendType));
			f.Add(x => x.TargetValue, 80d);
			f.Add(x => x.EnabledTargetOverEqualize, false);
			f.Add(x => x.MaxFeedRateIsValue, false);
			f.Add(x => x.MaxFeedRateValue, 10000d);
			f.Add(x => x.MaxFeedRateTimes, 2d);
			f.Add(x => x.EnabledGCodeSplit, true);
			f.Add(x => x.NcValueMinCoeff, 0.001);
			f.Add(x => x.ModalFBackEnabled, true);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>The settings of the cutting-force equalisation app.</summary>
	public class LoadEqualizeConfig : ConfigBase
	{
		/// <summary>Where the rewritten programs are written.</summary>
		public string OutputDirectory { get; set; } = "";

		/// <summary>The default condition of a new tab.</summary>
		public LoadEqualizeConditionsConfig Conditions { get; } = new LoadEqualizeConditionsConfig();

		private IniFlow<LoadEqualizeConfig> CreateFlow()
		{
			var f = new IniFlow<LoadEqualizeConfig>(this);
			f.Add(x => x.OutputDirectory, "");
			f.AddChildConfig(Conditions, "Conditions");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public override void Validate()
		{
			if (string.IsNullOrEmpty(OutputDirectory)) OutputDirectory = Path.Combine(Program.DocPath, "LoadEqualize");
		}
	}

	/// <summary>The equalisation of the spans of a condition, with a G-code splitter.</summary>
	public class LoadEqualizeSeq
	{
		/// <summary>The samples of a span, thinned, with the G codes active at each sample.</summary>
		public class SpanTrends
		{
			public List<float> Loads { get; } = new List<float>();
			public List<float> FeedRates { get; } = new List<float>();
			public List<List<double>> GCodes { get; } = new List<List<double>>();
		}

		public class EqualizeSpanTrends
		{
			public SpanTrends ThinsTrends { get; } = new SpanTrends();
		}

		/// <summary>A span to equalise: the block, its motion G code and its samples.</summary>
		public class EqualizeSpanInfo
		{
			public PrgSpan Span { get; set; }
			public double GCodeType { get; set; } = 1;
			public EqualizeSpanTrends Trends { get; } = new EqualizeSpanTrends();
		}
	}
}
