using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMLib.Columns
{
	/// <summary>How a property of a table row (a "*TableColumns" class) is shown.</summary>
	[AttributeUsage(AttributeTargets.Property)]
	public class TableColumnAttribute : Attribute
	{
		/// <summary>Number of the header text in the section of the row class.</summary>
		public int Resource { get; set; }
		public int Order { get; set; }
		/// <summary>Never shown (e.g. the row's id).</summary>
		public bool IsInvisible { get; set; }
		/// <summary>Always shown (the user cannot hide it).</summary>
		public bool FixShow { get; set; }
		public string Format { get; set; } = "";
	}

	/// <summary>A shown property of a table row.</summary>
	public class TableColumnInfo
	{
		public string Member { get; set; } = "";
		public Type Type { get; set; }
		public int Resource { get; set; }
		public int Order { get; set; }
		public bool IsInvisible { get; set; }
		public bool FixShow { get; set; }
		public string Format { get; set; } = "";

		/// <summary>A grid column bound to the member (an image column for images).</summary>
		public DataGridViewColumn ToColumn(string header)
		{
			DataGridViewColumn col = typeof(Image).IsAssignableFrom(Type)
				? new DataGridViewImageColumn() { ImageLayout = DataGridViewImageCellLayout.Normal, Width = 40 }
				: new DataGridViewTextBoxColumn();
			col.Name = Member;
			col.DataPropertyName = Member;
			col.HeaderText = header;
			col.DefaultCellStyle.Format = Format;
			col.Visible = IsInvisible.Not();
			col.SortMode = col is DataGridViewImageColumn ? DataGridViewColumnSortMode.NotSortable : DataGridViewColumnSortMode.Automatic;
			return col;
		}
	}

	/// <summary>Base of a table row class: its shown properties in their order.</summary>
	public abstract class TableColumnsBase<T> where T : TableColumnsBase<T>
	{
		public static List<TableColumnInfo> GetInfos()
			=> typeof(T).GetProperties(BindingFlags.Public | BindingFlags.Instance)
				.Select(p => (p, a: p.GetCustomAttribute<TableColumnAttribute>()))
				.Where(x => x.a != null)
				.OrderBy(x => x.a.Order)
				.Select(x => new TableColumnInfo() { Member = x.p.Name, Type = x.p.PropertyType, Resource = x.a.Resource, Order = x.a.Order, IsInvisible = x.a.IsInvisible, FixShow = x.a.FixShow, Format = x.a.Format })
				.ToList();
	}

	/// <summary>Picks which columns of a table are shown.</summary>
	public class CommonColumnVisibleSelectForm : KmDialogBase
	{
		private readonly CheckedListBox list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };

		public CommonColumnVisibleSelectForm()
		{
			ClientSize = new Size(360, 480);
			pnlMain.Controls.Add(list);
			AddButtons();
			Gui.Init(this);
		}

		/// <summary>
		/// Lets the user tick the members to show (header text: header(member)); on OK the ticks go into visibles
		/// (member → shown) and true is returned.
		/// </summary>
		public static bool SelectAndReflectSettingsWithOk(IWin32Window owner, List<string> members, Dictionary<string, bool> visibles, Func<string, string> header = null)
		{
			using (var form = new CommonColumnVisibleSelectForm())
			{
				form.Text = App.ResStr?.Get(nameof(CommonColumnVisibleSelectForm), 1) ?? "";
				foreach (var member in members)
				{
					form.list.Items.Add(new Item(member, header?.Invoke(member) ?? member), visibles.ValueOrDefault(member, true));
				}
				if (form.ShowDialog(owner) != DialogResult.OK) return false;
				for (var i = 0; i < form.list.Items.Count; i++)
				{
					visibles[((Item)form.list.Items[i]).Member] = form.list.GetItemChecked(i);
				}
				return true;
			}
		}

		private class Item
		{
			public Item(string member, string text) { Member = member; Text = text; }
			public string Member { get; }
			public string Text { get; }
			public override string ToString() => Text;
		}
	}
}
