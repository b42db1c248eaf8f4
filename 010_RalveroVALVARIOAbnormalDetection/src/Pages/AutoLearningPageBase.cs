/*
 * Narrows the shared learning page to an AutoLearningSeq, exposing its config and routing
 * config/control transfer through an EditorFlow typed to that sequence.
 */
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>学習ページ基底クラス</summary>
    class AutoLearningPageBase : CommonLearningPageBase
    {
        /// <summary>学習シーケンス</summary>
        protected AutoLearningSeq Seq
        {
            get
            {
                // Null unless the page was navigated with an AutoLearningSeq.
                return base.Seq as AutoLearningSeq;
            }
        }
        protected GalleVio.Ai.AutoLearningConfig Config
        {
            get
            {
                return this.Seq.Config;
            }
        }
        protected new virtual EditorFlow<AutoLearningSeq> Flow
        {
            get
            {
                return new EditorFlow<AutoLearningSeq>(this.Seq);
            }
        }

        /// <summary>学習設定を画面に反映する</summary>
        protected override void ConfigToCtl()
        {
            // This override is needed because base-class code reaches its own Flow, not this
            // new-hiding typed one.
            this.Flow.ConfigToCtl();
        }

        /// <summary>画面から学習設定を取得する</summary>
        protected override void CtlToConfig()
        {
            this.Flow.CtlToConfig();
        }
    }
}
