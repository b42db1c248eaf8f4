namespace Ralvero.VALVARIO.MailNotifications.Properties
{
    /// <summary>The plug-in's images (Properties/Resources.resx).</summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
            => resourceMan ??= new global::System.Resources.ResourceManager("Ralvero.VALVARIO.MailNotifications.Properties.Resources", typeof(Resources).Assembly);

        internal static System.Drawing.Bitmap Add20 => (System.Drawing.Bitmap)ResourceManager.GetObject("Add20", resourceCulture);

        internal static System.Drawing.Bitmap Delete20 => (System.Drawing.Bitmap)ResourceManager.GetObject("Delete20", resourceCulture);

        internal static System.Drawing.Bitmap Edit20 => (System.Drawing.Bitmap)ResourceManager.GetObject("Edit20", resourceCulture);

        internal static System.Drawing.Bitmap Refresh24 => (System.Drawing.Bitmap)ResourceManager.GetObject("Refresh24", resourceCulture);

        /// <summary>The menu icon.</summary>
        internal static System.Drawing.Bitmap MailNotification => (System.Drawing.Bitmap)ResourceManager.GetObject("MailNotification", resourceCulture);
    }
}
