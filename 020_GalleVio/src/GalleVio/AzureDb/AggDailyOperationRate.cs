/*
 * Carries one machine's aggregated operation rate for one day as a serializable data contract.
 * McId starts as an empty string rather than null.
 */
using System;
using System.Runtime.Serialization;

namespace GalleVio.AzureDb
{
    /// <summary>機械の日ごとの稼働率(集計)</summary>
    [DataContract]
    public class AggDailyOperationRate
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime Date { get; set; }
        /// <summary>稼働率(%)</summary>
        [DataMember] public double OperationRate { get; set; }
    }
}
