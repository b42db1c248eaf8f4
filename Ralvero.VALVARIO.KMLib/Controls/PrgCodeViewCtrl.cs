using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Mc;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>
	/// The NC program of a run, line by line; selecting lines selects the spans in which those
	/// blocks ran (for the graphs).
	/// </summary>
	public class PrgCodeViewCtrl : UserControl
	{
		private readonly ComboBox cboPrg = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
		private readonly ListBox lstCode = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, SelectionMode = SelectionMode.MultiExtended };
		private CutResultSeq seq;
		private CutResultSeqMc mc;

		public PrgCodeViewCtrl()
		{
			Controls.Add(lstCode);
			Controls.Add(cboPrg);
			cboPrg.SelectedIndexChanged += (_, _) => DrawCode();
			lstCode.SelectedIndexChanged += (_, _) =>
			{
				if (CodeSelectEnabled.Not()) return;
				DoSpanSelectionChange = true;
				SelectionChange();
				DoSpanSelectionChange = false;
			};
		}

		/// <summary>Called when the selected lines change.</summary>
		public event System.Action SelectionChange = delegate { };

		public event EventHandler HighLightChange = delegate { };

		public bool CodeSelectEnabled { get; set; } = true;
		public bool PgComboEnabled { get => cboPrg.Enabled; set => cboPrg.Enabled = value; }

		public bool EnableMultiSelect
		{
			get => lstCode.SelectionMode == SelectionMode.MultiExtended;
			set => lstCode.SelectionMode = value ? SelectionMode.MultiExtended : SelectionMode.One;
		}

		/// <summary>True while the user's selection is being passed on.</summary>
		public bool DoSpanSelectionChange { get; private set; }

		/// <summary>Highlighted time ranges (the spans of the selected lines).</summary>
		public List<IDateTimeRange> HighLights { get; } = new List<IDateTimeRange>();

		private string SelectedPrg => cboPrg.SelectedItem as string ?? "";

		/// <summary>The spans of the selected blocks, grouped by block.</summary>
		public List<List<PrgSpan>> SelectedSpans
			=> lstCode.SelectedIndices.Cast<int>().Select(i => (mc?.PathResult.PrgSpans ?? new List<PrgSpan>()).Where(x => x.PrgName == SelectedPrg && x.BlockNo == i).ToList()).ToList();

		public List<PrgSpan> SelectedAllSpans => SelectedSpans.SelectMany(x => x).OrderBy(x => x.BeginDate).ToList();

		public void Init(CutResultSeq seq)
		{
			this.seq = seq;
			OverrideMcSelectionChange(seq.SelectedMc);
		}

		/// <summary>Shows the programs of another machine's run.</summary>
		public void OverrideMcSelectionChange(CutResultSeqMc selected)
		{
			mc = selected;
			cboPrg.Items.Clear();
			var codes = mc?.Result.PrgCodes.ElementAtOrDefault(mc.PathIndex);
			if (codes != null) cboPrg.Items.AddRange(codes.Keys.Cast<object>().ToArray());
			if (cboPrg.Items.Count > 0) cboPrg.SelectedIndex = 0;
		}

		public void SetSelectionBackColor(Color color) => lstCode.BackColor = Color.White.Blend(color, 0.2);

		public void ResetHighLight()
		{
			HighLights.Clear();
			HighLightChange(this, EventArgs.Empty);
		}

		public void Draw() => lstCode.Invalidate();

		private void DrawCode()
		{
			lstCode.Items.Clear();
			var codes = mc?.Result.PrgCodes.ElementAtOrDefault(mc.PathIndex);
			if (codes != null && codes.TryGetValue(SelectedPrg, out var code))
			{
				lstCode.Items.AddRange(code.Cast<object>().ToArray());
			}
		}
	}
}
