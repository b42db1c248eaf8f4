/*
 * A wizard page with one on/off toggle bound to the sequence's Config.Enabled setting. The
 * designer builds the layout, and the constructor then replaces the toggle captions and prompt
 * text with resource strings. Both a toggle change and GoForward call OnCtlChange(true), and
 * GoForward does so before navigating on.
 */
using System.Linq.Expressions;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal partial class AutoLearningEnabledPage : AutoLearningPageBase
    {
        #region コンストラクタ

        public AutoLearningEnabledPage()
        {
            InitializeComponent();
            Gui.Init(this);

            blnEnabled.FalseText = ResStr(1);
            blnEnabled.TrueText = ResStr(2);
            label2.Text = ResStr(3);
        }

        #endregion

        #region 実装
        
        public override bool CanUsePrevButton => true;
        public override bool CanUseNextButton => true;

        public override void GoForward()
        {
            // Runs before NavigateNext, so the change notification always comes before the page is
            // left.
            OnCtlChange(true);
            NavigateNext();
        }

        protected override EditorFlow<AutoLearningSeq> Flow
        {
            get
            {
                // Each read of Flow builds a new flow whose only binding ties the toggle to
                // Config.Enabled on Seq.
                var flow = new EditorFlow<AutoLearningSeq>(Seq);
                flow.Add(blnEnabled, (x) => x.Config.Enabled);
                return flow;
            }
        }

        private void ctl_CtlChange(object sender, System.EventArgs e)
        {
            OnCtlChange(true);
        }

        #endregion

        #region ヘルパー

        // リソース文字取得
        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get("AutoLearningEnabledPage", no);
        }
        #endregion
    }
}
