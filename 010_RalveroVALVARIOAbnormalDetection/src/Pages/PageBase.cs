using Ralvero.VALVARIO.KMLib.Controls;
using System.Collections.Generic;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>ページ基底クラス</summary>
    class PageBase : KmNavigationPage
    {
        #region STEP/SUB STEP
        /// <summary>STEP表示を使用する</summary>
        /// <returns>常に使用する</returns>
        public virtual bool CanUseStep { get { return true; } }

        /// <summary>STEP番号（1オリジン）</summary>
        public virtual int StepNo { get { return 1; } }

        /// <summary>SubSTEP表示を使用する</summary>
        /// <returns>常に使用しない</returns>
        public virtual bool CanUseSubStep { get { return false; } }

        /// <summary>SubSTEP番号（1オリジン）</summary>
        public virtual int SubStepNo { get { return 1; } }

        /// <summary>ステップ名称リストを取得する（上４枠）</summary>
        public virtual List<string> SubStepNames { get { return new List<string>(); } }

        /// <summary>SubSTEPの幅を取得する</summary>
        /// <returns>幅</returns>
        public virtual int SubStepWidth { get { return 140; } }
        #endregion
    }
}
