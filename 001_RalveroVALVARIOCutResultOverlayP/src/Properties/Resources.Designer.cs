namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Properties
{
    /// <summary>The plug-in's images (Properties/Resources.resx).</summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
            => resourceMan ??= new global::System.Resources.ResourceManager("Ralvero.VALVARIO.CutResultOverlayPlugin.Properties.Resources", typeof(Resources).Assembly);

        internal static global::System.Drawing.Bitmap ArrowBottom14B => (global::System.Drawing.Bitmap)ResourceManager.GetObject("ArrowBottom14B", resourceCulture);

        internal static global::System.Drawing.Bitmap Excel20 => (global::System.Drawing.Bitmap)ResourceManager.GetObject("Excel20", resourceCulture);

        internal static global::System.Drawing.Bitmap Graph24 => (global::System.Drawing.Bitmap)ResourceManager.GetObject("Graph24", resourceCulture);
    }
}
