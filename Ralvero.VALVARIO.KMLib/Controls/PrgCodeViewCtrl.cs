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
				if (SelectionChangedDisable) return;
				DoSpanSelectionChange = true;
				SelectionChange(this, EventArgs.Empty);
				DoSpanSelectionChange = false;
			};
		}

		/// <summary>Called when the selected lines change.</summary>
		public event EventHandler SelectionChange = delegate { };

		/// <summary>The selection changes without SelectionChange being told.</summary>
		public bool SelectionChangedDisable { get; set; }

		/// <summary>Selecting a range of lines takes no offset lines before it (kept for the designer).</summary>
		public bool DisableOffsetRangeSelect { get; set; }

		/// <summary>Lines can be selected with gaps between them (kept for the designer).</summary>
		public bool EnableSkipSelect { get; set; }

		public Color SeparatorColor { get; set; } = SystemColors.Control;

		public int SeparatorWidth { get; set; } = 3;

		/// <summary>Which spans count for the selection (the span and the operation at its start); null: all.</summary>
		public Func<PrgSpan, Operation.Operation, bool> GetSpanVisibleFunc { get; set; }

		/// <summary>The run shown (an empty run before the first Init, so that callers may set it up first).</summary>
		public Work.ICutResult Result => mc?.Result ?? noResult;

		private readonly Work.ICutResult noResult = new Work.CutResultNull();

		/// <summary>The path shown.</summary>
		public Work.PathResult Path => mc?.PathResult;

		/// <summary>Shows the programs of a run's path.</summary>
		public void Init(Work.ICutResult result, Work.PathResult path, int pathNo)
		{
			OverrideMcSelectionChange(new CutResultSeqMc(result, pathNo));
		}

		/// <summary>Selects the lines of the spans' blocks (in the program of the first span).</summary>
		public void SetSelectedSpans(IEnumerable<PrgSpan> spans)
		{
			var list = spans?.ToList() ?? new List<PrgSpan>();
			var first = list.FirstOrDefault();
			var disabled = SelectionChangedDisable;
			SelectionChangedDisable = true;
			try
			{
				if (first == null) lstCode.ClearSelected();
				else SelectBlocks(first.PrgName, list.Where(x => x.PrgName == first.PrgName).Select(x => x.BlockNo));
			}
			finally
			{
				SelectionChangedDisable = disabled;
			}
		}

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

		/// <summary>The spans of the selected blocks, block by block.</summary>
		public List<PrgSpan> SelectedSpans
			=> lstCode.SelectedIndices.Cast<int>().SelectMany(i => (mc?.PathResult.PrgSpans ?? new List<PrgSpan>())
				.Where(x => x.PrgName == SelectedPrg && x.BlockNo == i && (GetSpanVisibleFunc?.Invoke(x, null) ?? true))).ToList();

		/// <summary>The spans of the selected blocks in the order they ran.</summary>
		public List<PrgSpan> SelectedAllSpans => SelectedSpans.OrderBy(x => x.BeginDate).ToList();

		/// <summary>Shows the run of the machine chosen in the window again (after another machine's run was shown).</summary>
		public void OverrideMcSelectionClearAndRedraw()
		{
			if (seq != null) OverrideMcSelectionChange(seq.SelectedMc);
			Draw();
		}

		/// <summary>Selects the block that ran at the time.</summary>
		public void Select(DateTime date)
		{
			var span = mc?.PathResult.GetPrgSpan(date);
			if (span != null) SelectBlocks(span.PrgName, new[] { span.BlockNo });
		}

		/// <summary>Selects the block (in the program the block ran in; the tool number is the caller's).</summary>
		public void Select(int toolNo, int blockNo)
		{
			var span = (mc?.PathResult.PrgSpans ?? new List<PrgSpan>()).FirstOrDefault(x => x.BlockNo == blockNo);
			if (span != null) SelectBlocks(span.PrgName, new[] { span.BlockNo });
		}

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

		/// <summary>Shows the program and selects the lines of the blocks (without telling SelectionChange).</summary>
		public void SelectBlocks(string prgName, IEnumerable<int> blockNos)
		{
			if (cboPrg.Items.Contains(prgName)) cboPrg.SelectedItem = prgName;
			lstCode.ClearSelected();
			foreach (var no in blockNos.Where(x => x >= 0 && x < lstCode.Items.Count).Distinct())
			{
				lstCode.SetSelected(no, true);
			}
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
