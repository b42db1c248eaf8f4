/*
 * Lists the links held by Seq in a grid on the left, shows the selected link's detail on the
 * right, and puts the add, edit, delete and refresh buttons in a bar on top. The grid is rebuilt
 * from Seq whenever the page draws: on Load, after a refresh and after a delete. A change of
 * selection only redraws the detail. Add and edit first start an edit in Seq and only then ask the
 * owning TransferRobotArmLinkForm to show its edit page, which reads that edit from the same Seq.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Ctrls
{
    /// <summary>連携設定一覧: the links (left) and the detail of the selected one (right), with add / edit / delete.</summary>
    internal class ConfigListCtrl : NavigationBase
    {
        /// <summary>
        /// Fixed width, so the detail control takes all the width that is left.
        /// </summary>
        private readonly KmDataGridView dgvInfos = new KmDataGridView() { Dock = DockStyle.Left, Width = 320 };
        /// <summary>
        /// Kept wider than its scroll bar: a fill control squeezed narrower (the window starts small, the list
        /// takes its width) makes Mono's scroll layout set a scroll bar out of its range and throw.
        /// </summary>
        private readonly ConfigDetCtrl detCtrl = new ConfigDetCtrl() { Dock = DockStyle.Fill, AutoScroll = true, MinimumSize = new Size(200, 0) };
        private readonly LinerPanel pnlButtons = new LinerPanel() { Dock = DockStyle.Top, Height = 40 };
        private readonly KmButton btnAdd = new KmButton() { Dock = DockStyle.Left, Width = 110 };
        private readonly KmButton btnEdit = new KmButton() { Dock = DockStyle.Left, Width = 110 };
        private readonly KmButton btnDelete = new KmButton() { Dock = DockStyle.Left, Width = 110 };
        private readonly KmButton btnRefresh = new KmButton() { Dock = DockStyle.Right, Width = 110 };

        public ConfigListCtrl()
        {
            dgvInfos.ReadOnly = true;
            dgvInfos.AllowUserToAddRows = false;
            dgvInfos.RowHeadersVisible = false;
            dgvInfos.MultiSelect = false;
            dgvInfos.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            // The columns are the link name and its transfer robot; the name column takes the
            // spare width.
            dgvInfos.Columns.Add("clmName", ResStr(1));
            dgvInfos.Columns.Add("clmRobot", ResStr(2));
            dgvInfos.Columns[0].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            dgvInfos.SelectionChanged += (_, _) => DrawDetail();
            btnAdd.Text = ResStr(3);
            btnEdit.Text = ResStr(4);
            btnDelete.Text = ResStr(5);
            btnRefresh.Text = ResStr(6);
            btnAdd.Click += btnAdd_Click;
            btnEdit.Click += btnEdit_Click;
            btnDelete.Click += btnDelete_Click;
            btnRefresh.Click += btnRefresh_Click;
            // WinForms docks the last added control first, so adding in this order lays the
            // buttons out as Add, Edit, Delete from the left, with Refresh on the right.
            pnlButtons.Controls.AddRange(new Control[] { btnRefresh, btnDelete, btnEdit, btnAdd });
            // For the same reason the button bar is added last so that it docks first across the
            // full top, then the grid on the left, and the detail fills the rest.
            pnlMain.Controls.Add(detCtrl);
            pnlMain.Controls.Add(dgvInfos);
            pnlMain.Controls.Add(pnlButtons);
            Gui.Init(this);
            Load += (_, _) => Draw();
        }

        /// <summary>
        /// Null when no row is selected, or when the row's Tag is not a link.
        /// </summary>
        private TransferLinkInfo SelectedInfo => dgvInfos.SelectedRows.Count > 0 ? dgvInfos.SelectedRows[0].Tag as TransferLinkInfo : null;

        protected override void DrawInner()
        {
            // The Id is taken before the rows are cleared. After a Refresh the links are new
            // objects, so the same link is selected again by matching Id, not by reference.
            var selectedId = SelectedInfo?.Id;
            detCtrl.SetSeq(Seq);
            dgvInfos.Rows.Clear();
            foreach (var info in Seq.Infos)
            {
                // If the robot is not among Seq.Mcs, its raw id is shown instead of its name.
                var index = dgvInfos.Rows.Add(info.InfoName, Seq.Mcs.FirstOrDefault(x => x.McId == info.TransferRobotId)?.Name ?? info.TransferRobotId);
                dgvInfos.Rows[index].Tag = info;
                dgvInfos.Rows[index].Selected = info.Id == selectedId;
            }
            // Called directly because restoring the selection does not always raise
            // SelectionChanged.
            DrawDetail();
        }

        private void DrawDetail()
        {
            var info = SelectedInfo;
            detCtrl.Visible = info != null;
            btnEdit.Enabled = btnDelete.Enabled = info != null;
            if (info != null) detCtrl.Draw(info);
        }

        private void btnAdd_Click(object sender, EventArgs e)
        {
            try
            {
                // AddStart returns false when the robot or machine picker is cancelled. It throws
                // when there is no transfer robot, and that error is shown below.
                if (Seq.AddStart(FindForm()).Not()) return;
                (FindForm() as TransferRobotArmLinkForm)?.ShowEdit();
            }
            catch (Exception x)
            {
                Program.ShowErrMsgBox(x);
            }
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            try
            {
                Seq.Refresh();
            }
            catch (Exception x)
            {
                Program.ShowErrMsgBox(x);
            }
            // Runs even when the refresh failed, so the page shows whatever Seq still holds.
            Draw();
        }

        private void btnEdit_Click(object sender, EventArgs e)
        {
            var info = SelectedInfo;
            if (info == null) return;
            // EditStart looks the settings up in Seq.InfoConfigs by this object, so it needs a row
            // drawn from the current Infos.
            Seq.EditStart(info);
            (FindForm() as TransferRobotArmLinkForm)?.ShowEdit();
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            var info = SelectedInfo;
            if (info == null) return;
            // Anything other than OK keeps the link.
            if (MsgBox.Show(ResStr(7).FormatStr(info.InfoName), ResStr(5), MsgBoxButtons.OkCancel).IsNotOk()) return;
            try
            {
                Seq.Delete(info);
            }
            catch (Exception x)
            {
                Program.ShowErrMsgBox(x);
            }
            // Seq.Delete refreshes Seq itself, so the grid only needs to be redrawn here.
            Draw();
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ConfigListCtrl), no);
    }
}
