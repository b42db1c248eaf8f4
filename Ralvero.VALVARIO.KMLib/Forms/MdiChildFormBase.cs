using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>
	/// What the viewer records about an open child window: its title in Japanese, the time it was
	/// active, and whether its use goes into the usage history.
	/// </summary>
	public class MdiChildFormExInfo
	{
		public string TextJp { get; set; } = "";
		public TimeSpan ActiveTime { get; set; }
		public bool UsageHistorySupport { get; set; } = true;
	}

	/// <summary>
	/// Base of the viewer's app windows (MDI children). The layout: a tool bar along the top
	/// (pnlTool), the main area (pnlMain), a bottom bar (pnlBottom) and, on the right, a settings
	/// panel (pnlConfig) with its title and its own tool bar (pnlConfigTool).
	/// </summary>
	public class MdiChildFormBase : FormEx
	{
		protected PanelEx pnlTool;
		protected PanelEx pnlMain;
		protected PanelEx pnlBottom;
		protected PanelEx pnlConfig;
		protected PanelEx pnlConfigTool;
		protected LinerPanel pnlMenu;
		private readonly Label lblConfigTitle;
		private readonly Splitter configSplitter;

		public MdiChildFormBase()
		{
			pnlMain = new PanelEx { Dock = DockStyle.Fill, Name = "pnlMain", BackColor = Gui.BackColor };
			pnlTool = new PanelEx { Dock = DockStyle.Top, Name = "pnlTool", Height = 34 };
			pnlBottom = new PanelEx { Dock = DockStyle.Bottom, Name = "pnlBottom", Height = 0 };
			pnlMenu = new LinerPanel { Dock = DockStyle.Bottom, Name = "pnlMenu", Height = 0 };
			pnlConfig = new PanelEx { Dock = DockStyle.Right, Name = "pnlConfig", Width = 300, AutoScroll = true };
			pnlConfigTool = new PanelEx { Dock = DockStyle.Top, Name = "pnlConfigTool", Height = 40 };
			lblConfigTitle = new Label { Dock = DockStyle.Top, Height = 28, TextAlign = ContentAlignment.MiddleLeft, Font = new Font(Font, FontStyle.Bold) };
			configSplitter = new Splitter { Dock = DockStyle.Right, Width = 4 };
			pnlConfig.Controls.Add(pnlConfigTool);
			pnlConfig.Controls.Add(lblConfigTitle);
			// What a window adds to the settings panel comes below its title and tool bar: docking places the
			// last controls first, so those two are kept at the end of the list.
			pnlConfig.ControlAdded += (_, e) =>
			{
				if (e.Control == pnlConfigTool || e.Control == lblConfigTitle) return;
				pnlConfigTool.SendToBack();
				lblConfigTitle.SendToBack();
			};
			Controls.Add(pnlMain);
			Controls.Add(configSplitter);
			Controls.Add(pnlConfig);
			Controls.Add(pnlTool);
			Controls.Add(pnlMenu);
			Controls.Add(pnlBottom);
			BackColor = Gui.BackColor;
		}

		/// <summary>Fixed id of the menu entry that opens this window ("" when none).</summary>
		public virtual string MenuId => "";

		public MdiChildFormExInfo ExInfo { get; } = new MdiChildFormExInfo();

		/// <summary>Where the window keeps its per-user values (the app's, or a dashboard's).</summary>
		public Ralvero.Common.Func<AppValuesConfig> AppValuesFunc { get; set; }

		/// <summary>The key under which the window keeps its values when one window class shows several apps (e.g. a graph type).</summary>
		public Ralvero.Common.Func<string> AppValuesSubKeyFunc { get; set; }

		/// <summary>The window has been loaded (its handle exists and Load has run).</summary>
		public bool IsLoaded { get; private set; }

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			IsLoaded = true;
		}

		/// <summary>Places the window outside every screen (it works without being seen).</summary>
		public void MoveOutScreen()
		{
			StartPosition = FormStartPosition.Manual;
			var right = Screen.AllScreens.Max(x => x.Bounds.Right);
			Location = new Point(right + 100, 0);
		}

		/// <summary>Runs the action (on any thread) with what the window holds disabled meanwhile.</summary>
		public void DisableChildControls(System.Action action)
		{
			this.InvokeIfRequired(() => SetChildControlsEnabled(false));
			try
			{
				action();
			}
			finally
			{
				this.InvokeIfRequired(() => SetChildControlsEnabled(true));
			}
		}

		/// <summary>Enables or disables what the window holds (while it is busy).</summary>
		public void SetChildControlsEnabled(bool enabled)
		{
			foreach (Control ctl in Controls) ctl.Enabled = enabled;
		}

		/// <summary>The values of the window's app (the dashboard's when it sits on one).</summary>
		private AppValuesConfig AppValues => AppValuesFunc?.Invoke() ?? App.AppValues;

		/// <summary>The key of a value kept under the window's sub key (several apps in one window class).</summary>
		public string MakeSubKey(params string[] keys)
		{
			var sub = AppValuesSubKeyFunc?.Invoke();
			return string.Join(".", string.IsNullOrEmpty(sub) ? keys : new[] { sub }.Concat(keys));
		}

		/// <summary>Keeps a value of the window for the next time.</summary>
		public void SetAppValues<T>(object owner, string key, Func<T> getValue) => AppValues.Set(owner, key, getValue());

		/// <summary>Hands the kept value (or defaultValue) to setValue.</summary>
		public void GetAppValues<T>(object owner, string key, T defaultValue, Action<T> setValue) => setValue(AppValues.Get(owner, key, defaultValue));

		public string ConfigTitle
		{
			get => lblConfigTitle.Text;
			set => lblConfigTitle.Text = value;
		}

		public bool ConfigTitleVisible
		{
			get => lblConfigTitle.Visible;
			set => lblConfigTitle.Visible = value;
		}

		public bool ConfigToolPanelVisible
		{
			get => pnlConfigTool.Visible;
			set => pnlConfigTool.Visible = value;
		}

		public int ConfigPanelWidth
		{
			get => pnlConfig.Width;
			set => pnlConfig.Width = value;
		}

		public int ConfigToolPanelHeight
		{
			get => pnlConfigTool.Height;
			set => pnlConfigTool.Height = value;
		}

		public bool ToolPanelVisible
		{
			get => pnlTool.Visible;
			set => pnlTool.Visible = value;
		}

		public bool ConfigPanelVisible
		{
			get => pnlConfig.Visible;
			set => pnlConfig.Visible = configSplitter.Visible = value;
		}
	}
}
