/*
 * Narrows the shared learning page to a LearningSeq, exposing its search settings, learning config
 * and search result, and routes config/control transfer through an EditorFlow typed to
 * LearningSeq.
 */
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>学習ページ基底クラス</summary>
    class LearningPageBase : CommonLearningPageBase
    {
        /// <summary>学習シーケンス</summary>
        protected LearningSeq Seq
        {
            get
            {
                // Null unless the page was navigated with a LearningSeq; SearchConfig, Config and
                // Result all read through it.
                return base.Seq as LearningSeq;
            }
        }

        protected SearchConfig SearchConfig
        {
            get
            {
                return this.Seq.SearchConfig;
            }
        }
        protected GalleVio.Ai.LearningConfig Config
        {
            get
            {
                return this.Seq.Config;
            }
        }
        protected SearchResult Result
        {
            get
            {
                return this.Seq.Result;
            }
        }
        protected new virtual EditorFlow<LearningSeq> Flow
        {
            get
            {
                return new EditorFlow<LearningSeq>(this.Seq);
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
