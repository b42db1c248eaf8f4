using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>
	/// The search condition editor of the history window: it holds one condition per history type
	/// (each handled by its IHistoryDataSearchConditionEditor implementation) and shows the
	/// controls of the type chosen in the type box.
	/// </summary>
	public partial class HistoryDataSearchConditionEditor
	{
		/// <summary>What the editor does with the condition of one type (the interface members of that type).</summary>
		private class ConditionHandler
		{
			public MessageType Type;
			public ConfigBase Config;
			public System.Action ConfigToCtl;
			public System.Action CtlToConfig;
			public Func<int, int, bool, (IList, int, string)> GetData;
			public System.Action SetConditionVisibility;
			public System.Action Reset;
			public System.Action Validate;
		}

		private readonly Dictionary<MessageType, ConditionHandler> _handlers = new Dictionary<MessageType, ConditionHandler>();

		private readonly Lazy<List<string>> _dbToolType;

		private List<string> _fullAccessMcIds = new List<string>();

		private List<MachineInfo> _selectedMcInfos = new List<MachineInfo>();

		public HistoryDataSearchConditionEditor()
		{
			InitializeComponent();
			_dbToolType = new Lazy<List<string>>(() => Program.DbManager.ToolInfos.Paths.SelectMany(x => x.Items).Select(x => x.Type).Where(x => x.IsNullOrEmpty().Not()).Distinct().ToList());

			Add<AggregateSearchCondition>(this);
			Add<CraneInspectionSearchCondition>(this);
			Add<HobSearchCondition>(this);
			Add<ConsumableChangeSearchCondition>(this);
			Add<ProcessRecordSearchCondition>(this);
			Add<McIndicatorDataSearchCondition>(this);
			Add<PhotoSearchCondition>(this);
			Add<AiAlarmSearchCondition>(this);
			Add<AlarmSearchCondition>(this);
			Add<AnonymousCuttingConditionSearchCondition>(this);
			Add<CuttingChipsChangeSearchCondition>(this);
			Add<CuttingConditionSearchCondition>(this);
			Add<LatestCuttingConditionSearchCondition>(this);
			Add<LatestWeldingConditionSearchCondition>(this);
			Add<McPowerOnOffSearchCondition>(this);
			Add<MeasStartEndSearchCondition>(this);
			Add<ProcessEndSearchCondition>(this);
			Add<ProcessPauseSearchCondition>(this);
			Add<ProcessStartSearchCondition>(this);
			Add<ProcessStopSearchCondition>(this);
			Add<ProductionVolumeSearchCondition>(this);
			Add<ToolingListSearchCondition>(this);
			Add<WeldingConditionSearchCondition>(this);

			// The string selectors open their pickers through the functions in HistoryDataSearchConditionEditor.Selectors.cs.
			toolSelectCtrl.SelectItemsFunc = SelectToolNames;
			toolNoSelectCtrl.SelectItemsFunc = SelectToolNos;
			chkModalGCodeSelect.SelectItemsFunc = SelectModalGCodes;
			toolTypeSelectCtrl.SelectItemsFunc = SelectToolTypes;
			processNameSelectCtrl.SelectItemsFunc = SelectProcessNames;
			productionPlanIdSelectCtrl.SelectItemsFunc = SelectProductionPlanIds;
			cameraNameSelectCtrl.SelectItemsFunc = SelectCameraNames;
			DataNameSelectCtrl.SelectItemsFunc = SelectDataNames;
			mcIndicatorNameSelectCtrl.SelectItemsFunc = SelectMcIndicatorNames;
			ctrlToolModelNoSelect.SelectItemsFunc = SelectToolModelNos;
			ctrlToolHolderNoSelect.SelectItemsFunc = SelectToolHolderNos;
			ctrlToolArborNoSelect.SelectItemsFunc = SelectToolArborNos;
			consumableNameSelectCtrl.SelectItemsFunc = SelectConsumableNames;
			workPartsNoSelectCtrl.SelectItemsFunc = () => AnyClass.SelectItems(this, workPartsNoSelectCtrl.Text, workPartsNoSelectCtrl.GetItems());

			// The label lists: the button edits the list and the label shows it.
			AddListSelect(btnWorkId, lblSelectedWorkId, chkWorkId, () => SelectedWorkIds, x => SelectedWorkIds = x);
			AddListSelect(btnWorkPartsName, lblSelectedWorkPartsName, chkWorkPartsName, () => SelectedWorkPartsNames, x => SelectedWorkPartsNames = x);
			AddListSelect(btnMainProgram, lblSelectedMainProgram, chkMainProgram, () => SelectedMainPrograms, x => SelectedMainPrograms = x);
			AddListSelect(btnAlarmNo, lblSelectedAlarmNo, chkAlarmNo, () => SelectedAlarmNos, x => SelectedAlarmNos = x);
			AddListSelect(btnAlarmContent, lblSelectedAlarmContent, chkAlarmContent, () => SelectedAlarmContents, x => SelectedAlarmContents = x);
			AddListSelect(btnPauseFactor, lblSelectedPauseFactor, chkPauseFactor, () => SelectedPauseFactors, x => SelectedPauseFactors = x);
			AddListSelect(btnLearningResultNameSelect, lblLearningResultNameSelect, null, () => SelectedLearningResultNames, x => SelectedLearningResultNames = x);
			btnMcSelect.Click += (_, _) =>
			{
				var picked = Mcs.SelectItems(FindForm(), SelectedMcInfos, false, int.MaxValue, true, null);
				if (picked == null) return;
				SelectedMcInfos = picked;
				pnlMcSearch.TitleChecked = true;
				OnCtlChange(btnMcSelect);
			};
			cboMessageType.SelectedIndexChanged += (_, _) =>
			{
				if (_initFlag) return;
				ShowCurrentType();
				OnCtlChange(cboMessageType);
			};
		}

		private void Add<T>(IHistoryDataSearchConditionEditor<T> e) where T : ConfigBase
		{
			_handlers[e.Type] = new ConditionHandler
			{
				Type = e.Type,
				Config = e.Config,
				ConfigToCtl = e.ConfigToCtl,
				CtlToConfig = e.CtlToConfig,
				GetData = e.GetData,
				SetConditionVisibility = e.SetConditionVisibility,
				Reset = e.Reset,
				Validate = e.Validate,
			};
		}

		private void AddListSelect(Button button, Label label, CheckBox check, Func<List<string>> get, Action<List<string>> set)
		{
			button.Click += (_, _) =>
			{
				var title = check?.Text ?? label.Text;
				var picked = AnyClass.SelectItems(this, title, get());
				set(picked);
				label.Text = picked.JoinStr(", ");
				if (check != null) check.Checked = picked.Count > 0;
				OnCtlChange(button);
			};
		}

		private ConditionHandler GetHandler(MessageType type)
		{
			if (_handlers.TryGetValue(type, out var h)) return h;
			return HistoryDataSearchHelper.SameConditionTypes.TryGetValue(type, out var same) ? _handlers.ValueOrDefault(same) : null;
		}

		private ConditionHandler CurrentHandler => GetHandler(CurrentMessageType);

		#region What the history window uses

		/// <summary>The types the window searches (filled before Init).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public List<MessageType> MessageTypes { get; } = new List<MessageType>();

		/// <summary>The type chosen in the type box.</summary>
		[Browsable(false)]
		public MessageType CurrentMessageType
			=> cboMessageType.SelectedIndex >= 0 && cboMessageType.SelectedIndex < MessageTypes.Count
				? MessageTypes[cboMessageType.SelectedIndex]
				: MessageTypes.FirstOrDefault();

		/// <summary>The condition the designer may set (the editor edits its own conditions).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ConfigBase Config { get; set; }

		/// <summary>The editor is placed on a window other than the history window (e.g. a data export).</summary>
		public bool IsPlacedOnNonMainForm { get; set; }

		/// <summary>The machines the user can see.</summary>
		[Browsable(false)]
		public List<MachineInfo> Mcs { get; private set; } = new List<MachineInfo>();

		/// <summary>The condition of each history type of the window.</summary>
		[Browsable(false)]
		public Dictionary<MessageType, ConfigBase> Conditions
			=> MessageTypes.Distinct().Select(x => (x, h: GetHandler(x))).Where(x => x.h != null).ToDictionary(x => x.x, x => x.h.Config);

		public ConfigBase GetCondition(MessageType type) => GetHandler(type)?.Config;

		public ConfigBase GetCurrentCondition() => GetCondition(CurrentMessageType);

		/// <summary>Reads the machines and shows the first type.</summary>
		public void Init()
		{
			if (Program.IsDesignMode) return;
			(Mcs, _fullAccessMcIds) = Program.DbManager.GetAllMcInfosAndFullAccessMcIds(false, false);
			dateRangeCtrl.Min = new DateTime(2000, 1, 1);
			_initFlag = true;
			try
			{
				cboMessageType.Items.Clear();
				cboMessageType.Items.AddRange(MessageTypes.Select(x => (object)x.Name(null)).ToArray());
				if (cboMessageType.Items.Count > 0) cboMessageType.SelectedIndex = 0;
				// The type box is only worth showing when the window searches more than one type.
				pnlMessageType.Visible = MessageTypes.Count > 1;
			}
			finally
			{
				_initFlag = false;
			}
			ShowCurrentType();
		}

		/// <summary>The editor searches the one type with a copy of the condition (a data export, a dashboard).</summary>
		public void InitTypeAndCondition(MessageType type, ConfigBase condition)
		{
			var handler = GetHandler(type) ?? _handlers.Values.FirstOrDefault(x => x.Config.GetType() == condition.GetType());
			if (handler == null) Program.ThrowException(new ArgumentOutOfRangeException(nameof(type), type, null), "");
			_handlers[type] = handler;
			handler.Config.CopyFrom(condition);
			MessageTypes.Clear();
			MessageTypes.Add(type);
			Init();
		}

		/// <summary>Sets the condition on screen back to its defaults.</summary>
		public void ResetCondition()
		{
			var h = CurrentHandler;
			if (h == null) return;
			h.Reset();
			h.ConfigToCtl();
		}

		public void ConfigToCtl()
		{
			_initFlag = true;
			try
			{
				CurrentHandler?.ConfigToCtl();
			}
			finally
			{
				_initFlag = false;
			}
		}

		public void CtlToConfig() => CurrentHandler?.CtlToConfig();

		public void ValidateConfig() => CurrentHandler?.Validate();

		public (IList, int, string) GetData(MessageType type, int offset, int limit, bool forGrid)
		{
			var h = GetHandler(type);
			if (h == null) return (new List<ColumnsBase>(), 0, "");
			return h.GetData(offset, limit, forGrid);
		}

		/// <summary>Takes the conditions saved at the last close.</summary>
		public void CopyFromSearches(SearchesConfig searches)
		{
			foreach (var (type, condition) in Conditions)
			{
				if (searches.Conditions.TryGetValue(type, out var saved) && saved.GetType() == condition.GetType())
				{
					condition.CopyFrom(saved);
				}
				else if (searches.Texts.TryGetValue(type.ToString(), out var text))
				{
					condition.ReadConfigString(text);
				}
			}
		}

		/// <summary>Keeps the conditions for the next time the types are opened.</summary>
		public void CopyToSearches(SearchesConfig searches)
		{
			foreach (var (type, condition) in Conditions)
			{
				searches.Conditions[type] = condition.Clone();
			}
		}

		/// <summary>The first machine chosen in the process-end condition.</summary>
		public string SelectedMcIdAtProcessEnd => (GetCondition(MessageType.ProcessEnd) as IMcIdSelectableCondition)?.SelectedMcIdList?.FirstOrDefault();

		/// <summary>The user may open everything of the machine (a machine of the own company).</summary>
		public bool IsFullAccessMcId(string mcId) => _fullAccessMcIds.Contains(mcId);

		public (DateTime, DateTime) CurrentDateRange => dateRangeCtrl.GetValue();

		public bool McInfoSearchEnabled => pnlMcSearch.TitleChecked;

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public List<MachineInfo> SelectedMcInfos
		{
			get => _selectedMcInfos.ToList();
			set
			{
				_selectedMcInfos = value?.ToList() ?? new List<MachineInfo>();
				labelSelectedMc.Text = _selectedMcInfos.Select(x => x.Name).JoinStr(", ");
			}
		}

		/// <summary>Per machine id: the server holds 3D data of the machine's parts.</summary>
		public Dictionary<string, bool> ExistParts3DData { get; } = new Dictionary<string, bool>();

		/// <summary>Per machine id: the server holds a 3D model of the machine.</summary>
		public Dictionary<string, bool> ExistMachine3DData { get; } = new Dictionary<string, bool>();

		/// <summary>The period by which the alarm graph counts alarms (the period buttons).</summary>
		public AggregateType AggregateForAlarm
			=> rbWeekly.Checked ? AggregateType.Weekly :
				rbMonthly.Checked ? AggregateType.Monthly :
				rb15Min.Checked ? AggregateType.Fraction15Min :
				AggregateType.Daily;

		/// <summary>The welding coefficient of the first machine chosen (null: none chosen).</summary>
		public WeldingCoefficient WeldingCoefficient
		{
			get
			{
				var mc = SelectedMcInfos.FirstOrDefault();
				return mc == null ? null : Program.Service.GetWeldingCoefficient(mc);
			}
		}

		#endregion

		#region What the condition types share

		private List<string> SelectedWorkIds { get; set; } = new List<string>();
		private List<string> SelectedWorkPartsNames { get; set; } = new List<string>();
		private List<string> SelectedMainPrograms { get; set; } = new List<string>();
		private List<string> SelectedAlarmNos { get; set; } = new List<string>();
		private List<string> SelectedAlarmContents { get; set; } = new List<string>();
		private List<string> SelectedPauseFactors { get; set; } = new List<string>();
		private List<string> SelectedLearningResultNames { get; set; } = new List<string>();

		/// <summary>Hides every condition but the shared ones, then lets the type show its own.</summary>
		private void ShowCurrentType()
		{
			SuspendLayout();
			try
			{
				foreach (var ctl in OptionalConditions) ctl.Visible = false;
				CurrentHandler?.SetConditionVisibility();
				ConfigToCtl();
			}
			finally
			{
				ResumeLayout(true);
			}
		}

		/// <summary>Offers the sortable columns of the type's rows and selects the condition's column.</summary>
		private void SetSortColumn<TColumns>(string propertyName, bool ascending) where TColumns : ColumnsBase
		{
			var names = typeof(TColumns).GetProperties(BindingFlags.Public | BindingFlags.Instance)
				.Where(p => p.GetCustomAttribute<GridDisplayAttribute>() is GridDisplayAttribute a && a.IsSortEnable)
				.Select(p => p.Name)
				.ToList();
			sortColumnCtrl.SetColumns(names);
			sortColumnCtrl.PropertyName = names.Contains(propertyName) ? propertyName : names.FirstOrDefault();
			sortColumnCtrl.Ascending = ascending;
		}

		/// <summary>Shows the machines the condition names.</summary>
		private void RefreshSelectedMcInfos(IMcIdSelectableCondition condition)
		{
			var ids = condition.SelectedMcIdList ?? new List<string>();
			SelectedMcInfos = Mcs.Where(x => ids.Contains(x.McId)).ToList();
		}

		private List<string> GetSelectedMcIds() => SelectedMcInfos.Select(x => x.McId).ToList();

		/// <summary>Maps the period, the sort column and the machines of a condition to the controls.</summary>
		private void CommonConfigToCtl<TColumns>(HistorySearchConditionBase c) where TColumns : ColumnsBase
			=> CommonConfigToCtl<TColumns, HistorySearchConditionBase>(c);

		private void CommonConfigToCtl<TColumns, TCondition>(TCondition c) where TColumns : ColumnsBase
			where TCondition : IDateRangeCondition, ISortableCondition, IMcIdSelectableCondition
		{
			dateRangeCtrl.SetValue(c.FromDate, c.ToDate);
			SetSortColumn<TColumns>(c.SortColumn, c.Acending);
			pnlMcSearch.TitleChecked = c.McIdFilterEnabled;
			RefreshSelectedMcInfos(c);
		}

		/// <summary>The reverse of CommonConfigToCtl.</summary>
		private void CommonCtlToConfig<TCondition>(TCondition c) where TCondition : IDateRangeCondition, ISortableCondition, IMcIdSelectableCondition
		{
			(c.FromDate, c.ToDate) = dateRangeCtrl.GetValue();
			c.SortColumn = sortColumnCtrl.PropertyName;
			c.Acending = sortColumnCtrl.Ascending;
			c.McIdFilterEnabled = pnlMcSearch.TitleChecked;
			c.SelectedMcIdList = GetSelectedMcIds();
		}

		/// <summary>Maps the process filters of a condition (work id, part number and name, process, main program) to the controls.</summary>
		private void ProcessFiltersToCtl(IProcessFilterCondition c)
		{
			SetLabelList(chkWorkId, lblSelectedWorkId, c.WorkIdFilterEnabled, SelectedWorkIds = c.SelectedWorkIdList?.ToList() ?? new List<string>());
			workPartsNoSelectCtrl.TitleChecked = c.WorkPartsNoFilterEnabled;
			workPartsNoSelectCtrl.SetItems(c.SelectedWorkPartsNoList);
			SetLabelList(chkWorkPartsName, lblSelectedWorkPartsName, c.WorkPartsNameFilterEnabled, SelectedWorkPartsNames = c.SelectedWorkPartsNameList?.ToList() ?? new List<string>());
			processNameSelectCtrl.TitleChecked = c.ProcessNameFilterEnabled;
			processNameSelectCtrl.SetItems(c.SelectedProcessNameList);
			SetLabelList(chkMainProgram, lblSelectedMainProgram, c.MainProgramFilterEnabled, SelectedMainPrograms = c.SelectedMainProgramList?.ToList() ?? new List<string>());
		}

		/// <summary>The reverse of ProcessFiltersToCtl.</summary>
		// A list is stored, as a copy, only while its filter is on; null otherwise.
		private void ProcessFiltersToConfig(IProcessFilterCondition c)
		{
			c.WorkIdFilterEnabled = chkWorkId.Checked;
			c.SelectedWorkIdList = c.WorkIdFilterEnabled ? SelectedWorkIds.ToList() : null;
			c.WorkPartsNoFilterEnabled = workPartsNoSelectCtrl.TitleChecked;
			c.SelectedWorkPartsNoList = c.WorkPartsNoFilterEnabled ? workPartsNoSelectCtrl.GetItems() : null;
			c.WorkPartsNameFilterEnabled = chkWorkPartsName.Checked;
			c.SelectedWorkPartsNameList = c.WorkPartsNameFilterEnabled ? SelectedWorkPartsNames.ToList() : null;
			c.ProcessNameFilterEnabled = processNameSelectCtrl.TitleChecked;
			c.SelectedProcessNameList = c.ProcessNameFilterEnabled ? processNameSelectCtrl.GetItems() : null;
			c.MainProgramFilterEnabled = chkMainProgram.Checked;
			c.SelectedMainProgramList = c.MainProgramFilterEnabled ? SelectedMainPrograms.ToList() : null;
		}

		/// <summary>Shows the controls of the process filters.</summary>
		private void ShowProcessFilters()
		{
			pnlWorkId.Visible = true;
			workPartsNoSelectCtrl.Visible = true;
			pnlWorkPartsName.Visible = true;
			processNameSelectCtrl.Visible = true;
			pnlMainProgram.Visible = true;
		}

		/// <summary>One page of the server's search result as display rows.</summary>
		private static (IList, int, string) ToData<TRecord, TColumns>(SearchResult<TRecord> result, Func<TRecord, TColumns> toColumns)
			=> (result.ResultList.Select(toColumns).ToList(), result.Count, result.Message);

		#endregion
	}
}
