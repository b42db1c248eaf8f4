using System.Runtime.Serialization;

namespace GalleVio.SqlServerModel
{
    /// <summary>ロゴを表示する国</summary>
    [DataContract]
    public class LogoUseCountry
    {
        /// <summary>国名(地域名)</summary>
        [DataMember]
        public string Name { get; set; } = "";
    }
}
