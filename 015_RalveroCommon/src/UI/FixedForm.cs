/*
 * Implements a form with its own drawn title bar, caption buttons, icon menu, edge resizing and
 * drag-to-snap moving. Each caption button and its matching menu item are driven by a pair of
 * backing fields (enabled and shown), which the setters write and Draw copies onto the controls.
 * Resizing runs through the form's mouse events, which map the pointer to one of nine zones.
 * Moving starts from a title-label press and is then polled by tmrMoveRefresh until the left
 * button is released, when EndMove may snap the window to a half, a quarter or maximized.
 * IsSnapping and SizeBeforeSnapping are shared by EndMove and MoveForm, so dragging a snapped
 * window brings back its earlier size.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime;
using System.Drawing.Drawing2D;
using System.Drawing.Design;

using Ralvero.Common.Utility;
using Ralvero.Common.Properties;
using Ralvero.Common.Wpf;
using Ralvero.Common.Data;
using Ralvero.Common.Forms;

namespace Ralvero.Common.UI {
	[TypeConverter(typeof(CommentPropertyConverter))]
	public partial class FixedForm : FormEx {
		/// <summary>
		/// When false, PtToWay9 reports Center everywhere, so edge resizing is off and EndMove does
		/// no snapping.
		/// </summary>
		public bool CanResize { get; set; } 


		/// <summary>
		/// Gates only title-label dragging; the separate _CanMove field is what OnPaint checks, and
		/// only ChangeMovable sets it.
		/// </summary>
		public bool CanMove { get; set; }  private bool _CanMove = false;

		/// <summary>
		/// Each caption button has a pair: the Enabled flag sets whether the control and its menu
		/// item respond, the plain flag whether they are shown.
		/// </summary>
		private bool _MinimizeBoxEnabled = false;
		private bool _MinimizeBox = false;
		private bool _MaximizeBoxEnabled = false;
		private bool _MaximizeBox = false;
		private bool _CloseBoxEnabled = false;
		private bool _CloseBox = false;

		/// <summary>
		/// Set while an AppInfoPackage run is in progress; it blocks a second run and disables the
		/// menu item.
		/// </summary>
		private bool AppInfoPackageWorking = false;
		private bool _AppInfoPackageVisible = false;

		private bool _Custom1BoxEnabled = false;
		private bool _Custom1Box = false;
		private Image _Custom1BoxImage = null;

		private bool _Custom2BoxEnabled = false;
		private bool _Custom2Box = false;
		private Image _Custom2BoxImage = null;

		public Color BoarderColor { get; set; } = SystemColors.ActiveCaption;

		/// <summary>
		/// Starting with an empty delegate lets the click handlers raise these events without a
		/// null check.
		/// </summary>
		public event EventHandler Custom1Click = delegate { };
		public event EventHandler Custom2Click = delegate { };

		/// <summary>
		/// Moving is set only by BeginMove; Resizing is set only on a left press inside an edge
		/// band.
		/// </summary>
		bool Moving = false;
		bool Resizing = false;
		/// <summary>
		/// Screen position and bounds captured when a press begins; each move computes new bounds
		/// from these, not from the previous step, so rounding does not pile up.
		/// </summary>
		private Point MouseDownPt;
		/// <summary>
		/// Cursor position at the last MoveForm tick, used to find the moment the cursor enters a
		/// snap area.
		/// </summary>
		private Point MouseDounPrevMousePos;
		private Rectangle MouseDownBounds;
		private Way9 MouseDownWay = Way9.Bottom;

		/// <summary>
		/// True while the bounds come from a snap target; SizeBeforeSnapping keeps the size to
		/// restore when the window is dragged away.
		/// </summary>
		private bool IsSnapping { get; set; }
		private Size SizeBeforeSnapping { get; set; }

		/// <summary>
		/// Created lazily on the first snap-area entry and disposed with the form.
		/// </summary>
		private OverlapCircleEffect Effect { get; set; }

		readonly Image FormMaxImage;
		readonly Image FormImage;

		public FixedForm() {
			InitializeComponent();
			
			toolTip.SetToolTip(btnMinimize, ResStr(1));
			toolTip.SetToolTip(btnClose, ResStr(2));

			menuItemMinimize.Text = ResStr(1);
			menuItemClose.Text = ResStr(2);
			menuItemAppInfoPackage.Text = ResStr(3);

			// The fields already hold these values, so the equality checks in the setters return
			// early and Draw is not called here.
			MinimizeBoxEnabled = false;
			MinimizeBox = false; 
			MaximizeBoxEnabled = false;
			MaximizeBox = false;
			CloseBoxEnabled = false;
			CloseBox = false;

			AppInfoPackageWorking = false;
			_AppInfoPackageVisible = false;

			Custom1BoxEnabled = false;
			Custom1Box = false;
			Custom1BoxImage = null;

			Custom2BoxEnabled = false;
			Custom2Box = false;
			Custom2BoxImage = null;

			// Both default to false, so a new form can neither be resized from its edges nor
			// dragged by its title.
			CanResize = false;
			CanMove = false;

			FormMaxImage = Resources.FormMax;
			FormImage = Resources.Form;

			btnClose.SetSelectable(false);
			btnMinimize.SetSelectable(false);
			btnMaximize.SetSelectable(false);
			btnCustom1.SetSelectable(false);
			btnCustom2.SetSelectable(false);

			// The handler removes itself and disposes the effect window, which is not a designer
			// component.
			Disposed += new EventHandler(FixedForm_Disposed);
		}

		private void FixedForm_Disposed(object sender, EventArgs e) {
			Disposed -= new EventHandler(FixedForm_Disposed);
			Effect?.Dispose();
			Effect = null;
		}

		/// <summary>
		/// Adds a class-style bit to the window class; it takes effect only when the handle is
		/// created.
		/// </summary>
		protected override CreateParams CreateParams {
			get {
				CreateParams ret = base.CreateParams;
				ret.ClassStyle |= 0x200;
				return ret;
			}
		}

		/// <summary>
		/// Keeps the drawn title label in step with the form's Text.
		/// </summary>
		private void FormBase_TextChanged(object sender, EventArgs e) {
			lblTitle.Text = Text;
		}

		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			// The border is drawn only while the custom title bar is in use; after ChangeMovable
			// the system border takes over.
			if(!_CanMove) {
				int v = Padding.Top.ToOver(Padding.Left).ToOver(Padding.Bottom).ToOver(Padding.Right);
				// A pen stroke is centred on the outline at the form's edge, so about half of it
				// falls outside; width 2v-1 leaves v pixels visible, e.g. v=3 gives a 5-pixel pen.
				v = (v - 1) * 2 + 1;
				v = v.ToOver(1);
				using(Pen pen = new Pen(BoarderColor, v)) {
					e.Graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
				}
			}
		}

		private void FixedForm_Load(object sender, EventArgs e) {
			picIcon.BackgroundImage = (Image)Icon.ToBitmap();
			// Makes the icon panel square, matching its width to the title-bar height.
			pnlIcon.Width = pnlIcon.Height;
			Draw();
		}

		/// <summary>
		/// Switches to the system border and hides the custom title bar, shrinking the height by
		/// the bar's height so the client content keeps its size.
		/// </summary>
		public void ChangeMovable() {
			_CanMove = true;
			FormBorderStyle = FormBorderStyle.FixedSingle;
			pnlTitleBar.Visible = false;
			Height -= pnlTitleBar.Height;
		}

		private void btnClose_Click(object sender, EventArgs e) {
			Close();
		}

		private void btnMinimize_Click(object sender, EventArgs e) {
			WindowState = FormWindowState.Minimized;
		}

		private void btnMaximize_Click(object sender, EventArgs e) {
			if (WindowState == FormWindowState.Maximized) {
				WindowState = FormWindowState.Normal;
			} else {
				WindowState = FormWindowState.Maximized;
			}
			Draw();
		}

		/// <summary>
		/// Each setter returns early on an unchanged value and otherwise calls Draw once; the Image
		/// setters compare references.
		/// </summary>
		public bool MinimizeBoxEnabled {
			get { return _MinimizeBoxEnabled; }
			set { if(_MinimizeBoxEnabled == value) { return; } _MinimizeBoxEnabled = value; Draw(); }
		}

		public bool MaximizeBoxEnabled {
			get { return _MaximizeBoxEnabled; }
			set { if(_MaximizeBoxEnabled == value) { return; } _MaximizeBoxEnabled = value; Draw(); }
		}

		public bool MaximizeBox {
			get { return _MaximizeBox; }
			set { if(_MaximizeBox == value) { return; } _MaximizeBox = value; Draw(); }
		}

		public bool MinimizeBox {
			get { return _MinimizeBox; }
			set { if(_MinimizeBox == value) { return; } _MinimizeBox = value; Draw(); }
		}

		public bool CloseBoxEnabled {
			get { return _CloseBoxEnabled; }
			set { if(_CloseBoxEnabled == value) { return; } _CloseBoxEnabled = value; Draw(); }
		}

		public bool CloseBox {
			get { return _CloseBox; }
			set { if(_CloseBox == value) { return; } _CloseBox = value; Draw(); }
		}

		public bool Custom1BoxEnabled {
			get { return _Custom1BoxEnabled; }
			set { if (_Custom1BoxEnabled == value) { return; } _Custom1BoxEnabled = value; Draw(); }

		}

		public bool Custom1Box {
			get { return _Custom1Box; }
			set { if(_Custom1Box == value) { return; } _Custom1Box = value; Draw(); }
		}

		public Image Custom1BoxImage {
			get { return _Custom1BoxImage; }
			set { if (_Custom1BoxImage == value) { return; } _Custom1BoxImage = value; Draw(); }
		}

		public bool Custom2BoxEnabled {
			get { return _Custom2BoxEnabled; }
			set { if (_Custom2BoxEnabled == value) { return; } _Custom2BoxEnabled = value; Draw(); }

		}

		public bool Custom2Box {
			get { return _Custom2Box; }
			set { if(_Custom2Box == value) { return; } _Custom2Box = value; Draw(); }
		}

		public Image Custom2BoxImage {
			get { return _Custom2BoxImage; }
			set { if (_Custom2BoxImage == value) { return; } _Custom2BoxImage = value; Draw(); }
		}

		public bool AppInfoPackageVisible {
			get { return _AppInfoPackageVisible; }
			set { if (_AppInfoPackageVisible == value) { return; } _AppInfoPackageVisible	= value; Draw(); }
		}

		private static String ResStr(Int32 no) {
			return Ralvero.Common.Utility.ResString.GetStr(typeof(FixedForm).Name, no);
		}

		/// <summary>
		/// Draw is the one place that copies the backing fields, the window state and the active
		/// state onto the buttons, menu items, colours and tooltips, so every setter, resize and
		/// activation change calls it.
		/// </summary>
		private void Draw() {
			this.InvokeIfRequired(() => {
				Skin.ExceptionIgnore(() => {
					// Returns at once if the form is already closed, so late callbacks do not
					// touch its controls.
					if(IsClosed) { return; }

					Boolean active = this.IsActive();

					pnlTitleBar.FillColor = active ? SystemColors.ActiveCaption : SystemColors.InactiveCaption;
					pnlTitleBar.FillColor2 = active ? SystemColors.GradientActiveCaption : SystemColors.GradientInactiveCaption;
					lblTitle.ForeColor = active ? SystemColors.ActiveCaptionText : SystemColors.InactiveCaptionText;

					btnClose.Enabled = _CloseBoxEnabled;
					btnClose.Visible = _CloseBox;

					btnMinimize.Enabled = _MinimizeBoxEnabled;
					btnMinimize.Visible = _MinimizeBox;

					btnMaximize.Enabled = _MaximizeBoxEnabled;
					btnMaximize.Visible = _MaximizeBox;
					// The maximize button shows one image while maximized and the other otherwise,
					// and ResStr(4) or ResStr(5) gives the matching tooltip and menu text.
					btnMaximize.Image = WindowState == FormWindowState.Maximized ? FormImage : FormMaxImage;

					btnCustom1.Enabled = _Custom1BoxEnabled;
					btnCustom1.Visible = _Custom1Box;
					btnCustom1.Image = _Custom1BoxImage;

					btnCustom2.Enabled = _Custom2BoxEnabled;
					btnCustom2.Visible = _Custom2Box;
					btnCustom2.Image = _Custom2BoxImage;

					menuItemClose.Enabled = _CloseBoxEnabled;
					menuItemClose.Visible = _CloseBox;

					menuItemMinimize.Enabled = _MinimizeBoxEnabled;
					menuItemMinimize.Visible = _MinimizeBox;

					menuItemMaximize.Enabled = _MaximizeBoxEnabled;
					menuItemMaximize.Visible = _MaximizeBox;

					// The item is shown by its visible flag but disabled while a run started from
					// it is still in progress.
					menuItemAppInfoPackage.Enabled = AppInfoPackageWorking.Not();
					menuItemAppInfoPackage.Visible = _AppInfoPackageVisible;

					String maximiseToolTip = WindowState == FormWindowState.Maximized ? ResStr(4) : ResStr(5);
					toolTip.SetToolTip(btnMaximize, maximiseToolTip);
					menuItemMaximize.Text = maximiseToolTip;
				});
			});
		}

		private void picIcon_Click(object sender, EventArgs e) {
			menuRoot.ShowLower(picIcon, false);
		}

		/// <summary>
		/// The flag is set before the call and the trailing Draw disables the item; the completion
		/// callback clears the flag and redraws to enable it again.
		/// </summary>
		private void menuItemAppInfoPackage_Click(object sender, EventArgs e) {
			if (AppInfoPackageWorking) {
				return;
			}
			AppInfoPackageWorking = true;
			AppInfoPackage.AsyncExec(() => {
				AppInfoPackageWorking = false;
				Draw();
			});
			Draw();
		}

		private void btnCustom1_Click(object sender, EventArgs e) {
			Custom1Click(this, EventArgs.Empty);
		}

		private void btnCustom2_Click(object sender, EventArgs e) {
			Custom2Click(this, EventArgs.Empty);
		}

		/// <summary>
		/// Only left presses count; Resizing becomes true only when the press lands in an edge
		/// band, which also requires CanResize and a normal window state.
		/// </summary>
		private void FixedForm_MouseDown(object sender, MouseEventArgs e) {
			if (e.Button == MouseButtons.Left) {
				MouseDownPt = PointToScreen(e.Location);
				MouseDownBounds = Bounds;
				MouseDownWay = PtToWay9(e.Location);
				Resizing = MouseDownWay != Way9.Center;
			}
		}

		/// <summary>
		/// Uses 6-pixel bands on each side, e.g. for a width of 300, x=296 is Right because 296
		/// &gt;= 294. The right and bottom checks come after the left and top ones, so they win on
		/// a very small form.
		/// </summary>
		private Way9 PtToWay9(Point pt) {
			if(CanResize.Not()) { return Way9.Center; }
			if(WindowState != FormWindowState.Normal) { return Way9.Center; }
			Way3H way3h = Way3H.Center;
			if(pt.X <= 6) { way3h = Way3H.Left; }
			if(pt.X >= Bounds.Width - 6) { way3h = Way3H.Right; }
			Way3V way3v = Way3V.Center;
			if(pt.Y <= 6) { way3v = Way3V.Top; }
			if(pt.Y >= Bounds.Height - 6) { way3v = Way3V.Bottom; }
			return Way9MixIn.Merge(way3v, way3h);
		}

		private void FixedForm_MouseUp(object sender, MouseEventArgs e) {
			Resizing = false;
		}

		private void FixedForm_MouseMove(object sender, MouseEventArgs e) {
			// Resizing ends as soon as the left button is no longer held, even if MouseUp was
			// never received.
			if ((MouseButtons).AllBitOn(MouseButtons.Left).Not()) {
				Resizing = false;
			}
			if (Resizing) {
				// dx and dy are press position minus current position: dragging the left edge 10
				// pixels to the left gives dx=10, moving X by -10 and adding 10 to the width.
				int dx = MouseDownPt.X - PointToScreen(e.Location).X;
				int dy = MouseDownPt.Y - PointToScreen(e.Location).Y;
				Rectangle newBounds = MouseDownBounds;
				if (MouseDownWay.IsLeft()) { 
					newBounds.Location = new Point(newBounds.X - dx, newBounds.Y);
					newBounds.Size = new Size(newBounds.Width + dx, newBounds.Height);
				}
				if (MouseDownWay.IsRight()) {
					newBounds.Size = new Size(newBounds.Width - dx, newBounds.Height);
				}
				if (MouseDownWay.IsTop()) {
					newBounds.Location = new Point(newBounds.X, newBounds.Y - dy);
					newBounds.Size = new Size(newBounds.Width, newBounds.Height + dy);
				}
				if (MouseDownWay.IsBottom()) {
					newBounds.Size = new Size(newBounds.Width, newBounds.Height - dy);
				}
				// Setting Bounds while resizing counts as leaving any snapped state.
				Bounds = newBounds;
				Refresh();
				IsSnapping = false;
			}
			// Shows the resize cursor of the grabbed zone while dragging, otherwise that of the
			// zone under the pointer.
			if (Resizing) {
				Cursor = Way9ToCursor(MouseDownWay);
			} else {
				Cursor = Way9ToCursor(PtToWay9(e.Location));
			}
		}

		/// <summary>
		/// Center and any other zone fall back to the default cursor.
		/// </summary>
		private Cursor Way9ToCursor(Way9 way) {
			if (way == Way9.Top || way == Way9.Bottom) { return Cursors.SizeNS; }
			if (way == Way9.Left || way == Way9.Right) { return Cursors.SizeWE; }
			if (way == Way9.TopLeft || way == Way9.BottomRight) { return Cursors.SizeNWSE; }
			if (way == Way9.TopRight || way == Way9.BottomLeft) { return Cursors.SizeNESW; }
			return Cursors.Default;
		}

		private void FixedForm_MouseLeave(object sender, EventArgs e) {
			Cursor = Cursors.Default;
		}

		private void lblTitle_MouseDown(object sender, MouseEventArgs e) {
			if (e.Button == MouseButtons.Left && CanMove) {
				BeginMove(lblTitle.PointToScreen(e.Location));
			}
		}

		/// <summary>
		/// The timer polls the global button state, so a drag keeps going even when the pointer
		/// leaves the form; releasing the left button ends it via EndMove.
		/// </summary>
		private void tmrMoveRefresh_Tick(object sender, EventArgs e) {
			if ((MouseButtons).AllBitOn(MouseButtons.Left).Not()) {
				EndMove();
			} else {
				MoveForm();
			}
		}

		/// <summary>
		/// Moves the window so the cursor sits at the centre of its top edge, title height
		/// included, then starts a drag from the current cursor position.
		/// </summary>
		public void BeginMove() {
			Point pt = Cursor.Position;
			Location = new Point(pt.X - Width / 2, pt.Y - lblTitle.Height / 2);
			BeginMove(pt);
		}

		/// <summary>
		/// Resets the previous position to the start point, so the first MoveForm tick never sees a
		/// snap-area entry.
		/// </summary>
		private void BeginMove(Point pt) {
			MouseDownPt = pt;
			MouseDounPrevMousePos = pt;
			MouseDownBounds = Bounds;
			MouseDownWay = Way9.Center;
			Moving = true;
			tmrMoveRefresh.Enabled = true;
		}

		/// <summary>
		/// Later checks overwrite target, so the 2-by-2 corners beat the edge strips. On a
		/// 1920x1080 screen whose working area is 1920x1040, (0,500) gives the left half
		/// (0,0,960,1040), while (0,0) hits the top, left and corner checks and ends as the quarter
		/// (0,0,960,520).
		/// </summary>
		private void EndMove() {
			if (Moving && CanResize && WindowState == FormWindowState.Normal) {
				Point pt = Cursor.Position;
				Rectangle target = Rectangle.Empty;
				Screen screen = Screen.FromPoint(pt);
				if (new Rectangle(screen.Bounds.Left, screen.Bounds.Top, screen.Bounds.Width, 2).Contains(pt)) {
					target = screen.WorkingArea;
				}
				if (new Rectangle(screen.Bounds.Left, screen.Bounds.Top, 2, screen.Bounds.Height).Contains(pt)) {
					target = new Rectangle(screen.WorkingArea.Left, screen.WorkingArea.Top, screen.WorkingArea.Width / 2, screen.WorkingArea.Height);
				}
				if (new Rectangle(screen.Bounds.Right - 1, screen.Bounds.Top, 2, screen.Bounds.Height).Contains(pt)) {
					target = new Rectangle(screen.WorkingArea.GetCenter().X, screen.WorkingArea.Top, screen.WorkingArea.Width / 2, screen.WorkingArea.Height);
				}
				if (new Rectangle(screen.Bounds.Left, screen.Bounds.Top, 2, 2).Contains(pt)) {
					target = new Rectangle(screen.WorkingArea.Left, screen.WorkingArea.Top, screen.WorkingArea.Width / 2, screen.WorkingArea.Height / 2);
				}
				if (new Rectangle(screen.Bounds.Right - 1, screen.Bounds.Top, 2, 2).Contains(pt)) {
					target = new Rectangle(screen.WorkingArea.GetCenter().X, screen.WorkingArea.Top, screen.WorkingArea.Width / 2, screen.WorkingArea.Height / 2);
				}
				if (new Rectangle(screen.Bounds.Left, screen.Bounds.Bottom - 1, 2, 2).Contains(pt)) {
					target = new Rectangle(screen.WorkingArea.Left, screen.WorkingArea.GetCenter().Y, screen.WorkingArea.Width / 2, screen.WorkingArea.Height / 2);
				}
				if (new Rectangle(screen.Bounds.Right - 1, screen.Bounds.Bottom - 1, 2, 2).Contains(pt)) {
					target = new Rectangle(screen.WorkingArea.GetCenter().X, screen.WorkingArea.GetCenter().Y, screen.WorkingArea.Width / 2, screen.WorkingArea.Height / 2);
				}
				// A target equal to the working area maximizes only if MaximizeBoxEnabled;
				// otherwise it falls to the snap branch and the bounds fill the working area.
				if (MaximizeBoxEnabled && target == screen.WorkingArea) {
					Top = screen.WorkingArea.Top;
					WindowState = FormWindowState.Maximized;
					Invalidate();
				} else if (target != Rectangle.Empty) {
					// SizeBeforeSnapping is kept only on the first snap, so moving from one snap
					// target to another still restores the size from before any snap.
					if (IsSnapping.Not()) {
						SizeBeforeSnapping = Size;
					}
					Bounds = target;
					Invalidate();
					IsSnapping = true;
				}
			}
			Moving = false;
			tmrMoveRefresh.Enabled = false;
		}

		/// <summary>
		/// Called on each timer tick while the left button is held.
		/// </summary>
		private void MoveForm() {
			Point pt = Cursor.Position;
			if (Moving && WindowState == FormWindowState.Maximized) {
				// A maximized window restores only once the cursor leaves the 3-by-3 box around
				// the press point, so a plain click on the title does not un-maximize.
				if (new Rectangle(MouseDownPt.X - 1, MouseDownPt.Y - 1, 3, 3).Contains(pt).Not()) {
					WindowState = FormWindowState.Normal;
					Location = new Point(pt.X - Width / 2, pt.Y - lblTitle.Height / 2);
					MouseDownBounds = Bounds;
					Invalidate();
					IsSnapping = false;
				}
			}
			if (Moving && WindowState == FormWindowState.Normal) {
				// The effect plays only on the tick where the cursor enters a snap area, not on
				// every tick while it stays there.
				if(IsSnapArea(pt) && IsSnapArea(MouseDounPrevMousePos).Not()) {
					ShowEffect(pt);
				}

				// Dragging a snapped window first restores its earlier size and centres it under
				// the cursor, then takes that as the new base bounds.
				if(IsSnapping) {
					Size = SizeBeforeSnapping;
					Location = new Point(pt.X - Width / 2, pt.Y - lblTitle.Height / 2);
					MouseDownBounds = Bounds;
				}

				int dx = MouseDownPt.X - pt.X;
				int dy = MouseDownPt.Y - pt.Y;
				Rectangle newBounds = MouseDownBounds;
				newBounds.Location = new Point(newBounds.X - dx, newBounds.Y - dy);
				if (Bounds.Size != newBounds.Size) {
					Invalidate();
				}
				Bounds = newBounds;
				IsSnapping = false;
				MouseDounPrevMousePos = pt;
			}
		}

		/// <summary>
		/// Matches the top, left and right strips that EndMove snaps to; the bottom corners it also
		/// handles are not included here.
		/// </summary>
		private Boolean IsSnapArea(Point pt) {
			Screen screen = Screen.FromPoint(pt);
			if(new Rectangle(screen.Bounds.Left, screen.Bounds.Top, screen.Bounds.Width, 2).Contains(pt)) {
				return true;
			}
			if(new Rectangle(screen.Bounds.Left, screen.Bounds.Top, 2, screen.Bounds.Height).Contains(pt)) {
				return true;
			}
			if(new Rectangle(screen.Bounds.Right - 1, screen.Bounds.Top, 2, screen.Bounds.Height).Contains(pt)) {
				return true;
			}
			return false;
		}

		/// <summary>
		/// Reuses one effect window, moving it to the cursor each time it is shown.
		/// </summary>
		private void ShowEffect(Point pt) {
			if(Effect == null) {
				Effect = new OverlapCircleEffect();
			}
			Effect.SetCenter(pt.X, pt.Y, 35);
			Effect.Show();
		}

		private void FixedForm_Resize(object sender, EventArgs e) {
			Draw();
		}

		private void FixedForm_Activated(object sender, EventArgs e) {
			Draw();
		}

		private void FixedForm_Deactivate(object sender, EventArgs e) {
			Draw();
		}

		/// <summary>
		/// The tooltip text is held only in the toolTip component; there is no backing field.
		/// </summary>
		public string Custom1BoxToolTip {
			get {
				return toolTip.GetToolTip(btnCustom1);
			}
			set {
				toolTip.SetToolTip(btnCustom1, value);
			}
		}

		public string Custom2BoxToolTip {
			get {
				return toolTip.GetToolTip(btnCustom2);
			}
			set {
				toolTip.SetToolTip(btnCustom2, value);
			}
		}

		/// <summary>
		/// A double-click on the title toggles maximize only when the maximize button is both shown
		/// and enabled.
		/// </summary>
		private void lblTitle_MouseDoubleClick(object sender, MouseEventArgs e) {
			if(_MaximizeBoxEnabled && _MaximizeBox) {
				btnMaximize_Click(sender, e);
			}
		}
	}
}
