/*
 * Maps a boolean lubrication flag held as text to its display label, with "True" giving WET and
 * "False" giving DRY.
 */
using System.Collections.Generic;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMV.DataSources.InpcMeasurements
{
    /// <summary>
    /// 潤滑
    /// </summary>
    class Lubrication
    {
        public static Dictionary<bool, string> Infos { get; } = new Dictionary<bool, string>
        {
            { false, "DRY" }, 
            { true, "WET" }, 
        };

        /// <summary>
        /// 潤滑を表示用文字列に変換する
        /// </summary>
        public static string Text(string str)
        {
            if (str.IsNullOrEmpty()) return string.Empty;
            // Empty or non-boolean text such as "1" yields an empty string rather than a failed
            // dictionary lookup.
            if (!bool.TryParse(str, out bool bl)) return string.Empty;
            return Infos[bl];
        }
    }
}
