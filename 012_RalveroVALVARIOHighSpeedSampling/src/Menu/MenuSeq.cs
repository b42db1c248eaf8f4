using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Services;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Menu
{
    /// <summary>
    /// The list side of the settings window: the machines picked (kept in the ini) and the
    /// high-speed sampling settings the server holds for them.
    /// </summary>
    internal class MenuSeq
    {
        public Config Config => ViewerPlugin.Config;

        /// <summary>The settings of the picked machines, by machine and name.</summary>
        public List<HighSpeedSamplingSetting> Settings { get; private set; } = new List<HighSpeedSamplingSetting>();

        /// <summary>Raised after the settings were read again.</summary>
        public event EventHandler Changed = delegate { };

        public void Init() => Refresh();

        public void Term() => ViewerPlugin.WriteConfig();

        /// <summary>The machines that can be picked.</summary>
        public List<MachineInfo> GetMachineInfos() => Service.GetMachineInfos();

        /// <summary>The machines of the ids (those the user can still pick).</summary>
        public List<MachineInfo> GetMachineInfos(List<string> mcIds) => GetMachineInfos().Where(x => mcIds.Contains(x.McId)).ToList();

        /// <summary>Reads the settings of the picked machines from the server.</summary>
        public void Refresh()
        {
            Settings = Config.McIds.Count == 0
                ? new List<HighSpeedSamplingSetting>()
                : Program.Viewer.Service.SearchHighSpeedSamplingSettings(new SearchHighSpeedSamplingSettingArgs { McIds = Config.McIds.ToList() })
                    .OrderBy(x => x.EquipmentName).ThenBy(x => x.SettingName).ToList();
            Changed(this, EventArgs.Empty);
        }

        /// <summary>
        /// Checks the setting against the machine's other settings: only one enabled setting may
        /// measure a main program of a machine. isOk is false when enabled others do; their ids are
        /// the ones to disable.
        /// </summary>
        public static (bool isOk, List<string> disableList) CheckOtherMeasSetting(HighSpeedSamplingSetting setting, List<HighSpeedSamplingSetting> dbSettings)
        {
            if (setting.IsEnabled.Not())
                return (true, new List<string>());
            var others = (dbSettings ?? new List<HighSpeedSamplingSetting>())
                .Where(x => x.Id != setting.Id && x.McId == setting.McId && x.IsEnabled && x.MainPrgNo == setting.MainPrgNo)
                .Select(x => x.Id)
                .ToList();
            return (others.Any().Not(), others);
        }

        /// <summary>The setting's contents as markdown for the detail view ("" when none is selected).</summary>
        public string CreateDetailString(HighSpeedSamplingSetting item)
        {
            if (item == null)
                return "";
            var d = item.Detail;
            var sb = new StringBuilder();
            sb.AppendLine("### " + item.SettingName);
            sb.AppendLine();
            sb.AppendLine($"- {ResStr(1)}: {item.EquipmentName}");
            sb.AppendLine($"- {ResStr(2)}: {item.UpdateTime.ToYYMMDD_HHMM(false)}");
            sb.AppendLine($"- {ResStr(3)}: {(d.MeasDevice == HighSamplingMeasDevice.McUnit ? ResStr(4) : ResStr(5))}");
            sb.AppendLine($"- {ResStr(6)}: {d.DataSaveSpanMsec} msec");
            sb.AppendLine();
            sb.AppendLine("---");
            sb.AppendLine(ResStr(7));
            foreach (var (p, i) in d.ProgramDetails.AndIndex())
            {
                var spans = p.SelectedSpans.GroupBy(x => x.PrgName).Select(g => $"{g.Key} N{g.Min(x => x.BlockNo)}-N{g.Max(x => x.BlockNo)}");
                sb.AppendLine($"- {i + 1}: {spans.JoinStr(", ")}");
            }
            sb.AppendLine();
            sb.AppendLine("---");
            sb.AppendLine(ResStr(8));
            foreach (var a in d.AxisDetails.Where(x => x.CheckValid(d.MeasDevice)))
            {
                var threshold = a.IsEnabledThreshold ? $" / {ResStr(9)} {a.Threshold}" : "";
                var filter = a.NoiseFilterEnabled ? $" / {d.NoiseFilterType.Name()}({d.NoiseFilterDataLength})" : "";
                sb.AppendLine($"- {a.DisplayName(d.MeasDevice)}: {a.DisplayDataName(d.MeasDevice)}{filter}{threshold}");
            }
            return sb.ToString();
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(MenuSeq), no);
    }
}
