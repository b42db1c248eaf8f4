using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV.Configs
{
	/// <summary>Which columns the history grid shows, per history type (property names).</summary>
	public class ColumnVisibilityConfig : ConfigBase
	{
		public Dictionary<MessageType, HashSet<string>> DisplayInfo { get; set; } = new Dictionary<MessageType, HashSet<string>>();

		protected override bool ReadInner(IniBase ini)
		{
			DisplayInfo = new Dictionary<MessageType, HashSet<string>>();
			foreach (MessageType type in Enum.GetValues(typeof(MessageType)))
			{
				var names = ini.GetValue(type.ToString(), "");
				if (names.Length > 0) DisplayInfo[type] = new HashSet<string>(names.Split(','));
			}
			return true;
		}

		protected override bool WriteInner(IniBase ini, bool all)
		{
			foreach (var kv in DisplayInfo) ini.SetValue(kv.Key.ToString(), string.Join(",", kv.Value));
			return true;
		}

		public override void Validate()
		{
			DisplayInfo ??= new Dictionary<MessageType, HashSet<string>>();
			// Every type has its set (the history window indexes it), at first its own shown columns.
			foreach (MessageType type in Enum.GetValues(typeof(MessageType)))
			{
				if (DisplayInfo.ContainsKey(type).Not()) DisplayInfo[type] = new HashSet<string>(GridDisplayInfo.GetDisplayColumns(type.ColumnsType(), null).Where(x => x.IsObsolate.Not()).Select(x => x.DisplayProperty));
			}
		}
	}

	/// <summary>The last search condition of each history type.</summary>
	public class SearchesConfig : ConfigBase
	{
		public Dictionary<MessageType, ConfigBase> Conditions { get; } = new Dictionary<MessageType, ConfigBase>();

		/// <summary>The stored text of each condition (read back when the type is opened).</summary>
		public Dictionary<string, string> Texts { get; } = new Dictionary<string, string>();

		private IniFlow<SearchesConfig> CreateFlow()
		{
			var f = new IniFlow<SearchesConfig>(this);
			f.AddDictionary(Texts, "Texts");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all)
		{
			foreach (var kv in Conditions) Texts[kv.Key.ToString()] = kv.Value.ToConfigString();
			return CreateFlow().Write(ini, all);
		}
	}

	/// <summary>The user's settings of the FFT graphs (2D and 3D axes, logarithmic power axis).</summary>
	public class CutResultGraphFftConfig : ConfigBase
	{
		public bool IsPowerAxisLogarithmic { get; set; }
		public List<Forms.GraphScaleConfig> Items2d { get; } = Enumerable.Range(0, 2).Select(_ => new Forms.GraphScaleConfig()).ToList();
		public List<Forms.GraphScaleConfig> Items3d { get; } = Enumerable.Range(0, 3).Select(_ => new Forms.GraphScaleConfig()).ToList();

		public List<Forms.GraphScaleConfig> Get2dConfigItems() => Items2d.Select(x => x.Clone()).ToList();

		public List<Forms.GraphScaleConfig> Get3dConfigItems() => Items3d.Select(x => x.Clone()).ToList();

		/// <summary>Takes over the edited scales (2 items: 2D axes, 3 items: 3D axes).</summary>
		public void ApplyConfigItems(List<Forms.GraphScaleConfig> items)
		{
			var dest = items.Count == Items3d.Count ? Items3d : Items2d;
			for (var i = 0; i < Math.Min(dest.Count, items.Count); i++) dest[i] = items[i].Clone();
		}

		private IniFlow<CutResultGraphFftConfig> CreateFlow()
		{
			var f = new IniFlow<CutResultGraphFftConfig>(this);
			f.Add(x => x.IsPowerAxisLogarithmic, false);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>The user's setting of one trend in the load graphs.</summary>
	public class CutResultGraphLoadConfigItem
	{
		public CutResultTrendType TrendType { get; set; }
		public int OrderNumber { get; set; } = int.MaxValue;
		public List<Color> Colors { get; set; } = new List<Color>();
		public bool IsColorSet { get; set; }
		public bool IsAutoScale { get; set; } = true;
		public double Maximum { get; set; } = 100;
		public double Minimum { get; set; }
		public bool Visible { get; set; }
	}

	/// <summary>The user's settings of the load graphs (per trend).</summary>
	public class CutResultGraphLoadConfig : ConfigBase
	{
		public List<CutResultGraphLoadConfigItem> ConfigItems { get; } = new List<CutResultGraphLoadConfigItem>();

		protected override bool ReadInner(IniBase ini) => true;

		protected override bool WriteInner(IniBase ini, bool all) => true;
	}
}

namespace Ralvero.VALVARIO.KMV
{
	using Ralvero.VALVARIO.KMV.Configs;

	public static class CutResultGraphDisplayItemMixIn
	{
		/// <summary>Takes over the user's setting of the trend.</summary>
		public static void CopyFromConfigItem(this CutResultGraphDisplayItem item, CutResultGraphLoadConfigItem cfg)
		{
			item.OrderNumber = cfg.OrderNumber;
			item.Colors = cfg.Colors.ToList();
			item.IsColorSet = cfg.IsColorSet;
			item.IsAutoScale = cfg.IsAutoScale;
			item.Max = cfg.Maximum;
			item.Min = cfg.Minimum;
			item.Visible = cfg.Visible;
		}
	}
}

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>The scale of a graph axis: automatic, or from–to.</summary>
	public class GraphScaleConfig : ConfigBase
	{
		public bool IsAutoScale { get; set; } = true;
		public double Minimum { get; set; }
		public double Maximum { get; set; } = 100;

		private IniFlow<GraphScaleConfig> CreateFlow()
		{
			var f = new IniFlow<GraphScaleConfig>(this);
			f.Add(x => x.IsAutoScale, true);
			f.Add(x => x.Minimum, 0d);
			f.Add(x => x.Maximum, 100d);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public new GraphScaleConfig Clone() => (GraphScaleConfig)base.Clone();
	}

	/// <summary>What the login statistics are grouped by.</summary>
	public enum SummaryUnit
	{
		CompanyName,
		Place,
		Division,
		Department,
		Group,
		PcUser,
	}

	/// <summary>What the login statistics count.</summary>
	public enum SummaryTarget
	{
		LoginMinutes,
		LoginCount,
	}
}
