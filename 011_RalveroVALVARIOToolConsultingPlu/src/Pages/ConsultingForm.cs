/*
 * Hosts a consultation's pages in a navigation frame and keeps the tool bar in step with the page
 * shown. Each page that enters the frame is given the workflow and the frame while it navigates
 * in, before it draws. After navigation, the page runs its OnNavigating hook and the back, next
 * and start buttons and the step label are redrawn from what the page reports. The window opens on
 * the consultation page when it loads, and DrawPage is what the workflow calls to redraw after the
 * server's copy changes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	/// <summary>The window of a tool consultation: its pages in a navigation frame, with back, next and the start page.</summary>
	internal class ConsultingForm : MdiChildFormBase
	{
		private readonly NavigationFrame frame = new NavigationFrame { Dock = DockStyle.Fill };
		private readonly KmButton btnPrev = new KmButton { Dock = DockStyle.Left, Width = 120 };
		private readonly KmButton btnNext = new KmButton { Dock = DockStyle.Right, Width = 120 };
		private readonly KmButton btnStart = new KmButton { Dock = DockStyle.Left, Width = 160 };
		private readonly Label lblStep = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter };

		public ConsultingForm(ConsultingSeq seq)
		{
			Seq = seq;
			Text = ResStr(1);
			Icon = Properties.Resources.ToolConsultingIcon;
			ConfigPanelVisible = false;
			pnlMain.Controls.Add(frame);
			pnlTool.Controls.Add(lblStep);
			pnlTool.Controls.Add(btnStart);
			pnlTool.Controls.Add(btnPrev);
			pnlTool.Controls.Add(btnNext);
			btnPrev.Text = ResStr(2);
			btnNext.Text = ResStr(3);
			btnStart.Text = ResStr(4);
			btnPrev.Click += (_, _) => Skin.ExceptionMsg(() => frame.GoBack());
			btnNext.Click += (_, _) => Skin.ExceptionMsg(() => CurrentPage?.GoForward());
			btnStart.Click += (_, _) => Skin.ExceptionMsg(ShowStartPage);
			// Pages need Seq and NavigationFrame here, before they are shown: PageBase.Draw does
			// nothing while Seq is null, and ToolPage goes back through its frame.
			frame.Navigating += (_, e) =>
			{
				if (e.Page is PageBase page)
				{
					page.Seq = Seq;
					page.NavigationFrame = frame;
				}
			};
			frame.Navigated += (_, _) => Skin.ExceptionMsg(() =>
			{
				CurrentPage?.OnNavigating();
				DrawTool();
			});
			Load += (_, _) => ShowStartPage();
		}

		public ConsultingSeq Seq { get; }

		public override string MenuId => ViewerPlugin.MenuId;

		private PageBase CurrentPage => frame.CurrentPage as PageBase;

		/// <summary>Shows the consultation's page (the start page).</summary>
		private void ShowStartPage()
		{
			// A consultation page already shown is only redrawn, so pressing start twice does not
			// push a second copy onto the back stack.
			if (frame.CurrentPage is ConsultingPage page) page.Draw();
			else frame.Navigate(new ConsultingPage());
		}

		public void DrawPage()
		{
			CurrentPage?.Draw();
			DrawTool();
		}

		private void DrawTool()
		{
			var page = CurrentPage;
			if (page == null) return;
			// Back shows only when the page allows it and the frame has history, so the first page
			// never offers it.
			btnPrev.Visible = page.CanUsePrevButtonInner && frame.CanGoBack;
			btnNext.Visible = page.CanUseNextButtonInner;
			btnStart.Visible = page.StartPageButtonVisible;
			// The step label is filled only on pages that ask for it, from a resource pattern with
			// the consultation's state as its one argument.
			lblStep.Text = page.CanUseStep ? string.Format(ResStr(5), Seq.Info.State) : "";
		}

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ConsultingForm), no);
	}
}
