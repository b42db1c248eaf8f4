using System.Linq;
using System.Windows.Forms;
using GalleVio.Ai;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    /// <summary>
    /// The learning result shown in the result window: picking one from the server, changing its
    /// threshold and keeping it there.
    /// </summary>
    class ResultSeq
    {
        /// <summary>The result shown (an empty, invalid one until one is picked).</summary>
        public LearningResult Result { get; private set; } = new LearningResult();

        public LearningModelInfo ModelInfo { get; private set; } = new LearningModelInfo();

        /// <summary>The machine of the result (null when it is not a machine's, or not the user's).</summary>
        public MachineInfo Mc { get; private set; }

        /// <summary>Lets the user pick one of the server's results (newest first); null when none is picked.</summary>
        public static LearningResultKey SelectResultKey(IWin32Window owner)
        {
            var infos = Skin.Progress(ResStr(1), () => Program.Viewer.Service.GetAiLearningResultInfos());
            var form = new KmSelectForm<LearningResultInfo>();
            form.SetItems(infos.OrderByDescending(x => x.CreateDate), x => x.GetDisplayName() + "   " + x.CreateDate.ToYYMMDD_HHMM());
            if (form.ShowDialogAndDispose(owner).IsNotOk() || form.SelectedValue == null) return null;
            return form.SelectedValue.Key;
        }

        /// <summary>Shows a result the user picks; false when none is picked.</summary>
        public bool SelectResult(IWin32Window owner)
        {
            var key = SelectResultKey(owner);
            if (key == null) return false;
            Load(key);
            return true;
        }

        /// <summary>Reads the result and its model from the server.</summary>
        public void Load(LearningResultKey key)
        {
            if (key == null) return;
            Result = Program.Viewer.Service.GetAiLearningResult(key) ?? new LearningResult();
            ModelInfo = Result.Valid ? Program.Viewer.Service.GetAiLearningModelInfo(key) ?? new LearningModelInfo() : new LearningModelInfo();
            var mcId = Result.Info?.Mc?.McId;
            Mc = mcId.IsNullOrEmpty() ? null : Program.Viewer.GetMachineInfo(mcId);
        }

        /// <summary>Reads the result again while the server still works on it.</summary>
        public void RefreshIfBusy()
        {
            if (Result.Valid && Result.Info.IsBusy) Load(Result.Info.Key);
        }

        /// <summary>Keeps the threshold and the judgement switch on the server.</summary>
        public void UploadResult()
        {
            Result.Validate();
            Result.Refresh();
            Program.Viewer.Service.UpdateAiLearningResult(Result);
        }

        /// <summary>Goes back to the result the server keeps.</summary>
        public void ResetResult() => Load(Result.Info?.Key);

        /// <summary>Writes a shortcut file that opens this result.</summary>
        public void OutputShareConfig()
        {
            if (Result.Valid.Not()) return;
            var key = Result.Info.Key;
            var config = new AiResultShareConfig { Name = key.Name, No = key.No, Id = key.Id };
            if (Mc != null) config.McIds.Add(Mc.McId);
            ShareFileMngLib.OutputShareConfig(config);
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ResultSeq), no);
    }

    /// <summary>A shortcut to a learning result.</summary>
    public class AiResultShareConfig : DataShareConfigBase
    {
        public const string Guid = "9D3E7B1F-2C64-4A8E-B5F0-6E1A4C8D2B97";

        public override string ConfigGuid => Guid;

        public string Name { get; set; } = "";
        public int No { get; set; }
        public string Id { get; set; } = "";

        public LearningResultKey Key => new LearningResultKey(Name, No, Id);

        private IniFlow<AiResultShareConfig> CreateFlow()
        {
            var f = CreateBaseFlow(this);
            f.Add(x => x.Name, "");
            f.Add(x => x.No, 0);
            f.Add(x => x.Id, "");
            return f;
        }

        protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
    }
}
