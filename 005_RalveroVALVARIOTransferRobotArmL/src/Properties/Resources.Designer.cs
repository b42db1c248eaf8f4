namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Properties
{
    /// <summary>The plug-in's images (Properties/Resources.resx).</summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
            => resourceMan ??= new global::System.Resources.ResourceManager("Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Properties.Resources", typeof(Resources).Assembly);

        internal static global::System.Drawing.Bitmap edit => (global::System.Drawing.Bitmap)ResourceManager.GetObject("edit", resourceCulture);
    }
}
