/*
 * Shows forecast state rows for the machine IDs in the sequence's config, or a work schedule view,
 * depending on Config.IsForecastMode. On Shown, the sequence is initialized behind a progress
 * dialog, the editor is updated and the sequence refreshed. Its Refreshing event rebuilds the rows
 * through InitMcStateCtrls, and Draw binds the sequence's state list onto them. Each machine gets
 * both a full and a compact row, so crossing the 1300-pixel width of pnlMain only swaps their
 * visibility. Dashboard callbacks pass machine ID lists to the sequence and refresh it.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMVL.AppDashboards;
using Ralvero.VALVARIO.OperationForecastPlugin.Properties;
using Ralvero.VALVARIO.ViewerPluginBase;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
	public partial class OperationForecastForm : MdiChildFormBase, IDashboardApp
	{
		/// <summary>
		/// Full-size rows, kept parallel to _mcStateCompactCtrls: both are filled, reversed and
		/// cleared together, so index i in each list belongs to the same machine.
		/// </summary>
		private readonly List<IMcStateCtrl> _mcStateCtls = new List<IMcStateCtrl>();
		private readonly List<IMcStateCtrl> _mcStateCompactCtrls = new List<IMcStateCtrl>();

		internal OperationForecastConfig Config => _seq.Config;
		
		public bool IsDashboardApp => _seq.IsDashboardApp;
		public AppDashboardSeq DashboardSeq => _seq.DashboardSeq;
		public bool IsAutoLoadDrawForm => true;
		/// <summary>
		/// A dashboard instance reads values from its own config; a standalone form uses the
		/// application-wide values.
		/// </summary>
		public AppValuesConfig AppValues => IsDashboardApp ? Config.AppValues : KMLib.App.AppValues;

		private readonly OperationForecastSeq _seq;

		public OperationForecastForm(AppDashboardSeq dashboardSeq = null)
		{
			InitializeComponent();
			
			// In design mode this returns before _seq is assigned, so _seq stays null.
			if (Program.IsDesignMode) return;

			KMLib.Controls.Gui.Init(this);
			this.SetDoubleBuffered(true, true);
			this.ChangeFont();
			this.RefreshTabIndex();

			pnlMcSearch.Text = ResStr(3); // 設備
			btnMcSelect.Text = ResStr(4); // 設備選択
			labelSelectedMc.Text = ResStr(5); // 選択設備名
			btnRefresh.Text = ResStr(6); // 更新

			Text = ResStr(9); // 干渉発生・作業順番予測

			btnChartConfigUpdate.Text = ResStr(12); // 更新
			label5.Text = ResStr(13); // 時間後
			label4.Text = ResStr(14); // 〜
			label3.Text = ResStr(15); // 時間前
			label2.Text = ResStr(16);	// 表示範囲
			bolScheduleVisible.FalseText = ResStr(17);	// 非表示
			bolScheduleVisible.TrueText = ResStr(18);	// 表示
			label1.Text = ResStr(19);   // スケジュール

			bolForecastShow.FalseText = ResStr(20);   // 作業表
			bolForecastShow.TrueText = ResStr(21);	// 順番予測
			label10.Text = ResStr(22);   // 表示情報

			// The sequence must exist before ctrlHeader and workScheduleCtrl are initialized with
			// it.
			_seq = new OperationForecastSeq(this, dashboardSeq);
			_seq.Refreshing += _seq_Refreshing;

			ctrlHeader.Init(_seq);
			workScheduleCtrl.Init(_seq);

			editDashboardCtrl.DashboardSeq = DashboardSeq;

			ToolPanelVisible = !IsDashboardApp;

			AppValuesFunc = () => AppValues;
		}

		/// <summary>
		/// Picks the list matching the current width, so Draw binds data only to the row set that
		/// is visible.
		/// </summary>
		private List<IMcStateCtrl> TargetStateCtrlList =>
			!IsCompactView ? _mcStateCtls : _mcStateCompactCtrls;

		public override string MenuId => ViewerPlugin.OperationForecastMenuId;

		private int PreviousMainPnlWidth { get; set; }

		/// <summary>
		/// Compact view starts strictly below this width: at 1299 pixels it is compact, and at 1300
		/// it is full.
		/// </summary>
		private static int CompactWidthThreshold => 1300;

		private bool IsCompactView => pnlMain.Width < CompactWidthThreshold;

		private bool PreviousWasRecommendedCompact => PreviousMainPnlWidth < CompactWidthThreshold;

		public int McViewLimitNum => IsDashboardApp 
			? McViewLimitNumOnDashboard
			: McViewLimitNumOnNormal;
		public static int McViewLimitNumOnNormal => 50;
		public static int McViewLimitNumOnDashboard => 30;

		private void InitMcStateCtrls()
		{

			void ClearCtrls()
			{
				// The designer's rows are disposed too: a row only removed keeps its panels' 50 ms timers running.
				pnlMcStateCtls.Controls.Cast<Control>().ToList().ForEach(x => x.Dispose());
				_mcStateCtls.ForEach(x => x.Dispose());
				_mcStateCtls.Clear();
				_mcStateCompactCtrls.ForEach(x => x.Dispose());
				_mcStateCompactCtrls.Clear();
			}

			IMcStateCtrl CreateCtrl(bool compact, int no)
			{
				var ctrl = !compact
					? (IMcStateCtrl)new McStateCtl()
					: new McStateCompactCtl();

				ctrl.Self.AutoSizeMode = AutoSizeMode.GrowAndShrink;
				ctrl.Self.Dock = DockStyle.Top;
				ctrl.Self.Visible = true;
				ctrl.Self.Name = $"{ctrl.GetType().Name}_{no}";

				KMLib.Controls.Gui.Init(ctrl.Self);
				ctrl.Self.ChangeFont();
				ctrl.Init(_seq);

				return ctrl;
			}

			pnlHeader.Visible = IsCompactView;
			ctrlHeader.Visible = !IsCompactView;

			ClearCtrls();

			try
			{
				// Caps the row count, e.g. 70 selected machines give 50 row pairs standalone and
				// 30 on a dashboard.
				var numMin = Math.Min(_seq.Config.McIds.Count, McViewLimitNum);
				for (int i = 0; i < numMin; i++)
				{
					// Both variants are built for every machine, so a width change needs no
					// rebuild.
					var ctl = CreateCtrl(false, i);
					var compact = CreateCtrl(true, i);

					pnlMcStateCtls.Controls.Add(ctl.Self);
					pnlMcStateCtls.Controls.Add(compact.Self);

					ctl.Self.Visible = !IsCompactView;
					compact.Self.Visible = IsCompactView;

					_mcStateCtls.Add(ctl);
					_mcStateCompactCtrls.Add(compact);
				}

				// Rows docked Top appear in reverse order of being added, with the last added at
				// the top. Reversing puts the top row at index 0, matching OrderNo and state index
				// in Draw.
				_mcStateCtls.Reverse();
				_mcStateCompactCtrls.Reverse();

				pnlMcStateCtls.StartDragScroll();
			}
			catch (Exception ex)
			{
				// On any failure every row is dropped, so both lists stay empty and Draw binds
				// nothing.
				ClearCtrls();
				ex.SetErr();
				Program.ShowErrMsgBox(ResStr(10)); // 描画ブロック生成処理に失敗しました。
			}
		}

		private void pnlMain_Resize(object sender, EventArgs e)
		{
			try
			{
				// Ignores resizes until the sequence reports it is initialized.
				if (!_seq?.Initialized ?? false) return;
				// Acts only when the width crosses the threshold. From 1400 to 1350 both widths
				// are full and nothing happens; from 1400 to 1250 the view switches.
				if (IsCompactView == PreviousWasRecommendedCompact) return;
				if (!Enabled) return;

				SetChildControlsEnabled(false);

				SwitchViewMode();
			}
			finally
			{
				// Runs on every path, so the stored width always reflects the latest resize.
				SetChildControlsEnabled(true);

				PreviousMainPnlWidth = pnlMain.Width;
			}
		}

		private void SwitchViewMode()
		{
			_mcStateCtls.ForEach(x => x.Self.Visible = !IsCompactView);
			_mcStateCompactCtrls.ForEach(x => x.Self.Visible = IsCompactView);

			pnlHeader.Visible = IsCompactView;
			ctrlHeader.Visible = !IsCompactView;
			Draw();
		}

		private void _seq_Refreshing(object sender, EventArgs e)
		{
			Skin.Progress(ResStr(11), InitMcStateCtrls); // 画面更新中...
		}

		private void Form_Load(object sender, EventArgs e)
		{
			Draw();
		}

		private void Form_Shown(object sender, EventArgs e)
		{
			Skin.Progress(ResStr(1), () => // 起動中...
			{
				// Blocks user input while the sequence initializes.
				Enabled = false;

				_seq.Init();
				
				Enabled = true;
			});
			editor.Update(false);

			// Runs after Init and the editor update, so the rebuild sees the initialized config.
			_seq.Refresh();
		}

		private void Form_FormClosed(object sender, FormClosedEventArgs e)
		{
			_seq.Term();
		}

		public void Draw()
		{
			this.InvokeIfRequired(() =>
			{
				// States beyond the limit are not shown. With 3 states and 50 rows, ValueOrDefault
				// yields null for rows 3 to 49, which are hidden.
				var states = _seq.McStateList.Take(McViewLimitNum).ToList();
				
				labelSelectedMc.Text = ResStr(2).FormatStr(_seq.Config.McIds.Count);

				btnRefresh.Enabled = Config.IsValid;

				doubleBufferPanel.Execute(() =>
				{
					// The whole panel hides when there is no state to show.
					doubleBufferPanel.Visible = states.Any();

					TargetStateCtrlList.ForEach((i, x) =>
					{
						x.OrderNo = i;
						x.DataContext = states.ValueOrDefault(i);
						x.SetVisible(x.DataContext != null);
						x.SetChartVisible(Config.ChartVisible);
					});
				});

				// The forecast rows and the schedule view are mutually exclusive.
				pnlMcStates.Visible = Config.IsForecastMode;
				pnlSchedule.Visible = !Config.IsForecastMode;
				lpChartConfig.Visible = Config.ChartVisible;

				workScheduleCtrl.Draw();
			});
		}

		private void btnMcSelect_Click(object sender, EventArgs e)
		{
			// A false result skips the refresh and the dashboard notification.
			if (!_seq.SelectMcs()) return;

			editor.Update();
			_seq.Refresh();

			// Passes the current selection to the dashboard sequence.
			DashboardSeq.UpdateAction(new UpdateActionArgs(UpdateActionType.Click, Config.McIds.ToList(), DashboardSeq));
		}

		private void btnRefresh_Click(object sender, EventArgs e)
		{
			_seq.Refresh();

			DashboardSeq.UpdateAction(new UpdateActionArgs(UpdateActionType.Click, Config.McIds.ToList(), DashboardSeq));
		}

		private void editor_ConfigToCtl(object sender, EventArgs e)
		{
			bolForecastShow.Value = Config.IsForecastMode;
			bolScheduleVisible.Value = Config.ChartVisible;
			// Writes each bound together with the allowed range from the config.
			numChartMin.SetValue(Config.ChartTimeMin, Config.ChartTimeRange);
			numChartMax.SetValue(Config.ChartTimeMax, Config.ChartTimeRange);
		}

		private void editor_CtlToConfig(object sender, EventArgs e)
		{
			// Reverses editor_ConfigToCtl; both handlers must list the same four settings.
			Config.IsForecastMode = bolForecastShow.Value;
			Config.ChartVisible = bolScheduleVisible.Value;
			Config.ChartTimeMin = numChartMin.Value.ToDbl();
			Config.ChartTimeMax = numChartMax.Value.ToDbl();
		}

		private void editor_Validate(object sender, EventArgs e)
		{
			_seq.Config.Validate();
		}

		private void editor_AfterUpdate(object sender, EventArgs e)
		{
			Draw();
		}

		/// <summary>
		/// Shared by the mode toggles and by the chart bound boxes on Validated, so every edit goes
		/// through the editor.
		/// </summary>
		private void ctrl_change(object sender, EventArgs e)
		{
			editor.Update();
		}

		/// <summary>
		/// Only redraws; the bounds reached the config through ctrl_change when each box was
		/// validated.
		/// </summary>
		private void btnChartConfigUpdate_Click(object sender, EventArgs e)
		{
			Draw();
		}

		public void UpdateAction(UpdateActionArgs args)
		{
			RefreshOnDashboardUpdated(args.McIdList);
		}

		/// <summary>
		/// Unlike btnMcSelect_Click, this refreshes whatever SelectMcs returns and does not notify
		/// the dashboard back.
		/// </summary>
		private void RefreshOnDashboardUpdated(IEnumerable<string> mcIds)
		{
			_seq.SelectMcs(mcIds);
			editor.Update();
			_seq.Refresh();
		}

		/// <summary>
		/// Handled the same way as UpdateAction.
		/// </summary>
		public void SelectMcAction(UpdateActionArgs args)
		{
			RefreshOnDashboardUpdated(args.McIdList);
		}

		/// <summary>
		/// スケジュールChartを使用せず他の処理で行うためfalse(無効)を返す
		/// </summary>
		/// <param name="args"></param>
		/// <returns></returns>
		public bool OpenTimeChartAction(OpenTimeChartActionArgs args) => false;

		/// <summary>
		/// Intentionally empty; all drawing goes through Draw.
		/// </summary>
		public void DrawCtrls()
		{
		}

		public void OnVisibleChanged(bool visible) => _seq.OnFormVisibleChanged(visible);

		/// <summary>
		/// Looks up localized text by this class name and a number.
		/// </summary>
		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(OperationForecastForm), no);

		/// <summary>
		/// ダッシュボードにコントロールを追加をクリックして、アプリケーションを追加するとき
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void editDashboardCtrl_EditDashboard(object sender, EventArgs e)
		{
			// Adds another operation-forecast app to the viewer's dashboard.
			Program.Viewer.AddDashboardApp(DashboardAppType.OperationForecast);
		}
	}
}
