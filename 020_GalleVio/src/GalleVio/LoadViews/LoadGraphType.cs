using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Ralvero.VALVARIO.KMLib;

namespace GalleVio.LoadViews
{
    /// <summary>
    /// The graphs of the load-result app. The menu's names of a graph (time range, product list, Gantt charts)
    /// stand for the same value as the graph's own name.
    /// </summary>
    public enum LoadGraphType
    {
        TimeChart = 0,
        Load = 1,
        Operation = 2,
        OperationRate = 3,
        Volume = 4,
        Range = TimeChart,
        BarChartProductList = Volume,
        GanttChartForMachinery = Operation,
        GanttChartToolNo = Load,
        GanttChartProductName = OperationRate,
    }

    /// <summary>How the load-result graphs group the days (one bar per group).</summary>
    public enum LoadAggregateType
    {
        Daily,
        EveryWeek,
        MonthOnly,
    }

    /// <summary>What the load-result app asks the server for: machines and period.</summary>
    [DataContract]
    public class LoadViewsArgs
    {
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
        [DataMember] public DateTime BeginDate { get; set; }
        [DataMember] public DateTime EndDate { get; set; }
    }

    /// <summary>The operations of the machines in the period (what the load-result graphs draw).</summary>
    [DataContract]
    public class LoadViewData
    {
        [DataMember] public List<LoadViewOperation> Operations { get; set; } = new List<LoadViewOperation>();
    }

    /// <summary>One span of a machine's path in one operation state.</summary>
    [DataContract]
    public class LoadViewOperation
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public int PathNo { get; set; }
        [DataMember] public DateTime BeginDate { get; set; }
        [DataMember] public DateTime EndDate { get; set; }
        [DataMember] public OperationType Type { get; set; }
        [DataMember] public string PrgName { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public int ToolNo { get; set; } = -1;
        /// <summary>Spindle load in percent (NaN when not measured).</summary>
        [DataMember] public double Load { get; set; } = double.NaN;
        /// <summary>Pieces finished at the end of the span.</summary>
        [DataMember] public int VolumeCount { get; set; }
    }
}
