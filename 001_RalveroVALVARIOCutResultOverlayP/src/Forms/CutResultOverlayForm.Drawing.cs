/*
 * Overlays one chosen trend from several machining runs of one machine on a shared elapsed-time
 * axis, and links that graph to a program view and to a chart of values at a chosen time.
 * GetGraphData fetches the runs picked from ProcessEnds and drops those whose base path differs
 * from the first kept run. The rest are expanded into GraphResults, sorted by start time. DrawData
 * then draws one line per run and loads the newest run (NewResult) into the program view. The
 * newest run's kept sample times (GraphDateTimes) turn graph indexes, mouse clicks and
 * program-view highlights into one another, while the editor handlers move values between
 * OverlayConfig and the controls.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMV.Controls;
using GalleVio;
using GalleVio.AzureDb;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Forms;
using Steema.TeeChart;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;
using static Ralvero.Common.Data.AsyncWork;
using static Ralvero.Common.Data.Skin;
using Point = System.Drawing.Point;
using GalleVio.AzureDb.SearchConditions;
using static Ralvero.Common.UI.SeriesMixIn;

using Ralvero.VALVARIO.KMLib.Controls;
using Steema.TeeChart.Functions;
using System.ComponentModel.Design;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.CutResultOverlayPlugin.Helpers;
using Ralvero.VALVARIO.CutResultOverlayPlugin.Models;

namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Forms
{
	public sealed partial class CutResultOverlayForm : MdiChildFormBase, IUserOperationInfo
	{
        /// <summary>
        /// Builds the server search for the runs: it is limited to the target machine's id and the
        /// configured dates, and holds a new PipeProcessInfo built from procInfo.
        /// </summary>
        private ProcessStartSearchCondition CreateProcessStartSearchCondition(PipeProcessInfo procInfo)
        {
            var config = OverlayConfig;

            return new ProcessStartSearchCondition
            {
                McIdFilterEnabled = true,
                SelectedMcIdList = new List<string> { config.TargetMc.McId },
                FromDate = config.BeginDate,
                ToDate = config.EndDate,
                ProcessInfoEnabled = true,
                ProcessInfo = new PipeProcessInfo(procInfo)
            };
        }

		private void ctrl_Change(object sender, EventArgs e)
		{
			editor.Update();
		}

		/// <summary>
		/// Turns each time range highlighted in the program view into a pair of GraphDateTimes
		/// indexes: the first sample at or after the range's start and the first at or after its
		/// end. A bound with no such sample keeps its Int32.MinValue or Int32.MaxValue start value.
		/// </summary>
		private void ctrlPrgView_SelectionChange(object sender, EventArgs e)
		{
			var timeRanges = ctrlPrgView.HighLights;
			if (GraphDateTimes == null || 0 >= GraphDateTimes.Count)
			{
				return;
			}
			List<KeyValuePair<int, int>> selectIndexes = new List<KeyValuePair<int, int>>();
			foreach (var range in timeRanges)
			{
				int begin = Int32.MinValue;
				int end = Int32.MaxValue;
				for (int i = 0; i < GraphDateTimes.Count; i++)
				{
					var dt = GraphDateTimes[i];
					if (dt >= range.BeginDate && Int32.MinValue == begin)
					{
						begin = i;
					}
					if (dt >= range.EndDate && Int32.MaxValue == end)
					{
						end = i;
					}
					// Stops scanning once both bounds are found; the times are sorted ascending by
					// GetValidValues, so later samples cannot move either bound.
					if (Int32.MinValue != begin && Int32.MaxValue != end)
					{
						break;
					}
				}
				// A range that falls between two samples gives equal bounds; moving begin back one
				// keeps a segment to draw. Example: times 10:00, 10:01, 10:02 and a range
				// 10:00:30–10:00:40 give begin = end = 1, which becomes (0, 1).
				if (begin == end)
				{
					begin--;
				}
				selectIndexes.Add(new KeyValuePair<int, int>(begin, end));
			}
			DrawHighLight(selectIndexes);
		}

		private void CutResultOverlayForm_Load(object sender, EventArgs e)
		{
			GraphInit();
			if (EnableLoadDraw)
			{
				// Setting the flag makes editor_ConfigToCtl, run by editor.Update, fill the
				// process list on first display.
				ProcessEndChanged = true;
			}
			editor.Update(false);
			// Subscribed after the editor update, so loading the controls does not raise a
			// selection change.
			ctrlPrgView.SelectionChange += ctrlPrgView_SelectionChange;
			if (EnableLoadDraw)
			{
				StartNow(LoadDraw);
			}
		}

		private void DisplayProcessResult(ProcessEnd condition)
		{
			// Opens the cut-result form for the run's start on the target machine, with no tool
			// chosen (Tool.InvalidNo).
			ViewerPluginBase.Program.Viewer.ShowCutResultForm(OverlayConfig.TargetMc, condition.StartDate, Tool.InvalidNo);
		}

		/// <summary>
		/// Order matters: the value items come first because GetValidValues reads cboValue, and
		/// DrawGraph sets GraphDateTimes before the program view is loaded.
		/// </summary>
		private void DrawData()
		{
			RefreshValueItems();
			DrawGraph();
			DrawPrgView();
		}

		private void DrawGraph()
		{
			if (0 >= GraphResults.Count)
			{
				return;
			}
			graph.Series.Clear(true);
			legendView.ClearItem();
			FirstSeries = null;
			// Only the newest run's series writes GraphDateTimes (see GetValidValues), so time lookups follow
			// that run's filtered samples.
			GraphDtUpdateFlag = true;
			List<DateTime> maxXs = new List<DateTime>();
			List<DateTime> minXs = new List<DateTime>();
			var visibleList = new List<Series>();
			float minY = 0;
			Log(ResStr(37), () =>
			{
				Progress(ResStr(38), () =>
				{
					for (int index = 0; index < GraphResults.Count; ++index)
					{
						var res = GraphResults[index];
						var path = res.PathResults[res.TargetPathNo];
						var trends = GetValidValues(path, res);
						// The X value of sample n is n times the trend interval, counted from the
						// run's own start, so all runs share one elapsed-time axis. The kept
						// samples are packed together, so any gap left by dropped samples
						// disappears.
						var dateTimes = trends.Indexes().ToList()
							.Select(x => x * GetTrendInterval(res)).ToList()
							.Select(x => TimeSpan.FromMilliseconds(x).ToDateTimeForTChart()).ToList();
						Color color = TChartEx.GetStandardColor(index);
						var newSeries = graph.AddLineAndPointsSeries(dateTimes, trends, color);
						Series = newSeries;
						newSeries.SetNullIfNaN();
						newSeries.Title = res.BeginDate.ToYYMMDD_HHMMSS();
						newSeries.ShowInLegend = true;
						newSeries.LinePen.Width = 2;
						newSeries.Tag = res.BeginDate;
						// Visibility is remembered by run start time, so a run the user hid stays
						// hidden when the graph is redrawn; a new run starts visible.
						if (SeriesVisibleSet.ContainsKey(res.BeginDate))
						{
							newSeries.Visible = SeriesVisibleSet[res.BeginDate];
						}
						else
						{
							SeriesVisibleSet[res.BeginDate] = true;
						}
						newSeries.Pointer.Visible = false;
						newSeries.DblClick += Series_DblClick;
						if (null == FirstSeries)
						{
							FirstSeries = newSeries;
						}
						minXs.Add(dateTimes.MinOrDefault());
						maxXs.Add(dateTimes.MaxOrDefault());
						
						// minY starts at 0 and only goes down, so the Y axis always reaches zero.
						minY = Math.Min(minY, Math.Min(trends.MinOrDefault(), 0));

						if (newSeries.Visible)
						{
							visibleList.Add(newSeries);
						}
					}

					graph.YAxis.Title.Text = TrendInfo.NameWithUnit;

				});
			});

			// The X range runs from the largest of the per-run first times to the latest last time
			// of any run.
			GraphXRange = new Range<double>(minXs.MaxOrDefault().ToDblForTChart(), maxXs.MaxOrDefault().ToDblForTChart());
			graph.YAxis.SetLimitMin(minY);
			graph.Y2Axis.SetLimitMin(minY);
			legendView.SetItems(GetLegendSeriesList(), new List<Series>(), visibleList);
			
			// Drawn after the new series exist, because DrawTimeValueGraph reads FirstSeries,
			// GraphXRange and every line in graph.
			DrawTimeValueGraph();

			GraphDrawn = true;
		}

		private void DrawPrgView()
		{
			if(NewResult == null)
				return;

			this.ctrlPrgView.Result.LoadResult = new LoadResult();
			this.ctrlPrgView.Result.LoadResult.Config.CopyFrom(ViewerPluginBase.Program.Viewer.Config.LoadResultConfig);
			this.ctrlPrgView.Result.LoadResult.Config.TargetMc = OverlayConfig.TargetMc;

			// Loads the newest run's target path into the program view, with no tool chosen; its
			// LoadResult carries a copy of the viewer's load-result settings.
			ctrlPrgView.Init(new KMLib.CutResults.CutResultSeq(NewResult, NewResult.TargetPathNo, Tool.InvalidNo));
			ctrlPrgView.Draw();
		}

		private void DrawTimeValueGraph()
		{
			// A chosen time outside 0 to GraphXRange.Max, or no drawn series, clears the choice
			// (-1) and leaves a dummy series so the chart stays valid.
			bool newMSecInGraphArea = SelectedMSecForTimeValue
				.IsBetween(0d, GraphXRange.Max);
			graphTimeValue.Series.Clear();
			if (!newMSecInGraphArea
				|| null == FirstSeries)
			{
				SetCurrentMSecForTimeValue(-1);
				if (0 >= graphTimeValue.Series.Count)
				{
					graphTimeValue.AddDummySeries();
				}
				graphTimeValue.YAxis.Title.Text = "";
				return;
			}
			List<TimeValueGraphData> graphDataList = new List<TimeValueGraphData>();
			// Builds one point for each run: its value at the sample nearest the chosen time.
			foreach (Line series in graph.Series)
			{
				var dt = series.TagOrDefault<DateTime>();
				var timeList = series.XValues.ToList();
				var msec = SelectedMSecForTimeValue;
				double val;
				//0パディングされたデータに合わせて纏めて0を設定する
				//※ 0付近のデータをチェックして..とかだと前処理書くのがメンドクセ
				if (timeList.MaxOrDefault(0) < msec)
				{
					val = 0;
				}
				else
				{
					var index = timeList.GetNearestIndex(msec);
					val = series.YValues[index];
				}
				graphDataList.Add(new TimeValueGraphData(dt, val));
			}
			// Points are ordered by run start and drawn at X = 0, 1, 2…, with each run's label
			// text on the axis.
			graphDataList.Sort((x, y) => x.ProcessBeginDate.CompareTo(y.ProcessBeginDate));
			var lineS = graphTimeValue.AddAnyLineSeries(
				graphDataList.Indexes().ToList(),
				graphDataList.Select(x => x.Value).ToList(),
				Color.DeepSkyBlue
			);
			
			var timeValueList = new StringList();
			foreach (var labelStr in graphDataList.Select(x => x.GetLabelStr()))
			{
				timeValueList.Add(labelStr);
			}
			lineS.Labels = timeValueList;
			lineS.LinePen.Width = 3;
			lineS.Marks.Visible = false;
			lineS.Pointer.Visible = true;

			var graphYAxis = graphTimeValue.YAxis;
			// The Y axis always includes zero; a negative minimum is stretched by 10 %, e.g. −5
			// becomes −5.5, and only a nonzero minimum gets the −10 offset.
			graphYAxis.Minimum = Math.Min(graphDataList.Select(x => x.Value).MinOrDefault(0.0), 0);
			if (0 > graphYAxis.Minimum)
			{
				graphYAxis.Minimum *= 1.1;
			}
			graphYAxis.MinimumOffset = 0 == graphYAxis.Minimum ? 0 : -10;

			graphTimeValue.YAxis.Title.Text = TrendInfo.NameWithUnit;
			
		}

		private void editor_ConfigToCtl(object sender, EventArgs e)
		{
			var config = OverlayConfig;

			lblMc.Text = config.TargetMc.McStr("\n");
			var processStr = config.TargetProcess.ToStr();
			// An empty program name shows as a blank label, not as the invalid-program text.
			if (config.TargetProcess.PrgName.Equals("") && processStr.Equals(KMLib.Mc.McPrgCode.InvalidPrgName))
			{
				processStr = "";
			}
			lblProcess.Text = processStr;
			dtpStart.Value = config.BeginDate;
			dtpEnd.Value = config.EndDate;

			// The process list is rebuilt only when ProcessEndChanged is set, and the flag is then
			// cleared. Otherwise, each editor update would reset the user's selection.
			if (ProcessEndChanged)
			{
				var items = ProcessEnds.Select(x =>
				{
					// A run with an end time shows start and end; one without shows only its
					// start.
					if (default != x.EndDate)
					{
						return string.Format(ResStr(39),
							x.StartDate.ToYYMMDD_HHMMSS(),
							x.EndDate.ToYYMMDD_HHMMSS());
					}
					return x.StartDate.ToYYMMDD_HHMMSS();
				}).ToList();
				processEndsCtrl.SetItems(items);
				ProcessEndChanged = false;
			}

			
				//受渡し受取りなのでS/U対応ツール
				lblTools.Visible = ToolSupport
				&& GetGraphDataConfig.DataType.IsHighSampling().Not();
				cboTools.Visible = ToolSupport
					&& GetGraphDataConfig.DataType.IsHighSampling().Not();
			

			// The log-number choice is shown only for welder robots.
			lblLogNo.Visible = config.TargetMc.MajorType.IsWelderRobot();
			cboLogNo.Visible = config.TargetMc.MajorType.IsWelderRobot();
						
			cboDataType.Items.Set(CutResultOverlayDataTypeMixIn.GetAll(), x => x.Name());
			cboDataType.SelectItem(config.DataType);
			lblHighSamplingName.Text = config.SelectedHighSpeedSampling.Id.IsNullOrEmpty() ?
				"" : OverlayConfig.SelectedHighSpeedSampling.SettingName;
			pnlHighSamplingConfig.Visible = config.DataType.IsHighSampling();

			// The process panel is hidden only for the HighSampling type itself, while the
			// sampling panel follows IsHighSampling().
			pnlSelectProcess.Visible = !(config.DataType == CutResultOverlayDataType.HighSampling);
		}

		private void editor_CtlToConfig(object sender, EventArgs e)
		{
			// Only the calendar date of each picker is kept.
			OverlayConfig.BeginDate = dtpStart.Value.Date;
			OverlayConfig.EndDate = dtpEnd.Value.Date;
			OverlayConfig.DataType = cboDataType.SelectedItem<CutResultOverlayDataType>();
		}

		private void editor_Validate(object sender, EventArgs e)
		{
			OverlayConfig.Validated();
		}

		private void FormInvoke(Action act)
		{
			// Queues the action on the form's UI thread and returns without waiting for it.
			this.BeginInvoke(act);
		}

		/// <summary>
		/// selectIndexes are rows of ProcessEnds. Runs dropped for a differing base path are
		/// removed from this list too, so the caller sees the reduced choice.
		/// </summary>
		private void GetGraphData(List<int> selectIndexes)
		{
			OverlayConfig.TargetProcessEnds = selectIndexes.Select(x => ProcessEnds[x]).ToList();
			GetGraphDataConfig.CopyFrom(OverlayConfig);
			Skin.CancelableProgress(ResStr(69), cr =>
			{
				var resList = from x in OverlayConfig.TargetProcessEnds
							  select GetCutResult(x);
				var resList1 = resList.ToList();
				for (int i = 0; i < resList1.Count; i++)
				{
					var res = resList1[i];
					if (null == res)
					{
                        // A run the server does not have is left out (CheckGraphData tells the user);
                        // the others are drawn.
                        resList1.RemoveAt(i--);
                        continue;
					}
					// The percentage uses the current count, which shrinks as missing runs are
					// removed.
					cr.SetPercentage(100 * (i + 1) / resList1.Count);
				}
				GraphResults.Clear();
				CutResult firstRes = null;
				// Iterates a copy, so removing from resList1 inside the loop is allowed.
				foreach (var res in resList1.ToList())
				{
					// The first kept run sets the base path; a run is checked only when that run
					// has base paths.
					if (null != firstRes && 0 != firstRes.BasePathResults.Count)
					{
						//基準パス無：登録時取り込まれなかったケースorパスを持たない
						if (0 == res.BasePathResults.Count ||
							//基準パス不一致
							false == res.BasePathResults[res.TargetPathNo].IsEqualCutAndTeaching(firstRes.BasePathResults[firstRes.TargetPathNo]))
						{
							//選択からはずしてはなるべく再描画しない
							// selectIndexes hold the runs' rows in the list (ProcessEnds), not their places in TargetProcessEnds.
							var index = ProcessEnds.IndexOf(res.ProcessEnd);
							selectIndexes.Remove(index);
							resList1.Remove(res);
							Error(string.Format(ResStr(49), DateTimeMixIn.ToYYMMDD_HHMMSS(res.ProcessEnd.StartDate)));
							// A dropped run is not drawn (CheckGraphData expects one result a selected run).
							continue;
						}
					}
					//グラフ：結合
					GraphResults.AddRange(res.Unions.Select(x => x.ToCutResult()));
					//サイクル：生成
					if (firstRes == null)
					{
						firstRes = res;
						// The tools used in the first run's base path are kept in ToolMapUseTool.
						ToolMapUseTool = firstRes.BasePathResults[firstRes.TargetPathNo].ToolMapPerformance.UseTools;
					}
				}
				if(0 < GraphResults.Count)
				{
					GraphResults.Sort((x, y) => x.BeginDate.CompareTo(y.BeginDate));
				}
				// The machine's operations over the runs: only the samples taken while a program ran are drawn.
				RefreshOperations(GraphResults.SelectMany(x => new[] { x.BeginDate, x.EndDate }).ToList());
			});
		}

		/// <summary>
		/// Returns the indexes into dateTimes of the samples to draw. Samples are kept only in
		/// program-execution states other than NotNC and pauses. The chosen tool and log number
		/// narrow them further, and for welders samples whose default trend value is near zero are
		/// dropped.
		/// </summary>
		private List<int> GetValidIndexes(CutResult res, List<DateTime> dateTimes, int selectedToolNo, int selectedLogNo, PathResult path)
		{
			var typeList = Operations.GetOperationTypes(dateTimes, res.TargetPathNo);
			var validOpTypes = OperationTypeMixIn.PrgExecTypes;
			validOpTypes = validOpTypes.Where(x => (x != OperationType.NotNC)
			 && x.IsPause().Not()).ToList();

			var trendIndexes = typeList.Indexes().Where(x => validOpTypes.Contains(typeList[x])).ToList();
			if(selectedToolNo != Tool.InvalidNo)
			{
				var toolNos = res.TargetPathResult.GetToolNos(dateTimes);
				trendIndexes = trendIndexes.Where(i => toolNos[i] == selectedToolNo).ToList();
			}
			if (selectedLogNo != PrgSpan.InvalidLogNo)
			{
				var logNos = res.TargetPathResult.GetLogNos(dateTimes);
				trendIndexes = trendIndexes.Where(i => logNos[i] == selectedLogNo).ToList();
			}
			if (res.MachineMajorType.IsWelderGroup())
			{
				var values = path.Trends.ValueOrDefault(res.MachineMajorType.DefaultCutResultTrendType());
				trendIndexes = trendIndexes
					.Where(i => values.ValueOrDefault(i).Nearly0().Not()).ToList();
			}
			return trendIndexes;
		}

		private List<float> GetValidValues(PathResult path, CutResult res)
		{
			var trends = new List<float>();
			var dtList = new List<DateTime>();
			// The tool and log stay at their invalid values on the high-sampling path, so
			// GetValidIndexes does no tool or log filtering there.
			int selectedToolNo = Tool.InvalidNo;
			int selectedLogNo = PrgSpan.InvalidLogNo;
			// データ種別が高速サンプリングの場合
			if (GetGraphDataConfig.DataType.IsHighSampling())
			{
				int toolIndex = cboValue.SelectedItem<int>();
				CutResultTrendInfo info = TrendInfos.ValueOrDefault(toolIndex);
				// A value with no trend info gives an empty list, and DrawGraph then draws an
				// empty series for that run.
				if (null == info)
				{
					return trends;
				}
				(trends, dtList) = HighSamplingFuncs.GetValidValues(path, res, info);

			}
			else
			{
				int index = cboValue.SelectedItem<int>();
				if(cboTools.Items.Count > 0) selectedToolNo = cboTools.SelectedItem<int>();
				if(cboLogNo.Items.Count > 0) selectedLogNo = cboLogNo.SelectedItem<int>();

				CutResultTrendInfo info = TrendInfos.ValueOrDefault(index);
				if (null == info)
				{
					return trends;
				}
				trends = path.GetTrend(info);

				dtList = res.GetDates(GetTrendInterval(res));
			}
			return Log("GetValidValues", () =>
			{
				var trendIndexes = GetValidIndexes(res, dtList, selectedToolNo, selectedLogNo, path);
				// Indexes past the end of the trend are skipped, so a date list longer than the
				// trend cannot cause an index error.
				trends = trendIndexes.Where(x => x <= trends.Count - 1).Select(x => trends[x]).ToList();
				// The flag is cleared here, so later series in the same pass leave GraphDateTimes
				// alone.
				// The times are the newest run's (NewResult): the program view, its highlight and the Excel rows read
				// that run's programs at them.
				if (GraphDtUpdateFlag && ReferenceEquals(res, NewResult))
				{
					GraphDateTimes = trendIndexes.Select(i => dtList[i]).ToList();
					GraphDateTimes.InsertSort();
					GraphDtUpdateFlag = false;
				}
				return trends;
			});
		}

		private void graph_MouseClick(object sender, MouseEventArgs e)
		{
			if (MouseButtons.Left != e.Button)
			{
				return;
			}

			// A press that moved 10 or more is taken as a drag, not a click, and is ignored.
			if (graph.MouseLeftDownDistance >= 10)
			{
				return;
			}
			if (null == FirstSeries)
			{
				return;
			}
			if (null == NewResult)
			{
				return;
			}
			var newMSec = FirstSeries.XScreenToValue(e.X).ToTimeSpanForTChart().TotalMilliseconds;
			SetCurrentMSecForTimeValue(newMSec);

			// Rounds the clicked offset to a sample index, which reverses DrawGraph's X = index ×
			// interval. Example: with a 100 ms interval, a click at 1,249 ms gives 12.49, so index
			// 12.
			var index = Math.Round(newMSec.Div(GetTrendInterval(NewResult), 0), 0).ToInt();
			// An index outside GraphDateTimes only updates the time-value chart and selects
			// nothing in the program view.
			if (GraphDateTimes.ContainsIndex(index))
			{
				DateTime selectedDt = GraphDateTimes[index];
				ctrlPrgView.Select(selectedDt);
				graph.Refresh();
			}
			DrawTimeValueGraph();
		}

		private void SetGraphFontSize(TChartEx graph)
		{
			// Sets the titles and tick labels of both axes to 12 points; the Y2 axis is not
			// changed.
			graph.XAxis.Title.Font.Size = 12;
			graph.XAxis.Labels.Font.Size = 12;
			graph.YAxis.Title.Font.Size = 12;
			graph.YAxis.Labels.Font.Size = 12;
		}
	}
}
