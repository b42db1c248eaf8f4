/*
 * Shared base for the learning-setting wizard pages. It holds the current learning sequence, wires
 * an Editor to the page's transfer and validation callbacks, and works out step numbers, sub-step
 * numbers, sub-step names and the next page from the sequence's page list. OnNavigating stores the
 * sequence and refreshes the page, and every page-list lookup reads Seq, so navigation must happen
 * before the step properties or NavigateNext are used. Subclasses narrow Seq and Flow to a
 * concrete sequence type.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;
using Ralvero.VALVARIO.KMLib.Controls;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>学習ページ基底クラス</summary>
    class CommonLearningPageBase : PageBase
    {
        /// <summary>学習シーケンス</summary>
        protected ICommonLearningSeq Seq { get; private set; }
        private Editor Editor { get; }
        public CommonLearningPageBase() : base()
        {
            // The virtual methods are bound as callbacks, and delegates to virtual methods
            // dispatch to the most derived override, so Editor runs the subclass's config
            // transfer.
            this.Editor = new Editor(this.ConfigToCtl, this.CtlToConfig, this.ValidateConfig);
        }
        public CommonLearningPageBase(Editor editor)
        {
            this.Editor = editor;
        }

        /// <summary>EditorFlowを取得します</summary>
        /// <returns>EditorFlow</returns>
        protected virtual EditorFlow<ICommonLearningSeq> Flow
        {
            get
            {
                // A new flow is built on each access around the current Seq; subclasses hide this
                // with a typed Flow and override ConfigToCtl and CtlToConfig to use it.
                return new EditorFlow<ICommonLearningSeq>(Seq);
            }
        }
        /// <summary>学習設定を画面に反映する</summary>
        protected virtual void ConfigToCtl()
        {
            this.Flow.ConfigToCtl();
        }

        /// <summary>画面から学習設定を取得する</summary>
        protected virtual void CtlToConfig()
        {
            this.Flow.CtlToConfig();
        }
        private void ValidateConfig()
        {
            // Does nothing until a sequence has been set.
            this.Seq?.Validate();
        }
        /// <summary>画面入力が変更されたので、画面を更新する</summary>
        /// <param name="doCtlToConfig">CtlToConfigを実行するか</param>
        protected virtual void OnCtlChange(bool doCtlToConfig)
        {
            // Passing true asks Editor to read the controls back into the config as part of the
            // update.
            this.Editor.Update(doCtlToConfig);
        }
        /// <summary>ページ遷移時の処理</summary>
        /// <param name="seq">学習設定シーケンス</param>
        public void OnNavigating(ICommonLearningSeq seq)
        {
            // Seq is set first because the Editor callbacks and every page-list lookup read it.
            this.Seq = seq;
            // Runs before the editor update, so subclass setup such as SettingEndPage's text
            // changes is in place before the config is shown and the page is drawn.
            this.OnNavigatingInner();
            // Passing false shows the config on the controls without first reading the controls
            // back, so stale control values do not overwrite the new sequence's settings.
            this.Editor.Update(false);
            this.Draw();
        }
        /// <summary>ページ遷移時の処理</summary>
        protected virtual void OnNavigatingInner()
        {
        }

        #region GetPage
        private List<Type> GetValidPages(int stepNo)
        {
            return GetValidPages()
                .Where(x => GetStepNo(x) == stepNo)
                .ToList();
        }
        private List<Type> GetValidPages()
        {
            return GetPages()
                .Where(x => IsValidPage(x))
                .ToList();
        }
        private List<Type> GetPages()
        {
            // With no sequence the list is empty, so no page is valid and no next page exists.
            return this.Seq?.GetPages() ?? new List<Type>();
        }
        private bool IsValidPage(Type pageType)
        {
            return this.Seq?.IsValidPage(pageType) ?? false;
        }
        #endregion // GetPage

        #region ページ名
        private int GetStepNo(Type pageType)
        {
            // Each Case without a value groups with the next Case that has one: MultiAutoPage
            // through FilterForAutoPage are step 1, and NormalizationParamPage through
            // SettingEndPage are step 2. A type outside both groups reaches Exception().
            return pageType.Switch()
                .Case(typeof(MultiAutoPage))
                .Case(typeof(FilterForMultiAutoPage))
                .Case(typeof(StartPage))
                .Case(typeof(McAndDatePage))
                .Case(typeof(ProcessPage))
                .Case(typeof(CsvDirPage))
                .Case(typeof(TrendTypesPage))
                .Case(typeof(HighSamplingPage))
                .Case(typeof(FilterPage))
                .Case(typeof(LogNoPage))
                .Case(typeof(SimulatedNgDataPage))
                .Case(typeof(GroupingPage))
                .Case(typeof(WaveMatchingPage))
                .Case(typeof(RowPage))
                .Case(typeof(McPage))
                .Case(typeof(AutoLearningEnabledPage))
                .Case(typeof(DatePage))
                .Case(typeof(TrendTypesForAutoPage))
                .Case(typeof(FilterForAutoPage), 1)
                .Case(typeof(NormalizationParamPage))
                .Case(typeof(DivisionPage))
                .Case(typeof(LearningRatioPage))
                .Case(typeof(AiSelectPage))
                .Case(typeof(SettingEndPage), 2)
                .Exception();
        }
        private string GetPageName(Type pageType)
        {
            // Labels come from the LearningPageBase resource section; TrendTypesPage and
            // TrendTypesForAutoPage share one entry.
            return pageType.Switch()
                .Case(typeof(MultiAutoPage), () => ResStr(22))
                .Case(typeof(FilterForMultiAutoPage), () => ResStr(23))
                .Case(typeof(StartPage), () => ResStr(2))
                .Case(typeof(McAndDatePage), () => ResStr(4))
                .Case(typeof(ProcessPage), () => ResStr(5))
                .Case(typeof(CsvDirPage), () => ResStr(1))
                .Case(typeof(TrendTypesPage), () => ResStr(6))
                .Case(typeof(HighSamplingPage), () => ResStr(21))
                .Case(typeof(TrendTypesForAutoPage), () => ResStr(6))
                .Case(typeof(FilterPage), () => ResStr(19))
                .Case(typeof(FilterForAutoPage), () => ResStr(20))
                .Case(typeof(LogNoPage), () => ResStr(15))
                .Case(typeof(SimulatedNgDataPage), () => ResStr(24))
                .Case(typeof(GroupingPage), () => ResStr(8))
                .Case(typeof(WaveMatchingPage), () => ResStr(25))
                .Case(typeof(RowPage), () => ResStr(9))
                .Case(typeof(McPage), () => ResStr(16))
                .Case(typeof(AutoLearningEnabledPage), () => ResStr(17))
                .Case(typeof(DatePage), () => ResStr(18))
                .Case(typeof(NormalizationParamPage), () => ResStr(10))
                .Case(typeof(DivisionPage), () => ResStr(11))
                .Case(typeof(LearningRatioPage), () => ResStr(12))
                .Case(typeof(AiSelectPage), () => ResStr(13))
                .Case(typeof(SettingEndPage), () => ResStr(14))
                .Exception();
        }
        private int GetSubStepNo(Type pageType)
        {
            var stepNo = GetStepNo(pageType);
            // Gives the one-based position among the valid pages of the same step. For example,
            // valid step-1 pages [StartPage, CsvDirPage, ProcessPage] give CsvDirPage index 1, so
            // 2; a page missing from that list gets -1, so 0.
            return GetValidPages(stepNo).IndexOf(pageType) + 1;
        }
        private Type GetNextPage(Type pageType)
        {
            var pages = GetValidPages();
            // A page missing from the valid list gets -1 here, so index 0 is looked up; past the
            // last page the index runs off the end, and ExistNextPage reads that result as no next
            // page.
            var next = pages.IndexOf(pageType) + 1;
            return pages.ValueOrDefault(next);
        }
        #endregion // ページ名

        #region PageBase
        /// <summary>次のページが存在するか</summary>
        /// <returns>存在する:true</returns>
        protected bool ExistNextPage
        {
            get
            {
                return GetNextPage(this.GetType()) != null;
            }
        }
        /// <summary>STEP番号（1オリジン）</summary>
        public sealed override int StepNo
        {
            get
            {
                return GetStepNo(this.GetType());
            }
        }
        /// <summary>SubSTEP番号（1オリジン）</summary>
        public sealed override int SubStepNo
        {
            get
            {
                return GetSubStepNo(this.GetType());
            }
        }
        /// <summary>STEP表示を使用する</summary>
        /// <returns>常にtrue</returns>
        public sealed override bool CanUseStep
        {
            get
            {
                return true;
            }
        }
        /// <summary>SubSTEP表示を使用する</summary>
        public sealed override bool CanUseSubStep
        {
            get
            {
                // Checks the full page list rather than only the valid pages, so a page currently
                // filtered out still uses sub-step display.
                return this.GetPages()
                    .Contains(this.GetType());
            }
        }
        /// <summary>ステップ名称リストを取得する（上４枠）</summary>
        public sealed override List<string> SubStepNames
        {
            get
            {
                int stepNo = GetStepNo(this.GetType());
                // Names of the valid pages in this page's step, in sequence order, matching the
                // SubStepNo positions.
                return GetValidPages(stepNo).ToList(x => GetPageName(x));
            }
        }
        #endregion // PageBase

        /// <summary> 次へボタンが押された時の処理 </summary>
        protected void NavigateNext()
        {
            this.ValidateConfig();
            // Each step forward creates a new instance of the next valid page type rather than
            // reusing one.
            var nextPage = GetNextPage(this.GetType()).CreateInstance() as CommonLearningPageBase;
            this.NavigationFrame.Navigate(nextPage);
        }

        #region ResStr
        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get("LearningPageBase", no);
        }
        #endregion // ResStr
    }
}
