/*
 * Implements the explicit members of the generic search-condition editor for each history
 * condition type, so one form can drive many different searches. For each type, ConfigToCtl copies
 * its condition object into the filter controls the types share. CtlToConfig copies the controls
 * back into that object. SetConditionVisibility turns on any extra panels the type uses, and
 * GetData hands the object to Program.Service for a paged search whose rows ToData turns into
 * columns. GetData, Validate and Reset read only the condition object, so edits made in the
 * controls reach a search only after CtlToConfig has run. Because the controls are shared,
 * whichever ConfigToCtl ran last decides what they show.
 */
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.DataSources;
using GalleVio.Ai;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;

namespace Ralvero.VALVARIO.KMV.Forms
{
	// The condition types the other parts leave: each maps the shared period, sort column and
	// machines, and the filters its condition holds.
	public partial class HistoryDataSearchConditionEditor
	{
		#region McIndicatorData

		/// <summary>
		/// Reads the controls back into the indicator condition, doing the shared settings first
		/// and then the name filter. The name list is kept only while the filter title is ticked.
		/// When it is unticked the list becomes null, so names left in the picker do not narrow the
		/// search.
		/// </summary>
		void IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.CtlToConfig()
		{
			var config = McIndicatorData.Config;
			CommonCtlToConfig(config);
			config.IndicatorNameFilterEnabled = mcIndicatorNameSelectCtrl.TitleChecked;
			config.IndicatorNameList = config.IndicatorNameFilterEnabled ? mcIndicatorNameSelectCtrl.GetItems() : null;
		}

		(IList, int, string) IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhMcIndicatorData(McIndicatorData.Config, limit, offset), s => s.ToColumns());

		/// <summary>
		/// Adds only the indicator name picker to the panels this editor turns on; nothing in this
		/// file switches a panel off.
		/// </summary>
		void IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.SetConditionVisibility()
			=> mcIndicatorNameSelectCtrl.Visible = true;

		/// <summary>
		/// Clears the condition object in place, so Config keeps the same instance that the
		/// controls are copied from and into.
		/// </summary>
		void IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.Reset() => McIndicatorData.Config.Clear();

		/// <summary>
		/// Checks the condition as CtlToConfig last wrote it, not the live controls, so CtlToConfig
		/// must run first for new edits to be checked.
		/// </summary>
		void IHistoryDataSearchConditionEditor<McIndicatorDataSearchCondition>.Validate() => McIndicatorData.Config.Validate();

		#endregion

		#region Photo

		/// <summary>
		/// Casts this form to the photo editor interface, because the members below are explicit
		/// implementations and can only be reached through that interface.
		/// </summary>
		private IHistoryDataSearchConditionEditor<PhotoSearchCondition> Photo => this;

		/// <summary>
		/// Created once with the form and never replaced, since the property has only a getter;
		/// Reset clears it instead of making a new one.
		/// </summary>
		PhotoSearchCondition IHistoryDataSearchConditionEditor<PhotoSearchCondition>.Config { get; } = new();

		/// <summary>
		/// Each condition type in this class reports one fixed message type through its own Type
		/// member.
		/// </summary>
		MessageType IHistoryDataSearchConditionEditor<PhotoSearchCondition>.Type => MessageType.Photo;

