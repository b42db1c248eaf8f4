/*
 * First wizard page, extending the machine and process selection control. It supplies the process
 * search and machine list from EditSeq and Service. On load, if the edit item already has a
 * process start time, it preselects that machine and process, locks machine choice, and marks the
 * next path page as a first page. Moving forward otherwise loads the cut result for the chosen
 * process under a progress dialog and copies machine and program details into the edit item.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Services;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMVL.Ctrls;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    class ProcessSelectPage : McSelectCtrl
    {
        private readonly EditSeq _editSeq;
        private readonly bool _isFirstPage;
        private System.ComponentModel.IContainer components;

        public ProcessSelectPage(EditSeq editSeq, bool isFirstPage = false)
        {
            InitializeComponent();
            if (Program.IsDesignMode)
                return;
            Gui.Init(this);
            Visible = false;
            _editSeq = editSeq;
            _isFirstPage = isFirstPage;
            pnlMain.BackColor = Gui.BackColor;
        }

        private HighSpeedSamplingDetail EditItem => _editSeq.EditItem;

        public EditType EditType => EditType.ProcessSelect;
        public override bool CanUsePrevButton => false;
        public override bool CanUseNextButton => true;
        public override bool IsLargeArea => true;

        protected override Func<ProcessSearchConfig, List<ProcessStart>> SearchProcessStartFunc => _editSeq.SearchProcessStart;
        protected override Func<List<MachineInfo>> GetValidMcInfos => Service.GetMachineInfos;

        /// <summary>
        /// Widening the range when the start time falls outside it ensures the stored process
        /// appears in the refreshed list. The start date is moved to one day before the start time.
        /// For example, a process from two weeks before the current range makes the range begin the
        /// day before that process.
        /// </summary>
        private void ProcessSelectPage_Load(object sender, EventArgs e)
        {
            Init(default, default);

            if (_editSeq.EditItem.ProcessStartTime != default)
            {
                SearchConfig.McInfo = _editSeq.CurrentCutResult.Mc;
                if (_editSeq.EditItem.ProcessStartTime.Date.IsBetween(SearchConfig.StartDate,
                                                                      SearchConfig.EndDate).Not())
                {
                    SearchConfig.StartDate = _editSeq.EditItem.ProcessStartTime.AddDays(-1);
                }

                RefreshProcessList();
                SelectProcessStart(_editSeq.EditItem.ProcessStartTime);

                lpMcSelect.Enabled = false;
                PathSelectIsFirst = true;
            }
        }

        private void ProcessSelectPage_VisibleChanged(object sender, EventArgs e)
        {
            if (Visible)
            {
                Draw();
            }
        }

        private bool PathSelectIsFirst { get; set; }

        /// <summary>
        /// Returning null when the cut result cannot be set gives the base control no next page.
        /// The flag is read and reset before the page is built, so only the first forward step
        /// after a restoring load tells PathSelectPage to rebuild its tabs from the edit item. That
        /// step also skips reloading the cut result.
        /// </summary>
        protected override Func<ProcessSearchConfig, Control> GetNextPage => (_) =>
        {
            if (PathSelectIsFirst.Not())
            {
                var result = false;
                Skin.Progress(ResStr(1), () =>
                {
                    result = _editSeq.SetCutResult(SelectedProcessStart.StartDate, SearchConfig.McInfo);
                    if (result.Not()) return;
                    _editSeq.CurrentCutResult.CheckPrgNonShare();
                });

                if (result.Not()) return null;

                CopyMcInfo();
            }

            var pathSelectIsFirst = PathSelectIsFirst;
            PathSelectIsFirst = false;

            return new PathSelectPage(_editSeq, pathSelectIsFirst);
        };
        public override void GoForward()
        {
            _editSeq.MainFormDraw();
            // The base step, which builds the next page through GetNextPage, runs inside a
            // progress dialog.
            Skin.Progress(ResStr(2), () => base.GoForward());
        }

        /// <summary>
        /// Unlike PathSelectPage.CopyProcessInfo, this also records the machine id of the cut
        /// result.
        /// </summary>
        private void CopyMcInfo()
        {
            EditItem.McId = _editSeq.CurrentCutResult.Mc.McId;

            McPrgInfo pg = _editSeq.CurrentCutResult.MainPgInfo;
            EditItem.WorkPartsNo = pg.PartCode;
            EditItem.ProcessName = pg.ProcessName;
            EditItem.MainPrgNo = _editSeq.CurrentCutResult.MainPrgName;
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get("ProcessSelectPage", no);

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
            this.components = new System.ComponentModel.Container();
            this.SuspendLayout();
            this.pnlMain.Size = new System.Drawing.Size(1300, 800);
            this.AutoScaleMode = AutoScaleMode.None;
            this.Name = "ProcessSelectPage";
            this.Size = new System.Drawing.Size(1400, 800);
            this.Load += new EventHandler(this.ProcessSelectPage_Load);
            this.VisibleChanged += new EventHandler(this.ProcessSelectPage_VisibleChanged);
            this.ResumeLayout(false);
        }
    }
}
