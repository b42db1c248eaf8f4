using System.Windows.Forms;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>
	/// A page of a <see cref="NavigationFrame"/> (step-by-step settings screens): its content area (pnlMain),
	/// its back / next buttons (shown where the page allows them), and Draw, which redraws the page through DrawInner.
	/// </summary>
	public class KmNavigationPage : UserControl
	{
		protected Panel pnlMain;
		private readonly Panel pnlButtons = new Panel { Dock = DockStyle.Bottom, Height = 44, Name = "pnlButtons", Padding = new Padding(8, 4, 8, 4) };
		private readonly KmButton btnPrev = new KmButton { Dock = DockStyle.Left, Width = 120, Text = "◀", Name = "btnPrev" };
		private readonly KmButton btnNext = new PrimaryButton { Dock = DockStyle.Right, Width = 120, Text = "▶", Name = "btnNext" };

		public KmNavigationPage()
		{
			pnlMain = new Panel { Dock = DockStyle.Fill, Name = "pnlMain" };
			Controls.Add(pnlMain);
			// The back / next buttons of the page (shown as CanUsePrevButton / CanUseNextButton allow).
			pnlButtons.Controls.Add(btnPrev);
			pnlButtons.Controls.Add(btnNext);
			Controls.Add(pnlButtons);
			btnPrev.Click += (_, _) => GoBack();
			btnNext.Click += (_, _) => GoForward();
		}

		/// <summary>Leaves the page for the one before it (when CheckGoBack allows).</summary>
		public void GoBack()
		{
			if (NavigationFrame?.CanGoBack != true || CheckGoBack() == false) return;
			NavigationFrame.GoBack();
		}

		protected override void OnVisibleChanged(System.EventArgs e)
		{
			DrawButtons();
			base.OnVisibleChanged(e);
		}

		private void DrawButtons()
		{
			btnPrev.Visible = CanUsePrevButton && NavigationFrame?.CanGoBack == true;
			btnNext.Visible = CanUseNextButton;
			pnlButtons.Visible = CanUsePrevButton || CanUseNextButton;
		}

		/// <summary>Runs the action on the UI thread (later when called from another thread).</summary>
		protected void BeginInvokeIfRequired(System.Action action) => ControlMixIn.BeginInvokeIfRequired(this, action);

		/// <summary>Applies the viewer's look to the page.</summary>
		public void Init() => Gui.Init(this);

		/// <summary>The frame that shows this page (null while it is shown by none).</summary>
		public NavigationFrame NavigationFrame => NavigationFrame.Of(this);

		/// <summary>Whether the host's back button may leave this page.</summary>
		public virtual bool CanUsePrevButton => false;

		/// <summary>Whether the host's next button may leave this page (then GoForward runs).</summary>
		public virtual bool CanUseNextButton => false;

		/// <summary>Whether the page needs the large area of the host.</summary>
		public virtual bool IsLargeArea => false;

		/// <summary>What the host's next button does on this page.</summary>
		public virtual void GoForward()
		{
		}

		/// <summary>Whether the page may be left with the back button (false keeps it).</summary>
		public virtual bool CheckGoBack() => true;

		/// <summary>Redraws the page (runs DrawInner on the UI thread).</summary>
		public void Draw()
		{
			// A page that is being closed (its grid may still raise events) draws nothing.
			if (IsDisposed || Disposing) return;
			if (InvokeRequired)
			{
				BeginInvoke((MethodInvoker)Draw);
				return;
			}
			DrawButtons();
			DrawInner();
		}

		protected virtual void DrawInner()
		{
		}
	}
}
