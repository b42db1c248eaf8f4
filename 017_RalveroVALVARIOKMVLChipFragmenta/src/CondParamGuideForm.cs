/*
 * Shows a read-only guide table of spindle-speed bands with a frequency multiplier and a starting
 * amplitude multiplier for each. The constructor builds the designer controls. Outside design mode
 * it then runs the shared GUI setup, applies fonts and tab order, and replaces the designer's
 * placeholder texts with numbered resource strings. On Load the grid is refilled from
 * CreateDgvValues. The close button hides the form instead of closing it and raises CloseBtnClick
 * so an owner can react.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMVL.ChipFragmentationPrgs.Forms
{
    /// <summary>
    /// 振幅パラメータ目安フォーム
    /// </summary>
    internal partial class CondParamGuideForm : KmDialogBase
    {
        /// <summary>
        /// 終了ボタンクリック時イベント
        /// </summary>
        internal event EventHandler CloseBtnClick = (d, e) => { };

        #region コンストラクタ
        /// <summary>
        /// 振幅パラメータ目安フォーム
        /// </summary>
        public CondParamGuideForm() 
            : base()
        {
            // InitializeComponent must run first so the controls exist before the resource texts
            // below overwrite them.
            InitializeComponent();
            if (Program.IsDesignMode)
            {
                // In design mode the designer's placeholder texts stay, and no resource lookup or
                // shared GUI setup runs.
                return;
            }

            // 画面共通の初期化処理
            Ralvero.VALVARIO.KMLib.Controls.Gui.Init(this);
            // フォームに対して再帰的にフォント変換
            Ralvero.Common.UI.ControlMixIn.ChangeFont(this);
            // フォームに対して再帰的にTab設定
            Ralvero.Common.UI.ControlMixIn.RefreshTabIndex(this);

            // 文字列適応
            btnClose.Text = ResStr(6);
            // Resource numbers do not follow screen order: 1–5 and 16 fill the grid rows, and 17
            // is the amplitude column header.
            this.label36.Text = ResStr(7);
            this.caption3.Text = ResStr(8);
            this.colTargetAxisRpm.HeaderText = ResStr(9);
            this.colFreqMag.HeaderText = ResStr(10);
            this.label34.Text = ResStr(11);
            this.caption2.Text = ResStr(12);
            this.label35.Text = ResStr(13);
            this.caption1.Text = ResStr(14);
            this.Text = ResStr(15);
            this.clmAmpMulti.HeaderText = ResStr(17);
        }
        #endregion

        #region プライベート関数
        /// <summary>
        /// グリッドの文字列を設置
        /// </summary>
        private void SetParamGuideDgvStr()
        {
            // Clearing first makes each call rebuild the table instead of appending to rows
            // already present.
            dgvParamGuide.Rows.Clear();
            //値のリスト
            foreach (var value in CreateDgvValues())
            {
                // Rows.Add() returns the new row's index, and cells are addressed by column Index,
                // so the designer's column order can change without breaking this.
                int rowIndex = dgvParamGuide.Rows.Add();
                dgvParamGuide[colTargetAxisRpm.Index, rowIndex].Value = value.sRpm;
                dgvParamGuide[colFreqMag.Index, rowIndex].Value = value.sFreqMag;
                dgvParamGuide[clmAmpMulti.Index, rowIndex].Value = value.sAmpMulti;
            }
            // Indexing row 0 relies on CreateDgvValues returning at least one entry, which its
            // five fixed entries ensure.
            dgvParamGuide.Rows[0].Height = 44;
            dgvParamGuide.ResizeAutoHeight();
        }

        /// <summary>
        /// グリッドの表を表す文字列のリストを作成
        /// </summary>
        /// <returns>グリッドの文字列リスト</returns>
        private List<(string sRpm, string sFreqMag, string sAmpMulti)> CreateDgvValues()
        {
            // Only the first row's frequency multiplier comes from resources; the other
            // multipliers and all amplitude values are fixed literals.
            return new List<(string sRpm, string sFreqMag, string sAmpMulti)>
            {
                (ResStr(1),ResStr(2),"0.8"),
                (ResStr(3), "0.5", "0.8"),
                (ResStr(4), "0.33", "0.8"),
                (ResStr(5), "0.25", "1.0"),
                (ResStr(16), "0.125", "1.6")
            };
        }

        /// <summary>
        /// 閉じるボタンが押された時の処理
        /// </summary>
        /// <param name="sender">呼び出し元オブジェクト</param>
        /// <param name="e">イベント</param>
        private void btnClose_Click(object sender, EventArgs e)
        {
            // Hiding keeps this instance and its grid so the owner can show it again; the event is
            // raised after the form is hidden.
            Visible = false;
            OnCloseBtnClick();
        }

        /// <summary>
        /// フォームのロード時のイベント
        /// </summary>
        /// <param name="sender">呼び出し元オブジェクト</param>
        /// <param name="e">イベント</param>
        private void CondParamGuideForm_Load(object sender, EventArgs e)
        {
            SetParamGuideDgvStr();
        }
        #endregion

        #region プロテクテッド関数
        /// <summary>
        /// 終了ボタンクリック時の処理
        /// </summary>
        protected virtual void OnCloseBtnClick()
        {
            // CloseBtnClick starts with an empty handler, so it can be invoked with no subscribers
            // without a null check.
            CloseBtnClick(this, EventArgs.Empty);
        }
        #endregion

        #region staticメソッド
        /// <summary>
        /// リソースの文字列を取得する
        /// </summary>
        /// <param name="no">リソースのキー</param>
        /// <returns>文字列</returns>
        private static string ResStr(int no)
        {
            // Every lookup uses the section key "CondParamGuideForm" plus the given number.
            return Program.ResStr.Get("CondParamGuideForm", no);
        }
        #endregion
    }
}
