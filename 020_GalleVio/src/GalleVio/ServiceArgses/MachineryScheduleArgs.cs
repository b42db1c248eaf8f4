/*
 * Argument data contracts to search the schedules of a set of machines within a date range, and to
 * replace the schedules of a set of machines with a new list.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using GalleVio.SqlServerModel;

namespace GalleVio.ServiceArgses
{
    /// <summary>設備の加工予定の検索 (the schedules of the machines that overlap the period)</summary>
    [DataContract]
    public class SearchMachineryScheduleArgs
    {
        /// <summary>
        /// Starts empty, so objects built in code send an empty list rather than null.
        /// </summary>
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
        [DataMember] public DateTime FromDate { get; set; }
        [DataMember] public DateTime ToDate { get; set; }
    }

    /// <summary>設備の加工予定の登録 (replaces the machines' schedules)</summary>
    [DataContract]
    public class UpdateMachineryScheduleArgs
    {
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
        [DataMember] public List<MachinerySchedule> Schedules { get; set; } = new List<MachinerySchedule>();
    }
}