		/// <summary>
		/// Pushes the photo condition into the controls: shared settings and process filters first,
		/// then the tool number, tool name, camera, timing and drive-recorder filters.
		/// </summary>
		void IHistoryDataSearchConditionEditor<PhotoSearchCondition>.ConfigToCtl()
		{
			var c = Photo.Config;
			CommonConfigToCtl<PhotoColumns, PhotoSearchCondition>(c);
			ProcessFiltersToCtl(c);
			toolNoSelectCtrl.TitleChecked = c.ToolNoFilterEnabled;
			// Tool numbers are stored as integers but the picker holds text, so each number
			// becomes a string here and is parsed back with ToInt in CtlToConfig. For example, 3
			// and 12 show as "3" and "12" and come back as 3 and 12. A null list reaches SetItems
			// as null through the null-conditional call.
			toolNoSelectCtrl.SetItems(c.SelectedToolNoList?.Select(x => x.ToString()));
			toolSelectCtrl.TitleChecked = c.ToolNameFilterEnabled;
			toolSelectCtrl.SetItems(c.SelectedToolNameList);
			cameraNameSelectCtrl.TitleChecked = c.CameraNameFilterEnabled;
			cameraNameSelectCtrl.SetItems(c.SelectedCameraNameList);
			// The timing filter has one title box plus six separate timing check boxes, each
			// mapped to its own flag.
			photoTimingSelectCtrl.TitleChecked = c.TimingFilterEnabled;
			chkWhenMacroChangedEnabled.Checked = c.WhenMacroChangedEnabled;
			chkWhenProcessEndEnabled.Checked = c.WhenProcessEndEnabled;
			chkWhenPauseEnabled.Checked = c.WhenPauseEnabled;
			chkWhenAlarmEnabled.Checked = c.WhenAlarmEnabled;
			chkWhenAiAlarmEnabled.Checked = c.WhenAiAlarmEnabled;
			chkWhenDataChangedEnabled.Checked = c.WhenDataChangedEnabled;
			isDriveRecorderSelectCtrl.TitleChecked = c.IsDriveRecorderFilterEnabled;
			// The false button receives the Not() of the value the true button receives, and
			// CtlToConfig reads back only the true button.
			rbIsDriveRecorderTrue.Checked = c.SelectedIsDriveRecorder;
			rbIsDriveRecorderFalse.Checked = c.SelectedIsDriveRecorder.Not();
		}

		/// <summary>
		/// Reads the photo controls back into the condition. Each list filter is stored only when
		/// its title box is ticked and is set to null otherwise. The six timing flags and the
		/// drive-recorder value are written whatever their filter boxes show, so they keep their
		/// last state while those filters are off.
		/// </summary>
		void IHistoryDataSearchConditionEditor<PhotoSearchCondition>.CtlToConfig()
		{
			var c = Photo.Config;
			CommonCtlToConfig(c);
			ProcessFiltersToConfig(c);
			c.ToolNoFilterEnabled = toolNoSelectCtrl.TitleChecked;
			// Parses each picker item back to an integer with ToInt, reversing the string
			// conversion done in ConfigToCtl.
			c.SelectedToolNoList = c.ToolNoFilterEnabled ? toolNoSelectCtrl.GetItems().Select(x => x.ToInt()).ToList() : null;
			c.ToolNameFilterEnabled = toolSelectCtrl.TitleChecked;
			c.SelectedToolNameList = c.ToolNameFilterEnabled ? toolSelectCtrl.GetItems() : null;
			c.CameraNameFilterEnabled = cameraNameSelectCtrl.TitleChecked;
			c.SelectedCameraNameList = c.CameraNameFilterEnabled ? cameraNameSelectCtrl.GetItems() : null;
			c.TimingFilterEnabled = photoTimingSelectCtrl.TitleChecked;
			c.WhenMacroChangedEnabled = chkWhenMacroChangedEnabled.Checked;
			c.WhenProcessEndEnabled = chkWhenProcessEndEnabled.Checked;
			c.WhenPauseEnabled = chkWhenPauseEnabled.Checked;
			c.WhenAlarmEnabled = chkWhenAlarmEnabled.Checked;
			c.WhenAiAlarmEnabled = chkWhenAiAlarmEnabled.Checked;
			c.WhenDataChangedEnabled = chkWhenDataChangedEnabled.Checked;
			c.IsDriveRecorderFilterEnabled = isDriveRecorderSelectCtrl.TitleChecked;
			// Only the true button is read; the false button carries no separate value.
			c.SelectedIsDriveRecorder = rbIsDriveRecorderTrue.Checked;
		}

