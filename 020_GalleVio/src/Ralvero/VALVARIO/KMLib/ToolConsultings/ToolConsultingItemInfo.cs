/*
 * Models one tool consultation as nested ConfigBase objects kept as ini text. An item holds the
 * posted content, the active proposal and trial, and a list of earlier proposal-and-trial pairs.
 * Each class builds an IniFlow on demand that binds its properties and child configs, and
 * ReadInner and WriteInner both hand the ini to that flow, so reading and writing walk the same
 * tree. Two enums track progress: the consultation stage and the trial state, whose extensions
 * give checks, a display name and a color.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using GalleVio;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.ToolConsultings
{
    /// <summary>相談する工具</summary>
    public class ToolConsultingToolInfo : ConfigBase
    {
        /// <summary>工具名</summary>
        public string Name { get; set; } = "";
        /// <summary>メーカー</summary>
        public string Maker { get; set; } = "";
        /// <summary>径</summary>
        public double Diameter { get; set; } = 0;
        /// <summary>刃数</summary>
        public int CutterCount { get; set; } = 0;

        /// <summary>
        /// A new IniFlow is built and bound to this instance each time the property is read, so
        /// ReadInner and WriteInner always work on the current object. Each Add pairs a property
        /// with a default that matches its initializer.
        /// </summary>
        private IniFlow<ToolConsultingToolInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingToolInfo>(this);
                flow.Add(x => x.Name, "");
                flow.Add(x => x.Maker, "");
                flow.Add(x => x.Diameter, 0);
                flow.Add(x => x.CutterCount, 0);
                return flow;
            }
        }

        /// <summary>
        /// Reading and writing go through the same flow, so a key added to the flow is both read
        /// and written, and the flow's bool result is passed back unchanged.
        /// </summary>
        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>加工条件 (値または範囲の文字列)</summary>
    public class ToolConsultingProcessConfigInfo : ConfigBase
    {
        /// <summary>送り速度</summary>
        public string ModalF { get; set; } = "";
        /// <summary>主軸回転数</summary>
        public string ModalS { get; set; } = "";
        /// <summary>周速</summary>
        public string ModalSMPerMin { get; set; } = "";
        /// <summary>1刃当たり送り</summary>
        public string CutterFeedRate { get; set; } = "";
        /// <summary>加工時間(分)</summary>
        public string Time { get; set; } = "";

        /// <summary>
        /// All five values are kept as strings with empty defaults, so a single value or a range is
        /// stored exactly as typed and nothing is parsed here.
        /// </summary>
        private IniFlow<ToolConsultingProcessConfigInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingProcessConfigInfo>(this);
                flow.Add(x => x.ModalF, "");
                flow.Add(x => x.ModalS, "");
                flow.Add(x => x.ModalSMPerMin, "");
                flow.Add(x => x.CutterFeedRate, "");
                flow.Add(x => x.Time, "");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>相談する設備</summary>
    public class ToolConsultingMcInfo : ConfigBase
    {
        /// <summary>設備ID</summary>
        public string McId { get; set; } = "";
        /// <summary>設備名</summary>
        public string McName { get; set; } = "";
        /// <summary>
        /// Company, Factory and LineName have no doc comment, but they are used both by McStr and
        /// by the ini flow.
        /// </summary>
        public string Company { get; set; } = "";
        public string Factory { get; set; } = "";
        public string LineName { get; set; } = "";
        /// <summary>主軸のシャンク形式</summary>
        public string ShankType { get; set; } = "";

        /// <summary>"会社 工場 ライン 設備名" (区切りを指定)</summary>
        public string McStr(string delimiter = " ")
            => string.Join(delimiter, new[] { Company, Factory, LineName, McName }.Where(x => string.IsNullOrEmpty(x) == false));

        /// <summary>
        /// McStr is not part of the flow; only the six properties registered here are stored. McStr
        /// example: Company "A", Factory empty, LineName "L1" and McName "M" with the default
        /// delimiter give "A L1 M", because empty and null parts are dropped before joining.
        /// </summary>
        private IniFlow<ToolConsultingMcInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingMcInfo>(this);
                flow.Add(x => x.McId, "");
                flow.Add(x => x.McName, "");
                flow.Add(x => x.Company, "");
                flow.Add(x => x.Factory, "");
                flow.Add(x => x.LineName, "");
                flow.Add(x => x.ShankType, "");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>相談する工程</summary>
    public class ToolConsultingProcessInfo : ConfigBase
    {
        /// <summary>工程名</summary>
        public string ProcessName { get; set; } = "";
        /// <summary>メインプログラム番号</summary>
        public string MainPrgNo { get; set; } = "";
        /// <summary>ワーク番号</summary>
        public string WorkPartsNo { get; set; } = "";
        /// <summary>ワーク名</summary>
        public string WorkPartsName { get; set; } = "";
        /// <summary>被削材</summary>
        public string Material { get; set; } = "";

        /// <summary>
        /// Every field is a string, including the main program number and the work part number, so
        /// leading zeros or letters stay as entered.
        /// </summary>
        private IniFlow<ToolConsultingProcessInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingProcessInfo>(this);
                flow.Add(x => x.ProcessName, "");
                flow.Add(x => x.MainPrgNo, "");
                flow.Add(x => x.WorkPartsNo, "");
                flow.Add(x => x.WorkPartsName, "");
                flow.Add(x => x.Material, "");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>工具提案</summary>
    public class ToolConsultingProposalInfo : ConfigBase
    {
        /// <summary>提案完了</summary>
        public bool Completed { get; set; } = false;
        /// <summary>提案内容</summary>
        public string Comment { get; set; } = "";

        /// <summary>
        /// Both properties are registered with defaults equal to their initializers, so a fresh
        /// object and the flow agree on what an empty proposal is.
        /// </summary>
        private IniFlow<ToolConsultingProposalInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingProposalInfo>(this);
                flow.Add(x => x.Completed, false);
                flow.Add(x => x.Comment, "");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>現場試運</summary>
    public class ToolConsultingTrialInfo : ConfigBase
    {
        /// <summary>試運の状態</summary>
        public ToolConsultingTrialState State { get; set; } = ToolConsultingTrialState.None;
        /// <summary>結果</summary>
        public string Comment { get; set; } = "";
        /// <summary>添付ファイル</summary>
        public List<ToolConsultingFileInfo> Files { get; set; } = new();

        /// <summary>
        /// The Files list is passed to AddConfigList under the name "Files". The flow is rebuilt on
        /// each access, so a new list assigned to Files is used by the next read or write.
        /// </summary>
        private IniFlow<ToolConsultingTrialInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingTrialInfo>(this);
                flow.Add(x => x.State, ToolConsultingTrialState.None);
                flow.Add(x => x.Comment, "");
                flow.AddConfigList(Files, "Files");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>工具相談の1件(投稿・提案・試運)</summary>
    public class ToolConsultingItemInfo : ConfigBase
    {
        /// <summary>投稿内容</summary>
        public ToolConsultingCurrentInfo Current { get; set; } = new();
        /// <summary>工具提案</summary>
        public ToolConsultingProposalInfo Proposal { get; set; } = new();
        /// <summary>現場試運</summary>
        public ToolConsultingTrialInfo Trial { get; set; } = new();
        /// <summary>前の提案と試運 (次の提案を求めた順)</summary>
        public List<ToolConsultingProposalHistory> Histories { get; set; } = new();

        /// <summary>
        /// The names Current, Proposal, Trial and Histories are the names used in the ini text, so
        /// renaming one would leave text that was already stored under the old name unread.
        /// </summary>
        private IniFlow<ToolConsultingItemInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingItemInfo>(this);
                // The flow receives the child instances held when it is built, so a replaced child
                // takes effect from the next read or write.
                flow.AddConfig(Current, "Current");
                flow.AddConfig(Proposal, "Proposal");
                flow.AddConfig(Trial, "Trial");
                flow.AddConfigList(Histories, "Histories");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        /// <summary>
        /// Only the posted content is validated; Proposal, Trial and Histories are not checked
        /// here.
        /// </summary>
        public override void Validate()
        {
            Current.Validate();
        }
    }

    /// <summary>前の提案と、その試運</summary>
    public class ToolConsultingProposalHistory : ConfigBase
    {
        /// <summary>
        /// These use the same classes and names as the Proposal and Trial of
        /// ToolConsultingItemInfo, so a history entry is stored like the item's current pair, minus
        /// Current.
        /// </summary>
        public ToolConsultingProposalInfo Proposal { get; set; } = new();
        public ToolConsultingTrialInfo Trial { get; set; } = new();

        private IniFlow<ToolConsultingProposalHistory> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingProposalHistory>(this);
                flow.AddConfig(Proposal, "Proposal");
                flow.AddConfig(Trial, "Trial");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>
    /// 工具相談の状態(大きいほど進んでいる)。画面の名前 (Init, Idle, Requested, Proposal, Started, Yet) は
    /// 同じ段階の別名。
    /// </summary>
    public enum ToolConsultingState
    {
        /// <summary>設定中</summary>
        Setting = 0,
        /// <summary>共有待ち</summary>
        ShareWait,
        /// <summary>工具持ち寄り相談</summary>
        Consulting,
        /// <summary>工具提案準備</summary>
        Proposed,
        /// <summary>現場試運待機</summary>
        Trial,
        /// <summary>工具確認待ち</summary>
        Tried,
        /// <summary>完了</summary>
        Completed,

        /// <summary>
        /// Each alias shares the value of a stage, so Init equals Setting (0) and Yet equals Tried
        /// (5). ToString on such a value may give either name, and a switch cannot list both as
        /// separate cases.
        /// </summary>
        Init = Setting,
        Idle = ShareWait,
        Requested = Consulting,
        Proposal = Proposed,
        Started = Trial,
        Yet = Tried,
    }

    /// <summary>現場試運の状態</summary>
    public enum ToolConsultingTrialState
    {
        /// <summary>試運なし</summary>
        None = 0,
        /// <summary>試運待ち</summary>
        Yet,
        /// <summary>試運済み(確認待ち)</summary>
        Commit,
        /// <summary>終了</summary>
        Closed,
    }

    /// <summary>
    /// IsTrial is true for Yet only, while IsTried and GetTrieds cover Commit and Closed, so None
    /// counts as neither. Name reads the "ToolConsultingTrialState" section at state + 1, so None
    /// reads entry 1 and Closed reads entry 4.
    /// </summary>
    public static class ToolConsultingTrialStateMixIn
    {
        /// <summary>試運を待っているか</summary>
        public static bool IsTrial(this ToolConsultingTrialState state) => state == ToolConsultingTrialState.Yet;

        /// <summary>試運が済んだか</summary>
        public static bool IsTried(this ToolConsultingTrialState state)
            => state == ToolConsultingTrialState.Commit || state == ToolConsultingTrialState.Closed;

        /// <summary>試運が済んだ状態</summary>
        public static List<ToolConsultingTrialState> GetTrieds()
            => new List<ToolConsultingTrialState> { ToolConsultingTrialState.Commit, ToolConsultingTrialState.Closed };

        /// <summary>状態の名前 (文字列表の "ToolConsultingTrialState" 節)</summary>
        public static string Name(this ToolConsultingTrialState state) => PipeApp.ResStr.Get("ToolConsultingTrialState", (int)state + 1);

        /// <summary>状態を表す背景色</summary>
        public static Color BackColor(this ToolConsultingTrialState state)
        {
            // Yet, Commit and Closed each get their own pale color; None and any undefined value
            // fall to the default (235, 235, 235).
            switch (state)
            {
                case ToolConsultingTrialState.Yet: return Color.FromArgb(255, 244, 204);
                case ToolConsultingTrialState.Commit: return Color.FromArgb(214, 234, 255);
                case ToolConsultingTrialState.Closed: return Color.FromArgb(214, 245, 214);
                default: return Color.FromArgb(235, 235, 235);
            }
        }
    }
}
