using System;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>
	/// Base of the viewer's dialogs: a main panel that fills the dialog and a button row (pnlMenu)
	/// along its bottom, where each dialog puts its own buttons.
	/// </summary>
	public class KmDialogBase : FormEx
	{
		protected PanelEx pnlMain;
		protected LinerPanel pnlMenu;
		protected PanelEx pnlTool;

		public KmDialogBase()
		{
			pnlMain = new PanelEx { Dock = DockStyle.Fill, Name = "pnlMain", BackColor = Gui.BackColor };
			pnlTool = new PanelEx { Dock = DockStyle.Top, Name = "pnlTool", Height = 0 };
			pnlMenu = new LinerPanel { Dock = DockStyle.Bottom, Name = "pnlMenu", Height = 40 };
			Controls.Add(pnlMain);
			Controls.Add(pnlTool);
			Controls.Add(pnlMenu);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			BackColor = Gui.BackColor;
		}

		/// <summary>
		/// An AutoSize dialog keeps its MinimumSize: Mono sizes it to its docked content alone (a few pixels wide).
		/// </summary>
		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
			=> base.SetBoundsCore(x, y, Math.Max(width, MinimumSize.Width), Math.Max(height, MinimumSize.Height), specified);

		/// <summary>The main area (for windows built in code).</summary>
		public Panel MainPanel => pnlMain;

		public MdiChildFormExInfo ExInfo { get; } = new MdiChildFormExInfo();

		public bool ToolPanelVisible
		{
			get => pnlTool.Visible;
			set => pnlTool.Visible = value;
		}

		/// <summary>Sizes the dialog to the ratio of the screen's working area and centres it there.</summary>
		public void MoveAndResizeByScreenRatio(double ratio)
		{
			var area = Screen.FromControl(this).WorkingArea;
			StartPosition = FormStartPosition.Manual;
			Size = new Size((int)(area.Width * ratio), (int)(area.Height * ratio));
			Location = new Point(area.Left + (area.Width - Width) / 2, area.Top + (area.Height - Height) / 2);
		}

		/// <summary>Adds an OK and a Cancel button (OK always allowed).</summary>
		public void AddButtons() => AddOkCancelButtons(() => true);

		/// <summary>
		/// Adds an OK and a Cancel button to the button row; OK closes with DialogResult.OK when
		/// <paramref name="canOk"/> allows it.
		/// </summary>
		protected void AddOkCancelButtons(Func<bool> canOk)
		{
			var btnCancel = new KmButton { Text = "Cancel", Dock = DockStyle.Right, Width = 100 };
			var btnOk = new KmButton { Text = "OK", Dock = DockStyle.Right, Width = 100 };
			btnOk.Click += (_, _) =>
			{
				if (!canOk()) return;
				DialogResult = DialogResult.OK;
				Close();
			};
			btnCancel.Click += (_, _) =>
			{
				DialogResult = DialogResult.Cancel;
				Close();
			};
			pnlMenu.Controls.Add(btnOk);
			pnlMenu.Controls.Add(btnCancel);
			AcceptButton = btnOk;
			CancelButton = btnCancel;
		}
	}
}
