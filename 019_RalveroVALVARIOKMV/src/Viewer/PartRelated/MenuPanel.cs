/*
 * Lays out the app menu as one scrolling flow of groups, with a tool bar and a support line. Init
 * stores the apps, the button size and the run check, builds the tool bar once, and then draws.
 * RefreshMenuItems and ShowBbsPostHistories replace part of the data and redraw. Every redraw
 * disposes all group controls and makes them again. App buttons run their item's action. The tool
 * bar buttons and post buttons only raise this panel's events for the owner to handle.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using Ralvero.Common;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Forms;
using Action = System.Action;
using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;

namespace Ralvero.VALVARIO.KMV.Viewer.PartRelated
{
	/// <summary>
	/// The app menu hosted in <see cref="MenuForm"/>: favourites and recently used apps, then one
	/// group per menu category, a tool bar (manuals, tutorial, AI chat, bulletin board, version,
	/// end), the bulletin board posts and the support contact.
	/// </summary>
	public class MenuPanel : UserControl
	{
		private readonly MenuForm owner;
		private readonly FlowLayoutPanel groups = new FlowLayoutPanel();
		private readonly FlowLayoutPanel toolBar = new FlowLayoutPanel();
		private readonly Label support = new Label();
		private readonly ToolTip toolTip = new ToolTip();
		/// <summary>
		/// Filled by Draw for each category group and emptied on every redraw, so sub-title text
		/// set with SetSubTitle is lost at the next Draw and must be set again.
		/// </summary>
		private readonly Dictionary<MenuCategory, Label> subTitles = new Dictionary<MenuCategory, Label>();
		private List<MenuItem> items = new List<MenuItem>();
		private List<BbsPost> bbsPosts = new List<BbsPost>();
		private Size buttonSize = new Size(300, 70);
		/// <summary>
		/// Asked on each app button click; false makes the click do nothing.
		/// </summary>
		private System.Func<bool> canRun = () => true;

		public MenuPanel(MenuForm owner)
		{
			this.owner = owner;
			BackColor = Color.White;
			toolBar.Dock = DockStyle.Top;
			toolBar.AutoSize = true;
			support.Dock = DockStyle.Bottom;
			support.AutoSize = true;
			support.Padding = new Padding(8);
			// One flow: each group's title row and its last button end their line.
			groups.Dock = DockStyle.Fill;
			groups.AutoScroll = true;
			// Mono turns the wheel to the focused control: the groups take the focus under the mouse, so the wheel scrolls them.
			groups.MouseEnter += (_, _) => groups.Focus();
			Controls.Add(groups);
			Controls.Add(support);
			Controls.Add(toolBar);
		}

		public event EventHandler VersionClick = delegate { };
		public event EventHandler EndClick = delegate { };
		public event EventHandler LoggerManualClick = delegate { };
		public event EventHandler ViewerManualClick = delegate { };
		public event EventHandler TutorialClick = delegate { };
		public event EventHandler BbsClick = delegate { };
		public event EventHandler AiChatClick = delegate { };
		public event EventHandler<EventArgs<BbsPost>> BbsPostClick = delegate { };

		public bool UseDesktop { get; set; }
		public bool AiChatButtonVisible { get; set; }
		public bool ManualButtonVisible { get; set; }
		public bool TutorialButtonVisible { get; set; }
		public bool AppSearchButtonVisible { get; set; }
		public bool LogoVisible { get; set; }
		public bool CanShowFirstMessage { get; set; }
		public string SupportMailAddress { get; set; } = "";
		public string SupportPhone { get; set; } = "";
		public FavoriteAppConfig FavoriteAppConfig { get; set; } = new FavoriteAppConfig();
		public List<string> UsageHistory { get; set; } = new List<string>();
		public System.Func<bool> GetAiChatActiveFunc { get; set; } = () => false;

		/// <summary>Builds the menu from the apps.</summary>
		public void Init(List<MenuItem> menuItems, Size size, bool showCategory, System.Func<bool> canRunFunc, bool showHistory)
		{
			items = menuItems.ToList();
			buttonSize = size;
			// A null check falls back to one that always allows the click.
			canRun = canRunFunc ?? (() => true);
			// The tool bar is built only here, so ManualButtonVisible, TutorialButtonVisible and
			// AiChatButtonVisible must be set before Init.
			BuildToolBar();
			Draw();
		}

		/// <summary>Replaces the apps of one category.</summary>
		public void RefreshMenuItems(List<MenuItem> menuItems, MenuCategory category)
		{
			// Keeps the apps of other categories and this category's apps whose IsRefreshTargetApp
			// is false, then appends the new list. Category A with refreshable a1 and fixed a2,
			// refreshed with [a3], leaves a2 then a3.
			items = items.Where(x => x.Category != category || x.IsRefreshTargetApp.Equals(false)).Concat(menuItems).ToList();
			Draw();
		}

		public void SetSubTitle(MenuCategory category, string text)
		{
			// A category with no group drawn (no apps) has no label, and its text is dropped.
			if (subTitles.TryGetValue(category, out var label)) label.Text = text;
		}

		/// <summary>Shows the bulletin board posts that came in since the last start.</summary>
		public void ShowBbsPostHistories(List<BbsPost> posts)
		{
			bbsPosts = posts.ToList();
			Draw();
		}

		/// <summary>Redraws the groups (bulletin board posts, favourites, recent apps, categories).</summary>
		public void Draw()
		{
			// Calls from other threads are posted to the panel's thread and run there later.
			if (InvokeRequired)
			{
				BeginInvoke((Action)Draw);
				return;
			}
			groups.SuspendLayout();
			var old = groups.Controls.Cast<Control>().ToList();
			groups.Controls.Clear();
			// Disposing the old buttons also disposes their icon copies and context menus through
			// their Disposed handlers.
			old.ForEach(x => x.Dispose());
			subTitles.Clear();
			AddGroup("BBS", bbsPosts.Select(CreatePostButton), null);
			var favorites = FavoriteAppConfig.GetFavorites();
			AddGroup("★", items.Where(x => favorites.Contains(x.Identifier)).Select(CreateButton), null);
			// Recent apps follow UsageHistory's order; ids with no matching app are skipped, and
			// an id listed twice gives two buttons.
			AddGroup("↻", UsageHistory.Select(id => items.FirstOrDefault(x => x.Identifier == id)).Where(x => x != null).Select(CreateButton), null);
			foreach (var category in items.Select(x => x.Category).Distinct().OrderBy(x => x))
			{
				// Within a category, OrderBy is stable, so apps with equal PriorityNo keep their
				// order in items.
				AddGroup(category.ToString(), items.Where(x => x.Category == category).OrderBy(x => x.PriorityNo).Select(CreateButton), category);
			}
			groups.ResumeLayout();
			// Only the non-empty values are joined with three spaces; with both empty the support
			// line is blank.
			support.Text = string.Join("   ", new[] { SupportMailAddress, SupportPhone }.Where(x => string.IsNullOrEmpty(x) == false));
		}

		private void AddGroup(string title, IEnumerable<Control> buttons, MenuCategory? category)
		{
			var list = buttons.ToList();
			// An empty group gets no title, so groups with no buttons vanish.
			if (list.Count == 0) return;
			var header = new Label { Text = title, AutoSize = true, Font = new Font(Font, FontStyle.Bold), Margin = new Padding(6, 12, 6, 4) };
			groups.Controls.Add(header);
			if (category != null)
			{
				var sub = new Label { AutoSize = true, ForeColor = Color.Gray, Margin = new Padding(12, 12, 6, 4) };
				subTitles[category.Value] = sub;
				groups.Controls.Add(sub);
				// The break then falls after the sub-title, keeping the title and sub-title on one
				// row.
				header = sub;
			}
			groups.SetFlowBreak(header, true);
			list.ForEach(groups.Controls.Add);
			// Breaking after the last button starts the next group's title on a new line.
			groups.SetFlowBreak(list.Last(), true);
		}

		private Button CreatePostButton(BbsPost post)
		{
			var button = new Button { Text = post.Title, AutoSize = true, Margin = new Padding(4) };
			button.Click += (_, _) => BbsPostClick(this, new EventArgs<BbsPost>(post));
			return button;
		}

		private Button CreateButton(MenuItem item)
		{
			var button = new Button
			{
				Text = item.Text + Environment.NewLine + item.Summary,
				Size = buttonSize,
				// Smaller than the menu's font: the name and its summary fit the button.
				Font = new Font(Font.FontFamily, Font.Size * 0.85f),
				Margin = new Padding(4),
				// The icon is drawn in the left padding (Mono's ImageBeforeText cuts off text that would wrap).
				Padding = new Padding(48, 0, 0, 0),
				TextAlign = ContentAlignment.MiddleLeft,
			};
			if (item.Icon != null)
			{
				// A 40 by 40 copy owned by this button and disposed with it.
				var icon = new Bitmap(item.Icon, 40, 40);
				// Drawn after the button's own painting, 4 px from the left and centred vertically
				// in the 48 px padding.
				button.Paint += (_, e) => e.Graphics.DrawImage(icon, 4, (button.Height - icon.Height) / 2);
				button.Disposed += (_, _) => icon.Dispose();
			}
			toolTip.SetToolTip(button, item.Summary);
			// Same focus rule as the groups, so the wheel scrolls while the mouse is over a button
			// too.
			button.MouseEnter += (_, _) => groups.Focus();
			button.Click += (_, _) =>
			{
				if (canRun() == false) return;
				try
				{
					item.Action?.Invoke();
				}
				catch (Exception x)
				{
					// An error from the app's action is shown in a box and the menu goes on; a
					// cancel shows no box.
					Program.ShowErrMsgBox(x);
				}
			};
			var menu = new ContextMenuStrip();
			menu.Items.Add("★", null, (_, _) =>
			{
				// Toggles the app in the favourites; the redraw then adds or removes its ★ group
				// button.
				if (FavoriteAppConfig.GetFavorites().Contains(item.Identifier)) FavoriteAppConfig.RemoveFromFavorite(item.Identifier);
				else FavoriteAppConfig.AddToFavorite(item.Identifier);
				// After the menu has closed: the redraw disposes the button that owns it.
				BeginInvoke((Action)Draw);
			});
			button.ContextMenuStrip = menu;
			button.Disposed += (_, _) => menu.Dispose();
			return button;
		}

		private void BuildToolBar()
		{
			toolBar.Controls.Clear();
			void Add(string text, bool visible, Action click)
			{
				// A hidden button is not added at all, so the tool bar holds only the visible
				// ones.
				if (visible == false) return;
				var b = new Button { Text = text, AutoSize = true, Margin = new Padding(4) };
				b.Click += (_, _) => click();
				toolBar.Controls.Add(b);
			}
			Add("Viewer manual", ManualButtonVisible, () => ViewerManualClick(this, EventArgs.Empty));
			Add("Logger manual", ManualButtonVisible, () => LoggerManualClick(this, EventArgs.Empty));
			Add("Tutorial", TutorialButtonVisible, () => TutorialClick(this, EventArgs.Empty));
			Add("AI chat", AiChatButtonVisible, () => AiChatClick(this, EventArgs.Empty));
			Add("BBS", true, () => BbsClick(this, EventArgs.Empty));
			Add("Version", true, () => VersionClick(this, EventArgs.Empty));
			Add("End", true, () => EndClick(this, EventArgs.Empty));
		}
	}
}
