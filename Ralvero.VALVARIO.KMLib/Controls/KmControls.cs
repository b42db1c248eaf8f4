using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>The viewer's button.</summary>
	public class KmButton : ButtonEx
	{
		/// <summary>Takes the button's Image as the picture of its enabled state (when none is set), and redraws.</summary>
		public void Init()
		{
			if (EnabledImage == null && Image != null) EnabledImage = Image;
			Invalidate();
		}
	}

	/// <summary>The emphasised button of a window (search, update…).</summary>
	public class PrimaryButton : KmButton
	{
		public PrimaryButton()
		{
			BackColor = Gui.AccentColor;
			ForeColor = Color.White;
		}

		/// <summary>A transparent back colour (as the designers set it) keeps the accent colour, so the white text shows.</summary>
		public override Color BackColor
		{
			get => base.BackColor;
			set => base.BackColor = value.A == 0 ? Gui.AccentColor : value;
		}
	}

	public class KmCheckBox : CheckBox
	{
		public Color FillColor { get; set; } = Color.Transparent;
		public Color FillColor2 { get; set; } = Color.Transparent;
		public int PressColorRate { get; set; } = 80;
		public ButtonStyle Style { get; set; }
	}

	public class KmRadioButton : RadioButton
	{
	}

	public class KmCheckedListBox : CheckedListBox
	{
		public KmCheckedListBox()
		{
			CheckOnClick = true;
			IntegralHeight = false;
		}
	}

	public class KmPictureBox : PictureBox
	{
		/// <summary>Shows the image inverted in the dark colour scheme.</summary>
		public bool DarkModeImageInvert { get; set; }
	}

	public class KmSplitter : Splitter
	{
		public KmSplitter()
		{
			// The designers give the splitter a transparent back colour.
			SetStyle(ControlStyles.SupportsTransparentBackColor, true);
		}

		/// <summary>A double click folds the neighbouring panel away and back.</summary>
		public bool CanExpand { get; set; }
		public Color MouseOverBackColor { get; set; } = Color.Empty;

		Color _NormalBackColor = Color.Empty;
		int _ExpandedPosition = -1;

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			if (MouseOverBackColor.IsEmpty) return;
			_NormalBackColor = BackColor;
			BackColor = MouseOverBackColor;
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			if (MouseOverBackColor.IsEmpty || _NormalBackColor.IsEmpty) return;
			BackColor = _NormalBackColor;
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
			if (CanExpand == false) return;
			if (_ExpandedPosition < 0 || SplitPosition > MinSize)
			{
				_ExpandedPosition = SplitPosition;
				SplitPosition = MinSize;
			}
			else
			{
				SplitPosition = _ExpandedPosition;
				_ExpandedPosition = -1;
			}
		}

		/// <summary>Keeps the split within its parent (after the parent's size changed).</summary>
		public void AdjustPosition()
		{
			var parent = Parent;
			if (parent == null) return;
			var limit = (Dock == DockStyle.Left || Dock == DockStyle.Right ? parent.ClientSize.Width : parent.ClientSize.Height) - MinExtra;
			SplitPosition = Math.Max(MinSize, Math.Min(SplitPosition, Math.Max(MinSize, limit)));
		}
	}

	public class KmSplitContainer : SplitContainer
	{
		public bool CanExpand { get; set; }
		public Color MouseOverSplitterColor { get; set; } = Color.Empty;
	}

	/// <summary>The look of a <see cref="KmDataGridView"/>.</summary>
	public enum DataGridViewVisualStyle
	{
		Standard,
		Simple,
		Flat,
		Blue,
		AutoBlue,
		Set1,
		Office2013,
		Office2007,
		Dark,
		Info,
		List,
		Edit,
		Highlight,
		Excel,
		Aqua,
		Use_All,
	}

	/// <summary>The viewer's grid.</summary>
	public class KmDataGridView : DataGridViewEx
	{
		private DataGridViewVisualStyle visualStyle;

		public KmDataGridView()
		{
			BackgroundColor = Gui.BackColor;
			BorderStyle = BorderStyle.None;
			RowHeadersVisible = false;
			AllowUserToAddRows = false;
			AllowUserToResizeRows = false;
		}

		public DataGridViewVisualStyle VisualStyle
		{
			get => visualStyle;
			set
			{
				visualStyle = value;
				var header = value == DataGridViewVisualStyle.Blue || value == DataGridViewVisualStyle.AutoBlue
					? Color.FromArgb(220, 235, 252) : Gui.DarkBackColor;
				EnableHeadersVisualStyles = false;
				ColumnHeadersDefaultCellStyle.BackColor = header;
			}
		}

		/// <summary>Sets the viewer's look (read-only rows, full-row selection).</summary>
		public void Init()
		{
			SelectionMode = DataGridViewSelectionMode.FullRowSelect;
			ReadOnly = true;
		}
	}
}
