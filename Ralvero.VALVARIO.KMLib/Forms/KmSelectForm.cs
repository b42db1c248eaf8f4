using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>
	/// One choice of a <see cref="KmSelectForm{T}"/> or a <see cref="KmContextMenu"/>: its text, value and icon.
	/// </summary>
	public class KmSelectFormItem<T>
	{
		public KmSelectFormItem(string text, T value, Image icon = null)
		{
			Text = text;
			Value = value;
			Icon = icon;
		}

		public string Text { get; set; }
		public T Value { get; set; }
		public Image Icon { get; set; }
		public bool Enabled { get; set; } = true;
		public override string ToString() => Text;
	}

	public static class KmSelectFormItemMixIn
	{
		public static void Add(this List<KmSelectFormItem<Action>> items, string text, Action action, Image icon = null)
			=> items.Add(new KmSelectFormItem<Action>(text, action, icon));
	}

	/// <summary>
	/// A dialog that lists choices and returns the one picked (double click or OK).
	/// </summary>
	public class KmSelectForm<T> : KmDialogBase
	{
		private readonly ListBox list = new ListBox();
		private List<KmSelectFormItem<T>> items = new List<KmSelectFormItem<T>>();

		public KmSelectForm()
		{
			list.Dock = DockStyle.Fill;
			list.IntegralHeight = false;
			list.DrawMode = DrawMode.OwnerDrawFixed;
			list.ItemHeight = 32;
			list.DrawItem += List_DrawItem;
			list.DoubleClick += (_, _) => { if (list.SelectedIndex >= 0) { DialogResult = DialogResult.OK; Close(); } };
			pnlMain.Controls.Add(list);
			AddOkCancelButtons(() => list.SelectedIndex >= 0);
			Size = new Size(420, 480);
			StartPosition = FormStartPosition.CenterParent;
		}

		public string Message { get => Text; set => Text = value; }

		public void SetItems(IEnumerable<KmSelectFormItem<T>> values)
		{
			items = values.ToList();
			list.Items.Clear();
			list.Items.AddRange(items.Cast<object>().ToArray());
			if (items.Count > 0) list.SelectedIndex = 0;
		}

		/// <summary>Named values (their names are shown).</summary>
		public void SetItems(IEnumerable<Ralvero.Common.Data.Nameable<T>> values)
			=> SetItems(values.Select(x => new KmSelectFormItem<T>(x.Name, x.Value)));

		public void SetItems(IEnumerable<T> values, Func<T, string> textSelector)
			=> SetItems(values.Select(x => new KmSelectFormItem<T>(textSelector(x), x)));

		/// <summary>The chosen value; setting it selects the item of that value (none when no item has it).</summary>
		public T SelectedValue
		{
			get => list.SelectedItem is KmSelectFormItem<T> item ? item.Value : default;
			set => list.SelectedItem = list.Items.OfType<KmSelectFormItem<T>>().FirstOrDefault(x => Equals(x.Value, value));
		}

		public KmSelectFormItem<T> SelectedItem => list.SelectedItem as KmSelectFormItem<T>;

		private void List_DrawItem(object sender, DrawItemEventArgs e)
		{
			e.DrawBackground();
			if (e.Index < 0) return;
			var item = (KmSelectFormItem<T>)list.Items[e.Index];
			var x = e.Bounds.Left + 4;
			if (item.Icon != null)
			{
				e.Graphics.DrawImage(item.Icon, new Rectangle(x, e.Bounds.Top + 4, 24, 24));
			}
			x += 32;
			TextRenderer.DrawText(e.Graphics, item.Text, e.Font, new Rectangle(x, e.Bounds.Top, e.Bounds.Width - x, e.Bounds.Height),
				e.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
		}
	}

	/// <summary>
	/// A dialog that lists values, one or several of which are picked.
	/// </summary>
	public class KmListSelectForm<T> : KmDialogBase
	{
		private readonly CheckedListBox list = new CheckedListBox();
		private readonly Label lblMessage = new Label();
		private List<T> values = new List<T>();
		private List<T> preselected = new List<T>();

		public KmListSelectForm()
		{
			lblMessage.Dock = DockStyle.Top;
			lblMessage.AutoSize = false;
			lblMessage.Height = 28;
			list.Dock = DockStyle.Fill;
			list.CheckOnClick = true;
			list.IntegralHeight = false;
			list.ItemCheck += List_ItemCheck;
			pnlMain.Controls.Add(list);
			pnlMain.Controls.Add(lblMessage);
			AddOkCancelButtons(() => AllowEmpty || list.CheckedItems.Count > 0);
			Size = new Size(420, 480);
			StartPosition = FormStartPosition.CenterParent;
		}

		public bool MultiSelect { get; set; }
		/// <summary>OK with nothing picked.</summary>
		public bool AllowEmpty { get; set; }
		/// <summary>The values that can be picked (the others are listed only).</summary>
		public Func<T, bool> Selectable { get; set; } = _ => true;
		public string Message { get => lblMessage.Text; set => lblMessage.Text = value; }
		public Func<T, string> ValueNameSelector { get; set; } = x => x?.ToString();
		public SortOrder SortOrder { get; set; } = SortOrder.None;

		public List<T> Values
		{
			get => values;
			set => values = value?.ToList() ?? new List<T>();
		}

		public void SetSelectedValues(IEnumerable<T> selected) => preselected = selected?.ToList() ?? new List<T>();

		public List<T> GetSelectedValues() => list.CheckedItems.Cast<Entry>().Select(x => x.Value).ToList();

		public T SelectedValue => GetSelectedValues().FirstOrDefault();

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			IEnumerable<T> shown = values;
			if (SortOrder == SortOrder.Ascending) shown = shown.OrderBy(x => ValueNameSelector(x));
			else if (SortOrder == SortOrder.Descending) shown = shown.OrderByDescending(x => ValueNameSelector(x));
			list.Items.Clear();
			foreach (var v in shown)
			{
				list.Items.Add(new Entry(v, ValueNameSelector(v)), preselected.Contains(v));
			}
		}

		private void List_ItemCheck(object sender, ItemCheckEventArgs e)
		{
			if (e.NewValue == CheckState.Checked && Selectable(((Entry)list.Items[e.Index]).Value) == false) e.NewValue = e.CurrentValue;
			if (MultiSelect || e.NewValue != CheckState.Checked) return;
			for (var i = 0; i < list.Items.Count; i++)
			{
				if (i != e.Index && list.GetItemChecked(i)) list.SetItemChecked(i, false);
			}
		}

		private class Entry
		{
			public Entry(T value, string text) { Value = value; Text = text; }
			public T Value { get; }
			public string Text { get; }
			public override string ToString() => Text;
		}
	}

	/// <summary>
	/// A drop-down menu of actions.
	/// </summary>
	public class KmContextMenu : ContextMenuStrip
	{
		public KmContextMenu(IEnumerable<KmSelectFormItem<Action>> items)
		{
			foreach (var item in items)
			{
				var action = item.Value;
				var menu = new ToolStripMenuItem(item.Text, item.Icon, (_, _) => action?.Invoke()) { Enabled = item.Enabled };
				Items.Add(menu);
			}
		}

		/// <summary>A menu with the items of another one (each item still runs its own click).</summary>
		public KmContextMenu(ContextMenuStrip menu)
		{
			foreach (var item in menu.Items.OfType<ToolStripItem>().ToList())
			{
				var src = item;
				Items.Add(new ToolStripMenuItem(src.Text, src.Image, (_, _) => src.PerformClick()) { Enabled = src.Enabled, Visible = src.Available });
			}
		}

		/// <summary>A menu of buttons: each item has the button's text, image and enabled state and clicks it.</summary>
		public KmContextMenu(IEnumerable<Button> buttons, bool withImage)
		{
			foreach (var button in buttons)
			{
				var src = button;
				Items.Add(new ToolStripMenuItem(src.Text, withImage ? src.Image : null, (_, _) => src.PerformClick()) { Enabled = src.Enabled, Visible = src.Visible });
			}
		}

		/// <summary>Sets the width of every item.</summary>
		public void SetMenuWidth(int width)
		{
			foreach (ToolStripItem item in Items)
			{
				item.AutoSize = false;
				item.Width = width;
			}
		}

		/// <summary>Opens the menu at the mouse cursor.</summary>
		public void ShowDropDown(bool atCursor = true)
		{
			Show(atCursor ? Cursor.Position : new Point(0, 0));
		}

		/// <summary>Opens the menu below a control.</summary>
		public void ShowLower(Control control)
		{
			Show(control, new Point(0, control.Height));
		}
	}
}
