using System;
using System.IO;
using System.Reflection;
using System.Text;

namespace Ralvero.Common
{
    /// <summary>引数なしの処理</summary>
    public delegate void Action();

    /// <summary>引数なしで値を返す処理</summary>
    public delegate TResult Func<out TResult>();

    /// <summary>Shift-JIS (code page 932)</summary>
    public static class SJis
    {
        static SJis()
        {
            // Mono serves code page 932 through its I18N assemblies; without them the text stays
            // readable as UTF-8.
            try { Encoding = Encoding.GetEncoding(932); }
            catch (Exception) { Encoding = new UTF8Encoding(false); }
        }

        public static Encoding Encoding { get; }
    }

    /// <summary>
    /// The library's own start-up state: its string table and where the running program lies.
    /// Internal, so that it never clashes with the Program class of a program that imports
    /// Ralvero.Common.
    /// </summary>
    internal static class Program
    {
        static readonly object _Lock = new object();
        static ResString _ResStr;

        /// <summary>Loads the library's string table once.</summary>
        public static void Init()
        {
            lock (_Lock)
            {
                if (_ResStr == null)
                {
                    _ResStr = new ResString(Properties.CommonResString.ResourceManager);
                }
            }
        }

        public static ResString ResStr
        {
            get
            {
                Init();
                return _ResStr;
            }
        }

        static Assembly EntryAssembly => Assembly.GetEntryAssembly();

        /// <summary>Product name of the running program (its assembly's product, else its file name).</summary>
        public static string ProductName
        {
            get
            {
                var asm = EntryAssembly;
                if (asm == null) { return Path.GetFileNameWithoutExtension(ExecutablePath); }
                var product = asm.GetCustomAttribute<AssemblyProductAttribute>()?.Product;
                return string.IsNullOrEmpty(product) ? asm.GetName().Name : product;
            }
        }

        /// <summary>Path of the running program; beside the loaded assemblies when there is no entry assembly.</summary>
        public static string ExecutablePath
            => EntryAssembly?.Location is string path && path.Length > 0
                ? path
                : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Ralvero.Common.dll");
    }
}
