/*
 * Extension helpers for WPF Size: tuple deconstruction, conversion to an integer
 * System.Drawing.Size, and area.
 */
using Ralvero.Common.Data;
using System.Windows;

namespace Ralvero.Common.Wpf
{
    public static class SizeMixIn
    {
        /// <summary>
        /// Lets a Size be split into width and height in one deconstructing assignment.
        /// </summary>
        public static void Deconstruct(this Size size, out double width, out double height)
        {
            width = size.Width;
            height = size.Height;
		}

        public static System.Drawing.Size ToSizeI(this Size pt)
        {
            return new System.Drawing.Size(pt.Width.Round(0).ToInt(), pt.Height.Round(0).ToInt());
        }

        public static double Area(this Size size)
        {
            return size.Width * size.Height;
        }
    }
}
