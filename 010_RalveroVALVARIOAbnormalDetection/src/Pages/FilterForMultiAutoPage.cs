/*
 * Wizard page that narrows the data used for multi-auto learning by operation type and by whether
 * delayed data is excluded. Its Flow ties the three radio buttons to two Config flags and the bool
 * box to Config.ExcludeDelay. Each control change and GoForward call OnCtlChange(true).
 */
using System;
using System.Windows.Forms;
using System.Linq.Expressions;

using Ralvero.Common.Data;
using Ralvero.Common.UI;

using Ralvero.VALVARIO.KMLib.Controls;

using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;

using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal partial class FilterForMultiAutoPage : MultiAutoLearningPageBase
    {
        public FilterForMultiAutoPage()
        {
            InitializeComponent();
            // In design mode the page returns before Gui.Init and the resource lookups, so the
            // designer shows its own texts.
            if (Program.IsDesignMode) return;

            KMLib.Controls.Gui.Init(this);

            blnExcludeDelay.FalseText = ResStr(1);//'除外しない'
            blnExcludeDelay.TrueText = ResStr(2);//'除外する'
            label4.Text = ResStr(3);//'データ遅れ'
            rdoIncludeAll.Text = ResStr(4);//'絞り込みなし'
            rdoIncludeFastFeed.Text = ResStr(5);//'加工と早送り'
            rdoCutOnly.Text = ResStr(6);//'加工のみ'
            label1.Text = ResStr(7);//'対象稼働状況'
            label2.Text = ResStr(8);//'対象データの絞り込みを行ってください。'
        }

        public override bool CanUsePrevButton => true;

        public override bool CanUseNextButton => true;

        public override void GoForward()
        {
            // The same OnCtlChange(true) call each control change makes runs before NavigateNext.
            OnCtlChange(true);
            NavigateNext();
        }

        protected override EditorFlow<MultiAutoLearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<MultiAutoLearningSeq>(Seq);
                flow.Add(() => pnlOperationTypeSelect.Visible = Config.OperationTypeSelectSupport);
                flow.AddConfigToCtl(() =>
                {
                    // IncludeAllOperationType takes priority: with both flags true, only
                    // rdoIncludeAll ends up checked.
                    rdoCutOnly.Checked = Config.IncludeFastFeed.Not() && Config.IncludeAllOperationType.Not();
                    rdoIncludeFastFeed.Checked = Config.IncludeFastFeed && Config.IncludeAllOperationType.Not();
                    rdoIncludeAll.Checked = Config.IncludeAllOperationType;
                });
                flow.AddCtlToConfig(() =>
                {
                    // "All" also sets IncludeFastFeed, so checking rdoIncludeAll stores both flags
                    // true, and reading them back selects rdoIncludeAll again.
                    Config.IncludeFastFeed = (rdoIncludeFastFeed.Checked || rdoIncludeAll.Checked);
                    Config.IncludeAllOperationType = (rdoIncludeAll.Checked);
                });
                flow.Add(blnExcludeDelay, x => x.Config.ExcludeDelay);

                return flow;
            }
        }

        private void ctl_CtlChange(object sender, EventArgs e)
        {
            OnCtlChange(true);
        }

        /// <summary>
        /// Strings are looked up by this class's name and a number.
        /// </summary>
        private static string ResStr(int no) { return ViewerPlugin.ResStr.Get(nameof(FilterForMultiAutoPage), no); }

    }
}
