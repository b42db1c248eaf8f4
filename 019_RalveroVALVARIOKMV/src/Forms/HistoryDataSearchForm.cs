/*
 * Searches stored history records for one or more message types, shows them one page at a time in
 * a grid with an optional graph, and exports them to Excel or shortcut files. Search conditions
 * live in configEditor, and the editor component moves values between the controls and those
 * conditions. A search runs UpdateHistoryData, then ChangePage, GetData and configEditor.GetData,
 * and finally DrawInChangePage on the UI thread. The form runs standalone, saving its settings to
 * Program.EditedConfig on close, or as a dashboard app set up by Init(seq, types), saving into the
 * dashboard config instead. MessageTypes must be filled before Init, because Init reads it for the
 * icon, the title and the first displayed type.
 */
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.DataSources;
using Ralvero.VALVARIO.KMV.CutResults;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using Ralvero.VALVARIO.KMVL.AppDashboards;
using Ralvero.VALVARIO.KMVL.DataColumns;
using Ralvero.VALVARIO.KMVL.GoogleSearch;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using OfficeOpenXml;
using OfficeOpenXml.Style;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
	public class HistoryDataSearchForm : MdiChildFormBase, INameAndValuesGetMethod, IDashboardApp
	{
		/// <summary>
		/// Read live from configEditor on every access, so it can differ from LastDisplayMsgType,
		/// which only changes when a search starts.
		/// </summary>
		private MessageType CurrentMessageType
		{
			get
			{
				return this.configEditor.CurrentMessageType;
			}
		}

		/// <summary>
		/// True while graph_HighlightChange moves the grid selection, so that
		/// dgvCuttingCondition_SelectionChanged does not send the highlight back to the graph.
		/// </summary>
		private bool GraphEventRunning { get; set; }

		/// <summary>
		/// Set once a caller has pushed conditions in. When set, InitConfig skips loading saved
		/// searches, the Load handler starts a search, and a standalone form does not write its
		/// conditions back on close.
		/// </summary>
		private bool IsExternallySet { get; set; }

		/// <summary>
		/// Message type whose results are in the grid. It picks the grid columns, the export
		/// format, the visible tool buttons and the type GetData queries.
		/// </summary>
		private MessageType LastDisplayMsgType { get; set; }

		/// <summary>
		/// Clone of the condition for LastDisplayMsgType, taken after every GetData. WriteToExcels
		/// compares it with the live condition to warn that an export may not match the grid.
		/// </summary>
		private ConfigBase LastSearchCondition { get; set; }

		private List<MessageType> MessageTypes
		{
			get
			{
				return this.configEditor.MessageTypes;
			}
		}

		/// <summary>
		/// In design mode the constructor stops after building the controls, so no resources or
		/// fonts are loaded.
		/// </summary>
		public HistoryDataSearchForm()
		{
			this.InitializeComponent();
			if (Program.IsDesignMode)
			{
				return;
			}
			Gui.Init(this);
			this.ChangeFont();
			this.dgv.DefaultCellStyle.Font = this.dgv.DefaultCellStyle.Font.CreateNameChangedFont(this.ResStr(154, null));
			this.btnAllProcessDataExport.Text = this.ResStr(169, null);
			this.btnToolWebSearch.Text = this.ResStr(229, null);
			this.btnExportDisplayedPhotoFiles.Text = this.ResStr(246, null);
			this.chkAutoUpdate.Text = this.ResStr(264, null);
			base.Text = "";
			this.pageSelector.Visible = false;
			// The lambda checks IsDashboardApp each time it is called, so it picks up a
			// DashboardConfig set later by Init(seq, types).
			base.AppValuesFunc = (Ralvero.Common.Func<AppValuesConfig>)Delegate.Combine(base.AppValuesFunc, new Ralvero.Common.Func<AppValuesConfig>(() => this.IsDashboardApp ? this.DashboardAppValues : App.AppValues));
		}

		public override string MenuId
		{
			get
			{
				// The menu id comes from the current type after IEnumerableMixIn.ValidateValue
				// checks it against the MessageTypes list.
				MessageType type = IEnumerableMixIn.ValidateValue(this.MessageTypes, this.CurrentMessageType);
				return type.MenuId();
			}
		}

		/// <summary>
		/// The types are appended before Init, because Init reads MessageTypes for the icon, the
		/// title and the first displayed type.
		/// </summary>
		public static void Show(IList<MessageType> types)
		{
			HistoryDataSearchForm frm = new HistoryDataSearchForm();
			frm.MessageTypes.AddRange(types);
			frm.Init(true);
			Program.AddChildForm(frm);
		}

		/// <summary>
		/// Dashboard entry point. The collection initializer calls Add on the existing MessageTypes
		/// list. Init(seq, ...) calls Init(false), so the form is not added to the main form here
		/// and is returned for the caller to host.
		/// </summary>
		public static Form GetForm(AppDashboardSeq seq, MessageType type)
		{
			HistoryDataSearchForm form = new HistoryDataSearchForm
			{
				MessageTypes = 
				{
					type
				}
			};
			form.Init(seq, new List<MessageType>(1)
			{
				type
			});
			return form;
		}

		/// <summary>
		/// Process end and process start conditions search as soon as the form opens. The alarm, AI
		/// alarm and photo overloads below only fill in the condition.
		/// </summary>
		public static void Show(ProcessEndSearchCondition condition)
		{
			HistoryDataSearchForm.Show(MessageType.ProcessEnd, condition, true);
		}

		public static void Show(ProcessStartSearchCondition condition)
		{
			HistoryDataSearchForm.Show(MessageType.ProcessStart, condition, true);
		}

		public static void Show(AlarmSearchCondition condition)
		{
			HistoryDataSearchForm.Show(MessageType.Alarm, condition, false);
		}

		public static void Show(AiAlarmSearchCondition condition)
		{
			HistoryDataSearchForm.Show(MessageType.AiAlarm, condition, false);
		}

		public static void Show(PhotoSearchCondition condition)
		{
			HistoryDataSearchForm.Show(MessageType.Photo, condition, false);
		}

		/// <summary>
		/// The McIndicator and LatestCuttingCondition overloads leave it to the caller whether to
		/// search at once.
		/// </summary>
		public static void Show(McIndicatorDataSearchCondition condition, bool doSearch)
		{
			HistoryDataSearchForm.Show(MessageType.McIndicator, condition, doSearch);
		}

		public static void Show(LatestCuttingConditionSearchCondition condition, bool doSearch)
		{
			HistoryDataSearchForm.Show(MessageType.LatestCuttingCondition, condition, doSearch);
		}

		/// <summary>
		/// The steps must run in this order. Init runs while IsExternallySet is still false, so
		/// InitConfig loads the saved searches first. SetCondition then overwrites them with the
		/// given condition. BeginSearch comes last because it waits for the form to be loaded.
		/// </summary>
		private static void Show(MessageType type, ConfigBase condition, bool doSearch)
		{
			HistoryDataSearchForm frm = new HistoryDataSearchForm();
			frm.MessageTypes.Add(type);
			frm.Init(true);
			frm.SetCondition(condition, type);
			Program.AddChildForm(frm);
			if (doSearch)
			{
				frm.BeginSearch();
			}
		}

		/// <summary>
		/// Ordering by 0 for the display type and 1 for the rest puts the display type first.
		/// OrderBy is stable, so the other types keep their order: [Alarm, ProcessEnd] with display
		/// ProcessEnd becomes [ProcessEnd, Alarm]. The first type becomes LastDisplayMsgType.
		/// Conditions for types outside the list are dropped.
		/// </summary>
		public static void Show(HistoryDataShareConfig shareConfig)
		{
			IOrderedEnumerable<MessageType> sortedTypes = from x in shareConfig.MessageTypes
			orderby (x == shareConfig.DisplayMsgType) ? 0 : 1
			select x;
			Dictionary<MessageType, ConfigBase> conditions = (from x in shareConfig.Conditions
			where shareConfig.MessageTypes.Contains(x.Key)
			select x).ToDictionary();
			HistoryDataSearchForm frm = new HistoryDataSearchForm();
			frm.MessageTypes.AddRange(sortedTypes);
			frm.Init(true);
			frm.SetCondition(conditions);
			// The machine access check needs configEditor.Mcs, which is only filled after Init. If
			// the check fails, an error is shown, the form is closed and no search runs.
			try
			{
				ShareFileMngLib.McAccessCheck(shareConfig.McIds, (from x in frm.configEditor.Mcs
				select x.McId).ToList<string>(), false);
			}
			catch (Exception ex)
			{
				Program.ShowErrMsgBox(ex, MsgBoxButtons.OK);
				frm.Close();
				return;
			}
			frm.BeginSearch();
		}

		private void SetCondition(ConfigBase condition, MessageType type)
		{
			Dictionary<MessageType, ConfigBase> conditions = new Dictionary<MessageType, ConfigBase>
			{
				{
					type,
					condition
				}
			};
			this.SetCondition(conditions);
		}

		/// <summary>
		/// Each condition is copied into the editor's existing object with CopyFrom, so the editor
		/// keeps its own instances. A type missing from the editor depends on what
		/// configEditor.GetCondition returns for it. The false flag is the value
		/// configEditor_CtlChange forwards as DoCtlToConfig, so control values are not read back
		/// over the copied conditions.
		/// </summary>
		private void SetCondition(IDictionary<MessageType, ConfigBase> conditions)
		{
			foreach (var (type, condition) in conditions)
			{
				this.configEditor.GetCondition(type).CopyFrom(condition);
			}
			this.IsExternallySet = true;
			this.editor.Update(false);
		}

		/// <summary>
		/// Public form of SetCondition for one type, handled by configEditor.InitTypeAndCondition.
		/// It also marks the conditions as externally set.
		/// </summary>
		public void InitTypeAndCondition(MessageType type, ConfigBase condition)
		{
			this.configEditor.InitTypeAndCondition(type, condition);
			this.IsExternallySet = true;
			this.editor.Update(false);
		}

		/// <summary>
		/// Clears every condition object in place and does not refresh the editor controls.
		/// </summary>
		public void ResetConditions()
		{
			foreach (var (_, condition) in this.configEditor.Conditions)
			{
				condition.Clear();
			}
		}

		/// <summary>
		/// Whole-process export only applies to ProcessEnd results. editor_ConfigToCtl uses this
		/// value to show or hide the button.
		/// </summary>
		private bool AllProcessDataExportSupport
		{
			get
			{
				return this.LastDisplayMsgType == MessageType.ProcessEnd;
			}
		}

		/// <summary>
		/// When the graph is shown, the grid docks to the bottom below the splitter and the graph
		/// panel fills the rest. When it is hidden, the grid fills the panel.
		/// </summary>
		private bool GraphVisible
		{
			set
			{
				this.pnlGraph.Visible = value;
				this.splitter.Visible = value;
				this.dgv.Dock = (value ? DockStyle.Bottom : DockStyle.Fill);
			}
		}

		/// <summary>
		/// Builds a new list from the grid's data source on every read. It gives an empty list when
		/// there is no source or the source is not an IList. Cast throws if an item is not a
		/// ColumnsBase.
		/// </summary>
		private IList<ColumnsBase> GridData
		{
			get
			{
				IList source = this.dgv.DataSource as IList;
				return ((source != null) ? source.Cast<ColumnsBase>().ToList<ColumnsBase>() : null) ?? new List<ColumnsBase>();
			}
		}

		private int RowsInPage
		{
			get
			{
				return Program.Config.Search.MaxDisplayRowNum;
			}
		}

		/// <summary>
		/// The machine type comes from the machine selected for ProcessEnd. If no machine matches,
		/// the default MachineMajorType is used. Cancelling the dialog stops before any data is
		/// fetched.
		/// </summary>
		private void btnAllProcessDataExport_Click(object sender, EventArgs e)
		{
			string mcId = this.configEditor.SelectedMcIdAtProcessEnd;
			MachineMajorType majorType = (from x in this.configEditor.Mcs
			where x.McId == mcId
			select x).FirstOrDefault<MachineInfo>()?.MajorType ?? default(MachineMajorType);
			BatchOutputCutResultForm form = new BatchOutputCutResultForm(majorType);
			if (form.ShowDialogAndDispose(this).IsNotOk())
			{
				return;
			}
			this.ExportAllProcessData(form.SavePath, form.Interval);
		}

		/// <summary>
		/// CommonColumnVisibleSelectForm.Select returns null on cancel. Otherwise the new set
		/// replaces the entry for the displayed type, and the grid columns are rebuilt so it takes
		/// effect without a new search.
		/// </summary>
		private void btnClmVisibleSw_Click(object sender, EventArgs e)
		{
			HashSet<string> result = CommonColumnVisibleSelectForm.Select(this, GridDisplayInfo.GetDisplayColumns(this.LastDisplayMsgType.ColumnsType(), Program.Service?.AccountLengthUnit), this._displayInfo[this.LastDisplayMsgType], true);
			if (result != null)
			{
				this._displayInfo[this.LastDisplayMsgType] = result;
				this.InitializeDataGridView();
				this.dgv.AutoResizeColumnsAsync(DataGridViewAutoSizeColumnsMode.AllCells);
			}
		}

		private void btnOutToExcel_Click(object sender, EventArgs e)
		{
			this.WriteToExcels();
		}

		/// <summary>
		/// Asks for confirmation before clearing the conditions.
		/// </summary>
		private void btnReset_Click(object sender, EventArgs e)
		{
			if (MsgBox.Show(this.ResStr(21, null), this.ResStr(22, null), MsgBoxButtons.OKCancel).IsCancel())
			{
				return;
			}
			this.configEditor.ResetCondition();
		}

		private void btnUpdate_Click(object sender, EventArgs e)
		{
			this.UpdateDraw();
		}

		/// <summary>
		/// Standalone forms search asynchronously. A dashboard app searches synchronously and then,
		/// if the current condition filters by machine ids, broadcasts UpdateDraw to the dashboard
		/// with those ids and, when present, the date range.
		/// </summary>
		private void UpdateDraw()
		{
			this.UpdateHistoryData(!this.IsDashboardApp);
			if (!this.IsDashboardApp)
			{
				return;
			}
			IMcIdSelectableCondition mcIdSelectableCondition = this.CurrentCondition as IMcIdSelectableCondition;
			if (mcIdSelectableCondition == null || !mcIdSelectableCondition.McIdFilterEnabled)
			{
				return;
			}
			UpdateActionArgs update = new UpdateActionArgs(UpdateActionType.UpdateDraw, mcIdSelectableCondition.SelectedMcIdList.ToList<string>(), this.DashboardSeq);
			IDateRangeCondition dateRangeCondition = this.CurrentCondition as IDateRangeCondition;
			if (dateRangeCondition != null)
			{
				update.StartDate = dateRangeCondition.FromDate;
				update.EndDate = dateRangeCondition.ToDate;
			}
			this.DashboardSeq.UpdateAction(update);
		}

		/// <summary>
		/// Scrolls so that the highlighted row sits near the middle of the grid. For a grid 432
		/// high with 30-high rows, 432/30/2 = 7, so for row 20 the first shown row is max(0, 20-6)
		/// = 14 and row 20 is the seventh visible row. The flag blocks the selection echo back to
		/// the graph.
		/// </summary>
		private void graph_HighlightChange(object sender, EventArgs e)
		{
			this.GraphEventRunning = true;
			try
			{
				int row = this.graph.SelectedIndex;
				if (row < 0 || row > this.dgv.RowCount)
				{
					return;
				}
				int height = this.dgv.Rows[0].Height;
				int index = this.dgv.Height / height / 2;
				int disp = Math.Max(0, row - (index - 1));
				this.dgv.FirstDisplayedScrollingRowIndex = disp;
				this.dgv.Rows[row].Selected = true;
			}
			finally
			{
				this.GraphEventRunning = false;
			}
		}

		/// <summary>
		/// Double-clicking a header gives RowIndex -1, which is ignored. Rows for machines without
		/// full access are ignored too. Otherwise HistoryDataMenu opens with the row, every row on
		/// the current page and the current date range.
		/// </summary>
		private void dgvCuttingCondition_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
		{
			if (e.RowIndex >= 0 && this.dgv.Rows.Count > e.RowIndex)
			{
				ColumnsBase value = this.GridData[e.RowIndex];
				IMcColumns mcColumn = value as IMcColumns;
				if (mcColumn != null && this.configEditor.IsFullAccessMcId(mcColumn.McId).Not())
				{
					return;
				}
				ValueTuple<DateTime, DateTime> dateRange = this.configEditor.CurrentDateRange;
				new HistoryDataMenu
				{
					TargetMessage = this.LastDisplayMsgType,
					TargetValue = value,
					TargetValues = this.GridData.ToList<ColumnsBase>(),
					SearchCondition = new HistorySearchCondition
					{
						BeginDate = dateRange.Item1,
						EndDate = dateRange.Item2
					},
					McInfoSearchEnabled = this.configEditor.McInfoSearchEnabled,
					SelectedMcInfos = this.configEditor.SelectedMcInfos,
					AllMcs = this.configEditor.Mcs,
					IsExistQualityDatas = this.IsExistQualityDatas,
					ExistParts3DData = this.configEditor.ExistParts3DData,
					ExistMachine3DData = this.configEditor.ExistMachine3DData,
					DashboardSeq = this.DashboardSeq
				}.ShowDialogAndDispose(this);
			}
		}

		/// <summary>
		/// Skips when nothing is selected or when the graph caused the change, which stops a loop
		/// between the graph and the grid.
		/// </summary>
		private void dgvCuttingCondition_SelectionChanged(object sender, EventArgs e)
		{
			if (this.dgv.SelectedRows.Count <= 0 || this.GraphEventRunning)
			{
				return;
			}
			this.graph.HighLightGraph(this.dgv.SelectedRows[0].Index);
		}

		/// <summary>
		/// Forwards control changes to the editor, passing through whether control values should be
		/// written into the config.
		/// </summary>
		private void configEditor_CtlChange(object sender, ConfigCtlChangeEventArgs e)
		{
			this.editor.Update(e.DoCtlToConfig);
		}

		/// <summary>
		/// Refreshes the controls from the config and updates whole-process export visibility for
		/// the displayed type.
		/// </summary>
		private void editor_ConfigToCtl(object sender, EventArgs e)
		{
			this.configEditor.ConfigToCtl();
			this.btnAllProcessDataExport.Visible = this.AllProcessDataExportSupport;
		}

		private void editor_CtlToConfig(object sender, EventArgs e)
		{
			this.configEditor.CtlToConfig();
		}

		private void editor_Validate(object sender, EventArgs e)
		{
			this.configEditor.ValidateConfig();
		}

		/// <summary>
		/// Fetches every row without paging under a progress display, then casts it to
		/// ProcessEndColumns. This only works while ProcessEnd is displayed, the same case that
		/// shows the button. Each row becomes a machine, a 0 and its start date for
		/// CutResultExcels.
		/// </summary>
		private void ExportAllProcessData(string path, double interval)
		{
			List<ProcessEndColumns> data = new List<ProcessEndColumns>();
			Skin.Progress(this.ResStr(168, null), delegate()
			{
				data = this.GetAllData().Cast<ProcessEndColumns>().ToList<ProcessEndColumns>();
			});
			List<ValueTuple<MachineInfo, int, DateTime>> cutResults = new List<ValueTuple<MachineInfo, int, DateTime>>();
			foreach (ProcessEndColumns x in data)
			{
				cutResults.Add(new ValueTuple<MachineInfo, int, DateTime>(x.CreateMachineInfo(), 0, x.StartDate));
			}
			CutResultExcels.Write(path, interval, cutResults);
		}

		/// <summary>
		/// One type gives that type's name. Exactly CuttingResult plus AlarmHistory gives resource
		/// 158. Any other mix gives the generic title. The "JP" language is used to fill
		/// ExInfo.TextJp.
		/// </summary>
		private string GetFormTitle(IList<MessageType> types, string language = null)
		{
			return Ralvero.Common.ObjectMixIn.Switch(true).Case<string>(types.Count == 1, () => types.First<MessageType>().Name(language)).Case(types.Count == 2 && types.Contains(MessageType.CuttingResult) && types.Contains(MessageType.AlarmHistory), () => this.ResStr(158, language)).Default(this.ResStr(R.FormTitle, language));
		}

		/// <summary>
		/// editor.Update() runs first so the latest control values reach the conditions before they
		/// are saved. The auto-update checkbox is saved under a key per current type. A dashboard
		/// copies its split, conditions and graph settings into the dashboard config and stops. A
		/// standalone form writes back only when its conditions were not set from outside.
		/// </summary>
		private void HistoryDataSearchForm_FormClosed(object sender, FormClosedEventArgs e)
		{
			this.editor.Update();
			base.SetAppValues<bool>(this, base.MakeSubKey(this.CurrentMessageType.ToString(), "chkAutoUpdate.Checked"), () => this.chkAutoUpdate.Checked);
			if (this.IsDashboardApp)
			{
				this.DashboardAppValues.Set<int>(this, "SplitPosition", this.splitter.SplitPosition);
				this.DashboardConfig.Conditions.ForEach(delegate(MessageType k, ConfigBase v)
				{
					v.CopyFrom(this.configEditor.Conditions[k]);
				});
				this.graph.CopyToConfig(this.DashboardConfig.GraphConfig);
				this.DashboardSeq.Config.CopyFrom(this.DashboardConfig);
				return;
			}
			if (this.IsExternallySet)
			{
				return;
			}
			this.configEditor.CopyToSearches(Program.EditedConfig.Searchs);
			Program.EditedConfig.ColumnVisibilityConfig.DisplayInfo = this._displayInfo;
		}

		/// <summary>
		/// -1 marks "no saved value" and is also the result outside dashboard mode. In that case
		/// the split is set to half the grid panel, for example 873 / 2 = 436. It is left alone
		/// while the panel height is 0.
		/// </summary>
		private void SetSplitPosition()
		{
			int splitPosition = this.DashboardAppValues?.Get<int>(this, "SplitPosition", -1) ?? -1;
			if (splitPosition >= 0)
			{
				this.splitter.SplitPosition = splitPosition;
				return;
			}
			int height = this.pnlGrid.Height;
			if (height > 0)
			{
				this.splitter.SplitPosition = height / 2;
			}
		}

		/// <summary>
		/// The tool and material lists are set on static members of the column classes, so they are
		/// shared with every form using those types. The graph stays hidden until results arrive. A
		/// dashboard draws through DrawCtrls, so only a standalone form starts a search here, and
		/// only when conditions were given or pinned forms are loading.
		/// </summary>
		private void HistoryDataSearchForm_Load(object sender, EventArgs e)
		{
			CuttingCondition2Columns.ToolInfos = Program.DbManager.ToolInfos;
			CuttingCondition2Columns.WorkMaterials = Program.DbManager.GetWorkMaterialList(false);
			CuttingChipsChangeColumns.ToolInfos = Program.DbManager.ToolInfos;
			ToolingColumns.ToolInfos = Program.DbManager.ToolInfos;
			PhotoColumns.ToolInfos = Program.DbManager.ToolInfos;
			this.GraphVisible = false;
			this.SetSplitPosition();
			this.graph.GraphValueSelected += this.graph_HighlightChange;
			this.graph.Init(this.DashboardConfig?.GraphConfig);
			this.autoUpdateTimer.Start();
			if (this.IsDashboardApp)
			{
				return;
			}
			if (this.IsExternallySet || Program.MainForm.PinnedFormLoading)
			{
				Skin.Async(new Ralvero.Common.Action(this.BeginSearch));
			}
		}

		/// <summary>
		/// Each attempt waits 0.1 s and throws while the form is not yet loaded. That exception is
		/// what makes Skin.Retry, given a count of 10, run the body again. Once the form is loaded,
		/// the search is posted to the UI thread. Exceptions are ignored, so if the form never
		/// loads, no search happens.
		/// </summary>
		public void BeginSearch()
		{
			Skin.ExceptionIgnore(delegate
			{
				Skin.Retry(10, delegate
				{
					TimeSpanMixIn.Sleep(DoubleMixIn.Sec(0.1));
					if (base.IsLoaded.Not())
					{
						Program.ThrowException();
					}
					base.BeginInvoke(new Action(delegate()
					{
						this.UpdateHistoryData(!this.IsDashboardApp);
					}));
				});
			});
		}

		/// <summary>
		/// DashboardConfig is set before Init(false), which makes IsDashboardApp true so that
		/// InitConfig and GetChangePageAct take their dashboard branches. The form works on its own
		/// validated copy of seq.Config, which FormClosed copies back. SetCondition then loads the
		/// dashboard's conditions and marks them as externally set.
		/// </summary>
		public void Init(AppDashboardSeq seq, List<MessageType> types)
		{
			if (seq == null)
			{
				Program.ThrowException(new ArgumentNullException(), "");
			}
			this.DashboardSeq = seq;
			this.DashboardSeq.CreateConfig(() => new HistorySearchDashboardConfig(types));
			this.DashboardSeq.LoadConfigAct();
			this.DashboardConfig = new HistorySearchDashboardConfig(types);
			this.DashboardConfig.CopyFrom(seq.Config);
			this.DashboardConfig.Validate();
			this.Init(false);
			this.SetCondition(this.DashboardConfig.Conditions);
		}

		/// <summary>
		/// With no dashboard sequence, a default one is created. The icon, the titles and
		/// LastDisplayMsgType all come from the first entry of MessageTypes. Delegate.Combine
		/// appends, so each call adds one more page-change handler to pageSelector.
		/// </summary>
		public void Init(bool addToMainForm = true)
		{
			if (Program.IsDesignMode)
			{
				return;
			}
			if (this.DashboardSeq == null)
			{
				this.DashboardSeq = this.CreateDefaultSeq();
			}
			this.editDashboardCtrl.DashboardSeq = this.DashboardSeq;
			base.Icon = this.MessageTypes.FirstOrDefault<MessageType>().Icon();
			base.Text = this.GetFormTitle(this.MessageTypes, null);
			base.ExInfo.TextJp = this.GetFormTitle(this.MessageTypes, "JP");
			if (addToMainForm)
			{
				Program.AddChildForm(this);
			}
			this.LastDisplayMsgType = this.MessageTypes.FirstOrDefault<MessageType>();
			this.configEditor.Init();
			// The LatestCuttingCondition branch runs the same set-up steps as the else branch.
			if (this.MessageTypes.Contains(MessageType.LatestCuttingCondition))
			{
				this.InitForLatestCuttingCondition();
			}
			else
			{
				this.btnReset.Text = this.ResStr(R.ClearCondition, null);
				this.btnClmVisibleSw.Text = this.ResStr(R.Operations, null);
				this.btnClmVisibleSw.Text = this.ResStr(R.ColumnVisibilitySetting, null);
				this.btnOutToExcel.Text = this.ResStr(R.OutputToExcel, null);
				this.btnUpdate.Text = this.ResStr(R.Update, null);
				base.ConfigTitle = this.ResStr(R.SearchCondition, null);
				this.InitConfig();
				this.pageSelector.ChangePage = (Action<int>)Delegate.Combine(this.pageSelector.ChangePage, this.GetChangePageAct());
				this.dgv.AutoGenerateColumns = false;
				base.Refresh();
				Gui.Init(this);
			}
			// These buttons depend on the first type. They are not updated when a later search
			// shows another type.
			this.outputShortcutFileCtrl.Visible = this.LastDisplayMsgType.IsSupportShortcutFile();
			this.btnToolWebSearch.Visible = this.LastDisplayMsgType.IsSupportToolWebSearch();
			this.btnExportDisplayedPhotoFiles.Visible = (this.LastDisplayMsgType == MessageType.Photo);
			base.GetAppValues<bool>(this, base.MakeSubKey(this.CurrentMessageType.ToString(), "chkAutoUpdate.Checked"), false, delegate(bool x)
			{
				this.chkAutoUpdate.Checked = x;
			});
		}

		/// <summary>
		/// The add-to-dashboard button is shown only while the first message type reports itself as
		/// supported.
		/// </summary>
		private AppDashboardSeq CreateDefaultSeq()
		{
			return new AppDashboardSeq
			{
				AddDashboardBtnVisible = (() => this.MessageTypes.FirstOrDefault<MessageType>().CheckIsSupported())
			};
		}

		/// <summary>
		/// Saved searches are loaded only when no conditions came from outside. Any type with an
		/// empty column set gets every non-obsolete column. _displayInfo then refers to the same
		/// dictionary as the config, so changes to column visibility show up in that config object.
		/// </summary>
		private void InitConfig()
		{
			if (this.IsExternallySet.Not())
			{
				this.configEditor.CopyFromSearches(Program.EditedConfig.Searchs);
			}
			ColumnVisibilityConfig clmConfig = this.IsDashboardApp ? this.DashboardConfig.ColumnVisibilityConfig : Program.EditedConfig.ColumnVisibilityConfig;
			foreach (MessageType msgType in clmConfig.DisplayInfo.Keys.ToList<MessageType>())
			{
				if (clmConfig.DisplayInfo[msgType].Count <= 0)
				{
					(from x in GridDisplayInfo.GetDisplayColumns(msgType.ColumnsType(), Program.Service?.AccountLengthUnit)
					where x.IsObsolate.Not()
					select x).ToList<GridDisplayInfo>().ForEach(delegate(GridDisplayInfo x)
					{
						clmConfig.DisplayInfo[msgType].Add(x.DisplayProperty);
					});
				}
			}
			this._displayInfo = clmConfig.DisplayInfo;
			this.editor.Update(false);
		}

		/// <summary>
		/// A standalone form changes pages through Skin.Async. A dashboard changes pages
		/// synchronously, using LastDisplayMsgType as it is at the moment the page changes.
		/// </summary>
		private Action<int> GetChangePageAct()
		{
			if (this.IsDashboardApp.Not())
			{
				return delegate(int i)
				{
					this.ChangePage(i, false);
				};
			}
			return delegate(int i)
			{
				this.ChangePageWithoutAsync(i, false, this.LastDisplayMsgType);
			};
		}

		private void InitForLatestCuttingCondition()
		{
			this.btnReset.Text = this.ResStr(R.ClearCondition, null);
			this.btnClmVisibleSw.Text = this.ResStr(R.Operations, null);
			this.btnClmVisibleSw.Text = this.ResStr(R.ColumnVisibilitySetting, null);
			this.btnOutToExcel.Text = this.ResStr(R.OutputToExcel, null);
			this.btnUpdate.Text = this.ResStr(R.Update, null);
			base.ConfigTitle = this.ResStr(R.SearchCondition, null);
			this.InitConfig();
			this.pageSelector.ChangePage = (Action<int>)Delegate.Combine(this.pageSelector.ChangePage, this.GetChangePageAct());
			this.dgv.AutoGenerateColumns = false;
			base.Refresh();
			Gui.Init(this);
		}

		/// <summary>
		/// Every column, hidden ones included, is added in GetDisplayColumns order after Clear, so
		/// index i in the second loop matches the column made from columns[i]. A column is visible
		/// only if it is not obsolete and its property is in the set for the displayed type.
		/// </summary>
		private void InitializeDataGridView()
		{
			this.dgv.Columns.Clear();
			List<GridDisplayInfo> columns = GridDisplayInfo.GetDisplayColumns(this.LastDisplayMsgType.ColumnsType(), Program.Service?.AccountLengthUnit);
			using (List<GridDisplayInfo>.Enumerator enumerator = columns.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					GridDisplayInfo x = enumerator.Current;
					DataGridViewTextBoxColumn column = x.ToColumn(this.dgv);
					column.SortMode = DataGridViewColumnSortMode.NotSortable;
					this.dgv.Columns.Add(column);
				}
			}
			for (int i = 0; i < columns.Count; i++)
			{
				GridDisplayInfo info = columns[i];
				this.dgv.Columns[i].Visible = (info.IsObsolate.Not() && this._displayInfo[this.LastDisplayMsgType].Contains(info.DisplayProperty));
			}
			this.dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
		}

		/// <summary>
		/// Runs on the UI thread. Setting _initSelector makes the next draw recompute the page
		/// count.
		/// </summary>
		private void DgvReset()
		{
			this.InvokeIfRequired(delegate()
			{
				this.dgv.DataSource = null;
				this.pageSelector.Visible = false;
				this._initSelector = true;
				this.pnlGrid.Visible = false;
				this.dgv.Refresh();
			});
		}

		/// <summary>
		/// Offset 0 and an int.MaxValue limit with forGrid false fetch every matching row in one
		/// call, ignoring paging.
		/// </summary>
		public List<ColumnsBase> GetAllData()
		{
			return this.GetData(0, 2147483647, false).Item1.Cast<ColumnsBase>().ToList<ColumnsBase>();
		}

		/// <summary>
		/// Pages start at 1. With 1000 rows per page, page 3 asks for offset 2000 and limit 1000.
		/// </summary>
		public ValueTuple<IList, int, string> GetData(int page)
		{
			return this.GetData((page - 1) * this.RowsInPage, this.RowsInPage, true);
		}

		/// <summary>
		/// The finally block records the condition even when the query throws, so
		/// LastSearchCondition always reflects the last attempt.
		/// </summary>
		private ValueTuple<IList, int, string> GetData(int offset, int limit, bool forGrid)
		{
			ValueTuple<IList, int, string> result;
			try
			{
				result = this.configEditor.GetData(this.LastDisplayMsgType, offset, limit, forGrid);
			}
			finally
			{
				this.LastSearchCondition = this.configEditor.GetCondition(this.LastDisplayMsgType)?.Clone();
			}
			return result;
		}

		private void ChangePage(int pageNo, bool showMessage = false)
		{
			Skin.Async(delegate()
			{
				this.ChangePageWithoutAsync(pageNo, showMessage, this.LastDisplayMsgType);
			});
		}

		/// <summary>
		/// May run off the UI thread, so enabling and disabling controls goes through BeginInvoke.
		/// IgnoreClick blocks page clicks while loading. msgType only labels the progress text,
		/// because GetData always queries LastDisplayMsgType.
		/// </summary>
		private void ChangePageWithoutAsync(int pageNo, bool showMessage, MessageType msgType)
		{
			base.BeginInvoke(new Action(delegate()
			{
				base.SetChildControlsEnabled(false);
			}));
			this.pageSelector.IgnoreClick = true;
			try
			{
				ValueTuple<IList, int, string> valueTuple = Skin.ForcedCancelableProgress<ValueTuple<IList, int, string>>(msgType.Name(null) + this.ResStr(88, null), (SkinCancelableProgressArgs _) => this.GetData(pageNo));
				// Cancelled: no rows come back and the grid stays as it was.
				if (valueTuple.Item1 == null)
				{
					return;
				}
				IList items = valueTuple.Item1;
				int count = valueTuple.Item2;
				string message = valueTuple.Item3;
				this.DrawInChangePage(pageNo, showMessage, items, count, message);
			}
			catch (Exception ex)
			{
				this.DgvReset();
				Program.SetErr(ex);
				if (ex.GetAllTypeFullNames().Contains(SqlExceptionFullName).Not())
				{
					Program.ShowErrMsgBox(ex, MsgBoxButtons.OK);
				}
				else
				{
					Program.ShowErrMsgBox(this.ResStr(198, null), MsgBoxButtons.OK);
				}
			}
			finally
			{
				base.BeginInvoke(new Action(delegate()
				{
					base.SetChildControlsEnabled(true);
				}));
				this.pageSelector.IgnoreClick = false;
			}
		}

		/// <summary>
		/// Invoke waits for the draw to finish. With 1000 rows per page, page 3 and 250 rows, the
		/// label shows rows 2001 to 2250. The page count is set only after a new search: 2500 hits
		/// gives 2499/1000+1 = 3 pages, and 0 hits gives max(1, 0+1) = 1.
		/// </summary>
		private void DrawInChangePage(int pageNo, bool showMessage, IList result, int count, string message)
		{
			base.Invoke(new Action(delegate()
			{
				this.InitializeDataGridView();
				this.dgv.DataSource = result;
				this.dgv.Refresh();
				this.dgv.AutoResizeColumnsAsync(DataGridViewAutoSizeColumnsMode.AllCells);
				this.pageSelector.Visible = true;
				this.lblSearchCount.Text = string.Format(this.ResStr(89, null), count, (pageNo - 1) * this.RowsInPage + 1, (pageNo - 1) * this.RowsInPage + result.Count);
				if (this._initSelector)
				{
					this._maxPageCount = Math.Max(1, (count - 1) / this.RowsInPage + 1);
					this.pageSelector.Initialize(this._maxPageCount);
					this._initSelector = false;
				}
				// The search message is shown only when asked for, which is on the first page of a
				// new search, not on later page changes.
				if (showMessage && message.IsNullOrEmpty().Not())
				{
					Program.ShowErrMsgBox(message, MsgBoxButtons.OK);
				}
				this.ShowGraph();
				this.pnlGrid.Visible = true;
			}));
		}

		/// <summary>
		/// Resource strings come from the HistoryDataSearchView section in the current language
		/// unless a language is given. The R overload below does the same for named ids.
		/// </summary>
		private string ResStr(int no, string language = null)
		{
			return Program.ResStr.Get("HistoryDataSearchView", no, language ?? Ralvero.Common.ResString.Language);
		}

		private string ResStr(HistoryDataSearchForm.R no, string language = null)
		{
			return Program.ResStr.Get("HistoryDataSearchView", (int)no, language ?? Ralvero.Common.ResString.Language);
		}

		/// <summary>
		/// The graph is drawn only for graph types. It takes the rows on the current page,
		/// CurrentMessageType rather than LastDisplayMsgType, the live condition and the alarm
		/// aggregation setting.
		/// </summary>
		private void ShowGraph()
		{
			if (this.LastDisplayMsgType.IsGraph())
			{
				this.GraphVisible = true;
				this.graph.Draw(this.GridData.ToList<ColumnsBase>(), this.CurrentMessageType, this.configEditor.GetCurrentCondition(), this.configEditor.AggregateForAlarm);
				return;
			}
			this.GraphVisible = false;
		}

		/// <summary>
		/// LastDisplayMsgType is switched first so that GetData, the columns and the exports follow
		/// the new type. editor.Update() flushes the controls into the conditions. The stopwatch
		/// restarts when the search is dispatched, so in the async case the search may still be
		/// running when it starts.
		/// </summary>
		private void UpdateHistoryData(bool doAsync = true)
		{
			this.LastDisplayMsgType = this.CurrentMessageType;
			this.editor.Update();
			this._initSelector = true;
			if (doAsync)
			{
				this.ChangePage(1, true);
			}
			else
			{
				this.ChangePageWithoutAsync(1, true, this.LastDisplayMsgType);
			}
			this.UpdateElapsedTime = Stopwatch.StartNew();
		}

		/// <summary>
		/// The dashboard's machine ids are applied and the filter turned on. Dates are applied only
		/// when both the start and end are set. The search then runs synchronously.
		/// </summary>
		private void UpdateHistoryDataForDashboard(UpdateActionArgs args)
		{
			IMcIdSelectableCondition mcIdSelectableCondition = this.CurrentCondition as IMcIdSelectableCondition;
			if (mcIdSelectableCondition != null)
			{
				mcIdSelectableCondition.SelectedMcIdList = args.McIdList;
				mcIdSelectableCondition.McIdFilterEnabled = true;
			}
			IDateRangeCondition dateRangeCondition = this.CurrentCondition as IDateRangeCondition;
			if (dateRangeCondition != null && args.StartDate.IsDefault().Not() && args.EndDate.IsDefault().Not())
			{
				dateRangeCondition.FromDate = args.StartDate;
				dateRangeCondition.ToDate = args.EndDate;
			}
			this.editor.Update(false);
			this.UpdateHistoryData(false);
		}

		/// <summary>
		/// The full fetch starts before the save dialog, so the query runs while the user picks a
		/// file. GetData overwrites LastSearchCondition, so the inner finally and the last line
		/// restore the captured value, and an export does not change what counts as the last
		/// search. Cancelling the dialog leaves the fetch running and unused.
		/// </summary>
		private void WriteToExcels()
		{
			ConfigBase lastCondition = this.LastSearchCondition;
			ConfigBase currentCondition = this.configEditor.GetCondition(this.LastDisplayMsgType);
			Skin.ExceptionMsg(delegate
			{
				// A condition edited since the last search means the file may not match the grid,
				// so resource 215 warns before the export.
				bool conditionChanged = lastCondition == null || lastCondition.Equals(currentCondition).Not();
				if (this.dgv.Rows.Count <= 0)
				{
					MsgBox.Show(this.ResStr(82, null), this.ResStr(83, null));
					return;
				}
				if (conditionChanged)
				{
					MsgBox.Show(this.ResStr(215, null));
				}
				List<ColumnsBase> data = null;
				Task<List<ColumnsBase>> getAllDataTask = Skin.Async<List<ColumnsBase>>(delegate()
				{
					try
					{
						return data = this.GetAllData();
					}
					finally
					{
						this.LastSearchCondition = lastCondition;
					}
				});
				// ToolTabletConnectRecord is saved as a macro-enabled workbook. Every other type
				// is saved as xlsx. The default name is the type name plus a timestamp, placed
				// under Program.DocPath.
				string extension = (this.LastDisplayMsgType == MessageType.ToolTabletConnectRecord) ? "xlsm" : "xlsx";
				string defaultPath = StringMixIn.FormatStr("{0}\\{1}", new object[]
				{
					Program.DocPath,
					StringMixIn.FormatStr("{0}{1}.{2}", new object[]
					{
						this.LastDisplayMsgType.Name(null),
						DateTime.Now.ToYYMMDD_HHMMSS(true),
						extension
					})
				});
				string pathBase = KmSaveFileDialog.ShowAndOpen(this, extension, defaultPath);
				if (StringMixIn.IsNullOrEmpty(pathBase))
				{
					return;
				}
				string msg = string.Format(this.ResStr(84, null), this.LastDisplayMsgType.Name(null));
				bool dataIsZero = false;
				Skin.CancelableProgress(msg, delegate(SkinCancelableProgressArgs progressArgs)
				{
					Task task = Skin.Async(delegate()
					{
						progressArgs.Message = string.Format(this.ResStr(190, null), msg);
						getAllDataTask.Wait();
						dataIsZero = (data != null && data.Count <= 0);
						if (dataIsZero)
						{
							return;
						}
						if (progressArgs.cancellationPending)
						{
							return;
						}
						this.WriteExcel(pathBase, data, progressArgs, msg);
						if (progressArgs.cancellationPending)
						{
							return;
						}
						Toast.Show(this.ResStr(87, null));
					});
					this.WaitUntilTaskIsCompletedOrCancelled(task, progressArgs);
				});
				// Only when the condition had changed and the new fetch found no rows does
				// resource 216 explain why no file was written.
				if (conditionChanged & dataIsZero)
				{
					MsgBox.Show(this.ResStr(216, null));
				}
			});
			this.LastSearchCondition = lastCondition;
		}

		/// <summary>
		/// Not supported for ToolTabletConnectRecord. Output is capped at 500,000 cells counted
		/// over all non-obsolete columns, hidden ones included. With 50 columns and 20,000 rows
		/// there are 1,000,000 cells, so the user is offered the first 500,000 / 50 = 10,000 rows.
		/// </summary>
		public void CreateExcelSheet(Action<ExcelWorksheet> onCreatedAct)
		{
			if (this.LastDisplayMsgType.Equals(MessageType.ToolTabletConnectRecord))
			{
				Program.ThrowException(new NotImplementedException(), "");
			}
			Skin.ExceptionResult(delegate()
			{
				List<ColumnsBase> data = new List<ColumnsBase>();
				Task<List<ColumnsBase>> getAllDataTask = Skin.Async<List<ColumnsBase>>(() => data = this.GetAllData());
				string msg = string.Format(this.ResStr(84, null), this.LastDisplayMsgType.Name(null));
				Skin.CancelableProgress(msg, delegate(SkinCancelableProgressArgs progressArgs)
				{
					Task task = Skin.Async(delegate()
					{
						progressArgs.Message = string.Format(this.ResStr(190, null), msg);
						getAllDataTask.Wait();
						if (progressArgs.cancellationPending)
						{
							return;
						}
						int columnsCount = HistoryDataSearchForm.GetColumnInfos(this.LastDisplayMsgType).Count;
						int totalCols = columnsCount * data.Count;
						int cutRowCount = 500000 / columnsCount;
						if (totalCols > 500000 && MsgBox.Show(StringMixIn.FormatStr(this.ResStr(233, null), new object[]
						{
							data.Count,
							cutRowCount
						}), this.ResStr(234, null), MsgBoxButtons.YesNo).IsOk())
						{
							data = data.Take(cutRowCount).ToList<ColumnsBase>();
						}
						progressArgs.Message = string.Format(this.ResStr(235, null), msg);
						HistoryDataSearchForm.CreateExcelSheet(onCreatedAct, data, progressArgs, this.LastDisplayMsgType, this._displayInfo[this.LastDisplayMsgType]);
					});
					this.WaitUntilTaskIsCompletedOrCancelled(task, progressArgs);
				});
			});
		}

		/// <summary>
		/// Polls every 100 ms. On completion, Wait rethrows any task failure as an
		/// AggregateException. On cancellation it returns at once, and the task keeps running in
		/// the background.
		/// </summary>
		public void WaitUntilTaskIsCompletedOrCancelled(Task task, ICancellationPending cancel)
		{
			while (!cancel.CancellationPending)
			{
				if (task.IsCompleted)
				{
					task.Wait();
					return;
				}
				Thread.Sleep(IntMixIn.MSec(100));
			}
		}

		/// <summary>
		/// ToolTabletConnectRecord has its own writer. Other types are split into files of 50,000
		/// rows each: 120,000 rows gives ceil(2.4) = 3 files covering rows 0–49,999, 50,000–99,999
		/// and 100,000–119,999. The progress counter i starts at 0. Cancellation is checked after
		/// each file, so a file that has started is finished.
		/// </summary>
		private void WriteExcel(string pathBase, IList<ColumnsBase> data, SkinCancelableProgressArgs progressArgs, string msg)
		{
			if (this.LastDisplayMsgType.Equals(MessageType.ToolTabletConnectRecord))
			{
				HistoryDataToolingExcel.OutPutExcel(pathBase, data, progressArgs);
				return;
			}
			int cutRowCount = DoubleMixIn.ToInt(Math.Ceiling((double)data.Count / 50000.0));
			foreach (int i in Enumerable.Range(0, cutRowCount))
			{
				progressArgs.Message = string.Format(this.ResStr(191, null), msg, i, cutRowCount);
				// The first file keeps the chosen path and later ones get a numbered suffix before
				// ".xlsx", for example "a.xlsx", "a_2.xlsx", "a_3.xlsx". The suffix is placed
				// before the file name's own extension.
				string path = (i < 1) ? pathBase : System.IO.Path.Combine(System.IO.Path.GetDirectoryName(pathBase), System.IO.Path.GetFileNameWithoutExtension(pathBase) + string.Format("_{0}", i + 1) + System.IO.Path.GetExtension(pathBase));
				HistoryDataSearchForm.WriteExcel(path, data, progressArgs, 50000 * i, 50000, this.LastDisplayMsgType, this._displayInfo[this.LastDisplayMsgType]);
				if (progressArgs.CancellationPending)
				{
					break;
				}
			}
		}

		/// <summary>
		/// Writes nothing for null or empty data. A false result from ExcelEPPlus.Write becomes an
		/// exception through IfFalseThenException. FullCalcOnLoad asks Excel to recalculate the
		/// whole workbook when the file is opened.
		/// </summary>
		public static void WriteExcel(string path, IList<ColumnsBase> data, ICancellationPending cancel, int rowOffset, int rowLimit, MessageType msgType, HashSet<string> displayInfos)
		{
			if (data.IsNullOrEmpty())
			{
				return;
			}
			bool result = ExcelEPPlus.Write(path, "", true, cancel, delegate(ExcelWorkbook wb)
			{
				HistoryDataSearchForm.WriteExcelSheet(wb.Worksheets.First<ExcelWorksheet>(), data, rowOffset, rowLimit, msgType, displayInfos);
				wb.FullCalcOnLoad = true;
			});
			result.IfFalseThenException();
		}

		/// <summary>
		/// Writes every row into the first sheet of a temporary workbook from
		/// AnyClass.WriteTempExcel, then passes that sheet to the caller's callback.
		/// </summary>
		private static void CreateExcelSheet(Action<ExcelWorksheet> onCreatedAct, IList<ColumnsBase> data, ICancellationPending cancel, MessageType msgType, HashSet<string> displayInfos)
		{
			AnyClass.WriteTempExcel(delegate(ExcelWorkbook wb)
			{
				ExcelWorksheet sheet = wb.Worksheets.First<ExcelWorksheet>();
				HistoryDataSearchForm.WriteExcelSheet(sheet, data, 0, data.Count, msgType, displayInfos);
				onCreatedAct(sheet);
			}, "", cancel, true);
		}

		/// <summary>
		/// Only non-obsolete columns are exported. This same list sets the column count for the
		/// cell cap in CreateExcelSheet.
		/// </summary>
		private static List<GridDisplayInfo> GetColumnInfos(MessageType msgType)
		{
			return (from x in GridDisplayInfo.GetDisplayColumns(msgType.ColumnsType(), Program.Service?.AccountLengthUnit)
			where x.IsObsolate.Not()
			select x).ToList<GridDisplayInfo>();
		}

		/// <summary>
		/// FreezePanes(2, 1) keeps the header row in view. Headers go in row 1 and data starts at
		/// row 2, so data row r goes to sheet row r + 2. Headers are written even with no data. A
		/// column is hidden when it is missing from displayInfos, and a null displayInfos shows
		/// every column.
		/// </summary>
		private static void WriteExcelSheet(ExcelWorksheet sheet, IList<ColumnsBase> data, int rowOffset, int rowLimit, MessageType msgType, HashSet<string> displayInfos)
		{
			sheet.View.FreezePanes(2, 1);
			List<GridDisplayInfo> columns = HistoryDataSearchForm.GetColumnInfos(msgType);
			foreach (int i in columns.Indexes<GridDisplayInfo>())
			{
				sheet.WriteCell(1, i + 1, columns[i].Header, true);
				sheet.Column(i + 1).Hidden = (displayInfos != null && !displayInfos.Contains(columns[i].DisplayProperty));
				sheet.Cells[1, i + 1].Style.HorizontalAlignment = ExcelHorizontalAlignment.Center;
				sheet.Cells[1, i + 1].Style.VerticalAlignment = ExcelVerticalAlignment.Bottom;
			}
			if (data.IsNullOrEmpty())
			{
				return;
			}
			// Takes the rows left after rowOffset, limited by rowLimit through ToUnder. For
			// example, 120,000 rows at offset 100,000 with limit 50,000 gives 20,000.
			int rowCount = (data.Count - rowOffset).ToUnder(rowLimit);
			foreach (var (info, col) in columns.AndIndex<GridDisplayInfo>())
			{
				// The property is looked up on the runtime type of the first row, so every row
				// must be that same type.
				PropertyInfo prop = data.First<ColumnsBase>().GetType().GetProperty(info.DisplayProperty);
				// A column whose format starts with 'P' gets the 0.000% number format. Values in
				// single-quote columns get an apostrophe prefix when they are not empty.
				bool isPercent = info.Format.IsNullOrEmpty().Not() && info.Format.First<char>().Equals('P');
				foreach (int row in Enumerable.Range(0, rowCount))
				{
					ColumnsBase item = data[rowOffset + row];
					object value = prop.GetValue(item, null);
					if (info.EnableSingleCotInEXCEL && value != null && value.ToString().IsNullOrEmpty().Not())
					{
						value = "'" + ((value != null) ? value.ToString() : null);
					}
					sheet.WriteCell(row + 2, col + 1, value, false);
					if (isPercent)
					{
						sheet.Cells[row + 2, col + 1].Style.Numberformat.Format = "0.000%";
					}
				}
			}
			// The width is the larger of the header's widest line, in Shift-JIS bytes times 1.5,
			// and the auto-fit width of rows 1–100 times 1.1. For an 8-byte header and an auto-fit
			// of 10, the width is max(12, 11) = 12.
			foreach (int col3 in Enumerable.Range(1, columns.Count))
			{
				double num = (sheet.Cells[1, col3].Value?.ToString() ?? "").SplitCRLF().Max((string x) => Ralvero.Common.SJis.Encoding.GetByteCount(x)) * 1.5;
				sheet.Cells[1, col3, 100, col3].AutoFitColumns();
				sheet.Column(col3).Width = Math.Max(num, sheet.Column(col3).Width * 1.1);
			}
		}

		/// <summary>
		/// The conditions are cloned so that later edits in the form do not change the saved
		/// shortcut. An error box is shown if writing fails.
		/// </summary>
		private void outputShortcutFileCtrl_OutputShortcut(object sender, EventArgs e)
		{
			if (ShareFileMngLib.OutputShareConfig(new HistoryDataShareConfig
			{
				DisplayMsgType = this.LastDisplayMsgType,
				MessageTypes = this.MessageTypes.ToList<MessageType>(),
				Conditions = this.configEditor.Conditions.ToDictionary((KeyValuePair<MessageType, ConfigBase> kvp) => kvp.Key, (KeyValuePair<MessageType, ConfigBase> kvp) => kvp.Value.Clone())
			}).Not())
			{
				Program.ShowErrMsgBox(MsgBoxButtons.OK);
			}
		}

		/// <summary>
		/// Returns the current type's name plus the current condition's values, prefixed with
		/// "cond". The cast throws if that condition does not implement INameAndValuesGetMethod.
		/// </summary>
		public KeyValueList<string, string> GetNameAndValues()
		{
			KeyValueList<string, string> ret = new KeyValueList<string, string>();
			ret.Add("CurrentMessageType", this.CurrentMessageType.Name(null));
			ConfigBase searchConditionConfig = this.configEditor.Conditions.ValueOrDefault(this.CurrentMessageType);
			if (searchConditionConfig != null)
			{
				ret.AddRange(NameAndValuesGetHelper.GetNameAndValues((INameAndValuesGetMethod)searchConditionConfig, "cond"));
			}
			return ret;
		}

		/// <summary>
		/// The cell indexes come from the ToolTabletConnectRecord column list. They line up with
		/// the grid because InitializeDataGridView adds every column, hidden ones included, in that
		/// same order. Without a selected row, resource 225 is shown. A null keyword list stops the
		/// search.
		/// </summary>
		private void btnToolWebSearch_Click(object sender, EventArgs e)
		{
			if (this.LastDisplayMsgType.IsSupportToolWebSearch().Not() || GoogleSearchHelper.IsWebSearchableCountry().Not())
			{
				return;
			}
			DataGridViewRow row = this.dgv.SelectedRows.ToList().FirstOrDefault<DataGridViewRow>();
			if (row == null)
			{
				Program.ShowErrMsgBox(this.ResStr(225, null), MsgBoxButtons.OK);
				return;
			}
			List<GridDisplayInfo> columns = GridDisplayInfo.GetDisplayColumns(MessageType.ToolTabletConnectRecord.ColumnsType(), Program.Service?.AccountLengthUnit);
			int factoryIndex = columns.FindIndex((GridDisplayInfo x) => x.DisplayProperty.Equals("ToolChipMakerStr"));
			int modelNoIndex = columns.FindIndex((GridDisplayInfo x) => x.DisplayProperty.Equals("ModelNo"));
			List<List<string>> keywords = GoogleSearchHelper.CreateKeywordsForToolPdf(row.Cells[modelNoIndex].Value as string, row.Cells[factoryIndex].Value as string);
			if (keywords == null)
			{
				return;
			}
			Program.PluginMng.ShowWebWithFindFirstUrlByGoogleSearch(keywords, this.ResStr(226, null));
		}

		/// <summary>
		/// Exports the photos for the rows on the current page only, not every match.
		/// </summary>
		private void btnExportDisplayedPhotoFiles_Click(object sender, EventArgs e)
		{
			if (this.LastDisplayMsgType != MessageType.Photo)
			{
				return;
			}
			HistoryDataPhotoSeq.ExportPhotoFiles(this.GridData.Cast<PhotoColumns>().ToList<PhotoColumns>());
		}

		/// <summary>
		/// Outside dashboard mode this and SelectMcAction do nothing. In a dashboard both apply the
		/// broadcast machines and dates and search again.
		/// </summary>
		public void UpdateAction(UpdateActionArgs args)
		{
			if (this.IsDashboardApp.Not())
			{
				return;
			}
			this.UpdateHistoryDataForDashboard(args);
		}

		public void SelectMcAction(UpdateActionArgs args)
		{
			if (this.IsDashboardApp.Not())
			{
				return;
			}
			this.UpdateHistoryDataForDashboard(args);
		}

		/// <summary>
		/// Always returns false; this form does not open time charts.
		/// </summary>
		public bool OpenTimeChartAction(OpenTimeChartActionArgs args)
		{
			return false;
		}

		/// <summary>
		/// Dashboard redraw: a synchronous search, then the split position is restored from the
		/// dashboard values or the default.
		/// </summary>
		public void DrawCtrls()
		{
			if (this.IsDashboardApp.Not())
			{
				return;
			}
			this.UpdateHistoryData(false);
			this.SetSplitPosition();
		}

		public void OnVisibleChanged(bool visible)
		{
		}

		/// <summary>
		/// Adds a dashboard app mapped from the first message type. Nothing happens if that type
		/// has no mapping.
		/// </summary>
		private void editDashboardCtrl_EditDashboard(object sender, EventArgs e)
		{
			DashboardAppType? dType = DashboardAppTypeMixIn.GetAppType(this.MessageTypes.FirstOrDefault<MessageType>());
			if (dType != null)
			{
				DashboardAppType valueOrDefault = dType.GetValueOrDefault();
				Program.PluginMng.AddDashboardApp(valueOrDefault);
			}
		}

		/// <summary>
		/// Runs every second but acts only after a first search has started the stopwatch, with
		/// auto-update checked, and after GraphUpdateSpan seconds. A range ending yesterday rolls
		/// forward one day when the last update, minus one minute, was also yesterday. For example,
		/// from the 3rd to the 9th becomes the 4th to the 10th, both at midnight.
		/// </summary>
		private void autoUpdateTimer_Tick(object sender, EventArgs e)
		{
			if (this.UpdateElapsedTime == null || this.chkAutoUpdate.Checked.Not())
			{
				return;
			}
			if (this.UpdateElapsedTime.Elapsed < DoubleMixIn.Sec((double)Program.Config.App.GraphUpdateSpan))
			{
				return;
			}
			IDateRangeCondition dateRangeCondition = this.CurrentCondition as IDateRangeCondition;
			if (dateRangeCondition != null)
			{
				DateTime localNow = DateTime.Now;
				DateTime yesterday = localNow.AddDays(-1.0).Date;
				if (dateRangeCondition.ToDate.Date == yesterday)
				{
					DateTime updatedEnd = localNow - this.UpdateElapsedTime.Elapsed - IntMixIn.Minute(1);
					if (updatedEnd.Date == yesterday)
					{
						dateRangeCondition.FromDate = dateRangeCondition.FromDate.AddDays(1.0).Date;
						dateRangeCondition.ToDate = dateRangeCondition.ToDate.AddDays(1.0).Date;
						this.editor.Update(false);
					}
				}
			}
			// Errors during the automatic redraw are handled by Skin.ExceptionResult, and the
			// stopwatch is restarted in every case.
			Skin.ExceptionResult(delegate()
			{
				this.UpdateDraw();
			});
			this.UpdateElapsedTime = Stopwatch.StartNew();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Designer layout. This is where the grid, editor, timer and buttons are wired to their
		/// handlers. The timer runs every 1000 ms, and pnlGrid starts hidden until the first
		/// results are drawn.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Windows.Forms.DataGridViewCellStyle alternatingCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle defaultCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
			Ralvero.Common.UI.DataGridViewMouseOverCellStyle mouseOverCellStyle = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
			Ralvero.Common.UI.DataGridViewSortOption sortOption = new Ralvero.Common.UI.DataGridViewSortOption();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(HistoryDataSearchForm));
			this.btnClmVisibleSw = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnUpdate = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
			this.pnlGrid = new System.Windows.Forms.Panel();
			this.pnlGraph = new System.Windows.Forms.Panel();
			this.graph = new Ralvero.VALVARIO.KMV.Controls.HistoryDataSearchGraphCtrl();
			this.splitter = new Ralvero.VALVARIO.KMLib.Controls.KmSplitter();
			this.dgv = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
			this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
			this.pageSelector = new Ralvero.VALVARIO.KMV.Controls.PageSelector();
			this.lblSearchCount = new System.Windows.Forms.Label();
			this.editor = new Ralvero.Common.UI.Editor(this.components);
			this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
			this.linerPanel5 = new Ralvero.Common.UI.LinerPanel();
			this.panel11 = new System.Windows.Forms.Panel();
			this.panel31 = new System.Windows.Forms.Panel();
			this.panel4 = new System.Windows.Forms.Panel();
			this.linerPanel6 = new Ralvero.Common.UI.LinerPanel();
			this.linerPanel7 = new Ralvero.Common.UI.LinerPanel();
			this.chkAutoUpdate = new Ralvero.VALVARIO.KMLib.Controls.KmCheckBox();
			this.btnReset = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnOutToExcel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnAllProcessDataExport = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.outputShortcutFileCtrl = new Ralvero.VALVARIO.KMLib.Controls.OutputShortcutFileCtrl();
			this.btnToolWebSearch = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.configEditor = new HistoryDataSearchConditionEditor();
			this.btnExportDisplayedPhotoFiles = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.editDashboardCtrl = new Ralvero.VALVARIO.KMLib.AppDashBoards.EditDashboardCtrl();
			this.autoUpdateTimer = new System.Windows.Forms.Timer(this.components);
			this.pnlConfig.SuspendLayout();
			this.pnlTool.SuspendLayout();
			this.pnlMain.SuspendLayout();
			this.pnlConfigTool.SuspendLayout();
			this.pnlGrid.SuspendLayout();
			this.pnlGraph.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgv)).BeginInit();
			this.linerPanel4.SuspendLayout();
			this.linerPanel1.SuspendLayout();
			this.linerPanel5.SuspendLayout();
			this.linerPanel6.SuspendLayout();
			this.linerPanel7.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlConfig
			// 
			this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
			this.pnlConfig.Controls.Add(this.configEditor);
			this.pnlConfig.Size = new System.Drawing.Size(350, 736);
			// 
			// pnlTool
			// 
			this.pnlTool.Controls.Add(this.editDashboardCtrl);
			this.pnlTool.Controls.Add(this.btnExportDisplayedPhotoFiles);
			this.pnlTool.Controls.Add(this.btnToolWebSearch);
			this.pnlTool.Controls.Add(this.btnAllProcessDataExport);
			this.pnlTool.Controls.Add(this.btnOutToExcel);
			this.pnlTool.Controls.Add(this.outputShortcutFileCtrl);
			this.pnlTool.Controls.Add(this.btnClmVisibleSw);
			this.pnlTool.Size = new System.Drawing.Size(1184, 34);
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.Add(this.pnlGrid);
			this.pnlMain.Location = new System.Drawing.Point(360, 38);
			this.pnlMain.Size = new System.Drawing.Size(824, 873);
			// 
			// pnlConfigTool
			// 
			this.pnlConfigTool.Controls.Add(this.linerPanel6);
			this.pnlConfigTool.Controls.Add(this.linerPanel5);
			this.pnlConfigTool.Controls.Add(this.linerPanel1);
			this.pnlConfigTool.Size = new System.Drawing.Size(350, 107);
			// 
			// pnlBottom
			// 
			this.pnlBottom.Location = new System.Drawing.Point(0, 911);
			this.pnlBottom.Size = new System.Drawing.Size(1184, 0);
			// 
			// btnClmVisibleSw
			// 
			this.btnClmVisibleSw.AutoSize = true;
			this.btnClmVisibleSw.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnClmVisibleSw.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnClmVisibleSw.BackgroundImage")));
			this.btnClmVisibleSw.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnClmVisibleSw.BackgroundSize = 0;
			this.btnClmVisibleSw.DisabledImage = null;
			this.btnClmVisibleSw.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnClmVisibleSw.EnabledImage = null;
			this.btnClmVisibleSw.FillColor = System.Drawing.Color.Transparent;
			this.btnClmVisibleSw.FillColor2 = System.Drawing.Color.Transparent;
			this.btnClmVisibleSw.FlatAppearance.BorderSize = 0;
			this.btnClmVisibleSw.Image = Properties.Resources.Select20;
			this.btnClmVisibleSw.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnClmVisibleSw.Location = new System.Drawing.Point(2, 2);
			this.btnClmVisibleSw.Margin = new System.Windows.Forms.Padding(4);
			this.btnClmVisibleSw.Name = "btnClmVisibleSw";
			this.btnClmVisibleSw.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnClmVisibleSw.Size = new System.Drawing.Size(153, 30);
			this.btnClmVisibleSw.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnClmVisibleSw.TabIndex = 1;
			this.btnClmVisibleSw.Text = "||列表示設定||";
			this.btnClmVisibleSw.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnClmVisibleSw.UseVisualStyleBackColor = true;
			this.btnClmVisibleSw.Click += new System.EventHandler(this.btnClmVisibleSw_Click);
			// 
			// btnUpdate
			// 
			this.btnUpdate.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.btnUpdate.BackColor = System.Drawing.Color.Transparent;
			this.btnUpdate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnUpdate.BackgroundImage")));
			this.btnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnUpdate.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.linerPanel1.SetHorizontalDock(this.btnUpdate, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.btnUpdate.Image = Properties.Resources.Refresh24;
			this.btnUpdate.Location = new System.Drawing.Point(95, 5);
			this.btnUpdate.Margin = new System.Windows.Forms.Padding(4);
			this.btnUpdate.Name = "btnUpdate";
			this.btnUpdate.Size = new System.Drawing.Size(160, 50);
			this.btnUpdate.TabIndex = 2;
			this.btnUpdate.Text = "||更新||";
			this.linerPanel1.SetVerticalDock(this.btnUpdate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
			// 
			// pnlGrid
			// 
			this.pnlGrid.Controls.Add(this.pnlGraph);
			this.pnlGrid.Controls.Add(this.splitter);
			this.pnlGrid.Controls.Add(this.dgv);
			this.pnlGrid.Controls.Add(this.linerPanel4);
			this.pnlGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlGrid.Location = new System.Drawing.Point(0, 0);
			this.pnlGrid.Margin = new System.Windows.Forms.Padding(4);
			this.pnlGrid.Name = "pnlGrid";
			this.pnlGrid.Size = new System.Drawing.Size(824, 873);
			this.pnlGrid.TabIndex = 2;
			this.pnlGrid.Visible = false;
			// 
			// pnlGraph
			// 
			this.pnlGraph.Controls.Add(this.graph);
			this.pnlGraph.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlGraph.Location = new System.Drawing.Point(0, 34);
			this.pnlGraph.Name = "pnlGraph";
			this.pnlGraph.Padding = new System.Windows.Forms.Padding(0, 2, 0, 0);
			this.pnlGraph.Size = new System.Drawing.Size(824, 397);
			this.pnlGraph.TabIndex = 5;
			// 
			// graph
			// 
			this.graph.Dock = System.Windows.Forms.DockStyle.Fill;
			this.graph.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.graph.Location = new System.Drawing.Point(0, 2);
			this.graph.Name = "graph";
			this.graph.SelectedIndex = 0;
			this.graph.Size = new System.Drawing.Size(824, 395);
			this.graph.TabIndex = 0;
			// 
			// splitter
			// 
			this.splitter.BackColor = System.Drawing.Color.Transparent;
			this.splitter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("splitter.BackgroundImage")));
			this.splitter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom;
			this.splitter.CanExpand = true;
			this.splitter.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.splitter.Location = new System.Drawing.Point(0, 431);
			this.splitter.MinSize = 0;
			this.splitter.MouseOverBackColor = System.Drawing.Color.Empty;
			this.splitter.Name = "splitter";
			this.splitter.Size = new System.Drawing.Size(824, 10);
			this.splitter.TabIndex = 0;
			this.splitter.TabStop = false;
			// 
			// dgv
			// 
			this.dgv.AllowUserToAddRows = false;
			this.dgv.AllowUserToDeleteRows = false;
			this.dgv.AllowUserToResizeRows = false;
			alternatingCellStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(224)))), ((int)(((byte)(192)))));
			this.dgv.AlternatingRowsDefaultCellStyle = alternatingCellStyle;
			this.dgv.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
			this.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.dgv.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
			this.dgv.ColumnHeadersHeight = 30;
			this.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
			defaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
			defaultCellStyle.BackColor = System.Drawing.SystemColors.Window;
			defaultCellStyle.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			defaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlText;
			defaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
			defaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
			defaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
			this.dgv.DefaultCellStyle = defaultCellStyle;
			this.dgv.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.dgv.DoubleBuffered = true;
			this.dgv.HideSelection = false;
			this.dgv.Location = new System.Drawing.Point(0, 441);
			this.dgv.Margin = new System.Windows.Forms.Padding(4);
			mouseOverCellStyle.BackColor = System.Drawing.Color.Empty;
			mouseOverCellStyle.ColumnFrozenIgnore = false;
			mouseOverCellStyle.ForeColor = System.Drawing.Color.Empty;
			mouseOverCellStyle.RowFrozenIgnore = true;
			mouseOverCellStyle.SelectionBackColor = System.Drawing.Color.Empty;
			mouseOverCellStyle.SelectionForeColor = System.Drawing.Color.Empty;
			mouseOverCellStyle.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.Row;
			this.dgv.MouseOverCellStyle = mouseOverCellStyle;
			this.dgv.MultiSelect = false;
			this.dgv.Name = "dgv";
			this.dgv.ReadOnlyCellSkip = false;
			this.dgv.RowHeadersVisible = false;
			this.dgv.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing;
			this.dgv.RowTemplate.Height = 30;
			this.dgv.RowTemplate.ReadOnly = true;
			this.dgv.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.False;
			this.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
			this.dgv.Size = new System.Drawing.Size(824, 432);
			sortOption.ValueEmptyIsLast = false;
			this.dgv.SortOption = sortOption;
			this.dgv.TabIndex = 0;
			this.dgv.TabStop = false;
			this.dgv.UseEditMenu = false;
			this.dgv.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Flat;
			this.dgv.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvCuttingCondition_CellMouseDoubleClick);
			this.dgv.SelectionChanged += new System.EventHandler(this.dgvCuttingCondition_SelectionChanged);
			// 
			// linerPanel4
			// 
			this.linerPanel4.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.linerPanel4.Controls.Add(this.pageSelector);
			this.linerPanel4.Controls.Add(this.lblSearchCount);
			this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel4.Header.FontSize = 0F;
			this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel4.Header.Text = "";
			this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel4.Header.Visible = false;
			this.linerPanel4.Header.Width = 150;
			this.linerPanel4.Location = new System.Drawing.Point(0, 0);
			this.linerPanel4.Name = "linerPanel4";
			this.linerPanel4.Padding = new System.Windows.Forms.Padding(2);
			this.linerPanel4.Size = new System.Drawing.Size(824, 34);
			this.linerPanel4.TabIndex = 3;
			this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel4.UnderlineVisible = false;
			// 
			// pageSelector
			// 
			this.pageSelector.ChangePage = null;
			this.linerPanel4.SetHorizontalDock(this.pageSelector, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
			this.pageSelector.IgnoreClick = false;
			this.pageSelector.Location = new System.Drawing.Point(2, 2);
			this.pageSelector.Margin = new System.Windows.Forms.Padding(0);
			this.pageSelector.MaxDisplayPageNum = 5;
			this.pageSelector.Name = "pageSelector";
			this.pageSelector.Size = new System.Drawing.Size(820, 30);
			this.pageSelector.TabIndex = 1;
			this.linerPanel4.SetVerticalDock(this.pageSelector, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// lblSearchCount
			// 
			this.lblSearchCount.AutoSize = true;
			this.lblSearchCount.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.linerPanel4.SetHorizontalDock(this.lblSearchCount, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
			this.lblSearchCount.Location = new System.Drawing.Point(822, 9);
			this.lblSearchCount.Name = "lblSearchCount";
			this.lblSearchCount.Size = new System.Drawing.Size(0, 16);
			this.lblSearchCount.TabIndex = 2;
			this.lblSearchCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.linerPanel4.SetVerticalDock(this.lblSearchCount, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// editor
			// 
			this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
			this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
			this.editor.Validate += new System.EventHandler(this.editor_Validate);
			// 
			// linerPanel1
			// 
			this.linerPanel1.Controls.Add(this.btnUpdate);
			this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.linerPanel1.Header.FontSize = 0F;
			this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel1.Header.Text = "";
			this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel1.Header.Visible = false;
			this.linerPanel1.Header.Width = 150;
			this.linerPanel1.Location = new System.Drawing.Point(0, 47);
			this.linerPanel1.Name = "linerPanel1";
			this.linerPanel1.Size = new System.Drawing.Size(350, 60);
			this.linerPanel1.TabIndex = 3;
			this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel1.UnderlineVisible = false;
			// 
			// linerPanel5
			// 
			this.linerPanel5.Controls.Add(this.panel11);
			this.linerPanel5.Controls.Add(this.panel31);
			this.linerPanel5.Controls.Add(this.panel4);
			this.linerPanel5.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.linerPanel5.Header.FontSize = 0F;
			this.linerPanel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel5.Header.Text = "";
			this.linerPanel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel5.Header.Visible = false;
			this.linerPanel5.Header.Width = 150;
			this.linerPanel5.Location = new System.Drawing.Point(0, 46);
			this.linerPanel5.Name = "linerPanel5";
			this.linerPanel5.Size = new System.Drawing.Size(350, 1);
			this.linerPanel5.TabIndex = 4;
			this.linerPanel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel5.UnderlineVisible = false;
			// 
			// panel11
			// 
			this.panel11.BackColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel5.SetHorizontalDock(this.panel11, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
			this.panel11.Location = new System.Drawing.Point(10, 0);
			this.panel11.Name = "panel11";
			this.panel11.Size = new System.Drawing.Size(330, 1);
			this.panel11.TabIndex = 0;
			this.linerPanel5.SetVerticalDock(this.panel11, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// panel31
			// 
			this.linerPanel5.SetHorizontalDock(this.panel31, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
			this.panel31.Location = new System.Drawing.Point(340, 0);
			this.panel31.Name = "panel31";
			this.panel31.Size = new System.Drawing.Size(10, 1);
			this.panel31.TabIndex = 0;
			this.linerPanel5.SetVerticalDock(this.panel31, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// panel4
			// 
			this.linerPanel5.SetHorizontalDock(this.panel4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.panel4.Location = new System.Drawing.Point(0, 0);
			this.panel4.Name = "panel4";
			this.panel4.Size = new System.Drawing.Size(10, 1);
			this.panel4.TabIndex = 0;
			this.linerPanel5.SetVerticalDock(this.panel4, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// linerPanel6
			// 
			this.linerPanel6.Controls.Add(this.linerPanel7);
			this.linerPanel6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.linerPanel6.Header.FontSize = 0F;
			this.linerPanel6.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel6.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel6.Header.Text = "";
			this.linerPanel6.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel6.Header.Visible = false;
			this.linerPanel6.Header.Width = 150;
			this.linerPanel6.Location = new System.Drawing.Point(0, 0);
			this.linerPanel6.Name = "linerPanel6";
			this.linerPanel6.Size = new System.Drawing.Size(350, 46);
			this.linerPanel6.TabIndex = 5;
			this.linerPanel6.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel6.UnderlineVisible = false;
			// 
			// linerPanel7
			// 
			this.linerPanel7.Controls.Add(this.chkAutoUpdate);
			this.linerPanel7.Controls.Add(this.btnReset);
			this.linerPanel7.Header.FontSize = 0F;
			this.linerPanel7.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel7.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel7.Header.Text = "";
			this.linerPanel7.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel7.Header.Visible = false;
			this.linerPanel7.Header.Width = 150;
			this.linerPanel6.SetHorizontalDock(this.linerPanel7, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.linerPanel7.Location = new System.Drawing.Point(34, 0);
			this.linerPanel7.Name = "linerPanel7";
			this.linerPanel7.Size = new System.Drawing.Size(283, 46);
			this.linerPanel7.TabIndex = 8;
			this.linerPanel7.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel7.UnderlineVisible = false;
			this.linerPanel6.SetVerticalDock(this.linerPanel7, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// chkAutoUpdate
			// 
			this.chkAutoUpdate.AutoSize = true;
			this.chkAutoUpdate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("chkAutoUpdate.BackgroundImage")));
			this.chkAutoUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.chkAutoUpdate.FillColor = System.Drawing.Color.Transparent;
			this.chkAutoUpdate.FillColor2 = System.Drawing.Color.Transparent;
			this.linerPanel7.SetHorizontalDock(this.chkAutoUpdate, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.chkAutoUpdate.Location = new System.Drawing.Point(167, 13);
			this.chkAutoUpdate.Name = "chkAutoUpdate";
			this.chkAutoUpdate.PressColorRate = 80;
			this.chkAutoUpdate.Size = new System.Drawing.Size(90, 20);
			this.chkAutoUpdate.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.chkAutoUpdate.TabIndex = 17;
			this.chkAutoUpdate.Text = "||自動更新||";
			this.chkAutoUpdate.UseVisualStyleBackColor = true;
			this.linerPanel7.SetVerticalDock(this.chkAutoUpdate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// btnReset
			// 
			this.btnReset.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnReset.BackgroundImage")));
			this.btnReset.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnReset.BackgroundSize = 0;
			this.btnReset.DisabledImage = null;
			this.btnReset.EnabledImage = null;
			this.btnReset.FillColor = System.Drawing.Color.Transparent;
			this.btnReset.FillColor2 = System.Drawing.Color.Transparent;
			this.btnReset.FlatAppearance.BorderSize = 0;
			this.btnReset.Font = new System.Drawing.Font("Microsoft Sans Serif", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.linerPanel7.SetHorizontalDock(this.btnReset, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.btnReset.Image = Properties.Resources.Cancel15;
			this.btnReset.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnReset.Location = new System.Drawing.Point(5, 5);
			this.btnReset.Margin = new System.Windows.Forms.Padding(4);
			this.btnReset.Name = "btnReset";
			this.btnReset.Size = new System.Drawing.Size(130, 36);
			this.btnReset.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnReset.TabIndex = 18;
			this.btnReset.Text = "||条件クリア||";
			this.btnReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnReset.UseVisualStyleBackColor = true;
			this.linerPanel7.SetVerticalDock(this.btnReset, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.btnReset.Click += new System.EventHandler(this.btnReset_Click);
			// 
			// btnOutToExcel
			// 
			this.btnOutToExcel.AutoSize = true;
			this.btnOutToExcel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnOutToExcel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOutToExcel.BackgroundImage")));
			this.btnOutToExcel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnOutToExcel.BackgroundSize = 0;
			this.btnOutToExcel.DisabledImage = null;
			this.btnOutToExcel.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnOutToExcel.EnabledImage = null;
			this.btnOutToExcel.FillColor = System.Drawing.Color.Transparent;
			this.btnOutToExcel.FillColor2 = System.Drawing.Color.Transparent;
			this.btnOutToExcel.FlatAppearance.BorderSize = 0;
			this.btnOutToExcel.Image = ((System.Drawing.Image)(resources.GetObject("btnOutToExcel.Image")));
			this.btnOutToExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnOutToExcel.Location = new System.Drawing.Point(195, 2);
			this.btnOutToExcel.Margin = new System.Windows.Forms.Padding(4);
			this.btnOutToExcel.Name = "btnOutToExcel";
			this.btnOutToExcel.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnOutToExcel.Size = new System.Drawing.Size(217, 30);
			this.btnOutToExcel.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnOutToExcel.TabIndex = 2;
			this.btnOutToExcel.Text = "||検索結果EXCEL出力||";
			this.btnOutToExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnOutToExcel.UseVisualStyleBackColor = true;
			this.btnOutToExcel.Click += new System.EventHandler(this.btnOutToExcel_Click);
			// 
			// btnAllProcessDataExport
			// 
			this.btnAllProcessDataExport.AutoSize = true;
			this.btnAllProcessDataExport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnAllProcessDataExport.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnAllProcessDataExport.BackgroundImage")));
			this.btnAllProcessDataExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnAllProcessDataExport.BackgroundSize = 0;
			this.btnAllProcessDataExport.DisabledImage = null;
			this.btnAllProcessDataExport.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnAllProcessDataExport.EnabledImage = null;
			this.btnAllProcessDataExport.FillColor = System.Drawing.Color.Transparent;
			this.btnAllProcessDataExport.FillColor2 = System.Drawing.Color.Transparent;
			this.btnAllProcessDataExport.FlatAppearance.BorderSize = 0;
			this.btnAllProcessDataExport.Image = ((System.Drawing.Image)(resources.GetObject("btnAllProcessDataExport.Image")));
			this.btnAllProcessDataExport.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnAllProcessDataExport.Location = new System.Drawing.Point(412, 2);
			this.btnAllProcessDataExport.Margin = new System.Windows.Forms.Padding(4);
			this.btnAllProcessDataExport.Name = "btnAllProcessDataExport";
			this.btnAllProcessDataExport.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnAllProcessDataExport.Size = new System.Drawing.Size(254, 30);
			this.btnAllProcessDataExport.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnAllProcessDataExport.TabIndex = 3;
			this.btnAllProcessDataExport.Text = "||工程データEXCEL一括出力||";
			this.btnAllProcessDataExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnAllProcessDataExport.UseVisualStyleBackColor = true;
			this.btnAllProcessDataExport.Click += new System.EventHandler(this.btnAllProcessDataExport_Click);
			// 
			// outputShortcutFileCtrl
			// 
			this.outputShortcutFileCtrl.Dock = System.Windows.Forms.DockStyle.Left;
			this.outputShortcutFileCtrl.FlatButtonEnabled = false;
			this.outputShortcutFileCtrl.Location = new System.Drawing.Point(155, 2);
			this.outputShortcutFileCtrl.Name = "outputShortcutFileCtrl";
			this.outputShortcutFileCtrl.Size = new System.Drawing.Size(40, 30);
			this.outputShortcutFileCtrl.TabIndex = 11;
			this.outputShortcutFileCtrl.TextVisible = false;
			this.outputShortcutFileCtrl.OutputShortcut += new System.EventHandler(this.outputShortcutFileCtrl_OutputShortcut);
			// 
			// btnToolWebSearch
			// 
			this.btnToolWebSearch.AutoSize = true;
			this.btnToolWebSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnToolWebSearch.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnToolWebSearch.BackgroundImage")));
			this.btnToolWebSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnToolWebSearch.BackgroundSize = 0;
			this.btnToolWebSearch.DisabledImage = null;
			this.btnToolWebSearch.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnToolWebSearch.EnabledImage = null;
			this.btnToolWebSearch.FillColor = System.Drawing.Color.Transparent;
			this.btnToolWebSearch.FillColor2 = System.Drawing.Color.Transparent;
			this.btnToolWebSearch.FlatAppearance.BorderSize = 0;
			this.btnToolWebSearch.Image = ((System.Drawing.Image)(resources.GetObject("btnToolWebSearch.Image")));
			this.btnToolWebSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnToolWebSearch.Location = new System.Drawing.Point(666, 2);
			this.btnToolWebSearch.Margin = new System.Windows.Forms.Padding(4);
			this.btnToolWebSearch.Name = "btnToolWebSearch";
			this.btnToolWebSearch.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnToolWebSearch.Size = new System.Drawing.Size(169, 30);
			this.btnToolWebSearch.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnToolWebSearch.TabIndex = 12;
			this.btnToolWebSearch.Text = "||工具情報検索||";
			this.btnToolWebSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnToolWebSearch.UseVisualStyleBackColor = true;
			this.btnToolWebSearch.Click += new System.EventHandler(this.btnToolWebSearch_Click);
			// 
			// configEditor
			// 
			this.configEditor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.configEditor.Config = null;
			this.configEditor.Dock = System.Windows.Forms.DockStyle.Top;
			this.configEditor.IsPlacedOnNonMainForm = false;
			this.configEditor.Location = new System.Drawing.Point(6, 6);
			this.configEditor.Name = "configEditor";
			this.configEditor.Size = new System.Drawing.Size(321, 6000);
			this.configEditor.TabIndex = 0;
			this.configEditor.CtlChange += new System.EventHandler<Ralvero.Common.UI.ConfigCtlChangeEventArgs>(this.configEditor_CtlChange);
			// 
			// btnExportDisplayedPhotoFiles
			// 
			this.btnExportDisplayedPhotoFiles.AutoSize = true;
			this.btnExportDisplayedPhotoFiles.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnExportDisplayedPhotoFiles.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnExportDisplayedPhotoFiles.BackgroundImage")));
			this.btnExportDisplayedPhotoFiles.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnExportDisplayedPhotoFiles.BackgroundSize = 0;
			this.btnExportDisplayedPhotoFiles.DisabledImage = null;
			this.btnExportDisplayedPhotoFiles.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnExportDisplayedPhotoFiles.EnabledImage = null;
			this.btnExportDisplayedPhotoFiles.FillColor = System.Drawing.Color.Transparent;
			this.btnExportDisplayedPhotoFiles.FillColor2 = System.Drawing.Color.Transparent;
			this.btnExportDisplayedPhotoFiles.FlatAppearance.BorderSize = 0;
			this.btnExportDisplayedPhotoFiles.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnExportDisplayedPhotoFiles.Location = new System.Drawing.Point(835, 2);
			this.btnExportDisplayedPhotoFiles.Margin = new System.Windows.Forms.Padding(4);
			this.btnExportDisplayedPhotoFiles.Name = "btnExportDisplayedPhotoFiles";
			this.btnExportDisplayedPhotoFiles.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnExportDisplayedPhotoFiles.Size = new System.Drawing.Size(186, 30);
			this.btnExportDisplayedPhotoFiles.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnExportDisplayedPhotoFiles.TabIndex = 13;
			this.btnExportDisplayedPhotoFiles.Text = "||撮影データ一括出力||";
			this.btnExportDisplayedPhotoFiles.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnExportDisplayedPhotoFiles.UseVisualStyleBackColor = true;
			this.btnExportDisplayedPhotoFiles.Click += new System.EventHandler(this.btnExportDisplayedPhotoFiles_Click);
			// 
			// editDashboardCtrl
			// 
			this.editDashboardCtrl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.editDashboardCtrl.Dock = System.Windows.Forms.DockStyle.Left;
			this.editDashboardCtrl.Location = new System.Drawing.Point(1021, 2);
			this.editDashboardCtrl.Name = "editDashboardCtrl";
			this.editDashboardCtrl.Size = new System.Drawing.Size(40, 30);
			this.editDashboardCtrl.TabIndex = 14;
			this.editDashboardCtrl.EditDashboard += new System.EventHandler(this.editDashboardCtrl_EditDashboard);
			// 
			// autoUpdateTimer
			// 
			this.autoUpdateTimer.Interval = 1000;
			this.autoUpdateTimer.Tick += new System.EventHandler(this.autoUpdateTimer_Tick);
			// 
			// HistoryDataSearchForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.ClientSize = new System.Drawing.Size(1184, 911);
			this.ConfigPanelWidth = 350;
			this.ConfigTitle = "||検索条件||";
			this.ConfigToolPanelHeight = 107;
			this.Margin = new System.Windows.Forms.Padding(4);
			this.Name = "HistoryDataSearchForm";
			this.Text = "||過去データ検索||";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.HistoryDataSearchForm_FormClosed);
			this.Load += new System.EventHandler(this.HistoryDataSearchForm_Load);
			this.pnlConfig.ResumeLayout(false);
			this.pnlTool.ResumeLayout(false);
			this.pnlTool.PerformLayout();
			this.pnlMain.ResumeLayout(false);
			this.pnlConfigTool.ResumeLayout(false);
			this.pnlGrid.ResumeLayout(false);
			this.pnlGraph.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.dgv)).EndInit();
			this.linerPanel4.ResumeLayout(false);
			this.linerPanel4.PerformLayout();
			this.linerPanel1.ResumeLayout(false);
			this.linerPanel5.ResumeLayout(false);
			this.linerPanel6.ResumeLayout(false);
			this.linerPanel7.ResumeLayout(false);
			this.linerPanel7.PerformLayout();
			this.ResumeLayout(false);
		}

		/// <summary>
		/// For each message type, the property names of the grid and Excel columns that are shown.
		/// InitConfig replaces this with the config's own dictionary.
		/// </summary>
		private Dictionary<MessageType, HashSet<string>> _displayInfo = new Dictionary<MessageType, HashSet<string>>();

		/// <summary>
		/// True after a new search or reset, so that the next draw rebuilds the page selector from
		/// the hit count.
		/// </summary>
		private bool _initSelector;

		private int _maxPageCount;

		/// <summary>
		/// Compared against the exception type names from ChangePageWithoutAsync to choose the
		/// friendly SQL error text.
		/// </summary>
		private const string SqlExceptionFullName = "System.Data.SqlClient.SqlException";

		private System.ComponentModel.IContainer components;

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnClmVisibleSw;

		private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnUpdate;

		private System.Windows.Forms.Panel pnlGrid;

		private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgv;

		private System.Windows.Forms.Label lblSearchCount;

		private Ralvero.VALVARIO.KMV.Controls.PageSelector pageSelector;

		private Ralvero.Common.UI.Editor editor;

		private Ralvero.VALVARIO.KMLib.Controls.KmSplitter splitter;

		private System.Windows.Forms.Panel pnlGraph;

		private Ralvero.VALVARIO.KMV.Controls.HistoryDataSearchGraphCtrl graph;

		private Ralvero.Common.UI.LinerPanel linerPanel4;

		private Ralvero.Common.UI.LinerPanel linerPanel1;

		private Ralvero.Common.UI.LinerPanel linerPanel5;

		private System.Windows.Forms.Panel panel11;

		private System.Windows.Forms.Panel panel31;

		private System.Windows.Forms.Panel panel4;

		private Ralvero.Common.UI.LinerPanel linerPanel6;

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOutToExcel;

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnAllProcessDataExport;

		private Ralvero.VALVARIO.KMLib.Controls.OutputShortcutFileCtrl outputShortcutFileCtrl;

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnToolWebSearch;

		/// <summary>
		/// Holds one condition per message type and runs the actual queries through GetData.
		/// </summary>
		private HistoryDataSearchConditionEditor configEditor;

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnExportDisplayedPhotoFiles;

		private Ralvero.VALVARIO.KMLib.AppDashBoards.EditDashboardCtrl editDashboardCtrl;

		private Ralvero.Common.UI.LinerPanel linerPanel7;

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnReset;

		private Ralvero.VALVARIO.KMLib.Controls.KmCheckBox chkAutoUpdate;

		private System.Windows.Forms.Timer autoUpdateTimer;

		/// <summary>
		/// Passed to HistoryDataMenu when a row is double-clicked.
		/// </summary>
		private Dictionary<QualityDataKey, bool> IsExistQualityDatas { get; set; } = new Dictionary<QualityDataKey, bool>();

		public WeldingCoefficient WeldingCoefficient
		{
			get
			{
				return this.configEditor.WeldingCoefficient;
			}
		}

		private ConfigBase CurrentCondition
		{
			get
			{
				return this.configEditor.GetCurrentCondition();
			}
		}

		/// <summary>
		/// Set by Init(seq, types), or created by CreateDefaultSeq in Init when none was given.
		/// </summary>
		public AppDashboardSeq DashboardSeq { get; private set; }

		public bool IsAutoLoadDrawForm
		{
			get
			{
				return false;
			}
		}

		private HistorySearchDashboardConfig DashboardConfig { get; set; }

		/// <summary>
		/// Dashboard mode means only that DashboardConfig is set, which happens only in Init(seq,
		/// types).
		/// </summary>
		private bool IsDashboardApp
		{
			get
			{
				return this.DashboardConfig != null;
			}
		}

		/// <summary>
		/// Null outside dashboard mode. SetSplitPosition and the AppValuesFunc lambda depend on
		/// that to fall back to defaults.
		/// </summary>
		private AppValuesConfig DashboardAppValues
		{
			get
			{
				if (!this.IsDashboardApp)
				{
					return null;
				}
				return this.DashboardConfig.AppValues;
			}
		}

		/// <summary>
		/// Null until the first search. autoUpdateTimer_Tick does nothing while it is null.
		/// </summary>
		private Stopwatch UpdateElapsedTime { get; set; }

		/// <summary>
		/// Numeric ids into the HistoryDataSearchView resource section, read through the R overload
		/// of ResStr.
		/// </summary>
		private enum R
		{
			FormTitle = 1,
			ClearCondition = 2,
			Operations = 3,
			ColumnVisibilitySetting = 4,
			OutputToExcel = 5,
			Update = 6,
			SearchCondition = 7
		}
	}
}
