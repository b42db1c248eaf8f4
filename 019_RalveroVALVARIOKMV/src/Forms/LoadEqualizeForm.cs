/*
 * A single-path window for equalizing cutting load over a loaded cut result and turning the
 * equalized feeds into NC program output. A cut result arrives by one of three routes: SetConfig
 * (machine, start date and tool), SetConfigFromShareConfig (a shared file), or the search dialog
 * via RefreshCutResult. Each route sets Result and rebuilds DisplayGraphItems. The tab supplies
 * numbered condition controls. Both the calculate and output buttons first pass CheckCondition,
 * then compute one result per condition and merge them onto the path at PathIndex. Editor updates
 * drive Draw, which enables controls only once Result is no longer the null result.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Dynamic;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.WorkMaterials;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs;
using Ralvero.VALVARIO.KMV.LoadEqualizeFuncs;
using GalleVio;
using GalleVio.AzureDb;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class LoadEqualizeForm : MdiChildFormBase, ILoadEqualizeTabOwner
    {
        /// <summary>
        /// Loaded on first access, which is only from btnSearch_Click, and kept for the form's
        /// lifetime; only entries whose major type passes IsMc() remain.
        /// </summary>
        private Lazy<List<MachineInfo>> AllMcs { get; } = new Lazy<List<MachineInfo>>(() =>
        {
            return Program.DbManager.GetMcList(false, true, false, false, true).Where(x => ((MachineInfoKey)x).MajorType.IsMc()).ToList();
        });

        /// <summary>
        /// Set true after CalcProgram returns without throwing in btnCalcPg_Click, restored from a
        /// shared file, and written back out with the shortcut.
        /// </summary>
        private bool Calculated { get; set; }

        public LoadEqualizeConfig Config { get; set; }

        /// <summary>
        /// Keyed by condition number, which starts at 1. CalcProgram also stores the merged path
        /// result under key 0.
        /// </summary>
        private Dictionary<int, LoadEqualizeResult> LoadEqResults { get; set; }

        public string MachineName { get; set; }

        /// <summary>
        /// Index into Result.PathResults used by CurrentPath. RefreshCutResult replaces it with the
        /// loaded result's TargetPathNo.
        /// </summary>
        private int PathIndex { get; set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public List<CutResultGraphDisplayItem> DisplayGraphItems { get; set; } = new List<CutResultGraphDisplayItem>();

        /// <summary>
        /// Starts as the null result, so Draw, Init and Load skip result-dependent work until a
        /// real cut result is assigned.
        /// </summary>
        public ICutResult Result { get; set; }

        public bool SearchEnabled { get; set; }

        /// <summary>
        /// Persists search choices between dialogs: copied into the search form before it opens and
        /// copied back only on OK.
        /// </summary>
        internal CutResultSearchConfig ResultConfig { get; set; } = new CutResultSearchConfig();

        public LoadEqualizeForm(int pathIndex)
        {
            this.InitializeComponent();

            // DesignModeの場合抜ける
            if (Program.IsDesignMode)
            {
                // In design mode the runtime services used below are not touched.
                return;
            }

            this.ChangeFont();
            Gui.Init(this);

            this.Config = new LoadEqualizeConfig();

            this.Result = new CutResultNull();

            this.PathIndex = pathIndex;

            // The saved ratio is looked up for this form under "EqSplitterRatio", defaulting to
            // 0.5. A missing or non-positive value also falls back to 0.5.
            var ratio = Program.EditedConfig.AppValues.Get(this, "EqSplitterRatio", 0.5);
            if (ratio.IsValue().Not() || ratio <= 0)
            {
                ratio = 0.5;
            }
            // With the designer width of 1264 and ratio 0.5, the splitter sits at 632.
            this.split.SplitterDistance = (this.pnlInfo.ClientSize.Width * ratio).Round(0).ToInt();

            this.LoadEqResults = new Dictionary<int, LoadEqualizeResult>();

            // Resource strings replace the designer placeholder texts.
            this.btnPrgOut.Text = ResStr(25);  // NCプログラム出力
            this.btnCalcPg.Text = ResStr(27);  // 演算
            this.Text = ResStr(42);  // 切削抵抗一定化
            this.capPgNo.Text = ResStr(62);  // 演算条件
            this.label2.Text = ResStr(63);  // 出力条件：測定全期間
            this.btnSearch.Text = ResStr(91); // 一定化対象選択

            // Passes this form as the ILoadEqualizeTabOwner, so the tab can read PathIndex and
            // IsMultiEqualize.
            this.tab.Init(this);

            Calculated = false;
        }

        public LoadEqualizeForm() : this(0)
        {
        }

        public override string MenuId
        {
            get
            {
                return GetMenuId();
            }
        }

        public static string GetMenuId()
        {
            return "CuttingForceStabilized";
        }

        #region accessor

        /// <summary>
        /// Precondition: Result is a real cut result and PathIndex lies within its PathResults.
        /// </summary>
        private PathResult CurrentPath
        {
            get
            {
                return this.Result.PathResults[this.PathIndex];
            }
        }

        /// <summary>
        /// Always false here, so the tab treats this form as equalizing a single path.
        /// </summary>
        bool ILoadEqualizeTabOwner.IsMultiEqualize
        {
            get
            {
                return false;
            }
        }

        int ILoadEqualizeTabOwner.PathIndex
        {
            get
            {
                return this.PathIndex;
            }
        }

        #endregion

        #region event

        private void btnCalcPg_Click(Object sender, EventArgs e)
        {
            try
            {
                CalcProgram();
                Calculated = true;
            }
            catch (Exception ex)
            {
                // The exception is recorded with SetErr first, so the parameterless ShowErrMsgBox
                // can report it.
                Program.SetErr(ex);
                Program.ShowErrMsgBox(MsgBoxButtons.OK);
            }
        }

        private void btnPrgOut_Click(Object sender, EventArgs e)
        {
            // With fileOutput true, CheckCondition always shows the output-info dialog and sets
            // OutPgCommentInfo, which OutputProgramCodes uses below.
            if (!CheckCondition(tab.TabNos, true))
            {
                return;
            }

            try
            {
                Skin.Progress(ResStr(3), () =>  // しばらくお待ち下さい
                {
                    var res = CalcResults();
                    // Condition numbers that the merged output actually uses; they are listed in
                    // the completion message.
                    var conditionNos = LoadEqualizeResult.UseConditionNo(res);

                    if (res == null)
                    {
                        return;
                    }
                    
                    // 出力するのは選択したPathResults[PathIndex]だけ
                    var mergedRes = LoadEqualizeResult.Merge(res, CurrentPath, new DateTimeRange() { BeginDate = this.Result.BeginDate, EndDate = this.Result.EndDate });
                    // Program files go to Config.OutputDirectory, which the output-info dialog may
                    // have just changed.
                    mergedRes.OutputProgramCodes(Config.OutputDirectory, this.Result, OutPgCommentInfo);

                    // Each used condition becomes ResStr(60) plus its number, one per line, e.g.
                    // conditions 1 and 3 give two lines.
                    var conditionStr = conditionNos.Select(x => ResStr(60) + x).JoinStr("\n");
                    MsgBox.Show((ResStr(6) + ResStr(61).FormatStr(Config.OutputDirectory, conditionStr)));  // 出力しました    (\p 条件{0}/{1}) 
                });
            }
            catch (Exception ex)
            {
                Program.ShowErrMsgBox(ex.Message, MsgBoxButtons.OK);
            }
        }

        private void btnSearch_Click(object sender, EventArgs e)
        {
            // The dialog works on a copy of ResultConfig, so cancelling leaves the stored search
            // settings unchanged.
            var frm = new CutResultSearchForm();
            frm.AllMcs = this.AllMcs.Value;
            frm.Config.CopyFrom(this.ResultConfig);

            if (frm.ShowDialogAndDispose().IsNotOk())
            {
                return;
            }

            ResultConfig.CopyFrom(frm.Config);

            var end = frm.SelectedProcess;

            Skin.Progress(ResStr(88), () =>  // 選択データ読出
            {
                // Loads the cut result starting at the chosen process's start date on the selected
                // machine. If loading fails, RefreshCutResult reports the error and the steps
                // below still run.
                RefreshCutResult(end.StartDate, this.ResultConfig.SelectedMachine);
                Result.CheckPrgNonShare();
                // Rebuilds the tabs and the result control for the newly loaded result.
                this.Init();
                this.editor.Update(false);
            });
        }

        #endregion

        #region method

        /// <summary>
        /// In calculate mode, CheckCondition returns true silently when there are no errors,
        /// warnings or conflicts; otherwise the user must confirm in the output-info dialog.
        /// </summary>
        public void CalcProgram()
        {
            if (!CheckCondition(tab.TabNos))
            {
                return;
            }

            Skin.Progress(ResStr(23), () =>  // 演算
            {
                var res = CalcResults();
                if (res == null)
                {
                    return;
                }
                // The dictionary is stored by reference, so the key-0 entry added below also lands
                // in LoadEqResults. The merge itself sees only the per-condition entries.
                this.LoadEqResults = res;

                var mergedRes = LoadEqualizeResult.Merge(this.LoadEqResults, this.Result.PathResults[this.PathIndex], new DateTimeRange() { BeginDate = this.Result.BeginDate, EndDate = this.Result.EndDate });
                res[0] = mergedRes;
                this.ctrlResult.CurrentPathResult = this.CurrentPath;
                // The selected tab index is 0-based while condition numbers start at 1, hence the
                // +1.
                this.ctrlResult.SetResults(res, this.tab.SelectedTabIndex + 1);
                this.ctrlResult.Draw();

                Toast.Show(ResStr(24));  // 演算を完了しました。
            });
        }

        /// <summary>
        /// Tab number n reads ConditionCtrls[n - 1]. An empty TabNos yields an empty dictionary,
        /// not null.
        /// </summary>
        private Dictionary<int, LoadEqualizeResult> CalcResults()
        {
            var res = new Dictionary<int, LoadEqualizeResult>();
            foreach (var conditionNo in this.tab.TabNos)
            {
                res[conditionNo] = this.tab.ConditionCtrls[conditionNo - 1].CalcProgram();
            }

            return res;
        }

        /// <summary>
        /// Collects each condition's check result and output program names. Only when no condition
        /// has errors does it compute results to add feed-rate and abnormal-path findings,
        /// conflicts and used condition numbers. The per-condition CalcProgram therefore runs here
        /// and again in CalcResults.
        /// </summary>
        private bool CheckCondition(List<int> conditionIndexes, bool fileOutput = false)
        {
            var outInfos = new Dictionary<int, LoadEqualizeOutInfo>();
            var prgNames = new List<string>();
            foreach (var conditionNo in conditionIndexes)
            {
                outInfos[conditionNo] = this.tab.ConditionCtrls[conditionNo - 1].CheckCondition();
                prgNames.AddRange(this.tab.ConditionCtrls[conditionNo - 1].OutputPrgNos());
            }

            Dictionary<string, Dictionary<int, List<int>>> conflict = new Dictionary<string, Dictionary<int, List<int>>>();
            List<int> outUses = new List<int>();
            // If any condition already has errors, conflict and outUses stay empty and the dialog
            // shows only those errors.
            if (outInfos.Any(x => x.Value.Error.Count > 0).Not())
            {
                var resDic = new Dictionary<int, LoadEqualizeResult>();
                foreach (var conditionNo in conditionIndexes)
                {
                    resDic[conditionNo] = this.tab.ConditionCtrls[conditionNo - 1].CalcProgram();
                    resDic[conditionNo].MaxFeedRateCheck(outInfos[conditionNo]);
                    resDic[conditionNo].AbnormalPathCheck(outInfos[conditionNo]);
                }

                conflict = LoadEqualizeResult.ConflictConditions(resDic);
                outUses = LoadEqualizeResult.UseConditionNo(resDic);
            }

            // Only calculation may skip the dialog. File output always goes on to the program
            // comment check and the dialog.
            if (fileOutput.Not())
            {
                if (outInfos.Values.Any(x => x.Error.Count > 0 || x.Warning.Count > 0).Not() && conflict.Count == 0)
                {
                    return true;
                }
            }

            // Cleared first, so a failed or cancelled check leaves no stale comment info for
            // btnPrgOut_Click.
            this.OutPgCommentInfo = null;
            var argw = new WorkMaterialSelectArgs()
            {
                SelectItems = Program.DbManager.GetWorkMaterialList(true),
                Categories = Program.DbManager.WorkMaterialCategorys,
            };
            // A false first item aborts the check. The second item carries the comment info used
            // when writing programs.
            var commentRes = McPgCheckSeq.CheckPrgCommentInfo(this, fileOutput, prgNames, this.Result, argw);

            if (commentRes.Item1.Not())
            {
                return false;
            }

            this.OutPgCommentInfo = commentRes.Item2;

            // The dialog edits a copy; Config takes the edits only when the user presses OK.
            var config = new LoadEqualizeConfig();
            config.CopyFrom(this.Config);
            var outRet = new LoadEqualizeOutInfoForm()
            {
                Config = config,
                OutInfos = outInfos,
                IsFileOutput = fileOutput,
                OutputTarget = outUses,
                ConflictInfos = conflict,
                PrgNames = prgNames,
            }.ShowDialogAndDispose(this) == DialogResult.OK;

            if (outRet)
            {
                this.Config.CopyFrom(config);
            }

            return outRet;
        }

        private void ConfigCtrlInit()
        {
            this.editor.Update(false);
        }

        /// <summary>
        /// Wired in the Load handler to every condition control's UpdateControlNotification, so
        /// edits there refresh the editor.
        /// </summary>
        public void Ctrl_Change(object sender, EventArgs e)
        {
            editor.Update();
        }

        /// <summary>
        /// Availability of every button and panel follows Result.IsNull. Condition controls are
        /// redrawn only when a result exists.
        /// </summary>
        private void Draw()
        {
            this.tab.AddBtnEnabled = this.Result.IsNull.Not();

            this.btnCalcPg.Enabled = this.Result.IsNull.Not();
            this.pnlResult.Visible = this.Result.IsNull.Not();
            this.btnSearch.Visible = this.SearchEnabled;
            this.outputShortcutFileCtrl1.Enabled = this.Result.IsNull.Not();

            if (this.Result.IsNull)
            {
                return;
            }

            foreach (var cond in this.tab.ConditionCtrls)
            {
                cond.Draw();
            }
        }

        private void editor_AfterUpdate(object sender, EventArgs e)
        {
            Draw();
        }

        private void editor_Validate(object sender, EventArgs e)
        {
            Config.Validate();
        }

        private void Init()
        {
            if (this.Result.IsNull)
            {
                return;
            }

            this.tab.InitTab();
            InitAndDraw();
        }

        #endregion

        /// <summary>
        /// Re-entrancy guard. If selecting a tab or result config raises ConfigNoChange again, the
        /// nested call returns at once.
        /// </summary>
        private bool DoConfigNoChange { get; set; }

        /// <summary>
        /// While true, ConfigNoChange events from the tab and result control are ignored.
        /// </summary>
        public bool Loading { get; set; }

        public OutPgCommentInfo OutPgCommentInfo { get; private set; }

        /// <summary>
        /// Keeps the tab and result control on the same condition. ConfigNo is 0-based for the
        /// result control and 1-based for the tab, so ConfigNo 0 selects tab 1. Negative numbers
        /// are ignored.
        /// </summary>
        private void Ctrl_ConfigNoChange(object sender, LoadEqualizeConditionNoEventArgs e)
        {
            if (this.Loading)
            {
                return;
            }

            if (e.ConfigNo < 0)
            {
                return;
            }

            if (this.DoConfigNoChange)
            {
                return;
            }

            try
            {
                this.DoConfigNoChange = true;
                // もし相手側が切り替わってしまっていたら、それに連動させる。

                this.tab.SelectTab(e.ConfigNo + 1);
                this.ctrlResult.SelectConfigNo(e.ConfigNo);

            }
            finally
            {
                this.DoConfigNoChange = false;
            }
        }

        private void InitAndDraw()
        {
            // Trends are built in the result's own length unit before the result control
            // initializes from them.
            Result.CreateDisplayTrends(Result.GetLengthUnitType());
            ctrlResult.Init();
        }

        private void LoadEqualizeForm_Load(object sender, EventArgs e)
        {
            if (MachineName.IsNullOrEmpty().Not())
            {
                // E.g. title T and machine name M give "T[M]".
                this.Text = "{0}[{1}]".FormatStr(this.Text, MachineName);
            }

            tab.ConfigNoChange += Ctrl_ConfigNoChange;
            ctrlResult.ConfigNoChange += Ctrl_ConfigNoChange;
            // Condition controls created after this point route their change notifications to
            // Ctrl_Change.
            tab.ConditionsCtrlCreated += (_, c) => c.Ctrl.UpdateControlNotification = ctrl => Ctrl_Change(ctrl, EventArgs.Empty);

            this.editor.StartEnterToTab(this);

            ConfigCtrlInit();

            ctrlResult.Config = Config;

            // OpenLoadEqualizeForm calls SetConfig before the form is added, so a result is
            // usually present by the time this handler runs.
            if (Result.IsNull.Not())
            {
                this.InitAndDraw();
            }

            this.editor.Update(false);
        }

        #region ファイル共有

        /// <summary>
        /// Snapshots the whole session: the equalize config, a clone of each condition's config and
        /// target spans, Calculated, machine id, begin date, cloned graph items and PathIndex. Draw
        /// disables this control while Result is null.
        /// </summary>
        private void outputShortcutFileCtrl1_OutputShortcut(object sender, EventArgs e)
        {
            var shareConfig = new LoadEqualizeShareConfig()
            {
                TargetType = TargetFormType.LoadEqualize,
            };

            shareConfig.LoadEqConfig.CopyFrom(Config);
            shareConfig.LoadEqConfitionConfigs.AddRange(tab.ConditionCtrls.Select(x => x.Config.CloneAndCast<LoadEqualizeConditionsConfig>()));
            shareConfig.TabPrgSpans.AddRange(tab.ConditionCtrls.Select(x => x.TargetSpans.Select(y => y.CloneAndCast<PrgSpan>()).ToList()));
            shareConfig.Calculated = Calculated;
            shareConfig.McId = Result.Mc.McId;
            shareConfig.BeginDate = Result.BeginDate;
            shareConfig.GraphDisplayItems = this.DisplayGraphItems.Select(x => x.CloneAndCast<CutResultGraphDisplayItem>()).ToList();
            shareConfig.PathIndex = this.PathIndex;

            if (ShareFileMngLib.OutputShareConfig(shareConfig).Not())
            {
                Program.ShowErrMsgBox(MsgBoxButtons.OK);
            }
        }

        /// <summary>
        /// Replaces Result and PathIndex, then rebuilds graph items from the first path's trends.
        /// Every trend gets a blue auto-scaled default with OrderNumber Int32.MaxValue, so
        /// unconfigured trends sort last. Any exception is shown in a message box instead of
        /// propagating.
        /// </summary>
        private void RefreshCutResult(DateTime cutBeginDate, MachineInfo info)
        {
            try
            {
                var result = CutResult.Create(cutBeginDate, info, Program.EditedConfig.LoadResultConfig);
                Result = result;
                PathIndex = Result.TargetPathNo;

                {
                    DisplayGraphItems.Clear();

                    var pathResult = Result.PathResults.First();
                    var trendInfos = pathResult.TrendInfos(Result);
                    Dictionary<CutResultTrendType, CutResultGraphDisplayItem> refDics = new Dictionary<CutResultTrendType, CutResultGraphDisplayItem>();

                    foreach (var trendInfo in trendInfos)
                    {
                        var item = new CutResultGraphDisplayItem()
                        {
                            TrendInfo = trendInfo,
                            IsAutoScale = true,
                            Color = Color.Blue,
                            OrderNumber = Int32.MaxValue,
                        };

                        DisplayGraphItems.Add(item);

                        // Only typed, non-abnormal trends can take saved graph settings. A second
                        // trend of the same type makes Add throw, which lands in the catch below.
                        if (trendInfo.TrendType.HasValue && trendInfo.IsAbnormalValue.Not())
                        {
                            refDics.Add(trendInfo.TrendType.Value, item);
                        }
                    }

                    foreach (var cfgItem in Program.EditedConfig.CutResultGraphLoadConfig.ConfigItems)
                    {
                        if (refDics.ContainsKey(cfgItem.TrendType))
                        {
                            refDics[cfgItem.TrendType].CopyFromConfigItem(cfgItem);
                        }
                    }

                    // OrderBy is stable, so items with equal order numbers keep their trend order.
                    DisplayGraphItems = DisplayGraphItems.OrderBy(x => x.OrderNumber).ToList();

                    // Guarantees at least one visible graph by showing the first item at order 0.
                    if (DisplayGraphItems.Any(x => x.Visible) == false)
                    {
                        var item = DisplayGraphItems.FirstOrDefault();
                        item.Visibles[0] = true;
                        item.OrderNumber = 0;
                        item.IsAutoScale = true;
                    }
                }
            }
            catch (Exception ex)
            {
                MsgBox.Show(string.Format(ResStr(89), ex.Message), ResStr(90));  // 共有ファイル読込 エラー
            }
        }

        /// <summary>
        /// Builds a fresh load result from a copy of the program's load config with the given tool
        /// number and a copy of the machine. It then sets the shared program config's
        /// ModalFBackEnabled before copying that config into this form.
        /// </summary>
        internal void SetConfig(MachineInfo targetMc, DateTime cutBeginDate, int toolNo)
        {
            var loadResult = new LoadResult();
            loadResult.Config.CopyFrom(Program.EditedConfig.LoadResultConfig);
            loadResult.Config.ToolNo = toolNo;

            var mc = new MachineInfo();
            mc.CopyFrom(targetMc);

            loadResult.Config.TargetMc = mc;

            var result = new CutResult(loadResult);

            result.LoadCutResult(targetMc.McId, cutBeginDate, null);
            Result = result;
            // Machine name parts are joined with commas and later appended to the title in the
            // Load handler.
            MachineName = result.Mc.McStr(",");
            Program.Config.LoadEqualize.Conditions.ModalFBackEnabled = true;
            this.Config.CopyFrom(Program.Config.LoadEqualize);

            this.RefreshDisplayGraphItems();
        }

        /// <summary>
        /// Restores a shared session inside a cancelable progress: the result, Calculated, the
        /// graph items matched against the current trends, and each condition tab. Tabs are added
        /// when the saved list is longer than the existing one. TabPrgSpans must have at least as
        /// many entries as LoadEqConfitionConfigs.
        /// </summary>
        internal void SetConfigFromShareConfig(LoadEqualizeShareConfig config, MachineInfo targetMc)
        {
            Skin.ExceptionMsg(() =>  // SetConfigFromShareConfig 例外エラー
            {
                Skin.CancelableProgress(ResStr(86), 0, (cancelObj) =>  // 共有ファイル読込
                {
                    var loadResult = new LoadResult();
                    loadResult.Config.CopyFrom(Program.EditedConfig.LoadResultConfig);

                    var mc = new MachineInfo();
                    mc.CopyFrom(targetMc);

                    loadResult.Config.TargetMc = mc;

                    var result = new CutResult(loadResult);
                    result.LoadFromShareCutResultInfo(config, cancelObj);
                    Result = result;
                    MachineName = result.Mc.McStr(",");
                    Calculated = config.Calculated;
                    Program.Config.LoadEqualize.Conditions.ModalFBackEnabled = true;
                    this.Config.CopyFrom(Program.Config.LoadEqualize);

                    config.GraphDisplayItems = CutResultGraphDisplayItem.CreateGraphDisplayItems(config.GraphDisplayItems, Result.TargetPathResult.TrendInfos(Result));
                    DisplayGraphItems.Clear();
                    DisplayGraphItems.AddRange(config.GraphDisplayItems.Select(x => x.CloneAndCast<CutResultGraphDisplayItem>()));

                    for (int i = 0; i < config.LoadEqConfitionConfigs.Count; i++)
                    {
                        if (tab.ConditionCtrls.ContainsIndex(i).Not())
                        {
                            tab.AddTab(true);
                        }

                        tab.ConditionCtrls[i].Config.CopyFrom(config.LoadEqConfitionConfigs[i]);
                        tab.ConditionCtrls[i].ConfigCtrlInit();
                        // The loop variable i is shared by all iterations. Without this copy,
                        // every AfterLoadAct would see i's final value, equal to Count.
                        var configIndex = i;
                        tab.ConditionCtrls[i].AfterLoadAct = ctrl =>
                        {
                            ctrl.TargetSpans = config.TabPrgSpans[configIndex];
                            ctrl.SetHighLight(config.TabPrgSpans[configIndex]);
                            ctrl.SetTargetLoadCombobox(config.LoadEqConfitionConfigs[configIndex].TargetLoad);
                        };
                        // Spans, highlight and target load are applied now and again through
                        // AfterLoadAct once the control has loaded.
                        tab.ConditionCtrls[i].TargetSpans = config.TabPrgSpans[i];
                        tab.ConditionCtrls[i].SetHighLight(config.TabPrgSpans[i]);
                        tab.ConditionCtrls[i].SetTargetLoadCombobox(config.LoadEqConfitionConfigs[i].TargetLoad);
                    }
                });
            });
        }

        /// <summary>
        /// Same rebuild as in RefreshCutResult, but based on the target path's trends, with each
        /// saved setting copied field by field.
        /// </summary>
        private void RefreshDisplayGraphItems()
        {
            this.DisplayGraphItems.Clear();

            Dictionary<CutResultTrendType, CutResultGraphDisplayItem> refDics = new Dictionary<CutResultTrendType, CutResultGraphDisplayItem>();

            var trendInfos = Result.TargetPathResult.TrendInfos(Result);
            foreach (var trendInfo in trendInfos)
            {
                var item = new CutResultGraphDisplayItem()
                {
                    TrendInfo = trendInfo,
                    IsAutoScale = true,
                    Color = Color.Blue,
                    OrderNumber = Int32.MaxValue,
                };

                this.DisplayGraphItems.Add(item);

                if (trendInfo.TrendType.HasValue && trendInfo.IsAbnormalValue.Not())
                {
                    refDics.Add(trendInfo.TrendType.Value, item);
                }
            }

            foreach (var cfgItem in Program.EditedConfig.CutResultGraphLoadConfig.ConfigItems)
            {
                if (refDics.ContainsKey(cfgItem.TrendType))
                {
                    var destItem = refDics[cfgItem.TrendType];
                    destItem.OrderNumber = cfgItem.OrderNumber;
                    destItem.Colors = cfgItem.Colors.ToList().AsFixed();
                    destItem.IsAutoScale = cfgItem.IsAutoScale;
                    destItem.Max = cfgItem.Maximum;
                    destItem.Min = cfgItem.Minimum;
                    destItem.Visibles[0] = cfgItem.Visible;
                    destItem.IsColorSet = cfgItem.IsColorSet;
                }
            }

            this.DisplayGraphItems = this.DisplayGraphItems.OrderBy(x => x.OrderNumber).ToList();

            if (DisplayGraphItems.Any(x => x.Visible) == false)
            {
                var item = DisplayGraphItems.FirstOrDefault();
                item.Visibles[0] = true;
                item.OrderNumber = 0;
                item.IsAutoScale = true;
            }
        }

        /// <summary>
        /// Saved spans beyond the existing tabs are skipped rather than creating new tabs.
        /// </summary>
        internal void SetHighLight(LoadEqualizeShareConfig config)
        {
            for (int i = 0; i < config.TabPrgSpans.Count; i++)
            {
                if (tab.ConditionCtrls.ContainsIndex(i).Not())
                {
                    continue;
                }

                tab.ConditionCtrls[i].TargetSpans = config.TabPrgSpans[i];
                tab.ConditionCtrls[i].SetHighLight(config.TabPrgSpans[i]);
            }
        }

        #endregion

        public static void OpenLoadEqualizeForm(int pathIndex, MachineInfo mcInfo, DateTime cutBeginDate, int toolNo)
        {
            // プログラミングからの呼び出しがWPFからの呼び出しに該当するので、InvokeでMainFormにフォーム生成を投げる。
            Program.MainForm.Invoke((Action)(() =>
            {
                // Invoke runs this block on the main form's thread and waits for it. SetConfig
                // completes before AddChildForm, so the form loads with its result already set.
                Skin.Progress(ResStr(93), () =>  // 条件を読み込んでいます
                {
                    var form = new LoadEqualizeForm(pathIndex);
                    form.SetConfig(mcInfo, cutBeginDate, toolNo);

                    Program.AddChildForm(form);
                });
            }));
        }

        /// <summary>
        /// Looks up numbered strings under this form's class name.
        /// </summary>
        private static string ResStr(int no)
        {
            return Program.ResStr.Get(nameof(LoadEqualizeForm), no);
        }
    }
}
