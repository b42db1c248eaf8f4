/*
 * Shows a dialog for picking one sampling data type for a main or servo axis. The constructor
 * builds the item list from the axis kind. When the form is shown, Init fills the grid, tags each
 * row with its Item, and ticks the checkbox when the current type is not recommended, so that type
 * stays visible. Row selection only updates _currentDataType. OK or a double-click copies it into
 * SelectedDataType, while Cancel leaves the initial value in place. Ticking the checkbox calls
 * editor.Update, and the editor's AfterUpdate handler redraws row visibility.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.SqlServerModel;
using static Ralvero.VALVARIO.HighSpeedSamplingPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    public partial class DataTypeSelectForm : KmDialogBase
    {
        /// <summary>
        /// isRecommended is computed per item from the abnormal-load-detection flag passed to the
        /// constructor.
        /// </summary>
        public record Item(int DataType, bool isRecommended, string NameWithNo);

        public int SelectedDataType { get; private set; }

        private readonly List<Item> _allItem = null;
        /// <summary>
        /// Holds the highlighted type, which stays apart from SelectedDataType until OK commits it.
        /// </summary>
        private int _currentDataType = 0;


        public DataTypeSelectForm(AxisType axisType, bool isAbnormalLoadDetOption, int initialDataType)
        {
            InitializeComponent();
            // In design mode the constructor returns here, so _allItem stays null.
            if (Program.IsDesignMode) return;

            Gui.Init(this);
            ControlMixIn.ChangeFont(this);
            ControlMixIn.RefreshTabIndex(this);

            chkShowAllItem.Text = ResStr(1);
            lblDetail.Text = ResStr(2);
            btnCancel.Text = ResStr(3);
            Text = ResStr(4);

            // AxisType.None is rejected before any list is built.
            if (axisType == AxisType.None) throw new System.NotSupportedException();

            if (axisType.IsMain())
            {
                _allItem = MainAxisSamplingDataTypeMixin.GetAll().ToList(
                    x => new Item((int)x, x.IsRecommended(isAbnormalLoadDetOption), x.NameWithNo())
                );
            }
            else if (axisType.IsServo())
            {
                _allItem = ServoAxisSamplingDataTypeMixin.GetAll().ToList(
                    x => new Item((int)x, x.IsRecommended(isAbnormalLoadDetOption), x.NameWithNo())
                );
            }
            else
            {
                // An axis that is neither main nor servo gets no rows, so OK just returns
                // initialDataType.
                _allItem = new List<Item>();
            }

            _currentDataType = initialDataType;
            SelectedDataType = initialDataType;
        }

        private void DataTypeSelectForm_Shown(object sender, EventArgs e)
        {
            Init();
        }

        private void Init()
        {
            dgv.RowCount = _allItem.Count;
            for (var i = 0; i < _allItem.Count; i++)
            {
                var item = _allItem[i];
                dgv[clmDataType, i].Value = item.NameWithNo;
                dgv.Rows[i].Tag = item;
                dgv.Rows[i].Height = 28;
            }

            // If the current type is found and not recommended, the comparison gives true. If it
            // is not found, null == false gives false, leaving the box unchecked.
            chkShowAllItem.Checked = (_allItem.FirstOrDefault(x => x.DataType == _currentDataType)?.isRecommended == false);
            Draw();

            // Rows are matched through the Item stored in each row's Tag above.
            var selectedRow = dgv.Rows.ToList().FirstOrDefault(x => (x.Tag as Item).DataType == SelectedDataType);
            if (selectedRow != null)
            {
                selectedRow.Selected = true;
            }
            else
            {
                // With no match nothing is highlighted, and _currentDataType keeps the initial
                // value.
                dgv.ClearSelection();
            }
        }

        private void Draw()
        {
            var showAll = chkShowAllItem.Checked;
            foreach (DataGridViewRow r in dgv.Rows)
            {
                var item = r.TagOrDefault<Item>();
                r.Visible = showAll || item.isRecommended;
            }
        }

        private void dgv_SelectionChanged(object sender, EventArgs e)
        {
            // An empty selection leaves the last chosen type in place.
            var item = dgv.SelectedRows.Count > 0 ? dgv.SelectedRows[0].TagOrDefault<Item>() : null;
            if (item != null)
            {
                _currentDataType = item.DataType;
            }
        }

        private void dgv_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            btnOk_Click(this, EventArgs.Empty);
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // Only this path changes SelectedDataType after construction.
            SelectedDataType = _currentDataType;
            DialogResult = DialogResult.OK;
            Close();
        }


        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get("DataTypeSelectForm", no);
        }

        private void ctl_CtlChange(object sender, EventArgs e)
        {
            // Rows are not redrawn here; editor_AfterUpdate calls Draw.
            editor.Update();
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {

        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {

        }

        private void editor_Validate(object sender, EventArgs e)
        {

        }

        private void editor_AfterUpdate(object sender, EventArgs e)
        {
        	Draw();
        }
    }
}
