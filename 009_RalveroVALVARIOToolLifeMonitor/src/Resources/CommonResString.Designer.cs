namespace Ralvero.VALVARIO.ToolLifeMonitor.Resources
{
    /// <summary>
    /// The plug-in's string table (CommonResString.resx, keys Section_No_JP / Section_No_EN), read through
    /// <see cref="ViewerPlugin.ResStr"/>.
    /// </summary>
    internal class CommonResString
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
            => resourceMan ??= new global::System.Resources.ResourceManager("Ralvero.VALVARIO.ToolLifeMonitor.Resources.CommonResString", typeof(CommonResString).Assembly);
    }
}
