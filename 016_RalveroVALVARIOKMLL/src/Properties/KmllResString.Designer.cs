namespace Ralvero.VALVARIO.KMLL.Properties
{
    /// <summary>
    /// The library's string table (read through Program.ResStr).
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    internal class KmllResString
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Ralvero.VALVARIO.KMLL.Properties.KmllResString", typeof(KmllResString).Assembly);
                }
                return resourceMan;
            }
        }
    }
}
