using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// アプリケーションログ。
    /// Each line goes to the trace listeners (TraceView shows them) and, when Dir is set, is
    /// appended to a daily file "yyyyMMdd.log" in that folder.
    /// </summary>
    public static class Log
    {
        static readonly object _Lock = new object();

        /// <summary>Folder of the daily log files; null or empty writes no file.</summary>
        public static string Dir { get; set; }

        /// <summary>Raised for each line written (time stamp and text).</summary>
        public static event Action<DateTime, string> Added = delegate { };

        public static void Add(string msg) => Add("", msg, true);

        /// <param name="important">false marks a routine line: it is still written, but without the caller's method name.</param>
        public static void Add(string msg, bool important) => Add("", msg, important);

        public static void Add(string title, string msg) => Add(title, msg, true);

        public static void Add(string title, string msg, bool important)
        {
            var date = DateTime.Now;
            var sb = new StringBuilder();
            if (title.IsNullOrEmpty().Not()) { sb.Append(title).Append(' '); }
            sb.Append(msg);
            if (important)
            {
                var method = new StackFrame(2, false).GetMethod();
                if (method != null) { sb.Append("  <").Append(method.DeclaringType?.Name).Append('.').Append(method.Name).Append('>'); }
            }
            Write(date, sb.ToString());
        }

        public static void Add(Exception ex) => Add("ERR", ex?.ToString() ?? "", false);

        public static void Add(string title, Exception ex) => Add("ERR " + title, ex?.ToString() ?? "", false);

        public static void Add(string title, object obj) => Add(title, obj.GetDump(), false);

        static void Write(DateTime date, string line)
        {
            var text = date.ToString("HH:mm:ss.fff") + " " + line;
            Trace.WriteLine(text);
            Added(date, line);

            var dir = Dir;
            if (dir.IsNullOrEmpty()) { return; }
            lock (_Lock)
            {
                try
                {
                    Directory.CreateDirectory(dir);
                    File.AppendAllText(Path.Combine(dir, date.ToString("yyyyMMdd") + ".log"), text + Environment.NewLine, Encoding.UTF8);
                }
                catch (IOException) { }
                catch (UnauthorizedAccessException) { }
            }
        }
    }
}
