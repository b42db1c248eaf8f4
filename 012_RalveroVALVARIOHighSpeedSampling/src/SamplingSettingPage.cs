/*
 * Edits one high-speed sampling detail, taken from the shared edit sequence. It offers a
 * machine-axis grid and an AD-channel grid, plus options for the setting name, enabling, macro
 * feedback, save interval and noise filter. The designer wires every control change to
 * `ctrl_Changed` or a grid handler, and these call `editor.Update`. The editor's ConfigToCtl,
 * CtlToConfig, Validate and AfterUpdate events are handled here, and AfterUpdate ends in `Draw`.
 * Each grid row's `Tag` holds the `AxisDetail` it shows, so grid handlers write straight into the
 * edited item. `SaveAction` commits the grids, validates, checks for clashes with other
 * measurement settings, then saves and moves to the threshold page or ends editing.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Menu;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Services;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.SqlServerModel;
using String = Ralvero.VALVARIO.KMLib.Controls.Gui.String;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    /// <summary>
    /// サンプリング設定用ページ
    /// </summary>
    internal partial class SamplingSettingPage
        : Ralvero.VALVARIO.KMLib.Controls.KmNavigationPage
    {
        /// <summary>
        /// Shared edit state. `EditItem`, `Seq`, the machine info, the logger config and the DB
        /// settings are all read through it.
        /// </summary>
        readonly Edit.EditSeq _editSeq;
        readonly bool _isFirstPage;

        #region プロパティ
        /// <summary>
        /// サンプリング設定用データのアクセス用プロパティ
        /// </summary>
        HighSpeedSamplingDetail EditItem => _editSeq.EditItem;

        /// <summary>
        /// Supplies the selectable axes, the validation and the axis conversion used by the grids.
        /// </summary>
        SamplingSettingSeq Seq => _editSeq.SamplingSettingSeq;

        /// <summary>
        /// 編集画面タイプ
        /// </summary>
        public EditType EditType => EditType.SamplingSetting;

        /// <summary>
        /// 「戻る」アクションを使用可能かどうかのフラグ
        /// </summary>
        public override bool CanUsePrevButton => _isFirstPage.Not();

        /// <summary>
        /// 「進む」アクションを使用可能かどうかのフラグ
        /// </summary>
        public override bool CanUseNextButton => false;
        #endregion

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="editSeq"></param>
        /// <param name="isFirstPage">Frame内の先頭のページかどうか。基本的に「戻る」アクションの使用可否の決定に使われる。</param>
        public SamplingSettingPage(Edit.EditSeq editSeq, bool isFirstPage = false)
        {
            // Runs before the design-mode check so the designer still gets every control; in
            // design mode the readonly fields stay at their defaults.
            InitializeComponent();

            if (Program.IsDesignMode) return;

            // Texts set below replace the designer's placeholder captions with strings from the
            // plugin's resource table.
            Ralvero.VALVARIO.KMLib.Controls.Gui.Init(this);

            lblDetail.Text = ResStr(8);
            label4.Text = ResStr(9);
            boolIsEnabledMacroValueFeedback.FalseText = ResStr(10);
            boolIsEnabledMacroValueFeedback.TrueText = ResStr(11);
            boolIsEnabled.FalseText = ResStr(12);
            boolIsEnabled.TrueText = ResStr(13);
            caption1.Text = ResStr(14);
            clmMeasEnabled.HeaderText = ResStr(15);
            clmAdChName.HeaderText = ResStr(16);
            clmAxis.HeaderText = ResStr(17);
            clmDataType.HeaderText = ResStr(18);
            bolDeviceSelect.FalseText = ResStr(19);
            bolDeviceSelect.TrueText = ResStr(20);
            lbl.Text = ResStr(21);
            label2.Text = ResStr(22);
            label3.Text = ResStr(23);
            label1.Text = ResStr(24);
            caption2.Text = ResStr(25);
            btnSaveAndNext.Text = ResStr(26);
            btnSaveAndEnd.Text = ResStr(27);
            clmNoiseFilterChkAd.HeaderText = ResStr(28);
            clmNoiseFilterChkMc.HeaderText = ResStr(29);
            btnNoiseCheck.Text = ResStr(30);
            label8.Text = ResStr(31);
            label7.Text = ResStr(32);
            label6.Text = ResStr(33);
            label5.Text = ResStr(34);
            caption3.Text = ResStr(35);
            boolPrgChangeAdapting.FalseText = ResStr(36);
            boolPrgChangeAdapting.TrueText = ResStr(37);
            label10.Text = ResStr(38);
            bolSaveSpan.FalseText = ResStr(39);
            bolSaveSpan.TrueText = ResStr(40);
            label9.Text = ResStr(41);


            // Set before `_editSeq` is assigned. If this raises `VisibleChanged`, the handler sees
            // `Visible` false and only detaches grid handlers, so it never reads the still-null
            // sequence.
            Visible = false;
            _editSeq = editSeq;
            _isFirstPage = isFirstPage;

            // AxisConvert内でListを設定するとViewの最初の1行だけがComboBoxになってしまうため、Designerでも設定ができるプロパティをここでFalseに変更する。 
            clmAxis.DisplayStyleForCurrentCellOnly = true;
            pnlMain.BackColor = Ralvero.VALVARIO.KMLib.Controls.Gui.BackColor;
            // When the machine info fails the service's type check, measurement is forced to the
            // AD unit. `DrawInner` hides the device selector in the same case, so the machine
            // source cannot be picked.
            if (!Service.IsValidFanucType(_editSeq.EditItemMcInfo))
            {
                _editSeq.EditItem.MeasDevice = HighSamplingMeasDevice.AdUnit;
            }

            // Revalidates after the device may have been changed above.
            _editSeq.EditItem.Validate();
        }

        private void SamplingSettingPage_Load(object? sender, EventArgs e)
        {
        }

        private void SamplingSettingPage_VisibleChanged(object? sender, EventArgs e)
        {


            // Detaching first keeps repeated show/hide cycles from subscribing twice. It also
            // stops the axis list refill and the editor update below from triggering
            // `dgv_CellValueChanged`.
            dgvMc.CellValueChanged -= dgv_CellValueChanged;
            dgvMc.CurrentCellDirtyStateChanged -= dgv_CurrentCellDirtyStateChanged;

            if (Visible)
            {
                // The combo items must exist before `editor.Update` leads to `DrawDgv`, which
                // selects each row's axis among them.
                clmAxis.Items.Set(Seq.GetSelectableAxes(), x => x.Name);

                editor.Update(false);  // 不正があるとtrueを返す

                dgvMc.CellValueChanged += dgv_CellValueChanged;
                dgvMc.CurrentCellDirtyStateChanged += dgv_CurrentCellDirtyStateChanged;

            }
        }

        private void SaveAction(bool saveAndNext)
        {
            // Nothing is committed if the user declines the confirmation.
            if (MsgBox.Show(ResStr(1), ResStr(2), MsgBoxButtons.YesNo).IsNotOk()) return;

            // `EndEdit` commits any cell still being edited, so `editor.Update` copies the latest
            // grid values into the item before validation.
            dgvMc.EndEdit();
            dgvMc.ClearSelection();
            dgvAd.EndEdit();
            dgvAd.ClearSelection();
            editor.Update();

            // `Seq.Validate` runs under a progress display and returns a success flag and a list
            // of error entries.
            var (res, errList) = Ralvero.Common.Data.Skin.Progress(ResStr(3),
                args => Seq.Validate());

            if (res.Not())
            {
                // Each error is formatted with the same resource template and joined by newlines;
                // for example, two errors yield two lines after the header text.
                var mess = errList.Select(x => ResStr(4).FormatStr(x)).JoinStr("\n");
                Program.ShowErrMsgBox(ResStr(5) + mess, MsgBoxButtons.OK);
                return;
            }

            // Builds a setting from the edited detail and current machine info and checks it
            // against the stored settings. It returns whether there is no clash and which other
            // configurations clash.
            var (isOk, disableList) = MenuSeq.CheckOtherMeasSetting(HighSpeedSamplingSetting.FromDetail(EditItem, _editSeq.CurrentMcInfo), _editSeq.DbSettings);

            if (isOk.Not())
            {
                if (MsgBox.Show(ResStr(6), ResStr(7),
                    MsgBoxButtons.YesNo).IsNotOk())
                {
                    return;
                }

                // Saving only continues after the user agrees to disable the clashing measurement
                // configurations.
                _editSeq.DisableMeasConfig(disableList);
            }

            // Copies the program codes of the current cut result into the item; `ToList` gives
            // each key its own new list.
            EditItem.PrgCodes = _editSeq.CurrentCutResult.TargetPathPrgCodes.Items.ToDictionary(
                x => x.Key, x => x.Value.ToList());

            if (saveAndNext)
            {
                // Saves before navigating, so the threshold page starts from the stored state; the
                // new page is created hidden.
                _editSeq.Save();
                NavigationFrame.Navigate(new ThresholdSettingPage(_editSeq) { Visible = false });
                return;
            }
            else
            {
                _editSeq.EndEdit();
            }
        }

        /// <summary>
        /// Refreshes the grids and the panels whose visibility depends on logger config and machine
        /// type.
        /// </summary>
        protected override void DrawInner()
        {
            if (_editSeq.EditItem == null) return;

            DrawDgv();
            // The warning row shows only while the logger's high-speed macro write is off.
            lpMeasMacroWarning.Visible = !_editSeq.LoggerConfig.HighSampling.HighSpeedMeasMacroWriteEnabled;
            lpDeviceSelect.Visible = Service.IsValidFanucType(_editSeq.EditItemMcInfo);
            // The whole macro-feedback block is hidden unless the logger config marks it editable.
            pnlMacro.Visible = _editSeq.LoggerConfig.AiAlarmMacroWriteEnabledEditable;

        }

        void DrawDgv()
        {
            // Each row's `Tag` is the `AxisDetail` placed there by `DgvConfigToCtl`.
            for (int rowIdx = 0; rowIdx < dgvMc.RowCount; rowIdx++)
            {
                var item = dgvMc.Rows[rowIdx].Tag as AxisDetail;
                (clmAxis.Cell(rowIdx) as DataGridViewComboBoxCell).SelectItem(Seq.ToSelectableAxis(item));
                dgvMc[clmDataType, rowIdx].Value = item.DisplayDataTypeName;
                // Rows are numbered from 1, so row index 0 shows "1".
                dgvMc[clmNo, rowIdx].Value = rowIdx + 1; ;
                dgvMc[clmNoiseFilterChkMc, rowIdx].Value = item.NoiseFilterEnabled;
            }
            for (int rowIdx2 = 0; rowIdx2 < dgvAd.RowCount; rowIdx2++)
            {
                var row = dgvAd.Rows[rowIdx2];
                var item = row.TagOrDefault<AxisDetail>();
                row.Cell(clmCh).Value = item.ChNo;
                row.Cell(clmMeasEnabled).Value = item.EnableCh;
                row.Cell(clmAdChName).Value = item.AdChDataName;
                // The name cell colours are reset to white on black on every redraw.
                row.Cell(clmAdChName).Style.BackColor = System.Drawing.Color.White;
                row.Cell(clmAdChName).Style.ForeColor = System.Drawing.Color.Black;
                row.Cell(clmNoiseFilterChkAd).Value = item.NoiseFilterEnabled;
            }
        }

        private void dgv_CurrentCellDirtyStateChanged(object? sender, EventArgs e)
        {
            // Committing at once makes a combo selection raise `CellValueChanged` immediately,
            // instead of only when the cell loses focus.
            if (dgvMc.IsCurrentCellDirty)
            {
                dgvMc.CommitEdit(DataGridViewDataErrorContexts.Commit);
            }
        }

        private void dgv_CellValueChanged(object? sender, DataGridViewCellEventArgs e)
        {
            // Only axis changes are handled here. Data type is set through the dialog in
            // `dgv_CellMouseClick`, and the check column is read back in `editor_CtlToConfig`.
            if (e.ColumnIndex != clmAxis.Index) return;

            // AxisDetail#Axis の整合性を保つために、表示内容が変更したら直ちに反映する
            var row = dgvMc.Rows[e.RowIndex];
            // Both the axis and its main-axis number are copied, so the tagged `AxisDetail`
            // matches what the combo shows.
            var axis = (clmAxis.Cell(row) as DataGridViewComboBoxCell).SelectedItem<SelectableAxis>();
            var item = row.TagOrDefault<AxisDetail>()!;
            item.Axis = axis.Axis;
            item.MainAxisNo = axis.MainAxisNo;

            editor.Update(false);
        }

        // データ種類のセルを単クリック時: DataTypeSelectFormで選択肢を表示させる
        private void dgv_CellMouseClick(object? sender, DataGridViewCellMouseEventArgs e)
        {
            // Header clicks report negative indices and are ignored.
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            if (e.ColumnIndex == clmDataType.Index)
            {
                var item = dgvMc.Rows[e.RowIndex].Tag as AxisDetail;
                // No data type can be chosen until the row has an axis.
                if (item.Axis == AxisType.NotSet) return;

                // The dialog receives the row's axis, whether the abnormal-load option is
                // supported, and the current data type as its starting selection.
                DataTypeSelectForm form = new(item.Axis, Seq.IsSupportAbnormalLoadDetOption(), item.DataType);
                if (form.ShowDialog() == DialogResult.OK)
                {
                    item.DataType = form.SelectedDataType;
                }

                // Runs even when the dialog is cancelled, so the row is revalidated and redrawn
                // either way.
                editor.Update(false);
                this.Draw();
            }
        }

        /// <summary>
        /// Shared by text and numeric `Validated`, BoolBox `ValueChanged` and combo
        /// `SelectionChangeCommitted`, so every edit goes through one editor update.
        /// </summary>
        void ctrl_Changed(object? sender, EventArgs e)
        {
            editor.Update();
        }

        void editor_ConfigToCtl(object? sender, EventArgs e)
        {
            if (EditItem == null) return;

            txtSettingName.Text = EditItem.Name;
            boolIsEnabledMacroValueFeedback.Value = EditItem.IsEnabledMacroValueFeedback;
            boolIsEnabled.Value = EditItem.IsEnabled;
            // The program-change option rows are shown only while the setting is enabled.
            pnlPrgChangeAdapting.Visible = pnlPrgChangeAdapting2.Visible = EditItem.IsEnabled;
            boolPrgChangeAdapting.Value = EditItem.PrgChangeAdapting;
            // The device toggle is true for the machine unit; only the grid for the chosen device
            // is visible.
            bolDeviceSelect.Value = (EditItem.MeasDevice == HighSamplingMeasDevice.McUnit);
            dgvMc.Visible = (EditItem.MeasDevice == HighSamplingMeasDevice.McUnit);
            dgvAd.Visible = (EditItem.MeasDevice == HighSamplingMeasDevice.AdUnit);
            // Only exactly 1 ms maps to true; any other stored span, such as 10, shows as false.
            bolSaveSpan.Value = EditItem.DataSaveSpanMsec == 1;
            

            // Both grids get one row per axis detail, so their row counts always match.
            dgvMc.RowCount = dgvAd.RowCount = EditItem.AxisDetails.Count;
            cboNoiseFilterMethod.Items.Set(NoiseFilterTypeMixin.GetAll(), x=>x.Name());
            cboNoiseFilterMethod.SelectItem(EditItem.NoiseFilterType);
            // The allowed range of the size box depends on the chosen filter type.
            numNoiseFilterSize.SetValue<int>(EditItem.NoiseFilterDataLength, EditItem.NoiseFilterType.GetWindowSizeRange());

            DgvConfigToCtl(dgvMc);
            DgvConfigToCtl(dgvAd);
        }

        void DgvConfigToCtl(KmDataGridView dgv)
        {
            for (int rowIdx = 0; rowIdx < dgv.RowCount; rowIdx++)
            {
                // Missing indexes yield the default instead of throwing.
                var item = EditItem.AxisDetails.ValueOrDefault(rowIdx);
                dgv.Rows[rowIdx].Tag = item;
            }
        }

        void editor_CtlToConfig(object? sender, EventArgs e)
        {
            if (EditItem == null) return;
            EditItem.Name = txtSettingName.Text;
            EditItem.IsEnabledMacroValueFeedback = boolIsEnabledMacroValueFeedback.Value;
            EditItem.IsEnabled = boolIsEnabled.Value;
            EditItem.PrgChangeAdapting = boolPrgChangeAdapting.Value;
            // Mirrors `editor_ConfigToCtl`: a false toggle means AD unit, and a false span toggle
            // stores 10 ms.
            EditItem.MeasDevice = bolDeviceSelect.Value ? HighSamplingMeasDevice.McUnit: HighSamplingMeasDevice.AdUnit;
            EditItem.DataSaveSpanMsec = bolSaveSpan.Value ? 1 : 10;
            EditItem.NoiseFilterType = cboNoiseFilterMethod.SelectedItem<NoiseFilterType>();
            // The numeric box value is converted to an int when stored.
            EditItem.NoiseFilterDataLength = numNoiseFilterSize.Value.ToInt();

            // Only the visible grid's values are written back; the other device's rows keep their
            // stored values.
            if (EditItem.MeasDevice == HighSamplingMeasDevice.AdUnit)
            {
                for (int rowIdx = 0; rowIdx < dgvAd.RowCount; rowIdx++)
                {
                    var row = dgvAd.Rows[rowIdx];
                    var item = row.TagOrDefault<AxisDetail>();
                    // An unset check cell reads as false; a null name becomes an empty string.
                    item.EnableCh = row.Cell(clmMeasEnabled).GetValue(false);
                    item.AdChDataName = row.Cell(clmAdChName).Value?.ToString() ?? "";
                    item.NoiseFilterEnabled = row.Cell(clmNoiseFilterChkAd).GetValue(false);
                }
            }
            else
            {
                for (int rowIdx = 0; rowIdx < dgvAd.RowCount; rowIdx++)
                {
                    // Only the noise flag is read here, since axis and data type are already
                    // written into the tagged item by their own handlers.
                    var row = dgvMc.Rows[rowIdx];
                    var item = row.TagOrDefault<AxisDetail>();
                    item.NoiseFilterEnabled = row.Cell(clmNoiseFilterChkMc).GetValue(false);
                }
            }
        }

        private void editor_AfterUpdate(object? sender, EventArgs e)
        {
            // Redraws after each editor update so grids and panel visibility follow the edited
            // item.
            Draw();
        }

        #region ボタン
        private void btnSaveAndNext_Click(object sender, EventArgs e)
        {
            SaveAction(true);
        }

        private void btnSaveAndEnd_Click(object sender, EventArgs e)
        {
            SaveAction(false);
        }
        #endregion

        private void dgvAd_CellValidated(object? sender, DataGridViewCellEventArgs e)
        {
            // Any committed AD-grid cell pushes its value into the item at once.
            editor.Update();
        }


        #region サブルーチン

        static string ResStr(int no)
        {
            // Looks up the resource string by this class name and the given number.
            return ViewerPlugin.ResStr.Get(nameof(SamplingSettingPage), no);
        }
        #endregion

        private void editor_Validate(object? sender, EventArgs e)
        {
            // Skips validation when no item is being edited.
            EditItem?.Validate();
        }

        private void btnNoiseCheck_Click(object sender, EventArgs e)
        {
            // Opens the noise-filter check dialog modally on the current item and disposes it on
            // close.
            new Edit.SamplingSettingPage.NoiseFilterForm(_editSeq, EditItem).ShowDialogAndDispose();
        }
    }
}
