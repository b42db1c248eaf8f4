namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Properties
{
    /// <summary>The plug-in's images (Properties/Resources.resx).</summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
            => resourceMan ??= new global::System.Resources.ResourceManager("Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Properties.Resources", typeof(Resources).Assembly);

        /// <summary>The menu icon of the automatic learning.</summary>
        internal static System.Drawing.Bitmap AutoLearning => (System.Drawing.Bitmap)ResourceManager.GetObject("AutoLearning", resourceCulture);

        /// <summary>The menu icon of the learning results.</summary>
        internal static System.Drawing.Bitmap AiResult => (System.Drawing.Bitmap)ResourceManager.GetObject("AiResult", resourceCulture);

        internal static System.Drawing.Bitmap ProcessData => (System.Drawing.Bitmap)ResourceManager.GetObject("ProcessData", resourceCulture);

        internal static System.Drawing.Bitmap Reset15 => (System.Drawing.Bitmap)ResourceManager.GetObject("Reset15", resourceCulture);

        internal static System.Drawing.Bitmap ResultDetail => (System.Drawing.Bitmap)ResourceManager.GetObject("ResultDetail", resourceCulture);
    }
}
