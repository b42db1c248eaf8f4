/*
 * Shows the outcome of abnormal-detection training and lets the user edit the abnormal threshold
 * and the inference flag. An Editor paired with an EditorFlow moves values between Result and the
 * controls, and each config-to-control pass redraws the confusion matrix, the histogram and the
 * item grid. The page passes itself to the matrix and histogram views through GetResult and
 * answers their interface calls by forwarding to Result. Reset and save run Seq.ResetResult or
 * Seq.UploadResult through ExecAsync, which sets IsBusy and redraws so the parent form's controls
 * are disabled, then clears the flag and redraws again in a finally block.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Properties;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Results;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio.Ai;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>
    /// Serves as the data source for its own matrix and histogram views, so the interface members
    /// below read Result on every call and both views follow the page's current Result.
    /// </summary>
    internal class ResultPage : ResultPageBase, IConfusionMatrixResult, IConfusionHistogramResult
    {
        //-----------------------------------------------------
        //-----------------------------------------------------
        #region 画面表示用メンバ

        //エディタとのフロー
        private EditorFlow<ResultPage> Flow { get; }

        //処理中フラグ
        private bool IsBusy { get; set; }

        #endregion

        //-----------------------------------------------------
        //-----------------------------------------------------
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ResultPage()
        {
            //コンポーネント初期化処理
            InitializeComponent();

            //子コントロールの初期化を行う
            Gui.Init(this);

            //テキストの設定
            label1.Text = ResStr(30);//"||異常判定値||";
            // Every caption is fetched by number through ResStr and overwrites the Text the
            // designer assigned in InitializeComponent.
            chkInferenceEnabled.Text = ResStr(50);//判定機能を利用する
            btnAbnormalThresholdReset.Text = ResStr(51); //"||元に戻す||";
            btnAbnormalThresholdSave.Text = ResStr(52);//"||保存||";
            // Resources 61 and 64 label the two buttons that open dialogs, the threshold
            // calculation choice and the evaluation value form.
            btnThresholdCalc.Text = ResStr(61); //"||自動計算||";
            btnEvaluationValueShow.Text = ResStr(64);//"||評価値表示||";

            //ヒストグラムのＸ軸タイトルの変更
            Hist.XTitle = ResStr(65);//異常度最大値

            //アイテム格子に与えた結果を入れる
            itemGrid.ResultPage = this;

            //エディタとの受渡しのフローを作る
            Flow = new EditorFlow<ResultPage>(this);
            // Each selector receives the page rather than a captured Result, so the binding reads
            // whatever Result the page holds at transfer time; the numeric box also takes its
            // allowed range from AbnormalThresholdRange.
            Flow.Add(numAbnormalThreshold, x => x.Result.AbnormalThreshold, x => x.Result.AbnormalThresholdRange);
            // The check box is two-way bound to Result.InferenceEnabled through the same flow.
            Flow.Add(chkInferenceEnabled, x => x.Result.InferenceEnabled);
            // A plain action added to the flow runs on transfers, so panel visibility is
            // recomputed whenever values are pushed or pulled.
            Flow.Add(() =>
            //判定可否機能の設定が必要かは、Loggerによって変更する
            {
                // The same IsCutResult test decides whether a double-click offers the process-data
                // view, so the panel and that menu option appear for the same source type.
                pnlInferenceEnabled.Visible = Config.SrcDataType.IsCutResult();
            });

            //エディタとの受渡しのフローを作る
            //設定値を▶コントロール
            Flow.AddConfigToCtl(() =>
            {
                //判定文字・混同行列ビュー
                matrixView.GetResult = () => this;

                //混合行列の描画
                matrixView.Draw();

                //判定値周辺のヒストグラム
                Hist.GetResult = () => this;

                //ヒストグラムの描画
                Hist.Draw();

                //アイテム格子の描画
                itemGrid.Draw();
            });
        }

        #endregion

        //-----------------------------------------------------
        //-----------------------------------------------------
        #region 画面遷移システムからアクセスするメンバ

        /// <summary>
        /// 今のページを次のページに遷移してよいかどうかを取得する
        /// </summary>
        public override bool CanUseStep
        {
            //成否に無関係に遷移できるものとする
            get { return true; }
        }

        /// <summary>
        /// 画面番号を取得する
        /// </summary>
        public override int StepNo
        {
            //結果表示画面で「4」
            get { return 4; }
        }

        /// <summary>
        /// サブページ対応かどうかを取得する
        /// </summary>
        public override bool CanUseSubStep
        {
            //サブページ対応ではない
            get { return false; }
        }

        /// <summary>
        /// 前ページへ遷移するためのボタンの表示可否を取得する
        /// </summary>
        public override bool CanUsePrevButton
        {
            //前のページへは遷移できないものとする
            get { return false; }
        }

        /// <summary>
        /// 次ページへ遷移するためのボタンの表示可否を取得する
        /// </summary>
        public override bool CanUseNextButton
        {
            //次のページへは遷移できないものとする
            get { return false; }
        }

        #endregion

        //-----------------------------------------------------
        //-----------------------------------------------------
        #region 基本処理メソッド

        /// <summary>
        /// 指定した文字列リソースを取得する
        /// </summary>
        /// <param name="no">文字列リソースの番号</param>
        /// <returns>文字列リソース</returns>
        private static string ResStr(int no)
        {
            // All captions of this page come from the "ResultForm" section of the viewer's string
            // table.
            return ViewerPlugin.ResStr.Get("ResultForm", no);
        }

        /// <summary>
        /// 描画する
        /// </summary>
        protected override void DrawInner()
        {
            (ParentForm as ResultForm)?.SetChildControlsEnabled(IsBusy.Not());

            // The message stays empty unless the model conversion failed, and that empty value is
            // what hides the error bar below.
            var errMsg = "";
            // Only this one condition produces an error message; any other state leaves the bar
            // hidden.
            if (Seq.ModelInfo.IsModelConvertError)
            {
                //学習データをAIで使えない型に変換している
                errMsg = ResStr(54);//"||Cog/AuKejiiを格納しているフォルダにinfparm.iniとAdapterinfo.iniが存在しない為、ＡＩに学習データを送信する事が出来ません。||";
            }

            // errMsg.Any() treats the string as a character sequence, so the panel is visible
            // exactly when the message has at least one character.
            pnlErrorMsg.Visible = errMsg.Any();
            // The label is always assigned, so a message from an earlier draw is cleared when the
            // error no longer holds.
            lblErrorMsg.Text = errMsg;

            //判定可否機能の設定が格納されている見出し列のレイアウトを更新するよう要求
            pnlInferenceEnabled.PerformLayout();
            // Three cases: no Mc gives an empty label, installed gives resource 46, not installed
            // gives resource 47.
            lblInstall.Text = Seq.Mc == null ? "" : Seq.Mc.AiDriverInstalled ? ResStr(46): ResStr(47);
            // With no Mc the colour falls back to the judge colour for false, then is blended
            // halfway toward white with factor 0.5.
            lblInstall.ForeColor = Gui.GetJudgeColor(Seq.Mc?.AiDriverInstalled ?? false).Blend(Color.White, 0.5);

            //アイテム格子に対象とするプログラムを入れる
            itemGrid.Init(Result, Result.Items);

            //すべての値を初期化する
            editor.Update(false);
        }

        /// <summary>
        /// エディタから設定値に適用する
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベントの付属情報</param>
        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            //エディタのコントロール値を、コントロールに転送します。
            Flow.ConfigToCtl();
        }

        /// <summary>
        /// コントロールをエディタに適用する
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベントの付属情報</param>
        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            //コントロールの値を、エディタのコントロール値に転送します。
            Flow.CtlToConfig();


        }

        /// <summary>
        /// 編集可能なコンテキストの検証種会議を開始したときに発生するイベント
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベントの付属情報</param>
        private void editor_Validate(object sender, EventArgs e)
        {
            //設定値の整合性を確認し、必要があれば修正する
            Result.Validate();

            //コントロールに転送します。
            Result.Refresh();
        }

        /// <summary>
        /// 編集可能なコントロールの値が変更された時に発生するイベント
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベントの付属情報</param>
        private void ctl_CtlChange(object sender, EventArgs e)
        {
            //改めてコントロールの値をエディタに適用する
            editor.Update();
        }

        /// <summary>
		/// 混合行例表示領域のサイズが変更された時に発生するイベント
		/// </summary>
		/// <param name="sender">呼び出し元</param>
		/// <param name="e">イベントの付属情報</param>
		private void pnlJudgeResultView_Resize(object sender, EventArgs e)
        {
            //混合行列表示領域のサイズにあわせて、
            //中央配置するとともに、表示されない領域を調整する
            matrixView.Width = pnlJudgeResultView.Width.ToUnder(300);
            // Both sides go through the same ToUnder(300) call; the designer docks matrixView in
            // the middle on both axes, so it stays centred as the panel resizes.
            matrixView.Height = pnlJudgeResultView.Height.ToUnder(300);
        }

        /// <summary>
        /// 「元に戻す」ボタンが押下された時に発生するイベント
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベントの付属情報</param>
        private void btnAbnormalThresholdReset_Click(object sender, EventArgs e)
        {
            //保存している設定値で初期化する
            editor.Update();

            //処理中にする
            ExecAsync(Seq.ResetResult);
        }

        /// <summary>
        /// 「保存」ボタンが押下された時に発生するイベント
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベントの付属情報</param>
        private void btnAbnormalThresholdSave_Click(object sender, EventArgs e)
        {

            //入力値を保存する
            editor.Update();


            //処理中にする
            ExecAsync(Seq.UploadResult);
        }

        /// <summary>
        /// 引数の作業を平行で実行する
        /// </summary>
        /// <param name="act">実行する作業</param>
        public void ExecAsync(Action act)
        {
            //すでに処理中ならエラーにする
            if (IsBusy)
            {
                // IsBusy is the only guard against a second concurrent run; it is cleared only in
                // the finally block of the running job.
                Program.ThrowException(Exceptions.Busy(), "");
            }

            //処理中にする
            IsBusy = true;

            //見た目を使用不可にする
            Draw();

            //処理中に無効にしたコントロールも含めて、他のマウス・キーボードを操作的に使用不可とするため、 Action で平行に実行する
            Skin.Async<bool>(() =>
            {
                //最終処理で例外が発生した時に通知できる様に囲む
                return Skin.ExceptionMsg(() =>
                {
                    // The try and finally sit inside ExceptionMsg, so the flag reset and redraw
                    // run before any exception from act reaches the message handling.
                    try
                    {
                        //進捗表示形式で実施する
                        Skin.Progress(ResStr(53), () =>//判定値情報を送信しています。
                    {
                        // act is the Seq method passed by the save or reset button and runs under
                        // a progress display captioned with resource 53.
                        act();
                    });
                    }
                    finally
                    {
                        //平行で実行していた処理フラグを復帰し
                        IsBusy = false;

                        //見た目を有効にする
                        Draw();
                    }
                });
            });
        }

        /// <summary>
        /// 余白を含めて、例外的に全体を大きく使う必要があるかどうかを取得する
        /// </summary>
        public override bool IsLargeArea { get { return true; } }

        /// <summary>
        /// アイテム格子のいずれかの行が、ダブルクリックされたときに発生するイベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベントの付属情報</param>
        private void itemGrid_ItemDoubleClicked(object sender, EventArgs e)
        {
            //選択されていなければ終了する
            LearningItem item = itemGrid.SelectedItem;
            // A double-click that leaves no selected row does nothing.
            if (item == null)
            {
                // Returning here means no menu is built and no dialog is shown.
                return;
            }

            //選択肢を用意する
            List<KmSelectFormItem<Action>> items = new List<KmSelectFormItem<Action>>();

            //詳細情報画面への切り替えを追加する
            items.Add(ResStr(55), () => //判定詳細情報画面へ移動します。
            {
                // This option is always added, so the list has at least one entry.
                NavigateDetail(item);
            }, Resources.ResultDetail);

            //サイクル抽出分析の場合は、サイクル画面への遷移を追加する
            if (Result.Config.SrcDataType.IsCutResult())
            {
                // A second option is offered only for cut-result source data, so the list has one
                // or two entries.
                items.Add(ResStr(56), () => {//対応する時間・読取値画面を表示します。
                    // Opens the process data view for the item, using its ProcessEnd.StartDate and
                    // the fixed argument -1.
                    ShowProcessDate(item);
                }, Resources.ProcessData);
            }

            //選択肢が１つの時は、選択画面を挟まずに値を選択する
            if (items.Count <= 1)
            {
                (items.Select(x => x.Value)).FirstOrDefault()?.Invoke();
                // With only the detail option present, it runs straight away and the selection
                // dialog is skipped.
                return;
            }

            //選択肢の画面へ切り替える
            KmSelectForm<Action> form = new KmSelectForm<Action>();
            // Two choices reach this point, so the user picks between the detail page and the
            // process data view.
            form.SetItems(items);

            //値を選択する
            form.ShowDialogAndDispose(this);

            //選択されなかったら何もしない
            if (DialogResultMixIn.IsNotOk(form.DialogResult))
            {
                // Cancelling or closing the dialog leaves SelectedValue uninvoked.
                return;
            }

            //選択したメソッドを実行する
            form.SelectedValue();
        }

        /// <summary>
        /// 詳細結果画面に移動する
        /// </summary>
        /// <param name="item">確認する項目</param>
        private void NavigateDetail(LearningItem item)
        {
            //結果確認画面へ移動する
            NavigationFrame.Navigate(new DetailResultPage(item));
        }

        /// <summary>
        /// サイクルの読取データ確認画面を表示する
        /// </summary>
        /// <param name="item">確認するサイクル情報</param>
        private void ShowProcessDate(LearningItem item)
        {
            //サイクルの読取値画面を表示する
            Program.Viewer.ShowCutResultForm(Seq.Mc, item.ProcessEnd.StartDate, -1);
        }

        /// <summary>
        /// 「自動計算」ボタンが押下された時に発生するイベント
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベントの付属情報</param>
        private void btnThresholdCalc_Click(object sender, EventArgs e)
        {

            //入力値を保存する
            editor.Update();

            //選択肢を用意する
            KmSelectForm<Action> fm = new KmSelectForm<Action>()
            {
                Width = 600,
            };

            //選択肢を入れる
            fm.SetItems(new List<Nameable<Action>>()
            {
                        new Nameable<Action>(ResStr(57), () =>
                        {
                            // Each entry wraps one calculation on Seq.Result as an Action; nothing
                            // runs until the dialog returns and SelectedValue is invoked.
                            Seq.Result.CalcAbnormalThresholdBy3Sigma();
                        }),//標準偏差(3σ)による値を再計算する
						new Nameable<Action>(ResStr(58), () => {
                            // The second option calls the calculation named for the maximum of OK
                            // values.
                            Seq.Result.CalcAbnormalThresholdByOkMax();
                        }),//正常イベント値の最大値による値を再計算する
						new Nameable<Action>(ResStr(59), () =>
                        {
                            // The third option calls the calculation named for the minimum of NG
                            // values.
                            Seq.Result.CalcAbnormalThresholdByNgMin();
                        })//異常イベント値の最小値を再計算する
            });

            //選択肢を表示し、キャンセルなら処理を中断する
            DialogResultMixIn.IfNotOkThenCancel(fm.ShowDialogAndDispose(this));


            //選択された項目を実行する
            fm.SelectedValue();

            //すべての値を初期化する
            editor.Update(false);

            //計算は成功した旨を通知する
            Toast.Show(ParentForm, ResStr(60));//判定値が更新されました。
        }

        /// <summary>
        /// Opens the evaluation value form modally for the current Result; the form is disposed
        /// after it closes.
        /// </summary>
        private void btnEvaluationValueShow_Click(object sender, EventArgs e)
        {
            // The form receives the page's Result directly, not a copy made here.
            EvaluationValueForm ev = new EvaluationValueForm() { Result = Result };
            // ShowDialogAndDispose is given this page as owner, and this handler ignores the
            // dialog result.
            ev.ShowDialogAndDispose(this);
        }

        #endregion

        //-----------------------------------------------------
        //-----------------------------------------------------
        #region IConfusionMatrixResult の実装

        int IConfusionMatrixResult.GetItemCount(bool answerOk, bool resultOk)
        {
            //項目件数を取得する
            return Result.GetItemCount(answerOk, resultOk);
        }

        /// <summary>
        /// The two flags pick one of four matrix cells, for example answerOk true and resultOk
        /// false is a correct item judged abnormal.
        /// </summary>
        double IConfusionMatrixResult.GetItemPer(bool answerOk, bool resultOk)
        {
            //項目比を取得する
            return Result.GetItemPer(answerOk, resultOk);
        }

        #endregion

        //-----------------------------------------------------
        //-----------------------------------------------------
        #region IConfusionHistogramResult の実装

        /// <summary>
        /// 判定値を取得・設定する
        /// </summary>
        double IConfusionHistogramResult.Threshold
        {
            // The histogram reads the threshold line position from Result.AbnormalThreshold.
            get
            {
                //判定値を取得する
                return Result.AbnormalThreshold;
            }
            // Lets the histogram move the threshold; editor.Update(false) follows, the same call
            // DrawInner and the calculation handler use to reload controls.
            set
            {
                //判定値を更新する
                Result.AbnormalThreshold = value;

                //エディタに転送する
                editor.Update(false);
            }
        }

        /// <summary>
        /// 項目件数を取得する
        /// </summary>
        int IConfusionHistogramResult.Count
        {
            // Counts every item, so an item whose key passes neither IsOkKey nor IsNgKey is
            // included here but appears in neither value list.
            get
            {
                //項目件数
                return Result.Items.Count;
            }
        }

        /// <summary>
        /// ヒストグラム分析の対象である正常値を取得する
        /// </summary>
        List<double> IConfusionHistogramResult.OkValues
        {
            // Each item whose key passes IsOkKey contributes its MaxY, matching the X axis title
            // set from resource 65.
            get
            {
                //ヒストグラム分析の対象である正常値を収集する
                return Result.Items.Where(x => Result.Config.IsOkKey(x.Key)).ToList(x => x.MaxY);
            }
        }

        /// <summary>
        /// ヒストグラム分析の対象である異常値を取得する
        /// </summary>
        List<double> IConfusionHistogramResult.NgValues
        {
            // Same projection as OkValues, filtered with IsNgKey instead.
            get
            {
                //ヒストグラム分析の対象である異常値を収集する
                return Result.Items.Where(x => Result.Config.IsNgKey(x.Key)).ToList(x => x.MaxY);
            }
        }

        #endregion

        #region ResultPage.Designer.cs

        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Panel panel8;
        private System.Windows.Forms.Panel panel10;
        /// <summary>
        /// Its Resize event resizes matrixView through pnlJudgeResultView_Resize.
        /// </summary>
        private LinerPanel pnlJudgeResultView;
        private ConfusionMatrixView matrixView;
        /// <summary>
        /// Visibility is set by the flow action from the source data type.
        /// </summary>
        private LinerPanel pnlInferenceEnabled;
        private KmCheckBox chkInferenceEnabled;
        private KmButton btnAbnormalThresholdReset;
        private KmButton btnAbnormalThresholdSave;
        private LinerPanel linerPanel1;
        /// <summary>
        /// Its Validated event calls ctl_CtlChange, which runs editor.Update to pull the typed
        /// value into Result.
        /// </summary>
        private NumericBox numAbnormalThreshold;
        private Label label1;
        private KmSplitter kmSplitter1;
        private System.Windows.Forms.Panel panel9;
        /// <summary>
        /// Receives the page through ResultPage in the constructor and raises ItemDoubleClicked for
        /// the menu handler.
        /// </summary>
        private LearningResultItemGrid itemGrid;
        /// <summary>
        /// Its ConfigToCtl, CtlToConfig and Validate events are wired to the three editor_
        /// handlers, which drive Flow and Result.Validate.
        /// </summary>
        private Editor editor;
        private PanelEx panelEx1;
        private Label lblInstall;
        private Panel panel1;
        private Panel pnlErrorMsg;
        private LinerPanel linerPanel3;
        private Label lblErrorMsg;
        private LinerPanel linerPanel4;
        private KmButton btnThresholdCalc;
        private KmButton btnEvaluationValueShow;
        /// <summary>
        /// Bound to the page via GetResult and redrawn on every config-to-control pass.
        /// </summary>
        private ConfusionHistogram Hist;
        #endregion
        /// <summary>
        /// Releases designer components only for a disposing call, then always defers to the base
        /// class.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components is checked for null because it starts as null.
            if (disposing && components != null) { components.Dispose(); }
            // The base call runs in both the disposing and finalizing paths.
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。
        /// このメソッドの内容をコード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages.ResultPage));
            this.panel8 = new System.Windows.Forms.Panel();
            this.panel10 = new System.Windows.Forms.Panel();
            this.pnlJudgeResultView = new Ralvero.Common.UI.LinerPanel();
            this.matrixView = new Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ConfusionMatrixView();
            this.panelEx1 = new Ralvero.Common.UI.PanelEx();
            this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
            this.btnEvaluationValueShow = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnAbnormalThresholdReset = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnAbnormalThresholdSave = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.pnlInferenceEnabled = new Ralvero.Common.UI.LinerPanel();
            this.lblInstall = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.chkInferenceEnabled = new Ralvero.VALVARIO.KMLib.Controls.KmCheckBox();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.btnThresholdCalc = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.numAbnormalThreshold = new Ralvero.Common.UI.NumericBox();
            this.label1 = new System.Windows.Forms.Label();
            this.kmSplitter1 = new Ralvero.VALVARIO.KMLib.Controls.KmSplitter();
            this.panel9 = new System.Windows.Forms.Panel();
            this.itemGrid = new Ralvero.VALVARIO.AbnormalDetectionAiPlugin.LearningResultItemGrid();
            this.editor = new Ralvero.Common.UI.Editor();
            this.pnlErrorMsg = new System.Windows.Forms.Panel();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.lblErrorMsg = new System.Windows.Forms.Label();
            this.Hist = new Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ConfusionHistogram();
            this.pnlMain.SuspendLayout();
            this.panel8.SuspendLayout();
            this.panel10.SuspendLayout();
            this.pnlJudgeResultView.SuspendLayout();
            this.linerPanel4.SuspendLayout();
            this.pnlInferenceEnabled.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.panel9.SuspendLayout();
            this.pnlErrorMsg.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.Hist);
            this.pnlMain.Controls.Add(this.panel8);
            this.pnlMain.Controls.Add(this.kmSplitter1);
            this.pnlMain.Controls.Add(this.panel9);
            this.pnlMain.Controls.Add(this.pnlErrorMsg);
            this.pnlMain.Size = new System.Drawing.Size(1100, 800);
            this.pnlMain.TabIndex = 1;
            // 
            // panel8
            // 
            this.panel8.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.panel8.Controls.Add(this.panel10);
            this.panel8.Controls.Add(this.panelEx1);
            this.panel8.Controls.Add(this.linerPanel4);
            this.panel8.Controls.Add(this.pnlInferenceEnabled);
            this.panel8.Controls.Add(this.linerPanel1);
            this.panel8.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel8.Location = new System.Drawing.Point(0, 30);
            this.panel8.Name = "panel8";
            this.panel8.Size = new System.Drawing.Size(500, 310);
            this.panel8.TabIndex = 15;
            // 
            // panel10
            // 
            this.panel10.BackColor = System.Drawing.SystemColors.ControlLight;
            this.panel10.Controls.Add(this.pnlJudgeResultView);
            this.panel10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel10.Location = new System.Drawing.Point(0, 107);
            this.panel10.Name = "panel10";
            this.panel10.Padding = new System.Windows.Forms.Padding(40, 0, 40, 4);
            this.panel10.Size = new System.Drawing.Size(500, 203);
            this.panel10.TabIndex = 3;
            // 
            // pnlJudgeResultView
            // 
            this.pnlJudgeResultView.Controls.Add(this.matrixView);
            this.pnlJudgeResultView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlJudgeResultView.Header.FontSize = 0F;
            this.pnlJudgeResultView.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlJudgeResultView.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.pnlJudgeResultView.Header.Text = "";
            this.pnlJudgeResultView.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.pnlJudgeResultView.Header.Visible = false;
            this.pnlJudgeResultView.Header.Width = 150;
            this.pnlJudgeResultView.Location = new System.Drawing.Point(40, 0);
            this.pnlJudgeResultView.Name = "pnlJudgeResultView";
            this.pnlJudgeResultView.Size = new System.Drawing.Size(420, 199);
            this.pnlJudgeResultView.TabIndex = 3;
            this.pnlJudgeResultView.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.pnlJudgeResultView.UnderlineVisible = false;
            this.pnlJudgeResultView.Resize += new System.EventHandler(this.pnlJudgeResultView_Resize);
            // 
            // matrixView
            // 
            this.matrixView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.pnlJudgeResultView.SetHorizontalDock(this.matrixView, Ralvero.Common.UI.LinerPanelHorizontalDock.Middle);
            this.matrixView.Location = new System.Drawing.Point(135, 24);
            this.matrixView.Name = "matrixView";
            this.matrixView.Size = new System.Drawing.Size(150, 150);
            this.matrixView.TabIndex = 2;
            this.pnlJudgeResultView.SetVerticalDock(this.matrixView, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            // 
            // panelEx1
            // 
            this.panelEx1.AutoScrollControlIntoView = true;
            this.panelEx1.BackColor = System.Drawing.Color.Transparent;
            this.panelEx1.BorderColor = System.Drawing.Color.Black;
            this.panelEx1.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx1.BorderWidth = 0;
            this.panelEx1.Curvature = 0;
            this.panelEx1.Cutting = 0;
            this.panelEx1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx1.FillColor = System.Drawing.Color.Transparent;
            this.panelEx1.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx1.FillColor2Position = 0.5F;
            this.panelEx1.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx1.Location = new System.Drawing.Point(0, 102);
            this.panelEx1.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx1.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx1.MouseWheelEnabled = true;
            this.panelEx1.Name = "panelEx1";
            this.panelEx1.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx1.SeparatorWidth = 1;
            this.panelEx1.ShowHSeparator = true;
            this.panelEx1.ShowVSeparator = false;
            this.panelEx1.Size = new System.Drawing.Size(500, 5);
            this.panelEx1.TabIndex = 4;
            this.panelEx1.UseCurvatureLeftBottom = true;
            this.panelEx1.UseCurvatureLeftTop = true;
            this.panelEx1.UseCurvatureRightBottom = true;
            this.panelEx1.UseCurvatureRightTop = true;
            this.panelEx1.UseCuttingLeftBottom = true;
            this.panelEx1.UseCuttingLeftTop = true;
            this.panelEx1.UseCuttingRightBottom = true;
            this.panelEx1.UseCuttingRightTop = true;
            // 
            // linerPanel4
            // 
            this.linerPanel4.Controls.Add(this.btnEvaluationValueShow);
            this.linerPanel4.Controls.Add(this.btnAbnormalThresholdReset);
            this.linerPanel4.Controls.Add(this.btnAbnormalThresholdSave);
            this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel4.Header.FontSize = 0F;
            this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel4.Header.Text = "";
            this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel4.Header.Visible = false;
            this.linerPanel4.Header.Width = 150;
            this.linerPanel4.Location = new System.Drawing.Point(0, 68);
            this.linerPanel4.Name = "linerPanel4";
            this.linerPanel4.Padding = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.linerPanel4.Size = new System.Drawing.Size(500, 34);
            this.linerPanel4.TabIndex = 5;
            this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel4.UnderlineVisible = false;
            // 
            // btnEvaluationValueShow
            // 
            this.btnEvaluationValueShow.AutoSize = true;
            this.btnEvaluationValueShow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnEvaluationValueShow.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnEvaluationValueShow.BackgroundImage")));
            this.btnEvaluationValueShow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnEvaluationValueShow.BackgroundSize = 0;
            this.btnEvaluationValueShow.DisabledImage = null;
            this.btnEvaluationValueShow.EnabledImage = null;
            this.btnEvaluationValueShow.FillColor = System.Drawing.Color.Transparent;
            this.btnEvaluationValueShow.FillColor2 = System.Drawing.Color.Transparent;
            this.btnEvaluationValueShow.FlatAppearance.BorderSize = 0;
            this.linerPanel4.SetHorizontalDock(this.btnEvaluationValueShow, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnEvaluationValueShow.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnEvaluationValueShow.Location = new System.Drawing.Point(3, 0);
            this.btnEvaluationValueShow.MinimumSize = new System.Drawing.Size(120, 0);
            this.btnEvaluationValueShow.Name = "btnEvaluationValueShow";
            this.btnEvaluationValueShow.Size = new System.Drawing.Size(120, 34);
            this.btnEvaluationValueShow.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.btnEvaluationValueShow.TabIndex = 5;
            this.btnEvaluationValueShow.Text = "||評価値表示||";
            this.btnEvaluationValueShow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEvaluationValueShow.UseVisualStyleBackColor = true;
            this.linerPanel4.SetVerticalDock(this.btnEvaluationValueShow, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnEvaluationValueShow.Click += new System.EventHandler(this.btnEvaluationValueShow_Click);
            // 
            // btnAbnormalThresholdReset
            // 
            this.btnAbnormalThresholdReset.AutoSize = true;
            this.btnAbnormalThresholdReset.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnAbnormalThresholdReset.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnAbnormalThresholdReset.BackgroundImage")));
            this.btnAbnormalThresholdReset.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnAbnormalThresholdReset.BackgroundSize = 0;
            this.btnAbnormalThresholdReset.DisabledImage = null;
            this.btnAbnormalThresholdReset.EnabledImage = null;
            this.btnAbnormalThresholdReset.FillColor = System.Drawing.Color.Transparent;
            this.btnAbnormalThresholdReset.FillColor2 = System.Drawing.Color.Transparent;
            this.btnAbnormalThresholdReset.FlatAppearance.BorderSize = 0;
            this.linerPanel4.SetHorizontalDock(this.btnAbnormalThresholdReset, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.btnAbnormalThresholdReset.Image = global::Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Properties.Resources.Reset15;
            this.btnAbnormalThresholdReset.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnAbnormalThresholdReset.Location = new System.Drawing.Point(257, 0);
            this.btnAbnormalThresholdReset.MinimumSize = new System.Drawing.Size(120, 0);
            this.btnAbnormalThresholdReset.Name = "btnAbnormalThresholdReset";
            this.btnAbnormalThresholdReset.Size = new System.Drawing.Size(120, 34);
            this.btnAbnormalThresholdReset.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.btnAbnormalThresholdReset.TabIndex = 3;
            this.btnAbnormalThresholdReset.Text = "||元に戻す||";
            this.btnAbnormalThresholdReset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnAbnormalThresholdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAbnormalThresholdReset.UseVisualStyleBackColor = true;
            this.linerPanel4.SetVerticalDock(this.btnAbnormalThresholdReset, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnAbnormalThresholdReset.Click += new System.EventHandler(this.btnAbnormalThresholdReset_Click);
            // 
            // btnAbnormalThresholdSave
            // 
            this.btnAbnormalThresholdSave.AutoSize = true;
            this.btnAbnormalThresholdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnAbnormalThresholdSave.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnAbnormalThresholdSave.BackgroundImage")));
            this.btnAbnormalThresholdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnAbnormalThresholdSave.BackgroundSize = 0;
            this.btnAbnormalThresholdSave.DisabledImage = null;
            this.btnAbnormalThresholdSave.EnabledImage = null;
            this.btnAbnormalThresholdSave.FillColor = System.Drawing.Color.Transparent;
            this.btnAbnormalThresholdSave.FillColor2 = System.Drawing.Color.Transparent;
            this.btnAbnormalThresholdSave.FlatAppearance.BorderSize = 0;
            this.linerPanel4.SetHorizontalDock(this.btnAbnormalThresholdSave, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.btnAbnormalThresholdSave.Image = ((System.Drawing.Image)(resources.GetObject("btnAbnormalThresholdSave.Image")));
            this.btnAbnormalThresholdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnAbnormalThresholdSave.Location = new System.Drawing.Point(377, 0);
            this.btnAbnormalThresholdSave.MinimumSize = new System.Drawing.Size(120, 0);
            this.btnAbnormalThresholdSave.Name = "btnAbnormalThresholdSave";
            this.btnAbnormalThresholdSave.Size = new System.Drawing.Size(120, 34);
            this.btnAbnormalThresholdSave.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.btnAbnormalThresholdSave.TabIndex = 4;
            this.btnAbnormalThresholdSave.Text = "||保存||";
            this.btnAbnormalThresholdSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnAbnormalThresholdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAbnormalThresholdSave.UseVisualStyleBackColor = true;
            this.linerPanel4.SetVerticalDock(this.btnAbnormalThresholdSave, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnAbnormalThresholdSave.Click += new System.EventHandler(this.btnAbnormalThresholdSave_Click);
            // 
            // pnlInferenceEnabled
            // 
            this.pnlInferenceEnabled.Controls.Add(this.lblInstall);
            this.pnlInferenceEnabled.Controls.Add(this.panel1);
            this.pnlInferenceEnabled.Controls.Add(this.chkInferenceEnabled);
            this.pnlInferenceEnabled.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlInferenceEnabled.Header.FontSize = 0F;
            this.pnlInferenceEnabled.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlInferenceEnabled.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.pnlInferenceEnabled.Header.Text = "";
            this.pnlInferenceEnabled.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.pnlInferenceEnabled.Header.Visible = false;
            this.pnlInferenceEnabled.Header.Width = 150;
            this.pnlInferenceEnabled.Location = new System.Drawing.Point(0, 34);
            this.pnlInferenceEnabled.Name = "pnlInferenceEnabled";
            this.pnlInferenceEnabled.Padding = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.pnlInferenceEnabled.Size = new System.Drawing.Size(500, 34);
            this.pnlInferenceEnabled.TabIndex = 4;
            this.pnlInferenceEnabled.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.pnlInferenceEnabled.UnderlineVisible = false;
            // 
            // lblInstall
            // 
            this.lblInstall.AutoSize = true;
            this.lblInstall.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblInstall.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(192)))), ((int)(((byte)(0)))));
            this.pnlInferenceEnabled.SetHorizontalDock(this.lblInstall, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblInstall.Location = new System.Drawing.Point(225, 7);
            this.lblInstall.Name = "lblInstall";
            this.lblInstall.Size = new System.Drawing.Size(39, 20);
            this.lblInstall.TabIndex = 16;
            this.lblInstall.Text = "***";
            this.pnlInferenceEnabled.SetVerticalDock(this.lblInstall, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            // 
            // panel1
            // 
            this.pnlInferenceEnabled.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel1.Location = new System.Drawing.Point(205, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(20, 34);
            this.panel1.TabIndex = 17;
            this.pnlInferenceEnabled.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // chkInferenceEnabled
            // 
            this.chkInferenceEnabled.AutoSize = true;
            this.chkInferenceEnabled.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("chkInferenceEnabled.BackgroundImage")));
            this.chkInferenceEnabled.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.chkInferenceEnabled.FillColor = System.Drawing.Color.Transparent;
            this.chkInferenceEnabled.FillColor2 = System.Drawing.Color.Transparent;
            this.pnlInferenceEnabled.SetHorizontalDock(this.chkInferenceEnabled, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.chkInferenceEnabled.Location = new System.Drawing.Point(3, 7);
            this.chkInferenceEnabled.Name = "chkInferenceEnabled";
            this.chkInferenceEnabled.PressColorRate = 80;
            this.chkInferenceEnabled.Size = new System.Drawing.Size(202, 20);
            this.chkInferenceEnabled.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.chkInferenceEnabled.TabIndex = 5;
            this.chkInferenceEnabled.Text = "||Loggerで異常判定を行う||";
            this.chkInferenceEnabled.UseVisualStyleBackColor = true;
            this.pnlInferenceEnabled.SetVerticalDock(this.chkInferenceEnabled, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.btnThresholdCalc);
            this.linerPanel1.Controls.Add(this.numAbnormalThreshold);
            this.linerPanel1.Controls.Add(this.label1);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(0, 0);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Padding = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.linerPanel1.Size = new System.Drawing.Size(500, 34);
            this.linerPanel1.TabIndex = 0;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // btnThresholdCalc
            // 
            this.btnThresholdCalc.AutoSize = true;
            this.btnThresholdCalc.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnThresholdCalc.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnThresholdCalc.BackgroundImage")));
            this.btnThresholdCalc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnThresholdCalc.BackgroundSize = 0;
            this.btnThresholdCalc.DisabledImage = null;
            this.btnThresholdCalc.EnabledImage = null;
            this.btnThresholdCalc.FillColor = System.Drawing.Color.Transparent;
            this.btnThresholdCalc.FillColor2 = System.Drawing.Color.Transparent;
            this.btnThresholdCalc.FlatAppearance.BorderSize = 0;
            this.btnThresholdCalc.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel1.SetHorizontalDock(this.btnThresholdCalc, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnThresholdCalc.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnThresholdCalc.Location = new System.Drawing.Point(226, 2);
            this.btnThresholdCalc.MinimumSize = new System.Drawing.Size(0, 30);
            this.btnThresholdCalc.Name = "btnThresholdCalc";
            this.btnThresholdCalc.Size = new System.Drawing.Size(81, 30);
            this.btnThresholdCalc.Style = Ralvero.Common.UI.ButtonStyle.Image;
            this.btnThresholdCalc.TabIndex = 4;
            this.btnThresholdCalc.Text = "||自動計算||";
            this.btnThresholdCalc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnThresholdCalc.UseVisualStyleBackColor = true;
            this.linerPanel1.SetVerticalDock(this.btnThresholdCalc, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            this.btnThresholdCalc.Click += new System.EventHandler(this.btnThresholdCalc_Click);
            // 
            // numAbnormalThreshold
            // 
            this.linerPanel1.SetHorizontalDock(this.numAbnormalThreshold, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numAbnormalThreshold.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.numAbnormalThreshold.Location = new System.Drawing.Point(106, 6);
            this.numAbnormalThreshold.Name = "numAbnormalThreshold";
            this.numAbnormalThreshold.Size = new System.Drawing.Size(120, 23);
            this.numAbnormalThreshold.TabIndex = 1;
            this.numAbnormalThreshold.Text = "0";
            this.numAbnormalThreshold.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.linerPanel1.SetVerticalDock(this.numAbnormalThreshold, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            this.numAbnormalThreshold.Validated += new System.EventHandler(this.ctl_CtlChange);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.linerPanel1.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label1.Location = new System.Drawing.Point(3, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(103, 16);
            this.label1.TabIndex = 0;
            this.label1.Text = "||異常判定値||";
            this.linerPanel1.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            // 
            // kmSplitter1
            // 
            this.kmSplitter1.BackColor = System.Drawing.Color.Transparent;
            this.kmSplitter1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("kmSplitter1.BackgroundImage")));
            this.kmSplitter1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom;
            this.kmSplitter1.CanExpand = true;
            this.kmSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.kmSplitter1.Location = new System.Drawing.Point(0, 340);
            this.kmSplitter1.MinSize = 0;
            this.kmSplitter1.MouseOverBackColor = System.Drawing.Color.Empty;
            this.kmSplitter1.Name = "kmSplitter1";
            this.kmSplitter1.Size = new System.Drawing.Size(1100, 10);
            this.kmSplitter1.TabIndex = 13;
            this.kmSplitter1.TabStop = false;
            // 
            // panel9
            // 
            this.panel9.Controls.Add(this.itemGrid);
            this.panel9.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel9.Location = new System.Drawing.Point(0, 350);
            this.panel9.Name = "panel9";
            this.panel9.Size = new System.Drawing.Size(1100, 450);
            this.panel9.TabIndex = 3;
            // 
            // itemGrid
            // 
            this.itemGrid.BackColor = System.Drawing.SystemColors.ControlLight;
            this.itemGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.itemGrid.Location = new System.Drawing.Point(0, 0);
            this.itemGrid.Name = "itemGrid";
            this.itemGrid.ResultPage = null;
            this.itemGrid.Size = new System.Drawing.Size(1100, 450);
            this.itemGrid.TabIndex = 14;
            this.itemGrid.ItemDoubleClicked += new System.EventHandler(this.itemGrid_ItemDoubleClicked);
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            // 
            // pnlErrorMsg
            // 
            this.pnlErrorMsg.Controls.Add(this.linerPanel3);
            this.pnlErrorMsg.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlErrorMsg.Location = new System.Drawing.Point(0, 0);
            this.pnlErrorMsg.Name = "pnlErrorMsg";
            this.pnlErrorMsg.Padding = new System.Windows.Forms.Padding(2);
            this.pnlErrorMsg.Size = new System.Drawing.Size(1100, 30);
            this.pnlErrorMsg.TabIndex = 15;
            // 
            // linerPanel3
            // 
            this.linerPanel3.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("linerPanel3.BackgroundImage")));
            this.linerPanel3.Controls.Add(this.lblErrorMsg);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(2, 2);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.linerPanel3.Size = new System.Drawing.Size(1096, 26);
            this.linerPanel3.TabIndex = 1;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // lblErrorMsg
            // 
            this.lblErrorMsg.AutoEllipsis = true;
            this.lblErrorMsg.BackColor = System.Drawing.Color.Transparent;
            this.lblErrorMsg.ForeColor = System.Drawing.Color.Black;
            this.linerPanel3.SetHorizontalDock(this.lblErrorMsg, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.lblErrorMsg.Location = new System.Drawing.Point(10, 0);
            this.lblErrorMsg.Name = "lblErrorMsg";
            this.lblErrorMsg.Size = new System.Drawing.Size(1076, 26);
            this.lblErrorMsg.TabIndex = 0;
            this.lblErrorMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.SetVerticalDock(this.lblErrorMsg, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // Hist
            // 
            this.Hist.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Hist.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Hist.Location = new System.Drawing.Point(500, 30);
            this.Hist.Name = "Hist";
            this.Hist.Size = new System.Drawing.Size(600, 310);
            this.Hist.TabIndex = 19;
            this.Hist.XTitle = "||異常度最大値||";
            // 
            // ResultPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "ResultPage";
            this.Size = new System.Drawing.Size(1200, 800);
            this.pnlMain.ResumeLayout(false);
            this.panel8.ResumeLayout(false);
            this.panel10.ResumeLayout(false);
            this.pnlJudgeResultView.ResumeLayout(false);
            this.linerPanel4.ResumeLayout(false);
            this.linerPanel4.PerformLayout();
            this.pnlInferenceEnabled.ResumeLayout(false);
            this.pnlInferenceEnabled.PerformLayout();
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel1.PerformLayout();
            this.panel9.ResumeLayout(false);
            this.pnlErrorMsg.ResumeLayout(false);
            this.linerPanel3.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
