using System.Collections.Generic;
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

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>加工条件</summary>
    public class ToolConsultingProcessConfigInfo : ConfigBase
    {
        /// <summary>送り速度</summary>
        public double ModalF { get; set; } = 0;
        /// <summary>主軸回転数</summary>
        public double ModalS { get; set; } = 0;
        /// <summary>周速</summary>
        public double ModalSMPerMin { get; set; } = 0;
        /// <summary>1刃当たり送り</summary>
        public double CutterFeedRate { get; set; } = 0;
        /// <summary>加工時間</summary>
        public double Time { get; set; } = 0;

        private IniFlow<ToolConsultingProcessConfigInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingProcessConfigInfo>(this);
                flow.Add(x => x.ModalF, 0);
                flow.Add(x => x.ModalS, 0);
                flow.Add(x => x.ModalSMPerMin, 0);
                flow.Add(x => x.CutterFeedRate, 0);
                flow.Add(x => x.Time, 0);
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

        private IniFlow<ToolConsultingMcInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingMcInfo>(this);
                flow.Add(x => x.McId, "");
                flow.Add(x => x.McName, "");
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
        /// <summary>被削材</summary>
        public string WorkMaterial { get; set; } = "";

        private IniFlow<ToolConsultingProcessInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingProcessInfo>(this);
                flow.Add(x => x.ProcessName, "");
                flow.Add(x => x.WorkMaterial, "");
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

        private IniFlow<ToolConsultingItemInfo> Flow
        {
            get
            {
                var flow = new IniFlow<ToolConsultingItemInfo>(this);
                flow.AddConfig(Current, "Current");
                flow.AddConfig(Proposal, "Proposal");
                flow.AddConfig(Trial, "Trial");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        public override void Validate()
        {
            Current.Validate();
        }
    }

    /// <summary>工具相談の状態(大きいほど進んでいる)</summary>
    public enum ToolConsultingState
    {
        Init = 0,
        Idle,
        Yet,
        /// <summary>設定中</summary>
        Setting,
        /// <summary>共有待ち</summary>
        ShareWait,
        Requested,
        Started,
        /// <summary>工具持ち寄り相談</summary>
        Consulting,
        Proposal,
        /// <summary>工具提案準備</summary>
        Proposed,
        /// <summary>現場試運待機</summary>
        Trial,
        /// <summary>工具確認待ち</summary>
        Tried,
        /// <summary>完了</summary>
        Completed,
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

    public static class ToolConsultingTrialStateMixIn
    {
        /// <summary>試運を待っているか</summary>
        public static bool IsTrial(this ToolConsultingTrialState state) => state == ToolConsultingTrialState.Yet;

        /// <summary>試運が済んだか</summary>
        public static bool IsTried(this ToolConsultingTrialState state)
            => state == ToolConsultingTrialState.Commit || state == ToolConsultingTrialState.Closed;
    }
}
