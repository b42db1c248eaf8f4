using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>
	/// Step labels in a row ("1 name", "2 name" …): the current step (<see cref="No"/>) is marked,
	/// the steps before it are done, the ones after <see cref="MaxNo"/> are not shown.
	/// </summary>
	public class HStepLabels : UserControl
	{
		private List<string> names = new List<string>();
		private int no = 1;
		private int maxNo = int.MaxValue;
		private int labelWidth = 130;

		public HStepLabels()
		{
			SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
		}

		/// <summary>The steps' names.</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public List<string> Names
		{
			get => names;
			set
			{
				names = value ?? new List<string>();
				Redraw();
			}
		}

		/// <summary>The current step (1-based).</summary>
		public int No
		{
			get => no;
			set
			{
				no = value;
				Redraw();
			}
		}

		/// <summary>How many steps are shown.</summary>
		public int MaxNo
		{
			get => maxNo;
			set
			{
				maxNo = value;
				Redraw();
			}
		}

		/// <summary>Width of one step.</summary>
		public int LabelWidth
		{
			get => labelWidth;
			set
			{
				labelWidth = Math.Max(value, 20);
				Redraw();
			}
		}

		/// <summary>Sets the steps and the current one at once.</summary>
		public void Set(List<string> stepNames, int stepNo)
		{
			names = stepNames ?? new List<string>();
			no = stepNo;
			Redraw();
		}

		/// <summary>The steps shown (names up to MaxNo).</summary>
		protected List<string> ShownNames => names.Take(Math.Max(0, Math.Min(names.Count, maxNo))).ToList();

		public override Size GetPreferredSize(Size proposedSize)
			=> new Size(ShownNames.Count * labelWidth, Math.Max(MinimumSize.Height, Font.Height * 2 + 8));

		private void Redraw()
		{
			if (AutoSize) Size = GetPreferredSize(Size.Empty);
			Invalidate();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			var shown = ShownNames;
			for (var i = 0; i < shown.Count; i++)
			{
				var step = i + 1;
				var rect = new Rectangle(i * labelWidth, 0, labelWidth - 4, Height - 1);
				var back = step == no ? Gui.AccentColor : step < no ? Gui.DarkBackColor : Gui.LittleLightBackColor;
				var fore = step == no ? Color.White : step < no ? Gui.TextColor : Gui.GrayTextColor;
				using (var brush = new SolidBrush(back))
				{
					e.Graphics.FillRectangle(brush, rect);
				}
				TextRenderer.DrawText(e.Graphics, step + "  " + shown[i], Font, rect, fore,
					TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak | TextFormatFlags.EndEllipsis);
			}
		}
	}

	/// <summary>
	/// The main steps of a wizard (<see cref="HStepLabels"/> drawn as one bar). It is a WinForms
	/// control (a WinForms host such as ElementHostEx shows it); where a WPF host
	/// (ElementHost) takes it as its child, it converts to a WPF element that shows the same steps,
	/// which needs WPF (not in Mono).
	/// </summary>
	public class HStepLabels2 : HStepLabels
	{
		// Typed object, so that the control loads where WPF is missing.
		private object wpfView;

		public HStepLabels2()
		{
			LabelWidth = 160;
		}

		/// <summary>The steps as a WPF element, for a WPF host (ElementHost).</summary>
		public static implicit operator System.Windows.UIElement(HStepLabels2 labels)
		{
			if (labels == null) return null;
			if (labels.wpfView == null)
			{
				labels.wpfView = new System.Windows.Controls.StackPanel() { Orientation = System.Windows.Controls.Orientation.Horizontal };
				labels.Invalidated += (_, _) => ShowWpf(labels.wpfView, labels.ShownNames, labels.No);
			}
			ShowWpf(labels.wpfView, labels.ShownNames, labels.No);
			return (System.Windows.UIElement)labels.wpfView;
		}

		/// <summary>One text block per step in the WPF panel (no WPF type is derived here, so the
		/// assembly's types load where WPF is missing).</summary>
		private static void ShowWpf(object wpfView, List<string> names, int no)
		{
			var panel = (System.Windows.Controls.StackPanel)wpfView;
			panel.Children.Clear();
			for (var i = 0; i < names.Count; i++)
			{
				var step = i + 1;
				var current = step == no;
				panel.Children.Add(new System.Windows.Controls.TextBlock
				{
					Text = step + "  " + names[i],
					Width = 160,
					Margin = new System.Windows.Thickness(0, 0, 4, 0),
					Padding = new System.Windows.Thickness(4),
					TextAlignment = System.Windows.TextAlignment.Center,
					Background = current ? System.Windows.Media.Brushes.SteelBlue : System.Windows.Media.Brushes.Gainsboro,
					Foreground = current ? System.Windows.Media.Brushes.White : System.Windows.Media.Brushes.Black,
				});
			}
		}
	}
}
