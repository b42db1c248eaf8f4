/*
 * Shows one tool consulting session and drives its workflow. DrawInner reads Info.State and
 * whether Seq is the client or the maker side, then sets the message, the menu and which panels
 * are visible. When an action is offered, it stores a delegate in btnPrimary.Tag for the click
 * handler to run. RequestConsulting, StartConsulting and CompleteConsulting each check Info, push
 * a new state through Seq and call Draw again. The Excel export writes the common view and then
 * each item view down one sheet, in the same order that DrawInner pairs views with items.
 */
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using Ralvero.VALVARIO.ToolConsultingPlugin.Properties;
using Ralvero.VALVARIO.ViewerPluginBase;
using OfficeOpenXml;
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	partial class ConsultingPage : PageBase
	{
		/// <summary>
		/// Holds the item views inside pnlItemInfoViews; the callback set in the constructor docks
		/// each one at the top, 310 px high with 30 px top padding, and initializes it.
		/// </summary>
		private ControlList<ItemInfoView> ItemInfoViews { get; }

		public ConsultingPage()
		{
			InitializeComponent();
			// In design mode this returns early, so the button texts keep their designer values
			// and ItemInfoViews stays null.
			if (Program.IsDesignMode) { return; }
			btnAddTool.Text = ResStr(27);
			btnRefresh.Text = ResStr(28);
			btnExcelWrite.Text = ResStr(29);

			ItemInfoViews = new ControlList<ItemInfoView>(pnlItemInfoViews);
			ItemInfoViews.CtlInitMathod = (view) =>
				{
					view.Dock = DockStyle.Top;
					view.Height = 310;
					view.Padding = new Padding(0, 30, 0, 0);

					view.Init();
					view.ChangeFont();
					view.RefreshTabIndex();
				};
		}

		#region Overrides

		public override bool CanUseStep =>
			true;

		/// <summary>
		/// Sub steps stay usable only until a request has been made.
		/// </summary>
		public override bool CanUseSubStep =>
			!Info.Requested;

		public override bool CanUseNextButtonInner =>
			false;

		public override bool CanUsePrevButtonInner =>
			false;

		public override bool IsLargeArea =>
			true;

		public override int SubStepNo =>
			5;

		public override bool StartPageButtonVisible =>
			true;

		public override bool ChatVisible =>
			Info.Started;

		protected override void OnNavigatingInner()
		{
			// Back history is cleared before the share and common views are bound to the current
			// Seq.
			NavigationFrame.ClearBack();

			shareInfoView.Init(Seq);
			commonInfoView.Init(Seq);
		}

		protected override void DrawInner()
		{
			// An unmatched state and role pair leaves msg empty and the menu hidden; Completed is
			// checked first, so it shows the same message on both sides.
			var hasMenu = false;
			var msg = "";
			var state = Info.State;

			if (state == ToolConsultingState.Completed)
			{
				msg = ResStr(1);
			}
			else if (state == ToolConsultingState.Yet && Seq.IsClient)
			{
				hasMenu = true;

				btnPrimary.Text = ResStr(2);
				// The Tag decides what btnPrimary_Click runs, so the button's action changes with
				// each redraw.
				btnPrimary.Tag = new Action(CompleteConsulting);

				var trial = ToolConsultingTrialStateMixIn.GetTrieds()
					.JoinStr(",", x => x.Name());
				msg = string.Format(ResStr(3), trial, btnPrimary.Text);
			}

			else if (state == ToolConsultingState.Yet && Seq.IsMaker)
			{
				msg = string.Format(ResStr(4), ToolConsultingTrialState.Yet.Name());
			}
			else if (state == ToolConsultingState.Started && Seq.IsClient)
			{
				msg = ResStr(5);
			}
			else if (state == ToolConsultingState.Started && Seq.IsMaker)
			{
				msg = string.Format(ResStr(6), ToolConsultingTrialState.Yet.Name());
			}
			else if (state == ToolConsultingState.Proposal && Seq.IsClient)
			{
				msg = ResStr(7);
			}
			else if (state == ToolConsultingState.Proposal && Seq.IsMaker)
			{
				msg = ResStr(8);
			}
			else if (state == ToolConsultingState.Requested && Seq.IsClient)
			{
				msg = ResStr(9);
			}
			else if (state == ToolConsultingState.Requested && Seq.IsMaker)
			{
				msg = string.Format(ResStr(10), ProposalInfoView.CompleteButtonText);
			}
			else if (state == ToolConsultingState.Idle && Seq.IsClient)
			{
				msg = ResStr(11);
			}
			else if (state == ToolConsultingState.Idle && Seq.IsMaker)
			{
				hasMenu = true;

				btnPrimary.Text = ResStr(12);
				btnPrimary.Tag = new Action(StartConsulting);

				msg = string.Format(ResStr(13), btnPrimary.Text);
			}
			else if (state == ToolConsultingState.Init && Seq.IsClient)
			{
				hasMenu = true;

				btnPrimary.Text = ResStr(14);
				btnPrimary.Tag = new Action(RequestConsulting);

				msg = string.Format(ResStr(15), btnPrimary.Text);
			}

			pnlMenu.Visible = hasMenu;
			lblMsg.Text = msg;

			// The add-tool row shows only for the client in Init, and the share view only in Idle.
			pnlAddTool.Visible = (state == ToolConsultingState.Init && Seq.IsClient);
			shareInfoView.Visible = (state == ToolConsultingState.Idle);

			commonInfoView.Draw();

			ItemInfoViews.Resize(Info.Items.Count);
			// Views are paired with items in reverse order; btnExcelWrite_Click walks the same
			// reversed list, so item 0 is written to the sheet first.
			foreach (var (info, view) in Info.Items.Zip(ItemInfoViews.Reverse()))
			{
				view.Init(Seq, info);
			}
			// The widest ContentWidth (0 with no views), passed through ToOver(300), plus 40 sets
			// both the min and the max width, so pnlItems cannot grow wider on its own.
			var maxW = ItemInfoViews.MaxOrDefault(x => x.ContentWidth, 0).ToOver(300) + 40;
			pnlItems.MinimumSize = new Size(maxW, 0);
			pnlItems.MaximumSize = new Size(maxW, 100000);
		}

		#endregion

		#region Events

		private void btnPrimary_Click(object sender, EventArgs e)
		{
			// A Tag with no Action does nothing.
			var action = btnPrimary.TagOrDefault<Action>();
			action?.Invoke();
		}

		#endregion

		#region Privates

		private void RequestConsulting()
		{
			if (Info.Items.IsNullOrEmpty())
			{
				Program.ThrowException(ResStr(16));
			}
			MsgBox.Show(ResStr(17), Program.Name, MsgBoxButtons.OKCancel)
				.IfNotOkThenCancel();

			// This is reached only after the item check and the OK/Cancel confirmation.
			Seq.UpdateInfoToServerForRequested();

			Draw();
			MsgBox.Show(ResStr(18), Program.Name);
		}
		private void StartConsulting()
		{
			if (!Info.Client.Approved || !Info.Maker.Approved)
			{
				Program.ThrowException(ResStr(19));
			}

			// This runs before the checks below read Info.Maker.
			shareInfoView.UpdateCtlToInfo();
			if (Info.Maker.UserName.IsNullOrWhiteSpace())
			{
				Program.ThrowException(ResStr(20));
			}
			if (Info.Maker.MailAddress.IsNullOrWhiteSpace())
			{
				Program.ThrowException(ResStr(21));
			}
			Seq.UpdateInfoToServerForStarted();

			Draw();
			MsgBox.Show(ResStr(22), Program.Name);

		}
		private void CompleteConsulting()
		{
			// Every item's trial state must count as tried; the message lists the states that
			// count.
			if (Info.Items.All(x => x.Trial.State.IsTried()).Not())
			{
				var tried = ToolConsultingTrialStateMixIn.GetTrieds().JoinStr(",", x => x.Name());
				Program.ThrowException(string.Format(ResStr(23), tried));
			}

			Seq.UpdateInfoToServerForCompleted();

			Draw();
			MsgBox.Show(ResStr(24), Program.Name);

		}
		private void btnAddTool_Click(object sender, EventArgs e)
		{
			NavigationFrame.Navigate(new ToolPage(new ToolConsultingCurrentInfo(), null));
		}

		#endregion

		private void ConsultingPage_Load(object sender, EventArgs e)
		{
			// BeginInvoke posts the scroll to run after Load returns, once layout has placed
			// pnlRight.
			BeginInvoke(new Action(() =>
			{
				// ツール情報の末尾表示。
				pnlScroll.ScrollControlIntoView(pnlRight);
			}));
		}

		#region EXCEL出力

		private void btnExcelWrite_Click(object sender, EventArgs e)
		{
			// The default name is the document path plus the date and time, for example
			// "<DocPath>\<yymmdd>_<hhmmss>.xlsx"; the user may change it, and a null pick cancels.
			var file0 = Program.Viewer.DocPath + @"\"
				+ DateTime.Now.ToYYMMDD() + "_" + DateTime.Now.ToHHMMSS() + ".xlsx";
			var file = file0.ToFile().SelectWriteFileAndOpen(FindForm(), file0.ToFile().Extension);
			if (file == null) { Program.ThrowCancel(); }

			// ファイル処理
			Skin.Progress(ResStr(25), () =>
			{
				// 出力
				BoolMixIn.IfFalseThenException(
					Ralvero.Common.Data.EPPlus.ExcelEPPlus.Write(file.FullName, (wb) => 
				{
					var sheet = wb.Worksheets[1];
					sheet.Cells.Style.Font.Name = this.Font.Name;

					// row2 is a shared cursor passed by ref; each block moves it, and 2 is added
					// after each block. If the common view leaves it at 5, the first item starts
					// from 7.
					var row2 = 0;
					commonInfoView.WriteExcel(sheet, ref row2);
					row2 += 2;
					foreach (var view in ItemInfoViews.Reverse())
					{
						view.WriteExcel(sheet, ref row2);
						row2 += 2;
					}
			}));
			});
		}

		#endregion

		private void btnRefresh_Click(object sender, EventArgs e)
		{
			// This reloads Info through Seq; the toast only confirms that it was done.
			Seq.RefreshInfo();
			Toast.Show(ResStr(26));
		}

		#region Resource

		/// <summary>
		/// Texts are looked up by the page name and a number.
		/// </summary>
		private static string ResStr(int no) =>
			ViewerPlugin.ResStr.Get(nameof(ConsultingPage), no);
		#endregion
	}
}
