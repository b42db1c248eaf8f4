using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>
	/// The tab bar of the viewer's main window: one tab per open app window (MDI child), a click
	/// brings the window forward; pinned tabs are kept for the next start. The right end of the bar
	/// (CustomContainer) holds the main window's status area.
	/// </summary>
	public class MdiTab : Control
	{
		private readonly FlowLayoutPanel tabs = new FlowLayoutPanel();
		private readonly HashSet<Form> pinned = new HashSet<Form>();
		private readonly List<Form> order = new List<Form>();
		private Form parentForm;

		public MdiTab()
		{
			Height = 36;
			// A flow panel: the owner's controls line up from the left of the area whatever their designed location.
			CustomContainer = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = false };
			tabs.Dock = DockStyle.Fill;
			tabs.WrapContents = false;
			tabs.AutoScroll = false;
			tabs.SizeChanged += (_, _) => RefreshTabs();
			Controls.Add(tabs);
			Controls.Add(CustomContainer);
		}

		/// <summary>Area at the right end of the bar for the owner's own controls.</summary>
		public Panel CustomContainer { get; }

		public bool CanPinned { get; set; } = true;
		public bool ExternalWindowEnabled { get; set; }
		public int MaxTabWidth { get; set; } = 240;
		public Color MovingGuideColor { get; set; } = Color.Orange;
		public bool UseButtonBackColor { get; set; }
		public bool UseIcon { get; set; } = true;

		/// <summary>Open app windows, in tab order.</summary>
		public List<Form> MdiChildren
		{
			get
			{
				Sync();
				return order.ToList();
			}
		}

		/// <summary>The window in front (a list, since an external window may be active beside it).</summary>
		public List<Form> ActiveMdiChildren
		{
			get
			{
				var active = parentForm?.ActiveMdiChild;
				return active == null ? new List<Form>() : new List<Form> { active };
			}
		}

		public List<Form> PinnedMdiChildren => MdiChildren.Where(pinned.Contains).ToList();

		public void SetPinned(Form form, bool value)
		{
			if (value && CanPinned) pinned.Add(form); else pinned.Remove(form);
			RefreshTabs();
		}

		public TForm GetMdiChild<TForm>() where TForm : Form => MdiChildren.OfType<TForm>().FirstOrDefault();

		public List<TForm> GetMdiChildren<TForm>() where TForm : Form => MdiChildren.OfType<TForm>().ToList();

		/// <summary>Brings the first open window of the type forward; false when none is open.</summary>
		public bool ActivateMdiChild<TForm>() where TForm : Form
		{
			var form = GetMdiChild<TForm>();
			if (form == null) return false;
			Activate(form);
			return true;
		}

		protected override void OnParentChanged(EventArgs e)
		{
			base.OnParentChanged(e);
			var form = FindForm();
			if (form == parentForm) return;
			if (parentForm != null) parentForm.MdiChildActivate -= ParentForm_MdiChildActivate;
			parentForm = form;
			if (parentForm != null) parentForm.MdiChildActivate += ParentForm_MdiChildActivate;
		}

		private void ParentForm_MdiChildActivate(object sender, EventArgs e) => RefreshTabs();

		private void Sync()
		{
			if (parentForm == null) return;
			var children = parentForm.MdiChildren.Where(x => !x.IsDisposed).ToList();
			order.RemoveAll(x => !children.Contains(x));
			foreach (var child in children.Where(x => !order.Contains(x)))
			{
				order.Add(child);
				child.FormClosed += (_, _) =>
				{
					order.Remove(child);
					pinned.Remove(child);
					if (!IsDisposed) BeginInvoke((Action)RefreshTabs);
				};
				child.TextChanged += (_, _) => RefreshTabs();
			}
		}

		private void Activate(Form form)
		{
			form.Activate();
			// Mono restores a minimised window to no size (one maximized before it was made: the Apps window) or to its icon's
			// (one minimised from its normal size): it comes back filling the area, as a double-click on its title bar brings it.
			if (form.WindowState == FormWindowState.Minimized) form.WindowState = FormWindowState.Maximized;
			form.BringToFront();
			RefreshTabs();
		}

		private void RefreshTabs()
		{
			if (IsDisposed) return;
			Sync();
			tabs.SuspendLayout();
			// The bar keeps one button per open window and uses them again; one left over is disposed, as a button only taken out of the bar keeps its window.
			while (tabs.Controls.Count > order.Count)
			{
				var left = tabs.Controls[order.Count];
				tabs.Controls.Remove(left);
				left.Dispose();
			}
			while (tabs.Controls.Count < order.Count)
			{
				var btn = new Button { AutoEllipsis = true, FlatStyle = FlatStyle.Flat, Margin = new Padding(1, 3, 1, 0) };
				btn.Click += (_, _) => Activate((Form)btn.Tag);
				tabs.Controls.Add(btn);
			}
			var active = parentForm?.ActiveMdiChild;
			for (var i = 0; i < order.Count; i++)
			{
				var f = order[i];
				var btn = tabs.Controls[i];
				var text = (pinned.Contains(f) ? "* " : "") + f.Text;
				btn.Tag = f;
				btn.Text = text;
				// The tabs share the bar's width, each at most MaxTabWidth, so that every tab shows.
				btn.Width = Math.Min(Math.Min(MaxTabWidth, tabs.ClientSize.Width / order.Count - 2), TextRenderer.MeasureText(text, Font).Width + 24);
				btn.Height = Height - 6;
				btn.BackColor = f == active ? Gui.AccentColor : Gui.BackColor;
				btn.ForeColor = f == active ? Color.White : Gui.TextColor;
			}
			tabs.ResumeLayout();
		}
	}
}
