using System.Collections.Generic;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches
{
    /// <summary>
    /// Extension methods giving McIndicatorGraphValueType display names from resources.
    /// </summary>
    public static class McIndicatorGraphValueTypeMinxIn
    {
        /// <summary>
        /// Gets all enumeration constants
        /// </summary>
        /// <returns>Enumeration constants</returns>
        public static List<McIndicatorGraphValueType> GetAll()
        {
            return Info.GetAll();
        }

        /// <summary>
        /// Returns the value for the key "Name" from 
        /// the enumeration constant in the current culture.
        /// </summary>
        /// <param name="state">An enumeration constant</param>
        /// <returns>The value</returns>
        public static string Name(this McIndicatorGraphValueType state)
        {
            // Picks the current culture's text, so the result can change when the UI language
            // changes.
            return Info[state].GetValue<string>("Name");
        }

        /// <summary>
        /// Returns the value for the key "Name" from 
        /// the enumeration constant in the specified culture.
        /// </summary>
        /// <param name="state">An enumeration constant</param>
        /// <param name="lang">An ISO 639-2/T three-letter language code (ENG, SWE, ...).</param>
        /// <returns>The value</returns>
        public static string Name(this McIndicatorGraphValueType state, string lang)
        {
            return Info[state].GetValue("Name", lang);
        }

        /// <summary>
        /// Built once when the class is first used and shared by every call; entries are looked up
        /// in Program.ResStr under the enum's type name, so renaming the enum changes the lookup
        /// key.
        /// </summary>
        private static EnumInfo<McIndicatorGraphValueType> Info { get; } = new EnumInfo<McIndicatorGraphValueType>(Program.ResStr, nameof(McIndicatorGraphValueType));
    }
}
