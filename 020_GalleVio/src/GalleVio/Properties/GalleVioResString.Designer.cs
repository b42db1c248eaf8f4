namespace GalleVio.Properties
{
    /// <summary>
    /// The library's string table (read through PipeApp.ResStr).
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    internal class GalleVioResString
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("GalleVio.Properties.GalleVioResString", typeof(GalleVioResString).Assembly);
                }
                return resourceMan;
            }
        }
    }
}
