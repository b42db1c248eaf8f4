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
	}

	/// <summary>The emphasised button of a window (search, update…).</summary>
	public class PrimaryButton : KmButton
	{
		public PrimaryButton()
		{
			BackColor = Gui.AccentColor;
			ForeColor = Color.White;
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
		/// <summary>A double click folds the neighbouring panel away and back.</summary>
		public bool CanExpand { get; set; }
		public Color MouseOverBackColor { get; set; } = Color.Empty;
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
