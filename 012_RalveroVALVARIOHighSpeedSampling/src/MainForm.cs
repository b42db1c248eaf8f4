/*
 * Hosts a list of high-speed sampling settings for the selected machines and switches between a
 * menu layout and an edit layout. `_menuSeq` holds the Config (chosen machine IDs) and the
 * Settings list, and `_editSeq` runs create, edit, copy, enable and delete. Choosing machines
 * writes `Config.McIds` and refreshes `_menuSeq`. `editor_AfterUpdate` then redraws the grid from
 * Settings, and each selection change stores the row's setting in `_selectedItem` and redraws the
 * panels. Both sequences are initialised once the form is first shown and terminated after it
 * closes.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Menu;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMVL;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio.SqlServerModel;
using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    internal partial class MainForm : MdiChildFormBase
    {
        /// <summary>
        /// Owns the Config and the Settings rows that the grid shows; its Changed event re-runs the
        /// editor update.
        /// </summary>
        private readonly MenuSeq _menuSeq;
        /// <summary>
        /// Its `IsEditing` flag decides which layout Draw shows; its Changed and EditStart events
        /// drive the refresh and the edit panel.
        /// </summary>
        private readonly EditSeq _editSeq;

        public override string MenuId => ViewerPlugin.MenuId;

        /// <summary>
        /// Config is not stored on the form, so every read and write goes to `_menuSeq`'s instance.
        /// </summary>
        private Config Config => _menuSeq.Config;

        public MainForm()
        {
            InitializeComponent();

            // In the designer the constructor stops here, leaving both sequence fields unset and
            // the texts at their designer values.
            if (Program.IsDesignMode) return;

            Gui.Init(this);

            this.ChangeFont();
            this.RefreshTabIndex();

            btnDelete.Text = ResStr(10);
            btnCopy.Text = ResStr(11);
            btnEnable.Text = ResStr(12);
            btnThreshold.Text = ResStr(13);
            btnEdit.Text = ResStr(14);
            btnCreate.Text = ResStr(15);
            label8.Text = ResStr(16);
            label10.Text = ResStr(17);
            label12.Text = ResStr(18);
            caption1.Text = ResStr(19);
            mcSelectCtrl.Text = ResStr(20);
            btnCancel.Text = ResStr(21);
            clmMcName.HeaderText = ResStr(22);
            clmSettingName.HeaderText = ResStr(23);
            clmUpdateTime.HeaderText = ResStr(24);
            clmWorkPartsNo.HeaderText = ResStr(25);
            clmProcessName.HeaderText = ResStr(26);
            clmMainPrgNo.HeaderText = ResStr(27);
            clmIsEnabled.HeaderText = ResStr(28);
            clmIsEnabledThreshold.HeaderText = ResStr(29);
            label6.Text = ResStr(30);
            lbl1.Text = ResStr(31);
            label4.Text = ResStr(32);
            label2.Text = ResStr(33);
            label1.Text = ResStr(34);
            caption2.Text = ResStr(35);
            caption3.Text = ResStr(36);

            ConfigTitle = ResStr(37);
            Text = ResStr(38);

            // The sequences are created only after the texts are set; `_editSeq` gets this form so
            // it can call back into it.
            _menuSeq = new MenuSeq();
            _editSeq = new EditSeq()
            {
                Form = this,
            };

            // The selector asks for the machine list only when it needs it and reports a new
            // choice through `UpdateConfigList`.
            mcSelectCtrl.GetMcInfosFunc = () => _menuSeq.GetMachineInfos();
            mcSelectCtrl.McsSelectedFunc = UpdateConfigList;

            // Every layout panel starts hidden; Draw later shows the menu or edit set once the
            // sequences say which applies.
            pnlProcessInfo.Visible = false;

            leftMenu.Visible = false;
            pnlEdit.Visible = false;
            pnlMenu.Visible = false;
            topEdit.Visible = false;
            topMenu.Visible = false;


            _menuSeq.Changed += (_, _) => editor.Update(false);

            _editSeq.Changed += EditSeqOnChanged;
            _editSeq.EditStart += (_, type) => StartEdit(type);

            // Enabled columns use a bold copy of the grid font, so the marker text stands out.
            clmIsEnabled.DefaultCellStyle.Font =
                new Font(dgv.DefaultCellStyle.Font, FontStyle.Bold);
            clmIsEnabledThreshold.DefaultCellStyle.Font =
                new Font(dgv.DefaultCellStyle.Font, FontStyle.Bold);
            btnCancel.Image = Properties.Resources.ArrowLeft.InvertBrightness();
            btnCancel.BackColor = Color.Transparent;
            btnCancel.ForeColor = Gui.TextColor;
            markDown.ForeColor = Gui.TextColor;
        }

        private void EditSeqOnChanged(object sender, ChangedResultArgs changedResultArgs)
        {
            // The selection is cleared before the refresh so no stale row stays selected. On
            // cancel nothing is refreshed, and only the editor update redraws.
            if (changedResultArgs.IsCancel.Not())
            {
                dgv.ClearSelection();
                _menuSeq.Refresh();
            }

            editor.Update(false);

            // Clears again after the update, dropping any row the grid selected while its rows
            // were refilled.
            if (changedResultArgs.IsCancel.Not())
                dgv.ClearSelection();
        }

        bool UpdateConfigList(List<MachineInfo> list)
        {
            try
            {
                // Only the machine IDs of the chosen list are kept in Config.
                this.Config.McIds = list.Select(x => x.McId).ToList();

                dgv.ClearSelection();
                _menuSeq.Refresh();
                return true;
            }
            catch (Exception ex)
            {
                // The caller gets true whether or not the refresh worked; a failure is reported
                // only through the message box.
                ex.ShowErrMsgBox();
                return true;
            }
        }

        private void MainForm_Shown(object sender, EventArgs e)
        {
            // Starts off the UI thread, waits 100 ms, then posts the work back to the UI thread
            // with `BeginInvoke`.
            AsyncWork.StartNow(() =>
            {
                Thread.Sleep(100);
                BeginInvoke(new System.Action(() =>
                {
                    Skin.Progress(
                        ResStr(1),
                        () =>
                        {
                            // The form stays disabled while the sequences initialise. The finally
                            // block re-enables it even when Init throws. `_menuSeq` is initialised
                            // before `_editSeq`.
                            this.Enabled = false;
                            try
                            {
                                _menuSeq.Init();
                                _editSeq.Init();
                                editor.Update(false);
                                dgv.ClearSelection();
                            }
                            finally
                            {
                                this.Enabled = true;
                            }
                        });
                }));
            });
        }

        /// <summary>
        /// Replaces any earlier edit control with a new one bound to `_editSeq`, opens the
        /// requested page, then switches the layout without refilling the grid.
        /// </summary>
        private void StartEdit(EditType type)
        {
            var ctl = new EditCtrl(_editSeq);
            pnlEdit.Controls.Clear();
            pnlEdit.Controls.Add(ctl);
            ctl.Dock = DockStyle.Fill;
            ctl.Navigate(type);
            Draw(false);
        }

        public void Draw(bool drawDgv)
        {
            // Menu and edit layouts are exact opposites, so exactly one set of panels is visible.
            var isEditing = _editSeq.IsEditing;
            var isMenu = _editSeq.IsEditing.Not();

            leftMenu.Visible = isMenu;
            ConfigTitleVisible = isMenu;

            pnlEdit.Visible = isEditing;
            pnlMenu.Visible = isMenu;
            topEdit.Visible = isEditing;
            topMenu.Visible = isMenu;

            // Row actions and the detail panel need a selected setting; with none they are
            // disabled, and the detail text is still built from a null item.
            var isSelected = _selectedItem != null;

            btnEdit.Enabled = isSelected;
            btnThreshold.Enabled = isSelected;
            btnEnable.Enabled = isSelected;
            btnCopy.Enabled = isSelected;
            btnDelete.Enabled = isSelected;
            pnlDetProcess.Visible = isSelected;
            markDown.Text = _menuSeq.CreateDetailString(_selectedItem);

            if (isSelected)
            {
                lblDetMainPrgram.Text = _selectedItem.MainPrgNo;
                lblDetProcessName.Text = _selectedItem.ProcessName;
                lblDetPartsNum.Text = _selectedItem.WorkPartsNo;
            }

            var cutResult = _editSeq?.CurrentCutResult;
            // Process info appears only while editing and only when a cut result exists.
            pnlProcessInfo.Visible = cutResult != null && isEditing;
            if (isEditing && cutResult != null)
            {
                lblMcInfo.Text = cutResult.Mc.McStr("\n");
                McPrgInfo info = _editSeq.CurrentCutResult.MainPgInfo;
                lblPartsNum.Text = info.PartCode;
                lblProcessName.Text = info.ProcessName;
                lblMainPgName.Text = _editSeq.CurrentCutResult.MainPrgName;
                // An empty or null material shows "None".
                lblWorkMate.Text = info.Material.IsNullOrEmpty() ? @"None" : info.Material;

                lblStartDate.Text = cutResult.BeginDate.ToYYYYMMDD_HHMMSS(false);
                lblEndDate.Text = cutResult.EndDate.ToYYYYMMDD_HHMMSS(false);
            }

            // Only `editor_AfterUpdate` passes true, so selection changes and edit starts leave
            // the grid rows untouched.
            if (drawDgv)
                DrawDataGridView();
        }

        void DrawDataGridView()
        {
            // Rows are sized to Settings and filled by index; for example, 3 settings give rows 0
            // to 2 in Settings order.
            dgv.RowCount = _menuSeq.Settings.Count;
            foreach (var (x, rowIndex) in _menuSeq.Settings.AndIndex())
            {
                var row = dgv.Rows[rowIndex];
                row.Cells[clmMcName.Name].Value = x.EquipmentName;
                row.Cells[clmSettingName.Name].Value = x.SettingName;
                row.Cells[clmUpdateTime.Name].Value = x.UpdateTime.ToYYMMDD_HHMM(false);
                row.Cells[clmWorkPartsNo.Name].Value = x.WorkPartsNo;
                row.Cells[clmProcessName.Name].Value = x.ProcessName;
                row.Cells[clmMainPrgNo.Name].Value = x.MainPrgNo;
                // Flag columns show a resource text when true and stay blank otherwise.
                row.Cells[clmIsEnabled.Name].Value = x.IsEnabled ? ResStr(2) : "";
                row.Cells[clmIsEnabledThreshold.Name].Value = x.IsEnabledThreshold ? ResStr(3) : "";
                // The setting object is kept in the row's Tag, and that is how selection recovers
                // it.
                row.Tag = x;
            }

            // Rows were refilled in Settings order, so an active sort is applied again.
            if (dgv.SortedColumn != null)
            {
                (dgv as DataGridViewEx)!.Sort();
            }
        }

        /// <summary>
        /// Null when no row is selected; set only by the selection handler, and read by every row
        /// action.
        /// </summary>
        HighSpeedSamplingSetting _selectedItem;

        private void dgv_SelectionChanged(object sender, EventArgs e)
        {
            // Only the first selected row counts; a row without a setting Tag gives null.
            var selectedItem = dgv.SelectedRows.Count > 0
                ? dgv.SelectedRows[0].TagOrDefault<HighSpeedSamplingSetting>()
                : null;

            _selectedItem = selectedItem;

            Draw(false);
        }

        private void dgv_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            // Header cells report negative indices, so double-clicking a header starts no edit.
            if (e.RowIndex < 0 || e.ColumnIndex < 0)
            {
                return;
            }

            _editSeq.Edit(_selectedItem);
        }

        private void dgv_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0)
            {
                return;
            }

            // Only a right click on a data cell opens the menu.
            if (e.Button != MouseButtons.Right)
            {
                return;
            }

            this.ShowMenu();
        }

        private void ShowMenu()
        {
            // The menu is built from the same toolbar buttons, not from separate items.
            var menu = new KmContextMenu(new[]
            {
                btnEdit, btnThreshold, btnEnable, btnCopy, btnDelete,
            }, true);
            menu.SetMenuWidth(300);

            menu.ShowDropDown();
        }

        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // If `_editSeq` refuses to cancel the current edit, the close is stopped.
            if (_editSeq.Cancel(true).Not())
            {
                e.Cancel = true;
            }
        }

        private void MainForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Sequences are terminated only after the form has closed.
            _menuSeq.Term();
            _editSeq.Term();
        }

        private void ctl_CtlChange(object sender, EventArgs e)
        {
            editor.Update();
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            // Turns the stored machine IDs back into machine info for the selector.
            mcSelectCtrl.McInfos = _menuSeq.GetMachineInfos(Config.McIds);
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            // Reverse of ConfigToCtl: keeps only the IDs of the selector's machines.
            Config.McIds = mcSelectCtrl.McInfos.Select(x => x.McId).ToList();
        }

        private void editor_Validate(object sender, EventArgs e)
        {
        }

        private void editor_AfterUpdate(object sender, EventArgs e)
        {
            // The only place Draw refills the grid.
            this.Draw(true);
        }

        private void btnCreate_Click(object sender, EventArgs e)
        {
            _editSeq.Create();
        }

        private void btnEdit_Click(object sender, EventArgs e)
        {
            _editSeq.Edit(_selectedItem);
        }

        private void btnThreshold_Click(object sender, EventArgs e)
        {
            _editSeq.EditThreshold(_selectedItem);
        }

        private void btnEnable_Click(object sender, EventArgs e)
        {
            // Finds machine info by the selected setting's `McId`; if no machine matches,
            // `EditEnable` gets null.
            var info = _menuSeq
                .GetMachineInfos()
                .FirstOrDefault(x => x.McId == _selectedItem.McId);
            _editSeq.EditEnable(_selectedItem, info);
        }

        private void btnCopy_Click(object sender, EventArgs e)
        {
            _editSeq.EditWithCopy(_selectedItem);
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            _editSeq.Delete(_selectedItem);
        }

        /// <summary>
        /// Resource texts are keyed by this class's name plus a number.
        /// </summary>
        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(MainForm), no);

        private void btnCancel_Click(object sender, EventArgs e)
        {
            _editSeq.Cancel(false);
        }

        private void MainForm_Load(object sender, EventArgs e)
        {
            // Draws markdown horizontal rules as a single thin grey top border.
            markDown.StyleSheet =
                @"hr { height: 0px; margin: 5px 0 5px 0; padding: 0; border: 0; border-top: 1px solid #606060; clear: both; }";
        }

        internal void OpenFromConfig(OpenHighSamplingMeasConfig config)
        {
            // An edit in progress is never replaced; the user sees message 9 instead.
            if (_editSeq.IsEditing)
            {
                MsgBox.Show(ResStr(9));
                return;
            }

            _editSeq.OpenFromConfig(config);
        }
    }
}