		(IList, int, string) IHistoryDataSearchConditionEditor<PhotoSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhPhoto(Photo.Config, limit, offset), s => s.ToColumns());

		/// <summary>
		/// Turns on the process filters and the five photo filter panels; panels are only ever
		/// switched on here.
		/// </summary>
		void IHistoryDataSearchConditionEditor<PhotoSearchCondition>.SetConditionVisibility()
		{
			ShowProcessFilters();
			toolNoSelectCtrl.Visible = true;
			toolSelectCtrl.Visible = true;
			cameraNameSelectCtrl.Visible = true;
			photoTimingSelectCtrl.Visible = true;
			isDriveRecorderSelectCtrl.Visible = true;
		}

		void IHistoryDataSearchConditionEditor<PhotoSearchCondition>.Reset() => Photo.Config.Clear();

		void IHistoryDataSearchConditionEditor<PhotoSearchCondition>.Validate() => Photo.Config.Validate();

		#endregion

		#region AiAlarm

		/// <summary>
		/// Same cast as Photo, giving access to the AI alarm editor's explicit members.
		/// </summary>
		private IHistoryDataSearchConditionEditor<AiAlarmSearchCondition> AiAlarm => this;

		AiAlarmSearchCondition IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.Config { get; } = new();

		MessageType IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.Type => MessageType.AiAlarm;

		/// <summary>
		/// Pushes the AI alarm condition into the controls, using the same process-filter and tool
		/// number controls as the photo editor.
		/// </summary>
		void IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.ConfigToCtl()
		{
			var c = AiAlarm.Config;
			CommonConfigToCtl<AiAlarmColumns, AiAlarmSearchCondition>(c);
			ProcessFiltersToCtl(c);
			toolNoSelectCtrl.TitleChecked = c.ToolNoFilterEnabled;
			toolNoSelectCtrl.SetItems(c.SelectedToolNoList?.Select(x => x.ToString()));
			pnlLearningResultNameSelect.TitleChecked = c.LearningResultNameFilterEnabled;
			// Keeps a copy of the chosen learning result names in a form field, using an empty
			// list in place of null. The label and a later CtlToConfig then work on that copy and
			// not on the config's own list.
			SelectedLearningResultNames = c.SelectedLearningResultNameList?.ToList() ?? new List<string>();
			lblLearningResultNameSelect.Text = SelectedLearningResultNames.JoinStr(", ");
			aiAlarmResultPanel.TitleChecked = c.ResultEnabled;
			// The result control holds a single on/off value. It is on only when the stored list
			// contains Ng, and off for a null list or a list without Ng.
			aiAlarmResultBool.Value = c.SelectedResultList?.Contains(AiAlarmResultType.Ng) ?? false;
		}

		/// <summary>
		/// Reads the AI alarm controls back; tool numbers and learning result names follow the same
		/// ticked-or-null rule as the photo lists.
		/// </summary>
		void IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.CtlToConfig()
		{
			var c = AiAlarm.Config;
			CommonCtlToConfig(c);
			ProcessFiltersToConfig(c);
			c.ToolNoFilterEnabled = toolNoSelectCtrl.TitleChecked;
			c.SelectedToolNoList = c.ToolNoFilterEnabled ? toolNoSelectCtrl.GetItems().Select(x => x.ToInt()).ToList() : null;
			c.LearningResultNameFilterEnabled = pnlLearningResultNameSelect.TitleChecked;
			// Copies the form's name list so the config does not share a list with the field that
			// ConfigToCtl fills.
			c.SelectedLearningResultNameList = c.LearningResultNameFilterEnabled ? SelectedLearningResultNames.ToList() : null;
			c.ResultEnabled = aiAlarmResultPanel.TitleChecked;
			// Always writes a one-item list, even with the result filter off: Ng when the control
			// is on and Ok when it is off. A stored list holding both Ok and Ng therefore comes
			// back as Ng alone after a round trip.
			c.SelectedResultList = new List<AiAlarmResultType> { aiAlarmResultBool.Value ? AiAlarmResultType.Ng : AiAlarmResultType.Ok };
		}

		(IList, int, string) IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhAiAlarm(AiAlarm.Config, limit, offset), s => s.ToColumns());

		/// <summary>
		/// The tool number picker is the same control the photo editor uses, so its items come from
		/// whichever ConfigToCtl ran last.
		/// </summary>
		void IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.SetConditionVisibility()
		{
			ShowProcessFilters();
			toolNoSelectCtrl.Visible = true;
			pnlLearningResultNameSelect.Visible = true;
			aiAlarmResultPanel.Visible = true;
		}

		void IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.Reset() => AiAlarm.Config.Clear();

		void IHistoryDataSearchConditionEditor<AiAlarmSearchCondition>.Validate() => AiAlarm.Config.Validate();

		#endregion

		#region Alarm

		private IHistoryDataSearchConditionEditor<AlarmSearchCondition> Alarm => this;

		AlarmSearchCondition IHistoryDataSearchConditionEditor<AlarmSearchCondition>.Config { get; } = new();

		MessageType IHistoryDataSearchConditionEditor<AlarmSearchCondition>.Type => MessageType.Alarm;

		/// <summary>
		/// Alarm numbers and alarm contents are each kept in a form field list and shown as text in
		/// a label beside a check box, not in a picker control.
		/// </summary>
		void IHistoryDataSearchConditionEditor<AlarmSearchCondition>.ConfigToCtl()
		{
			var c = Alarm.Config;
			CommonConfigToCtl<AlarmColumns>(c);
			// The assignment inside the argument first stores a copy of the saved numbers (or an
			// empty list for null) in SelectedAlarmNos, and SetLabelList then shows that same
			// list. The field and the label therefore start from the same list.
			SetLabelList(chkAlarmNo, lblSelectedAlarmNo, c.AlarmNoFilterEnabled, SelectedAlarmNos = c.SelectedAlarmNoList?.ToList() ?? new List<string>());
			SetLabelList(chkAlarmContent, lblSelectedAlarmContent, c.AlarmContentFilterEnabled, SelectedAlarmContents = c.SelectedAlarmContentList?.ToList() ?? new List<string>());
		}

		/// <summary>
		/// Reads back from the check boxes and from the form's own lists. Each list is copied when
		/// its box is ticked and set to null when it is not.
		/// </summary>
		void IHistoryDataSearchConditionEditor<AlarmSearchCondition>.CtlToConfig()
		{
			var c = Alarm.Config;
			CommonCtlToConfig(c);
			c.AlarmNoFilterEnabled = chkAlarmNo.Checked;
			c.SelectedAlarmNoList = c.AlarmNoFilterEnabled ? SelectedAlarmNos.ToList() : null;
			c.AlarmContentFilterEnabled = chkAlarmContent.Checked;
			c.SelectedAlarmContentList = c.AlarmContentFilterEnabled ? SelectedAlarmContents.ToList() : null;
		}

		(IList, int, string) IHistoryDataSearchConditionEditor<AlarmSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhAlarm(Alarm.Config, limit, offset), s => s.ToColumns());

		/// <summary>
		/// Only panels are turned on here; the alarm editor uses no process filters in either
		/// direction.
		/// </summary>
		void IHistoryDataSearchConditionEditor<AlarmSearchCondition>.SetConditionVisibility()
		{
			pnlAlarmNo.Visible = true;
			pnlAlarmContent.Visible = true;
			// The alarm graph counts by the period buttons.
			pnlAggregateUnit.Visible = true;
		}

		void IHistoryDataSearchConditionEditor<AlarmSearchCondition>.Reset() => Alarm.Config.Clear();

		void IHistoryDataSearchConditionEditor<AlarmSearchCondition>.Validate() => Alarm.Config.Validate();

		#endregion

		#region Cutting conditions (history, latest, anonymous)

		/// <summary>
		/// One cast for each cutting condition type, each reaching that type's own explicit
		/// members.
		/// </summary>
		private IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition> CuttingCondition => this;
		private IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition> LatestCuttingCondition => this;
		private IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition> AnonymousCuttingCondition => this;

		/// <summary>
		/// Each of the three cutting types keeps its own condition object, although all three show
		/// through the same diameter control.
		/// </summary>
		CuttingConditionSearchCondition IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.Config { get; } = new();
		LatestCuttingConditionSearchCondition IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.Config { get; } = new();
		AnonymousCuttingConditionSearchCondition IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.Config { get; } = new();

		MessageType IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.Type => MessageType.CuttingResult;
		MessageType IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.Type => MessageType.LatestCuttingCondition;
		MessageType IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.Type => MessageType.ToolMakerGetToolInfo;

		/// <summary>The period, sort column, machines and tool diameter of a cutting condition.</summary>
		private void CuttingConfigToCtl(CuttingConditionSearchCondition c)
		{
			// All three cutting types use this helper, each passing its own config, so each config
			// must convert to CuttingConditionSearchCondition. The column type is the same for all
			// three.
			CommonConfigToCtl<CuttingCondition2Columns, CuttingConditionSearchCondition>(c);
			DiaRangeCtrl.TitleChecked = c.ToolDiameterFilterEnabled;
			// ToolDiameterRange is passed on every call, so the control's bounds always come from
			// that one static field.
			DiaRangeCtrl.SetValue(c.ToolDiameterMin, c.ToolDiameterMax, ToolDiameterRange);
		}

		/// <summary>
		/// The reverse of CuttingConfigToCtl, used by all three cutting types.
		/// </summary>
		private void CuttingCtlToConfig(CuttingConditionSearchCondition c)
		{
			CommonCtlToConfig(c);
			// The diameter bounds are then taken from the control whether or not the filter is
			// ticked. The list filters elsewhere, by contrast, are set to null when they are off.
			c.ToolDiameterFilterEnabled = DiaRangeCtrl.TitleChecked;
			(c.ToolDiameterMin, c.ToolDiameterMax) = DiaRangeCtrl.GetValue();
		}

		/// <summary>
		/// Static and read-only, so every cutting editor on every form hands the diameter control
		/// the same range object.
		/// </summary>
		private static readonly Range<double> ToolDiameterRange = new Range<double>(0, 9999.999, 0.001);

		/// <summary>
		/// Each one-line member below forwards either to the shared cutting helpers or to its own
		/// config. The three types therefore differ only in their config object, message type and
		/// search call.
		/// </summary>
		void IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.ConfigToCtl() => CuttingConfigToCtl(CuttingCondition.Config);
		void IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.ConfigToCtl() => CuttingConfigToCtl(LatestCuttingCondition.Config);
		void IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.ConfigToCtl() => CuttingConfigToCtl(AnonymousCuttingCondition.Config);

		void IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.CtlToConfig() => CuttingCtlToConfig(CuttingCondition.Config);
		void IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.CtlToConfig() => CuttingCtlToConfig(LatestCuttingCondition.Config);
		void IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.CtlToConfig() => CuttingCtlToConfig(AnonymousCuttingCondition.Config);

		(IList, int, string) IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhCuttingCondition(CuttingCondition.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhLatestCuttingCondition(LatestCuttingCondition.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhAnonymousCuttingCondition(AnonymousCuttingCondition.Config, limit, offset), s => s.ToColumns());

		/// <summary>
		/// The diameter range is the only extra panel for any of the cutting types.
		/// </summary>
		void IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.SetConditionVisibility() => DiaRangeCtrl.Visible = true;
		void IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.SetConditionVisibility() => DiaRangeCtrl.Visible = true;
		void IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.SetConditionVisibility() => DiaRangeCtrl.Visible = true;

		/// <summary>
		/// Each Reset clears only its own type's condition; the other two keep their settings.
		/// </summary>
		void IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.Reset() => CuttingCondition.Config.Clear();
		void IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.Reset() => LatestCuttingCondition.Config.Clear();
		void IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.Reset() => AnonymousCuttingCondition.Config.Clear();

		void IHistoryDataSearchConditionEditor<CuttingConditionSearchCondition>.Validate() => CuttingCondition.Config.Validate();
		void IHistoryDataSearchConditionEditor<LatestCuttingConditionSearchCondition>.Validate() => LatestCuttingCondition.Config.Validate();
		void IHistoryDataSearchConditionEditor<AnonymousCuttingConditionSearchCondition>.Validate() => AnonymousCuttingCondition.Config.Validate();

		#endregion

		#region Processes (end, start, pause, stop)

		private IHistoryDataSearchConditionEditor<ProcessEndSearchCondition> ProcessEnd => this;
		private IHistoryDataSearchConditionEditor<ProcessStartSearchCondition> ProcessStart => this;
		private IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition> ProcessPause => this;
		private IHistoryDataSearchConditionEditor<ProcessStopSearchCondition> ProcessStop => this;

		ProcessEndSearchCondition IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.Config { get; } = new();
		ProcessStartSearchCondition IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.Config { get; } = new();
		ProcessPauseSearchCondition IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.Config { get; } = new();
		ProcessStopSearchCondition IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.Config { get; } = new();

		MessageType IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.Type => MessageType.ProcessEnd;
		MessageType IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.Type => MessageType.ProcessStart;
		MessageType IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.Type => MessageType.ProcessPause;
		MessageType IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.Type => MessageType.ProcessStop;

		/// <summary>
		/// Process end is the only process type that uses the process filters, both when copying
		/// and in SetConditionVisibility.
		/// </summary>
		void IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.ConfigToCtl()
		{
			var c = ProcessEnd.Config;
			CommonConfigToCtl<ProcessEndColumns>(c);
			ProcessFiltersToCtl(c);
		}

		void IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.CtlToConfig()
		{
			var c = ProcessEnd.Config;
			CommonCtlToConfig(c);
			ProcessFiltersToConfig(c);
		}

		/// <summary>
		/// Start and stop carry only the shared settings, so each direction is a single common
		/// call.
		/// </summary>
		void IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.ConfigToCtl() => CommonConfigToCtl<ProcessStartColumns>(ProcessStart.Config);
		void IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.CtlToConfig() => CommonCtlToConfig(ProcessStart.Config);

		void IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.ConfigToCtl()
		{
			var c = ProcessPause.Config;
			CommonConfigToCtl<ProcessPauseColumns>(c);
			// Follows the alarm pattern: SelectedPauseFactors receives a copy of the saved
			// factors, or an empty list for null, and the label then shows that list.
			SetLabelList(chkPauseFactor, lblSelectedPauseFactor, c.PauseFactorFilterEnabled, SelectedPauseFactors = c.SelectedPauseFactorList?.ToList() ?? new List<string>());
		}

		void IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.CtlToConfig()
		{
			var c = ProcessPause.Config;
			CommonCtlToConfig(c);
			c.PauseFactorFilterEnabled = chkPauseFactor.Checked;
			// Pause factors are copied from the form's list when ticked and set to null when not.
			c.SelectedPauseFactorList = c.PauseFactorFilterEnabled ? SelectedPauseFactors.ToList() : null;
		}

		void IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.ConfigToCtl() => CommonConfigToCtl<ProcessStopColumns>(ProcessStop.Config);
		void IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.CtlToConfig() => CommonCtlToConfig(ProcessStop.Config);

		(IList, int, string) IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhProcessEnd(ProcessEnd.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhProcessStart(ProcessStart.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhProcessPause(ProcessPause.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhProcessStop(ProcessStop.Config, limit, offset), s => s.ToColumns());

		void IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.SetConditionVisibility()
		{
			ShowProcessFilters();
		}
		/// <summary>
		/// Empty because start conditions carry no filter beyond the shared settings, so there is
		/// no extra panel to turn on.
		/// </summary>
		void IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.SetConditionVisibility() { }
		void IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.SetConditionVisibility() => pnlPauseFactor.Visible = true;
		/// <summary>
		/// Empty for the same reason as process start.
		/// </summary>
		void IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.SetConditionVisibility() { }

		void IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.Reset() => ProcessEnd.Config.Clear();
		void IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.Reset() => ProcessStart.Config.Clear();
		void IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.Reset() => ProcessPause.Config.Clear();
		void IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.Reset() => ProcessStop.Config.Clear();

		/// <summary>
		/// Each Validate delegates to its own config, checking the values CtlToConfig last wrote
		/// there.
		/// </summary>
		void IHistoryDataSearchConditionEditor<ProcessEndSearchCondition>.Validate() => ProcessEnd.Config.Validate();
		void IHistoryDataSearchConditionEditor<ProcessStartSearchCondition>.Validate() => ProcessStart.Config.Validate();
		void IHistoryDataSearchConditionEditor<ProcessPauseSearchCondition>.Validate() => ProcessPause.Config.Validate();
		void IHistoryDataSearchConditionEditor<ProcessStopSearchCondition>.Validate() => ProcessStop.Config.Validate();

		#endregion

		#region Machine states (measuring, power), chips, volumes, tooling, welding

		private IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition> MeasStartEnd => this;
		private IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition> McPowerOnOff => this;
		private IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition> CuttingChipsChange => this;
		private IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition> ProductionVolume => this;
		private IHistoryDataSearchConditionEditor<ToolingListSearchCondition> ToolingList => this;
		private IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition> WeldingCondition => this;
		private IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition> LatestWeldingCondition => this;

		/// <summary>
		/// Seven condition objects, one per type, each kept for the form's lifetime and cleared in
		/// place by Reset.
		/// </summary>
		MeasStartEndSearchCondition IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.Config { get; } = new();
		McPowerOnOffSearchCondition IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.Config { get; } = new();
		CuttingChipsChangeSearchCondition IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.Config { get; } = new();
		ProductionVolumeSearchCondition IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.Config { get; } = new();
		ToolingListSearchCondition IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.Config { get; } = new();
		WeldingConditionSearchCondition IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.Config { get; } = new();
		LatestWeldingConditionSearchCondition IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.Config { get; } = new();

		MessageType IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.Type => MessageType.ChangeOpState;
		MessageType IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.Type => MessageType.OnOffLine;
		MessageType IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.Type => MessageType.CuttingChipsChange;
		MessageType IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.Type => MessageType.ProductVolumeChange;
		MessageType IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.Type => MessageType.ReloadToolInfo;
		MessageType IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.Type => MessageType.NcWeldMessage;
		MessageType IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.Type => MessageType.NcWeldingSetCode;

		void IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.ConfigToCtl() => CommonConfigToCtl<MeasStartEndColumns>(MeasStartEnd.Config);
		/// <summary>
		/// Power on/off uses the measuring columns, which match the measuring search its GetData
		/// calls, but it keeps its own config and message type.
		/// </summary>
		void IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.ConfigToCtl() => CommonConfigToCtl<MeasStartEndColumns>(McPowerOnOff.Config);
		void IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.ConfigToCtl() => CommonConfigToCtl<KMVL.DataColumns.CuttingChipsChangeColumns>(CuttingChipsChange.Config);
		void IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.ConfigToCtl() => CommonConfigToCtl<ProductionVolumeColumns>(ProductionVolume.Config);
		void IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.ConfigToCtl() => CommonConfigToCtl<ToolingColumns>(ToolingList.Config);
		void IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.ConfigToCtl() => CommonConfigToCtl<WeldingConditionColumns>(WeldingCondition.Config);
		void IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.ConfigToCtl() => CommonConfigToCtl<WeldingConditionColumns>(LatestWeldingCondition.Config);

		/// <summary>
		/// None of these seven types has a filter of its own, so reading back is just the common
		/// call.
		/// </summary>
		void IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.CtlToConfig() => CommonCtlToConfig(MeasStartEnd.Config);
		void IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.CtlToConfig() => CommonCtlToConfig(McPowerOnOff.Config);
		void IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.CtlToConfig() => CommonCtlToConfig(CuttingChipsChange.Config);
		void IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.CtlToConfig() => CommonCtlToConfig(ProductionVolume.Config);
		void IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.CtlToConfig() => CommonCtlToConfig(ToolingList.Config);
		void IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.CtlToConfig() => CommonCtlToConfig(WeldingCondition.Config);
		void IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.CtlToConfig() => CommonCtlToConfig(LatestWeldingCondition.Config);

		// The power on/off of a machine is searched as the start and end of its measuring.
		(IList, int, string) IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhMeasStartEnd(MeasStartEnd.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhMeasStartEnd(McPowerOnOff.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhCuttingChipsChange(CuttingChipsChange.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhProductionVolume(ProductionVolume.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhToolingList(ToolingList.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhWeldingCondition(WeldingCondition.Config, limit, offset), s => s.ToColumns());
		(IList, int, string) IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.GetData(int offset, int limit, bool forGrid)
			=> ToData(Program.Service.SearchDwhLatestWeldingCondition(LatestWeldingCondition.Config, limit, offset), s => s.ToColumns());

		/// <summary>
		/// Empty for all seven, since none of them has a filter panel of its own.
		/// </summary>
		void IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.SetConditionVisibility() { }
		void IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.SetConditionVisibility() { }
		void IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.SetConditionVisibility() { }
		void IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.SetConditionVisibility() { }
		void IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.SetConditionVisibility() { }
		void IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.SetConditionVisibility() { }
		void IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.SetConditionVisibility() { }

		void IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.Reset() => MeasStartEnd.Config.Clear();
		void IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.Reset() => McPowerOnOff.Config.Clear();
		void IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.Reset() => CuttingChipsChange.Config.Clear();
		void IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.Reset() => ProductionVolume.Config.Clear();
		void IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.Reset() => ToolingList.Config.Clear();
		void IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.Reset() => WeldingCondition.Config.Clear();
		void IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.Reset() => LatestWeldingCondition.Config.Clear();

		void IHistoryDataSearchConditionEditor<MeasStartEndSearchCondition>.Validate() => MeasStartEnd.Config.Validate();
		void IHistoryDataSearchConditionEditor<McPowerOnOffSearchCondition>.Validate() => McPowerOnOff.Config.Validate();
		void IHistoryDataSearchConditionEditor<CuttingChipsChangeSearchCondition>.Validate() => CuttingChipsChange.Config.Validate();
		void IHistoryDataSearchConditionEditor<ProductionVolumeSearchCondition>.Validate() => ProductionVolume.Config.Validate();
		void IHistoryDataSearchConditionEditor<ToolingListSearchCondition>.Validate() => ToolingList.Config.Validate();
		void IHistoryDataSearchConditionEditor<WeldingConditionSearchCondition>.Validate() => WeldingCondition.Config.Validate();
		void IHistoryDataSearchConditionEditor<LatestWeldingConditionSearchCondition>.Validate() => LatestWeldingCondition.Config.Validate();

		#endregion

		/// <summary>A check box with a list shown in a label (the list is kept by the caller).</summary>
		private static void SetLabelList(System.Windows.Forms.CheckBox check, System.Windows.Forms.Label label, bool enabled, List<string> items)
		{
			// Sets only the check box and the label text; the caller keeps the list in its own
			// field. Every caller here passes a non-null list by substituting an empty one for
			// null.
			check.Checked = enabled;
			label.Text = items.JoinStr(", ");
		}
	}
}
