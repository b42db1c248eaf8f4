using System;
using Ralvero.Common;
using Ralvero.Common.Data;

namespace GalleVio
{
    /// <summary>
    /// The library's string table (keys Section_No_JP / Section_No_EN) and the way its models raise errors.
    /// </summary>
    public static class PipeApp
    {
        static readonly Lazy<ResString> _ResStr = new Lazy<ResString>(() => new ResString(Properties.GalleVioResString.ResourceManager));

        public static ResString ResStr => _ResStr.Value;

        /// <summary>Throws msg as the user's error.</summary>
        public static void ThrowException(string msg) => Ralvero.Common.Data.Err.Common.ThrowException(msg);
    }
}
