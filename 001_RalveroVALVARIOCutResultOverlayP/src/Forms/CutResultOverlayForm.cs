/*
 * Shows the cut results of one machine's process ends on shared graphs, with cursor details and
 * export to an Excel workbook. The user picks a machine, date range and process, then selects
 * process ends in processEndsCtrl. The refresh button fills GraphResults for the selected indexes
 * and draws them. The result with the latest EndDate (NewResult) then decides the trend list, the
 * sample interval and the cursor text for the whole form. The highlight bands and the Excel rows
 * build on the same GraphResults and NewResult, so they follow whatever the last refresh loaded.
 */
namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Forms
{
    using Helpers;
    using Ralvero.VALVARIO.CutResultOverlayPlugin.Models;
    using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;
    using Ralvero.Common;
    using Ralvero.Common.Data;
    using Ralvero.Common.UI;
    using Ralvero.VALVARIO.KMLib;
    using Ralvero.VALVARIO.KMLib.Controls;
    using Ralvero.VALVARIO.KMLib.Enums;
    using Ralvero.VALVARIO.KMLib.Forms;
    using Ralvero.VALVARIO.KMLib.Helpers;
    using Ralvero.VALVARIO.KMLib.Mc;
    using Ralvero.VALVARIO.KMLib.Operation;
    using Ralvero.VALVARIO.KMLib.ToolRelated;
    using Ralvero.VALVARIO.KMLib.Work;
    using Ralvero.VALVARIO.KMV;
    using Ralvero.VALVARIO.KMV.Controls;
    using Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs;
    using Ralvero.VALVARIO.ViewerPluginBase;
    using GalleVio;
    using GalleVio.AzureDb;
    using GalleVio.AzureDb.SearchConditions;
    using OfficeOpenXml;
    using OfficeOpenXml.Style;
    using OfficeOpenXml.Style.XmlAccess;
    using Steema.TeeChart;
    using Steema.TeeChart.Styles;
    using Steema.TeeChart.Tools;
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.IO;
    using System.Linq;
    using System.Windows.Forms;

    /// <summary>
    /// 加工データ重ね合わせフォーム
    /// </summary>
    public sealed partial class CutResultOverlayForm : KMLib.Forms.MdiChildFormBase, IUserOperationInfo
    {
        private System.ComponentModel.IContainer components;
        private KmSplitContainer splitMain;
        private Panel panel3;
        private Panel pnlPrgView;
        private Panel panel5;
        private Caption caption2;
        private KmButton btnSelectMcs;
        private Caption caption3;
        private Caption caption4;
        private DateTimePicker dtpEnd;
        private DateTimePicker dtpStart;
        private KmButton btnProcessList;
        private PrimaryButton btnRefreshGraph;
        private Editor editor;
        private TChartEx graph;
        private PrgCodeViewCtrl ctrlPrgView;
        private LinerPanel panelEx2;
        private ComboBox cboValue;
        private Label label1;
        private ComboBox cboTools;
        private Label lblTools;
        private KmButton btnExcelOut;
        private LinerPanel linerPanel4;
        private Label lblMc;
        private LinerPanel linerPanel5;
        private LinerPanel linerPanel6;
        private LinerPanel linerPanel1;
        private LinerPanel linerPanel8;
        private KmPictureBox picDate;
        private LinerPanel linerPanel2;
        private Label lblProcess;
        private LinerPanel linerPanel7;
        private DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private LinerPanelSeparator linerPanelSeparator1;
        private ComboBox cboLogNo;
        private Label lblLogNo;
        private LinerPanelSeparator linerPanelSeparator2;
        private OutputShortcutFileCtrl outputShortcutFileCtrl1;
        private ItemsGetAndSelectCtrl processEndsCtrl;
        private TChartEx graphTimeValue;
        private KmSplitter kmSplitter1;
        private Panel panel1;
        private Caption caption1;
        private PanelEx panelEx1;
        private LegendView legendView;
        private Caption caption5;
        private Panel pnlHighSamplingConfig;
        private Caption caption6;
        private LinerPanel linerPanel10;
        private KmButton btnHighSamplingSelect;
        private Label lblHighSamplingName;
        private Panel pnlSelectProcess;
        private LinerPanel linerPanel3;
        private ComboBox cboDataType;

        /// <summary>
        /// 加工データの書き込み開始行
        /// </summary>
        private readonly int ExcelDataWriteStartRow = 3;

        /// <summary>
        /// Excelのヘッダー行の書き込みを開始する行
        /// </summary>
        private readonly int ExcelHeaderWriteRow = 2;

        private double SelectedMSecForTimeValue { get; set; } = -1;

        /// <summary>
        /// Keyed by DateTime. It is cleared on every refresh before DrawData, so visibility choices
        /// from an earlier draw are not carried into the new graph.
        /// </summary>
        private Dictionary<DateTime, bool> SeriesVisibleSet { get; set; } = new Dictionary<DateTime, bool>();

        /// <summary>
        /// Filled only by SetConfigFromShare, as a new list holding the shared config's process-end
        /// entries.
        /// </summary>
        private List<OverlayProcessEndConfig> ShareProcessEnds { get; set; } = new List<OverlayProcessEndConfig>();

        /// <summary>
        /// グラフデータ取得時の設定情報
        /// </summary>
        private CutResultOverlayConfig GetGraphDataConfig { get; set; } = new CutResultOverlayConfig();

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CutResultOverlayForm()
        {
            // Must run first: ChangeFont, Gui.Init and the text assignments below all act on the
            // controls it creates.
            this.InitializeComponent();
            this.ChangeFont();
            Gui.Init(this);

            // The collections start empty rather than null, because NewResult and
            // btnRefreshGraph_Click read their Count without a null check.
            this.OverlayConfig = new CutResultOverlayConfig();
            this.ProcessEnds = new List<ProcessEnd>();
            this.GraphResults = new List<CutResult>();
            this.Operations = new Operations();
            this.GraphDateTimes = new List<DateTime>();
            this.GraphDtUpdateFlag = false;
            this.FirstSeries = null;

            // The graph builds its cursor tooltip text through CreatePosStr.
            this.graph.CreatePosStr = this.CreatePosStr;

            this.Series = null;

            #region テキストの設定
            this.btnExcelOut.Text = this.ResStr(1);
            this.lblTools.Text = this.ResStr(2);
            this.label1.Text = this.ResStr(3);
            this.btnRefreshGraph.Text = this.ResStr(4);
            this.btnProcessList.Text = this.ResStr(7);
            this.caption3.Text = this.ResStr(8);
            this.caption4.Text = this.ResStr(10);
            this.btnSelectMcs.Text = this.ResStr(11);
            this.caption2.Text = this.ResStr(12);
            this.ConfigTitle = this.ResStr(13);
            this.Text = this.ResStr(15);
            // btnRefreshGraph.Text was already set from ResStr(4) above; this later assignment is
            // the one that remains.
            this.btnRefreshGraph.Text = this.ResStr(50);
            this.lblLogNo.Text = this.ResStr(53);
            this.processEndsCtrl.Text = this.ResStr(55);
            this.caption1.Text = this.ResStr(56);
            this.btnHighSamplingSelect.Text = this.ResStr(63);
            this.caption6.Text = this.ResStr(64);
            this.caption5.Text = this.ResStr(68);
            #endregion
            // The graph area stays hidden until a refresh succeeds. btnRefreshGraph_Click shows it
            // on success and hides it again when drawing throws.
            this.splitMain.Visible = false;
        }

        /// <summary>
        /// メニュー項目Idを取得
        /// </summary>
        public override string MenuId => ViewerPlugin.MenuId;

        /// <summary>
        /// Set from the enableLoadDraw argument of Show, or from the Calculated flag of a shared
        /// config.
        /// </summary>
        public bool EnableLoadDraw { get; set; }

        /// <summary>
        /// Getter-only, so Show and SetConfigFromShare fill the existing instance through CopyFrom
        /// instead of replacing it.
        /// </summary>
        public CutResultOverlayConfig OverlayConfig { get; }

        public ColorLine TimeValueCursor { get; set; }

        private Series FirstSeries { get; set; }

        private List<DateTime> GraphDateTimes { get; set; }

        private bool GraphDtUpdateFlag { get; set; }

        private List<CutResult> GraphResults { get; set; }

        private Operations Operations { get; set; }

        private bool ProcessEndChanged { get; set; }

        private List<ProcessEnd> ProcessEnds { get; set; }

        private Series Series { get; set; }

        private bool GraphDrawn { get; set; }

        private Range<double> GraphXRange { get; set; }

        public CutResultOverlayDataType ProcessSearchDataType { get; set; }

        public List<CutResultTrendInfo> TrendInfos
        {
            get
            {
                // With no loaded results, a new empty list is returned on every call.
                if (this.NewResult is null)
                {
                    return new List<CutResultTrendInfo>();
                }

                // NewResult rescans GraphResults on each access, so every read of TrendInfos
                // recomputes the latest result.
                var newPathResult = this.NewResult.PathResults[this.NewResult.TargetPathNo];

                // High-sampling data takes its trend list from the path's HighSamplingResult;
                // other data types ask the path to build the list from NewResult.
                if (this.GetGraphDataConfig.DataType.IsHighSampling())
                {
                    return newPathResult.HighSamplingResult.CutResultTrendInfos.ToList();
                }

                return newPathResult.TrendInfos(this.NewResult);
            }
        }

        /// <summary>
        /// 表示している傾向データ情報
        /// </summary>
        private CutResultTrendInfo TrendInfo
        {
            get
            {
                // An empty trend list yields a default CutResultTrendInfo instead of indexing into
                // nothing.
                if (this.TrendInfos.Count <= 0)
                {
                    return new CutResultTrendInfo();
                }

                // The selected combo item is used as an int position in TrendInfos, so the combo
                // values must be positions within that list.
                var index = this.cboValue.SelectedItem<int>();
                return this.TrendInfos[index];
            }
        }

        /// <summary>
        /// 最後に実施した加工の実施結果
        /// </summary>
        private PathResult NewPathResult => this.NewResult?.PathResults[this.NewResult.TargetPathNo];

        /// <summary>
        /// 最後に実施した加工の実施結果
        /// </summary>
        private CutResult NewResult
        {
            get
            {
                if (this.GraphResults.Count <= 0)
                {
                    return null;
                }

                // A fresh CutResult is the starting candidate. If every loaded result's EndDate
                // were earlier than its EndDate, this empty instance would be returned.
                var newResult = new CutResult();
                foreach (var resul in this.GraphResults)
                {
                    // Because the test is <=, ties go to the later item. For EndDates 10:00, 10:05
                    // and 10:05, the third result is chosen.
                    if (newResult.EndDate <= resul.EndDate)
                    {
                        newResult = resul;
                    }
                }

                return newResult;
            }
        }

        /// <summary>
        /// 傾向データの取得間隔を取得
        /// </summary>
        /// <param name="res">取得対象の加工結果</param>
        /// <returns>傾向データの取得間隔</returns>
        private double GetTrendInterval(CutResult res)
        {
            // A null result gives interval 0, which collapses every highlight band in
            // DrawHighLight onto 0.
            if (res is null)
            {
                return 0;
            }

            // The interval is used as milliseconds per sample. DrawHighLight and CreatePosStr
            // multiply or divide sample indexes by it.
            if (this.GetGraphDataConfig.DataType.IsHighSampling())
            {
                return res.TargetPathResult.HighSamplingResult.Info.TrendInterval;
            }
            else
            {
                return res.TrendInterval;
            }
        }

        /// <summary>
        /// 加工終了リストで選択中のインデックスを取得
        /// </summary>
        private List<int> SelectedIndexes => this.processEndsCtrl.SelectedIndexes;

        /// <summary>
        /// ツールサポートが対象のマシン情報であるかを取得
        /// </summary>
        private bool ToolSupport => this.OverlayConfig.TargetMc.MajorType.ToolSupport();

        /// <summary>
        /// この画面でのオペレーション実施時に記録するオペレーション名
        /// </summary>
        public string OperationFormName => "||加工データ重ね合わせ||";

        /// <summary>
        /// ハイライトを描画
        /// </summary>
        /// <param name="highLights">ハイライト範囲</param>
        public void DrawHighLight(List<KeyValuePair<int, int>> highLights)
        {
            // Only ColorBand tools are removed, leaving other graph tools in place. The loop runs
            // backwards so RemoveAt does not shift items that are still to be checked.
            for (var i = this.graph.Tools.Count - 1; i >= 0; i--)
            {
                if (this.graph.Tools[i] is ColorBand)
                {
                    this.graph.Tools.RemoveAt(i);
                }
            }

            foreach (var highLight in highLights)
            {
                // The pair (int.MinValue, int.MaxValue) is skipped and produces no band.
                if (highLight.Key == int.MinValue && highLight.Value == int.MaxValue)
                {
                    continue;
                }

                var colorBand1 = new ColorBand();
                colorBand1.Pen.Color = Color.FromKnownColor(KnownColor.Highlight);
                colorBand1.Brush.Color = Color.FromArgb(32, Color.FromKnownColor(KnownColor.Highlight));
                this.graph.Tools.Add(colorBand1);
                colorBand1.StartLine.AllowDrag = false;
                colorBand1.EndLine.AllowDrag = false;
                colorBand1.Axis = this.graph.XAxis;
                colorBand1.StartLine.Draw3D = false;
                colorBand1.EndLine.Draw3D = false;
                colorBand1.DrawBehind = true;
                colorBand1.Active = true;

                // Every band uses NewResult's interval, so the highlight keys and values are
                // sample indexes of the latest result. Example: key 100 at 10 ms gives 1000 ms,
                // which is one second on the X axis.
                var interval = this.GetTrendInterval(this.NewResult);
                var start = TimeSpan.FromMilliseconds(highLight.Key * interval).ToDblForTChart();
                var end = TimeSpan.FromMilliseconds(highLight.Value * interval).ToDblForTChart();
                colorBand1.Start = start;
                colorBand1.End = end;
            }
        }

        /// <summary>
        /// 加工データ重ね合わせフォームを表示
        /// </summary>
        /// <param name="config">コンフィグ</param>
        /// <param name="enableLoadDraw">コンフィグが更新されている場合、加工終了を自動選択してグラフを描画する</param>
        public static void Show(CutResultOverlayConfig config, bool enableLoadDraw = true)
        {
            // Builds a separate form instance for the given config and hands it to the viewer as a
            // child window.
            var frm = new CutResultOverlayForm();
            frm.OverlayConfig.CopyFrom(config);
            frm.EnableLoadDraw = enableLoadDraw;
            Program.Viewer.AddChildForm(frm);
        }

        internal void SetConfigFromShare(CutResultOverlayShareConfig config)
        {
            this.OverlayConfig.CopyFrom(config.Config);
            // A new list is created from the shared entries, so later changes to
            // config.ProcessEnds do not alter this form's list.
            this.ShareProcessEnds = new List<OverlayProcessEndConfig>(config.ProcessEnds);
            this.EnableLoadDraw = config.Calculated;
        }

        /// <summary>
        /// Excel出力ボタンクリック
        /// </summary>
        /// <param name="sender">イベント対象</param>
        /// <param name="e">イベント情報</param>
        private void btnExcelOut_Click(object sender, EventArgs e)
        {
            // NewPathResult is null when no graph results are loaded; the error is shown before
            // any file dialog opens.
            if (this.NewPathResult is null)
            {
                Program.ShowErrMsgBox(this.ResStr(49), MsgBoxButtons.OK);
                return;
            }

            var defaultPath = Path.Combine(Program.Viewer.DocPath, "MultiCutResult_" + DateTime.Now.ToYYMMDD_HHMM(true) + ".xlsx");
            var excelPath = KmSaveFileDialog.ShowAndOpen(this, "*", defaultPath);

            if (excelPath.IsNullOrEmpty())
            {
                return;
            }

            // The export runs under a progress display. A false result from WriteDataToExcel shows
            // the generic error box, and only a true result shows the completion toast.
            if (
                !Skin.Progress(
                    this.ResStr(25),
                    () =>
                    {
                        return this.WriteDataToExcel(excelPath);
                    }))
            {
                Program.ShowErrMsgBox(MsgBoxButtons.OK);
                return;
            }

            Toast.Show(this.ResStr(26));
        }

        /// <summary>
        /// 加工終了リストボタンクリック
        /// </summary>
        /// <param name="sender">イベント発生対象</param>
        /// <param name="e">イベント情報</param>
        private void btnProcessList_Click(object sender, EventArgs e)
        {
            // config refers to OverlayConfig itself, so the selected process is written straight
            // into the form's configuration.
            var config = this.OverlayConfig;
            var res = this.SearchProcessInfos();

            var frm = new KmSelectForm<PipeProcessInfo>();
            frm.SetItems(res, x => x.ProcessKey);
            // A cancelled dialog leaves TargetProcess unchanged.
            if (!frm.ShowDialogAndDispose().Equals(DialogResult.OK))
            {
                return;
            }

            var processInfo = frm.SelectedValue;
            config.TargetProcess = new PipeProcessInfo(processInfo);
            this.editor.Update(false);
        }

        private List<PipeProcessInfo> SearchProcessInfos()
        {
            // The search uses the current machine and date range from OverlayConfig, so these must
            // be chosen before the process list is opened.
            var cond = this.CreateSearchCondition();
            var dwhInfos = new List<PipeProcessInfo>();
            Skin.Progress(
                this.ResStr(32),
                () =>
                {
                    dwhInfos = Program.Viewer.Service.SearchDwhProcessList(cond);
                });
            // Ordinal comparison sorts ProcessKey by character code, so the dialog order does not
            // depend on the current culture. If the search lambda never assigns the list, an empty
            // list is sorted and returned.
            dwhInfos.Sort((x, y) => string.Compare(x.ProcessKey, y.ProcessKey, StringComparison.Ordinal));

            return dwhInfos;
        }

        /// <summary>
        /// オペレーションを読み取る
        /// </summary>
        /// <param name="beginDate">開始日</param>
        /// <param name="endDate">終了日</param>
        /// <returns>加工データ</returns>
        public Operations ReadOperations(DateTime beginDate, DateTime endDate)
        {
            // Reads the operations of OverlayConfig.TargetMc between the two dates. The Operations
            // property read by CreatePosStr holds an object of the same type.
            var res = new Operations();
            res.Read(this.OverlayConfig.TargetMc, beginDate, endDate);
            return res;
        }

        /// <summary>
        /// グラフを再描画ボタンクリック
        /// </summary>
        /// <param name="sender">イベント対象</param>
        /// <param name="e">イベント情報</param>
        private void btnRefreshGraph_Click(object sender, EventArgs e)
        {
            // A refresh needs a loaded process-end list and at least one selected entry.
            if (this.ProcessEnds.Count <= 0 || this.SelectedIndexes.Count <= 0)
            {
                MsgBox.Show(this.ResStr(33));
                return;
            }

            // Refuses to draw when the configured data type differs from ProcessSearchDataType,
            // stopping a mix of one data type with a process list fetched for another.
            if (this.OverlayConfig.DataType != this.ProcessSearchDataType)
            {
                MsgBox.Show(this.ResStr(59));
                return;
            }

            Skin.Log(
                Current.Method,
                string.Empty,
                () =>
                {
                    try
                    {
                        // Order matters here. Results are fetched first, visibility is reset, then
                        // the data is drawn, and only then are the result counts checked.
                        this.GetGraphData(this.SelectedIndexes);

                        this.SeriesVisibleSet.Clear();

                        this.DrawData();

                        this.CheckGraphData();

                        this.splitMain.Visible = true;
                    }
                    catch
                    {
                        this.splitMain.Visible = false;
                        throw;
                    }
                    finally
                    {
                        this.Refresh();
                    }
                });

            this.editor.Update();
        }

        /// <summary>
        /// 機械選択ボタンクリック
        /// </summary>
        /// <param name="sender">イベント対象</param>
        /// <param name="e">イベント情報</param>
        private void btnSelectMcs_Click(object sender, EventArgs e)
        {
            // The machine list is fetched before the progress display; filtering then happens
            // inside it.
            List<MachineInfo> infos = Program.Viewer.DbManager.GetMcList(false, true, false, false);

            Skin.Progress(
                this.ResStr(60),
                () =>
                {
                    // High-sampling filtering follows OverlayConfig.DataType, the type currently
                    // being configured, not the type of the last drawn data.
                    if (this.OverlayConfig.DataType == CutResultOverlayDataType.HighSampling)
                    {
                        infos = HighSamplingFuncs.FilterMcInfos(infos);
                    }

                    // Only machines whose MajorType supports cut result overlay stay selectable.
                    infos = infos.Where(x => x.MajorType.CutResultOverlaySupport()).ToList();
                });

            //機械選択フォームを表示
            var info = infos.SelectItem(this, this.OverlayConfig.TargetMc, true);
            // A null selection means the dialog was cancelled, and the current machine is kept.
            if (info is null)
            {
                return;
            }

            this.OverlayConfig.TargetMc = info;
            this.editor.Update(false);
        }

        /// <summary>
        /// 取得値セレクトボックス選択変更
        /// </summary>
        /// <param name="sender">イベント発生対象</param>
        /// <param name="e">イベント情報</param>
        private void cboValue_SelectionChangeCommitted(object sender, EventArgs e)
        {
            // Changing the displayed value redraws the graph under a progress display, without
            // fetching the data again.
            Skin.Progress(this.ResStr(35), this.DrawGraph);
        }

        /// <summary>
        /// 傾向データを取得エラーチェック
        /// </summary>
        private void CheckGraphData()
        {
            // Warns when the number of loaded results differs from the number of selected process
            // ends. The graph that was drawn is kept either way.
            if (this.GraphResults.Count != this.SelectedIndexes.Count)
            {
                MsgBox.Show(this.ResStr(36));
            }
        }

        /// <summary>
        /// 出力用のデータを作成
        /// </summary>
        /// <returns>出力用データ</returns>
        private List<OutPutData> CreateExcelOutData()
        {
            // Builds one output entry per loaded result, in GraphResults order. The set of trend
            // columns is the same for each entry, because TrendInfos always comes from NewResult.
            var res = new List<OutPutData>();
            foreach (var cutResult in this.GraphResults)
            {
                var outData = new OutPutData();

                outData.CutBeginDate = cutResult.BeginDate;
                outData.CutEndDate = cutResult.EndDate;

                var path = cutResult.PathResults[cutResult.TargetPathNo];
                // Each result's timestamps are built with that result's own interval, using
                // high-sampling dates when the fetched data type is high sampling.
                var dates = this.GetGraphDataConfig.DataType.IsHighSampling() ?
                    cutResult.TargetPathResult.HighSamplingResult.GetDates(this.GetTrendInterval(cutResult)) : cutResult.GetDates(this.GetTrendInterval(cutResult));

                var validIndexes = this.GetValidIndexes(cutResult, dates, KMLib.ToolRelated.Tool.InvalidNo, PrgSpan.InvalidLogNo, path);

                // Tool numbers are read from the path at NewResult's TargetPathNo, while the trend
                // values come from this result's own TargetPathNo path.
                var toolNoList = cutResult.PathResults[this.NewResult.TargetPathNo].GetToolNos(dates);

                // Indexes beyond the end of the tool list are dropped. With 5 tool numbers only
                // indexes 0 to 4 are kept; with none, Count - 1 is -1 and nothing is kept.
                outData.ToolNos = validIndexes.Where(x => x <= (toolNoList.Count - 1)).Select(x => toolNoList[x]).ToList();

                //加工回転数
                var mySpindleInfo = this.TrendInfos.FirstOrDefault(x => x.TrendType.HasValue && x.TrendType.Value.Equals(CutResultTrendType.MSPINDLE));
                if (!(mySpindleInfo is null))
                {
                    var mySpindleRawTrend = this.GetTrendValues(path, mySpindleInfo);
                    outData.TrendValues.Add(mySpindleInfo, validIndexes.Where(x => x <= (mySpindleRawTrend.Count - 1)).Select(x => mySpindleRawTrend.ValueOrDefault(x)).ToList());
                }

                foreach (var trendInfo in this.TrendInfos)
                {
                    if (!outData.TrendValues.ContainsKey(trendInfo))
                    {
                        var trendRawTrend = this.GetTrendValues(path, trendInfo);
                        // The same index cut-off as for tool numbers applies to each trend's
                        // values.
                        outData.TrendValues.Add(trendInfo, validIndexes.Where(x => x <= (trendRawTrend.Count - 1)).Select(x => trendRawTrend.ValueOrDefault(x)).ToList());
                    }
                }

                res.Add(outData);
            }

            return res;
        }

        /// <summary>
        /// カーソル位置の文字列作成
        /// </summary>
        /// <param name="pt">オブジェクト位置</param>
        /// <returns>文字列</returns>
        private string CreatePosStr(Point pt)
        {
            List<string> names;
            List<string> values;
            this.graph.CreatePosInfo(pt, out names, out values);

            // Without a drawn series or loaded results, only the graph's own position info is
            // returned.
            if (this.Series is null || this.NewResult is null)
            {
                return this.graph.JoinPosInfo(names, values);
            }

            // Converts the cursor X into a sample index of NewResult. Example: 1.5 s at 10 ms per
            // sample rounds to index 150. This uses FirstSeries, so it must be set whenever Series
            // is.
            var index = Math.Round(this.FirstSeries.XScreenToValue(pt.X).ToTimeSpanForTChart().TotalMilliseconds.Div(this.GetTrendInterval(this.NewResult), 0d), 0).ToInt();

            var path = this.NewResult.PathResults[this.NewResult.TargetPathNo];

            // Indexes outside GraphDateTimes fall back to the plain position info.
            if (!this.GraphDateTimes.ContainsIndex(index))
            {
                return this.graph.JoinPosInfo(names, values);
            }

            var date = this.GraphDateTimes[index];
            var prgSpan = path.PrgSpans.FindByBinarySearch(date);
            var toolSpanIndex = -1;
            // Every tool span is scanned and the last one with a cut span containing the date
            // wins. If none matches, the index stays -1 and the tool fields stay empty.
            for (var i = 0; i < path.ToolSpans.Count; i++)
            {
                foreach (var dummy in path.ToolSpans[i].CutSpans.Where(cSpan => cSpan.BeginDate <= date && cSpan.EndDate >= date))
                {
                    toolSpanIndex = i;
                }
            }

            var toolSpan = path.ToolSpans.ContainsIndex(toolSpanIndex) ? path.ToolSpans[toolSpanIndex] : null;
            // The operation is looked up at the cursor date for NewResult's target path; none
            // gives an empty field.
            var ope = this.Operations.GetOperation(date, this.NewResult.TargetPathNo);

            names.Add(this.ResStr(16));
            values.Add(ope == null ? string.Empty : ope.Type.Name());
            names.Add("X");
            values.Add(path.GetTrendStr(CutResultTrendType.PX, date));
            names.Add("Y");
            values.Add(path.GetTrendStr(CutResultTrendType.PY, date));
            names.Add("Z");
            values.Add(path.GetTrendStr(CutResultTrendType.PZ, date));
            names.Add(this.ResStr(17));
            values.Add(toolSpan == null ? string.Empty : toolSpan.ToolNoStr);
            names.Add(this.ResStr(18));
            // The tool name comes from NewResult's tool list for the same path, found by the
            // matched span's tool number.
            values.Add(toolSpan == null ? string.Empty : this.NewResult.Tools.Paths[this.NewResult.TargetPathNo].Find(toolSpan.ToolNo).Name);
            names.Add(this.ResStr(19));
            values.Add(prgSpan == null ? string.Empty : prgSpan.PrgName);
            names.Add(this.ResStr(20));
            values.Add(prgSpan == null ? string.Empty : prgSpan.BlockNo.ToString());
            names.Add(this.ResStr(21));
            values.Add(path.GetTrendStr(CutResultTrendType.FDMD, date));
            names.Add(this.ResStr(22));
            values.Add(path.GetTrendStr(CutResultTrendType.SPWG, date));
            names.Add(this.ResStr(23));
            values.Add(path.GetTrendStr(CutResultTrendType.SPWK, date));
            names.Add(this.ResStr(24));
            values.Add(path.GetTrendStr(CutResultTrendType.AVFT, date));

            return this.graph.JoinPosInfo(names, values);
        }

        /// <summary>
        /// 検索条件を作製
        /// </summary>
        /// <returns>加工終了の検索条件</returns>
        private ProcessEndSearchCondition CreateSearchCondition()
        {
            // The machine filter is switched on with only the configured machine's ID, and the
            // date range is taken directly from OverlayConfig.
            var res = new ProcessEndSearchCondition();

            var config = this.OverlayConfig;
            res.McIdFilterEnabled = true;
            res.SelectedMcIdList = new List<string> { config.TargetMc.McId };

            res.FromDate = config.BeginDate;
            res.ToDate = config.EndDate;

            return res;
        }
    }
}
