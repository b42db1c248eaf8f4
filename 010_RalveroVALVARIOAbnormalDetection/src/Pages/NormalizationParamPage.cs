/*
 * Runs one wizard page where the user chooses automatic or manual normalization for the learning
 * sequence's data columns. In manual mode they enter a minimum and maximum per column; in
 * automatic mode they pick a trend per column or leave it on auto. The Flow property binds the
 * toggles and both grids to Seq.CommonConfig: one step fills the controls from the config, the
 * other writes control values back. Control handlers and GoForward call OnCtlChange(true). The CSV
 * button writes loaded values straight into the config and then calls OnCtlChange(false).
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;
using Ralvero.VALVARIO.KMLib.Controls;
using GalleVio.Ai;
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>
    /// パラメータ 正規化パラメータ 選択画面
    /// </summary>
    partial class NormalizationParamPage : CommonLearningPageBase
    {

        /// <summary>
        /// 前に戻るボタンを使用するか
        /// クリック時にOnNavigatingが呼び出されます。
        /// </summary>
        public override bool CanUsePrevButton => true;

        /// <summary>
        /// 次へボタンを使用するか
        /// クリック時にOnNavigatingが呼び出されます。
        /// </summary>
        public override bool CanUseNextButton => true;


        #region イベント

        /// <summary>
        /// 遷移イベント
        /// </summary>
        public override void GoForward()
        {
            // This is the same OnCtlChange(true) call the control handlers make, placed before
            // NavigateNext so it runs before the page is left.
            OnCtlChange(true);
            //次へ
            NavigateNext();
        }

        /// <summary>
        /// 遷移時に呼ばれます。
        /// </summary>
        protected override void OnNavigatingInner()
        {
            // The split-item refresh runs only when Seq is a LearningSeq; any other sequence type
            // skips it without error.
            var seq = this.Seq as LearningSeq;
            if (seq != null)
            {
                seq.Result.RefreshSplitItemsAsync(seq);
            }
        }
        #endregion

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public NormalizationParamPage()
        {
            // The designer-set texts are then replaced by resource strings looked up by number
            // through ResStr.
            InitializeComponent();
            this.Init();

            // UIテキスト
            label2.Text = ResStr(1);
            label3.Text = ResStr(4);
            blnNormalizationManualMode.TrueText = ResStr(5);
            blnNormalizationManualMode.FalseText = ResStr(7);
            label1.Text = ResStr(6);
            this.colName.HeaderText = ResStr(8);
            this.colPattern.HeaderText = ResStr(9);
            this.colParamName.HeaderText = ResStr(10);
            this.colParamMin.HeaderText = ResStr(11);
            this.colParamMax.HeaderText = ResStr(12);
            this.btnFileRead.Text = ResStr(13);
            this.label6.Text = ResStr(14);
            this.label7.Text = ResStr(15);
            this.label8.Text = ResStr(16);
            this.blnDataPatternAuto.FalseText = ResStr(17);
            this.blnDataPatternAuto.TrueText = ResStr(18);
            this.label5.Text = ResStr(19);
            this.label4.Text = ResStr(20);
        }
        #region 内部変更UI流れイベント

        /// <summary>
        /// 編集 フロー
        /// </summary>
        protected override EditorFlow<ICommonLearningSeq> Flow
        {
            get
            {
                // A new flow is built on each access, with the same binding steps in the same
                // order.
                var flow = new EditorFlow<ICommonLearningSeq>(this.Seq);
                // 入力値とUIのバインド

                // 各描画を指示する項目
                flow.Add(this.blnNormalizationManualMode, x => x.CommonConfig.NormalizationManualMode);
                flow.Add(() => this.pnlDataPattern.Visible = !Seq.CommonConfig.NormalizationManualMode);
                flow.Add(this.blnDataPatternAuto, x => x.CommonConfig.DataPatternAuto);

                flow.AddConfigToCtl(() =>
                {
                    this.dataPatternGrid.Visible = !Seq.CommonConfig.DataPatternAuto;
                    // Each grid gets one row per data column, so a row's Index serves as the
                    // column index for GetColName, DataPatterns and NormalizationParams.
                    this.dataPatternGrid.RowCount = Seq.CommonConfig.ColCount;
                    foreach (var item in this.dataPatternGrid.Rows.ToList())
                    {
                        item.Cell(this.colName).Value = Seq.GetColName(item.Index);
                        // Every row's combo is refilled with all LearningDataPattern values, shown
                        // by Name(), and then set to the stored pattern for that column.
                        item.Cell(this.colPattern).AsCombo().Items.Set(LearningDataPatternMixIn.GetAll(), x => x.Name());
                        item.Cell(this.colPattern).AsCombo().SelectItem(Seq.CommonConfig.DataPatterns.ValueOrDefault(item.Index));
                    }
                    this.dataPatternGrid.ResizeAutoHeight(300);

                    this.pnlParam.Visible = Seq.CommonConfig.NormalizationManualMode;
                    this.dgvParam.RowCount = Seq.CommonConfig.ColCount;
                    foreach (var item in this.dgvParam.Rows.ToList())
                    {
                        item.Cell(this.colParamName).Value = Seq.GetColName(item.Index);
                        // A column with no stored parameter is shown with the values of a new
                        // NormalizationParam.
                        var param = Seq.CommonConfig.NormalizationParams.ValueOrDefault(item.Index) ?? new NormalizationParam();
                        item.Cell(this.colParamMin).Value = param.Min;
                        item.Cell(this.colParamMax).Value = param.Max;
                    }
                    this.dgvParam.ResizeAutoHeight(300);
                });
                flow.AddCtlToConfig(() =>
                {
                    // NormalizationParamFile is cleared each time the controls are written back,
                    // whatever the file handler loaded before.
                    Seq.CommonConfig.NormalizationParamFile = null;
                    foreach (var item in this.dataPatternGrid.Rows.ToList())
                    {
                        Seq.CommonConfig.DataPatterns.TrySet(item.Index, item.Cell(this.colPattern).AsCombo().SelectedItem<LearningDataPattern>());
                    }
                    foreach (var item in this.dgvParam.Rows.ToList())
                    {
                        // A blank or unreadable cell falls back to 0, the default passed to
                        // GetValue. A row with an empty minimum and a maximum of 5 becomes Min 0,
                        // Max 5.
                        var param = new NormalizationParam(
                            item.Cell(this.colParamMin).GetValue<double>(0)
                            , item.Cell(this.colParamMax).GetValue<double>(0)
                            );
                        // Validate is called on each parameter before it is stored for its column.
                        param.Validate();
                        Seq.CommonConfig.NormalizationParams.TrySet(item.Index,param);
                    }
                });
                return flow;
            }
        }

        #endregion

        #region ビューの変更検知
        private void ctl_ValueChanged(object sender, EventArgs e)
        {
            OnCtlChange(true);
        }

        private void dataPatternGrid_Validated(object sender, EventArgs e)
        {
            OnCtlChange(true);
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(NormalizationParamPage), no);
        #endregion

        private void btnFileRead_Click(object sender, EventArgs e)
        {
            // The file dialog starts from NormalizationParam.csv in the directory of the viewer's
            // DocPath.
            FileInfo file = ViewerPluginBase.Program.Viewer.DocPath.ToDir().GetFile("NormalizationParam.csv");
            file = (file.SelectReadFile(this, "csv", true)).IfNullThenCancel();
            var reader = new Csv();
            reader.Read(file);
            // The first CSV record holds the maxima and the second holds the minima. A value's
            // position in its record is the column index, so "10,20" in the first record sets Max
            // 10 for column 0 and Max 20 for column 1.
            var maxList = reader.ValueOrDefault(0);
            if(maxList != null)
            {
                foreach (var max in maxList.Indexes())
                {
                    // The parameter is changed and stored back, so columns without an entry in
                    // NormalizationParams also keep the loaded value.
                    var param = Seq.CommonConfig.NormalizationParams.ValueOrDefault(max) ?? new NormalizationParam();
                    param.Max = maxList[max].ToDbl();
                    Seq.CommonConfig.NormalizationParams.TrySet(max, param);
                }
            }
            // A file with only one record updates the maxima and leaves every minimum unchanged.
            var minList = reader.ValueOrDefault(1);
            if (minList != null)
            {
                foreach (var min in minList.Indexes())
                {
                    var param = Seq.CommonConfig.NormalizationParams.ValueOrDefault(min) ?? new NormalizationParam();
                    param.Min = minList[min].ToDbl();
                    Seq.CommonConfig.NormalizationParams.TrySet(min, param);
                }
            }
            // The config has already been changed here, so this call passes false, unlike the
            // control handlers.
            OnCtlChange(false);
        }

        private void dgvParam_CellValidated(object sender, DataGridViewCellEventArgs e)
        {
            OnCtlChange(true);
        }
    }
}
