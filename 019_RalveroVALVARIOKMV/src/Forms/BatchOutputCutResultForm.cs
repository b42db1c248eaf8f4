/*
 * Dialog that collects batch export settings: output folder, interval in seconds, date range and
 * time-of-day window. The settings live in the public properties, which callers read after
 * DialogResult.OK. The Editor component raises ConfigToCtl, CtlToConfig and Validate, which this
 * form handles to copy properties to controls, read them back and keep them in range.
 * Editor.Update is called on Load, after a folder is picked and whenever an input control is
 * validated. The two public constructors pick the allowed interval range, the date range and
 * whether dates can be edited.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>
	/// 加工データ一括出力画面
	/// </summary>
    public partial class BatchOutputCutResultForm : KmDialogBase, IUserOperationInfo
    {
		#region プロパティ
		public string SavePath { get; private set; }
		public double Interval { get; private set; }
		public DateTime BeginDate { get; private set; }
		public DateTime EndDate { get; private set; }
		public TimeSpan BeginTime { get; private set; }
		public TimeSpan EndTime { get; private set; }
		#endregion

		#region 一時保存用プロパティ
		Range<double> IntervalRange { get; }
		Range<DateTime> DateRange { get; }
		bool DateTimeEditable { get; }
		#endregion

		#region 初期化
		/// <summary>
		/// Minimum interval is the machine's data save span divided by 1000, e.g. 500 gives 0.5 s;
		/// the maximum is 100. Dates are fixed to today.
		/// </summary>
		public BatchOutputCutResultForm(MachineMajorType majorType)
			: this(
				Range.New(MachineMajorTypeMixIn.DataSaveSpan(majorType) / 1000d, 100),		//対象機械のデータ保存周期を最小間隔とする
				Range.New(DateTime.Now.Date, DateTime.Now.Date),							//指定日
				false)																		//出力期間は編集不可
		{
		}
		/// <summary>
		/// Interval bounds and date range come from the given cut result, and the date and time
		/// panels stay editable.
		/// </summary>
		public BatchOutputCutResultForm(CutResult result)
			: this(Range.New(result.TrendInterval / 1000d, 100),						//指定解析結果の出力間隔
				Range.New(result.LoadResult.Config.BeginDate, result.LoadResult.Config.EndDate),		//指定解析結果の表示期間
				true)																						//出力期間は編集可能
		{
		}
        private BatchOutputCutResultForm(Range<double> intervalRange, Range<DateTime> dateRange, bool dateTimeEditable)
        {
            InitializeComponent();
            // In design mode only the layout is built; fonts, resource strings and default values
            // are skipped.
            if (Program.IsDesignMode)
                return;

            this.ChangeFont();
            Ralvero.VALVARIO.KMLib.Controls.Gui.Init(this);
            this.RefreshTabIndex();

            //リソース文字列の適用
            btnOk.Text = ResStr(1);
			btnCancel.Text = ResStr(2);
			label9.Text = ResStr(3);
            label6.Text = ResStr(4);
            label7.Text = ResStr(5);
            label4.Text = ResStr(6);
            label2.Text = ResStr(7);
            label15.Text = ResStr(8);
			this.Text = ResStr(9);

			//初期値を決める
			IntervalRange = intervalRange;
			DateRange = dateRange;
			DateTimeEditable = dateTimeEditable;
			// Defaults start at the smallest allowed interval, the full date range and a 00:00 to
			// 23:59 window.
			SavePath = DefaultPath;
			Interval = IntervalRange.Min;
			BeginDate = DateRange.Min;
			EndDate = DateRange.Max;
			BeginTime = "00:00".ToTimeSpan();
			EndTime = "23:59".ToTimeSpan();
		}
		private string DefaultPath { get { return Program.DocPath; } }
        #endregion

        #region イベントハンドラ
        private static string ResStr(int no) { return Program.ResStr.Get("BatchOutputCutResultForm", no); }

        //画面の表示
		private void BatchOutputCutResultForm_Load(object sender, EventArgs e)
		{
			editor.Update(false);
		}

		//保存先のフォルダを選択
		private void btnOutputPath_Click(object sender, EventArgs e)
		{
			var fd = Utils.SelectFolder2(this, SavePath);
			// An empty selection leaves SavePath unchanged and skips the refresh.
			if (String.IsNullOrWhiteSpace(fd))
				return;

			SavePath = fd;
			editor.Update(false);
		}

		//ボタンのイベントハンドラ
		private void btnOk_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.OK;
			Close();
		}
		private void btnCancel_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}
		#endregion

		#region Editor(CtlToConfig/ConfigToCtl/Validate)
		private void Editor_ConfigToCtl(object sender, EventArgs e)
		{
			txtOutputFolder.Text = SavePath;
			numOutputSpan.SetValue(Interval, IntervalRange);
			// When dates aren't editable the panels are hidden, but their pickers are still filled
			// and read back, so the defaults flow through.
			pnlDate.Visible = DateTimeEditable;
			dtpBeginDate.MinDate = DateRange.Min;
			dtpBeginDate.MaxDate = DateRange.Max;
			dtpBeginDate.Value = BeginDate;
			// The end date's minimum follows the begin date, so the picker can't offer an end
			// before the begin.
			dtpEndDate.MinDate = BeginDate;
			dtpEndDate.MaxDate = DateRange.Max;
			dtpEndDate.Value = EndDate;
			pnlTime.Visible = DateTimeEditable;
			dtpBeginTime.Value = BeginTime.ToDateTime();
			dtpEndTime.Value = EndTime.ToDateTime();
		}
		private void Editor_CtlToConfig(object sender, EventArgs e)
		{
			SavePath = txtOutputFolder.Text;
			Interval = numOutputSpan.Value.ToDbl();
			BeginDate = dtpBeginDate.Value;
			EndDate = dtpEndDate.Value;
			BeginTime = dtpBeginTime.Value.ToTimeSpan();
			EndTime = dtpEndTime.Value.ToTimeSpan();
		}
		private void Editor_Validate(object sender, EventArgs e)
		{
			Interval = IntervalRange.ValidateValue(Interval);

			// The begin date is checked against DateRange first, then the end date against a range
			// from that begin date to the range's end.
			var min = BeginDate = DateRange.ValidateValue(BeginDate);
			var max = DateRange;
			EndDate = Range.New(min, max.Max).ValidateValue(EndDate);
		}
		/// <summary>
		/// Shared by every input control's Validated event.
		/// </summary>
		private void ctl_Change(object sender, EventArgs e)
		{
			editor.Update();
		}
		#endregion

		public string OperationFormName { get { return "||加工データ出力画面||"; } }
    }
}
