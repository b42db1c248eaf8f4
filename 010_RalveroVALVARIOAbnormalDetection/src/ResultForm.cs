/*
 * Shows the learning result held by a ResultSeq. Draw fills the side labels, picks a page type
 * from the result's state, shows that page in the navigation frame, and redraws the page and
 * header. Draw runs on load, on each one-second timer tick while the result is busy, and after a
 * new result is selected. Every page a ResultPageBase gets from the frame receives the Seq while
 * navigating, so Seq must be set before any of these run.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio.Ai;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    #pragma warning disable 0618

    /// <summary>
    /// 異常検知AI結果起動画面
    /// </summary>
    partial class ResultForm : MdiChildFormBase, INameAndValuesGetMethod
    {
        /// <summary>
        /// シーケンス
        /// </summary>
        ResultSeq Seq {get;}

        /// <summary>
        /// コンストラクタ
        /// </summary>
        [System.Obsolete("Use another constructor!!!")]
        public ResultForm() : this(null)
        {
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ResultForm(ResultSeq seq)
        {
            InitializeComponent();
            // In design mode the rest is skipped, so Seq stays unset.
            if (Program.IsDesignMode) return;
            header.Init(false);
            KMLib.Controls.Gui.Init(this);
            this.ChangeFont();
            this.RefreshTabIndex();
            checkablePanel3.Text = ResStr(24);
            btnResult.Text = ResStr(25);
            checkablePanel1.Text = ResStr(26);
            Text = ResStr(40);
            Seq = seq;
        }

        /// <summary>
        /// メニューID
        /// </summary>
        public override string MenuId => ViewerPlugin.ResultMenuId;

        LearningResult Result => Seq.Result;

        /// <summary>
        /// 描画します
        /// </summary>
        public void Draw() => this.InvokeIfRequired(() => Skin.ExceptionResult(() =>
        {
            lblResult.Text = Result.Valid ? Result.Info.GetDisplayName() : "";
            lblInfo.Text = GetInfoStr();

            // An invalid result keeps EmptyPage. The checks run in order and each later match
            // overwrites the earlier one, so busy beats failed and failed beats completed when
            // flags overlap.
            var pageType = typeof(EmptyPage);
            if (Result.Valid)
            {
                if (Result.Info.IsCompleted) pageType = typeof(ResultPage);
                if (Result.Info.IsFailed) pageType = typeof(FailedPage);
                if (Result.Info.IsBusy) pageType = typeof(RunningPage);
            }

            // A page is built only when the frame does not already hold its type. ClearBack then
            // drops the history, so the frame keeps only the current page.
            if (!navigationFrame.ContainsPage(pageType))
            {
                // Navigating raises navigationFrame_Navigating, which gives the new page the Seq
                // before Draw uses it.
                navigationFrame.Navigate(pageType.Assembly.CreateInstance(pageType.FullName) as Control);
                navigationFrame.ClearBack();
            }

            if (navigationFrame.CurrentPage is ResultPageBase page)
            {
                page.Draw();
                header.Draw(page);
            }
        }));

        /// <summary>
        /// Each key is followed by its value on the next line, indented three spaces. For example,
        /// ("A","1") and ("B","2") become "A\n   1\nB\n   2".
        /// </summary>
        private string GetInfoStr() => InfoStrings.Create(Result).Select(x => x.Key + "\n   " + x.Value).JoinStr("\n");

        /// <summary>
        /// ロード
        /// </summary>
        private void ResultForm_Load(object sender, EventArgs e)
        {
            Draw();
        }

        /// <summary>
        /// [結果選択]クリック
        /// </summary>
        private void btnResult_Click(object sender, EventArgs e)
        {
            SelectResult();
        }

        /// <summary>
        /// 結果を選択します
        /// </summary>
        public void SelectResult() => Skin.Async(() =>
        {
            DisableChildControls(() =>
            {
                // When Seq.SelectResult returns false, the current view stays as it is.
                if (!Seq.SelectResult(this)) return;
                Invoke((Action) (() =>
                {
                    // Moving to EmptyPage first makes Draw build a fresh page, even when the new
                    // result needs the same page type as before.
                    navigationFrame.Navigate(new EmptyPage());
                    navigationFrame.ClearBack();
                    Draw();
                }));
            });
        });

        /// <summary>
        /// リソース文字列を取得します。
        /// </summary>
        /// <param name="no"> テキストの位置 </param>
        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get("ResultForm", no);
        }

        /// <summary>
        /// Fires every 1000 ms, but redraws only while the result is busy.
        /// </summary>
        private void tmrRefresh_Tick(object sender, EventArgs e)
        {
            // ビジー状態なら、定期的に再描画する
            if (Result.Valid && Result.Info.IsBusy)
                Draw();
        }

        private void navigationFrame_Navigating(object sender, NavigationFrame.NavigatingEventArgs e)
        {
            if(e.Page is ResultPageBase x)
                x.OnNavigating(Seq);
        }

        /// <summary>
        /// Combines the dumps of the result, its info and the model info, prefixed "Result", "Info"
        /// and "ModelInfo", in that order.
        /// </summary>
        public KeyValueList<string, string> GetNameAndValues()
        {
            var list = new KeyValueList<string, string>();
            list.AddRange(Seq.Result.GetDumpKeyValueList("Result"));
            list.AddRange(Seq.Result.Info.GetDumpKeyValueList("Info"));
            list.AddRange(Seq.ModelInfo.GetDumpKeyValueList("ModelInfo"));
            return list;
        }

        private void outputShortcutFileCtrl_OutputShortcut(object sender, EventArgs e)
        {
            Seq.OutputShareConfig();
        }
    }
}
