/*
 * Declares two helper types nested in the time chart view: one derives visibility from two flags,
 * and one bundles a graph index, an operation and two drawing flags.
 */
using System.Windows;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.TimeChartFuncs;
using Steema.TeeChart;

namespace Ralvero.VALVARIO.KMV.Controls
{
    public partial class TimeChartView : LoadViewBase
    {
        protected class GraphVisible
        {
            public bool Checked { get; set; }
            public bool PrgNoRefine { get; set; }
            /// <summary>
            /// True only when both flags are set, so clearing either one hides the graph.
            /// </summary>
            public bool Visible => Checked && PrgNoRefine;
        }

        internal class TimeChartOpeInfo
        {
            public GraphIndexInfo IndexInfo { get; set; }
            public Operation Operation { get; set; }
            public bool ForImage { get; set; }
            public bool FrameOnly { get; set; }
        }
    }
}
