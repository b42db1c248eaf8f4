/*
 * Shows the mail notification records in a grid, lets the user add, edit and delete them through a
 * DataInputForm dialog, and filters the list by machine, address and remarks keywords.
 * RefreshNotificationData loads every record and mail group from the service into AllDatas and
 * AllGroupInfos, then ApplyFilter copies the matching records into DisplayDatas and DataRefresh is
 * set. Draw, which the editor's ConfigToCtl handler calls, rebuilds the rows only while
 * DataRefresh is set. The filter controls are kept in step with EditedCondition through Flow, and
 * the refresh button copies EditedCondition into FilterCondition, which is the condition
 * ApplyFilter actually reads.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.Enums;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using ViewerProgram = Ralvero.VALVARIO.ViewerPluginBase.Program;

namespace Ralvero.VALVARIO.MailNotifications
{
    public partial class SettingForm : MdiChildFormBase
    {
        /// <summary>
        /// The machine list is loaded once, under a progress display, on first use. Draw,
        /// DisplayTargetMcIds, InitDataInputForm and the filter Flow all share it, and
        /// SettingForm_Load forces the load.
        /// </summary>
        private readonly Lazy<List<MachineInfo>> _allMcs = new Lazy<List<MachineInfo>>(() => Skin.Progress(ResStr(1), () => ViewerProgram.Viewer.DbManager.GetMcList(false, true, false, false)));

        // フィルタする前の全データ
        private List<MailNotificationData> AllDatas { get; } = new List<MailNotificationData>();

        // フィルタした後のデータ
        private List<MailNotificationData> DisplayDatas { get; } = new List<MailNotificationData>();

        /// <summary>
        /// Mail groups from the service are used to turn a record's groups into names for display,
        /// for the delete prompt and for the address filter.
        /// </summary>
        private List<MailGroupInfo> AllGroupInfos { get; } = new List<MailGroupInfo>();

        /// <summary>
        /// Starts as an empty instance and is reset to a new one rather than null, so the handlers
        /// that read it never see null.
        /// </summary>
        private MailNotificationData SelectedData { get; set; } = new MailNotificationData();
        /// <summary>
        /// After InitializeComponent, every placeholder text set by the designer is replaced with a
        /// numbered resource string.
        /// </summary>
        public SettingForm()
        {
            InitializeComponent();
            this.ChangeFont();
            Gui.Init(this);

            clmMc.HeaderText = ResStr(13);
            clmAddres.HeaderText = ResStr(14);
            clmNotification.HeaderText = ResStr(15);
            clmProcesses.HeaderText = ResStr(16);
            clmEndProcess.HeaderText = ResStr(17);
            clmAlarm.HeaderText = ResStr(18);
            btnDelete.Text = ResStr(19);
            btnEdit.Text = ResStr(20);
            btnAdd.Text = ResStr(21);
            this.Text = ResStr(22);
            clmEnOceanSensorTypes.HeaderText = ResStr(23);
            btnRefresh.Text = ResStr(26);
            ctrlMc.Text = ResStr(27);
            ctrlMailAddress.SubText = ResStr(28);
            ctrlMailAddress.Text = ResStr(29);
            ctrlRemarks.SubText = ResStr(30);
            ctrlRemarks.Text = ResStr(31);
            clmRemarks.HeaderText = ResStr(32);
            clmPgChangeProcess.HeaderText = ResStr(35);
        }

        public override string MenuId => ViewerPlugin.MenuId;

        /// <summary>
        /// Set by the reload and filter paths and cleared by Draw once the rows are rebuilt. While
        /// it is false, Draw only updates the Edit and Delete buttons.
        /// </summary>
        public bool DataRefresh { get; set; }

        public void Draw()
        {
            bool initSelection = false;
            if (DataRefresh)
            {
                // The selection is cleared before RowCount changes, so no selected row points at a
                // removed record while the rows are rebuilt.
                dgvDatas.ClearSelection();
                dgvDatas.RowCount = DisplayDatas.Count;
                List<MachineInfo> allMcs = _allMcs.Value;
                for (int r = 0; r < dgvDatas.RowCount; r++)
                {
                    MailNotificationData data = DisplayDatas[r];
                    // Machine ids are shown as display strings, sorted and capped at ten lines by
                    // ResizeDgvList.
                    dgvDatas[clmMc, r].Value = ResizeDgvList(DisplayTargetMcIds(data).OrderBy()).JoinStr("\n");

                    // Direct addresses come first, then the sorted group names, each formatted
                    // with resource string 33.
                    IEnumerable<string> address = data.SortMailAddressList.Concat(data.GetGroupNameList(AllGroupInfos, false).OrderBy().Select(x => ResStr(33).FormatStr(x)));
                    dgvDatas[clmAddres, r].Value = ResizeDgvList(address).JoinStr("\n");
                    dgvDatas[clmNotification, r].Value = data.SortMailNotificationList.JoinStr("\n", (MailNotificationType x) => x.Name());
                    dgvDatas[clmRemarks, r].Value = data.Remarks;
                    dgvDatas[clmProcesses, r].Value = ResizeDgvList(data.StartProcessesList.Select(x => $"[{x}]")).JoinStr("\n");
                    dgvDatas[clmEndProcess, r].Value = ResizeDgvList(data.EndProcessesList.Select(x => $"[{x}]")).JoinStr("\n");
                    dgvDatas[clmAlarm, r].Value = data.AlarmNoList.JoinStr(" , ");
                    dgvDatas[clmEnOceanSensorTypes, r].Value = data.EnOceanSensorTypes.ToList(x => x.Name()).JoinStr("\n");
                    dgvDatas[clmPgChangeProcess, r].Value = data.ProgramChangeProcessesList.Select(x => $"[{x}]").JoinStr("\n");
                    // The record is kept in the row Tag so that dgvDatas_SelectionChanged can get
                    // it back from the selected row.
                    dgvDatas.Rows[r].Tag = data;
                }
                DataRefresh = false;
                initSelection = true;
                // The selection handler is called directly so that SelectedData matches the newly
                // built rows.
                dgvDatas_SelectionChanged(null, EventArgs.Empty);
            }
            if (initSelection)
            {
                // Cells wrap and hold several lines, so row heights are recomputed after the rows
                // are filled.
                dgvDatas.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells);
                dgvDatas.Sort();
                dgvDatas.ClearSelection();
            }
            // Edit and Delete are enabled only while the selected record is one of the displayed
            // records.
            btnEdit.Enabled = DisplayDatas.Contains(SelectedData);
            btnDelete.Enabled = DisplayDatas.Contains(SelectedData);
        }

        private void btnAdd_Click(object sender, EventArgs e)
        {
            var frm = new DataInputForm();
            InitDataInputForm(frm);
            // A cancelled dialog leaves both the data and the grid untouched.
            if (frm.ShowDialogAndDispose().IsNotOk())
                return;
            MailNotificationData newData = frm.GetData();
            Skin.Progress(ResStr(2),
                () => ViewerProgram.Viewer.Service.AddMailNotificationData(newData));
            // The list is reloaded from the service instead of adding the record locally, so the
            // grid shows what was stored.
            RefreshNotificationData();
            Toast.Show(this, ResStr(3));
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            MailNotificationData data = SelectedData;
            // The confirmation names every recipient: the direct addresses followed by the group
            // names.
            string recipients = data.MailAddressList.Concat(data.GetGroupNameList(AllGroupInfos, true)).JoinStr(",");
            if (MsgBox.Show(string.Format(ResStr(34), recipients), ResStr(5),
             MsgBoxButtons.OkCancel) .IsNotOk())
                return;
            Skin.Progress(ResStr(6),
                () => ViewerProgram.Viewer.Service.DeleteMailNotificationData(data));
            // The deleted record is no longer displayed, so the selection is reset before the
            // reload.
            SelectedData = new MailNotificationData();
            RefreshNotificationData();
            Toast.Show(this, ResStr(7));
        }

        private void btnEdit_Click(object sender, EventArgs e)
        {
            MailNotificationData data = SelectedData;
            var frm = new DataInputForm();
            InitDataInputForm(frm);
            frm.IsEdit = true;
            frm.SrcData = data;
            if (frm.ShowDialogAndDispose().IsNotOk())
                return;
            // The dialog result is copied into the selected instance, so the same object is both
            // edited and sent to the service.
            data.CopyFrom(frm.GetData());
            Skin.Progress(ResStr(8),
                () => ViewerProgram.Viewer.Service.EditMailNotificationData(data));
            RefreshNotificationData();
            Toast.Show(this, ResStr(9));
        }

        private void dgvDatas_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // This goes through the Edit button. PerformClick does nothing while the button is
            // disabled, so a double-click with no valid selection is ignored.
            btnEdit.PerformClick();
        }

        private void dgvDatas_Resize(object sender, EventArgs e)
        {
            // The number of wrapped lines depends on the column width, so row heights are
            // recomputed on every resize.
            dgvDatas.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells);
        }

        private void dgvDatas_SelectionChanged(object sender, EventArgs e)
        {
            // With no row selected, or with a row that has no record in its Tag, SelectedData
            // falls back to an empty instance.
            if (dgvDatas.SelectedRows.Count <= 0)
            {
                SelectedData = new MailNotificationData();
                return;
            }
            if (dgvDatas.SelectedRows[0].Tag == null)
            {
                SelectedData = new MailNotificationData();
                return;
            }
            SelectedData = dgvDatas.SelectedRows[0].TagOrDefault<MailNotificationData>();
            editor.Update();
        }

        private List<string> DisplayTargetMcIds(MailNotificationData data)
        {
            List<MachineInfo> mcs = _allMcs.Value;

            // An id with no matching machine becomes an empty string, so each id still takes one
            // line. For example, ids {A, X} with only A known produce [A's display string, ""].
            return data.TargetMcIdList.Select(x => mcs.FirstOrDefault(y => y.McId == x)?.ToDisplayString() ?? "").ToList();
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            Draw();
        }

        /// <summary>
        /// Nothing is read back from the grid, so this handler is left empty.
        /// </summary>
        private void editor_CtlToConfig(object sender, EventArgs e)
        {
        }

        private void InitDataInputForm(DataInputForm frm)
        {
            // The dialog receives the filtered list, not AllDatas.
            frm.MailNotificationDatas = DisplayDatas;
            frm.DbMailGroupInfos = AllGroupInfos;
            frm.AllMcInfos = _allMcs.Value;
        }

        private void RefreshNotificationData()
        {
            // Both service reads and the filtering run inside one progress display.
            Skin.Progress(ResStr(10), () =>
            {
                List<MailNotificationData> dbDatas = ViewerProgram.Viewer.Service.GetMailNotificationDatas();
                AllDatas.Initialize(dbDatas);
                List<MailGroupInfo> dbMailGroupInfos = ViewerProgram.Viewer.Service.GetMailGroupInfos();
                AllGroupInfos.Initialize(dbMailGroupInfos);
                // The filter is reapplied with the current FilterCondition, so an active filter
                // survives add, edit and delete.
                ApplyFilter();

                DataRefresh = true;

                editor.Update(true);
            });
        }

        /// <summary>
        /// Looks up a numbered string in the plugin resources under the "SettingForm" section.
        /// </summary>
        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get("SettingForm", no);
        }

        #region 以下フィルタ機能実装

        /// <summary>
        /// EditedCondition mirrors the filter controls, while FilterCondition is the applied copy.
        /// Only btnRefresh_Click copies one into the other.
        /// </summary>
        private FilterCondition EditedCondition { get; } = new FilterCondition();
        private FilterCondition FilterCondition { get; } = new FilterCondition();

        private void ApplyFilter()
        {
            DisplayDatas.Clear();
            // An invalid applied condition shows every record.
            if (!FilterCondition.Valid)
            {
                DisplayDatas.AddRange(AllDatas);
                return;
            }

            // A record is shown only if it passes all three filters. A filter that is switched off
            // always passes.
            var data = AllDatas.Where(x => {
                return IsMcIdFilter(x) && IsMailAddressFilter(x) && IsRemarksFilter(x);
            }).ToList();
            DisplayDatas.AddRange(data);
        }

        private bool IsMcIdFilter(MailNotificationData data) 
        {
            if (!FilterCondition.McIdFilterEnabled)
                return true;

            // Matches when any target machine is among the selected ones. For example, targets {1,
            // 5} with selection {5} pass.
            return data.TargetMcIdList.Any(mcId => FilterCondition.SelectedMcIdList.Contains(mcId));
        }

        private bool IsMailAddressFilter(MailNotificationData data)
        {
            if (!FilterCondition.MailAddressFilterEnabled)
                return true;

            // Addresses are expanded through AllGroupInfos, and each keyword is matched as a
            // substring. For example, the keyword "abc" matches any address that contains "abc".
            return data.GetAllAddressList(AllGroupInfos).Any(address => FilterCondition.SelectedMailAddressList.Any(address.Contains));
        }

        private bool IsRemarksFilter(MailNotificationData data)
        {
            if (!FilterCondition.RemarksFilterEnabled)
                return true;

            // Substring match of the keywords in the remarks, as for the addresses.
            return FilterCondition.SelectedRemarksList.Any(data.Remarks.Contains);
        }

        /// <summary>
        /// Caps a list at ten lines and marks the overflow. For example, 12 items give the first 10
        /// plus "..." (11 lines), while 3 items come back unchanged.
        /// </summary>
        private List<string> ResizeDgvList(IEnumerable<string> value)
        {
            List<string> list = value.ToList();
            int count = list.Count;
            list.Resize(Math.Min(10, count), () => "");
            if (count > 10)
                list.Add("...");
            return list;
        }

        private void SettingForm_Load(object sender, EventArgs e)
        {
            // Loads the machine list during Load, before the filter controls and the grid ask for
            // it.
            _ = _allMcs.Value;
            ctrlMc.GetMcInfosFunc = () => _allMcs.Value ?? new List<MachineInfo>();
            ctrlMailAddress.SelectFunc = () => this.SelectItems(ctrlMailAddress.Text, ctrlMailAddress.GetItems());
            ctrlRemarks.SelectFunc = () => this.SelectItems(ctrlRemarks.Text, ctrlRemarks.GetItems());
            conditionEditor.Update(false);
            // The first load of the records.
            RefreshNotificationData();
        }

        /// <summary>
        /// Every filter control change goes to the condition editor, along with the control's own
        /// DoCtlToConfig flag.
        /// </summary>
        private void Ctrl_Change(object sender, ConfigCtlChangeEventArgs e) => conditionEditor.Update(e.DoCtlToConfig);

        #region フィルタ機能の実装

        /// <summary>
        /// The flow is rebuilt on each access. It pairs each filter control with a field of
        /// EditedCondition in both directions, and its lambdas capture that same instance.
        /// </summary>
        private EditorFlow<FilterCondition> Flow {
            get {
                FilterCondition condition = this.EditedCondition;
                var flow = new EditorFlow<FilterCondition>(condition);

                // McIdFilterChecked
                flow.AddConfigToCtl(() => ctrlMc.TitleChecked = condition.McIdFilterEnabled);
                flow.AddCtlToConfig(() => condition.McIdFilterEnabled = ctrlMc.TitleChecked);

                // McIds
                flow.AddConfigToCtl(() => ctrlMc.McInfos = _allMcs.Value
                                       .Where(x => condition.SelectedMcIdList.Contains(x.McId)).ToList());
                flow.AddCtlToConfig(() => condition.SelectedMcIdList = ctrlMc.McInfos.ToList(x => x.McId));

                // MailAddressFilterChecked
                flow.AddConfigToCtl(() => ctrlMailAddress.TitleChecked = condition.MailAddressFilterEnabled);
                flow.AddCtlToConfig(() => condition.MailAddressFilterEnabled = ctrlMailAddress.TitleChecked);

                // MailAddressFilter
                flow.AddConfigToCtl(() => ctrlMailAddress.SetItems(condition.SelectedMailAddressList));
                flow.AddCtlToConfig(() => condition.SelectedMailAddressList = ctrlMailAddress.GetItems());

                // RemarksFilterChecked
                flow.AddConfigToCtl(() => ctrlRemarks.TitleChecked = condition.RemarksFilterEnabled);
                flow.AddCtlToConfig(() => condition.RemarksFilterEnabled = ctrlRemarks.TitleChecked);

                // RemarksFilter
                flow.AddConfigToCtl(() => ctrlRemarks.SetItems(condition.SelectedRemarksList));
                flow.AddCtlToConfig(() => condition.SelectedRemarksList = ctrlRemarks.GetItems());

                return flow;
            }
        }

        #endregion

        private void conditionEditor_ConfigToCtl(object sender, EventArgs e) => Flow.ConfigToCtl();

        private void conditionEditor_CtlToConfig(object sender, EventArgs e) => Flow.CtlToConfig();

        /// <summary>
        /// The editor update runs before the validity check.
        /// </summary>
        private void btnRefresh_Click(object sender, EventArgs e)
        {
            conditionEditor.Update();
            if (!EditedCondition.Valid)
                ViewerProgram.ThrowException(ResStr(24));
            // Applying a copy means later edits to the controls do not affect the shown list until
            // the next click.
            FilterCondition.CopyFrom(EditedCondition);

            // Filters the records already loaded again, without reloading them from the service.
            Skin.Progress(ResStr(25), () =>
            {
                ApplyFilter();

                DataRefresh = true;

                editor.Update(true);
            });
        }

        #endregion フィルタ機能
    }
}
