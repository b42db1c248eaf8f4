/*
 * A dialog that lists each AI evaluation value type with its value from Result.Info. Draw runs
 * only on Load, so Result must be set before the form is shown. For an auto-recreated result,
 * extra columns show the original values and change rates, and the dialog widens. OK only closes
 * the form.
 */
using System;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using GalleVio.Ai;
using GalleVio.ServerConfigs;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Results
{
    public partial class EvaluationValueForm : KmDialogBase
    {
        /// <summary>
        /// Starts as an empty LearningResult, and callers replace it before Load because Draw reads
        /// it only then.
        /// </summary>
        public LearningResult Result { get; set; } = new LearningResult();

        #region コンストラクタ

        public EvaluationValueForm()
        {
            InitializeComponent();

            // In the designer the constructor stops here, so resource lookups and font changes run
            // only at runtime.
            if (App.IsDesignMode) return;

            Gui.Init(this);
            this.ChangeFont();

            this.RefreshTabIndex();

            clmName.HeaderText = ResStr(2);
            clmOrgValue.HeaderText = ResStr(3);
            clmChangeRate.HeaderText = ResStr(4);

            Text = ResStr(5);
        }

        #endregion

        #region 描画

        // 描画
        private void Draw()
        {
            var orgValues = Result.Info.RecreateOriginalEvaluationValues;
            var values = Result.Info.EvaluationValues;
            var rates = Result.Info.CalcChangeRates();

            // IsAutoRecreated controls both extra columns. With them, four 160-pixel columns (640)
            // show and the form is set to 780 wide; without them, two columns (320) fit in 450.
            clmOrgValue.Visible = clmChangeRate.Visible = Result.Info.IsAutoRecreated;
            clmCurrentValue.HeaderText = Result.Info.IsAutoRecreated ? ResStr(1) : "";
            this.Width = Result.Info.IsAutoRecreated ? 780 : 450;

            grid.RefreshRows(AiEvaluationValueTypeMixIn.GetAll(), (row, type) =>
            {
                row.Cell(clmName).Value = AiEvaluationValueTypeMixIn.Name(type);
                // A type missing from a dictionary reads as NaN instead of failing, so every type
                // still gets a full row.
                row.Cell(clmOrgValue).Value = orgValues.ValueOrDefault(type, double.NaN).ToString("G6", "");
                row.Cell(clmCurrentValue).Value = values.ValueOrDefault(type, double.NaN).ToString("G6", "");
                row.Cell(clmChangeRate).Value = rates.ValueOrDefault(type, double.NaN).ToString("F2", "");
            });

            grid.ResizeAutoHeight();
            grid.ResizeAutoWidth();
        }

        #endregion

        #region イベント

        // ロード
        private void EvaluationValueForm_Load(object sender, EventArgs e)
        {
            Draw();
        }

        // OKボタン
        private void btnOk_Click(object sender, EventArgs e)
        {
            Close();
        }

        #endregion

        #region ヘルパー

        // リソース文字取得
        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get("EvaluationValueForm", no);
        }

        #endregion

    }
}
