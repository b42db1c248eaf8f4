using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMVL.Ctrls
{
	/// <summary>
	/// Tabs that each hold a control made by <see cref="CreatePageFonc"/>; with
	/// <see cref="CanCreateTabs"/> the "+" tab adds one and a right click removes one (the first
	/// stays).
	/// </summary>
	public class ControlTab : TabControl
	{
		private readonly TabPage addPage = new TabPage("+");
		private Func<Control> createPageFonc;
		private bool canCreateTabs;

		public ControlTab()
		{
			Selecting += (_, e) =>
			{
				if (e.TabPage != addPage) return;
				e.Cancel = true;
				AddTab(true);
			};
			MouseUp += (_, e) =>
			{
				if (e.Button != MouseButtons.Right || canCreateTabs == false) return;
				for (var i = 1; i < PageTabs.Count; i++)
				{
					if (GetTabRect(i).Contains(e.Location))
					{
						var page = PageTabs[i];
						var menu = new ContextMenuStrip();
						menu.Items.Add("×", null, (_, _) => RemoveTab(page));
						menu.Show(this, e.Location);
						return;
					}
				}
			};
		}

		/// <summary>Makes the control of a new tab (setting it makes the first tab when there is none).</summary>
		public Func<Control> CreatePageFonc
		{
			get => createPageFonc;
			set
			{
				createPageFonc = value;
				if (value != null && TabCount == 0) AddTab(true);
			}
		}

		/// <summary>The user may add and remove tabs.</summary>
		public bool CanCreateTabs
		{
			get => canCreateTabs;
			set
			{
				canCreateTabs = value;
				if (value && TabPages.Contains(addPage) == false) TabPages.Add(addPage);
				if (value == false) TabPages.Remove(addPage);
			}
		}

		/// <summary>The tabs that hold a control (not the "+" tab).</summary>
		private List<TabPage> PageTabs => TabPages.Cast<TabPage>().Where(x => x != addPage).ToList();

		/// <summary>How many tabs hold a control.</summary>
		public new int TabCount => PageTabs.Count;

		/// <summary>Adds a tab with a new control (select: show it).</summary>
		public void AddTab(bool select)
		{
			if (createPageFonc == null) return;
			var ctl = createPageFonc();
			ctl.Dock = DockStyle.Fill;
			var page = new TabPage((PageTabs.Count + 1).ToString());
			page.Controls.Add(ctl);
			var index = TabPages.IndexOf(addPage);
			if (index < 0) TabPages.Add(page);
			else TabPages.Insert(index, page);
			if (select) SelectedTab = page;
		}

		private void RemoveTab(TabPage page)
		{
			TabPages.Remove(page);
			page.Dispose();
			var i = 1;
			foreach (var p in PageTabs) p.Text = (i++).ToString();
		}

		/// <summary>The controls of the tabs, in tab order.</summary>
		public List<T> GetPages<T>() where T : Control
			=> PageTabs.Select(x => x.Controls.OfType<T>().FirstOrDefault()).Where(x => x != null).ToList();
	}
}
