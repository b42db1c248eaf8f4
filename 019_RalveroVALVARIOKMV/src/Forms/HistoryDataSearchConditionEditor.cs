/*
 * Edits search conditions for several kinds of history data in one WinForms control. It does this
 * by implementing the generic editor interface once, explicitly, for each condition type. Each
 * implementation keeps its own Config object. ConfigToCtl copies that object into controls the
 * implementations share, and CtlToConfig copies the control state back. GetData passes the Config
 * to Program.Service with offset and limit paging and turns each result into column rows. Because
 * GetData reads only the Config, CtlToConfig has to run before it, or the search ignores what the
 * user just entered. Reset writes default values into the Config alone, so ConfigToCtl must follow
 * it before the controls show those defaults.
 */
#region HistoryDataSearchConditionEditor ŚĹ©„ĀĎśĚŅ

using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;

using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.DataSources;
using Ralvero.VALVARIO.KMV.Forms;

using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class HistoryDataSearchConditionEditor : ConfigCtlBase,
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
        private bool _initFlag;

        // Container for components created by the designer; it holds the non-control components of
        // this form.
        private IContainer components;
        private ComboBox cboMessageType;
        private Panel pnlMcSelect;
        private Label labelSelectedMc;
        private KmButton btnMcSelect;
        private Panel pnlLubrication;
        private Panel pnlLubricationLabel;
        private PanelEx pnlPaddingLubrication2;
        private KmCheckBox checkLubricationSelect;
        private Panel pnlLubricationSelect;
        private Panel pnlMaterial;
        private Panel pnlMaterialLabel;
        private PanelEx pnlMaterialPadding2;
        private KmCheckBox checkMaterialSelect;
        private Panel pnlMaterialSelect;
        private Label labelSelectedMaterial;
        private KmButton btnSelectMaterial;
        private Panel pnlHeatTreatment;
        private Panel pnlHeatTreatmentLabel;
        private PanelEx pnlHeatTreatmentPadding1;
        private KmCheckBox checkHeatTreatmentSelect;
        private Panel pnlHeatTreatmentSelect;
        private Panel pnlAlarmNo;
        private Panel pnlAlarmNoSearch;
        private Label lblSelectedAlarmNo;
        private KmButton btnAlarmNo;
        private Panel panel16;
        private PanelEx panelEx6;
        private KmCheckBox chkAlarmNo;
        private Panel pnlAlarmContent;
        private Panel pnlAlarmContentSearch;
        private Label lblSelectedAlarmContent;
        private KmButton btnAlarmContent;
        private Panel panel20;
        private PanelEx panelEx9;
        private KmCheckBox chkAlarmContent;
        private Panel pnlPcName;
        private Panel pnlPcNameSearch;
        private Label lblSelectedPcName;
        private KmButton btnPcName;
        private Panel panel24;
        private PanelEx panelEx13;
        private KmCheckBox chkPcName;
        private Panel pnlPauseFactor;
        private Panel panel27;
        private PanelEx panelEx14;
        private KmCheckBox chkPauseFactor;
        // These radio buttons, with rbDaily and rb15Min, pick the aggregation unit. They are read
        // and written only by the aggregate implementation, which treats them as mutually
        // exclusive through its if-chain.
        private KmRadioButton rbMonthly;
        private KmRadioButton rbWeekly;
        private KmRadioButton rbDaily;
        private Panel pnlWorkId;
        private Panel pnlWorkIdSearch;
        private Label lblSelectedWorkId;
        private KmButton btnWorkId;
        private Panel panel22;
        private PanelEx panelEx11;
        private KmCheckBox chkWorkId;
        private Panel pnlMainProgram;
        private Panel pnlMainProgramSearch;
        private Label lblSelectedMainProgram;
        private KmButton btnMainProgram;
        private Panel panel42;
        private PanelEx panelEx22;
        private KmCheckBox chkMainProgram;
        private Panel pnlWorkPartsName;
        private Panel pnlWorkPartsNameSearch;
        private Label lblSelectedWorkPartsName;
        private KmButton btnWorkPartsName;
        private Panel panel38;
        private PanelEx panelEx18;
        private KmCheckBox chkWorkPartsName;
        private Panel pnlToolId;
        private Panel pnlToolIdSearch;
        private Label lblSelectedToolId;
        private KmButton btnToolId;
        private Panel panel40;
        private PanelEx panelEx24;
        private KmCheckBox chkToolId;
        private Panel pnlCuttingRoughness;
        private Panel pnlCuttingRoughnessSelect;
        private Panel panel45;
        private PanelEx pnlCuttingRoughness2;
        private KmCheckBox chkCuttingRoughness;
        private Panel pnlPauseFactorSearch;
        private Label lblSelectedPauseFactor;
        private KmButton btnPauseFactor;
        private Panel pnlWeldingPowerSupply;
        private Panel pnlWeldingPowerSupplySearch;
        private KmButton btnWeldingPowerSupply;
        private Label lblSelectedWeldingPowerSupply;
        private Panel panel5;
        private PanelEx pnlWeldingPowerSupply2;
        private KmCheckBox chkWeldingPowerSupply;
        private Panel pnlWireName;
        private Panel pnlWireNameSearch;
        private KmButton btnWireName;
        private Label lblSelectedWireName;
        private Panel panel6;
        private PanelEx pnlWireName2;
        private KmCheckBox chkWireName;
        private Panel pnlWireDiameter;
        private Panel pnlWireDiameterSearch;
        private Panel panel7;
        private PanelEx pnlWireDiameter2;
        private KmCheckBox chkWireDiameter;
        private Panel pnlGas;
        private Panel pnlGasSearch;
        private Panel panel8;
        private PanelEx pnlGas2;
        private KmCheckBox chkGas;
        private Panel pnlProtrudingLength;
        private Panel pnlProtrudingLengthSearch;
        private Panel panel9;
        private PanelEx pnlProtrudingLength2;
        private KmCheckBox chkProtrudingLength;
        private Panel pnlTorchName;
        private Panel pnlTorchNameSearch;
        private KmButton btnTorchName;
        private Label lblSelectedTorchName;
        private Panel panel10;
        private PanelEx pnlTorchName2;
        private KmCheckBox chkTorchName;
        private Panel pnlLabel;
        private Panel pnlLabelSearch;
        private KmButton btnLabel;
        private Label lblSelectedLabel;
        private Panel panel13;
        private PanelEx pnlLabel2;
        private KmCheckBox chkLabel;
        private Panel pnlJointLabel;
        private Panel pnlJointLabelSearch;
        private KmButton btnJointLabel;
        private Label lblSelectedJointLabel;
        private Panel panel14;
        private PanelEx pnlJointLabel2;
        private KmCheckBox chkJointLabel;
        private KmCheckedListBox cuttingRoughnessChecks;
        private KmCheckedListBox heatTreatmentChecks;
        private KmCheckedListBox lubricationChecks;
        private KmCheckedListBox wireDiameteres;
        private KmCheckedListBox gases;
        private KmCheckedListBox protrudingLengths;
        private Panel pnlWireType;
        private Panel pnlWireTypeSearch;
        private KmCheckedListBox wireTypes;
        private Panel panel19;
        private PanelEx pnlWireType2;
        private KmCheckBox chkWireType;
        // The Checkable* controls pair a title check box with an input area, so each condition can
        // be switched on or off separately from its value. The implementations below read
        // TitleChecked as the "filter enabled" flag.
        private CheckableRangeCtrl sCtrlModalS;
        private CheckableCheckedListBox ctrlG9495;
        private CheckableCheckedListBox ctrlG9697;
        private CheckableRangeCtrl sCtrlSMPerMin;
        private CheckableRangeCtrl sCtrlSRpm;
        private CheckableRangeCtrl sCtrlFMmRev;
        private CheckableRangeCtrl sCtrlFMmMin;
        private CheckableRangeCtrl sCtrlModalF;
        // Shared by every condition type: ConfigToCtl fills it through SetSortColumn, and
        // CtlToConfig reads PropertyName and Ascending back into SortColumn and Acending.
        private CheckableSortColumnCtrl sortColumnCtrl;
        // Shared date range. SetValue takes a from/to pair, and GetValue returns a tuple that is
        // deconstructed straight into FromDate and ToDate.
        private CheckableDateRangeCtrl dateRangeCtrl;
        private CheckablePanel pnlMessageType;
        private CheckablePanel pnlAggregateUnit;
        private CheckableRangeCtrl DiaRangeCtrl;
        private CheckableRangeCtrl wireFeedRateRangeCtrl;
        private CheckableRangeCtrl weldCurrentRangeCtrl;
        private CheckableStringsSelectCtrl toolSelectCtrl;
        // Machine filter panel. Its TitleChecked mirrors McIdFilterEnabled, and the chosen machine
        // ids are shown through RefreshSelectedMcInfos and collected through GetSelectedMcIds.
        private CheckablePanel pnlMcSearch;
        private CheckableStringsSelectCtrl toolNoSelectCtrl;
        private CheckableStringsSelectCtrl toolTypeSelectCtrl;
        private CheckableStringsSelectCtrl workPartsNoSelectCtrl;
        private CheckableStringsSelectCtrl processNameSelectCtrl;
        private CheckableStringsSelectCtrl productionPlanIdSelectCtrl;
        private ProcessForProcessStopSearchCtrl nextProcessCtrl;
        private ProcessForProcessStopSearchCtrl twoPrevProcessCtrl;
        private ProcessForProcessStopSearchCtrl prevProcessCtrl;
        private CheckableItemSelectCtrl selectToolMakerCtrl;
        private CheckableItemSelectCtrl selectHeadTypeCtrl;
        private CheckableItemSelectCtrl selectToolMaterialCtrl;
        private CheckableItemSelectCtrl selectToolMinorTypeCtrl;
        private CheckableItemSelectCtrl selectToolMajorTypeCtrl;
        private KmRadioButton rb15Min;
        private CheckableCheckedListBox EqTypeCtrl;
        private CheckableCheckedListBox usedToolSelectCtrl;
        private CheckablePanel aiAlarmResultPanel;
        private BoolBox aiAlarmResultBool;
        private CheckableStringsSelectCtrl ctrlToolArborNoSelect;
        private CheckableStringsSelectCtrl ctrlToolHolderNoSelect;
        private CheckableStringsSelectCtrl ctrlToolModelNoSelect;
        private CheckableRangeCtrl robotBaseBRangeCtrl;
        private CheckableRangeCtrl weldingWeightRangeCtrl;
        private CheckableRangeCtrl legLengthRangeCtrl;
        private CheckableStringsSelectCtrl chkModalGCodeSelect;
        private CheckablePanel pnlLearningResultNameSelect;
        private Panel pnl1;
        private KmButton btnLearningResultNameSelect;
        private Label lblLearningResultNameSelect;
        private CheckableCheckedListBox chkAlmAbnormality;
        private CheckableStringsSelectCtrl cameraNameSelectCtrl;
        private CheckablePanel isDriveRecorderSelectCtrl;
        private CheckablePanel photoTimingSelectCtrl;
        private KmCheckBox chkWhenMacroChangedEnabled;
        private KmCheckBox chkWhenAiAlarmEnabled;
        private KmCheckBox chkWhenAlarmEnabled;
        private KmCheckBox chkWhenPauseEnabled;
        private KmCheckBox chkWhenProcessEndEnabled;
        private KmRadioButton rbIsDriveRecorderTrue;
        private KmRadioButton rbIsDriveRecorderFalse;
        private CheckableRangeCtrl ctrlModule;
        private CheckableRangeCtrl ctrlHobOuterDiameter;
        private CheckableRangeCtrl ctrlHobCutterNum;
        private CheckableRangeCtrl ctrlPressureAngle;
        private CheckableRangeCtrl ctrlHobThreads;
        private CheckableRangeCtrl ctrlLeadAngle;
        private CheckableRangeCtrl ctrlWorkOuterDiameter;
        private CheckableRangeCtrl ctrlWorkTeethNum;
        private CheckableRangeCtrl ctrlToothWidth;
        private CheckableRangeCtrl ctrlSecondToothWidth;
        private CheckableStringsSelectCtrl DataNameSelectCtrl;
        private CheckableStringsSelectCtrl mcIndicatorNameSelectCtrl;
        private CheckableItemSelectCtrl McTypeCtrl;
        private CheckableStringsSelectCtrl consumableNameSelectCtrl;
        private KmCheckBox chkWhenDataChangedEnabled;

        #region IHistoryDataSearchConditionEditor<AggregateSearchCondition> ŚģüŤ£Ö

        // Casts this instance to the aggregate interface, so its explicitly implemented members
        // such as Config can be reached by name without repeating the cast.
        IHistoryDataSearchConditionEditor<AggregateSearchCondition> Aggregate => this;
        // Created once when the control is built and never replaced, because the property is
        // get-only. Each condition type has its own Config, so settings for one type survive while
        // another type is being edited.
        AggregateSearchCondition IHistoryDataSearchConditionEditor<AggregateSearchCondition>.Config { get; } = new();
        MessageType IHistoryDataSearchConditionEditor<AggregateSearchCondition>.Type => MessageType.Aggregate;

        // Copies the aggregate condition into the shared controls. Filling the controls from the
        // Config lets the user see and change the current values before CtlToConfig reads them
        // back.
        void IHistoryDataSearchConditionEditor<AggregateSearchCondition>.ConfigToCtl()
        {
            var c = Aggregate.Config;

            dateRangeCtrl.SetValue(c.FromDate, c.ToDate);

            // AggregateColumns is passed as the type argument, so the sort control is set up with
            // that type alongside the stored column name and direction.
            SetSortColumn<AggregateColumns>(
                c.SortColumn,
                c.Acending
            );

            // Only the check state is set here. The list of selected machines is pushed into the
            // display separately by the next call, which receives the whole condition.
            pnlMcSearch.TitleChecked = c.McIdFilterEnabled;

            RefreshSelectedMcInfos(c);

            // Daily and Shift both check rbDaily because no radio button exists for Shift. A
            // stored Shift therefore shows as Daily, and CtlToConfig later saves it as Daily. An
            // unlisted value hits default and leaves the radio buttons as they were.
            switch (c.SelectedAggregateType)
            {
                default:
                    break;
                case AggregateType.Daily:
                case AggregateType.Shift:
                    rbDaily.Checked = true;
                    break;
                case AggregateType.Weekly:
                    rbWeekly.Checked = true;
                    break;
                case AggregateType.Monthly:
                    rbMonthly.Checked = true;
                    break;
                case AggregateType.Fraction15Min:
                    rb15Min.Checked = true;
                    break;
            }
        }

        // Reads every shared control back into the aggregate Config, overwriting all fields this
        // editor manages. Call it before GetData so the search uses the values on screen.
        void IHistoryDataSearchConditionEditor<AggregateSearchCondition>.CtlToConfig()
        {
            var c = Aggregate.Config;

            (c.FromDate, c.ToDate) = dateRangeCtrl.GetValue();
            c.SortColumn = sortColumnCtrl.PropertyName;
            c.Acending = sortColumnCtrl.Ascending;

            c.McIdFilterEnabled = pnlMcSearch.TitleChecked;
            // The selected ids are read even when the filter check box is off. McIdFilterEnabled
            // decides whether the service uses them.
            c.SelectedMcIdList = GetSelectedMcIds();

            // The first checked button in this order wins. If none is checked, the type falls
            // through to Shift. Example: rbWeekly checked gives Weekly. With all four unchecked
            // the result is Shift, which ConfigToCtl then shows as rbDaily.
            c.SelectedAggregateType =
                rbDaily.Checked ? AggregateType.Daily :
                rbWeekly.Checked ? AggregateType.Weekly :
                rbMonthly.Checked ? AggregateType.Monthly :
                rb15Min.Checked ? AggregateType.Fraction15Min :
                AggregateType.Shift;
        }

        (IList list, int count, string message) IHistoryDataSearchConditionEditor<AggregateSearchCondition>
            .GetData(int offset, int limit, bool forGrid)
        {
            // Passes the current Config unchanged, with limit as the page size and offset as the
            // number of records to skip. Example: offset 100, limit 50 asks for records 101 to 150
            // of the matching set.
            var autoColumns = Program.Service.SearchDwhAggregate(Aggregate.Config, limit: limit, offset: offset);
            // Each result row is converted with ToColumns and collected into a list, which is
            // returned with the Count and Message of the service result.
            return (autoColumns.ResultList.Select(s => s.ToColumns()).ToList(), autoColumns.Count, autoColumns.Message);
        }

        // Shows the aggregate-unit panel, which only this condition type uses. Nothing is hidden
        // here.
        void IHistoryDataSearchConditionEditor<AggregateSearchCondition>.SetConditionVisibility()
        {
            pnlAggregateUnit.Visible = true;
        }

        // Restores defaults in the Config only: today as both ends of the range, ascending sort by
        // AggregateFrom, machine filter off with no ids, and Daily as the unit. Call ConfigToCtl
        // afterwards to show them.
        void IHistoryDataSearchConditionEditor<AggregateSearchCondition>.Reset()
        {
            var c = Aggregate.Config;
            c.FromDate = DateTime.Today;
            c.ToDate = DateTime.Today;
            c.SortColumn = "AggregateFrom";
            c.Acending = true;
            c.McIdFilterEnabled = false;
            // Null rather than an empty list; code that reads SelectedMcIdList has to allow for
            // null.
            c.SelectedMcIdList = null;
            c.SelectedAggregateType = AggregateType.Daily;
        }

        void IHistoryDataSearchConditionEditor<AggregateSearchCondition>.Validate()
        {
        }
        #endregion

        #region IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition> ŚģüŤ£Ö

        // Typed view of this instance for crane-inspection members, used the same way as
        // Aggregate.
        IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition> CraneInspection => this;

        // The crane-inspection condition lives in its own object, separate from the aggregate one,
        // even though both fill the same date, sort and machine controls.
        CraneInspectionSearchCondition IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>.Config { get; } = new();
        MessageType IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>.Type
            => MessageType.CraneInspection;

        // Fills only the shared date range, sort column and machine filter. Crane inspection has
        // no aggregation unit, so the radio buttons stay as they were.
        void IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>.ConfigToCtl()
        {
            var c = CraneInspection.Config;

            dateRangeCtrl.SetValue(c.FromDate, c.ToDate);

            // CraneInspectionColumns is the type argument here, so the sort control is set up with
            // the crane-inspection column type rather than the aggregate one.
            SetSortColumn<CraneInspectionColumns>(
                c.SortColumn,
                c.Acending
            );

            pnlMcSearch.TitleChecked = c.McIdFilterEnabled;
            RefreshSelectedMcInfos(c);
        }

        // Reverse of ConfigToCtl for crane inspection: reads the date range, sort settings,
        // machine filter flag and selected machine ids into the Config.
        void IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>.CtlToConfig()
        {
            var c = CraneInspection.Config;

            (c.FromDate, c.ToDate) = dateRangeCtrl.GetValue();
            c.SortColumn = sortColumnCtrl.PropertyName;
            c.Acending = sortColumnCtrl.Ascending;

            c.McIdFilterEnabled = pnlMcSearch.TitleChecked;
            c.SelectedMcIdList = GetSelectedMcIds();
        }

        (IList list, int count, string message) IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>
            .GetData(int offset, int limit, bool forGrid)
        {
            // Runs the crane-inspection search with the same paging arguments as the aggregate
            // search. The Config must already hold the current control values.
            var records = Program.Service.SearchCraneInspection(CraneInspection.Config, limit: limit, offset: offset);
            // Maps each record to its columns and returns the list with the Count and Message the
            // service reported.
            return (records.ResultList.Select(s => s.ToColumns()).ToList(), records.Count, records.Message);
        }

        // Crane inspection makes no condition panel visible; only the shared date, sort and
        // machine controls apply to it.
        void IHistoryDataSearchConditionEditor<CraneInspectionSearchCondition>.SetConditionVisibility()
        {}
        #endregion
    }
}
#endregion
