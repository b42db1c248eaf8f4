/*
 * A Panel that paints itself: a solid fill or a two- or three-colour gradient, a dashed or solid
 * border, and optional lines through the middle. Its corners can be rounded by Curvature or cut by
 * Cutting, each corner switched on its own. Appearance setters invalidate on change, and OnPaint
 * builds new brushes, pens and the outline path each time. The back colour is not painted;
 * RefreshBackColor pushes it into the base BackColor. A 50 ms timer reruns RefreshBackColor so the
 * hover and press colours follow the pointer. Wheel scrolling and scrolling a focused child into
 * view can be switched off, and drag scrolling can be started and ended.
 */
using Ralvero.Common.Data;

using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Ralvero.Common.UI
{
	[TypeConverter(typeof(CommentPropertyConverter))]
	public class PanelEx : Panel
	{
		/// <summary>
		/// Dash style for the border pen, exposed as BorderStyle. The panel's own Windows Forms
		/// border is switched off in the constructor.
		/// </summary>
		private DashStyle _BorderStyle;
		private int _BorderWidth;
		/// <summary>
		/// When Curvature and Cutting are both 0, OnPaint takes the plain rectangle path.
		/// </summary>
		private int _Curvature;
		private int _Cutting;
		private bool _ShowVSeparator;
		private bool _ShowHSeparator;

		public bool MouseWheelEnabled { get; set; }
		public bool AutoScrollControlIntoView { get; set; }

		private ControlHelper Helper { get; set; }

		private Color _BorderColor = Color.Black;
		private bool _UseCurvatureLeftTop = true;
		private bool _UseCurvatureRightTop = true;
		private bool _UseCurvatureLeftBottom = true;
		private bool _UseCurvatureRightBottom = true;
		private bool _UseCuttingLeftTop = true;
		private bool _UseCuttingRightTop = true;
		private bool _UseCuttingLeftBottom = true;
		private bool _UseCuttingRightBottom = true;
		private Color _FillColor = Color.Transparent;
		private Color _FillColor2 = Color.Transparent;
		/// <summary>
		/// Color.Empty means no third colour, so the gradient runs between FillColor2 and FillColor
		/// alone.
		/// </summary>
		private Color _FillColor3 = Color.Empty;
		private LinearGradientMode _GradientMode = LinearGradientMode.ForwardDiagonal;
		/// <summary>
		/// Where FillColor2 sits in a three-colour gradient, from 0 at the start to 1 at the end.
		/// </summary>
		private float _FillColor2Position { get; set; } = 0.5f;
		private Color _SeparatorColor = SystemColors.ControlDark;
		private int _SeparatorWidth = 1;

		public PanelEx()
		{
			base.BorderStyle = System.Windows.Forms.BorderStyle.None;
			Helper = new ControlHelper(this);
			// Double buffering together with UserPaint and AllPaintingInWmPaint makes the panel
			// draw in one buffered pass through its own paint handlers. The timer starts at once
			// and stays on until Dispose.
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			DoubleBuffered = true;
			RefreshTimer = new Timer();
			RefreshTimer.Interval = 50;
			RefreshTimer.Tick += RefreshTimer_Tick;
			this.RefreshTimer.Enabled = true;
			this.MouseWheelEnabled = true;
			this.AutoScrollControlIntoView = true;
		}

		readonly System.Windows.Forms.Timer RefreshTimer;

		#region Dispose
		protected override void Dispose(bool disposing)
		{
			// The timer is stopped and unhooked first, so no tick runs RefreshBackColor on a panel
			// being torn down. Any running drag scroll is ended too.
			this.RefreshTimer.Enabled = false;
			this.RefreshTimer.Tick -= RefreshTimer_Tick;
			EndDragScroll();
			base.Dispose(disposing);
		}

		//==----------------------------------------------

		private void RefreshTimer_Tick(object sender, EventArgs e)
		{
			// An exception from a refresh is dropped, so it does not leave the timer's Tick
			// handler and later ticks still run.
			try
			{
				RefreshBackColor();
			}
			catch { }
		}

		/// <summary>
		/// Picks the colour shown. It uses BackColor normally, MouseOverBackColor while the pointer
		/// is over the panel, and MouseDownBackColor while the button is also down. An Empty hover
		/// or press colour leaves the previous choice in place. Example: with only
		/// MouseOverBackColor set and the pointer over the panel and pressed, MouseOverBackColor is
		/// shown.
		/// </summary>
		private void RefreshBackColor()
		{
			var color = this.BackColor;
			// The pointer is asked for only when a colour follows it: on Mono each ask is a round trip to the X server,
			// and the polls of the panels of all open tabs kept the UI thread from repainting the menu after a scroll.
			if((this.MouseOverBackColor.IsEmpty.Not() || this.MouseDownBackColor.IsEmpty.Not()) && this.IsUnderCursor)
			{
				if(this.MouseOverBackColor.IsEmpty.Not())
					color = this.MouseOverBackColor;
				if(this.IsMouseDown)
					if(this.MouseDownBackColor.IsEmpty.Not())
						color = this.MouseDownBackColor;
			}
			base.BackColor = color;
		}

		#endregion
		//==----------------------------------------------

		protected override void OnResize(EventArgs args)
		{
			base.OnResize(args);
			this.Invalidate();
		}

		/// <summary>
		/// Paints the fill, the separators and the border, in that order. It draws a plain
		/// rectangle when Curvature and Cutting are both 0 and the corner path otherwise. The fill
		/// is drawn only when FillColor or FillColor2 is not Transparent, so a FillColor3 alone
		/// paints nothing.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe)
		{
			if((this.ClientRectangle.Width <= 0) || (this.ClientRectangle.Height <= 0)) return;

			//
			// 四隅とも曲率ゼロ かつ 四隅とも切込ゼロ のケースはGraphicsの機能を使うことでシンプルかつ高速に。
			// 必ずどこか一か所でも曲率値か切込値が入ったら、本来の曲率切込対応処理で描画。
			if((this.Curvature == 0) && (this.Cutting == 0))
			{
				// 塗りつぶし
				if((this.FillColor2 != Color.Transparent) || (this.FillColor != Color.Transparent))
					using(var br = this.NewFillBrush())
						pe.Graphics.FillRectangle(br, this.ClientRectangle);

				// 区切り線レンダリング
				this.PaintSeparator(pe);

				// 外枠線
				if(this.BorderWidth >= 1)
					using(var pen = this.NewBorderPen())
						pe.Graphics.DrawRectangle(pen, this.BorderRect);
			}
			else
			{
				// 外枠線分減らした矩形領域
				var rect = this.BorderRect;

				// 4隅の円弧に合わせたパスの作成
				var curvature = this.Curvature.ToBetween(1, Math.Min(this.BorderRect.Width, this.BorderRect.Height) - 1); // 曲率は作図フィールド幅*高さ内に収めないと例外が出てしまう
				var cutting = this.Cutting;
				var a = BorderWidth == 0 ? 1 : 0;   // 線が書いてあると、それを含んだ位置で四隅を塗りつぶさないと、見た目の端数が残る
				// The path goes clockwise: right top corner, right bottom, left bottom, then left
				// top. Zero-length lines at the edge midpoints add points that the next segment
				// joins, and these joins form the straight edges.
				var path = new GraphicsPath(FillMode.Winding);
				path.StartFigure();
				// A corner gets an arc if its curvature flag is on and Curvature is above 0.
				// Otherwise it gets a cut if its cutting flag is on and Cutting is above 0, and
				// otherwise a sharp corner point. The arc's bounding square uses the clamped
				// value, so Curvature 20 on a 100 by 10 BorderRect gives 9 pixel squares.
				if(this._UseCurvatureRightTop && Curvature > 0)
				{
					path.AddLine(rect.GetCenter().X, rect.Top, rect.GetCenter().X, rect.Top);
					path.AddArc(rect.Right - curvature - a, rect.Top, curvature, curvature, 270, 90);
					path.AddLine(rect.Right, rect.GetCenter().Y, rect.Right, rect.GetCenter().Y);
				}
				else if(this._UseCuttingRightTop && Cutting > 0)
				{
					path.AddLine(rect.Right - cutting, rect.Top, rect.Right, rect.Top + cutting);
				}
				else
				{
					path.AddLine(rect.Right, rect.Top, rect.Right, rect.Top);
				}

				if(this._UseCurvatureRightBottom && Curvature > 0)
				{
					path.AddLine(rect.Right, rect.GetCenter().Y, rect.Right, rect.GetCenter().Y);
					path.AddArc(rect.Right - curvature - a, rect.Bottom - curvature - a, curvature, curvature, 0, 90);
					path.AddLine(rect.GetCenter().X, rect.Bottom, rect.GetCenter().X, rect.Bottom);
				}
				else if(this._UseCuttingRightBottom && Cutting > 0)
				{
					path.AddLine(rect.Right, rect.Bottom - (cutting + a), rect.Right - (cutting + a), rect.Bottom);
				}
				else
				{
					path.AddLine(rect.Right, rect.Bottom, rect.Right, rect.Bottom);
				}

				if(this._UseCurvatureLeftBottom && Curvature > 0)
				{
					path.AddLine(rect.GetCenter().X, rect.Bottom, rect.GetCenter().X, rect.Bottom);
					path.AddArc(rect.Left, rect.Bottom - curvature - a, curvature, curvature, 90, 90);
					path.AddLine(rect.Left, rect.GetCenter().Y, rect.Left, rect.GetCenter().Y);
				}
				else if(this._UseCuttingLeftBottom && Cutting > 0)
				{
					path.AddLine(rect.Left + (cutting + a), rect.Bottom, rect.Left, rect.Bottom - (cutting + a));
				}
				else
				{
					path.AddLine(rect.Left, rect.Bottom, rect.Left, rect.Bottom);
				}

				if(this._UseCurvatureLeftTop && Curvature > 0)
				{
					path.AddLine(rect.Left, rect.GetCenter().Y, rect.Left, rect.GetCenter().Y);
					path.AddArc(rect.Left, rect.Top, curvature, curvature, 180, 90);
					path.AddLine(rect.GetCenter().X, rect.Top, rect.GetCenter().X, rect.Top);
				}
				else if(this._UseCuttingLeftTop && Cutting > 0)
				{
					path.AddLine(rect.Left, rect.Top + cutting, rect.Left + cutting, rect.Top);
				}
				else
				{
					path.AddLine(rect.Left, rect.Top, rect.Left, rect.Top);
				}

				path.CloseFigure();

				// 描画
				// 塗りつぶし
				if((this.FillColor2 != Color.Transparent) || (this.FillColor != Color.Transparent))
					using(var br = this.NewFillBrush())
						pe.Graphics.FillPath(br, path);

				// 区切り線
				this.PaintSeparator(pe);

				// 外枠線
				if(this.BorderWidth >= 1)
				{
					// Only the shaped border is anti-aliased. The earlier smoothing mode is
					// restored so later drawing on the same Graphics is not affected.
					var old_mode = pe.Graphics.SmoothingMode;
					pe.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
					using(var pen = this.NewBorderPen())
						pe.Graphics.DrawPath(pen, path);
					pe.Graphics.SmoothingMode = old_mode;
				}
				path.Dispose();
			}
		}


		/// <summary>
		/// Separators run through the exact middle of the client area. They are drawn after the
		/// fill and before the border, so the border lies over them.
		/// </summary>
		private void PaintSeparator(PaintEventArgs pe)
		{
			if(ShowVSeparator && SeparatorWidth >= 1)
				using(var pen = NewSeparatorPen())
					pe.Graphics.DrawLine(pen,
						new Point(this.ClientRectangle.Width / 2, 0),
						new Point(this.ClientRectangle.Width / 2, ClientRectangle.Height));
			if(ShowHSeparator && SeparatorWidth >= 1)
				using(var pen = NewSeparatorPen())
					pe.Graphics.DrawLine(pen,
						new Point(0, this.ClientRectangle.Height / 2),
						new Point(this.ClientRectangle.Width, ClientRectangle.Height / 2));
		}

		/// <summary>
		/// Returns a new brush that the caller disposes. Equal FillColor and FillColor2 with no
		/// FillColor3 give a solid brush. Otherwise the gradient runs over the client area from
		/// FillColor2 at the start to FillColor at the end. When FillColor3 is set, it goes first
		/// and FillColor2 moves to FillColor2Position. Example: position 0.5 puts FillColor3,
		/// FillColor2 and FillColor at the start, the middle and the end.
		/// </summary>
		private Brush NewFillBrush()
		{
			if(this.FillColor == this.FillColor2 && FillColor3 == Color.Empty) return new SolidBrush(this.FillColor);
			var linearBrush = new LinearGradientBrush(
				this.ClientRectangle,
				this.FillColor2,
				this.FillColor,
				this.GradientMode);
			if(this._FillColor3 != Color.Empty)
			{
				var colors = new ColorBlend(3);
				colors.Colors[0] = this._FillColor3;
				colors.Colors[1] = this._FillColor2;
				colors.Colors[2] = this._FillColor;
				colors.Positions[0] = 0.0f;
				colors.Positions[1] = this._FillColor2Position;
				colors.Positions[2] = 1.0f;
				linearBrush.InterpolationColors = colors;
			}
			return linearBrush;
		}

		private Pen NewBorderPen()
		{
			return new Pen(this.BorderColor, this.BorderWidth) { DashStyle = this._BorderStyle };
		}

		/// <summary>
		/// The pen is centred on its line, so the rectangle moves in by half the border width,
		/// rounded down by integer division, and shrinks by the whole width. ClientRectangle starts
		/// at 0,0, so X and Y end up as that half. Example: BorderWidth 3 gives X and Y of 1, and
		/// width and height each 3 less.
		/// </summary>
		private Rectangle BorderRect
		{
			get
			{
				var rc = this.ClientRectangle;
				rc.X += rc.X + Convert.ToInt32(Math.Floor(Convert.ToDecimal(this.BorderWidth / 2)));
				rc.Y += rc.Y + Convert.ToInt32(Math.Floor(Convert.ToDecimal(this.BorderWidth / 2)));
				rc.Width -= this.BorderWidth;
				rc.Height -= this.BorderWidth;
				return rc;
			}
		}


		protected override void OnScroll(ScrollEventArgs se)
		{
			base.OnScroll(se);
			this.Invalidate();
		}

		/// <summary>
		/// The appearance setters return early on an unchanged value; otherwise they call
		/// Invalidate so OnPaint redraws. The back colour setters further down call
		/// RefreshBackColor instead.
		/// </summary>
		public Color BorderColor
		{
			get { return this._BorderColor; }
			set
			{
				if(_BorderColor == value) return;
				_BorderColor = value;
				this.Invalidate();
			}
		}
		public Color FillColor
		{
			get { return this._FillColor; }
			set
			{
				if(_FillColor == value) return;
				_FillColor = value;
				this.Invalidate();
			}
		}
		public Color FillColor2
		{
			get { return this._FillColor2; }
			set
			{
				if(_FillColor2 == value) return;
				_FillColor2 = value;
				this.Invalidate();
			}
		}
		public Color FillColor3
		{
			get { return this._FillColor3; }
			set
			{
				if(_FillColor3 == value) return;
				_FillColor3 = value;
				this.Invalidate();
			}
		}
		public DashStyle BorderStyle
		{
			get { return this._BorderStyle; }
			set
			{
				if(_BorderStyle == value) return;
				_BorderStyle = value;
				this.Invalidate();
			}
		}
		public int BorderWidth
		{
			get { return this._BorderWidth; }
			set
			{
				if(_BorderWidth == value) return;
				_BorderWidth = value;
				this.Invalidate();
			}
		}
		public int Curvature
		{
			get { return this._Curvature; }
			set
			{
				if(_Curvature == value) return;
				_Curvature = value;
				this.Invalidate();
			}
		}
		public LinearGradientMode GradientMode
		{
			get { return this._GradientMode; }
			set
			{
				if(_GradientMode == value) return;
				_GradientMode = value;
				this.Invalidate();
			}
		}
		public bool UseCurvatureLeftTop
		{
			get { return this._UseCurvatureLeftTop; }
			set
			{
				if(_UseCurvatureLeftTop == value) return;
				_UseCurvatureLeftTop = value;
				this.Invalidate();
			}
		}
		public bool UseCurvatureRightTop
		{
			get { return this._UseCurvatureRightTop; }
			set
			{
				if(_UseCurvatureRightTop == value) return;
				_UseCurvatureRightTop = value;
				this.Invalidate();
			}
		}
		public bool UseCurvatureLeftBottom
		{
			get { return this._UseCurvatureLeftBottom; }
			set
			{
				if(_UseCurvatureLeftBottom == value) return;
				_UseCurvatureLeftBottom = value;
				this.Invalidate();
			}
		}
		public bool UseCurvatureRightBottom
		{
			get { return this._UseCurvatureRightBottom; }
			set
			{
				if(_UseCurvatureRightBottom == value) return;
				_UseCurvatureRightBottom = value;
				this.Invalidate();
			}
		}
		/// <summary>
		/// True while the pointer is inside the panel, tested in client coordinates against Width
		/// and Height.
		/// </summary>
		public bool IsUnderCursor
		{
			get
			{
				var pos = this.PointToClient(Control.MousePosition);
				return (pos.X >= 0) && (pos.Y >= 0) && (pos.X <= this.Width - 1) &&
							!(pos.Y > this.Height - 1);
			}
		}
		public int Cutting
		{
			get { return _Cutting; }
			set
			{
				if(_Cutting == value) return;
				_Cutting = value;
				this.Invalidate();
			}
		}
		public bool UseCuttingLeftTop
		{
			get { return this._UseCuttingLeftTop; }
			set
			{
				if(_UseCuttingLeftTop == value) return;
				_UseCuttingLeftTop = value;
				this.Invalidate();
			}
		}
		public bool UseCuttingRightTop
		{
			get { return this._UseCuttingRightTop; }
			set
			{
				if(_UseCuttingRightTop == value) return;
				_UseCuttingRightTop = value;
				this.Invalidate();
			}
		}
		public bool UseCuttingLeftBottom
		{
			get { return this._UseCuttingLeftBottom; }
			set
			{
				if(_UseCuttingLeftBottom == value) return;
				_UseCuttingLeftBottom = value;
				this.Invalidate();
			}
		}
		public bool UseCuttingRightBottom
		{
			get { return this._UseCuttingRightBottom; }
			set
			{
				if(_UseCuttingRightBottom == value) return;
				_UseCuttingRightBottom = value;
				this.Invalidate();
			}
		}
		public bool ShowVSeparator
		{
			get { return this._ShowVSeparator; }
			set
			{
				if(_ShowVSeparator == value) return;
				_ShowVSeparator = value;
				this.Invalidate();
			}
		}
		public bool ShowHSeparator
		{
			get { return this._ShowHSeparator; }
			set
			{
				if(_ShowHSeparator == value) return;
				_ShowHSeparator = value;
				this.Invalidate();
			}
		}
		public Color SeparatorColor
		{
			get { return this._SeparatorColor; }
			set
			{
				if(_SeparatorColor == value) return;
				_SeparatorColor = value;
				this.Invalidate();
			}
		}
		public int SeparatorWidth
		{
			get { return this._SeparatorWidth; }
			set
			{
				if(this._SeparatorWidth == value) return;
				this._SeparatorWidth = value;
				this.Invalidate();
			}
		}

		private Pen NewSeparatorPen()
		{
			return new Pen(this.SeparatorColor, this.SeparatorWidth);
		}

		private Color _BackColor = Color.Transparent;

		/// <summary>
		/// Hides Control.BackColor. The value set here is the resting colour, while base.BackColor
		/// holds the colour actually shown, which RefreshBackColor picks. A change takes effect at
		/// once instead of on the next tick.
		/// </summary>
		public new Color BackColor
		{
			get { return this._BackColor; }
			set
			{
				if(_BackColor == value) return;
				_BackColor = value;
				this.RefreshBackColor();
			}
		}

		/// <summary>
		/// Empty means pressing does not change the colour.
		/// </summary>
		private Color _MouseDownBackColor = Color.Empty;

		public Color MouseDownBackColor
		{
			get { return _MouseDownBackColor; }
			set
			{
				if(_MouseDownBackColor == value) return;
				_MouseDownBackColor = value;
				this.RefreshBackColor();
			}
		}

		/// <summary>
		/// Empty means hovering does not change the colour.
		/// </summary>
		private Color _MouseOverBackColor = Color.Empty;

		public Color MouseOverBackColor
		{
			get { return _MouseOverBackColor; }
			set
			{
				if(_MouseOverBackColor == value) return;
				_MouseOverBackColor = value;
				this.RefreshBackColor();
			}
		}

		public bool IsMouseDown { get { return Helper.MouseIsDown; } }

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			// When disabled, the wheel event is not passed on, so the panel does not scroll.
			if(MouseWheelEnabled) base.OnMouseWheel(e);
		}

		/// <summary>
		/// The base ScrollControlIntoView gets its target position from here. When
		/// AutoScrollControlIntoView is off, this returns the current position, negated as
		/// AutoScrollPosition is, so the panel stays where it is.
		/// </summary>
		protected override Point ScrollToControl(Control activeControl)
		{
			if(AutoScrollControlIntoView.Not())
				return new Point(-this.HorizontalScroll.Value, -this.VerticalScroll.Value);
			return base.ScrollToControl(activeControl);
		}

		// 動的コントロールでスクロールを行いたいので生やした。
		// ScrollControlIntoView では元実装の ScrollToControl が止められないんだもの。
		public void ScrollControlIntoView(Control activeControl)
		{
			// Enables auto-scroll just for this call, then restores the previous setting.
			var previous = AutoScrollControlIntoView;
			try
			{
				AutoScrollControlIntoView = true;
				base.ScrollControlIntoView(activeControl);
			}
			finally
			{
				AutoScrollControlIntoView = previous;
			}
		}

		public float FillColor2Position
		{
			get { return this._FillColor2Position; }
			set
			{
				if(_FillColor2Position.NearlyEquals(value)) return;
				_FillColor2Position = value;
				this.Invalidate();
			}
		}

		public void StartDragScroll()
		{
			// Only one DragScroller is active at a time, because any earlier one is ended before a
			// new one starts on this panel.
			EndDragScroll();
			this.DragScroller = new DragScroller();
			this.DragScroller.Start(this);
		}
		public void EndDragScroll()
		{
			// With no drag scroll running, this only clears the property. Dispose calls it as
			// well.
			if(this.DragScroller != null) this.DragScroller.End();
			this.DragScroller = null;
		}
		DragScroller DragScroller { get; set; }
	}
}
