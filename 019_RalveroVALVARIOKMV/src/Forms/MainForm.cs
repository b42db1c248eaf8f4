/*
 * Main MDI window of the viewer. Loading shows the window maximized, takes the user through login,
 * creates the menu child, copies server data while connected, runs PC authentication and a
 * deferred terms check, then starts device initialisation, whose InitEnd handler finishes startup
 * with a self-update check, share file, startup menu id and pinned tabs. A timer tick runs the
 * throttled update check in the background, repaints the status strip from the form's properties,
 * and adds elapsed time to active children. Closing saves the AI chat panel width and pinned menu
 * ids, confirms a user close, runs registered closing actions and terminates the device manager.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AutoVersionUp;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.DevMngs;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.ConfigFuncs;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.DataShareFuncs;
using Ralvero.VALVARIO.KMV.ManualForms;
using Ralvero.VALVARIO.KMV.Properties;
using Ralvero.VALVARIO.KMV.BridavelFileFuncs;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Configs;
using Ralvero.VALVARIO.KMLib.KmUtils;
using GalleVio;
using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;

namespace Ralvero.VALVARIO.KMV.Forms
{
	public partial class MainForm : FormEx, IViewerMainForm
	{
		#region Properties --------------------------------------------------------------

		/// <summary>
		/// Last window state that was not Minimized, kept by MainForm_SizeChanged so
		/// RestoreMinimizedWindow can return to Normal or Maximized.
		/// </summary>
		private FormWindowState BefoState { get; set; }

		/// <summary>
		/// Time of the last update check; NeedUpdateCheck skips until the configured interval has
		/// passed since it.
		/// </summary>
		private DateTime BefoVersionCheckTime { get; set; }

		// 更新の有無を取得します
		private bool UpdateAvailable { get; set; } = false;

		/// <summary>
		/// Actions registered through SetClosingAction, run only after the user confirms a
		/// user-initiated close; a cancelled close clears them, so they must be registered again.
		/// </summary>
		private List<Action> ClosingActions { get; }

		/// <summary>
		/// Guard that keeps NeedUpdateCheck to one running check: set on the UI thread before the
		/// task starts, cleared in the task's finally.
		/// </summary>
		private bool DoUpdateCheck { get; set; } = false;

		// MDIのClick連打対策
		private DateTime MdiChildActiveTimeRefreshPrevDate { get; set; } = default;

		#endregion Properties -----------------------------------------------------------

		/// <summary>
		/// Toggled by SwitchAiChat; Draw applies it to the chat panel, splitter and button image.
		/// </summary>
		public bool AiChatVisible { get; private set; }

		/// <summary>
		/// True only while ShowPinnedForm reopens pinned menus; the DisposeAction resets it even if
		/// the loop throws.
		/// </summary>
		public bool PinnedFormLoading { get; private set; }
		/// <summary>
		/// Set at the end of ShowPinnedForm; until then RefreshPinnedMenuIdsInConfig keeps the
		/// saved pinned ids, so closing before device init ends does not erase them.
		/// </summary>
		private bool PinnedFormLoaded { get; set; }

		//--------------------------------------------------------------------------------
		// Formイベント
		//--------------------------------------------------------------------------------

		#region Methods -----------------------------------------------------------------

		public MainForm()
		{
			InitializeComponent();
			Gui.Init(this);
			ControlMixIn.RefreshTabIndex(this);
			ControlMixIn.ChangeFont(this);
			ClosingActions = new List<Action>();

			// Width restored from per-form app values (default 350); MainForm_FormClosing writes
			// it back.
			pnlAiChat.Width = Program.EditedConfig.AppValues.Get<int>(this, "pnlAiChat.Width", 350);
			if (Program.Config.App.EnableAutoDisplaySoftKey)
			{
				SoftKeyControl.SetKeyboardEvent(this);
			}
			// Resource strings replace the tool tip texts set in the designer.
			toolTip.SetToolTip(btnHelp, ResStr(11));
			toolTip.SetToolTip(btnAiChat, ResStr(12));
		}

		public bool ActivateMdiChild<TForm>() where TForm : Form
		{
			return tab.ActivateMdiChild<TForm>();
		}

		public bool FormCloseFlag { get; set; } = false;

		public void RefreshAppDashboardItems(List<MenuItem> menuItems)
		{
			// Does nothing when no MenuForm child exists.
			this.GetMdiChild<MenuForm>()?.RefreshMenuItems(menuItems, MenuCategory.AppDashboard);
		}

		public void RemoveFavoriteApp(string menuId)
		{
			MenuForm?.RemoveFavoriteApp(menuId);
		}

		/// <summary>
		/// Maps each requested id to the first current menu whose Identifier matches, or null. Ids
		/// A and B with only A in the menu give {A: item, B: null}; a repeated id makes
		/// Dictionary.Add throw. Needs a MenuForm child.
		/// </summary>
		public Dictionary<string, MenuItem> GetMenuItems(List<string> appIds)
		{
			var currentMenuList = MenuForm.CurrentMenus;
			var dic = new Dictionary<string, MenuItem>();
			foreach (var id in appIds)
			{
				dic.Add(id, currentMenuList.FirstOrDefault(x => x.Identifier == id));
			}

			return dic;
		}

		public List<TForm> GetMdiChildren<TForm>() where TForm : Form
		{
			return tab.GetMdiChildren<TForm>();
		}

		public TForm GetMdiChild<TForm>() where TForm : Form
		{
			return tab.GetMdiChild<TForm>();
		}

		public List<Form> ActiveMdiChildren => tab.ActiveMdiChildren;

		/// <summary>
		/// Edits a copy of the app config and copies it back only on OK, marking a restart;
		/// App.Exit runs either way, so callers check IsDisposed afterwards.
		/// </summary>
		private void AppConfigForm()
		{
			var dlg = new AppConfigForm();
			var cfg = new AppConfig();
			cfg.CopyFrom(Program.EditedConfig.App);
			dlg.Config = cfg;
			dlg.StartPosition = FormStartPosition.CenterParent;
			if (dlg.ShowDialog(this) == DialogResult.OK)
			{
				Program.EditedConfig.App.CopyFrom(cfg);
				Program.RestartEnabled = true;
			}

			App.Exit();
		}

		/// <summary>
		/// The encrypted info and personal info are written to the edited config after Execute
		/// whether or not it succeeded. Returns false after failure or a password change, both of
		/// which end the app, so the caller must stop its startup.
		/// </summary>
		private bool AuthenticationPc()
		{
			var seq = new PcAuthenticationSeq();
			seq.LoginId = Program.EditedConfig.App.LastLoginId;
			seq.EncryptedPcAuthenticationInfo =
				Program.Config.App.EncryptedPcAuthenticationInfo; // 値をコピーして渡す
			seq.RequestAct = () =>
			{
				Program.EditedConfig.App
					.CopyPersonalInfoFrom(seq.PersonalInfo); // 入力されている個人情報をコンフィグへ反映する
				Program.EditedConfig.Write();
			};
			seq.PersonalInfo.CopyPersonalInfoFrom(Program.Config.App); // 以前に認証した情報をコピー
			var result = seq.Execute(this);
			Program.EditedConfig.App.EncryptedPcAuthenticationInfo = seq.EncryptedPcAuthenticationInfo;
			Program.EditedConfig.App.CopyPersonalInfoFrom(seq.PersonalInfo);
			Program.EditedConfig.Write();
			if (result.success.Not())
			{
				App.Exit();
				return false;
			}

			if (result.passwordChanged)
			{
				Program.RestartEnabled = true;
				MsgBox.Show(ResStr(7), ResStr(8));
				AsyncWork.StartNow(() =>
				{
					//好ましい方法ではないが、フォーム終了にかかる処理が残っているため、リソース解放がされてしまいエラーになることを防止する
					Program.MainForm.BeginInvoke((Action)(() => App.Exit()));
				});
				return false;
			}

			return true;
		}

		private void CopyLocationData()
		{
			if (Program.Service.IsConnected.Not()) return;
			// Live and edited config both get the service's company; nothing happens offline.
			Program.EditedConfig.App.UserCompanyName = Program.Config.App.UserCompanyName = Program.Service.UserCompany;
		}

		private void DevMng_ChangeState(object sender, EventArgs e)
		{
			// DevMng events may arrive off the UI thread, so Draw is marshalled.
			ControlMixIn.BeginInvokeIfRequired(this, Draw);
		}

		private void DevMng_InitEnd(object sender, EventArgs e)
		{
			// 新バージョンアップチェック
			if (Program.SelfAutoVersionUpSeq.Update(null))
			{
				App.Exit();
				return;
			}

			if (Program.ShareFileEnabled)
			{
				ShareFileMng.OpenForm(Program.ShareFilePath);
			}

			if (Program.StartupUri.HasMenuId)
			{
				// Posted so the startup menu opens after this handler returns.
				BeginInvoke((Action)(() => { MenuForm?.BeginShowByMenuId(Program.StartupUri.MenuId); }));
			}

			// OS情報記録(万が一の情報回収のため)
			AsyncWork.StartNow(() => PcOsInfoSeq.WriteOsInfos());
			//掲示板取得
			Skin.Async(ShowBbsPostHistories);

			// Pinned tabs are reopened last, after the startup menu request is queued.
			ShowPinnedForm();
		}

		/// <summary>
		/// Redraws the status strip only from current state; the timer calls it each tick, so
		/// changes show within one tick.
		/// </summary>
		private void Draw()
		{
			pnlAiChat.Visible = aiChatSplitter.Visible = AiChatVisible;
			btnAiChat.Image = AiChatVisible ? Resources.AiChatOn24 : Resources.AiChat24;
			picNetworkState.Image = Program.Service.IsConnected ? Resources.Online : Resources.Offline;
			lblNetworkState.ForeColor = Program.Service.IsConnected ? Gui.TextColor : Gui.GrayTextColor;
			lblNetworkState.Text = Program.Service.IsConnected ? "ONLINE" : "OFFLINE";
			lblNewestVer.Text = ResStr(4);
			pnlNewestVer.Visible = UpdateAvailable;
		}

		private void lblNewestVer_DoubleClick(object sender, EventArgs e)
		{
			try
			{
				// Cancel leaves the app running without updating.
				if (MsgBox.Show(ResStr(5), ResStr(6), MsgBoxButtons.OkCancel).IsNotOk()) return;
				Program.SelfAutoVersionUpSeq.UpdateWithoutMsg();
				App.Exit();
			}
			catch (Exception x)
			{
				Program.ShowErrMsgBox(x);
			}
		}

		private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
		{
			// Nothing is saved when an earlier handler already cancelled the close.
			if (e.Cancel) return;
			Program.EditedConfig.AppValues.Set<int>(this, "pnlAiChat.Width", pnlAiChat.Width);

			RefreshPinnedMenuIdsInConfig();

			// Only a user close asks for confirmation and runs closing actions; other close
			// reasons skip both.
			var closing = e.CloseReason == CloseReason.UserClosing;
			if (closing)
			{
				if (MsgBox.ShowTopMost(ResStr(1), Program.Name, MsgBoxButtons.OkCancel).IsNotOk())
				{
					e.Cancel = true;
					ClosingActions.Clear();
					return;
				}

				foreach (var action in ClosingActions) action();
				// Disables the window so no input arrives while closing actions and termination
				// run.
				Enabled = false;
			}

			//Closingアクションを実行した場合はハンドリングをキャンセルされても強制的に終了しないと大変なことになる
			FormCloseFlag = true;

			// Term runs on every close; its failure is reported only for a user close.
			if (Program.DevMng.Term().Not() & closing)
			{
				Program.ShowErrMsgBox();
			}
		}

		public void SetClosingAction(Action action)
		{
			ClosingActions.Add(action);
		}

		private void MainForm_Load(object sender, EventArgs e)
		{
			// Starting the clock here delays the first update check by one full interval.
			BefoVersionCheckTime = DateTime.Now;

			Program.Config.Validate();
			Program.DevMng.ChangeState += DevMng_ChangeState;
			Program.DevMng.InitEnd += DevMng_InitEnd;
			// The window of a start that restarts the viewer lets them go: they reach the next start's window alone.
			Disposed += (_, _) => { Program.DevMng.ChangeState -= DevMng_ChangeState; Program.DevMng.InitEnd -= DevMng_InitEnd; };
			// Moves the status panel into the tab strip's own container.
			pnlInfo.Parent = tab.CustomContainer;
			Text = FormatStr("{0}  Ver.{1}", Text, Application.ProductVersion);
			if (Program.Config.IsDebug)
			{
				DebugFormBase.ShowAsync<DebugForm>(this);
			}

			// The designer builds a borderless window; here it becomes a sizable, maximized one.
			FormBorderStyle = FormBorderStyle.Sizable;
			MinimizeBox = true;
			MaximizeBox = true;
			WindowState = FormWindowState.Maximized;

			// Painting now shows the window before the modal login dialog blocks.
			Draw();
			Refresh();

			// ログインダイアログ表示
			var cfg = Program.Config.App;
			var dlg = new LoginForm();
			dlg.EncryptedPcAuthenticationInfo = Program.Config.App.EncryptedPcAuthenticationInfo;
			dlg.PersonalInfo.CopyPersonalInfoFrom(Program.Config.App);
			dlg.ViewerId = Program.Config.ViewerId;
			dlg.TargetVisible = WebApiConfig.TargetIsOutOnly(Program.Config.DeveloperDebug).Not();
			dlg.Init(cfg.LastLoginId, cfg.LastTarget, cfg.LastPasswd);
			// If login is cancelled, load ends here: no menu form, no device init.
			if (dlg.ShowDialogAndDispose(this).IsNotOk()) return;
			Program.EditedConfig.App.LastLoginId = dlg.LastLoginId;
			Program.EditedConfig.App.LastTarget = dlg.LastTarget;
			Program.EditedConfig.App.SetPasswd(dlg.LastPasswd);

			// サーバステータスURL決定
			if (Program.Service.ServerInfo.ServerStatusUrl.IsNullOrEmpty().Not())
				Program.EditedConfig.ServerStatusUrl =
					Program.Config.ServerStatusUrl = Program.Service.ServerInfo.ServerStatusUrl;

			// アプリ一覧画面作成
			Program.AddChildForm(new MenuForm() { MdiParent = this });
			ActivateMdiChild<MenuForm>();

			CopyLocationData();
			BridavelFileSeq.InitAfterLogin();
			if (Program.Service.IsConnected)
			{
				// Master id is upper-cased; a failing domain list fetch is logged and replaced by
				// an empty list.
				Program.MasterId = Program.Service.GetMasterId().ToUpper();
				try
				{
					Program.AuthorizedDomainList = Program.Service.GetAuthorizedDomainList();
				}
				catch (Exception x)
				{
					Program.SetErr(x);
					Program.AuthorizedDomainList = new List<string>();
				}
			}

			RefreshServerInfo();
			// 認証
			if (AuthenticationPc().Not()) return;
			if (PcAuthenticationSeq.UpdateUserInfo(Program.EditedConfig.App))
			{
				// ユーザー情報を更新し、古い情報を最新化
				Program.Config.App.CopyPersonalInfoFrom(Program.EditedConfig.App);
				Program.EditedConfig.Write();
			}

			if (Program.EditedConfig.App.UserInfoHasEmpty())
			{
				// Missing user info forces the config dialog, which always ends the app.
				AppConfigForm();
				// On Mono the viewer's end has disposed this window already: the rest of the start would touch it.
				if (IsDisposed) return;
			}

			// 利用規約の再同意が必要か判定
			ReagreeTerms();
			TermsFormSeq.SendTermsAgreement();

			// Startup continues in DevMng_InitEnd once initialisation ends.
			Program.DevMng.StartInit();

			dataAcquisitionCtrl1.ShowTermsForm = () => { Program.PluginMng.ShowNonAcceptTerms(); };

			PcOsVersionNoLimit.CheckAndShowMsg();
		}

		/// <summary>
		/// Prompts only when connected and the server's current terms date is later than the stored
		/// agreement date; an equal date means no prompt. Refusal exits; acceptance records the
		/// current time.
		/// </summary>
		private void ReagreeTerms()
		{
			BeginInvoke((Action)(() =>
			{
				if (Program.Service.IsConnected.Not()) return;
				if (Program.Service.ServerInfo.TermsDates.Current <=
				    Program.EditedConfig.TermsAgreementDate) return;
				if (Program.PluginMng.ShowTermsForm(ResStr(10)).IsNotOk())
				{
					MsgBox.Show(ResStr(9), Program.Name);
					App.Exit();
				}
				else
				{
					Program.EditedConfig.TermsAgreementDate = DateTimeOffset.Now;
				}
			}));
		}

		/// <summary>
		/// Runs through Skin.Async at the end of device init; skipped offline or while
		/// CanShowFirstMessage is true.
		/// </summary>
		private void ShowBbsPostHistories()
		{
			if (Program.Service.IsConnected.Not()) return;
			if (Program.Config.CanShowFirstMessage) return;

			//掲示板の取得
			var bbsPosts = Program.Service.GetBbsPostHistories(Program.EditedConfig.LastBbsPostDate + 1.Sec());
			if (bbsPosts.IsNullOrEmpty()) return;
			Program.EditedConfig.LastBbsPostDate =
				bbsPosts.MaxOrDefault(x => x.Date, DateTimeOffset.Now);
			this.GetMdiChild<MenuForm>()?.ShowBbsPostHistories(bbsPosts);
		}

		private void MainForm_SizeChanged(object sender, EventArgs e)
		{
			if (WindowState != FormWindowState.Minimized)
			{
				BefoState = WindowState;
			}
		}

		/// <summary>
		/// Called from each timer tick without awaiting; the check runs on a pool thread inside
		/// Skin.TryLock. The interval is 1 hour, or 1/1000 hour (3.6 s) when
		/// FatestUpdateCheckEnabled. A needed update starts its download, and UpdateAvailable takes
		/// the downloaded check result, which the next Draw shows as the update label.
		/// </summary>
		private async void NeedUpdateCheck()
		{
			if (DoUpdateCheck)
			{
				return;
			}

			DoUpdateCheck = true;

			await System.Threading.Tasks.Task.Factory.StartNew(() =>
			{
				Skin.TryLock(this, () =>
				{
					try
					{
						if (Program.Service.IsConnected.Not()) return;
						double hours = Program.Config.FatestUpdateCheckEnabled ? 1D / 1000D : 1D;
						if ((DateTime.Now - BefoVersionCheckTime).TotalHours < hours) return;
						BefoVersionCheckTime = DateTime.Now;
						if (Program.SelfAutoVersionUpSeq.GetSoftUpdateInfo(null, false).Needs)
						{
							Program.SelfAutoVersionUpSeq.GetUpdateFilesAsync();
						}

						//戻り値判定をOlderNewerSameに変更すると、サーバの更新再テスト時にうまくいかないので、等号判定のみ
						UpdateAvailable = Program.SelfAutoVersionUpSeq.CheckDownloaded(false).Item1;
					}
					catch (Exception x)
					{
						Program.SetErr(x);
					}
					finally
					{
						DoUpdateCheck = false;
					}
				});
			});
		}

		private void RefreshServerInfo()
		{
			if (Program.Service.IsConnected.Not()) return;
			var info = Program.Service.ServerInfo;
			// Language "JP" takes the Japanese company name; any other value takes the English
			// one.
			Program.Config.App.CompanyName =
				Program.Config.App.Language == "JP" ? info.CompanyName : info.EnglishCompanyName;
			Program.EditedConfig.App.CompanyName = Program.Config.App.CompanyName;
		}

		/// <summary>
		/// Numbered strings from the "MainForm" section of the program's resources.
		/// </summary>
		private static string ResStr(int no) => Program.ResStr.Get("MainForm", no);

		public void RestoreMinimizedWindow()
		{
			if (WindowState == FormWindowState.Minimized)
			{
				// Returns to the state MainForm_SizeChanged last recorded.
				WindowState = BefoState;
			}
		}

		private void tmrRefresh_Tick(object sender, EventArgs e)
		{
			// Each tick: start a background update check, repaint, then add active time.
			NeedUpdateCheck();
			Draw();
			RefreshMdiChildActiveTime();
		}

		/// <summary>
		/// The first call only stores the time; each later call adds the time since the previous
		/// call to every active child derived from MdiChildFormBase, so ticks one second apart add
		/// one second.
		/// </summary>
		private void RefreshMdiChildActiveTime()
		{
			Skin.ExceptionIgnore(() =>
			{
				var nowDate = DateTime.Now;
				if (MdiChildActiveTimeRefreshPrevDate.IsDefault().Not())
				{
					var spanFromPrev = (nowDate - MdiChildActiveTimeRefreshPrevDate).ToOver(new TimeSpan());
					foreach (var mdiChild in ActiveMdiChildren.CastOrDefault<MdiChildFormBase>(null)
						         .RemoveNull())
					{
						mdiChild.ExInfo.ActiveTime += spanFromPrev;
					}
				}

				MdiChildActiveTimeRefreshPrevDate = nowDate;
			});
		}

		/// <summary>
		/// Tab children that derive from MdiChildFormBase; others are left out.
		/// </summary>
		public List<MdiChildFormBase> MdiChildren =>
			tab.MdiChildren.Where(x => x is MdiChildFormBase).ToList(x => x as MdiChildFormBase);

		private void MainForm_FormClosed(object sender, FormClosedEventArgs e)
		{
			Program.AddLog(nameof(MainForm_FormClosed));
		}

		private void btnHelp_Click(object sender, EventArgs e)
		{
			// Passes the first active child, or null when none is active.
			Program.Manual.Show(tab.ActiveMdiChildren.FirstOrDefault());
		}

		/// <summary>
		/// The chat control is created on the first show; if the plugin returns null the panel
		/// stays empty and the next show tries again.
		/// </summary>
		public void SwitchAiChat()
		{
			AiChatVisible = AiChatVisible.Not();
			if (AiChatVisible && pnlAiChat.Controls.IsNullOrEmpty())
			{
				var control = Program.PluginMng.NewAiChatControl();
				if (control != null)
				{
					pnlAiChat.Controls.Add(control);
					control.Dock = DockStyle.Fill;
				}
			}

			Draw();
		}

		private void btnAiChat_Click(object sender, EventArgs e)
		{
			SwitchAiChat();
		}

		public MenuForm MenuForm => GetMdiChild<MenuForm>();

		#endregion Methods --------------------------------------------------------------

		#region DragDrop

		/// <summary>
		/// Stores the distinct, non-blank menu ids of pinned tabs; pinned forms not derived from
		/// MdiChildFormBase are skipped.
		/// </summary>
		private void RefreshPinnedMenuIdsInConfig()
		{
			if (PinnedFormLoaded.Not()) return;
			var array = tab.PinnedMdiChildren
				.Select(x => (x as MdiChildFormBase)?.MenuId)
				.RemoveNullOrWhiteSpace()
				.Distinct();
			Program.EditedConfig.PinnedMenuIds = array.ToList();
		}

		private void ShowPinnedForm()
		{
			if (Program.Config.PinnedMenuIds.IsNotEmpty())
			{
				ControlMixIn.InvokeIfRequired(this, () =>
				{
					// Snapshot of open children, so only forms opened for a pinned id get pinned.
					var exceptForms = tab.MdiChildren.ToList();
					PinnedFormLoading = true;
					using (new DisposeAction(() => PinnedFormLoading = false))
					{
						foreach (var menuId in Program.Config.PinnedMenuIds)
						{
							// Each id runs in its own Skin.ExceptionLog call, so one failing menu
							// does not stop the rest.
							Skin.ExceptionLog(() =>
							{
								MenuForm?.ShowByMenuId(menuId);
								foreach (var form in tab.MdiChildren.Except(exceptForms).ToList())
									tab.SetPinned(form, true);
							});
						}
					}
				});
			}

			// Set even when no ids were saved, which lets closing write the current pinned list.
			PinnedFormLoaded = true;
		}
	}

	#endregion
}
