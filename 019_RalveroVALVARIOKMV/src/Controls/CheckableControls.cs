using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>
	/// A group of search controls under a title with a check box: the check box tells whether the
	/// group's condition applies, and what the group holds shows while it is checked. Without the
	/// check box the title is only a caption and the group always shows. The title sits in the
	/// top padding; the group keeps the size its designer gives it unless AutoSize is set.
	/// </summary>
	public class CheckablePanel : Panel
	{
		private readonly CheckBox chkTitle = new CheckBox { Location = new Point(4, 6), AutoSize = true };
		private readonly Label lblTitle = new Label { Location = new Point(4, 8), AutoSize = true, Visible = false };
		private bool titleCheckBoxVisible = true;

		public CheckablePanel()
		{
			Padding = new Padding(10, 32, 0, 0);
			Controls.Add(chkTitle);
			Controls.Add(lblTitle);
			OnFontChanged(EventArgs.Empty);
			chkTitle.CheckedChanged += (_, _) =>
			{
				ShowContent();
				TitleCheckedChanged(this, EventArgs.Empty);
				OnCtlChange();
			};
		}

		public event EventHandler TitleCheckedChanged = delegate { };

		/// <summary>The user changed the condition (the check or the values).</summary>
		public event EventHandler<Ralvero.Common.UI.ConfigCtlChangeEventArgs> CtlChange = delegate { };

		protected void OnCtlChange() => CtlChange(this, new Ralvero.Common.UI.ConfigCtlChangeEventArgs(this));

		[Browsable(true), EditorBrowsable(EditorBrowsableState.Always)]
		public override string Text
		{
			get => chkTitle.Text;
			set => chkTitle.Text = lblTitle.Text = value;
		}

		public bool TitleChecked
		{
			get => chkTitle.Checked;
			set => chkTitle.Checked = value;
		}

		/// <summary>Without the check box the title is only a caption.</summary>
		public bool TitleCheckBoxVisible
		{
			get => titleCheckBoxVisible;
			set
			{
				titleCheckBoxVisible = value;
				chkTitle.Visible = value;
				lblTitle.Visible = !value;
				ShowContent();
			}
		}

		/// <summary>What the group holds shows while the title is checked or is a caption.</summary>
		private void ShowContent()
		{
			foreach (Control c in Controls)
			{
				if (c != chkTitle && c != lblTitle) c.Visible = TitleChecked || TitleCheckBoxVisible == false;
			}
		}

		/// <summary>Once the designer's settings are made (its content may start hidden).</summary>
		protected override void OnCreateControl()
		{
			ShowContent();
			base.OnCreateControl();
		}

		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			chkTitle.Font = lblTitle.Font = new Font(Font, FontStyle.Bold);
		}
	}

	/// <summary>A checkable list of strings picked with a button (the owner supplies the picking).</summary>
	public class CheckableStringsSelectCtrl : CheckablePanel
	{
		private readonly Label lblSubText = new Label { Dock = DockStyle.Left, AutoSize = true, TextAlign = ContentAlignment.MiddleLeft };
		private readonly Label lblItems = new Label { Dock = DockStyle.Fill, AutoEllipsis = true };
		private readonly KmButton btnSelect = new KmButton { Dock = DockStyle.Right, Width = 60, Text = "..." };
		private List<string> items = new List<string>();

		public CheckableStringsSelectCtrl()
		{
			var row = new Panel { Dock = DockStyle.Top, Height = 28 };
			row.Controls.Add(lblItems);
			row.Controls.Add(lblSubText);
			row.Controls.Add(btnSelect);
			Controls.Add(row);
			btnSelect.Click += (_, _) =>
			{
				var picked = SelectItemsFunc?.Invoke();
				if (picked != null)
				{
					SetItems(picked);
					TitleChecked = true;
					OnCtlChange();
				}
			};
		}

		/// <summary>What the values are (shown before them).</summary>
		[Browsable(true)]
		public string SubText
		{
			get => lblSubText.Text;
			set => lblSubText.Text = value;
		}

		/// <summary>Same as <see cref="SelectItemsFunc"/>.</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Func<List<string>> SelectFunc
		{
			get => SelectItemsFunc;
			set => SelectItemsFunc = value;
		}

		/// <summary>Lets the user pick the strings (null: cancelled).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Func<List<string>> SelectItemsFunc { get; set; }

		public List<string> GetItems() => items.ToList();

		public void SetItems(IEnumerable<string> values)
		{
			items = values?.ToList() ?? new List<string>();
			lblItems.Text = string.Join(", ", items);
		}
	}

	/// <summary>A checkable choice of machines.</summary>
	public class CheckableMcSelectCtrl : CheckablePanel
	{
		private readonly Label lblItems = new Label { Dock = DockStyle.Fill, AutoEllipsis = true };
		private readonly KmButton btnSelect = new KmButton { Dock = DockStyle.Right, Width = 60, Text = "..." };
		private List<MachineInfo> mcInfos = new List<MachineInfo>();

		public CheckableMcSelectCtrl()
		{
			var row = new Panel { Dock = DockStyle.Top, Height = 28 };
			row.Controls.Add(lblItems);
			row.Controls.Add(btnSelect);
			Controls.Add(row);
			btnSelect.Click += (_, _) =>
			{
				var all = GetMcInfosFunc?.Invoke() ?? Program.DbManager.GetMcList();
				var picked = all.SelectItems(FindForm(), mcInfos, CanMultiSelect == false, SelectedUpperLimit, true, null);
				if (McsSelectedFunc != null && McsSelectedFunc(picked) == false) return;
				McInfos = picked;
				TitleChecked = true;
				OnCtlChange();
			};
		}

		/// <summary>Several machines may be picked.</summary>
		public bool CanMultiSelect { get; set; } = true;

		/// <summary>How many machines may be picked at most.</summary>
		public int SelectedUpperLimit { get; set; } = int.MaxValue;

		/// <summary>Told the machines picked; false keeps the ones before.</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Func<List<MachineInfo>, bool> McsSelectedFunc { get; set; }

		/// <summary>The machines to choose from (default: all the user can see).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Func<List<MachineInfo>> GetMcInfosFunc { get; set; }

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public List<MachineInfo> McInfos
		{
			get => mcInfos.ToList();
			set
			{
				mcInfos = value?.ToList() ?? new List<MachineInfo>();
				lblItems.Text = string.Join(", ", mcInfos.Select(x => x.Name));
			}
		}

		/// <summary>The machine chosen (one machine; null when none).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public MachineInfo McInfo
		{
			get => mcInfos.FirstOrDefault();
			set => McInfos = value == null ? new List<MachineInfo>() : new List<MachineInfo>() { value };
		}
	}

	/// <summary>A checkable range of numbers (from–to).</summary>
	public class CheckableRangeCtrl : CheckablePanel
	{
		private readonly NumericUpDown numMin = new NumericUpDown { Dock = DockStyle.Left, Width = 110, DecimalPlaces = 3, Minimum = decimal.MinValue, Maximum = decimal.MaxValue };
		private readonly NumericUpDown numMax = new NumericUpDown { Dock = DockStyle.Left, Width = 110, DecimalPlaces = 3, Minimum = decimal.MinValue, Maximum = decimal.MaxValue };

		public CheckableRangeCtrl()
		{
			var row = new Panel { Dock = DockStyle.Top, Height = 28 };
			row.Controls.Add(numMax);
			row.Controls.Add(new Label { Text = "～", Dock = DockStyle.Left, Width = 24, TextAlign = ContentAlignment.MiddleCenter });
			row.Controls.Add(numMin);
			Controls.Add(row);
		}

		public void SetValue(double min, double max, Range<double> range)
		{
			SetLimits((decimal)range.Min, (decimal)range.Max, 3);
			numMin.Value = Clamp((decimal)min);
			numMax.Value = Clamp((decimal)max);
		}

		public void SetValue(int min, int max, Range<int> range)
		{
			SetLimits(range.Min, range.Max, 0);
			numMin.Value = Clamp(min);
			numMax.Value = Clamp(max);
		}

		public (double Min, double Max) GetValue() => ((double)numMin.TypedValue(), (double)numMax.TypedValue());

		private void SetLimits(decimal min, decimal max, int decimals)
		{
			foreach (var n in new[] { numMin, numMax })
			{
				n.Minimum = min;
				n.Maximum = max;
				n.DecimalPlaces = decimals;
			}
		}

		private decimal Clamp(decimal v) => Math.Min(numMin.Maximum, Math.Max(numMin.Minimum, v));
	}

	/// <summary>A checkable period (from–to dates).</summary>
	public class CheckableDateRangeCtrl : CheckablePanel
	{
		private readonly DateTimePicker dtpFrom = new DateTimePicker { Dock = DockStyle.Left, Width = 130, Format = DateTimePickerFormat.Short };
		private readonly DateTimePicker dtpTo = new DateTimePicker { Dock = DockStyle.Left, Width = 130, Format = DateTimePickerFormat.Short };

		public CheckableDateRangeCtrl()
		{
			var row = new Panel { Dock = DockStyle.Top, Height = 28 };
			row.Controls.Add(dtpTo);
			row.Controls.Add(new Label { Text = "～", Dock = DockStyle.Left, Width = 24, TextAlign = ContentAlignment.MiddleCenter });
			row.Controls.Add(dtpFrom);
			Controls.Add(row);
			TitleChecked = true;
		}

		/// <summary>The earliest date offered.</summary>
		public DateTime Min
		{
			get => dtpFrom.MinDate;
			set => dtpFrom.MinDate = dtpTo.MinDate = value;
		}

		public void SetValue(DateTime from, DateTime to)
		{
			dtpFrom.Value = from < dtpFrom.MinDate ? dtpFrom.MinDate : from;
			dtpTo.Value = to < dtpTo.MinDate ? dtpTo.MinDate : to;
		}

		public (DateTime From, DateTime To) GetValue() => (dtpFrom.Value.Date, dtpTo.Value.Date);
	}

	/// <summary>A checkable choice of items from a list.</summary>
	public class CheckableItemSelectCtrl : CheckableStringsSelectCtrl
	{
	}

	/// <summary>A checkable list of check boxes.</summary>
	public class CheckableCheckedListBox : CheckablePanel
	{
		private readonly CheckedListBox list = new CheckedListBox { Dock = DockStyle.Top, CheckOnClick = true, IntegralHeight = false, Height = 80 };

		public CheckableCheckedListBox()
		{
			Controls.Add(list);
		}

		public CheckedListBox.ObjectCollection Items => list.Items;

		public List<string> GetCheckedItems() => list.CheckedItems.Cast<object>().Select(x => x.ToString()).ToList();

		public void SetCheckedItems(IEnumerable<string> items)
		{
			var set = new HashSet<string>(items ?? Enumerable.Empty<string>());
			for (var i = 0; i < list.Items.Count; i++) list.SetItemChecked(i, set.Contains(list.Items[i].ToString()));
		}
	}

	/// <summary>The process before or after a stop (process name and work), as a search condition.</summary>
	public class ProcessForProcessStopSearchCtrl : CheckableStringsSelectCtrl
	{
	}

	/// <summary>Page numbers of a result list; a click changes the page.</summary>
	public class PageSelector : FlowLayoutPanel
	{
		private int pageCount = 1;
		private int currentPage = 1;

		/// <summary>Called with the page (from 1) the user picked.</summary>
		public Action<int> ChangePage { get; set; }

		/// <summary>Clicks are ignored (while a page loads).</summary>
		public bool IgnoreClick { get; set; }

		public int MaxDisplayPageNum { get; set; } = 5;

		/// <summary>Shows the pages (count) from the first.</summary>
		public void Initialize(int count)
		{
			pageCount = Math.Max(1, count);
			ShowPages(1);
		}

		/// <summary>Shows the page numbers around the current page (from 1), which is not clickable.</summary>
		private void ShowPages(int current)
		{
			currentPage = Math.Min(Math.Max(1, current), pageCount);
			Controls.Clear();
			var first = Math.Max(1, Math.Min(currentPage - MaxDisplayPageNum / 2, pageCount - MaxDisplayPageNum + 1));
			for (var i = first; i < Math.Min(pageCount + 1, first + MaxDisplayPageNum); i++)
			{
				var page = i;
				var b = new LinkLabel { Text = i.ToString(), AutoSize = true, Enabled = i != currentPage };
				b.LinkClicked += (_, _) =>
				{
					if (IgnoreClick) return;
					ShowPages(page);
					ChangePage?.Invoke(page);
				};
				Controls.Add(b);
			}
		}
	}
}
