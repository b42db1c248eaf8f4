namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Properties
{
    /// <summary>The plug-in's images (Properties/Resources.resx).</summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
            => resourceMan ??= new global::System.Resources.ResourceManager("Ralvero.VALVARIO.HighSpeedSamplingPlugin.Properties.Resources", typeof(Resources).Assembly);

        /// <summary>The back arrow of the edit bar.</summary>
        internal static System.Drawing.Bitmap ArrowLeft => (System.Drawing.Bitmap)ResourceManager.GetObject("ArrowLeft", resourceCulture);

        /// <summary>The down arrow of the detail panel.</summary>
        internal static System.Drawing.Bitmap ArrowBottom14B => (System.Drawing.Bitmap)ResourceManager.GetObject("ArrowBottom14B", resourceCulture);

        /// <summary>The menu icon.</summary>
        internal static System.Drawing.Bitmap HighSampling => (System.Drawing.Bitmap)ResourceManager.GetObject("HighSampling", resourceCulture);
    }
}
