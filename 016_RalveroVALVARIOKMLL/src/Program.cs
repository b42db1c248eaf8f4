using System;
using Ralvero.Common;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL
{
    /// <summary>
    /// The library's own start-up state: its string table and its log (the program's Ralvero.Common log).
    /// </summary>
    public static class Program
    {
        static readonly Lazy<ResString> _ResStr = new Lazy<ResString>(() => new ResString(Properties.KmllResString.ResourceManager));

        public static ResString ResStr => _ResStr.Value;

        public static void AddLog(string msg) => Log.Add(msg);

        /// <param name="logMessage">false writes a routine line (without the caller's name).</param>
        public static void AddLog(string msg, bool logMessage) => Log.Add(msg, logMessage);

        public static void AddLog(string title, string msg, bool logMessage = true) => Log.Add(title, msg, logMessage);

        /// <summary>A routine line (every refresh and I/O read).</summary>
        public static void AddDetailLog(string title, string msg) => Log.Add(title, msg, false);

        /// <summary>Logs the message and throws it as an InvalidOperationException.</summary>
        public static void ThrowException(string message)
        {
            Log.Add("ERR", message, false);
            throw new InvalidOperationException(message);
        }
    }
}
