/*
 * Extension methods that derive new System.Drawing colours: blends and gradient lists, grayscale
 * and light/dark decisions taken from the Y value of ColorXyz, HTML hex strings, RGB inversion
 * with or without a gamma round trip, a matrix-based brightness inversion for colours and images,
 * and scaling of RGB or HSV channels. Grayscale, IsLight, ToBinary and BackToFore all rest on
 * ToXyz, so a change to the ColorXyz coefficients moves all of them together.
 */
using System.Drawing;
using System.Drawing.Imaging;

namespace Ralvero.Common.Data
{
	public static class ColorMixIn
	{
		#region Blend

		/// <summary>
		/// Each channel, alpha included, moves from color toward blendColor by ratio times their
		/// difference: R going from 100 to 200 at ratio 0.25 gives 125.
		/// </summary>
		public static Color Blend(this Color color, Color blendColor, double ratio)
		{
			if (ratio.IsBetween(0, 1).Not()) { throw new System.FormatException(); }

			var ia = color.A + ((blendColor.A - color.A).ToDbl() * ratio).ToInt();
			var ir = color.R + ((blendColor.R - color.R).ToDbl() * ratio).ToInt();
			var ig = color.G + ((blendColor.G - color.G).ToDbl() * ratio).ToInt();
			var ib = color.B + ((blendColor.B - color.B).ToDbl() * ratio).ToInt();

			return Color.FromArgb(ia, ir, ig, ib);
		}

		#endregion

		#region GetGradation

		public static System.Collections.Generic.IList<Color> GetGradation(this Color color, Color blendColor, int count)
		{
			var list = new System.Collections.Generic.List<Color>();
			for (var i = 0; i < count; i++)
			{
				// Ratios step evenly from 0 to 1, so count 3 gives 0, 0.5 and 1; count 1 yields
				// only color, and count 0 or less yields an empty list.
				list.Add(color.Blend(blendColor, count > 1 ? i.ToDbl() / (count - 1).ToDbl() : 0));
			}
			return list;
		}

		#endregion

		#region Type conversion

		public static ColorXyz ToXyz(this Color color) => new(color);

		public static Color ToGrayscale(this Color color)
		{
			// Y serves as the gray level; white gives 255 × 0.999, about 254.7, before rounding.
			var gray = color.ToXyz().Y.Round().ToInt().ToBetween(0, 255);
			return Color.FromArgb(gray, gray, gray);
		}

		public static Hsv ToHsv(this Color color) => new(color);

		/// <summary>
		/// Rebuilding from the ARGB values drops any named-colour identity, so ColorTranslator
		/// emits #RRGGBB instead of a colour name; alpha is lost.
		/// </summary>
		public static string ToHtml(this Color color) => ColorTranslator.ToHtml(Color.FromArgb(color.A, color.R, color.G, color.B));

		public static string ToHtml(this Color color, bool withAlpha)
		{
			if (withAlpha)
			{
				var r = color.R.ToString("X2");
				var g = color.G.ToString("X2");
				var b = color.B.ToString("X2");
				// Alpha goes last, giving #RRGGBBAA.
				var a = color.A.ToString("X2");
				return ("#" + r + g + b + a);
			}
			return color.ToHtml();
		}

		#endregion

		#region binary

		public static Color ToBinary(this Color color) => color.IsLight() ? Color.White : Color.Black;

		/// <summary>
		/// Pure green (Y about 167) counts as light and pure red (about 67) as dark; exactly 128
		/// counts as dark.
		/// </summary>
		public static bool IsLight(this Color color) => color.ToXyz().Y > 128;

		public static bool IsDark(this Color color) => color.IsLight().Not();

		#endregion

		#region invert

		public static Color Invert(this Color color)
		{
			var r = 255 - color.R;
			var g = 255 - color.G;
			var b = 255 - color.B;
			return Color.FromArgb(color.A, r, g, b);
		}

		/// <summary>
		/// A channel of 128 becomes about 74, then 181, then about 211, where plain Invert would
		/// give 127.
		/// </summary>
		public static Color InvertNaturally(this Color color) => color.Gamma(1.8).Invert().Gamma(1 / 1.8);

		public static Color Gamma(this Color color, double y)
		{
			// Alpha is kept; for positive y, 0 and 255 map to themselves and a y above 1 darkens
			// mid tones.
			System.Func<int, int> f = (s) => (255 * System.Math.Pow(s / 255.0, y)).Round().ToInt().ToBetween(0, 255);
			var r = f(color.R);
			var g = f(color.G);
			var b = f(color.B);
			return Color.FromArgb(color.A, r, g, b);
		}

