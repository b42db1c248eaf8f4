using System.Drawing;

namespace Ralvero.VALVARIO.KMLib.Properties
{
	/// <summary>The library's images (blank placeholders: the originals are not in the tree).</summary>
	public static class Resources
	{
		/// <summary>The map-pin menu icon.</summary>
		public static Bitmap Pin => new Bitmap(16, 16);

		/// <summary>The terms-of-use menu icon.</summary>
		public static Bitmap TermsMenuIcon => new Bitmap(48, 48);
	}
}
