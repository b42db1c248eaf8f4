/*
 * A key for a machine made of its id and system number; Name is left out of both equality and the
 * hash, so entries that differ only in name compare equal.
 */
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.OperationForecastPlugin.Schedules
{
    struct McIdInfo : System.IEquatable<McIdInfo>
    {
        public string McId { get; set; }

        public int SystemNo { get; set; }

        public string Name { get; set; }

        /// <summary>
        /// False when McId is null or empty.
        /// </summary>
        public bool IsValidKey => !McId.IsNullOrEmpty();

        public bool Equals(McIdInfo other)
        {
            return McId == other.McId &&
                SystemNo == other.SystemNo;
        }

        public override bool Equals(object obj)
        {
            return obj is McIdInfo && Equals((McIdInfo)obj);
        }

        public override int GetHashCode()
        {
            // Combines the id's hash, or 0 for a null id, multiplied by 397, with the system
            // number by XOR.
            return ((McId != null ? McId.GetHashCode() : 0) * 397) ^ SystemNo;
        }
    }
}
