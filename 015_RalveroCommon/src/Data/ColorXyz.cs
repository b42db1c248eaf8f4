/*
 * Holds a colour as three doubles X, Y and Z, either built from RGB with fixed weight rows or set
 * directly. The values convert to and from a comma-separated string, a list and an array.
 * ColorMixIn reads only Y, as a brightness measure.
 */
using System.Drawing;

namespace Ralvero.Common.Data
{
	///<summary>
	///CIE1931表色系に於いて色空間c座標で表された三刺激値をXYZ表色系と呼ぶ
	///RGB表色系からXYZ表色系への近似値は、(0.478, 0.299, 0.175)や(0.490, 0.310, 0.2)等が出回っている
	///(0.478, 0.299, 0.175)
	///(0.263, 0.655, 0.081)
	///(0.23, 0.69, 0.08)
	///(0.2126, 0.7152, 0.0722) JIS X 9220:1998 附属書5_4.15.3.2
	///</summary>
	public struct ColorXyz : IStringConvertable
	{
		public double X { get; set; }
		public double Y { get; set; }
		public double Z { get; set; }

		#region 構築

		public ColorXyz(double x, double y, double z)
		{
			this = new();
			this.X = x;
			this.Y = y;
			this.Z = z;
		}

		public ColorXyz(Color color)
		{
			this = new();
			this.X = 0.478 * color.R + 0.299 * color.G + 0.175 * color.B;
			// The Y weights sum to 0.999, so white gives about 254.7 and black gives 0, which
			// keeps Y on roughly the 0..255 scale of the input.
			this.Y = 0.263 * color.R + 0.655 * color.G + 0.081 * color.B;
			this.Z = 0.020 * color.R + 0.160 * color.G + 0.908 * color.B;
		}

		#endregion

		#region IStringConvertable

		public void FromString(string str)
		{
			// Reads the three values by position, in the format that ToString writes.
			var ss = str.Split(',');
			this.X = ss.ValueOrDefault(0).ToDbl();
			this.Y = ss.ValueOrDefault(1).ToDbl();
			this.Z = ss.ValueOrDefault(2).ToDbl();
		}

		public override string ToString() => new double[] { this.X, this.Y, this.Z }.JoinStr(",");

		#endregion

		#region Deconstruct-Assign

		public void Deconstruct(out double x, out double y, out double z)
		{
			x = this.X;
			y = this.Y;
			z = this.Z;
		}

		/// <summary>
		/// Needs at least three items; any extra items are ignored.
		/// </summary>
		public void CopyFrom(System.Collections.Generic.IList<double> items)
		{
			this.X = items[0];
			this.Y = items[1];
			this.Z = items[2];
		}

		#endregion

		#region 型変換

		public System.Collections.Generic.List<double> ToList() => new() { this.X, this.Y, this.Z };
		public double[] ToArray() => new[] { this.X, this.Y, this.Z };

		#endregion
	}
}
