using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using GalleVio.Ai;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    /// <summary>What the wizard pages ask of any learning sequence.</summary>
    interface ICommonLearningSeq
    {
        /// <summary>The settings every kind of learning has (normalisation, ratio, program…).</summary>
        CommonLearningConfig CommonConfig { get; }

        /// <summary>The name of a learnt column.</summary>
        string GetColName(int index);

        void Validate();

        /// <summary>The pages of the wizard, in order.</summary>
        List<Type> GetPages();

        /// <summary>Whether the page applies to the settings now.</summary>
        bool IsValidPage(Type pageType);

        /// <summary>Starts the learning (or keeps the settings of an automatic one).</summary>
        void Learn();

        KeyValueList<string, string> GetNameAndValues();
    }

    /// <summary>Tools of a machine by number (its first path's tool list).</summary>
    static class ToolsReader
    {
        public static Dictionary<int, Tool> Read(MachineInfo mc)
        {
            if (mc == null) return new Dictionary<int, Tool>();
            var db = Program.Viewer.DbManager;
            db.ReadTools(mc.McId);
            return db.ToolInfos.GetPathTools(0).Items.GroupBy(x => x.No).ToDictionary(x => x.Key, x => x.First());
        }
    }

    /// <summary>
    /// 自動学習の設定: for one machine, whether the server learns its runs automatically, the
    /// period, trends and tools it learns from, and how (the automatic learning wizard).
    /// </summary>
    class AutoLearningSeq : ICommonLearningSeq
    {
        public AutoLearningConfig Config { get; private set; } = new AutoLearningConfig();

        public CommonLearningConfig CommonConfig => Config;

        /// <summary>The machine whose settings are edited (null until picked).</summary>
        public MachineInfo Mc { get; private set; }

        /// <summary>The machine's tools by number.</summary>
        public Dictionary<int, Tool> Tools { get; private set; } = new Dictionary<int, Tool>();

        /// <summary>The machines whose learning can be set (machine tools).</summary>
        public List<MachineInfo> GetMachineInfos() => Program.Viewer.GetMachineInfos(false).Where(x => x.MajorType.IsMc()).ToList();

        /// <summary>Picks the machine and reads its settings from the server (new ones when it has none).</summary>
        public void SelectMc(MachineInfo mc)
        {
            Mc = mc;
            var config = mc == null ? null : Program.Viewer.Service.GetAiAutoLearningConfig(mc.McId);
            Config = config ?? new AutoLearningConfig();
            Config.McId = mc?.McId ?? "";
            Tools = ToolsReader.Read(mc);
        }

        public string GetColName(int index) => Config.TrendInfos.ValueOrDefault(index)?.NameWithUnit ?? "";

        public void Validate() => Config.Validate();

        public List<Type> GetPages() => new List<Type>
        {
            typeof(McPage), typeof(AutoLearningEnabledPage), typeof(DatePage), typeof(TrendTypesForAutoPage), typeof(FilterForAutoPage),
            typeof(NormalizationParamPage), typeof(LearningRatioPage), typeof(AiSelectPage), typeof(SettingEndPage),
        };

        /// <summary>With the learning off only the machine, the switch and the end page apply.</summary>
        public bool IsValidPage(Type pageType)
            => Config.Enabled || pageType == typeof(McPage) || pageType == typeof(AutoLearningEnabledPage) || pageType == typeof(SettingEndPage);

        /// <summary>Keeps the settings on the server, which then learns the machine's runs by them.</summary>
        public void Learn()
        {
            if (Mc == null) Program.ThrowException(ResStr(1));
            Validate();
            Skin.Progress(ResStr(2), () => Program.Viewer.Service.SetAiAutoLearningConfig(Config));
            Toast.Show(ResStr(3));
        }

        public KeyValueList<string, string> GetNameAndValues() => InfoStrings.Create(this);

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(AutoLearningSeq), no);
    }

    /// <summary>
    /// 複数設備の自動学習の設定 (several machines learnt together by one setting).
    /// </summary>
    class MultiAutoLearningSeq : ICommonLearningSeq
    {
        public MultiAutoLearningConfig Config { get; } = new MultiAutoLearningConfig();

        public CommonLearningConfig CommonConfig => Config;

        public string GetColName(int index) => Config.TrendInfos.ValueOrDefault(index)?.NameWithUnit ?? "";

        public void Validate() => Config.Validate();

        public List<Type> GetPages() => new List<Type>
        {
            typeof(MultiAutoPage), typeof(FilterForMultiAutoPage), typeof(NormalizationParamPage), typeof(LearningRatioPage),
            typeof(AiSelectPage), typeof(SettingEndPage),
        };

        public bool IsValidPage(Type pageType) => true;

        /// <summary>Keeps the settings on the server (the machines are learnt again by them).</summary>
        public void Learn()
        {
            Validate();
            if (Config.Id.IsNullOrEmpty()) Config.Id = Guid.NewGuid().ToString();
            Skin.Progress(ResStr(1), () => Program.Viewer.Service.SetAiMultiAutoLearningConfig(Config, Config.McIds.ToList()));
            Toast.Show(ResStr(2));
        }

        public KeyValueList<string, string> GetNameAndValues()
        {
            var list = new KeyValueList<string, string>();
            list.Add(ResStr(3), Config.Name);
            list.Add(ResStr(4), Config.McIds.JoinStr(", "));
            return list;
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(MultiAutoLearningSeq), no);
    }

    /// <summary>
    /// 学習の設定 (一回の学習・推論): where the data comes from (<see cref="SearchConfig"/>), which of
    /// it is normal or abnormal, how it is learnt (<see cref="Config"/>), and the data read for the
    /// wizard's pages (<see cref="Result"/>).
    /// </summary>
    class LearningSeq : ICommonLearningSeq
    {
        public LearningConfig Config => ViewerPlugin.Config.Learning;

        public SearchConfig SearchConfig => ViewerPlugin.Config.Search;

        public CommonLearningConfig CommonConfig => Config;

        /// <summary>The data read for the settings.</summary>
        public SearchResult Result { get; } = new SearchResult();

        /// <summary>The learnt result the settings came from, for inference only.</summary>
        public LearningResultKey ModelKey { get; private set; }

        /// <summary>The machine of the data (null for CSV data).</summary>
        public MachineInfo Mc => SearchConfig.SrcDataType.IsCutResult() ? Program.Viewer.GetMachineInfo(SearchConfig.McId) : null;

        private Dictionary<int, Tool> tools;

        /// <summary>The tools of the data's machine by number.</summary>
        public Dictionary<int, Tool> Tools => tools ??= ToolsReader.Read(Mc);

        /// <summary>"T1:φ10" for the tool the data is limited to ("" when none).</summary>
        public string ToolText => Config.ToolNoValid ? Tools.ValueOrDefault(Config.ToolNo)?.ToolNoStrWithToolDia(":") ?? "T" + Config.ToolNo : "";

        /// <summary>Lets the user limit the data to one of the machine's tools (or none).</summary>
        public void SelectTool(IWin32Window owner)
        {
            var form = new KmSelectForm<int>();
            form.SetItems(new[] { Tool.InvalidNo }.Concat(Tools.Keys.OrderBy(x => x)),
                x => x == Tool.InvalidNo ? ResStr(1) : Tools[x].ToolNoStrWithToolDia(":") + " " + Tools[x].Name);
            if (form.ShowDialogAndDispose(owner).IsNotOk()) return;
            Config.ToolNo = form.SelectedValue;
        }

        /// <summary>Forgets the settings entered (the source kind stays).</summary>
        public void ClearConfig()
        {
            var src = SearchConfig.SrcDataType;
            Config.Clear();
            SearchConfig.Clear();
            SearchConfig.SrcDataType = src;
            Config.SrcDataType = src;
            ModelKey = null;
            tools = null;
        }

        /// <summary>
        /// Takes the settings of a learnt result the user picks (for inference only, its model is
        /// used); false when none is picked.
        /// </summary>
        public bool RefreshByResult(IWin32Window owner, bool isTestOnly)
        {
            var key = ResultSeq.SelectResultKey(owner);
            if (key == null) return false;
            var result = Skin.Progress(ResStr(2), () => Program.Viewer.Service.GetAiLearningResult(key));
            Config.CopyFrom(result.Config);
            SearchConfig.CopyFrom(result.Info.GetSearchConfig());
            Config.SrcDataType = SearchConfig.SrcDataType;
            ModelKey = isTestOnly ? key : null;
            tools = null;
            return true;
        }

        public string GetColName(int index) => Result.ColNames.ValueOrDefault(SearchConfig.SrcDataType.IsProcess() ? index : Config.CsvColIndexes.ValueOrDefault(index, index)) ?? "";

        public void Validate()
        {
            Config.SrcDataType = SearchConfig.SrcDataType;
            Config.Validate();
            SearchConfig.Validate();
        }

        public List<Type> GetPages() => new List<Type>
        {
            typeof(StartPage), typeof(McAndDatePage), typeof(ProcessPage), typeof(CsvDirPage), typeof(HighSamplingPage),
            typeof(TrendTypesPage), typeof(FilterPage), typeof(LogNoPage), typeof(SimulatedNgDataPage), typeof(GroupingPage),
            typeof(WaveMatchingPage), typeof(RowPage), typeof(NormalizationParamPage), typeof(DivisionPage), typeof(LearningRatioPage),
            typeof(AiSelectPage), typeof(SettingEndPage),
        };

        /// <summary>The pages of the data's source; learning pages are left out for inference only.</summary>
        public bool IsValidPage(Type pageType)
        {
            var src = SearchConfig.SrcDataType;
            if (pageType == typeof(McAndDatePage)) return src.IsCutResult();
            if (pageType == typeof(ProcessPage) || pageType == typeof(FilterPage) || pageType == typeof(LogNoPage) || pageType == typeof(RowPage)) return src.IsProcess();
            if (pageType == typeof(CsvDirPage) || pageType == typeof(WaveMatchingPage)) return src.IsCsv();
            if (pageType == typeof(HighSamplingPage)) return src.IsHighSampling();
            if (pageType == typeof(TrendTypesPage)) return src.IsHighSampling().Not();
            if (pageType == typeof(SimulatedNgDataPage) || pageType == typeof(NormalizationParamPage) || pageType == typeof(DivisionPage)
                || pageType == typeof(LearningRatioPage) || pageType == typeof(AiSelectPage))
            {
                return Config.IsTestOnly.Not();
            }
            return true;
        }

        /// <summary>Sends the settings and the data to the server, which learns (or infers) and keeps the result.</summary>
        public void Learn()
        {
            Validate();
            if (Config.OkItemKeys.Any().Not()) Program.ThrowException(ResStr(3));
            var key = Skin.Progress(ResStr(4), () =>
            {
                var args = new StartAiLearningArgs
                {
                    Config = Config.CloneAndCast(),
                    SearchConfigText = SearchConfig.ToConfigString(),
                    ModelKey = ModelKey,
                    ColNames = Enumerable.Range(0, Config.ColCount).Select(GetColName).ToList(),
                    Items = Result.GetLearningData(this),
                    Mc = new ModelMcInfo(Mc),
                    ToolText = ToolText,
                };
                return Program.Viewer.Service.StartAiLearning(args);
            });
            MsgBox.Show(ResStr(5).FormatStr(key?.Name ?? ""));
        }

        public KeyValueList<string, string> GetNameAndValues() => InfoStrings.Create(this);

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(LearningSeq), no);
    }
}
