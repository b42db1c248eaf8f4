/*
 * Serves as the wizard's entry page: each button picks a data source and mode, writes them into
 * SearchConfig and Config, and then calls NavigateNext. The fresh-start buttons pass isNew as
 * true, so earlier input that no longer matches is cleared first. The two result-based buttons
 * first need Seq.RefreshByResult to succeed, then reuse the source type and diagnosis flag already
 * held in the configs.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;
using Ralvero.VALVARIO.KMLib.Controls;
using GalleVio.Ai;
using System;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal partial class StartPage : LearningPageBase
    {
        public StartPage()
        {
            InitializeComponent();
            
            // ウインドウズフォームデザイナで編集されるとフォントサイズの切り替えが出来なくなるので
            // InitializeComponentの中には絶対に置かない。
            Gui.Init(this);

            // After Gui.Init, the designer texts are replaced with resource strings looked up by
            // this class name and an index.
            btnOldResult.Text = ResStr(1);
            btnCsv.Text = ResStr(2);
            btnProcess.Text = ResStr(3);
            label2.Text = ResStr(4);
            label1.Text = ResStr(5);
            btnTestOnly.Text = ResStr(6);
            btnMachineDiagnosis.Text = ResStr(7);
            btnHighSampling.Text = ResStr(8);
        }

        /// <summary>
        /// Both wizard buttons are off, so this page moves on only through its own button handlers.
        /// </summary>
        public override bool CanUsePrevButton => false;

        public override bool CanUseNextButton => false;

        /// <summary>
        /// Public, so a KOM-MICS fresh start can be triggered without a click, with the same effect
        /// as btnProcess.
        /// </summary>
        public void NavigateToProcess()
        {
            Navigate(SrcDataType.KomMics, false, false, true);
        }

        private void btnProcess_Click(object sender, EventArgs e)
        {
            NavigateToProcess();
        }

        private void btnCsv_Click(object sender, EventArgs e)
        {
            Navigate(SrcDataType.AiComponent, false, false, true);
        }

        private void btnOldResult_Click(object sender, EventArgs e)
        {
            // A false result stops here and leaves the config unchanged. The second argument is
            // true only on the test-only path.
            if (!Seq.RefreshByResult(ParentForm, false)) return;

            Navigate(SearchConfig.SrcDataType, false, Config.IsMachineDiagnosis, false);
        }

        private void btnTestOnly_Click(object sender, EventArgs e)
        {
            if (!Seq.RefreshByResult(ParentForm, true)) return;

            Navigate(SearchConfig.SrcDataType, true, Config.IsMachineDiagnosis, false);
        }

        // ウィザードのナビゲートではなく、どの学習データを利用するかの入力を反映したウィザードへのナビゲートを実施する。
        private void Navigate(
            SrcDataType srcDataType,
            bool isTestOnly,
            bool isMachineDiagnosis,
            bool isNew)
        {
            if(isNew)
            {
                // This comparison must come before the assignments below, since afterwards the
                // values would always match. For example, after a KomMics run, btnMachineDiagnosis
                // keeps KomMics but flips the flag, so the old input is cleared, while pressing
                // btnProcess twice keeps it.
                if(SearchConfig.SrcDataType != srcDataType
                    || Config.IsMachineDiagnosis != isMachineDiagnosis)
                {
                    // 以前の入力をクリアした上で、メインの入力画面（１つ先）に移動する。
                    Seq.ClearConfig();
                }
            }

            SearchConfig.SrcDataType = srcDataType;

            Config.IsTestOnly = isTestOnly;

            Config.IsMachineDiagnosis = isMachineDiagnosis;

            NavigateNext();
        }
        
        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get(nameof(StartPage), no);
        }

        private void btnMachineDiagnosis_Click(object sender, EventArgs e)
        {
            Navigate(SrcDataType.KomMics, false, true, true);
        }

        private void btnHighSampling_Click(object sender, EventArgs e)
        {
            Navigate(SrcDataType.HighSampling, false, false, true);
        }
    }
}
