/*
 * Fills and drives a two-level step indicator above a page: Init sets four top-step names and
 * their limit, and Draw copies a page's step number, sub-step names, label width and visibility
 * flags into the controls.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    partial class PageHeader : UserControl
    {
        public PageHeader()
        {
            InitializeComponent();
        }

        public void Init(bool settingOnly)
        {
            stepLabels.Names = List.New(ResStr(1), ResStr(2), ResStr(3), ResStr(4));
            // MaxNo is 2 when settingOnly, else 4, matching the four names above.
            stepLabels.MaxNo = settingOnly ? 2 : 4;
        }

        public void Draw(Pages.PageBase page)
        {
            stepLabelsHost.Visible = page.CanUseStep;
            stepLabels.No = page.StepNo;

            subStepLabels.Set(page.SubStepNames, page.SubStepNo);
            subStepLabels.Parent.PerformLayout();
            subStepLabels.LabelWidth = page.SubStepWidth;
            subStepLabels.Visible = page.CanUseSubStep;
            // The sub-step panel stays visible on pages that are not large-area even without
            // sub-steps, so its space is kept.
            pnlSubStep.Visible = page.CanUseSubStep || page.IsLargeArea.Not();
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get("PageHeader", no);
    }
}
