using System.Collections.Generic;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV;
using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;

namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Forms
{
    public sealed partial class CutResultOverlayForm
    {
        /// <summary>The tools the reference run used.</summary>
        private List<int> ToolMapUseTool { get; set; } = new List<int>();

        /// <summary>
        /// The run of a process as the server keeps it (with its high-speed sampling data of the chosen setting when
        /// that is overlaid); null when the server has no run then.
        /// </summary>
        private CutResult GetCutResult(ProcessEnd end)
        {
            var res = CutResult.ReadProcess(OverlayConfig.TargetMc, end, true);
            if (res == null || GetGraphDataConfig.DataType.IsHighSampling() == false)
            {
                return res;
            }
            var info = res.HighSamplingMeasInfos.MeasInfos.FirstOrDefault(x => x.CondId == GetGraphDataConfig.SelectedHighSpeedSampling.Id);
            using (var reader = new CutResultFileReader(res.BeginDate))
            {
                if (info != null) reader.ReadHighSamplingData(res, info);
            }
            return res;
        }

        /// <summary>Tells the user about a run that could not be overlaid (from any thread).</summary>
        private void Error(string message) => Program.ShowErrMsgBoxAsync(message);

        /// <summary>
        /// The choices of the value, tool and log number boxes from the latest run (the choice made is kept while
        /// it is still offered; "all" comes first for tools and log numbers).
        /// </summary>
        private void RefreshValueItems()
        {
            var values = TrendInfos;
            var value = cboValue.SelectedItem<int>();
            cboValue.Items.Set(Enumerable.Range(0, values.Count), x => values[x].Name);
            cboValue.SelectItem(value < values.Count ? value : 0);

            var path = NewPathResult;
            var tools = new List<int>() { Tool.InvalidNo }.Concat(ToolMapUseTool).Distinct().ToList();
            var tool = cboTools.Items.Count > 0 ? cboTools.SelectedItem<int>() : Tool.InvalidNo;
            cboTools.Items.Set(tools, x => x == Tool.InvalidNo ? ResStr(70) : ToolBase.NoToStr(x, NewResult?.Tools.ToolIsH ?? false));
            cboTools.SelectItem(tools.Contains(tool) ? tool : Tool.InvalidNo);

            var logNos = new List<int>() { PrgSpan.InvalidLogNo }.Concat((path?.PrgSpans ?? new List<PrgSpan>()).Select(x => x.LogNo).Where(x => x != PrgSpan.InvalidLogNo).Distinct().OrderBy(x => x)).ToList();
            var logNo = cboLogNo.Items.Count > 0 ? cboLogNo.SelectedItem<int>() : PrgSpan.InvalidLogNo;
            cboLogNo.Items.Set(logNos, x => x == PrgSpan.InvalidLogNo ? ResStr(70) : x.ToString());
            cboLogNo.SelectItem(logNos.Contains(logNo) ? logNo : PrgSpan.InvalidLogNo);
        }
    }
}
