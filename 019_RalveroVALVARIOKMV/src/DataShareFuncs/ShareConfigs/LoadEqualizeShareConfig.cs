using System;
using System.Collections.Generic;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMV.LoadEqualizeFuncs;

namespace Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs
{
	/// <summary>Which window a shared cut-result settings file opens.</summary>
	public enum TargetFormType
	{
		CutResult,
		LoadEqualize,
		CutResultOverlay,
	}

	/// <summary>A run that a shortcut refers to.</summary>
	public interface IShareCutResultInfo
	{
		string McId { get; }
		DateTime BeginDate { get; }
	}

	/// <summary>A shortcut to an equalisation: the run, the conditions and spans of each tab, the graphs.</summary>
	public class LoadEqualizeShareConfig : DataShareConfigBase, IShareCutResultInfo
	{
		public override string ConfigGuid => "5B8E3C17-0A4F-4D62-9C1B-E7F2A0D3B846";
		public TargetFormType TargetType { get; set; } = TargetFormType.LoadEqualize;
		public string McId { get; set; } = "";
		public DateTime BeginDate { get; set; }
		public int PathIndex { get; set; }
		public bool Calculated { get; set; }
		public LoadEqualizeConfig LoadEqConfig { get; } = new LoadEqualizeConfig();
		public List<LoadEqualizeConditionsConfig> LoadEqConfitionConfigs { get; } = new List<LoadEqualizeConditionsConfig>();
		public List<List<PrgSpan>> TabPrgSpans { get; } = new List<List<PrgSpan>>();
		public List<CutResultGraphDisplayItem> GraphDisplayItems { get; set; } = new List<CutResultGraphDisplayItem>();

		private IniFlow<LoadEqualizeShareConfig> CreateFlow()
		{
			var f = CreateBaseFlow(this);
			f.Add(x => x.TargetType, TargetFormType.LoadEqualize);
			f.Add(x => x.McId, "");
			f.Add(x => x.BeginDate, default(DateTime));
			f.Add(x => x.PathIndex, 0);
			f.Add(x => x.Calculated, false);
			f.AddChildConfig(LoadEqConfig, "LoadEqConfig");
			f.AddConfigList(LoadEqConfitionConfigs, "Conditions");
			// The spans of each condition tab (the form reads one list a tab).
			f.AddAction(() =>
			{
				while (TabPrgSpans.Count < LoadEqConfitionConfigs.Count) TabPrgSpans.Add(new List<PrgSpan>());
				for (var i = 0; i < LoadEqConfitionConfigs.Count; i++) f.AddConfigList(TabPrgSpans[i], "Spans" + i);
			});
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}
}
