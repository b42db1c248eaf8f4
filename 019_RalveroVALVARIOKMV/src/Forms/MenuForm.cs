/*
 * Builds the application's main menu: a MenuPanel hosted in a WinForms element host and filled
 * with menu items. Which items appear depends on the server's capability flags (accessible
 * machines, machine maker, tool maker), plugins and admin functions. GetMenuItems assembles the
 * list, wraps each item's action so usage history is recorded, routes admin and setup items
 * through Program.AdminFunctionsSeq, reconciles favorites and history with the known identifiers,
 * and drops items the service disables. The constructor wires panel events to program-wide
 * services and keeps the final list in CurrentMenus. ShowByMenuId launches an item by identifier
 * without recording history, and RefreshMenuItems replaces one category's refreshable items.
 * Between Load and FormClosed, device-manager state changes redraw the panel, and a timer
 * refreshes the admin subtitle.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Linq;
using System.Drawing;
using Ralvero.Common;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Helpers;
using Ralvero.VALVARIO.KMLib.SplashWindows;
using Ralvero.VALVARIO.KMV.Analysis;
using Ralvero.VALVARIO.KMV.DataShareFuncs;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Properties;
using GalleVio.AzureDb;
using GalleVio.LoadViews;
using GalleVio.SqlServerModel;
using System.Threading;
using Ralvero.Common.UI;
using Path = System.IO.Path;
using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;
using Ralvero.VALVARIO.KMLib.Menu;
using Ralvero.VALVARIO.KMLib.Bridavels;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMVL.GoogleSearch;
using GalleVio;
using Ralvero.VALVARIO.KMV.LoadResultForms;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.McOperationViews;
using Ralvero.VALVARIO.KMVL.AppDashboards;
using Ralvero.VALVARIO.KMV.Viewer.PartRelated;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.Common.Data;
using Action = System.Action;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>
	/// メニュー画面
	/// </summary>
	public partial class MenuForm : MdiChildFormBase
	{
		/// <summary>
		/// メニューアイテム
		/// </summary>
		public List<MenuItem> CurrentMenus { get; private set; }

		/// <summary>
		/// メニュー画面
		/// </summary>
		public MenuForm()
		{
			// InitializeComponent creates elementHost, so it must run before the MenuPanel is
			// attached. The MenuPanel property reads elementHost.Child, so every later use of
			// MenuPanel depends on this assignment.
			InitializeComponent();
			elementHost.Child = new MenuPanel(this);

			this.RefreshTabIndex();
			Gui.Init(this);
			if (Program.Config.App.EnableAutoDisplaySoftKey)
			{
				SoftKeyControl.SetKeyboardEvent(this);
			}

			Text = ResStr(7);
			// Defaults are seeded only when the favorite list is null or empty. A user who removes
			// every favorite gets these two back the next time this form is constructed.
			if (Program.EditedConfig.FavoriteApp.GetFavorites().IsNullOrEmpty())
			{
				Program.EditedConfig.FavoriteApp.AddToFavorite("KaizenAppKaizenApp");
				Program.EditedConfig.FavoriteApp.AddToFavorite(McOperationViewForm.GetMenuId());
			}
			MenuPanel.UseDesktop = true;
			MenuPanel.AiChatButtonVisible = true;
			MenuPanel.ManualButtonVisible = true;
			MenuPanel.TutorialButtonVisible = true;
			MenuPanel.AppSearchButtonVisible = true;
			MenuPanel.FavoriteAppConfig = Program.EditedConfig.FavoriteApp;
			MenuPanel.UsageHistory = Program.EditedConfig.App.UsageHistory;

			// The list is built before Init. The lambda passed alongside it is true only while
			// Program.DevMng is not busy.
			var menuItems = GetMenuItems();
			MenuPanel.Init(menuItems, new Size(300, 70), true, () =>
				Program.DevMng.IsBusy.Not(), true);
			// CurrentMenus keeps the same filtered list the panel received, and ShowByMenuId
			// searches it by identifier.
			CurrentMenus = menuItems;
			MenuPanel.VersionClick += (_, _) =>
				new VersionForm() { CompanyName = Program.Config.App.CompanyName }.ShowDialogAndDispose(Program.MainForm);
			MenuPanel.EndClick += (_, _) =>
				Program.MainForm.Close();
			MenuPanel.BbsPostClick += (_, e) =>
				Program.PluginMng.ShowBbs(e.Value.Url);
			MenuPanel.LoggerManualClick += (_, _) =>
				Program.Manual.ShowLogger();
			MenuPanel.ViewerManualClick += (_, _) =>
				Program.Manual.ShowViewer();
			MenuPanel.BbsClick += (_, _) =>
				Program.PluginMng.ShowBbs("");
			MenuPanel.TutorialClick += (_, _) =>
				Program.Manual.ShowTutorial();
			MenuPanel.AiChatClick += (_, _) =>
				Program.MainForm.SwitchAiChat();
			MenuPanel.GetAiChatActiveFunc = () =>
				Program.MainForm.AiChatVisible;

			// The logo is shown only when the machine's current location name matches an entry in
			// the server's LogoUseCountries. The splash window mirrors that choice.
			MenuPanel.LogoVisible = Program.Service.ServerInfo.LogoUseCountries.Any(x =>
				x.Name == RegionAndLanguageHelper.GetMachineCurrentLocation().Name);
			MenuPanel.SupportMailAddress = Program.Service.ServerInfo.SupportMailAddress;
			MenuPanel.SupportPhone = Program.Service.ServerInfo.SupportPhone;
			SplashWindow.LogoVisible = MenuPanel.LogoVisible;

			// The panel is told to show the first message once, and the flag is cleared in
			// EditedConfig. Program.Config itself is not changed here.
			if (Program.Config.CanShowFirstMessage)
			{
				MenuPanel.CanShowFirstMessage = true;
				Program.EditedConfig.CanShowFirstMessage = false;
			}
		}

		/// <summary>
		/// メニュー画面ID
		/// </summary>
		public override string MenuId => "20B48721-3DAD-46EA-838F-BFAD9F5B56DF";

		/// <summary>
		/// Returns null if the host's child is not a MenuPanel. The code below assumes the
		/// constructor has set one.
		/// </summary>
		private MenuPanel MenuPanel => elementHost.Child as MenuPanel;

		/// <summary>
		/// このフォームのメニューアイテムを取得します。
		/// </summary>
		/// <returns></returns>
		public List<MenuItem> GetMenuItems()
		{
			// Items are added group by group, each under its own server-capability condition. The
			// numbers passed are per-item priority values within a category.
			var menuItems = new List<MenuItem>();

			var serverInfo = Program.Service.ServerInfo;

			// In menu-info-only mode, the language is switched to "JP" before any ResStr call in
			// this method runs.
			if (Program.IsMenuInfoFileCreateOnly)
			{
				ResString.Language = "JP";
			}

			// Operation-category items appear only when the server reports accessible machines.
			if (serverInfo.AccessableMcExists)
			{
				menuItems.Add(new MenuItem(
					ResStr(19),
					ShowCurrentOperation, Resources.RealtimeOperatingStatus, 10, MenuCategory.Operation, ResStr(51),
					McOperationViewForm.GetMenuId(),
					OperationViewSeq.GetFormFunc()));
				menuItems.Add(NewLoadResultMenuItem(ResStr(27), new[] { LoadGraphType.TimeChart },
					Resources.TimeChart, 40, MenuCategory.Operation, ResStr(55)));
				menuItems.Add(new MenuItem(
					ResStr(31),
					ShowNeckProcessSearch, Resources.BottleneckSearch, 50, MenuCategory.Operation, ResStr(56),
					NeckProcessSearchForm.GetMenuId()));
				menuItems.Add(new MenuItem(
					ResStr(44),
					ShowProcessDataDetails, Resources.ProcessData, 60, MenuCategory.Operation,
					ResStr(57),
					CutResultForm.GetMenuId()));
				menuItems.Add(new MenuItem(
					ResStr(45),
					CuttingForceStabilized, Resources.CuttingForceStabilized, 70, MenuCategory.Operation,
					ResStr(58),
					LoadEqualizeForm.GetMenuId()));
				// The Bridavel item needs accessible machines plus at least one of the two
				// distribution flags.
				if (serverInfo.BridavelDistributionEnabled || serverInfo.Bridavel2DistributionEnabled)
				{
					menuItems.Add(new MenuItem(
						ResStr(87),
						ShowBridavel, Resources.Bridavel, 80, MenuCategory.Operation,
						ResStr(88),
						"Bridavel"));
				}
			}

			if (serverInfo.AccessableMcExists)
			{
				menuItems.Add(NewHistoryMenuItem(ResStr(40), new[] { MessageType.NcWeldingSetCode },
					Resources.WeldingConditionDb, 10, ResStr(53)));
				menuItems.Add(NewHistoryMenuItem(ResStr(32), new[] { MessageType.ToolSetCode },
					Resources.CuttingConditionDb, 20, ResStr(52)));
				menuItems.Add(NewHistoryMenuItem(ResStr(94), new[] { MessageType.GearHobbingConditionSetCode },
					Resources.GearHobbingConditionDb, 21, ResStr(95)));
				menuItems.Add(new MenuItem(
					ResStr(21),
					ShowToolManage, Resources.ManageCuttingTools, 30, MenuCategory.Condition,
					ResStr(62), ToolsEditForm.GetMenuId()));
			}

			if (serverInfo.AccessableMcExists)
			{
				menuItems.Add(NewLoadResultMenuItem(ResStr(28), new[] { LoadGraphType.BarChartProductList },
					Resources.ProductionVolume, 10, MenuCategory.Analysis, ResStr(59)));
				menuItems.Add(NewLoadResultMenuItem(ResStr(18), new[]
					{
						LoadGraphType.GanttChartForMachinery,
						LoadGraphType.GanttChartToolNo,
						LoadGraphType.GanttChartProductName
					},
					Resources.OperatingStatusDetail, 30, MenuCategory.Analysis, ResStr(60)));
				menuItems.Add(new MenuItem(
					ResStr(26),
					ShowOperationRate, Resources.OperatingStatusMonitor, 40, MenuCategory.Analysis, ResStr(61),
					OperationRateForm.GetMenuId()));
			}

			// Alarm history is offered to machine makers even when they have no accessible
			// machines.
			if (serverInfo.AccessableMcExists || serverInfo.IsMachineMaker)
			{
				menuItems.Add(NewHistoryMenuItem(ResStr(33), new[] { MessageType.Alarm },
					Resources.Alerm, 10, ResStr(63)));
			}

			if (serverInfo.AccessableMcExists)
			{
				menuItems.Add(NewHistoryMenuItem(ResStr(34), new[] { MessageType.NormalMessage },
					Resources.CuttingCondition, 20, ResStr(64)));
				menuItems.Add(NewHistoryMenuItem(ResStr(41), new[] { MessageType.NcWeldMessage },
					Resources.WeldingCondition, 25, ResStr(65)));
				menuItems.Add(NewHistoryMenuItem(ResStr(86), new[] { MessageType.HeadMachineProcessStart },
					Resources.ProcessStart, 29, ResStr(85)));
				menuItems.Add(NewHistoryMenuItem(ResStr(35), new[] { MessageType.ProcessEnd },
					Resources.ProcessEnd, 30, ResStr(66)));
				menuItems.Add(NewHistoryMenuItem(ResStr(36), new[] { MessageType.InStop },
					Resources.StopInPrg, 40, ResStr(67)));
				menuItems.Add(NewHistoryMenuItem(ResStr(50), new[] { MessageType.HeadMachineProcessStop },
					Resources.ProcessStop, 41, ResStr(68)));
				menuItems.Add(NewHistoryMenuItem(ResStr(37), new[] { MessageType.ChangeOpState },
					Resources.OperatingStatus, 50, ResStr(69)));
				menuItems.Add(NewHistoryMenuItem(ResStr(38), new[] { MessageType.OnOffLine, MessageType.McActiveMessage },
					Resources.OnOff, 60, ResStr(70)));
				menuItems.Add(NewHistoryMenuItem(ResStr(43), new[] { MessageType.ChipChange },
					Resources.ChipChangeMenu, 70, ResStr(71)));
				menuItems.Add(NewHistoryMenuItem(ResStr(100), new[] { MessageType.ConsumableReplacement },
					Resources.ConsumableChangeMenu, 75, ResStr(101)));
				menuItems.Add(NewHistoryMenuItem(ResStr(49), new[] { MessageType.ProductVolumeChange },
					Resources.ProductionVolumeHistory, 80, ResStr(72)));
				menuItems.Add(NewHistoryMenuItem(ResStr(83), new[] { MessageType.AiAlarm },
					Resources.AiAlarm, 90, ResStr(84)));
				menuItems.Add(NewHistoryMenuItem(ResStr(92), new[] { MessageType.Photo },
					Resources.Photo, 100, ResStr(93)));
				menuItems.Add(NewHistoryMenuItem(ResStr(96), new[] { MessageType.ProcessRecord },
					Resources.ProcessRecord, 100, ResStr(97)));
				menuItems.Add(NewHistoryMenuItem(ResStr(98), new[] { MessageType.IndicatorHistory },
					Resources.IndicatorHistoryMenu, 110, ResStr(99)));
				menuItems.Add(NewHistoryMenuItem(ResStr(102), new[] { MessageType.CraneInspection },
					Resources.CraneInspectionHistory, 120, ResStr(103)));
				menuItems.Add(new MenuItem(
					ResStr(46),
					HistoryExport, Resources.AutoExport, 120, MenuCategory.Data, ResStr(73), "AutoExport"));
			}

			if (serverInfo.AccessableMcExists || serverInfo.IsMachineMaker)
			{
				// Machine makers see the machine-info item under Information; everyone else sees
				// it under Maintenance.
				var category = serverInfo.IsMachineMaker
					? MenuCategory.Information
					: MenuCategory.Maintenance;
				menuItems.Add(new MenuItem(
					ResStr(20),
					ShowMcInfoView, Resources.MachineryInfo, 10, category, ResStr(74), McInfoViewForm.GetMenuId()));
			}

			// Service-category items are added regardless of server flags.
			menuItems.Add(new MenuItem(
				ResStr(25),
				ShowConfirmation, Resources.UserStatistics, 10, MenuCategory.Service, ResStr(75), LoginAggregateForm.GetMenuId()));
			menuItems.Add(new MenuItem(
				ResStr(13),
				ShowConfig, Resources.Setting, 20, MenuCategory.Service, ResStr(76), "Setting"));
			menuItems.Add(new MenuItem(
				ResStr(12),
				ShowUpdateInfo, Resources.UpdateHistory, 40, MenuCategory.Service, ResStr(78), "UpdateHistory"));
			menuItems.Add(new MenuItem(
				ResStr(42),
				OpenShortcutFile, Resources.shortcutFile, 60, MenuCategory.Service, ResStr(80),
				"shortcutFile"));
			menuItems.Add(new MenuItem(
				ResStr(47),
				OpenTermsForm, KMLib.Properties.Resources.TermsMenuIcon, 70, MenuCategory.Service, ResStr(81), "TermsMenuIcon"));

			// The experimental entry needs at least one experimental plugin item, and the user
			// must be the master ID or running with developer debug.
			if (Program.PluginMng.GetExperimentalMenuItems().Any())
			{
				if (Program.Service.IsMasterId() || Program.Config.DeveloperDebug)
				{
					menuItems.Add(new MenuItem(
						ResStr(48),
						ShowExperimentalMenu, Resources.Experimental, 10000, MenuCategory.Service, "", "Experimental"));
				}
			}

			// Tool makers without accessible machines still get the tooling-list history item; the
			// next item is for tool makers only.
			if (serverInfo.AccessableMcExists || serverInfo.IsToolMaker)
			{
				menuItems.Add(NewHistoryMenuItem(ResStr(89), new[] { MessageType.ReloadToolInfo }, Resources.SearchToolingList,
					10000, ""));
			}
			if (serverInfo.IsToolMaker)
			{
				menuItems.Add(NewHistoryMenuItem(ResStr(90), new[] { MessageType.ToolMakerGetToolInfo },
					Resources.AnonymousCuttingConditionMenu, 11000,
					""));
			}

			// Admin and plugin items are appended here, so the history wrapping, favorites sync
			// and disabled-ID filtering below apply to them as well.
			menuItems.AddRange(Program.AdminFunctionsSeq.CreateMenuItems(this));
			menuItems.AddRange(Program.PluginMng.GetMenuItems());
			// History wrapping happens before admin wrapping, so the admin wrapper is outermost.
			// Clicking an admin item hands AdminFunctionsSeq.Execute the history-recording action.
			AddHistoryAction(menuItems);
			foreach (var item in menuItems)
			{
				if (item.Category.EqualsAny(MenuCategory.Admin, MenuCategory.SetUp) ||
				    AdminFunctionPluginNames.Contains(item.Identifier))
				{
					// The current action is captured in a local first. If the closure read
					// item.Action instead, it would find itself and recurse.
					var originalAction = item.Action;
					item.Action = () =>
					{
						Program.AdminFunctionsSeq.Execute(this, originalAction);
					};
				}
			}

			// Identifiers are gathered before disabled items are removed. Favorites and history
			// therefore keep entries for items the service later disables.
			var validIds = menuItems.Select(x => x.Identifier).ToList();
			var favoriteApp = Program.EditedConfig.FavoriteApp;
			favoriteApp.Validate(validIds);
			foreach (var menuItem in menuItems)
			{
				menuItem.Favorite = favoriteApp.GetFavorites().Contains(menuItem.Identifier);
			}

			Program.EditedConfig.App.ValidateHistory(validIds);
			// The info file is written from the list before disabled items are filtered out.
			if (Program.IsMenuInfoFileCreateOnly || Program.Config.DeveloperDebug)
			{
				WriteMenuInfoFile(menuItems);
			}
			if (Program.IsMenuInfoFileCreateOnly.Not())
			{
				// The list holds the identifiers of items whose AlwaysEnabled is false, and only
				// these are sent to GetDisableAppMenuIds.
				var alwaysEnableAppMenuIds = menuItems.Where(x => x.AlwaysEnabled.Not()).Select(x => x.Identifier).ToList();
				Program.DisableAppMenuIds = Program.Service.GetDisableAppMenuIds(alwaysEnableAppMenuIds).AsReadOnly();
				// Developer debug replaces the service's answer with an empty list, so no item is
				// removed.
				if (Program.Config.DeveloperDebug)
				{
					Program.DisableAppMenuIds = new List<string>().AsReadOnly();
				}
			}

			// In menu-info-only mode this uses whatever Program.DisableAppMenuIds already held,
			// because the block above is skipped.
			menuItems = menuItems.Where(x => Program.DisableAppMenuIds.Contains(x.Identifier).Not()).ToList();
			return menuItems;
		}

		/// <summary>
		/// A new list is created on every access. Identifiers listed here get the admin wrapper
		/// even when their category is neither Admin nor SetUp.
		/// </summary>
		private List<string> AdminFunctionPluginNames => new()
		{
			"TransferRobotArmLinkPlugin"	// 設計者アクセス後に有効にするメニュー。(設計者アクセス発生中のみ、先に追加したメニュー)
		};

		/// <summary>
		/// Puts the identifier at the front of the usage history, runs App.Validate and redraws.
		/// Skipped while ShowByMenuId is launching an item.
		/// </summary>
		private void AddHistory(string id)
		{
			if (IsDisabledForAddingHistory)
			{
				return;
			}
			Program.EditedConfig.App.UsageHistory.Insert(0, id);
			Program.EditedConfig.App.Validate();
			Draw();
		}

		/// <summary>
		/// The duplicate-identifier check runs only in developer debug. It shows an error box but
		/// still writes the file. Items marked AlwaysEnabled are left out of the file.
		/// </summary>
		private void WriteMenuInfoFile(List<MenuItem> items)
		{
			if (Program.Config.DeveloperDebug)
			{
				if (items.ConvertAll(x => x.Identifier).IsUnique().Not())
				{
					Program.ShowErrMsgBox("Menu ID Error", MsgBoxButtons.Ok);
				}
			}

			items = items.Where(x => x.AlwaysEnabled.Not()).ToList();
			new MenuInfo()
			{
				Items = items.ConvertAll(x => x.ToInfo())
			}.Write();
		}

		private void OpenTermsForm()
		{
			Program.PluginMng.ShowNonAcceptTerms();
		}

		/// <summary>
		/// The dialog edits a copy of the global export config. On any result other than OK the
		/// global config is untouched; on OK only the enable information is copied back.
		/// </summary>
		private void HistoryExport()
		{
			var form = new HistoryExportForm();
			form.Config.CopyFrom(Program.HistoryExportConfig);
			if (form.ShowDialogAndDispose().IsNotOk())
			{
				return;
			}
			Program.HistoryExportConfig.CopyEnableInfo(form.Config);
		}

		/// <summary>
		/// Experimental plugin items are listed in PriorityNo order. Nothing further runs if the
		/// dialog was cancelled.
		/// </summary>
		private void ShowExperimentalMenu()
		{
			var form = new KmSelectForm<Action>();
			var items = Program.PluginMng.GetExperimentalMenuItems().OrderBy(x => x.PriorityNo).Select(x =>
				new KmSelectFormItem<Action>(x.Text, x.Action, x.Icon));
			form.SetItems(items);
			form.ShowDialogAndDispose(this);
			if (form.DialogResult.IsCancel())
			{
				return;
			}
			form.SelectedValue();
		}

		private void ShowProcessDataDetails()
		{
			Program.AddChildForm(new CutResultForm { SearchEnabled = true });
		}

		private void CuttingForceStabilized()
		{
			Program.AddChildForm(new LoadEqualizeForm() { SearchEnabled = true });
		}

		/// <summary>
		/// Remembers the folder of the last opened shortcut file so the next file dialog starts
		/// there. It is null until a file has been opened.
		/// </summary>
		private string BefoShortcutOpenFolder
		{
			get;
			set;
		}

		/// <summary>
		/// Only the "komv" and "koms" extensions are offered. A null or empty path means the dialog
		/// was cancelled.
		/// </summary>
		private void OpenShortcutFile()
		{
			var path = Utils.SelectReadFile(
				Program.MainForm, new List<string> { "komv", "koms" }, BefoShortcutOpenFolder, true);
			if (path.IsNullOrEmpty())
			{
				return;
			}

			// Only the file name is logged, not the full path.
			Program.AddLog(Current.Method, path.ToFile().Name);

			ShareFileMng.OpenForm(path);

			// Stored with a trailing slash; for example, C:\data\a.komv is saved as "C:\data/".
			BefoShortcutOpenFolder = Path.GetDirectoryName(path) + "/";
		}

		private void ShowConfig()
		{
			Program.EditedConfig.Show();
		}

		private void ShowBridavel()
		{
			BridavelStartSelector.ShowMenuOrStart(this);
		}

		/// <summary>
		/// If an operation view is already open it is activated; otherwise a new OperationViewSeq
		/// is started with null.
		/// </summary>
		private void ShowCurrentOperation()
		{
			if (Program.MainForm.ActivateMdiChild<McOperationViewForm>().Not())
			{
				new OperationViewSeq(null).Show();
			}
		}

		private void ShowUpdateInfo()
		{
			Program.PluginMng.ShowUpdateInfoTerms(true);
		}
		
		/// <summary>
		/// Reuses an open machine-info view, the same way ShowCurrentOperation does.
		/// </summary>
		private void ShowMcInfoView()
		{
			if (Program.MainForm.ActivateMdiChild<McInfoViewForm>().Not())
			{
				Program.AddChildForm(new McInfoViewForm());
			}
		}

		private void ShowConfirmation()
		{
			Program.AddChildForm(new LoginAggregateForm());
		}

		/// <summary>
		/// The menu ID comes from the first graph type only. For the three Gantt types, the ID is
		/// that of GanttChartForMachinery, while ShowLoadResult still receives all three types.
		/// </summary>
		private MenuItem NewLoadResultMenuItem(string name, IList<LoadGraphType> types, Bitmap icon, double priorityNo, MenuCategory category, string summary)
		{
			var first = types.First();
			var menuId = first.MenuId();
			Func<AppDashboardSeq, Form> func = null;
            // The dashboard form factory is supplied only when that menu ID belongs to a known
            // dashboard app type; otherwise it stays null.
            if (DashboardAppTypeMixIn.GetAll().Select(x => x.GetMenuId()).Any(x => x == menuId))
            {
				func = seq =>
					LoadResultFormSeq.CreateForm(
						new LoadResult(), types, seq);
			}

			return new MenuItem(name, () => ShowLoadResult(types), icon, priorityNo, category, summary, menuId, func);
		}


		private void ShowLoadResult(IList<LoadGraphType> types)
		{
			LoadResultFormSeq.Show(types);
		}

		private void ShowToolManage()
		{
			Program.AddChildForm(new ToolsEditForm()
			{
				EnableAutoDisplaySoftKey = Program.Config.App.EnableAutoDisplaySoftKey,
				OnToolWebSearchDele = selected =>
				{
					// The chip maker code is resolved to a manufacturer name, which is combined
					// with the tool's model number into search keywords.
					var manufacturer = selected.Item1.FindManufacture(selected.Item2.Tool_ChipMaker).GetName();
					var keywordsList = GoogleSearchHelper.CreateKeywordsForToolPdf(selected.Item2.ModelNo1, manufacturer);
					// No keywords means no web search is started.
					if (keywordsList == null)
					{
						return;
					}

					Program.PluginMng.ShowWebWithFindFirstUrlByGoogleSearch(
						keywordsList, ResStr(91));
				}
			});
		}

		private void ShowHistoryDataSearch(IList<MessageType> types)
		{
			HistoryDataSearchForm.Show(types);
		}

		/// <summary>
		/// A factory exists only for a single supported message type. A two-type array such as
		/// OnOffLine plus McActiveMessage returns null.
		/// </summary>
		private Func<AppDashboardSeq, Form> GetHistoryDataSearchFormFunc(IList<MessageType> types)
		{
			if (types.Count != 1)
			{
				return null;
			}

			var message = types.First();
			if (message.CheckIsSupported().Not())
			{
				return null;
			}

			return x => HistoryDataSearchForm.GetForm(x, message);
		}

		private void ShowOperationRate()
		{
			Program.AddChildForm(new OperationRateForm());
		}

		private void ShowNeckProcessSearch()
		{
			Program.MenuNeckProcessConfig.Show(true);
		}

		/// <summary>
		/// Strings are looked up by this class's name plus a number.
		/// </summary>
		private static string ResStr(int no)
		{
			return Program.ResStr.Get(nameof(MenuForm), no);
		}

		/// <summary>
		/// Subscribing at Load and unsubscribing at FormClosed stops the device manager from
		/// redrawing a closed form's panel.
		/// </summary>
		private void MenuForm_Load(object sender, EventArgs e)
		{
			Program.DevMng.ChangeState += DevMng_ChangeState;
		}

		private void MenuForm_FormClosed(object sender, FormClosedEventArgs e)
		{
			Program.DevMng.ChangeState -= DevMng_ChangeState;
		}

		private void DevMng_ChangeState(object sender, EventArgs e)
		{
			// No redraw is done while the device manager is terminating.
			if (Program.DevMng.Terminating)
			{
				return;
			}
			MenuPanel.Draw();
		}

		public void ShowBbsPostHistories(List<BbsPost> posts)
		{
			MenuPanel.ShowBbsPostHistories(posts);
		}

		/// <summary>
		/// Runs every 2000 ms while the timer is enabled. The Admin subtitle shows ResStr(82) while
		/// a password is set and is cleared otherwise.
		/// </summary>
		private void tmrRefresh_Tick(object sender, EventArgs e)
		{
			MenuPanel.SetSubTitle(MenuCategory.Admin,
				Program.AdminFunctionsSeq.HasPassword ? ResStr(82) : "");
		}

		/// <summary>
		/// 描画
		/// </summary>
		public void Draw()
		{
			MenuPanel.Draw();
		}

		/// <summary>
		/// メニューのShowを描画処理の終了後に実行する。
		/// </summary>
		/// <param name="menuId"></param>
		public void BeginShowByMenuId(string menuId)
		{
			// BeginInvoke queues the call on the main form's message loop, so the item opens after
			// current drawing finishes. Nothing happens if MainForm is null.
			Program.MainForm?.BeginInvoke(new Action(() => ShowByMenuId(menuId)));
		}

		/// <summary>
		/// メニューのShowを実行する。
		/// </summary>
		/// <param name="menuId"></param>
		public void ShowByMenuId(string menuId)
		{
			// For an unknown ID, item is null: the log entry has a null text and no action runs.
			var item = CurrentMenus.FirstOrDefault(x => x.Identifier == menuId);
			Program.AddLog(Current.Method, new { menuId, item?.Text }.GetDump());
			// History recording is suppressed during this launch, and the flag reset is tied to
			// leaving the using block.
			IsDisabledForAddingHistory = true;
			using (new DisposeAction(() =>
			       {
				       IsDisabledForAddingHistory = false;
			       }))
			{
				item?.Action.Invoke();
			}
		}


		/// <summary>
		/// Only incoming items of the given category that are marked IsRefreshTargetApp are used.
		/// They get the history wrapper but not the admin wrapper, and they do not pass through the
		/// favorites sync or the disabled-ID filter.
		/// </summary>
		internal void RefreshMenuItems(List<MenuItem> menuItems, MenuCategory category)
		{
			var items = menuItems.Where(x =>
				x.Category == category && x.IsRefreshTargetApp).ToList();
			AddHistoryAction(items);
			// Invoke updates the panel synchronously on the main form's thread. If MainForm is
			// null the panel is skipped, but CurrentMenus is still replaced below.
			Program.MainForm?.Invoke(new Action(() =>
			{
				MenuPanel.RefreshMenuItems(items, category);
			}));
			// A copy is edited and then assigned, so the old list object is replaced rather than
			// changed in place. The removed items are disposed.
			var newMenus = new List<MenuItem>(CurrentMenus);
			foreach (var item in newMenus.Where(x =>
				         x.Category == category && x.IsRefreshTargetApp).ToList())
			{
				newMenus.Remove(item);
				item.Dispose();
			}
			foreach (var item in items)
			{
				newMenus.Add(item);
			}

			CurrentMenus = newMenus;
			Draw();
		}

		/// <summary>
		/// メニュー処理の先頭で、最近利用したアプリ履歴を保存する処理を追加する。
		/// </summary>
		/// <param name="menuItems"></param>
		private void AddHistoryAction(List<MenuItem> menuItems)
		{
			foreach (var item in menuItems)
			{
				var originalAction = item.Action;
				item.Action = () =>
				{
					AddHistory(item.Identifier);
					originalAction.Invoke();
				};
			}
		}

		/// <summary>
		/// お気に入りから削除する
		/// </summary>
		public void RemoveFavoriteApp(string menuId)
		{
			// Changes the panel's favorite config. No redraw is triggered here.
			MenuPanel.FavoriteAppConfig.RemoveFromFavorite(menuId);
			MenuPanel.FavoriteAppConfig.Validate();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// 必要なデザイナ変数です。
		/// </summary>
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を変更しないでください。
		/// </summary>
		private void InitializeComponent() {
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MenuForm));
			this.elementHost = new Ralvero.Common.UI.ElementHostEx();
			this.tmrRefresh = new System.Windows.Forms.Timer(this.components);
			this.pnlMain.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlConfig
			// 
			this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.Add(this.elementHost);
			this.pnlMain.Location = new System.Drawing.Point(0, 0);
			this.pnlMain.Size = new System.Drawing.Size(1264, 683);
			// 
			// pnlBottom
			// 
			this.pnlBottom.Location = new System.Drawing.Point(0, 683);
			this.pnlBottom.Size = new System.Drawing.Size(1264, 0);
			// 
			// elementHost
			// 
			this.elementHost.Dock = System.Windows.Forms.DockStyle.Fill;
			this.elementHost.Location = new System.Drawing.Point(0, 0);
			this.elementHost.Name = "elementHost";
			this.elementHost.Size = new System.Drawing.Size(1264, 683);
			this.elementHost.TabIndex = 9;
			this.elementHost.TabStop = false;
			this.elementHost.Text = "elementHost1";
			this.elementHost.Child = null;
			// 
			// tmrRefresh
			// 
			this.tmrRefresh.Enabled = true;
			this.tmrRefresh.Interval = 2000;
			this.tmrRefresh.Tick += new System.EventHandler(this.tmrRefresh_Tick);
			// 
			// MenuForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.AutoScroll = true;
			this.BackColor = System.Drawing.Color.White;
			this.ClientSize = new System.Drawing.Size(1264, 683);
			this.ConfigPanelVisible = false;
			this.ControlBox = false;
			this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "MenuForm";
			this.Text = "||メニュー||";
			this.ToolPanelVisible = false;
			this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.MenuForm_FormClosed);
			this.Load += new System.EventHandler(this.MenuForm_Load);
			this.pnlMain.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		#endregion

		private Ralvero.Common.UI.ElementHostEx elementHost;
		private System.Windows.Forms.Timer tmrRefresh;

		/// <summary>
		/// Set only for the duration of ShowByMenuId. While true, AddHistory returns without
		/// touching the history.
		/// </summary>
		private bool IsDisabledForAddingHistory { get; set; }
	}
}
