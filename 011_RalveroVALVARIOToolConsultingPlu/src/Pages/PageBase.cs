using System;
using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.ToolConsultings;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	/// <summary>
	/// A page of the consultation window (shown in its navigation frame, or alone in a <see cref="SinglePageForm"/>).
	/// The window gives it the workflow and the frame, and asks it what to offer (steps, back and next buttons).
	/// </summary>
	internal class PageBase : UserControl
	{
		protected PanelEx pnlMain;

		public PageBase()
		{
			pnlMain = new PanelEx { Dock = DockStyle.Fill, AutoScroll = true, Name = "pnlMain" };
			Controls.Add(pnlMain);
		}

		public ConsultingSeq Seq { get; internal set; }

		/// <summary>The frame the page is shown in (null when shown alone).</summary>
		public NavigationFrame NavigationFrame { get; internal set; }

		/// <summary>The consultation shown.</summary>
		protected ToolConsultingInfo Info => Seq.Info;

		#region What the window offers
		public virtual bool CanUseStep => false;
		public virtual bool CanUseSubStep => false;
		public virtual int SubStepNo => 1;
		public virtual bool CanUseNextButtonInner => true;
		public virtual bool CanUsePrevButtonInner => true;
		public virtual bool IsLargeArea => false;
		public virtual bool StartPageButtonVisible => false;
		public virtual bool ChatVisible => false;
		#endregion

		/// <summary>The page became the shown one.</summary>
		public void OnNavigating()
		{
			OnNavigatingInner();
			Draw();
		}

		protected virtual void OnNavigatingInner()
		{
		}

		/// <summary>Shows the consultation.</summary>
		public void Draw()
		{
			if (Seq != null) DrawInner();
		}

		protected virtual void DrawInner()
		{
		}

		/// <summary>The window's "next" (or "OK"): takes what the page holds; false keeps the page.</summary>
		public virtual bool GoForward() => true;
	}
}