		public static Color InvertBrightness(this Color color)
		{
			// Through Convert this gives R' = 255 − (G+B)/2, and likewise for G and B, while alpha
			// is kept: white turns black, and pure red becomes 255, about 128, about 128, so its
			// hue survives.
			var matrix = new ColorMatrix(new[]
			{
				new []{ 0f, -0.5f, -0.5f, 0f, 0f },
				new []{ -0.5f, 0f, -0.5f, 0f, 0f },
				new []{ -0.5f, -0.5f, 0f, 0f, 0f },
				new []{ 0f, 0f, 0f, 1f, 0f },
				new []{ 1f, 1f, 1f, 0f, 1f }
			});
			return color.Convert(matrix);
		}

		/// <summary>A copy of the image with each pixel's brightness inverted (for dark backgrounds).</summary>
		public static Bitmap InvertBrightness(this Image image)
		{
			var bmp = new Bitmap(image);
			for (var y = 0; y < bmp.Height; y++)
			{
				for (var x = 0; x < bmp.Width; x++)
				{
					bmp.SetPixel(x, y, bmp.GetPixel(x, y).InvertBrightness());
				}
			}
			return bmp;
		}

		private static Color Convert(this Color color, ColorMatrix matrix)
		{
			// Row i weights input R, G, B and A, and row 4 adds a constant times 255; column j is
			// the output channel.
			var r = color.R * matrix.Matrix00 + color.G * matrix.Matrix10 + color.B * matrix.Matrix20 + color.A * matrix.Matrix30 + 255 * matrix.Matrix40;
			var g = color.R * matrix.Matrix01 + color.G * matrix.Matrix11 + color.B * matrix.Matrix21 + color.A * matrix.Matrix31 + 255 * matrix.Matrix41;
			var b = color.R * matrix.Matrix02 + color.G * matrix.Matrix12 + color.B * matrix.Matrix22 + color.A * matrix.Matrix32 + 255 * matrix.Matrix42;
			var a = color.R * matrix.Matrix03 + color.G * matrix.Matrix13 + color.B * matrix.Matrix23 + color.A * matrix.Matrix33 + 255 * matrix.Matrix43;
			return Color.FromArgb(a.Round().ToInt().ToBetween(0, 255), r.Round().ToInt().ToBetween(0, 255), g.Round().ToInt().ToBetween(0, 255), b.Round().ToInt().ToBetween(0, 255));
		}

		public static Color InvertH(this Color color)
		{
			var hsv = color.ToHsv();
			hsv = hsv.InvertH();
			return hsv.ToColor();
		}

		#endregion

		#region Color Operations

		#region Deconstruct-Assign

		public static void Deconstruct(this Color color, out byte r, out byte g, out byte b)
		{
			r = color.R;
			g = color.G;
			b = color.B;
		}

		#endregion

		#region Operations

		/// <summary>
		/// Color.Aを指定した値に変更します。
		/// </summary>
		public static Color ChangeA(this Color color, byte a) => Color.FromArgb(a, color);

		/// <summary>
		/// Backに設定した色を、Foreに合わせます。
		/// Colorを白名黒で表し、Invertをして返します。
		/// </summary>
		public static Color BackToFore(this Color color) => color.ToBinary().Invert();

		public static Color Mul(this Color color, double value)
		{
			// Alpha is kept; a value of 0.5 turns 200 into 100.
			var r = (color.R * value).ToInt().ToBetween(0, 255);
			var g = (color.G * value).ToInt().ToBetween(0, 255);
			var b = (color.B * value).ToInt().ToBetween(0, 255);
			return Color.FromArgb(color.A, r, g, b);
		}

		public static Color MulS(this Color color, double valueS)
		{
			var hsv = color.ToHsv();
			hsv.Saturation = (hsv.Saturation * valueS.ToFloat()).ToBetween(0f, 1f);
			return hsv.ToColor();
		}

		public static Color MulV(this Color color, double valueV)
		{
			var hsv = color.ToHsv();
			hsv.Value = (hsv.Value * valueV.ToFloat()).ToBetween(0f, 1f);
			return hsv.ToColor();
		}

		#endregion

		#endregion
	}
}
