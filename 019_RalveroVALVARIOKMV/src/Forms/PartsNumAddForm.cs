using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>Picks the part numbers to search (up to SelectedCount of them) from those processed in the period.</summary>
	public class PartsNumAddForm : KmDialogBase
	{
		private readonly CheckedListBox list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
		private readonly Label lblPeriod = new Label { Dock = DockStyle.Top, Height = 28, TextAlign = ContentAlignment.MiddleLeft };

		public PartsNumAddForm()
		{
			Text = Program.ResStr.Get(nameof(PartsNumAddForm), 1);
			Size = new Size(420, 520);
			pnlMain.Controls.Add(list);
			pnlMain.Controls.Add(lblPeriod);
			AddOkCancelButtons(() => list.CheckedItems.Count > 0);
			list.ItemCheck += (_, e) =>
			{
				// At most SelectedCount part numbers: checking one more unchecks the first checked one.
				if (e.NewValue != CheckState.Checked || SelectedCount <= 0 || list.CheckedIndices.Count < SelectedCount) return;
				BeginInvoke(new Action(() => list.SetItemChecked(list.CheckedIndices.Cast<int>().First(x => x != e.Index), false)));
			};
		}

		/// <summary>How many part numbers may be picked (0: any).</summary>
		public int SelectedCount { get; set; }

		public DateTime BeginDate { get; set; }

		public DateTime EndDate { get; set; }

		/// <summary>Offers the part numbers, the given ones checked.</summary>
		public void Init(List<PartsNums> partsNums, List<string> selected)
		{
			list.Items.Clear();
			foreach (var p in (partsNums ?? new List<PartsNums>()).GroupBy(x => x.PartsNum).Select(x => x.First()).OrderBy(x => x.PartsNum))
			{
				list.Items.Add(new Item(p), selected?.Contains(p.PartsNum) == true);
			}
		}

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			lblPeriod.Text = BeginDate.ToString("yyyy/MM/dd") + " - " + EndDate.ToString("yyyy/MM/dd");
		}

		public List<string> GetSearchPartsNums() => list.CheckedItems.Cast<Item>().Select(x => x.Parts.PartsNum).ToList();

		private class Item
		{
			public Item(PartsNums parts) => Parts = parts;

			public PartsNums Parts { get; }

			public override string ToString() => Parts.PartsName.Length > 0 ? Parts.PartsNum + "  " + Parts.PartsName : Parts.PartsNum;
		}
	}
}
