/*
 * Lets one control act as the search-condition editor for many history data types by implementing
 * each generic editor interface explicitly, one region per condition type. Each region keeps its
 * own condition object, copies it onto shared controls in ConfigToCtl, reads the controls back in
 * CtlToConfig, and pages results from Program.Service in GetData, turning each row into a column
 * object with ToColumns. Controls such as dateRangeCtrl, sortColumnCtrl and pnlMcSearch are shared
 * by the types, while SetConditionVisibility shows only the extra controls a type needs. GetData
 * reads Config rather than the controls, so CtlToConfig has to run before it for on-screen edits
 * to reach the search.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Collections;
using System.Data;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMV.DataSources;
using GalleVio;
using GalleVio.SqlServerModel;
using GalleVio.WcfClass;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using Ralvero.VALVARIO.KMV.Controls;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class HistoryDataSearchConditionEditor :
        ConfigCtlBase,
        IHistoryDataSearchConditionEditor<AggregateSearchCondition>,
        IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>,
        IHistoryDataSearchConditionEditor<HobSearchCondition>,
        IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>,
        IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>,
        IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>,
        IHistoryDataSearchConditionEditor<PhotoSearchCondition>,
        IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>,
        IHistoryDataSearchConditionEditor<AlarmSearchCondition>,
        IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>,
        IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>,
        IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>,
        IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>,
        IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>,
        IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>,
        IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>,
        IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>,
        IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>,
        IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>,
        IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>,
        IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>,
        IHistoryDataSearchConditionEditor<ToolingListSearchCondition>,
        IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>
    {

        #region CraneInspection

        // Empties the condition held by CraneInspection.Config in place, so later reads of it see
        // the cleared state.
        void IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>.Reset()
        {
            // 初期化
            CraneInspection.Config.Clear();
        }

        // Hands validation to the condition object, so any rule it enforces surfaces from this
        // call.
        void IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>.Validate()
        {
            // バリデーション
            CraneInspection.Config.Validate();
        }
        #endregion


        #region Hob

        // Returns this object typed as the Hob interface, so the explicitly implemented members
        // below can be reached by name inside the class.
        private IHistoryDataSearchConditionEditor<HobSearchCondition> Hob { get => this; }

        // Created once with the editor and never replaced; Reset and CtlToConfig change this same
        // object, so any holder of a reference sees the updates.
        HobSearchCondition IHistoryDataSearchConditionEditor<HobSearchCondition>.Config { get; } = new();

        // Hob searches report the LatestHobCuttingCondition message type.
        MessageType IHistoryDataSearchConditionEditor<HobSearchCondition>.Type => MessageType.LatestHobCuttingCondition;

        void IHistoryDataSearchConditionEditor<HobSearchCondition>.ConfigToCtl()
        {
            // Reads the live Hob condition, not a copy, so both the copy-out and the control
            // writes below start from its current state.
            var config = Hob.Config;

            // LatestCuttingCondition
            LatestCuttingCondition.Config.CopyFrom(config);
            // The hob condition is first copied into the LatestCuttingCondition editor, which then
            // fills its own controls, so the shared cutting fields show the hob condition's values
            // before the hob-only ranges are filled.
            LatestCuttingCondition.ConfigToCtl();

            // Sort
            this.SetSortColumn<HobColumns>(config.SortColumn, config.Acending);

            // 工作機械
            ctrlModule.TitleChecked = config.Module.Enabled;
            // Each range control gets its checkbox from Enabled and its values from the stored Min
            // and Max, together with the condition's matching Range value as the third argument;
            // the next nine pairs repeat this for the other hob fields.
            ctrlModule.SetValue(config.Module.Info.Min, config.Module.Info.Max, config.ModuleRange);
            ctrlHobOuterDiameter.TitleChecked = config.HobOuterDiameter.Enabled;
            ctrlHobOuterDiameter.SetValue(config.HobOuterDiameter.Info.Min, config.HobOuterDiameter.Info.Max, config.HobOuterDiameterRange);
            ctrlHobCutterNum.TitleChecked = config.HobCutterNum.Enabled;
            ctrlHobCutterNum.SetValue(config.HobCutterNum.Info.Min, config.HobCutterNum.Info.Max, config.HobCutterNumRange);
            ctrlPressureAngle.TitleChecked = config.PressureAngle.Enabled;
            ctrlPressureAngle.SetValue(config.PressureAngle.Info.Min, config.PressureAngle.Info.Max, config.PressureAngleRange);
            ctrlHobThreads.TitleChecked = config.HobThreads.Enabled;
            ctrlHobThreads.SetValue(config.HobThreads.Info.Min, config.HobThreads.Info.Max, config.HobThreadsRange);
            ctrlLeadAngle.TitleChecked = config.LeadAngle.Enabled;
            ctrlLeadAngle.SetValue(config.LeadAngle.Info.Min, config.LeadAngle.Info.Max, config.LeadAngleRange);
            ctrlWorkOuterDiameter.TitleChecked = config.WorkOuterDiameter.Enabled;
            ctrlWorkOuterDiameter.SetValue(config.WorkOuterDiameter.Info.Min, config.WorkOuterDiameter.Info.Max, config.WorkOuterDiameterRange);
            ctrlWorkTeethNum.TitleChecked = config.WorkTeethNum.Enabled;
            ctrlWorkTeethNum.SetValue(config.WorkTeethNum.Info.Min, config.WorkTeethNum.Info.Max, config.WorkTeethNumRange);
            ctrlToothWidth.TitleChecked = config.ToothWidth.Enabled;
            ctrlToothWidth.SetValue(config.ToothWidth.Info.Min, config.ToothWidth.Info.Max, config.ToothWidthRange);
            ctrlSecondToothWidth.TitleChecked = config.SecondToothWidth.Enabled;
            ctrlSecondToothWidth.SetValue(config.SecondToothWidth.Info.Min, config.SecondToothWidth.Info.Max, config.SecondToothWidthRange);
        }

        // Reverses ConfigToCtl; the shared cutting fields come back through the
        // LatestCuttingCondition editor before the hob-only fields are read.
        void IHistoryDataSearchConditionEditor<HobSearchCondition>.CtlToConfig()
        {
            // Writes straight into the live Hob condition, so the next GetData searches with these
            // values.
            var config = Hob.Config;

            // LatestCuttingCondition
            LatestCuttingCondition.CtlToConfig();
            // The LatestCuttingCondition editor first reads its controls into its own config, then
            // that config is copied into the hob condition; sort and hob fields are assigned after
            // the copy, so their final values come from this editor's controls.
            config.CopyFrom(LatestCuttingCondition.Config);

            // Sort
            config.SortColumn = sortColumnCtrl.PropertyName;
            // The property is spelled Acending, and this name has to match the one read back in
            // ConfigToCtl.
            config.Acending = sortColumnCtrl.Ascending;

            // 工作機械
            config.Module.Enabled = ctrlModule.TitleChecked;
            // Enabled and Info are set separately, so a range stays stored even when its checkbox
            // is off; HobCutterNum, HobThreads and WorkTeethNum use RangeInt and the other fields
            // use RangeDouble.
            config.Module.Info = new RangeDouble(ctrlModule.GetValue());
            config.HobOuterDiameter.Enabled = ctrlHobOuterDiameter.TitleChecked;
            config.HobOuterDiameter.Info = new RangeDouble(ctrlHobOuterDiameter.GetValue());
            config.HobCutterNum.Enabled = ctrlHobCutterNum.TitleChecked;
            config.HobCutterNum.Info = new RangeInt(ctrlHobCutterNum.GetValue());
            config.PressureAngle.Enabled = ctrlPressureAngle.TitleChecked;
            config.PressureAngle.Info = new RangeDouble(ctrlPressureAngle.GetValue());
            config.HobThreads.Enabled = ctrlHobThreads.TitleChecked;
            config.HobThreads.Info = new RangeInt(ctrlHobThreads.GetValue());
            config.LeadAngle.Enabled = ctrlLeadAngle.TitleChecked;
            config.LeadAngle.Info = new RangeDouble(ctrlLeadAngle.GetValue());
            config.WorkOuterDiameter.Enabled = ctrlWorkOuterDiameter.TitleChecked;
            config.WorkOuterDiameter.Info = new RangeDouble(ctrlWorkOuterDiameter.GetValue());
            config.WorkTeethNum.Enabled = ctrlWorkTeethNum.TitleChecked;
            config.WorkTeethNum.Info = new RangeInt(ctrlWorkTeethNum.GetValue());
            config.ToothWidth.Enabled = ctrlToothWidth.TitleChecked;
            config.ToothWidth.Info = new RangeDouble(ctrlToothWidth.GetValue());
            config.SecondToothWidth.Enabled = ctrlSecondToothWidth.TitleChecked;
            config.SecondToothWidth.Info = new RangeDouble(ctrlSecondToothWidth.GetValue());
        }
        (IList, int, string) IHistoryDataSearchConditionEditor<HobSearchCondition>.GetData(int offset, int limit, bool forGrid)
        {
            // DBから読み込み
            var config = Hob.Config.CloneAndCast<HobSearchCondition>();
            // The service gets a clone, so the live condition is not handed to it; note the
            // service takes limit before offset, the reverse of this method's parameters.
            var searchResult = Program.Service.SearchLatestHobCuttingConditions(config, limit, offset);

            // Each result row is turned into its column object for display, and the results are
            // collected into a new list.
            var resultList = searchResult.ResultList.Select(s => s.ToColumns()).ToList();

            // Returns the rows of this page, the total count the service reports and its message.
            return (resultList, searchResult.Count, searchResult.Message);
        }

        void IHistoryDataSearchConditionEditor<HobSearchCondition>.SetConditionVisibility()
        {
            // The cutting-condition controls are set up first; after that the diameter range is
            // hidden and the ten hob range controls are shown.
            LatestCuttingCondition.SetConditionVisibility();
            // 工作機械以降を設定
            DiaRangeCtrl.Visible = false;
            // The ForEach callback ignores its first argument and makes each control in the array
            // visible.
            new CheckableRangeCtrl[]{
                ctrlModule,
                ctrlHobOuterDiameter,
                ctrlHobCutterNum,
                ctrlPressureAngle,
                ctrlHobThreads,
                ctrlLeadAngle,
                ctrlWorkOuterDiameter,
                ctrlWorkTeethNum,
                ctrlToothWidth,
                ctrlSecondToothWidth,
            }.ForEach((_, ctrl) => ctrl.Visible = true);
        }
        // Clears the condition in place instead of replacing it, keeping the object from the
        // Config initializer.
        void IHistoryDataSearchConditionEditor<HobSearchCondition>.Reset()
        {
            // 初期化
            Hob.Config.Clear();
        }

        // Validation rules live in HobSearchCondition; this only calls them on the current
        // condition.
        void IHistoryDataSearchConditionEditor<HobSearchCondition>.Validate()
        {
            // バリデーション
            Hob.Config.Validate();
        }
        #endregion


        #region ConsumableChange

        // Same self-cast as Hob, for the ConsumableChange interface members.
        private IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition> ConsumableChange { get => this; }

        // One condition object per editor, created at construction and changed in place from then
        // on.
        ConsumableChangeSearchCondition IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.Config { get; } = new();

        // 送信メッセージのデータ種別
        MessageType IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.Type => MessageType.ConsumableChange;

        // Fills the shared date, sort and machine controls, then the consumable-name filter.
        void IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.ConfigToCtl()
        {
            // Reads the live ConsumableChange condition, not a copy.
            var config = ConsumableChange.Config;

            // 検索条件
            dateRangeCtrl.SetValue(config.FromDate, config.ToDate);
            // Sorting is resolved against the ConsumableChangeColumns layout.
            this.SetSortColumn<ConsumableChangeColumns>(config.SortColumn, config.Acending);
            // The machine filter checkbox and the selected machines come from the condition;
            // RefreshSelectedMcInfos receives the whole condition.
            pnlMcSearch.TitleChecked = config.McIdFilterEnabled;
            RefreshSelectedMcInfos(config);

            // 加工工具名
            consumableNameSelectCtrl.TitleChecked = config.ConsumableNameFilterEnabled;
            // A null name list stays null because of ?., so SetItems gets null rather than an
            // empty list.
            consumableNameSelectCtrl.SetItems(config.SelectedConsumableNames?.ToList());
        }

        // Copies the shared controls and the consumable-name filter back into the live condition.
        void IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.CtlToConfig()
        {
            // Writes straight into the live condition used by GetData.
            var config = ConsumableChange.Config;

            // 検索条件
            (config.FromDate, config.ToDate) = dateRangeCtrl.GetValue();
            // Sort column and direction come from the sort control, matching SetSortColumn in
            // ConfigToCtl.
            config.SortColumn = sortColumnCtrl.PropertyName;
            config.Acending = sortColumnCtrl.Ascending;
            // The machine id list is stored whatever the filter checkbox shows, unlike the name
            // list below.
            config.McIdFilterEnabled = pnlMcSearch.TitleChecked;
            config.SelectedMcIdList = GetSelectedMcIds();

            // The checkbox state is saved first because the next line depends on it.
            config.ConsumableNameFilterEnabled = consumableNameSelectCtrl.TitleChecked;
            // Names are kept only while the filter is checked; unchecking stores null, so on the
            // next ConfigToCtl SetItems gets null and the earlier picks are gone.
            config.SelectedConsumableNames = config.ConsumableNameFilterEnabled ? consumableNameSelectCtrl.GetItems() : null;
        }

        (IList, int, string) IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.GetData(int offset, int limit, bool forGrid)
        {
            // DBから読み込み
            var searchResult = Program.Service.SearchDwhConsumableChange(ConsumableChange.Config, limit, offset);

            // 結果を詰め直して戻す
            var list = searchResult.ResultList;
            // Every result row is converted with ToColumns into a new list.
            var resultList = list.Select(s => s.ToColumns()).ToList();
            // Returns the page of rows, the total count and the service message.
            return (resultList, searchResult.Count, searchResult.Message);
        }

        // Only the consumable-name selector is made visible for this type.
        void IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.SetConditionVisibility()
        {
            // 表示状態のセットアップ
            consumableNameSelectCtrl.Visible = true;
        }

        // Clears the condition in place.
        void IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.Reset()
        {
            // 初期化
            ConsumableChange.Config.Clear();
        }

        // Delegates to the condition's own Validate.
        void IHistoryDataSearchConditionEditor<ConsumableChangeSearchCondition>.Validate()
        {
            // バリデーション
            ConsumableChange.Config.Validate();
        }

        #endregion

        #region ProcessRecord

        // Same self-cast pattern, for the ProcessRecord interface.
        private IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition> ProcessRecord { get => this; }

        // Created once and changed in place, as for the other types.
        ProcessRecordSearchCondition IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.Config { get; } = new();

        // 送信メッセージのデータ種別
        MessageType IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.Type => MessageType.ProcessRecord;

        // Fills the shared controls and then the work, parts, process, main program and data-name
        // filters.
        void IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.ConfigToCtl()
        {
            // Reads the live ProcessRecord condition, not a copy.
            var config = ProcessRecord.Config;

            // 共通の検索条件を設定
            dateRangeCtrl.SetValue(config.FromDate, config.ToDate);
            // Sorting is resolved against ProcessRecordColumns.
            this.SetSortColumn<ProcessRecordColumns>(config.SortColumn, config.Acending);
            // The machine checkbox and selected machines come from the condition, as in the other
            // types.
            pnlMcSearch.TitleChecked = config.McIdFilterEnabled;
            RefreshSelectedMcInfos(config);

            // 検査二次元ワークリスト
            chkWorkId.Checked = config.WorkIdFilterEnabled;
            // ToList gives the editor its own list apart from the condition's, and a null list
            // becomes an empty one, so SelectedWorkIds is never null here.
            SelectedWorkIds = config.SelectedWorkIdList?.ToList() ?? new List<string>();

            // パーツ番号
            workPartsNoSelectCtrl.TitleChecked = config.WorkPartsNoFilterEnabled;
            // Part numbers go to the selector control as they are, with no copy or null
            // substitution.
            workPartsNoSelectCtrl.SetItems(config.SelectedWorkPartsNoList);

            // パーツ名称
            chkWorkPartsName.Checked = config.WorkPartsNameFilterEnabled;
            // Same copy-or-empty rule as the work ids.
            SelectedWorkPartsNames = config.SelectedWorkPartsNameList?.ToList() ?? new List<string>();

            // 加工名称
            processNameSelectCtrl.TitleChecked = config.ProcessNameFilterEnabled;
            // Process names are passed to the selector as stored.
            processNameSelectCtrl.SetItems(config.SelectedProcessNameList);

            // mainプログラム名
            chkMainProgram.Checked = config.MainProgramFilterEnabled;
            // Same copy-or-empty rule as the work ids.
            SelectedMainPrograms = config.SelectedMainProgramList?.ToList() ?? new List<string>();

            // データ名称
            DataNameSelectCtrl.TitleChecked = config.DataNameFilterEnabled;
            // Data names go to their selector as stored.
            DataNameSelectCtrl.SetItems(config.SelectedDataNameList);
        }

        // Copies the shared controls and the process filters back into the live condition.
        void IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.CtlToConfig()
        {
            // Writes straight into the live condition used by GetData.
            var config = ProcessRecord.Config;

            // 共通の検索条件を設定
            (config.FromDate, config.ToDate) = dateRangeCtrl.GetValue();
            // Sort settings come from the sort control.
            config.SortColumn = sortColumnCtrl.PropertyName;
            config.Acending = sortColumnCtrl.Ascending;
            // The machine ids are stored whatever the checkbox state, as in ConsumableChange.
            config.McIdFilterEnabled = pnlMcSearch.TitleChecked;
            config.SelectedMcIdList = GetSelectedMcIds();

            // Receives the same condition and runs before the data-name filter is written.
            ProcessFiltersToConfig(config);

            // データ名称
            config.DataNameFilterEnabled = DataNameSelectCtrl.TitleChecked;
            // Data names are stored only while the filter is checked, otherwise null, as with
            // consumable names.
            config.SelectedDataNameList = config.DataNameFilterEnabled ? DataNameSelectCtrl.GetItems() : null;
        }

        (IList, int, string) IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.GetData(int offset, int limit, bool forGrid)
        {
            // DBから読み込み
            var searchResult = Program.Service.SearchDwhProcessRecord(ProcessRecord.Config, limit, offset);

            // 結果を詰め直して戻す
            var list = searchResult.ResultList;
            // Every result row is converted with ToColumns.
            var resultList = list.Select(s => s.ToColumns()).ToList();
            // Returns the page of rows, total count and message.
            return (resultList, searchResult.Count, searchResult.Message);
        }

        // Six condition panels and selectors are made visible for process records.
        void IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.SetConditionVisibility()
        {
            // 表示状態のセットアップ
            pnlWorkId.Visible = true;
            workPartsNoSelectCtrl.Visible = true;
            pnlWorkPartsName.Visible = true;
            processNameSelectCtrl.Visible = true;
            pnlMainProgram.Visible = true;
            DataNameSelectCtrl.Visible = true;    // データ名称
        }

        // Clears the condition in place.
        void IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.Reset()
        {
            // 初期化
            ProcessRecord.Config.Clear();
        }

        // Delegates to the condition's own Validate.
        void IHistoryDataSearchConditionEditor<ProcessRecordSearchCondition>.Validate()
        {
            // バリデーション
            ProcessRecord.Config.Validate();
        }
        #endregion


        #region McIndicatorData

        // Same self-cast pattern, for the McIndicatorData interface.
        private IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition> McIndicatorData { get => this; }

        // Created once and changed in place.
        McIndicatorDataSearchCondition IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.Config { get; } = new();

        // 送信メッセージのデータ種別
        MessageType IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.Type => MessageType.McIndicatorData;

        // Fills the shared controls and then the indicator-name filter.
        void IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.ConfigToCtl()
        {
            // Reads the live McIndicatorData condition.
            var config = McIndicatorData.Config;

            // 共通の検索条件を設定
            dateRangeCtrl.SetValue(config.FromDate, config.ToDate);
            // Sorting is resolved against McIndicatorDataColumns.
            this.SetSortColumn<McIndicatorDataColumns>(config.SortColumn, config.Acending);
            // Machine checkbox and selected machines, as in the other types.
            pnlMcSearch.TitleChecked = config.McIdFilterEnabled;
            RefreshSelectedMcInfos(config);

            // 工作機械指標名称
            mcIndicatorNameSelectCtrl.TitleChecked = config.IndicatorNameFilterEnabled;
            // Indicator names are stored as non-string values and turned into text with ToString
            // for the selector; a null list passes null.
            mcIndicatorNameSelectCtrl.SetItems(config.IndicatorNameList?.Select(x => x.ToString()));
        }
        #endregion
    }
}
