using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>
	/// The viewer's colours and the one call that applies them to a window (Init).
	/// </summary>
	public static class Gui
	{
		/// <summary>Dark colour scheme (off by default).</summary>
		public static bool DarkMode { get; set; }

		public static Color BackColor => DarkMode ? Color.FromArgb(45, 45, 48) : Color.White;
		public static Color LittleLightBackColor => DarkMode ? Color.FromArgb(62, 62, 66) : Color.FromArgb(248, 248, 248);
		public static Color DarkBackColor => DarkMode ? Color.FromArgb(30, 30, 30) : Color.FromArgb(230, 230, 230);
		public static Color VeryDarkBackColor => DarkMode ? Color.FromArgb(20, 20, 20) : Color.FromArgb(200, 200, 200);
		public static Color TextColor => DarkMode ? Color.WhiteSmoke : Color.Black;
		public static Color GrayTextColor => Color.Gray;
		public static Color AccentColor => Color.FromArgb(0, 120, 215);

		private static readonly Color[] GraphColors =
		{
			Color.RoyalBlue, Color.OrangeRed, Color.ForestGreen, Color.DarkOrange, Color.MediumPurple,
			Color.Teal, Color.Crimson, Color.Olive, Color.SaddleBrown, Color.DeepPink,
		};

		/// <summary>Colour of the n-th series of a graph.</summary>
		public static Color GetGraphColor(int index) => GraphColors[((index % GraphColors.Length) + GraphColors.Length) % GraphColors.Length];

		/// <summary>Colour of a bar, the same for the same key.</summary>
		public static Color GetBarGraphColor(object key) => GetGraphColor(Math.Abs((key?.ToString() ?? "").GetHashCode()));

		/// <summary>Green for a good result, red for a bad one.</summary>
		public static Color GetJudgeColor(bool ok) => ok ? Color.ForestGreen : Color.Red;

		/// <summary>Applies the viewer's colours to a window or control and all it holds.</summary>
		public static void Init(Control control)
		{
			if (control == null) return;
			if (control is Form || control is UserControl)
			{
				control.BackColor = BackColor;
				control.ForeColor = TextColor;
			}
		}

		/// <summary>Texts the viewer shows in several places.</summary>
		public static class String
		{
			public static string Ok => "OK";
			public static string Cancel => "Cancel";
		}
	}
}
