/*
 * Narrows the shared learning page to a MultiAutoLearningSeq, exposing its config and routing
 * config/control transfer through an EditorFlow typed to that sequence.
 */
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>学習ページ基底クラス</summary>
    class MultiAutoLearningPageBase : CommonLearningPageBase
    {
        /// <summary>学習シーケンス</summary>
        protected MultiAutoLearningSeq Seq
        {
            get
            {
                // Null unless the page was navigated with a MultiAutoLearningSeq.
                return base.Seq as MultiAutoLearningSeq;
            }
        }
        protected GalleVio.Ai.MultiAutoLearningConfig Config
        {
            get
            {
                return this.Seq.Config;
            }
        }
        protected new virtual EditorFlow<MultiAutoLearningSeq> Flow
        {
            get
            {
                return new EditorFlow<MultiAutoLearningSeq>(this.Seq);
            }
        }

        /// <summary>学習設定を画面に反映する</summary>
        protected override void ConfigToCtl()
        {
            // This override is needed because base-class code reaches its own Flow, not this
            // hiding one.
            this.Flow.ConfigToCtl();
        }

        /// <summary>画面から学習設定を取得する</summary>
        protected override void CtlToConfig()
        {
            this.Flow.CtlToConfig();
        }
    }
}
