namespace Ralvero.VALVARIO.KML.Machine.Focas.Properties
{
    /// <summary>
    /// The library's string table (read through FocasEx.ResStr).
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    internal class FocasResString
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Ralvero.VALVARIO.KML.Machine.Focas.Properties.FocasResString", typeof(FocasResString).Assembly);
                }
                return resourceMan;
            }
        }
    }
}
