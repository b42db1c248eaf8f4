/*
 * Selection helpers for the history search condition editor. Most of them open a modal picker that
 * starts from the items currently held in one of the editor's selector controls, and then return
 * the list the user chose. They pass the control's Text and its GetItems() to the picker, so
 * whatever the control already shows is where the dialog starts. SelectToolTypes builds its own
 * KmListSelectForm, taking its candidates from the _dbToolType cache. GetDateRangeMin and
 * GetIsPlacedOnNonMainForm open no dialog and only return current editor state.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.Controls;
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
        private List<string> SelectToolNames()
        {
            // Tool names use their own picker form, which receives the names already in
            // toolSelectCtrl as the starting selection.
            return ToolNameSelectForm.Show(this, toolSelectCtrl.GetItems());
        }

        private List<string> SelectToolNos()
        {
            // Tool numbers go to the picker as integers and come back converted to strings, so the
            // result has the same string element type as the control's items.
            var toolNoList = toolNoSelectCtrl.GetItems().Select(x => x.ToInt()).ToList();
            return AnyClass.SelectItems(this, toolNoSelectCtrl.Text, toolNoList).Select(x => x.ToString()).ToList();
        }

        private List<string> SelectModalGCodes()
        {
            // Modal G-codes go to the picker as plain strings, and the chosen list is copied into
            // a new List.
            List<string> strs = chkModalGCodeSelect.GetItems();
            return AnyClass.SelectItems(this, chkModalGCodeSelect.Text, strs).ToList();
        }

        private List<string> SelectToolTypes()
        {
            // Unlike the other pickers, this form is configured here: candidates come from
            // _dbToolType.Value, the control's current items are preselected, and the list allows
            // multiple selection, is sorted ascending and is shown at a fixed 500 by 600 size.
            KmListSelectForm<string> form = new KmListSelectForm<string>();
            form.MultiSelect = true;
            form.Values = _dbToolType.Value;
            form.SetSelectedValues(toolTypeSelectCtrl.GetItems());
            form.Size = new Size(500, 600);
            form.SortOrder = SortOrder.Ascending;
            // The selection is read back from the form object only after the modal dialog has
            // closed.
            FormMixIn.ShowDialogAndDispose(form, this);
            // An empty selection returns null rather than an empty list, so a caller must treat
            // null as nothing chosen; the other helpers here return whatever their picker returns.
            if (form.GetSelectedValues().Count <= 0)
                return null;
            return form.GetSelectedValues();
        }

        // Returns the lower bound currently set in dateRangeCtrl without opening any dialog.
        private DateTime GetDateRangeMin()
        {
            return dateRangeCtrl.Min;
        }

        private bool GetIsPlacedOnNonMainForm()
        {
            return IsPlacedOnNonMainForm;
        }

        private List<string> SelectProcessNames()
        {
            // The remaining selectors follow one pattern: the control's Text and current items go
            // in, and the picker's list comes back unchanged.
            return AnyClass.SelectItems(this, processNameSelectCtrl.Text, processNameSelectCtrl.GetItems());
        }

        private List<string> SelectProductionPlanIds()
        {
            return AnyClass.SelectItems(this, productionPlanIdSelectCtrl.Text, productionPlanIdSelectCtrl.GetItems());
        }

        private List<string> SelectCameraNames()
        {
            return AnyClass.SelectItems(this, cameraNameSelectCtrl.Text, cameraNameSelectCtrl.GetItems());
        }

        private List<string> SelectDataNames()
        {
            return AnyClass.SelectItems(this, DataNameSelectCtrl.Text, DataNameSelectCtrl.GetItems());
        }

        private List<string> SelectMcIndicatorNames()
        {
            return AnyClass.SelectItems(this, mcIndicatorNameSelectCtrl.Text, mcIndicatorNameSelectCtrl.GetItems());
        }

        private List<string> SelectToolModelNos()
        {
            return AnyClass.SelectItems(this, ctrlToolModelNoSelect.Text, ctrlToolModelNoSelect.GetItems());
        }

        private List<string> SelectToolHolderNos()
        {
            return AnyClass.SelectItems(this, ctrlToolHolderNoSelect.Text, ctrlToolHolderNoSelect.GetItems());
        }

        private List<string> SelectToolArborNos()
        {
            return AnyClass.SelectItems(this, ctrlToolArborNoSelect.Text, ctrlToolArborNoSelect.GetItems());
        }

        private List<string> SelectConsumableNames()
        {
            return AnyClass.SelectItems(this, consumableNameSelectCtrl.Text, consumableNameSelectCtrl.GetItems());
        }
    }
}
