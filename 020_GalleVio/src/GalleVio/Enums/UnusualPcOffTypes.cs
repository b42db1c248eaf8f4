/*
 * Defines the kinds of abnormal PC shutdown and the ways of connecting to the server, and gives
 * each value a display name. Both Name extensions look up the enum's type name as the section and
 * its number as the entry in PipeApp.ResStr. When the lookup returns null or empty, they fall back
 * to the member name.
 */
namespace GalleVio.Enums
{
    /// <summary>PCの異常終了の種類(名前は文字列表の "UnusualPcOffEventType" 節の番号)</summary>
    public enum UnusualPcOffEventType
    {
        /// <summary>電源断</summary>
        PowerLoss = 0,
        /// <summary>強制終了</summary>
        ForcedShutdown,
        /// <summary>アプリの異常終了</summary>
        AppCrash,
    }

    /// <summary>サーバーへのつなぎ方(名前は文字列表の "ServerConnectionType" 節の番号)</summary>
    public enum ServerConnectionType
    {
        /// <summary>インターネット</summary>
        Internet = 0,
        /// <summary>社内ネットワーク</summary>
        Internal,
    }

    public static class UnusualPcOffTypesMixIn
    {
        public static string Name(this UnusualPcOffEventType type) => Name(nameof(UnusualPcOffEventType), (int)type, type.ToString());

        public static string Name(this ServerConnectionType type) => Name(nameof(ServerConnectionType), (int)type, type.ToString());

        /// <summary>文字列表の名前(ないときは列挙名)</summary>
        static string Name(string section, int no, string defaultName)
        {
            var name = PipeApp.ResStr.Get(section, no);
            // For example, ServerConnectionType.Internal with no text at number 1 of its section
            // returns "Internal".
            return string.IsNullOrEmpty(name) ? defaultName : name;
        }
    }
}
