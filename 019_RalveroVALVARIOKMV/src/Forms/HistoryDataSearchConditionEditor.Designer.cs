using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMV.Controls;

namespace Ralvero.VALVARIO.KMV.Forms
{
	partial class HistoryDataSearchConditionEditor
	{
		/// <summary>The conditions only some types use (hidden before a type shows its own).</summary>
		private Control[] OptionalConditions => new Control[]
		{
			pnlAlarmNo, pnlAlarmContent, pnlPcName, pnlPauseFactor,
			pnlWorkId, pnlMainProgram, pnlWorkPartsName, pnlToolId,
			pnlCuttingRoughness, pnlWeldingPowerSupply, pnlWireName, pnlWireDiameter,
			pnlGas, pnlProtrudingLength, pnlTorchName, pnlLabel,
			pnlJointLabel, pnlWireType, pnlLubrication, pnlMaterial,
			pnlHeatTreatment, pnlLearningResultNameSelect, aiAlarmResultPanel, photoTimingSelectCtrl,
			isDriveRecorderSelectCtrl, sCtrlModalS, ctrlG9495, ctrlG9697,
			sCtrlSMPerMin, sCtrlSRpm, sCtrlFMmRev, sCtrlFMmMin,
			sCtrlModalF, DiaRangeCtrl, wireFeedRateRangeCtrl, weldCurrentRangeCtrl,
			toolSelectCtrl, toolNoSelectCtrl, toolTypeSelectCtrl, workPartsNoSelectCtrl,
			processNameSelectCtrl, productionPlanIdSelectCtrl, nextProcessCtrl, twoPrevProcessCtrl,
			prevProcessCtrl, selectToolMakerCtrl, selectHeadTypeCtrl, selectToolMaterialCtrl,
			selectToolMinorTypeCtrl, selectToolMajorTypeCtrl, EqTypeCtrl, usedToolSelectCtrl,
			ctrlToolArborNoSelect, ctrlToolHolderNoSelect, ctrlToolModelNoSelect, robotBaseBRangeCtrl,
			weldingWeightRangeCtrl, legLengthRangeCtrl, chkModalGCodeSelect, chkAlmAbnormality,
			cameraNameSelectCtrl, ctrlModule, ctrlHobOuterDiameter, ctrlHobCutterNum,
			ctrlPressureAngle, ctrlHobThreads, ctrlLeadAngle, ctrlWorkOuterDiameter,
			ctrlWorkTeethNum, ctrlToothWidth, ctrlSecondToothWidth, DataNameSelectCtrl,
			mcIndicatorNameSelectCtrl, McTypeCtrl, consumableNameSelectCtrl,
		};

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null)) components.Dispose();
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.cboMessageType = new ComboBox();
			this.pnlMcSelect = new Panel();
			this.labelSelectedMc = new Label();
			this.btnMcSelect = new KmButton();
			this.pnlLubrication = new Panel();
			this.pnlLubricationLabel = new Panel();
			this.pnlPaddingLubrication2 = new PanelEx();
			this.checkLubricationSelect = new KmCheckBox();
			this.pnlLubricationSelect = new Panel();
			this.pnlMaterial = new Panel();
			this.pnlMaterialLabel = new Panel();
			this.pnlMaterialPadding2 = new PanelEx();
			this.checkMaterialSelect = new KmCheckBox();
			this.pnlMaterialSelect = new Panel();
			this.labelSelectedMaterial = new Label();
			this.btnSelectMaterial = new KmButton();
			this.pnlHeatTreatment = new Panel();
			this.pnlHeatTreatmentLabel = new Panel();
			this.pnlHeatTreatmentPadding1 = new PanelEx();
			this.checkHeatTreatmentSelect = new KmCheckBox();
			this.pnlHeatTreatmentSelect = new Panel();
			this.pnlAlarmNo = new Panel();
			this.pnlAlarmNoSearch = new Panel();
			this.lblSelectedAlarmNo = new Label();
			this.btnAlarmNo = new KmButton();
			this.panel16 = new Panel();
			this.panelEx6 = new PanelEx();
			this.chkAlarmNo = new KmCheckBox();
			this.pnlAlarmContent = new Panel();
			this.pnlAlarmContentSearch = new Panel();
			this.lblSelectedAlarmContent = new Label();
			this.btnAlarmContent = new KmButton();
			this.panel20 = new Panel();
			this.panelEx9 = new PanelEx();
			this.chkAlarmContent = new KmCheckBox();
			this.pnlPcName = new Panel();
			this.pnlPcNameSearch = new Panel();
			this.lblSelectedPcName = new Label();
			this.btnPcName = new KmButton();
			this.panel24 = new Panel();
			this.panelEx13 = new PanelEx();
			this.chkPcName = new KmCheckBox();
			this.pnlPauseFactor = new Panel();
			this.panel27 = new Panel();
			this.panelEx14 = new PanelEx();
			this.chkPauseFactor = new KmCheckBox();
			this.rbMonthly = new KmRadioButton();
			this.rbWeekly = new KmRadioButton();
			this.rbDaily = new KmRadioButton();
			this.pnlWorkId = new Panel();
			this.pnlWorkIdSearch = new Panel();
			this.lblSelectedWorkId = new Label();
			this.btnWorkId = new KmButton();
			this.panel22 = new Panel();
			this.panelEx11 = new PanelEx();
			this.chkWorkId = new KmCheckBox();
			this.pnlMainProgram = new Panel();
			this.pnlMainProgramSearch = new Panel();
			this.lblSelectedMainProgram = new Label();
			this.btnMainProgram = new KmButton();
			this.panel42 = new Panel();
			this.panelEx22 = new PanelEx();
			this.chkMainProgram = new KmCheckBox();
			this.pnlWorkPartsName = new Panel();
			this.pnlWorkPartsNameSearch = new Panel();
			this.lblSelectedWorkPartsName = new Label();
			this.btnWorkPartsName = new KmButton();
			this.panel38 = new Panel();
			this.panelEx18 = new PanelEx();
			this.chkWorkPartsName = new KmCheckBox();
			this.pnlToolId = new Panel();
			this.pnlToolIdSearch = new Panel();
			this.lblSelectedToolId = new Label();
			this.btnToolId = new KmButton();
			this.panel40 = new Panel();
			this.panelEx24 = new PanelEx();
			this.chkToolId = new KmCheckBox();
			this.pnlCuttingRoughness = new Panel();
			this.pnlCuttingRoughnessSelect = new Panel();
			this.panel45 = new Panel();
			this.pnlCuttingRoughness2 = new PanelEx();
			this.chkCuttingRoughness = new KmCheckBox();
			this.pnlPauseFactorSearch = new Panel();
			this.lblSelectedPauseFactor = new Label();
			this.btnPauseFactor = new KmButton();
			this.pnlWeldingPowerSupply = new Panel();
			this.pnlWeldingPowerSupplySearch = new Panel();
			this.btnWeldingPowerSupply = new KmButton();
			this.lblSelectedWeldingPowerSupply = new Label();
			this.panel5 = new Panel();
			this.pnlWeldingPowerSupply2 = new PanelEx();
			this.chkWeldingPowerSupply = new KmCheckBox();
			this.pnlWireName = new Panel();
			this.pnlWireNameSearch = new Panel();
			this.btnWireName = new KmButton();
			this.lblSelectedWireName = new Label();
			this.panel6 = new Panel();
			this.pnlWireName2 = new PanelEx();
			this.chkWireName = new KmCheckBox();
			this.pnlWireDiameter = new Panel();
			this.pnlWireDiameterSearch = new Panel();
			this.panel7 = new Panel();
			this.pnlWireDiameter2 = new PanelEx();
			this.chkWireDiameter = new KmCheckBox();
			this.pnlGas = new Panel();
			this.pnlGasSearch = new Panel();
			this.panel8 = new Panel();
			this.pnlGas2 = new PanelEx();
			this.chkGas = new KmCheckBox();
			this.pnlProtrudingLength = new Panel();
			this.pnlProtrudingLengthSearch = new Panel();
			this.panel9 = new Panel();
			this.pnlProtrudingLength2 = new PanelEx();
			this.chkProtrudingLength = new KmCheckBox();
			this.pnlTorchName = new Panel();
			this.pnlTorchNameSearch = new Panel();
			this.btnTorchName = new KmButton();
			this.lblSelectedTorchName = new Label();
			this.panel10 = new Panel();
			this.pnlTorchName2 = new PanelEx();
			this.chkTorchName = new KmCheckBox();
			this.pnlLabel = new Panel();
			this.pnlLabelSearch = new Panel();
			this.btnLabel = new KmButton();
			this.lblSelectedLabel = new Label();
			this.panel13 = new Panel();
			this.pnlLabel2 = new PanelEx();
			this.chkLabel = new KmCheckBox();
			this.pnlJointLabel = new Panel();
			this.pnlJointLabelSearch = new Panel();
			this.btnJointLabel = new KmButton();
			this.lblSelectedJointLabel = new Label();
			this.panel14 = new Panel();
			this.pnlJointLabel2 = new PanelEx();
			this.chkJointLabel = new KmCheckBox();
			this.cuttingRoughnessChecks = new KmCheckedListBox();
			this.heatTreatmentChecks = new KmCheckedListBox();
			this.lubricationChecks = new KmCheckedListBox();
			this.wireDiameteres = new KmCheckedListBox();
			this.gases = new KmCheckedListBox();
			this.protrudingLengths = new KmCheckedListBox();
			this.pnlWireType = new Panel();
			this.pnlWireTypeSearch = new Panel();
			this.wireTypes = new KmCheckedListBox();
			this.panel19 = new Panel();
			this.pnlWireType2 = new PanelEx();
			this.chkWireType = new KmCheckBox();
			this.sCtrlModalS = new CheckableRangeCtrl();
			this.ctrlG9495 = new CheckableCheckedListBox();
			this.ctrlG9697 = new CheckableCheckedListBox();
			this.sCtrlSMPerMin = new CheckableRangeCtrl();
			this.sCtrlSRpm = new CheckableRangeCtrl();
			this.sCtrlFMmRev = new CheckableRangeCtrl();
			this.sCtrlFMmMin = new CheckableRangeCtrl();
			this.sCtrlModalF = new CheckableRangeCtrl();
			this.sortColumnCtrl = new CheckableSortColumnCtrl();
			this.dateRangeCtrl = new CheckableDateRangeCtrl();
			this.pnlMessageType = new CheckablePanel();
			this.pnlAggregateUnit = new CheckablePanel();
			this.DiaRangeCtrl = new CheckableRangeCtrl();
			this.wireFeedRateRangeCtrl = new CheckableRangeCtrl();
			this.weldCurrentRangeCtrl = new CheckableRangeCtrl();
			this.toolSelectCtrl = new CheckableStringsSelectCtrl();
			this.pnlMcSearch = new CheckablePanel();
			this.toolNoSelectCtrl = new CheckableStringsSelectCtrl();
			this.toolTypeSelectCtrl = new CheckableStringsSelectCtrl();
			this.workPartsNoSelectCtrl = new CheckableStringsSelectCtrl();
			this.processNameSelectCtrl = new CheckableStringsSelectCtrl();
			this.productionPlanIdSelectCtrl = new CheckableStringsSelectCtrl();
			this.nextProcessCtrl = new ProcessForProcessStopSearchCtrl();
			this.twoPrevProcessCtrl = new ProcessForProcessStopSearchCtrl();
			this.prevProcessCtrl = new ProcessForProcessStopSearchCtrl();
			this.selectToolMakerCtrl = new CheckableItemSelectCtrl();
			this.selectHeadTypeCtrl = new CheckableItemSelectCtrl();
			this.selectToolMaterialCtrl = new CheckableItemSelectCtrl();
			this.selectToolMinorTypeCtrl = new CheckableItemSelectCtrl();
			this.selectToolMajorTypeCtrl = new CheckableItemSelectCtrl();
			this.rb15Min = new KmRadioButton();
			this.EqTypeCtrl = new CheckableCheckedListBox();
			this.usedToolSelectCtrl = new CheckableCheckedListBox();
			this.aiAlarmResultPanel = new CheckablePanel();
			this.aiAlarmResultBool = new BoolBox();
			this.ctrlToolArborNoSelect = new CheckableStringsSelectCtrl();
			this.ctrlToolHolderNoSelect = new CheckableStringsSelectCtrl();
			this.ctrlToolModelNoSelect = new CheckableStringsSelectCtrl();
			this.robotBaseBRangeCtrl = new CheckableRangeCtrl();
			this.weldingWeightRangeCtrl = new CheckableRangeCtrl();
			this.legLengthRangeCtrl = new CheckableRangeCtrl();
			this.chkModalGCodeSelect = new CheckableStringsSelectCtrl();
			this.pnlLearningResultNameSelect = new CheckablePanel();
			this.pnl1 = new Panel();
			this.btnLearningResultNameSelect = new KmButton();
			this.lblLearningResultNameSelect = new Label();
			this.chkAlmAbnormality = new CheckableCheckedListBox();
			this.cameraNameSelectCtrl = new CheckableStringsSelectCtrl();
			this.isDriveRecorderSelectCtrl = new CheckablePanel();
			this.photoTimingSelectCtrl = new CheckablePanel();
			this.chkWhenMacroChangedEnabled = new KmCheckBox();
			this.chkWhenAiAlarmEnabled = new KmCheckBox();
			this.chkWhenAlarmEnabled = new KmCheckBox();
			this.chkWhenPauseEnabled = new KmCheckBox();
			this.chkWhenProcessEndEnabled = new KmCheckBox();
			this.rbIsDriveRecorderTrue = new KmRadioButton();
			this.rbIsDriveRecorderFalse = new KmRadioButton();
			this.ctrlModule = new CheckableRangeCtrl();
			this.ctrlHobOuterDiameter = new CheckableRangeCtrl();
			this.ctrlHobCutterNum = new CheckableRangeCtrl();
			this.ctrlPressureAngle = new CheckableRangeCtrl();
			this.ctrlHobThreads = new CheckableRangeCtrl();
			this.ctrlLeadAngle = new CheckableRangeCtrl();
			this.ctrlWorkOuterDiameter = new CheckableRangeCtrl();
			this.ctrlWorkTeethNum = new CheckableRangeCtrl();
			this.ctrlToothWidth = new CheckableRangeCtrl();
			this.ctrlSecondToothWidth = new CheckableRangeCtrl();
			this.DataNameSelectCtrl = new CheckableStringsSelectCtrl();
			this.mcIndicatorNameSelectCtrl = new CheckableStringsSelectCtrl();
			this.McTypeCtrl = new CheckableItemSelectCtrl();
			this.consumableNameSelectCtrl = new CheckableStringsSelectCtrl();
			this.chkWhenDataChangedEnabled = new KmCheckBox();
			this.SuspendLayout();
			// pnlAlarmNo
			this.pnlAlarmNo.Dock = DockStyle.Top; this.pnlAlarmNo.AutoSize = true; this.pnlAlarmNo.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlAlarmNoSearch.Dock = DockStyle.Top; this.pnlAlarmNoSearch.Height = 28;
			this.lblSelectedAlarmNo.Dock = DockStyle.Fill; this.lblSelectedAlarmNo.AutoEllipsis = true; this.lblSelectedAlarmNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnAlarmNo.Dock = DockStyle.Right; this.btnAlarmNo.Width = 60; this.btnAlarmNo.Text = "...";
			this.pnlAlarmNoSearch.Controls.AddRange(new Control[] { this.lblSelectedAlarmNo, this.btnAlarmNo });
			this.panel16.Dock = DockStyle.Top; this.panel16.Height = 26;
			this.panelEx6.Dock = DockStyle.Left; this.panelEx6.Width = 8;
			this.chkAlarmNo.Dock = DockStyle.Fill; this.chkAlarmNo.Text = "Alarm No.";
			this.panel16.Controls.AddRange(new Control[] { this.chkAlarmNo, this.panelEx6 });
			this.pnlAlarmNo.Controls.AddRange(new Control[] { this.pnlAlarmNoSearch, this.panel16 });
			// pnlAlarmContent
			this.pnlAlarmContent.Dock = DockStyle.Top; this.pnlAlarmContent.AutoSize = true; this.pnlAlarmContent.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlAlarmContentSearch.Dock = DockStyle.Top; this.pnlAlarmContentSearch.Height = 28;
			this.lblSelectedAlarmContent.Dock = DockStyle.Fill; this.lblSelectedAlarmContent.AutoEllipsis = true; this.lblSelectedAlarmContent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnAlarmContent.Dock = DockStyle.Right; this.btnAlarmContent.Width = 60; this.btnAlarmContent.Text = "...";
			this.pnlAlarmContentSearch.Controls.AddRange(new Control[] { this.lblSelectedAlarmContent, this.btnAlarmContent });
			this.panel20.Dock = DockStyle.Top; this.panel20.Height = 26;
			this.panelEx9.Dock = DockStyle.Left; this.panelEx9.Width = 8;
			this.chkAlarmContent.Dock = DockStyle.Fill; this.chkAlarmContent.Text = "Alarm content";
			this.panel20.Controls.AddRange(new Control[] { this.chkAlarmContent, this.panelEx9 });
			this.pnlAlarmContent.Controls.AddRange(new Control[] { this.pnlAlarmContentSearch, this.panel20 });
			// pnlPcName
			this.pnlPcName.Dock = DockStyle.Top; this.pnlPcName.AutoSize = true; this.pnlPcName.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlPcNameSearch.Dock = DockStyle.Top; this.pnlPcNameSearch.Height = 28;
			this.lblSelectedPcName.Dock = DockStyle.Fill; this.lblSelectedPcName.AutoEllipsis = true; this.lblSelectedPcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnPcName.Dock = DockStyle.Right; this.btnPcName.Width = 60; this.btnPcName.Text = "...";
			this.pnlPcNameSearch.Controls.AddRange(new Control[] { this.lblSelectedPcName, this.btnPcName });
			this.panel24.Dock = DockStyle.Top; this.panel24.Height = 26;
			this.panelEx13.Dock = DockStyle.Left; this.panelEx13.Width = 8;
			this.chkPcName.Dock = DockStyle.Fill; this.chkPcName.Text = "PC name";
			this.panel24.Controls.AddRange(new Control[] { this.chkPcName, this.panelEx13 });
			this.pnlPcName.Controls.AddRange(new Control[] { this.pnlPcNameSearch, this.panel24 });
			// pnlPauseFactor
			this.pnlPauseFactor.Dock = DockStyle.Top; this.pnlPauseFactor.AutoSize = true; this.pnlPauseFactor.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlPauseFactorSearch.Dock = DockStyle.Top; this.pnlPauseFactorSearch.Height = 28;
			this.lblSelectedPauseFactor.Dock = DockStyle.Fill; this.lblSelectedPauseFactor.AutoEllipsis = true; this.lblSelectedPauseFactor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnPauseFactor.Dock = DockStyle.Right; this.btnPauseFactor.Width = 60; this.btnPauseFactor.Text = "...";
			this.pnlPauseFactorSearch.Controls.AddRange(new Control[] { this.lblSelectedPauseFactor, this.btnPauseFactor });
			this.panel27.Dock = DockStyle.Top; this.panel27.Height = 26;
			this.panelEx14.Dock = DockStyle.Left; this.panelEx14.Width = 8;
			this.chkPauseFactor.Dock = DockStyle.Fill; this.chkPauseFactor.Text = "Pause factor";
			this.panel27.Controls.AddRange(new Control[] { this.chkPauseFactor, this.panelEx14 });
			this.pnlPauseFactor.Controls.AddRange(new Control[] { this.pnlPauseFactorSearch, this.panel27 });
			// pnlWorkId
			this.pnlWorkId.Dock = DockStyle.Top; this.pnlWorkId.AutoSize = true; this.pnlWorkId.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlWorkIdSearch.Dock = DockStyle.Top; this.pnlWorkIdSearch.Height = 28;
			this.lblSelectedWorkId.Dock = DockStyle.Fill; this.lblSelectedWorkId.AutoEllipsis = true; this.lblSelectedWorkId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnWorkId.Dock = DockStyle.Right; this.btnWorkId.Width = 60; this.btnWorkId.Text = "...";
			this.pnlWorkIdSearch.Controls.AddRange(new Control[] { this.lblSelectedWorkId, this.btnWorkId });
			this.panel22.Dock = DockStyle.Top; this.panel22.Height = 26;
			this.panelEx11.Dock = DockStyle.Left; this.panelEx11.Width = 8;
			this.chkWorkId.Dock = DockStyle.Fill; this.chkWorkId.Text = "Work ID";
			this.panel22.Controls.AddRange(new Control[] { this.chkWorkId, this.panelEx11 });
			this.pnlWorkId.Controls.AddRange(new Control[] { this.pnlWorkIdSearch, this.panel22 });
			// pnlMainProgram
			this.pnlMainProgram.Dock = DockStyle.Top; this.pnlMainProgram.AutoSize = true; this.pnlMainProgram.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlMainProgramSearch.Dock = DockStyle.Top; this.pnlMainProgramSearch.Height = 28;
			this.lblSelectedMainProgram.Dock = DockStyle.Fill; this.lblSelectedMainProgram.AutoEllipsis = true; this.lblSelectedMainProgram.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnMainProgram.Dock = DockStyle.Right; this.btnMainProgram.Width = 60; this.btnMainProgram.Text = "...";
			this.pnlMainProgramSearch.Controls.AddRange(new Control[] { this.lblSelectedMainProgram, this.btnMainProgram });
			this.panel42.Dock = DockStyle.Top; this.panel42.Height = 26;
			this.panelEx22.Dock = DockStyle.Left; this.panelEx22.Width = 8;
			this.chkMainProgram.Dock = DockStyle.Fill; this.chkMainProgram.Text = "Main program";
			this.panel42.Controls.AddRange(new Control[] { this.chkMainProgram, this.panelEx22 });
			this.pnlMainProgram.Controls.AddRange(new Control[] { this.pnlMainProgramSearch, this.panel42 });
			// pnlWorkPartsName
			this.pnlWorkPartsName.Dock = DockStyle.Top; this.pnlWorkPartsName.AutoSize = true; this.pnlWorkPartsName.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlWorkPartsNameSearch.Dock = DockStyle.Top; this.pnlWorkPartsNameSearch.Height = 28;
			this.lblSelectedWorkPartsName.Dock = DockStyle.Fill; this.lblSelectedWorkPartsName.AutoEllipsis = true; this.lblSelectedWorkPartsName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnWorkPartsName.Dock = DockStyle.Right; this.btnWorkPartsName.Width = 60; this.btnWorkPartsName.Text = "...";
			this.pnlWorkPartsNameSearch.Controls.AddRange(new Control[] { this.lblSelectedWorkPartsName, this.btnWorkPartsName });
			this.panel38.Dock = DockStyle.Top; this.panel38.Height = 26;
			this.panelEx18.Dock = DockStyle.Left; this.panelEx18.Width = 8;
			this.chkWorkPartsName.Dock = DockStyle.Fill; this.chkWorkPartsName.Text = "Parts name";
			this.panel38.Controls.AddRange(new Control[] { this.chkWorkPartsName, this.panelEx18 });
			this.pnlWorkPartsName.Controls.AddRange(new Control[] { this.pnlWorkPartsNameSearch, this.panel38 });
			// pnlToolId
			this.pnlToolId.Dock = DockStyle.Top; this.pnlToolId.AutoSize = true; this.pnlToolId.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlToolIdSearch.Dock = DockStyle.Top; this.pnlToolIdSearch.Height = 28;
			this.lblSelectedToolId.Dock = DockStyle.Fill; this.lblSelectedToolId.AutoEllipsis = true; this.lblSelectedToolId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnToolId.Dock = DockStyle.Right; this.btnToolId.Width = 60; this.btnToolId.Text = "...";
			this.pnlToolIdSearch.Controls.AddRange(new Control[] { this.lblSelectedToolId, this.btnToolId });
			this.panel40.Dock = DockStyle.Top; this.panel40.Height = 26;
			this.panelEx24.Dock = DockStyle.Left; this.panelEx24.Width = 8;
			this.chkToolId.Dock = DockStyle.Fill; this.chkToolId.Text = "Tool ID";
			this.panel40.Controls.AddRange(new Control[] { this.chkToolId, this.panelEx24 });
			this.pnlToolId.Controls.AddRange(new Control[] { this.pnlToolIdSearch, this.panel40 });
			// pnlCuttingRoughness
			this.pnlCuttingRoughness.Dock = DockStyle.Top; this.pnlCuttingRoughness.AutoSize = true; this.pnlCuttingRoughness.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlCuttingRoughnessSelect.Dock = DockStyle.Top; this.pnlCuttingRoughnessSelect.Height = 86;
			this.cuttingRoughnessChecks.Dock = DockStyle.Fill; this.cuttingRoughnessChecks.CheckOnClick = true; this.cuttingRoughnessChecks.IntegralHeight = false;
			this.pnlCuttingRoughnessSelect.Controls.AddRange(new Control[] { this.cuttingRoughnessChecks });
			this.panel45.Dock = DockStyle.Top; this.panel45.Height = 26;
			this.pnlCuttingRoughness2.Dock = DockStyle.Left; this.pnlCuttingRoughness2.Width = 8;
			this.chkCuttingRoughness.Dock = DockStyle.Fill; this.chkCuttingRoughness.Text = "Cutting roughness";
			this.panel45.Controls.AddRange(new Control[] { this.chkCuttingRoughness, this.pnlCuttingRoughness2 });
			this.pnlCuttingRoughness.Controls.AddRange(new Control[] { this.pnlCuttingRoughnessSelect, this.panel45 });
			// pnlWeldingPowerSupply
			this.pnlWeldingPowerSupply.Dock = DockStyle.Top; this.pnlWeldingPowerSupply.AutoSize = true; this.pnlWeldingPowerSupply.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlWeldingPowerSupplySearch.Dock = DockStyle.Top; this.pnlWeldingPowerSupplySearch.Height = 28;
			this.lblSelectedWeldingPowerSupply.Dock = DockStyle.Fill; this.lblSelectedWeldingPowerSupply.AutoEllipsis = true; this.lblSelectedWeldingPowerSupply.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnWeldingPowerSupply.Dock = DockStyle.Right; this.btnWeldingPowerSupply.Width = 60; this.btnWeldingPowerSupply.Text = "...";
			this.pnlWeldingPowerSupplySearch.Controls.AddRange(new Control[] { this.lblSelectedWeldingPowerSupply, this.btnWeldingPowerSupply });
			this.panel5.Dock = DockStyle.Top; this.panel5.Height = 26;
			this.pnlWeldingPowerSupply2.Dock = DockStyle.Left; this.pnlWeldingPowerSupply2.Width = 8;
			this.chkWeldingPowerSupply.Dock = DockStyle.Fill; this.chkWeldingPowerSupply.Text = "Welding power supply";
			this.panel5.Controls.AddRange(new Control[] { this.chkWeldingPowerSupply, this.pnlWeldingPowerSupply2 });
			this.pnlWeldingPowerSupply.Controls.AddRange(new Control[] { this.pnlWeldingPowerSupplySearch, this.panel5 });
			// pnlWireName
			this.pnlWireName.Dock = DockStyle.Top; this.pnlWireName.AutoSize = true; this.pnlWireName.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlWireNameSearch.Dock = DockStyle.Top; this.pnlWireNameSearch.Height = 28;
			this.lblSelectedWireName.Dock = DockStyle.Fill; this.lblSelectedWireName.AutoEllipsis = true; this.lblSelectedWireName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnWireName.Dock = DockStyle.Right; this.btnWireName.Width = 60; this.btnWireName.Text = "...";
			this.pnlWireNameSearch.Controls.AddRange(new Control[] { this.lblSelectedWireName, this.btnWireName });
			this.panel6.Dock = DockStyle.Top; this.panel6.Height = 26;
			this.pnlWireName2.Dock = DockStyle.Left; this.pnlWireName2.Width = 8;
			this.chkWireName.Dock = DockStyle.Fill; this.chkWireName.Text = "Wire name";
			this.panel6.Controls.AddRange(new Control[] { this.chkWireName, this.pnlWireName2 });
			this.pnlWireName.Controls.AddRange(new Control[] { this.pnlWireNameSearch, this.panel6 });
			// pnlWireDiameter
			this.pnlWireDiameter.Dock = DockStyle.Top; this.pnlWireDiameter.AutoSize = true; this.pnlWireDiameter.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlWireDiameterSearch.Dock = DockStyle.Top; this.pnlWireDiameterSearch.Height = 86;
			this.wireDiameteres.Dock = DockStyle.Fill; this.wireDiameteres.CheckOnClick = true; this.wireDiameteres.IntegralHeight = false;
			this.pnlWireDiameterSearch.Controls.AddRange(new Control[] { this.wireDiameteres });
			this.panel7.Dock = DockStyle.Top; this.panel7.Height = 26;
			this.pnlWireDiameter2.Dock = DockStyle.Left; this.pnlWireDiameter2.Width = 8;
			this.chkWireDiameter.Dock = DockStyle.Fill; this.chkWireDiameter.Text = "Wire diameter";
			this.panel7.Controls.AddRange(new Control[] { this.chkWireDiameter, this.pnlWireDiameter2 });
			this.pnlWireDiameter.Controls.AddRange(new Control[] { this.pnlWireDiameterSearch, this.panel7 });
			// pnlGas
			this.pnlGas.Dock = DockStyle.Top; this.pnlGas.AutoSize = true; this.pnlGas.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlGasSearch.Dock = DockStyle.Top; this.pnlGasSearch.Height = 86;
			this.gases.Dock = DockStyle.Fill; this.gases.CheckOnClick = true; this.gases.IntegralHeight = false;
			this.pnlGasSearch.Controls.AddRange(new Control[] { this.gases });
			this.panel8.Dock = DockStyle.Top; this.panel8.Height = 26;
			this.pnlGas2.Dock = DockStyle.Left; this.pnlGas2.Width = 8;
			this.chkGas.Dock = DockStyle.Fill; this.chkGas.Text = "Gas";
			this.panel8.Controls.AddRange(new Control[] { this.chkGas, this.pnlGas2 });
			this.pnlGas.Controls.AddRange(new Control[] { this.pnlGasSearch, this.panel8 });
			// pnlProtrudingLength
			this.pnlProtrudingLength.Dock = DockStyle.Top; this.pnlProtrudingLength.AutoSize = true; this.pnlProtrudingLength.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlProtrudingLengthSearch.Dock = DockStyle.Top; this.pnlProtrudingLengthSearch.Height = 86;
			this.protrudingLengths.Dock = DockStyle.Fill; this.protrudingLengths.CheckOnClick = true; this.protrudingLengths.IntegralHeight = false;
			this.pnlProtrudingLengthSearch.Controls.AddRange(new Control[] { this.protrudingLengths });
			this.panel9.Dock = DockStyle.Top; this.panel9.Height = 26;
			this.pnlProtrudingLength2.Dock = DockStyle.Left; this.pnlProtrudingLength2.Width = 8;
			this.chkProtrudingLength.Dock = DockStyle.Fill; this.chkProtrudingLength.Text = "Protruding length";
			this.panel9.Controls.AddRange(new Control[] { this.chkProtrudingLength, this.pnlProtrudingLength2 });
			this.pnlProtrudingLength.Controls.AddRange(new Control[] { this.pnlProtrudingLengthSearch, this.panel9 });
			// pnlTorchName
			this.pnlTorchName.Dock = DockStyle.Top; this.pnlTorchName.AutoSize = true; this.pnlTorchName.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlTorchNameSearch.Dock = DockStyle.Top; this.pnlTorchNameSearch.Height = 28;
			this.lblSelectedTorchName.Dock = DockStyle.Fill; this.lblSelectedTorchName.AutoEllipsis = true; this.lblSelectedTorchName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnTorchName.Dock = DockStyle.Right; this.btnTorchName.Width = 60; this.btnTorchName.Text = "...";
			this.pnlTorchNameSearch.Controls.AddRange(new Control[] { this.lblSelectedTorchName, this.btnTorchName });
			this.panel10.Dock = DockStyle.Top; this.panel10.Height = 26;
			this.pnlTorchName2.Dock = DockStyle.Left; this.pnlTorchName2.Width = 8;
			this.chkTorchName.Dock = DockStyle.Fill; this.chkTorchName.Text = "Torch name";
			this.panel10.Controls.AddRange(new Control[] { this.chkTorchName, this.pnlTorchName2 });
			this.pnlTorchName.Controls.AddRange(new Control[] { this.pnlTorchNameSearch, this.panel10 });
			// pnlLabel
			this.pnlLabel.Dock = DockStyle.Top; this.pnlLabel.AutoSize = true; this.pnlLabel.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlLabelSearch.Dock = DockStyle.Top; this.pnlLabelSearch.Height = 28;
			this.lblSelectedLabel.Dock = DockStyle.Fill; this.lblSelectedLabel.AutoEllipsis = true; this.lblSelectedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnLabel.Dock = DockStyle.Right; this.btnLabel.Width = 60; this.btnLabel.Text = "...";
			this.pnlLabelSearch.Controls.AddRange(new Control[] { this.lblSelectedLabel, this.btnLabel });
			this.panel13.Dock = DockStyle.Top; this.panel13.Height = 26;
			this.pnlLabel2.Dock = DockStyle.Left; this.pnlLabel2.Width = 8;
			this.chkLabel.Dock = DockStyle.Fill; this.chkLabel.Text = "Label";
			this.panel13.Controls.AddRange(new Control[] { this.chkLabel, this.pnlLabel2 });
			this.pnlLabel.Controls.AddRange(new Control[] { this.pnlLabelSearch, this.panel13 });
			// pnlJointLabel
			this.pnlJointLabel.Dock = DockStyle.Top; this.pnlJointLabel.AutoSize = true; this.pnlJointLabel.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlJointLabelSearch.Dock = DockStyle.Top; this.pnlJointLabelSearch.Height = 28;
			this.lblSelectedJointLabel.Dock = DockStyle.Fill; this.lblSelectedJointLabel.AutoEllipsis = true; this.lblSelectedJointLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnJointLabel.Dock = DockStyle.Right; this.btnJointLabel.Width = 60; this.btnJointLabel.Text = "...";
			this.pnlJointLabelSearch.Controls.AddRange(new Control[] { this.lblSelectedJointLabel, this.btnJointLabel });
			this.panel14.Dock = DockStyle.Top; this.panel14.Height = 26;
			this.pnlJointLabel2.Dock = DockStyle.Left; this.pnlJointLabel2.Width = 8;
			this.chkJointLabel.Dock = DockStyle.Fill; this.chkJointLabel.Text = "Joint label";
			this.panel14.Controls.AddRange(new Control[] { this.chkJointLabel, this.pnlJointLabel2 });
			this.pnlJointLabel.Controls.AddRange(new Control[] { this.pnlJointLabelSearch, this.panel14 });
			// pnlWireType
			this.pnlWireType.Dock = DockStyle.Top; this.pnlWireType.AutoSize = true; this.pnlWireType.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlWireTypeSearch.Dock = DockStyle.Top; this.pnlWireTypeSearch.Height = 86;
			this.wireTypes.Dock = DockStyle.Fill; this.wireTypes.CheckOnClick = true; this.wireTypes.IntegralHeight = false;
			this.pnlWireTypeSearch.Controls.AddRange(new Control[] { this.wireTypes });
			this.panel19.Dock = DockStyle.Top; this.panel19.Height = 26;
			this.pnlWireType2.Dock = DockStyle.Left; this.pnlWireType2.Width = 8;
			this.chkWireType.Dock = DockStyle.Fill; this.chkWireType.Text = "Wire type";
			this.panel19.Controls.AddRange(new Control[] { this.chkWireType, this.pnlWireType2 });
			this.pnlWireType.Controls.AddRange(new Control[] { this.pnlWireTypeSearch, this.panel19 });
			// pnlLubrication
			this.pnlLubrication.Dock = DockStyle.Top; this.pnlLubrication.AutoSize = true; this.pnlLubrication.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlLubricationSelect.Dock = DockStyle.Top; this.pnlLubricationSelect.Height = 86;
			this.lubricationChecks.Dock = DockStyle.Fill; this.lubricationChecks.CheckOnClick = true; this.lubricationChecks.IntegralHeight = false;
			this.pnlLubricationSelect.Controls.AddRange(new Control[] { this.lubricationChecks });
			this.pnlLubricationLabel.Dock = DockStyle.Top; this.pnlLubricationLabel.Height = 26;
			this.pnlPaddingLubrication2.Dock = DockStyle.Left; this.pnlPaddingLubrication2.Width = 8;
			this.checkLubricationSelect.Dock = DockStyle.Fill; this.checkLubricationSelect.Text = "Lubrication";
			this.pnlLubricationLabel.Controls.AddRange(new Control[] { this.checkLubricationSelect, this.pnlPaddingLubrication2 });
			this.pnlLubrication.Controls.AddRange(new Control[] { this.pnlLubricationSelect, this.pnlLubricationLabel });
			// pnlMaterial
			this.pnlMaterial.Dock = DockStyle.Top; this.pnlMaterial.AutoSize = true; this.pnlMaterial.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlMaterialSelect.Dock = DockStyle.Top; this.pnlMaterialSelect.Height = 28;
			this.labelSelectedMaterial.Dock = DockStyle.Fill; this.labelSelectedMaterial.AutoEllipsis = true; this.labelSelectedMaterial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnSelectMaterial.Dock = DockStyle.Right; this.btnSelectMaterial.Width = 60; this.btnSelectMaterial.Text = "...";
			this.pnlMaterialSelect.Controls.AddRange(new Control[] { this.labelSelectedMaterial, this.btnSelectMaterial });
			this.pnlMaterialLabel.Dock = DockStyle.Top; this.pnlMaterialLabel.Height = 26;
			this.pnlMaterialPadding2.Dock = DockStyle.Left; this.pnlMaterialPadding2.Width = 8;
			this.checkMaterialSelect.Dock = DockStyle.Fill; this.checkMaterialSelect.Text = "Material";
			this.pnlMaterialLabel.Controls.AddRange(new Control[] { this.checkMaterialSelect, this.pnlMaterialPadding2 });
			this.pnlMaterial.Controls.AddRange(new Control[] { this.pnlMaterialSelect, this.pnlMaterialLabel });
			// pnlHeatTreatment
			this.pnlHeatTreatment.Dock = DockStyle.Top; this.pnlHeatTreatment.AutoSize = true; this.pnlHeatTreatment.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.pnlHeatTreatmentSelect.Dock = DockStyle.Top; this.pnlHeatTreatmentSelect.Height = 86;
			this.heatTreatmentChecks.Dock = DockStyle.Fill; this.heatTreatmentChecks.CheckOnClick = true; this.heatTreatmentChecks.IntegralHeight = false;
			this.pnlHeatTreatmentSelect.Controls.AddRange(new Control[] { this.heatTreatmentChecks });
			this.pnlHeatTreatmentLabel.Dock = DockStyle.Top; this.pnlHeatTreatmentLabel.Height = 26;
			this.pnlHeatTreatmentPadding1.Dock = DockStyle.Left; this.pnlHeatTreatmentPadding1.Width = 8;
			this.checkHeatTreatmentSelect.Dock = DockStyle.Fill; this.checkHeatTreatmentSelect.Text = "Heat treatment";
			this.pnlHeatTreatmentLabel.Controls.AddRange(new Control[] { this.checkHeatTreatmentSelect, this.pnlHeatTreatmentPadding1 });
			this.pnlHeatTreatment.Controls.AddRange(new Control[] { this.pnlHeatTreatmentSelect, this.pnlHeatTreatmentLabel });
			// pnlMcSelect
			this.pnlMcSelect.Dock = DockStyle.Top; this.pnlMcSelect.Height = 28;
			this.labelSelectedMc.Dock = DockStyle.Fill; this.labelSelectedMc.AutoEllipsis = true; this.labelSelectedMc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnMcSelect.Dock = DockStyle.Right; this.btnMcSelect.Width = 60; this.btnMcSelect.Text = "...";
			this.pnlMcSelect.Controls.AddRange(new Control[] { this.labelSelectedMc, this.btnMcSelect });
			// pnl1
			this.pnl1.Dock = DockStyle.Top; this.pnl1.Height = 28;
			this.lblLearningResultNameSelect.Dock = DockStyle.Fill; this.lblLearningResultNameSelect.AutoEllipsis = true; this.lblLearningResultNameSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnLearningResultNameSelect.Dock = DockStyle.Right; this.btnLearningResultNameSelect.Width = 60; this.btnLearningResultNameSelect.Text = "...";
			this.pnl1.Controls.AddRange(new Control[] { this.lblLearningResultNameSelect, this.btnLearningResultNameSelect });
			// pnlMessageType
			this.pnlMessageType.Dock = DockStyle.Top;
			this.pnlMessageType.Text = "History type";
			this.pnlMessageType.TitleCheckBoxVisible = false;
			this.cboMessageType.Dock = DockStyle.Top; this.cboMessageType.DropDownStyle = ComboBoxStyle.DropDownList;
			this.pnlMessageType.Controls.AddRange(new Control[] { this.cboMessageType });
			// pnlMcSearch
			this.pnlMcSearch.Dock = DockStyle.Top;
			this.pnlMcSearch.Text = "Machines";
			this.pnlMcSearch.Controls.AddRange(new Control[] { this.pnlMcSelect });
			// pnlAggregateUnit
			this.pnlAggregateUnit.Dock = DockStyle.Top;
			this.pnlAggregateUnit.Text = "Aggregate by";
			this.pnlAggregateUnit.TitleCheckBoxVisible = false;
			this.rb15Min.Dock = DockStyle.Top; this.rb15Min.Height = 24; this.rb15Min.Text = "15 minutes";
			this.rbMonthly.Dock = DockStyle.Top; this.rbMonthly.Height = 24; this.rbMonthly.Text = "Monthly";
			this.rbWeekly.Dock = DockStyle.Top; this.rbWeekly.Height = 24; this.rbWeekly.Text = "Weekly";
			this.rbDaily.Dock = DockStyle.Top; this.rbDaily.Height = 24; this.rbDaily.Text = "Daily";
			this.pnlAggregateUnit.Controls.AddRange(new Control[] { this.rb15Min, this.rbMonthly, this.rbWeekly, this.rbDaily });
			// pnlLearningResultNameSelect
			this.pnlLearningResultNameSelect.Dock = DockStyle.Top;
			this.pnlLearningResultNameSelect.Text = "Learning result name";
			this.pnlLearningResultNameSelect.Controls.AddRange(new Control[] { this.pnl1 });
			// aiAlarmResultPanel
			this.aiAlarmResultPanel.Dock = DockStyle.Top;
			this.aiAlarmResultPanel.Text = "AI judgement (NG)";
			this.aiAlarmResultBool.Dock = DockStyle.Top; this.aiAlarmResultBool.Height = 26;
			this.aiAlarmResultPanel.Controls.AddRange(new Control[] { this.aiAlarmResultBool });
			// photoTimingSelectCtrl
			this.photoTimingSelectCtrl.Dock = DockStyle.Top;
			this.photoTimingSelectCtrl.Text = "Photo timing";
			this.chkWhenDataChangedEnabled.Dock = DockStyle.Top; this.chkWhenDataChangedEnabled.Height = 24; this.chkWhenDataChangedEnabled.Text = "When data changed";
			this.chkWhenAiAlarmEnabled.Dock = DockStyle.Top; this.chkWhenAiAlarmEnabled.Height = 24; this.chkWhenAiAlarmEnabled.Text = "At an AI alarm";
			this.chkWhenAlarmEnabled.Dock = DockStyle.Top; this.chkWhenAlarmEnabled.Height = 24; this.chkWhenAlarmEnabled.Text = "At an alarm";
			this.chkWhenPauseEnabled.Dock = DockStyle.Top; this.chkWhenPauseEnabled.Height = 24; this.chkWhenPauseEnabled.Text = "At a pause";
			this.chkWhenProcessEndEnabled.Dock = DockStyle.Top; this.chkWhenProcessEndEnabled.Height = 24; this.chkWhenProcessEndEnabled.Text = "At process end";
			this.chkWhenMacroChangedEnabled.Dock = DockStyle.Top; this.chkWhenMacroChangedEnabled.Height = 24; this.chkWhenMacroChangedEnabled.Text = "When a macro changed";
			this.photoTimingSelectCtrl.Controls.AddRange(new Control[] { this.chkWhenDataChangedEnabled, this.chkWhenAiAlarmEnabled, this.chkWhenAlarmEnabled, this.chkWhenPauseEnabled, this.chkWhenProcessEndEnabled, this.chkWhenMacroChangedEnabled });
			// isDriveRecorderSelectCtrl
			this.isDriveRecorderSelectCtrl.Dock = DockStyle.Top;
			this.isDriveRecorderSelectCtrl.Text = "Drive recorder";
			this.rbIsDriveRecorderFalse.Dock = DockStyle.Top; this.rbIsDriveRecorderFalse.Height = 24; this.rbIsDriveRecorderFalse.Text = "Photos only";
			this.rbIsDriveRecorderTrue.Dock = DockStyle.Top; this.rbIsDriveRecorderTrue.Height = 24; this.rbIsDriveRecorderTrue.Text = "Drive recorder";
			this.isDriveRecorderSelectCtrl.Controls.AddRange(new Control[] { this.rbIsDriveRecorderFalse, this.rbIsDriveRecorderTrue });
			// the checkable conditions
			this.sCtrlModalS.Dock = DockStyle.Top;
			this.sCtrlModalS.Text = "Modal S";
			this.ctrlG9495.Dock = DockStyle.Top;
			this.ctrlG9495.Text = "G94 / G95";
			this.ctrlG9697.Dock = DockStyle.Top;
			this.ctrlG9697.Text = "G96 / G97";
			this.sCtrlSMPerMin.Dock = DockStyle.Top;
			this.sCtrlSMPerMin.Text = "Cutting speed (m/min)";
			this.sCtrlSRpm.Dock = DockStyle.Top;
			this.sCtrlSRpm.Text = "Spindle speed (min-1)";
			this.sCtrlFMmRev.Dock = DockStyle.Top;
			this.sCtrlFMmRev.Text = "Feed (mm/rev)";
			this.sCtrlFMmMin.Dock = DockStyle.Top;
			this.sCtrlFMmMin.Text = "Feed (mm/min)";
			this.sCtrlModalF.Dock = DockStyle.Top;
			this.sCtrlModalF.Text = "Modal F";
			this.DiaRangeCtrl.Dock = DockStyle.Top;
			this.DiaRangeCtrl.Text = "Tool diameter";
			this.wireFeedRateRangeCtrl.Dock = DockStyle.Top;
			this.wireFeedRateRangeCtrl.Text = "Wire feed rate";
			this.weldCurrentRangeCtrl.Dock = DockStyle.Top;
			this.weldCurrentRangeCtrl.Text = "Welding current";
			this.toolSelectCtrl.Dock = DockStyle.Top;
			this.toolSelectCtrl.Text = "Tool name";
			this.toolNoSelectCtrl.Dock = DockStyle.Top;
			this.toolNoSelectCtrl.Text = "Tool No.";
			this.toolTypeSelectCtrl.Dock = DockStyle.Top;
			this.toolTypeSelectCtrl.Text = "Tool type";
			this.workPartsNoSelectCtrl.Dock = DockStyle.Top;
			this.workPartsNoSelectCtrl.Text = "Parts No.";
			this.processNameSelectCtrl.Dock = DockStyle.Top;
			this.processNameSelectCtrl.Text = "Process name";
			this.productionPlanIdSelectCtrl.Dock = DockStyle.Top;
			this.productionPlanIdSelectCtrl.Text = "Production plan ID";
			this.nextProcessCtrl.Dock = DockStyle.Top;
			this.nextProcessCtrl.Text = "Next process";
			this.twoPrevProcessCtrl.Dock = DockStyle.Top;
			this.twoPrevProcessCtrl.Text = "Process two before";
			this.prevProcessCtrl.Dock = DockStyle.Top;
			this.prevProcessCtrl.Text = "Previous process";
			this.selectToolMakerCtrl.Dock = DockStyle.Top;
			this.selectToolMakerCtrl.Text = "Tool maker";
			this.selectHeadTypeCtrl.Dock = DockStyle.Top;
			this.selectHeadTypeCtrl.Text = "Head type";
			this.selectToolMaterialCtrl.Dock = DockStyle.Top;
			this.selectToolMaterialCtrl.Text = "Tool material";
			this.selectToolMinorTypeCtrl.Dock = DockStyle.Top;
			this.selectToolMinorTypeCtrl.Text = "Tool minor type";
			this.selectToolMajorTypeCtrl.Dock = DockStyle.Top;
			this.selectToolMajorTypeCtrl.Text = "Tool major type";
			this.EqTypeCtrl.Dock = DockStyle.Top;
			this.EqTypeCtrl.Text = "Equipment type";
			this.usedToolSelectCtrl.Dock = DockStyle.Top;
			this.usedToolSelectCtrl.Text = "Used tools";
			this.ctrlToolArborNoSelect.Dock = DockStyle.Top;
			this.ctrlToolArborNoSelect.Text = "Arbor No.";
			this.ctrlToolHolderNoSelect.Dock = DockStyle.Top;
			this.ctrlToolHolderNoSelect.Text = "Holder No.";
			this.ctrlToolModelNoSelect.Dock = DockStyle.Top;
			this.ctrlToolModelNoSelect.Text = "Tool model No.";
			this.robotBaseBRangeCtrl.Dock = DockStyle.Top;
			this.robotBaseBRangeCtrl.Text = "Robot base B";
			this.weldingWeightRangeCtrl.Dock = DockStyle.Top;
			this.weldingWeightRangeCtrl.Text = "Welding weight";
			this.legLengthRangeCtrl.Dock = DockStyle.Top;
			this.legLengthRangeCtrl.Text = "Leg length";
			this.chkModalGCodeSelect.Dock = DockStyle.Top;
			this.chkModalGCodeSelect.Text = "Modal G codes";
			this.chkAlmAbnormality.Dock = DockStyle.Top;
			this.chkAlmAbnormality.Text = "Abnormality";
			this.cameraNameSelectCtrl.Dock = DockStyle.Top;
			this.cameraNameSelectCtrl.Text = "Camera name";
			this.ctrlModule.Dock = DockStyle.Top;
			this.ctrlModule.Text = "Module";
			this.ctrlHobOuterDiameter.Dock = DockStyle.Top;
			this.ctrlHobOuterDiameter.Text = "Hob outer diameter";
			this.ctrlHobCutterNum.Dock = DockStyle.Top;
			this.ctrlHobCutterNum.Text = "Number of hob cutters";
			this.ctrlPressureAngle.Dock = DockStyle.Top;
			this.ctrlPressureAngle.Text = "Pressure angle";
			this.ctrlHobThreads.Dock = DockStyle.Top;
			this.ctrlHobThreads.Text = "Hob threads";
			this.ctrlLeadAngle.Dock = DockStyle.Top;
			this.ctrlLeadAngle.Text = "Lead angle";
			this.ctrlWorkOuterDiameter.Dock = DockStyle.Top;
			this.ctrlWorkOuterDiameter.Text = "Work outer diameter";
			this.ctrlWorkTeethNum.Dock = DockStyle.Top;
			this.ctrlWorkTeethNum.Text = "Number of work teeth";
			this.ctrlToothWidth.Dock = DockStyle.Top;
			this.ctrlToothWidth.Text = "Tooth width";
			this.ctrlSecondToothWidth.Dock = DockStyle.Top;
			this.ctrlSecondToothWidth.Text = "Second tooth width";
			this.DataNameSelectCtrl.Dock = DockStyle.Top;
			this.DataNameSelectCtrl.Text = "Data name";
			this.mcIndicatorNameSelectCtrl.Dock = DockStyle.Top;
			this.mcIndicatorNameSelectCtrl.Text = "Indicator name";
			this.McTypeCtrl.Dock = DockStyle.Top;
			this.McTypeCtrl.Text = "Machine type";
			this.consumableNameSelectCtrl.Dock = DockStyle.Top;
			this.consumableNameSelectCtrl.Text = "Consumable name";
			this.dateRangeCtrl.Dock = DockStyle.Top;
			this.dateRangeCtrl.Text = "Period";
			this.sortColumnCtrl.Dock = DockStyle.Top;
			this.dateRangeCtrl.TitleCheckBoxVisible = false;
			// HistoryDataSearchConditionEditor
			this.Controls.AddRange(new Control[]
			{
				this.consumableNameSelectCtrl, this.McTypeCtrl, this.mcIndicatorNameSelectCtrl, this.DataNameSelectCtrl,
				this.ctrlSecondToothWidth, this.ctrlToothWidth, this.ctrlWorkTeethNum, this.ctrlWorkOuterDiameter,
				this.ctrlLeadAngle, this.ctrlHobThreads, this.ctrlPressureAngle, this.ctrlHobCutterNum,
				this.ctrlHobOuterDiameter, this.ctrlModule, this.cameraNameSelectCtrl, this.chkAlmAbnormality,
				this.chkModalGCodeSelect, this.legLengthRangeCtrl, this.weldingWeightRangeCtrl, this.robotBaseBRangeCtrl,
				this.ctrlToolModelNoSelect, this.ctrlToolHolderNoSelect, this.ctrlToolArborNoSelect, this.usedToolSelectCtrl,
				this.EqTypeCtrl, this.selectToolMajorTypeCtrl, this.selectToolMinorTypeCtrl, this.selectToolMaterialCtrl,
				this.selectHeadTypeCtrl, this.selectToolMakerCtrl, this.prevProcessCtrl, this.twoPrevProcessCtrl,
				this.nextProcessCtrl, this.productionPlanIdSelectCtrl, this.processNameSelectCtrl, this.workPartsNoSelectCtrl,
				this.toolTypeSelectCtrl, this.toolNoSelectCtrl, this.toolSelectCtrl, this.weldCurrentRangeCtrl,
				this.wireFeedRateRangeCtrl, this.DiaRangeCtrl, this.sCtrlModalF, this.sCtrlFMmMin,
				this.sCtrlFMmRev, this.sCtrlSRpm, this.sCtrlSMPerMin, this.ctrlG9697,
				this.ctrlG9495, this.sCtrlModalS, this.isDriveRecorderSelectCtrl, this.photoTimingSelectCtrl,
				this.aiAlarmResultPanel, this.pnlLearningResultNameSelect, this.pnlHeatTreatment, this.pnlMaterial,
				this.pnlLubrication, this.pnlWireType, this.pnlJointLabel, this.pnlLabel,
				this.pnlTorchName, this.pnlProtrudingLength, this.pnlGas, this.pnlWireDiameter,
				this.pnlWireName, this.pnlWeldingPowerSupply, this.pnlCuttingRoughness, this.pnlToolId,
				this.pnlWorkPartsName, this.pnlMainProgram, this.pnlWorkId, this.pnlPauseFactor,
				this.pnlPcName, this.pnlAlarmContent, this.pnlAlarmNo, this.pnlAggregateUnit,
				this.pnlMcSearch, this.sortColumnCtrl, this.dateRangeCtrl, this.pnlMessageType,
			});
			foreach (var group in System.Linq.Enumerable.OfType<CheckablePanel>(this.Controls))
			{
				group.AutoSize = true;
				group.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			}
			this.AutoSize = true;
			this.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.Padding = new Padding(4);
			this.Name = "HistoryDataSearchConditionEditor";
			this.Size = new System.Drawing.Size(320, 1200);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
