/*
 * Second wizard page, with one tab per program condition. Each tab holds a ConditionCtrl that
 * picks spans for that program. On load, when it is the first page and the edit item already has
 * spans selected, the tabs are rebuilt from the item's program details. GoForward gathers the
 * spans of every tab into the PathSelectSeq and checks them. It then copies the part, process and
 * main program details from the current cut result into the edit item and opens the sampling
 * settings page. Going back clears the current cut result.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMVL.Ctrls;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using ConditionCtrl = Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage.ConditionCtrl;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    internal class PathSelectPage : KmNavigationPage
    {
        private readonly EditSeq _editSeq;
        private readonly bool _isFirstPage;
        private System.ComponentModel.IContainer components;
        private ControlTab tab;

        public PathSelectPage(EditSeq editSeq, bool isFirstPage = false)
        {
            InitializeComponent();
            if (Program.IsDesignMode)
                return;
            Gui.Init(this);
            this.ChangeFont();
            Visible = false;
            _editSeq = editSeq;
            _isFirstPage = isFirstPage;
            pnlMain.BackColor = Gui.BackColor;
            // The tab control calls CreatePage for each new tab, so each tab gets a ConditionCtrl
            // tied to the shared EditSeq.
            tab.CreatePageFonc = CreatePage;
        }

        internal PathSelectSeq Seq => _editSeq.PathSelectSeq;
        internal EditSeq EditSeq { get => _editSeq; }
        public EditType EditType => EditType.PathSelect;
        public override bool CanUsePrevButton => true;
        public override bool CanUseNextButton => true;

        private HighSpeedSamplingDetail EditItem => _editSeq.EditItem;
        private Control CreatePage()
        {
            var page = new ConditionCtrl();
            page.Init(EditSeq);
            return page;
        }

        private void PathSelectPage_Load(object sender, EventArgs e)
        {
            if (Program.IsDesignMode)
                return;
            if (Seq == null)
            {
                return;
            }
            // The item is restored only when this page was opened as the first page and at least
            // one program detail already has a selected span.
            if (_isFirstPage)
            {
                if (_editSeq.EditItem.ProgramDetails.Any(x => x.SelectedSpans.Count > 0))
                {
                    UpdateFromEditItem();
                }
            }
            EditSeq.MainFormDraw();
            Draw();
        }

        /// <summary>
        /// Adds tabs until there is one per program detail. For example, with three details and one
        /// tab, two tabs are added. Each page is then filled from the detail at the same index.
        /// </summary>
        private void UpdateFromEditItem()
        {
            var e = EditSeq.EditItem;
            foreach (var _ in (e.ProgramDetails.Count - tab.TabCount).Times())
            {
                tab.AddTab(false);
            }

            foreach (var (page, i) in tab.GetPages<ConditionCtrl>().AndIndex())
            {
                page.UpdateFromEditItem(e.ProgramDetails[i]);
            }
        }

        private void PathSelectPage_VisibleChanged(object sender, EventArgs e)
        {
            if (Visible)
            {
                Draw();
            }
        }

        protected override void DrawInner()
        {
            foreach (var page in tab.GetPages<ConditionCtrl>())
            {
                page.Draw();
            }
        }

        /// <summary>
        /// Tab indexes become the dictionary keys: with two tabs, keys 0 and 1 map to each tab's
        /// span list. If CheckCondition fails, the page stays and nothing is copied.
        /// </summary>
        public override void GoForward()
        {
            var conditions = GetConditions().ToList();
            Seq.SelectedSpans = conditions.Indexes().ToDictionary(x => x, x => conditions[x]);
            if (Seq.CheckCondition().Not()) return;

            CopyProcessInfo();
            _editSeq.MainFormDraw();

            NavigationFrame.Navigate(new SamplingSettingPage(_editSeq) { Visible = false });
        }
        private void CopyProcessInfo()
        {
            McPrgInfo pg = _editSeq.CurrentCutResult.MainPgInfo;
            EditItem.WorkPartsNo = pg.PartCode;
            EditItem.ProcessName = pg.ProcessName;
            EditItem.MainPrgNo = _editSeq.CurrentCutResult.MainPrgName;
        }

        private List<List<PrgSpan>> GetConditions()
        {
            var result = new List<List<PrgSpan>>();
            foreach (var page in tab.GetPages<ConditionCtrl>())
            {
                var buf = page.TargetSpans.ToList();
                result.Add(buf);
            }

            return result;
        }

        /// <summary>
        /// Clearing the cut result before returning true means the process page loads a fresh cut
        /// result when the user moves forward again.
        /// </summary>
        public override bool CheckGoBack()
        {
            _editSeq.CurrentCutResult = null;
            _editSeq.MainFormDraw();
            return true;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.tab = new ControlTab();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            this.pnlMain.Controls.Add(this.tab);
            this.pnlMain.Size = new System.Drawing.Size(1300, 800);
            this.pnlMain.TabIndex = 1;
            this.tab.CanCreateTabs = true;
            this.tab.Dock = DockStyle.Fill;
            this.tab.Location = new System.Drawing.Point(0, 0);
            this.tab.Name = "tab";
            this.tab.Size = new System.Drawing.Size(1300, 800);
            this.tab.TabIndex = 0;
            this.AutoScaleMode = AutoScaleMode.None;
            this.Name = "PathSelectPage";
            this.Size = new System.Drawing.Size(1400, 800);
            this.Load += new EventHandler(this.PathSelectPage_Load);
            this.VisibleChanged += new EventHandler(this.PathSelectPage_VisibleChanged);
            this.pnlMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
