/*
 * Shows trace messages from an ITraceEventSender in a grid capped at _MaxCount rows. The sender's
 * Notify only queues text in LogQ. On each 500 ms timer tick, AddDataByQ drains the queue, gives
 * each message the color of the first Style whose pattern it contains, and passes it through
 * AddData's filter into Items. Draw then rewrites every grid row from Items, but only when
 * RefreshReq was set. The filter box, the clear and copy buttons, and the detail dialog all work
 * on Items.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.Properties;

namespace Ralvero.Common.UI
{
	/// <summary>
	/// デバック用コントロール
	/// </summary>
	[TypeConverter(typeof(CommentPropertyConverter))]
	public class TraceView : UserControl
	{
		/// <summary>
		/// One queued message. AllMsg is the text after ReplaceCRLF with "\n". FirstMsg is the part
		/// before the first '\n', so "a\r\nb" would show as "a" in the grid.
		/// </summary>
		private class TraceItem
		{
			public DateTime Date { get; }
			public string Time { get; }
			public string FirstMsg { get; }
			public string AllMsg { get; }
			public Color Color { get; }

			public TraceItem(DateTime date, string time, string msg, Color color)
			{
				Date = date;
				Time = time;
				// A null message becomes "", so Split yields one empty element and FirstMsg is "".
				if (msg == null) msg = "";
				AllMsg = msg.ReplaceCRLF("\n");
				FirstMsg = AllMsg.Split('\n')[0];
				Color = color;
			}
		}

		/// <summary>
		/// Pattern is matched with plain string Contains, not as a regex.
		/// </summary>
		private class Style
		{
			public string Pattern { get; }
			public Color Color { get; }

			public Style(string pattern, Color color)
			{
				Pattern = pattern;
				Color = color;
			}
		}

		private static Image DarkClearImage { get; }
		private static Image DarkCopyImage { get; }
		private static Image DarkTrackingImage { get; }

		/// <summary>
		/// Inverted icons are built once per type; Draw uses them when BackColor is not light.
		/// </summary>
		static TraceView()
		{
			DarkClearImage = Resources.Clear16.Invert();
			DarkCopyImage = Resources.copy.Invert();
			DarkTrackingImage = Resources.Tracking16.Invert();
		}

		private readonly ITraceEventSender _Sender;
		private bool RefreshReq { get; set; }
		private string Filter { get; set; } = "";

		/// <summary>
		/// Caps Items, sets the fixed grid row count, and limits how many queued messages one tick
		/// takes.
		/// </summary>
		private const int _MaxCount = 200;
		private readonly FastList<TraceItem> Items = new FastList<TraceItem>();
		private readonly List<Style> Styles = new List<Style>();
		private LogQueue LogQ { get; } = new LogQueue();

		public TraceView() : this(new TraceEventSender()) { }
		internal TraceView(ITraceEventSender sender)
		{
			this.InitializeComponent();

			this.grid.ColumnHeadersHeight = 24;
			// The grid always has _MaxCount rows; Draw fills or blanks them instead of adding
			// rows.
			this.grid.RowCount = _MaxCount;
			this.Disposed += this.TraceView_Disposed;

			this._Sender = sender;
			this._Sender.Start();
			this._Sender.Notify += this._Sender_Notify;
			this.colDate.HeaderText = ResStr(1);
			this.colDiffTime.HeaderText = "相対時間";
			this.colMsg.HeaderText = ResStr(2);
			this.grid.Font = new Font(ResString.FixFontName, 10);

			// AddDataByQ stops at the first match, so earlier styles win: a line holding both "ERR
			// " and "StackTrace " turns red.
			this.AddStyle("ERR ", Color.Red);
			this.AddStyle("ErrMsgBox ", Color.Red);
			this.AddStyle("[ErrMsgBox]", Color.Red);
			this.AddStyle("StackTrace ", Color.Gray);

			this.btnClear.SetSelectable(false);
			this.btnCopy.SetSelectable(false);
			this.chkTracking.SetSelectable(false);
			this.txtFilter.Text = Filter;

			this.Draw();
		}

		private void TraceView_Disposed(object sender, EventArgs e)
		{
			this.StopTrace();
		}

		public void StopTrace()
		{
			this._Sender.Notify -= this._Sender_Notify;
			this._Sender.Stop();
		}

		/// <summary>
		/// Only queues the text; the grid is touched later, on the timer tick.
		/// </summary>
		private void _Sender_Notify(string text)
		{
			this.LogQ.Enqueue(text);
		}
		
		/// <summary>
		/// Re-posts itself to the UI thread when needed. It drops items whose first line starts
		/// with "- " or that fail the filter, and sets RefreshReq instead of drawing.
		/// </summary>
		private void AddData(TraceItem item)
		{
			if (this.InvokeRequired) {
				this.BeginInvoke(new Action<TraceItem>(this.AddData), item);
				return;
			}
			if (item.FirstMsg.StartsWith("- ")) return;
			if (this.IsMatch(item).Not()) return;

			this.Items.Add(item);
			// Calls Items.Remove() once the count passes _MaxCount.
			if (this.Items.Count > _MaxCount) this.Items.Remove();
			this.RefreshReq = true;
		}

		/// <summary>
		/// A blank filter accepts everything. Otherwise the whole message is tested as a
		/// case-insensitive regex inside Skin.ExceptionIgnore.
		/// </summary>
		private bool IsMatch(TraceItem item)
		{
			if (this.Filter.IsNullOrWhiteSpace()) return true;
			return Skin.ExceptionIgnore(() => item.AllMsg.IsMatch(this.Filter, RegexOptions.IgnoreCase));
		}

		private void btnClear_Click(object sender, EventArgs e)
		{
			this.Items.Clear();
			this.Draw();
		}

		/// <summary>
		/// Rebuilds all rows. DiffTime is each row's Date minus the Date of the selected row: with
		/// row 10:00:00.000 selected, a row at 10:00:01.250 shows 1.25 s as formatted by
		/// ToHHMMSSFFF. With no selection the column is blank. canChangeSelect is false when called
		/// from SelectionChanged, because setting CurrentCell there would change the selection
		/// again.
		/// </summary>
		private void Draw(bool canChangeSelect = true)
		{
			try {
				DateTime defaultDate = default(DateTime);

				if (this.grid.SelectedCells.Count >= 1) {
					int rowIndex = this.grid.SelectedCells[0].RowIndex;
					if (this.Items.Count >= rowIndex + 1) defaultDate = this.Items[rowIndex].Date;
				}

				for (int i = 0; i < _MaxCount; i++) {
					if (this.Items.Count >= i + 1) {
						TraceItem td = this.Items[i];
						this.SetText(this.grid[this.colDate, i], td.Time);
						string diffTime = "";
						if (!defaultDate.IsDefault()) diffTime = (td.Date - defaultDate).ToHHMMSSFFF(false);
						this.SetText(this.grid[this.colDiffTime, i], diffTime);

						// Multi-line messages get " ..." and keep their full text in the cell Tag
						// for the detail dialog; single-line ones store "".
						string msg1 = td.FirstMsg, msg2 = "";
						if (td.FirstMsg != td.AllMsg) {
							msg1 += " ...";
							msg2 = td.AllMsg;
						}
						this.SetText(this.grid[this.colMsg, i], msg1);
						this.grid[this.colMsg, i].Tag = msg2;
						this.SetColor(this.grid.Rows[i], td.Color);
					}
					else {
						// Rows past the end of Items are cleared to empty text and the default
						// color.
						this.SetText(this.grid[this.colDate, i], "");
						this.SetText(this.grid[this.colDiffTime, i], "");
						this.SetText(this.grid[this.colMsg, i], "");
						this.grid[this.colMsg, i].Tag = "";
						this.SetColor(this.grid.Rows[i], Color.Empty);
					}
				}

				// Tracking moves the current cell to the last item's row, or to row 0 when Items
				// is empty.
				if (this.chkTracking.Checked && canChangeSelect) {
					int colIndex = 0;
					int rowIndex = this.Items.Count >= 1 ? this.Items.Count - 1 : 0;
					if (this.grid.ContainsCell(colIndex, rowIndex)) this.grid.CurrentCell = this.grid[colIndex, rowIndex];
				}

				if (this.grid.BackgroundColor != this.grid.DefaultCellStyle.BackColor) this.grid.BackgroundColor = this.grid.DefaultCellStyle.BackColor;

				// Selection and grid lines use the back color blended 20% toward its contrasting
				// color, so they follow light and dark themes.
				Color blendColor = this.grid.DefaultCellStyle.BackColor.Blend(this.grid.DefaultCellStyle.BackColor.BackToFore(), 0.2);
				if (this.grid.DefaultCellStyle.SelectionBackColor != blendColor) this.grid.DefaultCellStyle.SelectionBackColor = blendColor;
				if (this.grid.GridColor != blendColor) this.grid.GridColor = blendColor;
				
				this.pnlFilter.Visible = this.FilterVisible;

				this.lblFilter.ForeColor = this.BackColor.BackToFore();

				// アイコンの更新
				this.btnClear.Image = this.BackColor.IsLight() ? Resources.Clear16 : DarkClearImage;
				this.btnCopy.Image = this.BackColor.IsLight() ? Resources.copy : DarkCopyImage;
				this.chkTracking.Image = this.BackColor.IsLight() ? Resources.Tracking16 : DarkTrackingImage;

			}
			catch { }
		}
		
		/// <summary>
		/// Assigns only when the value differs, so redrawing 200 rows each tick does not repaint
		/// unchanged cells.
		/// </summary>
		private void SetText(DataGridViewCell cell, string text)
		{
			if (cell.Value != null && cell.Value.ToString() == text) return;
			cell.Value = text;
		}

		private void SetColor(DataGridViewRow row, Color color)
		{
			// Color.Empty, as given by the default Style, falls back to the grid's fore color.
			if (color == Color.Empty) color = this.grid.DefaultCellStyle.ForeColor;
			// 変わっていなければ反映しない
			if (row.DefaultCellStyle.ForeColor == color) return;
			row.DefaultCellStyle.SetForeColors(color);
		}

		private void tmrRefresh_Tick(object sender, EventArgs e)
		{
			this.AddDataByQ();

			// Draws only when AddData, the filter or FilterVisible changed something.
			if (!this.RefreshReq) return;
			this.RefreshReq = false;
			this.Draw();
		}

		private void AddDataByQ()
		{
			DateTime date;
			string msg;
			// Takes at most _MaxCount messages per tick; the rest wait for the next tick.
			foreach (var p in this.LogQ.DequeueItems(_MaxCount)) {
				(date, msg) = p;
				string time = date.ToString("HH:mm:ss.fff");
				Style style = new Style("", Color.Empty);

				foreach (Style st in this.Styles) {
					if (msg != null && msg.Contains(st.Pattern)) {
						style = st;
						break;
					}
				}

				this.AddData(new TraceItem(date, time, msg, style.Color));
			}
		}

		private void chkTracking_CheckedChanged(object sender, EventArgs e)
		{
			this.Draw();
		}

		private static string ResStr(int no)
		{
			return ResString.GetStr("UI_TraceView", no);
		}

		private void btnCopy_Click(object sender, EventArgs e)
		{
			List<string> lines = new List<string>();
			foreach (TraceItem td in this.Items) {
				// Each line is prefixed with its item's time: an item at 12:00:00.000 holding
				// "a\nb" gives "12:00:00.000:a" and "12:00:00.000:b", joined with CRLF.
				foreach (string allMsg in td.AllMsg.Split('\n')) lines.Add(td.Time + ":" + allMsg);
			}

			string text = lines.JoinStr("\r\n");

			// The clipboard is set on a separate STA thread, and Join makes the click wait for it.
			// Whitespace-only text clears the clipboard.
			Thread th = new Thread(() =>
			{
				if (text.IsNullOrWhiteSpace()) Clipboard.Clear();
				else Clipboard.SetText(text);
			});
			th.SetApartmentState(ApartmentState.STA);
			th.Start();
			th.Join();
		}

		public Form MainForm { set { } }

		public void AddStyle(string pattern, Color color)
		{
			this.Styles.Add(new Style(pattern, color));
		}
		
		public void ClearStyle(string pattern, Color color)
		{
			// Ignores both arguments and removes every style, including the four added in the
			// constructor.
			this.Styles.Clear();
		}

		private void TraceView_DoubleClick(object sender, EventArgs e)
		{

		}

		private void grid_CellContentDoubleClick(object sender, DataGridViewCellEventArgs e)
		{
			// Header clicks have RowIndex -1. Rows with an empty Tag, meaning single-line
			// messages, open no dialog.
			if (e.RowIndex < 0) return;
			string msg = this.grid[this.colMsg, e.RowIndex].TagOrDefault("");
			if (msg.IsNullOrWhiteSpace()) return;
			new TraceViewDetailForm()
			{
				Message = msg,
			}.ShowDialog(this);
		}

		private void grid_CellContentClick(object sender, DataGridViewCellEventArgs e)
		{

		}

		/// <summary>
		/// フィルターを見せるか
		/// </summary>
		public bool FilterVisible
		{
			get { return this._FilterVisible; }
			set
			{
				// Setting RefreshReq lets the next tick's Draw apply the new visibility to
				// pnlFilter.
				if (this._FilterVisible == value) return;
				this._FilterVisible = value;
				this.RefreshReq = true;
			}
		}

		/// <summary>
		/// フィルターを見せるか
		/// </summary>
		private bool _FilterVisible { get; set; } = false;

		private void txtFilter_Validated(object sender, EventArgs e)
		{
			this.RefreshFilter();
		}

		private void txtFilter_KeyUp(object sender, KeyEventArgs e)
		{
			if (e.KeyCode != Keys.Return) return;
			this.RefreshFilter();
		}

		/// <summary>
		/// Refilters only the items still in Items. Items dropped by an earlier filter are gone, so
		/// widening the pattern cannot bring them back.
		/// </summary>
		private void RefreshFilter()
		{
			this.Filter = this.txtFilter.Text;
			var temp = this.Items.ToList();
			this.Items.Clear();
			foreach (TraceItem td in temp) {
				// The double negation keeps the items for which IsMatch is true.
				if (!(!this.IsMatch(td))) this.Items.Add(td);
			}
			this.RefreshReq = true;
		}

		private void grid_SelectionChanged(object sender, EventArgs e)
		{
			this.Draw(false);
		}

		public Color ListBackColor
		{
			get { return this.grid.DefaultCellStyle.BackColor; }
			set
			{
				// Passes the new color to Set together with an assign action and a Draw(false)
				// callback, so the current cell is not moved.
				this.grid.DefaultCellStyle.BackColor.Set(value, v => this.grid.DefaultCellStyle.BackColor = v, () => this.Draw(false));
			}
		}

		public Color ListForeColor
		{
			get { return this.grid.DefaultCellStyle.ForeColor; }
			set
			{
				this.grid.DefaultCellStyle.ForeColor.Set(value, v => this.grid.DefaultCellStyle.ForeColor = v, () => this.Draw(false));
			}
		}

		public Color ListHeaderBackColor
		{
			get { return this.grid.ColumnHeadersDefaultCellStyle.BackColor; }
			set
			{
				this.grid.ColumnHeadersDefaultCellStyle.BackColor.Set(value, v => this.grid.ColumnHeadersDefaultCellStyle.SetBackColors(v), () => this.Draw(false));
			}
		}

		public Color ListHeaderForeColor
		{
			get { return this.grid.ColumnHeadersDefaultCellStyle.ForeColor; }
			set
			{
				this.grid.ColumnHeadersDefaultCellStyle.ForeColor.Set(value, v => this.grid.ColumnHeadersDefaultCellStyle.SetForeColors(v), () => this.Draw(false));
			}
		}

		private void TraceView_Load(object sender, EventArgs e)
		{
			Draw(false);
		}

		private IContainer components;
		private ButtonEx btnClear;
		private System.Windows.Forms.Timer tmrRefresh;
		private CheckBoxEx chkTracking;
		private ButtonEx btnCopy;
		private LinerPanel panel1;
		private DataGridViewEx grid;
		private PanelEx panelEx1;
		private TextBox txtFilter;
		private Label lblFilter;
		private Panel panel2;
		private LinerPanel pnlFilter;
		private ToolTip toolTip;
		private DataGridViewTextBoxColumn colDate;
		private DataGridViewTextBoxColumn colDiffTime;
		private DataGridViewTextBoxColumn colMsg;

		/// <summary>
		/// Disposes the designer's components, including the refresh timer; the Disposed handler
		/// separately calls StopTrace on the sender.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null) this.components.Dispose();
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.components = new Container();
			ComponentResourceManager resources = new ComponentResourceManager(typeof(TraceView));
			DataGridViewCellStyle headerCellStyle = new DataGridViewCellStyle();
			DataGridViewCellStyle defaultCellStyle = new DataGridViewCellStyle();
			DataGridViewMouseOverCellStyle mouseOverCellStyle = new DataGridViewMouseOverCellStyle();
			DataGridViewSortOption sortOption = new DataGridViewSortOption();
			this.tmrRefresh = new System.Windows.Forms.Timer(this.components);
			this.toolTip = new ToolTip(this.components);
			this.chkTracking = new CheckBoxEx();
			this.btnCopy = new ButtonEx();
			this.btnClear = new ButtonEx();
			this.panelEx1 = new PanelEx();
			this.grid = new DataGridViewEx();
			this.colDate = new DataGridViewTextBoxColumn();
			this.colDiffTime = new DataGridViewTextBoxColumn();
			this.colMsg = new DataGridViewTextBoxColumn();
			this.panel1 = new LinerPanel();
			this.pnlFilter = new LinerPanel();
			this.panel2 = new Panel();
			this.txtFilter = new TextBox();
			this.lblFilter = new Label();
			this.panelEx1.SuspendLayout();
			((ISupportInitialize)this.grid).BeginInit();
			this.panel1.SuspendLayout();
			this.pnlFilter.SuspendLayout();
			this.SuspendLayout();
			// tmrRefresh
			this.tmrRefresh.Enabled = true;
			this.tmrRefresh.Interval = 500;
			this.tmrRefresh.Tick += new EventHandler(this.tmrRefresh_Tick);
			// chkTracking
			this.chkTracking.Appearance = Appearance.Button;
			this.chkTracking.BackgroundImage = (Image)resources.GetObject("chkTracking.BackgroundImage");
			this.chkTracking.BackgroundImageLayout = ImageLayout.Stretch;
			this.chkTracking.Checked = true;
			this.chkTracking.CheckState = CheckState.Checked;
			this.chkTracking.FillColor = Color.Empty;
			this.chkTracking.FillColor2 = Color.Empty;
			this.chkTracking.FlatAppearance.BorderSize = 0;
			this.chkTracking.FlatAppearance.CheckedBackColor = Color.Orange;
			this.chkTracking.FlatStyle = FlatStyle.Flat;
			this.panel1.SetHorizontalDock(this.chkTracking, LinerPanelHorizontalDock.Right);
			this.chkTracking.Image = Resources.Tracking16;
			this.chkTracking.Location = new Point(495, 0);
			this.chkTracking.Name = "chkTracking";
			this.chkTracking.PressColorRate = 100;
			this.chkTracking.Size = new Size(35, 22);
			this.chkTracking.Style = ButtonStyle.Reflection;
			this.chkTracking.TabIndex = 2;
			this.toolTip.SetToolTip(this.chkTracking, "常に最新行を表示");
			this.chkTracking.UseVisualStyleBackColor = true;
			this.panel1.SetVerticalDock(this.chkTracking, LinerPanelVerticalDock.Fill);
			this.chkTracking.CheckedChanged += new EventHandler(this.chkTracking_CheckedChanged);
			// btnCopy
			this.btnCopy.BackgroundImage = (Image)resources.GetObject("btnCopy.BackgroundImage");
			this.btnCopy.BackgroundImageLayout = ImageLayout.Stretch;
			this.btnCopy.BackgroundSize = 0;
			this.btnCopy.DisabledImage = null;
			this.btnCopy.EnabledImage = null;
			this.btnCopy.FillColor = Color.Empty;
			this.btnCopy.FillColor2 = Color.Empty;
			this.btnCopy.FlatAppearance.BorderSize = 0;
			this.btnCopy.FlatStyle = FlatStyle.Flat;
			this.panel1.SetHorizontalDock(this.btnCopy, LinerPanelHorizontalDock.Right);
			this.btnCopy.Image = Resources.copy;
			this.btnCopy.Location = new Point(530, 0);
			this.btnCopy.Margin = new Padding(0);
			this.btnCopy.Name = "btnCopy";
			this.btnCopy.Size = new Size(35, 22);
			this.btnCopy.Style = ButtonStyle.Reflection;
			this.btnCopy.TabIndex = 3;
			this.btnCopy.TabStop = false;
			this.btnCopy.TextAlign = ContentAlignment.MiddleRight;
			this.toolTip.SetToolTip(this.btnCopy, "クリップボードにコピー");
			this.btnCopy.UseVisualStyleBackColor = true;
			this.panel1.SetVerticalDock(this.btnCopy, LinerPanelVerticalDock.Fill);
			this.btnCopy.Click += new EventHandler(this.btnCopy_Click);
			// btnClear
			this.btnClear.BackgroundImage = (Image)resources.GetObject("btnClear.BackgroundImage");
			this.btnClear.BackgroundImageLayout = ImageLayout.Stretch;
			this.btnClear.BackgroundSize = 0;
			this.btnClear.DisabledImage = null;
			this.btnClear.EnabledImage = null;
			this.btnClear.FillColor = Color.Empty;
			this.btnClear.FillColor2 = Color.Empty;
			this.btnClear.FlatAppearance.BorderSize = 0;
			this.btnClear.FlatStyle = FlatStyle.Flat;
			this.panel1.SetHorizontalDock(this.btnClear, LinerPanelHorizontalDock.Right);
			this.btnClear.Image = Resources.Clear16;
			this.btnClear.Location = new Point(565, 0);
			this.btnClear.Margin = new Padding(0);
			this.btnClear.Name = "btnClear";
			this.btnClear.Size = new Size(35, 22);
			this.btnClear.Style = ButtonStyle.Reflection;
			this.btnClear.TabIndex = 1;
			this.btnClear.TabStop = false;
			this.btnClear.TextAlign = ContentAlignment.MiddleRight;
			this.toolTip.SetToolTip(this.btnClear, "クリア");
			this.btnClear.UseVisualStyleBackColor = true;
			this.panel1.SetVerticalDock(this.btnClear, LinerPanelVerticalDock.Fill);
			this.btnClear.Click += new EventHandler(this.btnClear_Click);
			// panelEx1
			this.panelEx1.AutoScrollControlIntoView = true;
			this.panelEx1.BackColor = Color.Transparent;
			this.panelEx1.BorderColor = SystemColors.ControlDark;
			this.panelEx1.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
			this.panelEx1.BorderWidth = 1;
			this.panelEx1.Controls.Add(this.grid);
			this.panelEx1.Curvature = 0;
			this.panelEx1.Cutting = 0;
			this.panelEx1.Dock = DockStyle.Fill;
			this.panelEx1.FillColor = Color.Transparent;
			this.panelEx1.FillColor2 = Color.Transparent;
			this.panelEx1.FillColor2Position = 0.5f;
			this.panelEx1.FillColor3 = Color.Empty;
			this.panelEx1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
			this.panelEx1.Location = new Point(0, 22);
			this.panelEx1.MouseDownBackColor = Color.Empty;
			this.panelEx1.MouseOverBackColor = Color.Empty;
			this.panelEx1.MouseWheelEnabled = true;
			this.panelEx1.Name = "panelEx1";
			this.panelEx1.Padding = new Padding(1);
			this.panelEx1.SeparatorColor = SystemColors.ControlDark;
			this.panelEx1.SeparatorWidth = 1;
			this.panelEx1.ShowHSeparator = false;
			this.panelEx1.ShowVSeparator = false;
			this.panelEx1.Size = new Size(600, 378);
			this.panelEx1.TabIndex = 5;
			this.panelEx1.UseCurvatureLeftBottom = true;
			this.panelEx1.UseCurvatureLeftTop = true;
			this.panelEx1.UseCurvatureRightBottom = true;
			this.panelEx1.UseCurvatureRightTop = true;
			this.panelEx1.UseCuttingLeftBottom = true;
			this.panelEx1.UseCuttingLeftTop = true;
			this.panelEx1.UseCuttingRightBottom = true;
			this.panelEx1.UseCuttingRightTop = true;
			// grid
			this.grid.AllowUserToAddRows = false;
			this.grid.AllowUserToDeleteRows = false;
			this.grid.AllowUserToResizeColumns = false;
			this.grid.AllowUserToResizeRows = false;
			this.grid.BackgroundColor = Color.White;
			this.grid.BorderColor = SystemColors.ControlDarkDark;
			this.grid.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.grid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
			this.grid.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None;
			headerCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
			headerCellStyle.BackColor = SystemColors.Control;
			headerCellStyle.Font = new Font("MS UI Gothic", 9f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
			headerCellStyle.ForeColor = SystemColors.WindowText;
			headerCellStyle.SelectionBackColor = SystemColors.Control;
			headerCellStyle.SelectionForeColor = SystemColors.WindowText;
			headerCellStyle.WrapMode = DataGridViewTriState.True;
			this.grid.ColumnHeadersDefaultCellStyle = headerCellStyle;
			this.grid.ColumnHeadersHeight = 20;
			this.grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
			this.grid.Columns.AddRange(new DataGridViewColumn[] { this.colDate, this.colDiffTime, this.colMsg });
			defaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
			defaultCellStyle.BackColor = SystemColors.Window;
			defaultCellStyle.Font = new Font("MS UI Gothic", 9f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
			defaultCellStyle.ForeColor = SystemColors.ControlText;
			defaultCellStyle.SelectionBackColor = SystemColors.ControlLight;
			defaultCellStyle.SelectionForeColor = SystemColors.ControlText;
			defaultCellStyle.WrapMode = DataGridViewTriState.False;
			this.grid.DefaultCellStyle = defaultCellStyle;
			this.grid.Dock = DockStyle.Fill;
			this.grid.DoubleBuffered = true;
			this.grid.EnableHeadersVisualStyles = false;
			this.grid.GridColor = SystemColors.Control;
			this.grid.HideSelection = false;
			this.grid.Location = new Point(1, 1);
			mouseOverCellStyle.BackColor = Color.Empty;
			mouseOverCellStyle.ColumnFrozenIgnore = false;
			mouseOverCellStyle.ForeColor = Color.Empty;
			mouseOverCellStyle.RowFrozenIgnore = false;
			mouseOverCellStyle.SelectionBackColor = Color.Empty;
			mouseOverCellStyle.SelectionForeColor = Color.Empty;
			mouseOverCellStyle.Target = DataGridViewMouseOverCellStyleTarget.None;
			this.grid.MouseOverCellStyle = mouseOverCellStyle;
			this.grid.MultiSelect = false;
			this.grid.Name = "grid";
			this.grid.ReadOnlyCellSkip = false;
			this.grid.RowHeadersVisible = false;
			this.grid.RowTemplate.Height = 24;
			this.grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
			this.grid.ShowCellErrors = false;
			this.grid.ShowCellToolTips = false;
			this.grid.ShowEditingIcon = false;
			this.grid.ShowRowErrors = false;
			this.grid.Size = new Size(598, 376);
			sortOption.ValueEmptyIsLast = false;
			this.grid.SortOption = sortOption;
			this.grid.TabIndex = 4;
			this.grid.UseEditMenu = false;
			this.grid.CellContentClick += new DataGridViewCellEventHandler(this.grid_CellContentClick);
			this.grid.CellContentDoubleClick += new DataGridViewCellEventHandler(this.grid_CellContentDoubleClick);
			this.grid.SelectionChanged += new EventHandler(this.grid_SelectionChanged);
			// colDate
			this.colDate.HeaderText = "Date";
			this.colDate.Name = "colDate";
			this.colDate.ReadOnly = true;
			this.colDate.Resizable = DataGridViewTriState.False;
			this.colDate.SortMode = DataGridViewColumnSortMode.NotSortable;
			this.colDate.Width = 110;
			// colDiffTime
			this.colDiffTime.HeaderText = "DiffTime";
			this.colDiffTime.Name = "colDiffTime";
			this.colDiffTime.ReadOnly = true;
			this.colDiffTime.Resizable = DataGridViewTriState.False;
			this.colDiffTime.SortMode = DataGridViewColumnSortMode.NotSortable;
			this.colDiffTime.Width = 120;
			// colMsg
			this.colMsg.HeaderText = "Message";
			this.colMsg.Name = "colMsg";
			this.colMsg.ReadOnly = true;
			this.colMsg.Resizable = DataGridViewTriState.False;
			this.colMsg.SortMode = DataGridViewColumnSortMode.NotSortable;
			this.colMsg.Width = 3000;
			// panel1
			this.panel1.Controls.Add(this.pnlFilter);
			this.panel1.Controls.Add(this.chkTracking);
			this.panel1.Controls.Add(this.btnCopy);
			this.panel1.Controls.Add(this.btnClear);
			this.panel1.Dock = DockStyle.Top;
			this.panel1.Font = new Font("MS UI Gothic", 9f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
			this.panel1.Header.FontSize = 0f;
			this.panel1.Header.ForeColor = SystemColors.ControlText;
			this.panel1.Header.Padding = new Padding(0, 0, 4, 0);
			this.panel1.Header.Text = "";
			this.panel1.Header.TextAlign = ContentAlignment.MiddleLeft;
			this.panel1.Header.Visible = false;
			this.panel1.Header.Width = 150;
			this.panel1.Location = new Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new Size(600, 22);
			this.panel1.TabIndex = 4;
			this.panel1.UnderlineColor = SystemColors.ControlDark;
			this.panel1.UnderlineVisible = false;
			// pnlFilter
			this.pnlFilter.Controls.Add(this.panel2);
			this.pnlFilter.Controls.Add(this.txtFilter);
			this.pnlFilter.Controls.Add(this.lblFilter);
			this.pnlFilter.Header.FontSize = 0f;
			this.pnlFilter.Header.ForeColor = SystemColors.ControlText;
			this.pnlFilter.Header.Padding = new Padding(0, 0, 4, 0);
			this.pnlFilter.Header.Text = "";
			this.pnlFilter.Header.TextAlign = ContentAlignment.MiddleLeft;
			this.pnlFilter.Header.Visible = false;
			this.pnlFilter.Header.Width = 150;
			this.panel1.SetHorizontalDock(this.pnlFilter, LinerPanelHorizontalDock.Right);
			this.pnlFilter.Location = new Point(195, 0);
			this.pnlFilter.Name = "pnlFilter";
			this.pnlFilter.Size = new Size(300, 22);
			this.pnlFilter.TabIndex = 8;
			this.pnlFilter.UnderlineColor = SystemColors.ControlDark;
			this.pnlFilter.UnderlineVisible = false;
			this.panel1.SetVerticalDock(this.pnlFilter, LinerPanelVerticalDock.Fill);
			// panel2
			this.pnlFilter.SetHorizontalDock(this.panel2, LinerPanelHorizontalDock.Left);
			this.panel2.Location = new Point(296, 0);
			this.panel2.Name = "panel2";
			this.panel2.Size = new Size(4, 22);
			this.panel2.TabIndex = 7;
			this.pnlFilter.SetVerticalDock(this.panel2, LinerPanelVerticalDock.Fill);
			// txtFilter
			this.pnlFilter.SetHorizontalDock(this.txtFilter, LinerPanelHorizontalDock.Fill);
			this.txtFilter.Location = new Point(32, 2);
			this.txtFilter.Name = "txtFilter";
			this.txtFilter.Size = new Size(264, 19);
			this.txtFilter.TabIndex = 6;
			this.pnlFilter.SetVerticalDock(this.txtFilter, LinerPanelVerticalDock.Center);
			this.txtFilter.KeyUp += new KeyEventHandler(this.txtFilter_KeyUp);
			this.txtFilter.Validated += new EventHandler(this.txtFilter_Validated);
			// lblFilter
			this.lblFilter.AutoSize = true;
			this.pnlFilter.SetHorizontalDock(this.lblFilter, LinerPanelHorizontalDock.Left);
			this.lblFilter.Location = new Point(0, 5);
			this.lblFilter.Name = "lblFilter";
			this.lblFilter.Size = new Size(32, 12);
			this.lblFilter.TabIndex = 5;
			this.lblFilter.Text = "Filter";
			this.pnlFilter.SetVerticalDock(this.lblFilter, LinerPanelVerticalDock.Center);
			// TraceView
			this.AutoScaleMode = AutoScaleMode.None;
			this.Controls.Add(this.panelEx1);
			this.Controls.Add(this.panel1);
			this.Name = "TraceView";
			this.Size = new Size(600, 400);
			this.Load += new EventHandler(this.TraceView_Load);
			this.DoubleClick += new EventHandler(this.TraceView_DoubleClick);
			this.panelEx1.ResumeLayout(false);
			((ISupportInitialize)this.grid).EndInit();
			this.panel1.ResumeLayout(false);
			this.pnlFilter.ResumeLayout(false);
			this.pnlFilter.PerformLayout();
			this.ResumeLayout(false);
		}
	}
}
