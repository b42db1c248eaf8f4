namespace Ralvero.Valvario.TORDAVEX.Properties
{
    internal partial class Resources
    {
        /// <summary>
        /// The client's string table (keys Section_No_JP / Section_No_EN, read through ClientApp.ResStr).
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
        internal class CommonResString
        {
            private static global::System.Resources.ResourceManager resourceMan;

            internal static global::System.Resources.ResourceManager ResourceManager
            {
                get
                {
                    if (object.ReferenceEquals(resourceMan, null))
                    {
                        resourceMan = new global::System.Resources.ResourceManager("Ralvero.Valvario.TORDAVEX.Properties.Resources.CommonResString", typeof(CommonResString).Assembly);
                    }
                    return resourceMan;
                }
            }
        }
    }
}
