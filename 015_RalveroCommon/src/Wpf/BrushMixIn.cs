/*
 * Color helpers for WPF brushes. Only a SolidColorBrush has a single color to report, so other
 * brushes, null included, map to Transparent. BackToFore returns non-solid brushes as they were
 * passed in.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Ralvero.Common.Wpf
{
    public static class BrushMixIn
    {
        public static System.Windows.Media.Color ToColor(this Brush brush)
        {
            var solidBrush = brush as SolidColorBrush;
            if (solidBrush != null)
            {
                return solidBrush.Color;
            }

            // わからない場合は透明を返す
            return Colors.Transparent;
        }

        public static System.Drawing.Color ToDrawingColor(this Brush brush)
        {
            return brush.ToColor().ToDrawingColor();
        }

        public static Brush BackToFore(this Brush brush)
        {
            var solidBrush = brush as SolidColorBrush;
            if (solidBrush != null)
            {
				// A new brush is created, leaving the passed one unmodified.
				return new SolidColorBrush(solidBrush.Color.BackToFore());
			}
            return brush;
        }
    }
}
