using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using GalleVio;
using Ralvero.Common;
using Action = System.Action;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Forms;
using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;
using WpfButton = System.Windows.Controls.Button;
using WpfImage = System.Windows.Controls.Image;

namespace Ralvero.VALVARIO.KMV.Viewer.PartRelated
{
	/// <summary>
	/// The app menu (a WPF panel hosted in <see cref="MenuForm"/>): favourites and recently used
	/// apps, then one group per menu category, a tool bar (manuals, tutorial, AI chat, bulletin
	/// board, version, end) and the support contact. WPF: the menu window needs it to run.
	/// </summary>
	public class MenuPanel : UserControl
	{
		private readonly MenuForm owner;
		private readonly StackPanel groups = new StackPanel();
		private readonly WrapPanel toolBar = new WrapPanel();
		private readonly TextBlock support = new TextBlock { Margin = new Thickness(8) };
		private readonly Dictionary<MenuCategory, TextBlock> subTitles = new Dictionary<MenuCategory, TextBlock>();
		private List<MenuItem> items = new List<MenuItem>();
		private System.Drawing.Size buttonSize = new System.Drawing.Size(300, 70);
		private System.Func<bool> canRun = () => true;

		public MenuPanel(MenuForm owner)
		{
			this.owner = owner;
			var root = new DockPanel();
			DockPanel.SetDock(toolBar, Dock.Top);
			DockPanel.SetDock(support, Dock.Bottom);
			root.Children.Add(toolBar);
			root.Children.Add(support);
			root.Children.Add(new ScrollViewer { Content = groups, VerticalScrollBarVisibility = ScrollBarVisibility.Auto });
			Content = root;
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
		public void Init(List<MenuItem> menuItems, System.Drawing.Size size, bool showCategory, System.Func<bool> canRunFunc, bool showHistory)
		{
			items = menuItems.ToList();
			buttonSize = size;
			canRun = canRunFunc ?? (() => true);
			BuildToolBar();
			Draw();
		}

		/// <summary>Replaces the apps of one category.</summary>
		public void RefreshMenuItems(List<MenuItem> menuItems, MenuCategory category)
		{
			items = items.Where(x => x.Category != category || x.IsRefreshTargetApp.Equals(false)).Concat(menuItems).ToList();
			Draw();
		}

		public void SetSubTitle(MenuCategory category, string text)
		{
			if (subTitles.TryGetValue(category, out var block)) block.Text = text;
		}

		/// <summary>Shows the bulletin board posts that came in since the last start.</summary>
		public void ShowBbsPostHistories(List<BbsPost> posts)
		{
			Dispatcher.BeginInvoke((Action)(() =>
			{
				var panel = new StackPanel();
				foreach (var post in posts)
				{
					var p = post;
					var link = new WpfButton { Content = p.Title, Margin = new Thickness(2) };
					link.Click += (_, _) => BbsPostClick(this, new EventArgs<BbsPost>(p));
					panel.Children.Add(link);
				}
				groups.Children.Insert(0, new GroupBox { Header = "BBS", Content = panel, Margin = new Thickness(6) });
			}));
		}

		/// <summary>Redraws the groups (favourites, recent apps, categories).</summary>
		public void Draw()
		{
			groups.Children.Clear();
			subTitles.Clear();
			var favorites = FavoriteAppConfig.GetFavorites();
			AddGroup("★", items.Where(x => favorites.Contains(x.Identifier)), null);
			AddGroup("🕒", UsageHistory.Select(id => items.FirstOrDefault(x => x.Identifier == id)).Where(x => x != null), null);
			foreach (var category in items.Select(x => x.Category).Distinct().OrderBy(x => x))
			{
				AddGroup(category.ToString(), items.Where(x => x.Category == category).OrderBy(x => x.PriorityNo), category);
			}
			support.Text = string.Join("   ", new[] { SupportMailAddress, SupportPhone }.Where(x => string.IsNullOrEmpty(x) == false));
		}

		private void AddGroup(string title, IEnumerable<MenuItem> groupItems, MenuCategory? category)
		{
			var list = groupItems.ToList();
			if (list.Count == 0) return;
			var header = new StackPanel { Orientation = Orientation.Horizontal };
			header.Children.Add(new TextBlock { Text = title, FontWeight = FontWeights.Bold });
			if (category != null)
			{
				var sub = new TextBlock { Margin = new Thickness(12, 0, 0, 0), Foreground = Brushes.Gray };
				subTitles[category.Value] = sub;
				header.Children.Add(sub);
			}
			var wrap = new WrapPanel();
			foreach (var item in list) wrap.Children.Add(CreateButton(item));
			groups.Children.Add(new GroupBox { Header = header, Content = wrap, Margin = new Thickness(6) });
		}

		private UIElement CreateButton(MenuItem item)
		{
			var content = new StackPanel { Orientation = Orientation.Horizontal };
			var icon = ToImageSource(item.Icon);
			if (icon != null) content.Children.Add(new WpfImage { Source = icon, Width = 40, Height = 40, Margin = new Thickness(4) });
			var texts = new StackPanel { VerticalAlignment = VerticalAlignment.Center };
			texts.Children.Add(new TextBlock { Text = item.Text, FontWeight = FontWeights.Bold, TextWrapping = TextWrapping.Wrap });
			texts.Children.Add(new TextBlock { Text = item.Summary, Foreground = Brushes.Gray, TextWrapping = TextWrapping.Wrap, FontSize = 11 });
			content.Children.Add(texts);
			var button = new WpfButton
			{
				Content = content,
				Width = buttonSize.Width,
				Height = buttonSize.Height,
				Margin = new Thickness(4),
				HorizontalContentAlignment = HorizontalAlignment.Left,
				ToolTip = item.Summary,
			};
			button.Click += (_, _) =>
			{
				if (canRun() == false) return;
				try
				{
					item.Action?.Invoke();
				}
				catch (Exception x)
				{
					Program.ShowErrMsgBox(x);
				}
			};
			var menu = new ContextMenu();
			var fav = new System.Windows.Controls.MenuItem { Header = "★" };
			fav.Click += (_, _) =>
			{
				if (FavoriteAppConfig.GetFavorites().Contains(item.Identifier)) FavoriteAppConfig.RemoveFromFavorite(item.Identifier);
				else FavoriteAppConfig.AddToFavorite(item.Identifier);
				Draw();
			};
			menu.Items.Add(fav);
			button.ContextMenu = menu;
			return button;
		}

		private void BuildToolBar()
		{
			toolBar.Children.Clear();
			void Add(string text, bool visible, Action click)
			{
				if (visible == false) return;
				var b = new WpfButton { Content = text, Margin = new Thickness(4), Padding = new Thickness(8, 2, 8, 2) };
				b.Click += (_, _) => click();
				toolBar.Children.Add(b);
			}
			Add("Viewer manual", ManualButtonVisible, () => ViewerManualClick(this, EventArgs.Empty));
			Add("Logger manual", ManualButtonVisible, () => LoggerManualClick(this, EventArgs.Empty));
			Add("Tutorial", TutorialButtonVisible, () => TutorialClick(this, EventArgs.Empty));
			Add("AI chat", AiChatButtonVisible, () => AiChatClick(this, EventArgs.Empty));
			Add("BBS", true, () => BbsClick(this, EventArgs.Empty));
			Add("Version", true, () => VersionClick(this, EventArgs.Empty));
			Add("End", true, () => EndClick(this, EventArgs.Empty));
		}

		private static ImageSource ToImageSource(System.Drawing.Image image)
		{
			if (image == null) return null;
			using (var ms = new MemoryStream())
			{
				image.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
				ms.Position = 0;
				var bmp = new BitmapImage();
				bmp.BeginInit();
				bmp.CacheOption = BitmapCacheOption.OnLoad;
				bmp.StreamSource = ms;
				bmp.EndInit();
				bmp.Freeze();
				return bmp;
			}
		}
	}
}
