namespace Ralvero.Common.Properties
{
    using System.Drawing;
    using System.Globalization;
    using System.Resources;

    /// <summary>Images of the library (blank placeholders).</summary>
    internal class Resources
    {
        static ResourceManager resourceMan;

        internal static ResourceManager ResourceManager
            => resourceMan ?? (resourceMan = new ResourceManager("Ralvero.Common.Properties.Resources", typeof(Resources).Assembly));

        internal static CultureInfo Culture { get; set; }

        static Bitmap Get(string name) => (Bitmap)ResourceManager.GetObject(name, Culture);

        internal static Bitmap Clear16 => Get(nameof(Clear16));
        internal static Bitmap copy => Get(nameof(copy));
        internal static Bitmap Tracking16 => Get(nameof(Tracking16));
    }

    /// <summary>The library's string table ("section_no_JP" / "section_no_EN").</summary>
    internal class CommonResString
    {
        static ResourceManager resourceMan;

        internal static ResourceManager ResourceManager
            => resourceMan ?? (resourceMan = new ResourceManager("Ralvero.Common.Properties.CommonResString", typeof(CommonResString).Assembly));
    }
}
