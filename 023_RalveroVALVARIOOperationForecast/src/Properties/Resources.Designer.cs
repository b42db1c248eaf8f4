namespace Ralvero.VALVARIO.OperationForecastPlugin.Properties
{
    /// <summary>The plug-in's images (Properties/Resources.resx).</summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
            => resourceMan ??= new global::System.Resources.ResourceManager("Ralvero.VALVARIO.OperationForecastPlugin.Properties.Resources", typeof(Resources).Assembly);

        internal static global::System.Drawing.Bitmap Mc => (global::System.Drawing.Bitmap)ResourceManager.GetObject("Mc", resourceCulture);

        internal static global::System.Drawing.Bitmap OperationManualImg32 => (global::System.Drawing.Bitmap)ResourceManager.GetObject("OperationManualImg32", resourceCulture);

        internal static global::System.Drawing.Bitmap OperationManualImg40 => (global::System.Drawing.Bitmap)ResourceManager.GetObject("OperationManualImg40", resourceCulture);

        internal static global::System.Drawing.Bitmap Refresh24 => (global::System.Drawing.Bitmap)ResourceManager.GetObject("Refresh24", resourceCulture);
    }
}
