namespace Ralvero.Valvario.TORDAVEX.MainServiceReference {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class MainServiceClient : System.ServiceModel.ClientBase<Ralvero.Valvario.TORDAVEX.MainServiceReference.IMainService>, Ralvero.Valvario.TORDAVEX.MainServiceReference.IMainService {
        
        public MainServiceClient() {
        }
        
        public MainServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public MainServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public MainServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public MainServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public void UpdateMcIndicatorData(string loginKey, GalleVio.ServiceArgses.UpdateMcIndicatorDataArgs args) {
            base.Channel.UpdateMcIndicatorData(loginKey, args);
        }
        
        public void StopMailNotificationSnooze(string loginKey, System.Guid id) {
            base.Channel.StopMailNotificationSnooze(loginKey, id);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMajorTypeSupport> GetEditMachineMajorTypeSupports(string loginKey) {
            return base.Channel.GetEditMachineMajorTypeSupports(loginKey);
        }
        
        public void SetEditMachineMajorTypeSupports(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMajorTypeSupport> items) {
            base.Channel.SetEditMachineMajorTypeSupports(loginKey, items);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineMajorType> GetSupportMachineMajorTypes(string loginKey, System.Collections.Generic.List<GalleVio.MachineMajorType> types) {
            return base.Channel.GetSupportMachineMajorTypes(loginKey, types);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadServoViewerFiles(string loginKey, GalleVio.ServiceArgses.ReadServoViewerFilesArgs args) {
            return base.Channel.ReadServoViewerFiles(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadKelgenSdmFiles(string loginKey, GalleVio.ServiceArgses.ReadKelgenSdmFilesArgs args) {
            return base.Channel.ReadKelgenSdmFiles(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.VibrationAnalysisData> SearchVibrationAnalysisData(string loginKey, GalleVio.ServiceArgses.VibrationAnalysisDataSearchCondition condition) {
            return base.Channel.SearchVibrationAnalysisData(loginKey, condition);
        }
        
        public void UpdateVibrationAnalysisData(string loginKey, GalleVio.ServiceArgses.UpdateVibrationAnalysisDataArgs args) {
            base.Channel.UpdateVibrationAnalysisData(loginKey, args);
        }
        
        public void WakeUpRemoteSupportForMyMc(string loginKey, GalleVio.RemoteSupportFunc.WakeUpRemoteSupportForMyMcArgs args) {
            base.Channel.WakeUpRemoteSupportForMyMc(loginKey, args);
        }
        
        public void SetConsumable(string loginKey, GalleVio.ServiceArgses.SetConsumableArgs args) {
            base.Channel.SetConsumable(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetConsumableResult GetConsumable(string loginKey, GalleVio.ServiceArgses.GetConsumableArgs args) {
            return base.Channel.GetConsumable(loginKey, args);
        }
        
        public void ResetConsumable(string loginKey, GalleVio.ServiceArgses.ResetConsumableArgs args) {
            base.Channel.ResetConsumable(loginKey, args);
        }
        
        public void PreResetConsumable(string loginKey, GalleVio.ServiceArgses.PreResetConsumableArgs args) {
            base.Channel.PreResetConsumable(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetConsumableResetImageResult GetConsumableResetImage(string loginKey, GalleVio.ServiceArgses.GetConsumableResetImageArgs args) {
            return base.Channel.GetConsumableResetImage(loginKey, args);
        }
        
        public void UpdateMcToolWearRate(string loginKey, GalleVio.ServiceArgses.UpdateMcToolWearRateArgs args) {
            base.Channel.UpdateMcToolWearRate(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.McToolWearRate> SearchMcToolWearRate(string loginKey, GalleVio.ServiceArgses.SearchMcToolWearRateArgs args) {
            return base.Channel.SearchMcToolWearRate(loginKey, args);
        }
        
        public void UpdateMachinerySchedule(string loginKey, GalleVio.ServiceArgses.UpdateMachineryScheduleArgs args) {
            base.Channel.UpdateMachinerySchedule(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.MachinerySchedule> SearchMachinerySchedule(string loginKey, GalleVio.ServiceArgses.SearchMachineryScheduleArgs args) {
            return base.Channel.SearchMachinerySchedule(loginKey, args);
        }
        
        public void AggregateProcessStopDbs(string loginKey, GalleVio.ServiceArgses.AggProcessStopArgs args) {
            base.Channel.AggregateProcessStopDbs(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.AggregateProcessStop> SearchAggregateProcessStop(string loginKey, GalleVio.ServiceArgses.SearchAggProcessStopArgs args) {
            return base.Channel.SearchAggregateProcessStop(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.TransferLinkInfo> SearchTransferLinkInfo(string loginKey, GalleVio.ServiceArgses.SearchTransferLinkInfoArgs args) {
            return base.Channel.SearchTransferLinkInfo(loginKey, args);
        }
        
        public void UpdateTransferLinkInfo(string loginKey, GalleVio.ServiceArgses.UpdateTransferLinkInfoArgs args) {
            base.Channel.UpdateTransferLinkInfo(loginKey, args);
        }
        
        public void DeleteTransferLinkInfo(string loginKey, GalleVio.ServiceArgses.DeleteTransferLinkInfoArgs args) {
            base.Channel.DeleteTransferLinkInfo(loginKey, args);
        }
        
        public void UpdateTransferState(string loginKey, GalleVio.ServiceArgses.UpdateTransferStateArgs args) {
            base.Channel.UpdateTransferState(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.TransferRobotArmStateInfo> SearchTransferState(string loginKey, GalleVio.ServiceArgses.SearchTransferStateArgs args) {
            return base.Channel.SearchTransferState(loginKey, args);
        }
        
        public void SendTransferRobotAction(string loginKey, GalleVio.ServiceArgses.SendTransferRobotActionArgs args) {
            base.Channel.SendTransferRobotAction(loginKey, args);
        }
        
        public GalleVio.TransferRobots.TransferRobotScheduleInfos GetTransferRobotScheduleInfos(string loginKey, GalleVio.ServiceArgses.GetTransferRobotScheduleInfosArgs args) {
            return base.Channel.GetTransferRobotScheduleInfos(loginKey, args);
        }
        
        public void SetTransferRobotAlarmInfo(string loginKey, GalleVio.ServiceArgses.SetTransferRobotAlarmInfoArgs args) {
            base.Channel.SetTransferRobotAlarmInfo(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.SensingToolSetting> SearchSensingToolSettings(string loginKey, GalleVio.ServiceArgses.SearchSensingToolSettingArgs args) {
            return base.Channel.SearchSensingToolSettings(loginKey, args);
        }
        
        public void UpdateSensingToolSettings(string loginKey, GalleVio.ServiceArgses.UpdateSensingToolSettingArgs args) {
            base.Channel.UpdateSensingToolSettings(loginKey, args);
        }
        
        public void DeleteSensingToolSettings(string loginKey, GalleVio.ServiceArgses.DeleteSensingToolSettingArgs args) {
            base.Channel.DeleteSensingToolSettings(loginKey, args);
        }
        
        public void AddCraneInspection(string loginKey, GalleVio.AzureDb.CraneInspection item) {
            base.Channel.AddCraneInspection(loginKey, item);
        }
        
        public GalleVio.AzureDb.CraneInspection GetLastCraneInspection(string loginKey, string mcId) {
            return base.Channel.GetLastCraneInspection(loginKey, mcId);
        }
        
        public void UpdateCraneInspection(string loginKey, GalleVio.AzureDb.CraneInspection item) {
            base.Channel.UpdateCraneInspection(loginKey, item);
        }
        
        public void SendCraneInspectionMail(string loginKey, System.Collections.Generic.List<string> inspectionIds) {
            base.Channel.SendCraneInspectionMail(loginKey, inspectionIds);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.CraneInspection> SearchCraneInspection(string loginKey, GalleVio.AzureDb.CraneInspectionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchCraneInspection(loginKey, condition, limit, offset);
        }
        
        public GalleVio.ServerConfigs.AiAutoRecreateConfig GetAiAutoRecreateConfig(string loginKey) {
            return base.Channel.GetAiAutoRecreateConfig(loginKey);
        }
        
        public void SetAiAutoRecreateConfig(string loginKey, GalleVio.ServerConfigs.AiAutoRecreateConfig config) {
            base.Channel.SetAiAutoRecreateConfig(loginKey, config);
        }
        
        public GalleVio.ServerConfigs.AiAbnormalityTrendConfig GetAiAbnormalityTrendConfig(string loginKey) {
            return base.Channel.GetAiAbnormalityTrendConfig(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.AbnormalChipFragPrgInfo> SearchAbnormalChipFragPrgInfoDbs(string loginKey, GalleVio.ServiceArgses.SearchAbnormalChipFragArgs args) {
            return base.Channel.SearchAbnormalChipFragPrgInfoDbs(loginKey, args);
        }
        
        public void UpdateAbnormalChipFragPrgInfoDbs(string loginKey, GalleVio.ServiceArgses.UpdateAbnormalChipFragArgs args) {
            base.Channel.UpdateAbnormalChipFragPrgInfoDbs(loginKey, args);
        }
        
        public void DeleteAbnormalChipFragPrgInfoDbs(string loginKey, GalleVio.ServiceArgses.DeleteAbnormalChipFragArgs args) {
            base.Channel.DeleteAbnormalChipFragPrgInfoDbs(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.MailGroupInfo> GetMailGroupInfos(string loginKey) {
            return base.Channel.GetMailGroupInfos(loginKey);
        }
        
        public GalleVio.SqlServerModel.MailGroupEditRequest GetMailGroupEditRequest(string loginKey, string token) {
            return base.Channel.GetMailGroupEditRequest(loginKey, token);
        }
        
        public GalleVio.ServiceArgses.CheckMailGroupEditRequestSrcStatusResult CheckMailGroupEditRequestSrcStatus(string loginKey, string requestId) {
            return base.Channel.CheckMailGroupEditRequestSrcStatus(loginKey, requestId);
        }
        
        public void ApproveMailGroupEditRequest(string loginKey, string requestId) {
            base.Channel.ApproveMailGroupEditRequest(loginKey, requestId);
        }
        
        public void AddMailGroupInfo(string loginKey, GalleVio.SqlServerModel.MailGroupInfo groupInfo) {
            base.Channel.AddMailGroupInfo(loginKey, groupInfo);
        }
        
        public void EditOrDeleteMailGroupInfo(string loginKey, GalleVio.SqlServerModel.MailGroupEditRequest request) {
            base.Channel.EditOrDeleteMailGroupInfo(loginKey, request);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolWearConfig> GetToolWearConfigs(string loginKey, GalleVio.ServiceArgses.GetToolWearConfigArgs args) {
            return base.Channel.GetToolWearConfigs(loginKey, args);
        }
        
        public void UpdateToolWearConfigs(string loginKey, GalleVio.ServiceArgses.UpdateToolWearConfigArgs args) {
            base.Channel.UpdateToolWearConfigs(loginKey, args);
        }
        
        public void DeleteToolWearConfigs(string loginKey, GalleVio.ServiceArgses.DeleteToolWearConfigArgs args) {
            base.Channel.DeleteToolWearConfigs(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ChipDetectionConfig> GetChipDetectionConfigs(string loginKey, GalleVio.ServiceArgses.GetChipDetectionConfigArgs args) {
            return base.Channel.GetChipDetectionConfigs(loginKey, args);
        }
        
        public void UpdateChipDetectionConfigs(string loginKey, GalleVio.ServiceArgses.UpdateChipDetectionConfigArgs args) {
            base.Channel.UpdateChipDetectionConfigs(loginKey, args);
        }
        
        public void DeleteChipDetectionConfigs(string loginKey, GalleVio.ServiceArgses.DeleteChipDetectionConfigArgs args) {
            base.Channel.DeleteChipDetectionConfigs(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ImageAiAlarmConfig> GetImageAiAlarmConfigs(string loginKey, GalleVio.ServiceArgses.GetImageAiAlarmConfigArgs args) {
            return base.Channel.GetImageAiAlarmConfigs(loginKey, args);
        }
        
        public void UpdateImageAiAlarmConfigs(string loginKey, GalleVio.ServiceArgses.UpdateImageAiAlarmConfigArgs args) {
            base.Channel.UpdateImageAiAlarmConfigs(loginKey, args);
        }
        
        public void DeleteImageAiAlarmConfigs(string loginKey, GalleVio.ServiceArgses.DeleteImageAiAlarmConfigArgs args) {
            base.Channel.DeleteImageAiAlarmConfigs(loginKey, args);
        }
        
        public void StartImageAiLearning(string loginKey, GalleVio.ServiceArgses.StartImageAiLearningArgs args) {
            base.Channel.StartImageAiLearning(loginKey, args);
        }
        
        public void CancelImageAiLearning(string loginKey, string configId) {
            base.Channel.CancelImageAiLearning(loginKey, configId);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ImageAiAlarmResult> GetImageAiAlarmResults(string loginKey, GalleVio.ServiceArgses.GetImageAiAlarmResultsArgs args) {
            return base.Channel.GetImageAiAlarmResults(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ImageAiAlarmResultItemData> GetImageAiAlarmResultItemData(string loginKey, GalleVio.ServiceArgses.GetImageAiAlarmResultItemDataArgs args) {
            return base.Channel.GetImageAiAlarmResultItemData(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.InferImageAiAlarmResult InferImageAiAlarm(string loginKey, GalleVio.ServiceArgses.InferImageAiAlarmArgs args) {
            return base.Channel.InferImageAiAlarm(loginKey, args);
        }
        
        public void UpdateDeviceInstallAppList(string loginKey, GalleVio.ServiceArgses.UpdateDeviceInstallAppListArgs args) {
            base.Channel.UpdateDeviceInstallAppList(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceInstalledApp> SearchDeviceInstallAppList(string loginKey, GalleVio.ServiceArgses.SearchDeviceInstallAppListArgs args) {
            return base.Channel.SearchDeviceInstallAppList(loginKey, args);
        }
        
        public GalleVio.RemoteTaskId McInitialDateSetting(string loginKey, GalleVio.ServiceArgses.McInitialDateSettingArgs args) {
            return base.Channel.McInitialDateSetting(loginKey, args);
        }
        
        public GalleVio.RemoteTaskState<object> GetTaskStateForMcInitialDateSetting(string loginKey, GalleVio.RemoteTaskId id) {
            return base.Channel.GetTaskStateForMcInitialDateSetting(loginKey, id);
        }
        
        public void NotifyTamperingDetected(string loginKey, GalleVio.ServiceArgses.NotifyTamperingDetectedArgs args) {
            base.Channel.NotifyTamperingDetected(loginKey, args);
        }
        
        public void SendToolChangeConfig(string loginKey, GalleVio.ServiceArgses.SendToolChangeConfigArgs args) {
            base.Channel.SendToolChangeConfig(loginKey, args);
        }
        
        public GalleVio.SqlServerModel.LoggerToolConfigChangeInfo SearchToolConfigChangeInfo(string loginKey, GalleVio.ServiceArgses.SearchToolConfigChangeInfoArgs args) {
            return base.Channel.SearchToolConfigChangeInfo(loginKey, args);
        }
        
        public void DeleteToolConfigChangeInfo(string loginKey, GalleVio.ServiceArgses.DeleteToolConfigChangeInfoArgs args) {
            base.Channel.DeleteToolConfigChangeInfo(loginKey, args);
        }
        
        public System.Collections.Generic.List<Ralvero.VALVARIO.KMLib.Work.CutResultTrendInfo> GetCutResultTrendInfos(string loginKey, GalleVio.ServiceArgses.GetCutResultTrendInfosArgs args) {
            return base.Channel.GetCutResultTrendInfos(loginKey, args);
        }
        
        public void SetDeviceDisposal(string loginKey, GalleVio.ServiceArgses.SetDeviceDisposalArgs args) {
            base.Channel.SetDeviceDisposal(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.NotificationSetting> GetNotificationSettings(string loginKey, GalleVio.ServiceArgses.GetNotificationSettingsArgs args) {
            return base.Channel.GetNotificationSettings(loginKey, args);
        }
        
        public void SetNotificationUse(string loginKey, GalleVio.ServiceArgses.SetNotificationUseArgs args) {
            base.Channel.SetNotificationUse(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.VerifyLoggerResult VerifyLogger(string loginKey, GalleVio.ServiceArgses.VerifyLoggerArgs args) {
            return base.Channel.VerifyLogger(loginKey, args);
        }
        
        public void RegisterProcessSupplementFileAutoDelete(string loginKey, string mcId) {
            base.Channel.RegisterProcessSupplementFileAutoDelete(loginKey, mcId);
        }
        
        public void NotifySetOpcServerConfig(string loginKey, string mcId) {
            base.Channel.NotifySetOpcServerConfig(loginKey, mcId);
        }
        
        public void DeleteOpcServerEditedConfig(string loginKey, string mcId) {
            base.Channel.DeleteOpcServerEditedConfig(loginKey, mcId);
        }
        
        public System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.SubProcessTimes>> GetSubProcessTimes(string loginKey, GalleVio.KaizenApps.GetSubProcessTimesArgs args) {
            return base.Channel.GetSubProcessTimes(loginKey, args);
        }
        
        public GalleVio.Ai.AutoLearningConfig GetAiAutoLearningConfig(string loginKey, string mcId) {
            return base.Channel.GetAiAutoLearningConfig(loginKey, mcId);
        }
        
        public void SetAiAutoLearningConfig(string loginKey, GalleVio.Ai.AutoLearningConfig config) {
            base.Channel.SetAiAutoLearningConfig(loginKey, config);
        }
        
        public GalleVio.Ai.AutoLearningInfo GetAiAutoLearningInfo(string loginKey, string mcId) {
            return base.Channel.GetAiAutoLearningInfo(loginKey, mcId);
        }
        
        public System.Collections.Generic.List<Ralvero.Valvario.KMS.LinqToSql.AiMultiAutoLearning> GetAiMultiAutoLearnings(string loginKey) {
            return base.Channel.GetAiMultiAutoLearnings(loginKey);
        }
        
        public void SetAiMultiAutoLearningConfig(string loginKey, GalleVio.Ai.MultiAutoLearningConfig config, System.Collections.Generic.List<string> reLearningMcIds) {
            base.Channel.SetAiMultiAutoLearningConfig(loginKey, config, reLearningMcIds);
        }
        
        public void DeleteAiMultiAutoLearning(string loginKey, string id) {
            base.Channel.DeleteAiMultiAutoLearning(loginKey, id);
        }
        
        public void DeleteCycleTimeData(string loginKey, GalleVio.ServiceArgses.DeleteCycleTimeAnalysisDataArgs args) {
            base.Channel.DeleteCycleTimeData(loginKey, args);
        }
        
        public void UpdateMcProgramChangeInfo(string loginKey, GalleVio.ServiceArgses.UpdatePrgChangeArgs args) {
            base.Channel.UpdateMcProgramChangeInfo(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.SearchDwhMcPrgChangeResult SearchDwhMcPrgChangeHistory(string loginKey, GalleVio.ServiceArgses.SearchDwhMcPrgChangeArgs args) {
            return base.Channel.SearchDwhMcPrgChangeHistory(loginKey, args);
        }
        
        public void UpdateMcCutPathConfig(string loginKey, GalleVio.ServiceArgses.UpdateMcCutPathConfigArgs args) {
            base.Channel.UpdateMcCutPathConfig(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.SearchShareOperationInfosResult SearchShareOperationInfos(string loginKey, GalleVio.ServiceArgses.SearchShareOperationInfosArgs args) {
            return base.Channel.SearchShareOperationInfos(loginKey, args);
        }
        
        public void EditDataShareInfo(string loginKey, GalleVio.SqlServerModel.ShareAttributeInfo editInfo) {
            base.Channel.EditDataShareInfo(loginKey, editInfo);
        }
        
        public GalleVio.AzureDb.SearchConditions.McMaintenanceItemSearchResult SearchDwhMcMaintenanceItem(string loginKey, GalleVio.AzureDb.SearchConditions.McMaintenanceItemSearchCondition condition) {
            return base.Channel.SearchDwhMcMaintenanceItem(loginKey, condition);
        }
        
        public void AddMcMaintenanceItem(string loginKey, GalleVio.SqlServerModel.McMaintenanceItem maintenanceItem) {
            base.Channel.AddMcMaintenanceItem(loginKey, maintenanceItem);
        }
        
        public void AddMcMaintenanceDocument(string loginKey, GalleVio.ServiceArgses.AddMcMaintenanceDocumentArgs args) {
            base.Channel.AddMcMaintenanceDocument(loginKey, args);
        }
        
        public void AddMcInspectionReport(string loginKey, GalleVio.ServiceArgses.AddMcInspectionReportArgs args) {
            base.Channel.AddMcInspectionReport(loginKey, args);
        }
        
        public void DeleteMcMaintenanceDocument(string loginKey, string documentId) {
            base.Channel.DeleteMcMaintenanceDocument(loginKey, documentId);
        }
        
        public void DeleteMcInspectionReport(string loginKey, string reportId) {
            base.Channel.DeleteMcInspectionReport(loginKey, reportId);
        }
        
        public System.Collections.Generic.List<byte> GetMcMaintenanceDocument(string loginKey, string documentId) {
            return base.Channel.GetMcMaintenanceDocument(loginKey, documentId);
        }
        
        public System.Collections.Generic.List<byte> GetMcInspectionReport(string loginKey, string reportId) {
            return base.Channel.GetMcInspectionReport(loginKey, reportId);
        }
        
        public GalleVio.TimeBasedMaintenance.McInspectionStartResult StartMcInspection(string loginKey, GalleVio.AzureDb.McInspection inspection) {
            return base.Channel.StartMcInspection(loginKey, inspection);
        }
        
        public GalleVio.TimeBasedMaintenance.McInspectionCompleteResult CompleteMcInspection(string loginKey, GalleVio.AzureDb.McInspection inspection) {
            return base.Channel.CompleteMcInspection(loginKey, inspection);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> Get3DPartsDataList(string loginKey, string partsNum) {
            return base.Channel.Get3DPartsDataList(loginKey, partsNum);
        }
        
        public void AddHumanDetectVideo(string loginKey, GalleVio.ServiceArgses.AddHumanDetectVideoArgs args) {
            base.Channel.AddHumanDetectVideo(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetHumanDetectVideoResult GetHumanDetectVideo(string loginKey, GalleVio.ServiceArgses.GetHumanDetectVideoArgs args) {
            return base.Channel.GetHumanDetectVideo(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.WorkerWorkTimes> GetAllWorkTimes(string loginKey, GalleVio.KaizenApps.GetAllWorkTimesArgs args) {
            return base.Channel.GetAllWorkTimes(loginKey, args);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.AzureDb.McAccident>> SearchDwhMcAccidents(string loginKey, GalleVio.AzureDb.SearchConditions.McAccidentSearchCondition condition) {
            return base.Channel.SearchDwhMcAccidents(loginKey, condition);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.AzureDb.McAccidentDocumentInfo>> SearchDwhMcAccidentDocumentInfos(string loginKey, GalleVio.ServiceArgses.SearchMcAccidentDocumentInfoArgs args) {
            return base.Channel.SearchDwhMcAccidentDocumentInfos(loginKey, args);
        }
        
        public void AddMcAccident(string loginKey, GalleVio.AzureDb.McAccident accident) {
            base.Channel.AddMcAccident(loginKey, accident);
        }
        
        public GalleVio.ServiceArgses.UpdateMcAccidentResult UpdateMcAccident(string loginKey, GalleVio.ServiceArgses.UpdateMcAccidentArgs args) {
            return base.Channel.UpdateMcAccident(loginKey, args);
        }
        
        public void AddMcAccidentDocument(string loginKey, GalleVio.ServiceArgses.AddMcAccidentDocumentArgs args) {
            base.Channel.AddMcAccidentDocument(loginKey, args);
        }
        
        public void DeleteMcAccidentDocument(string loginKey, GalleVio.ServiceArgses.DeleteMcAccidentDocumentArgs args) {
            base.Channel.DeleteMcAccidentDocument(loginKey, args);
        }
        
        public System.Collections.Generic.List<byte> GetMcAccidentDocument(string loginKey, GalleVio.ServiceArgses.GetMcAccidentDocumentArgs args) {
            return base.Channel.GetMcAccidentDocument(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetMcAccidentDocumentResult GetMcAccidentDocument2(string loginKey, GalleVio.ServiceArgses.GetMcAccidentDocumentArgs args) {
            return base.Channel.GetMcAccidentDocument2(loginKey, args);
        }
        
        public GalleVio.RemoteTaskId StartDeleteUserInfo(string loginKey, System.Collections.Generic.List<string> authKey) {
            return base.Channel.StartDeleteUserInfo(loginKey, authKey);
        }
        
        public GalleVio.RemoteTaskState<object> GetTaskStateForDeleteUserInfo(string loginKey, GalleVio.RemoteTaskId id) {
            return base.Channel.GetTaskStateForDeleteUserInfo(loginKey, id);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.ExpendablePartsInfo> SearchDwhExpendablePartsInfos(string loginKey, GalleVio.AzureDb.SearchConditions.ExpendablePartsInfoSearchCondition condition) {
            return base.Channel.SearchDwhExpendablePartsInfos(loginKey, condition);
        }
        
        public GalleVio.ServiceArgses.StoreOrRetrieveExpendablePartsResult StoreOrRetrieveExpendableParts(string loginKey, GalleVio.ServiceArgses.StoreOrRetrieveExpendablePartsArgs args) {
            return base.Channel.StoreOrRetrieveExpendableParts(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.DeleteExpendablePartsInfoResult DeleteExpendablePartsInfo(string loginKey, GalleVio.ServiceArgses.DeleteExpendablePartsInfoArgs args) {
            return base.Channel.DeleteExpendablePartsInfo(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.CheckExpendablePartsInfoEditedDateResult CheckExpendablePartsInfoEditedDate(string loginKey, GalleVio.ServiceArgses.CheckExpendablePartsInfoEditedDateArgs args) {
            return base.Channel.CheckExpendablePartsInfoEditedDate(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.UpdateExpendablePartsInfoResult UpdateExpendablePartsInfo(string loginKey, GalleVio.ServiceArgses.UpdateExpendablePartsInfoArgs args) {
            return base.Channel.UpdateExpendablePartsInfo(loginKey, args);
        }
        
        public System.Collections.Generic.List<byte> GetExpendablePartsSpecPdfFile(string loginKey, GalleVio.ServiceArgses.GetExpendablePartsSpecPdfFileArgs args) {
            return base.Channel.GetExpendablePartsSpecPdfFile(loginKey, args);
        }
        
        public void UpdateDwhCycleTimeHistory(string loginKey, GalleVio.ServiceArgses.UpdateDwhCycleTimeHistoryArgs args) {
            base.Channel.UpdateDwhCycleTimeHistory(loginKey, args);
        }
        
        public System.Collections.Generic.Dictionary<GalleVio.PipeProcessInfoKey, GalleVio.KaizenApps.PotentialData> SearchKaizenPotentialDataSet(string loginKey, GalleVio.KaizenApps.Search2BPotentialArgs args) {
            return base.Channel.SearchKaizenPotentialDataSet(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.UpdateToolConsultingInfoResult UpdateToolConsultingInfo(string loginKey, GalleVio.ServiceArgses.UpdateToolConsultingInfoArgs args) {
            return base.Channel.UpdateToolConsultingInfo(loginKey, args);
        }
        
        public System.Collections.Generic.List<Ralvero.VALVARIO.KMLib.ToolConsultings.ToolConsultingInfo> GetToolConsultingInfos(string loginKey) {
            return base.Channel.GetToolConsultingInfos(loginKey);
        }
        
        public Ralvero.VALVARIO.KMLib.ToolConsultings.ToolConsultingInfo GetToolConsultingInfo(string loginKey, string id) {
            return base.Channel.GetToolConsultingInfo(loginKey, id);
        }
        
        public void DeleteToolConsultingInfo(string loginKey, string id) {
            base.Channel.DeleteToolConsultingInfo(loginKey, id);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolManufacture> GetToolManufactureForToolConsulting(string loginKey) {
            return base.Channel.GetToolManufactureForToolConsulting(loginKey);
        }
        
        public GalleVio.ServiceArgses.GetToolConsultingMakersResult GetToolConsultingMakers(string loginKey) {
            return base.Channel.GetToolConsultingMakers(loginKey);
        }
        
        public void ApproveToolConsultingInfo(string loginKey, string token) {
            base.Channel.ApproveToolConsultingInfo(loginKey, token);
        }
        
        public void AddToolConsultingFile(string loginKey, GalleVio.ServiceArgses.AddToolConsultingFileArgs args) {
            base.Channel.AddToolConsultingFile(loginKey, args);
        }
        
        public void RemoveToolConsultingFile(string loginKey, GalleVio.ServiceArgses.RemoveToolConsultingFileArgs args) {
            base.Channel.RemoveToolConsultingFile(loginKey, args);
        }
        
        public byte[] GetToolConsultingFile(string loginKey, GalleVio.ServiceArgses.GetToolConsultingFileArgs args) {
            return base.Channel.GetToolConsultingFile(loginKey, args);
        }
        
        public GalleVio.ProgramEvaluations.ProgramEvaluationFeatureConfig UpdateProgramEvaluationFeatureConfig(string loginKey, GalleVio.ServiceArgses.UpdateProgramEvaluationFeatureConfigArgs args) {
            return base.Channel.UpdateProgramEvaluationFeatureConfig(loginKey, args);
        }
        
        public GalleVio.ProgramEvaluations.ProgramEvaluationFeatureConfig GetProgramEvaluationFeatureConfig(string loginKey, GalleVio.ServiceArgses.GetProgramEvaluationFeatureConfigArgs args) {
            return base.Channel.GetProgramEvaluationFeatureConfig(loginKey, args);
        }
        
        public System.Collections.Generic.Dictionary<GalleVio.PipeProcessInfo, GalleVio.ProgramEvaluations.ProgramEvaluationFeatureConfig> GetProgramEvaluationFeatureConfigs(string loginKey, GalleVio.ServiceArgses.GetProgramEvaluationFeatureConfigsArgs args) {
            return base.Channel.GetProgramEvaluationFeatureConfigs(loginKey, args);
        }
        
        public GalleVio.ServerFileReadData2 ReadMazakXmlFile(string loginKey, string mcId) {
            return base.Channel.ReadMazakXmlFile(loginKey, mcId);
        }
        
        public GalleVio.SqlServerModel.ChipFragAutoTuneProgressInfo GetChipFragAutoTuneProgressInfo(string loginKey, string id) {
            return base.Channel.GetChipFragAutoTuneProgressInfo(loginKey, id);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ChipFragAutoTuneProgressInfo> SearchChipFragAutoTuneProgressInfos(string loginKey, GalleVio.ServiceArgses.SearchChipFragAutoTuneProgressInfoArgs args) {
            return base.Channel.SearchChipFragAutoTuneProgressInfos(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.StartChipFragAutoTuneResult StartChipFragAutoTune(string loginKey, GalleVio.ServiceArgses.StartChipFragAutoTuneArgs args) {
            return base.Channel.StartChipFragAutoTune(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.AbortChipFragAutoTuneResult AbortChipFragAutoTune(string loginKey, GalleVio.ServiceArgses.AbortChipFragAutoTuneArgs args) {
            return base.Channel.AbortChipFragAutoTune(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.RetryChipFragAutoTuneResult RetryChipFragAutoTune(string loginKey, GalleVio.ServiceArgses.RetryChipFragAutoTuneArgs args) {
            return base.Channel.RetryChipFragAutoTune(loginKey, args);
        }
        
        public void WriteChipFragAutoTuneProgressInfo(string loginKey, GalleVio.ServiceArgses.WriteChipFragAutoTuneProgressInfoArgs args) {
            base.Channel.WriteChipFragAutoTuneProgressInfo(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.McProcessModelInfo> GetMcProcessModelInfos(string loginKey, GalleVio.ServiceArgses.SearchMcProcessModelInfoArgs args) {
            return base.Channel.GetMcProcessModelInfos(loginKey, args);
        }
        
        public void UpdateMcProcessModel(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.McProcessModelInfo> newItems) {
            base.Channel.UpdateMcProcessModel(loginKey, newItems);
        }
        
        public void AddMcProcessModelForLogger(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.McProcessModelInfo> list) {
            base.Channel.AddMcProcessModelForLogger(loginKey, list);
        }
        
        public void TestCommunication() {
            base.Channel.TestCommunication();
        }
        
        public bool TestLoginKey(string loginKey) {
            return base.Channel.TestLoginKey(loginKey);
        }
        
        public string TalkAiChat(GalleVio.ServiceArgses.AiChatTalkArgs args) {
            return base.Channel.TalkAiChat(args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.AiChatHistory> SearchAiChatHistory(string loginKey, GalleVio.ServiceArgses.AiChatHistorySearchCondition condition) {
            return base.Channel.SearchAiChatHistory(loginKey, condition);
        }
        
        public void DeleteAiChatHistory(string loginKey, System.Collections.Generic.List<string> ids) {
            base.Channel.DeleteAiChatHistory(loginKey, ids);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ChipDischargeExpressionInfo> GetAllChipDischargeExpressionInfos(string loginKey) {
            return base.Channel.GetAllChipDischargeExpressionInfos(loginKey);
        }
        
        public void UpdateChipDischargeExpressionInfo(string loginKey, GalleVio.SqlServerModel.ChipDischargeExpressionInfo info) {
            base.Channel.UpdateChipDischargeExpressionInfo(loginKey, info);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.SpecificCutForceKcInfo> GetAllSpecificCutForceKcInfos(string loginKey) {
            return base.Channel.GetAllSpecificCutForceKcInfos(loginKey);
        }
        
        public GalleVio.ServiceArgses.UpdateSpecificCutForceKcInfosResult UpdateSpecificCutForceKcInfos(string loginKey, GalleVio.ServiceArgses.UpdateSpecificCutForceKcInfosArgs args) {
            return base.Channel.UpdateSpecificCutForceKcInfos(loginKey, args);
        }
        
        public void RequestRemoteDesktop(string loginKey, string mcId) {
            base.Channel.RequestRemoteDesktop(loginKey, mcId);
        }
        
        public void SetRemoteDesktopInfo(string loginKey, GalleVio.SqlServerModel.RemoteDesktopInfo info) {
            base.Channel.SetRemoteDesktopInfo(loginKey, info);
        }
        
        public GalleVio.SqlServerModel.RemoteDesktopInfo GetRemoteDesktopInfo(string loginKey, string mcId) {
            return base.Channel.GetRemoteDesktopInfo(loginKey, mcId);
        }
        
        public GalleVio.SearchResult<GalleVio.SqlServerModel.RemoteDesktopHistory> SearchRemoteDesktopHistory(string loginKey, GalleVio.ServiceArgses.RemoteDesktopHistorySearchCondition condition) {
            return base.Channel.SearchRemoteDesktopHistory(loginKey, condition);
        }
        
        public GalleVio.ServerConfigs.RemoteDesktopConfig GetRemoteDesktopConfig(string loginKey) {
            return base.Channel.GetRemoteDesktopConfig(loginKey);
        }
        
        public void AddKaizenConsiderResults(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.KaizenConsiderResult> results) {
            base.Channel.AddKaizenConsiderResults(loginKey, results);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.KaizenConsiderResult> SearchDwhKaizenConsiderResults(string loginKey, GalleVio.AzureDb.SearchConditions.KaizenConsiderResultSearchCondition condition) {
            return base.Channel.SearchDwhKaizenConsiderResults(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.KaizenConsiderResult> SearchKaizenConsiderResultsForLogger(string loginKey, GalleVio.AzureDb.SearchConditions.KaizenConsiderResultSearchCondition condition) {
            return base.Channel.SearchKaizenConsiderResultsForLogger(loginKey, condition);
        }
        
        public void PotentialDataAggregate(string loginKey, GalleVio.ServiceArgses.PotentialMonthAggArgs args) {
            base.Channel.PotentialDataAggregate(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.PotentialAggregate> SearchPotentialAggregates(string loginKey, GalleVio.ServiceArgses.PotentialAggregateSearchArgs args) {
            return base.Channel.SearchPotentialAggregates(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.OperationManualInfo> GetOperationManualInfos(string loginKey, GalleVio.ServiceArgses.GetOperationManualInfoArgs args) {
            return base.Channel.GetOperationManualInfos(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.OperationManualInfo> GetOperationManualInfosByMcId(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetOperationManualInfosByMcId(loginKey, mcIds);
        }
        
        public void AddOperationManual(string loginKey, GalleVio.OperationManual item) {
            base.Channel.AddOperationManual(loginKey, item);
        }
        
        public GalleVio.OperationManual GetOperationManual(string loginKey, string itemId) {
            return base.Channel.GetOperationManual(loginKey, itemId);
        }
        
        public void DeleteOperationManuals(string loginKey, System.Collections.Generic.List<string> itemIds) {
            base.Channel.DeleteOperationManuals(loginKey, itemIds);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.AlarmInfo> GetAlarmInfoWithLang(string loginKey, string idfv, System.Collections.Generic.List<string> mcids, string langStr) {
            return base.Channel.GetAlarmInfoWithLang(loginKey, idfv, mcids, langStr);
        }
        
        public void SetPhotoFile(string loginKey, GalleVio.ServiceArgses.SetPhotoFileArgs args) {
            base.Channel.SetPhotoFile(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetPhotoFileResult GetPhotoFile(string loginKey, GalleVio.ServiceArgses.GetPhotoFileArgs args) {
            return base.Channel.GetPhotoFile(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetImageJudgeFilesResult GetImageJudgeFiles(string loginKey, GalleVio.ServiceArgses.GetImageJudgeFilesArgs args) {
            return base.Channel.GetImageJudgeFiles(loginKey, args);
        }
        
        public void SetRemoteConfig(string loginKey, GalleVio.SqlServerModel.RemoteConfig config) {
            base.Channel.SetRemoteConfig(loginKey, config);
        }
        
        public GalleVio.SqlServerModel.RemoteConfig GetRemoteConfig(string loginKey, string targetMcId) {
            return base.Channel.GetRemoteConfig(loginKey, targetMcId);
        }
        
        public void PressRemoteSwitch(string loginKey, string mcId, int switchIndex) {
            base.Channel.PressRemoteSwitch(loginKey, mcId, switchIndex);
        }
        
        public void NotifyRemoteCameraCapture(string loginKey, GalleVio.ServiceArgses.NotifyRemoteCameraCaptureArgs args) {
            base.Channel.NotifyRemoteCameraCapture(loginKey, args);
        }
        
        public void SetRemoteState(string loginKey, GalleVio.SqlServerModel.RemoteState state) {
            base.Channel.SetRemoteState(loginKey, state);
        }
        
        public GalleVio.SqlServerModel.RemoteState GetRemoteState(string loginKey, string remoteMcId) {
            return base.Channel.GetRemoteState(loginKey, remoteMcId);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.HobExpressionInfo> GetAllHobExpressionInfos(string loginKey) {
            return base.Channel.GetAllHobExpressionInfos(loginKey);
        }
        
        public GalleVio.ServiceArgses.UpdateHobExpressionInfosResult UpdateHobExpressionInfos(string loginKey, GalleVio.ServiceArgses.UpdateHobExpressionInfosArgs args) {
            return base.Channel.UpdateHobExpressionInfos(loginKey, args);
        }
        
        public GalleVio.SearchResult<GalleVio.SqlServerModel.LatestHobCuttingCondition> SearchLatestHobCuttingConditions(string loginKey, GalleVio.AzureDb.SearchConditions.HobSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchLatestHobCuttingConditions(loginKey, condition, limit, offset);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.RoughCutTargetInfo> GetAllRoughCutTargetInfos(string loginKey) {
            return base.Channel.GetAllRoughCutTargetInfos(loginKey);
        }
        
        public GalleVio.ServiceArgses.UpdateRoughCutTargetInfosResult UpdateRoughCutTargetInfos(string loginKey, GalleVio.ServiceArgses.UpdateRoughCutTargetInfosArgs args) {
            return base.Channel.UpdateRoughCutTargetInfos(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.TargetCutterTempInfo> GetAllTargetCutterTempInfos(string loginKey) {
            return base.Channel.GetAllTargetCutterTempInfos(loginKey);
        }
        
        public GalleVio.ServiceArgses.UpdateTargetCutterTempInfosResult UpdateTargetCutterTempInfos(string loginKey, GalleVio.ServiceArgses.UpdateTargetCutterTempInfosArgs args) {
            return base.Channel.UpdateTargetCutterTempInfos(loginKey, args);
        }
        
        public void UpdateLatestHobCuttingConditions(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LatestHobCuttingCondition> conditions) {
            base.Channel.UpdateLatestHobCuttingConditions(loginKey, conditions);
        }
        
        public void NotifyRemoteCameraComplete(string loginKey, GalleVio.ServiceArgses.NotifyRemoteCameraCompleteArgs args) {
            base.Channel.NotifyRemoteCameraComplete(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.HighSpeedSamplingSetting> SearchHighSpeedSamplingSettings(string loginKey, GalleVio.ServiceArgses.SearchHighSpeedSamplingSettingArgs args) {
            return base.Channel.SearchHighSpeedSamplingSettings(loginKey, args);
        }
        
        public void UpdateHighSpeedSamplingSettings(string loginKey, GalleVio.ServiceArgses.UpdateHighSamplingSettingArgs args) {
            base.Channel.UpdateHighSpeedSamplingSettings(loginKey, args);
        }
        
        public void DeleteHighSpeedSamplingSettings(string loginKey, GalleVio.ServiceArgses.DeleteHighSpeedSamplingSettingArgs args) {
            base.Channel.DeleteHighSpeedSamplingSettings(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.McIndicatorInfo> SearchMcIndicatorInfos(string loginKey, GalleVio.ServiceArgses.McIndicatorInfoSearchCondition condition) {
            return base.Channel.SearchMcIndicatorInfos(loginKey, condition);
        }
        
        public void AddMcIndicatorInfo(string loginKey, GalleVio.SqlServerModel.McIndicatorInfo indicatorInfo) {
            base.Channel.AddMcIndicatorInfo(loginKey, indicatorInfo);
        }
        
        public GalleVio.ServiceArgses.DeleteMcIndicatorInfoResult DeleteMcIndicatorInfo(string loginKey, GalleVio.ServiceArgses.DeleteMcIndicatorInfoArgs args) {
            return base.Channel.DeleteMcIndicatorInfo(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.UpdateMcIndicatorInfoResult UpdateMcIndicatorInfo(string loginKey, GalleVio.ServiceArgses.UpdateMcIndicatorInfoArgs args) {
            return base.Channel.UpdateMcIndicatorInfo(loginKey, args);
        }
        
        public void NotifyCompletedOperationFileSent(string loginKey, GalleVio.ServiceArgses.NotifyCompletedOperationFileSentArgs args) {
            base.Channel.NotifyCompletedOperationFileSent(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetEdgeDeviceImagesResult GetEdgeDeviceImages(string loginKey, GalleVio.ServiceArgses.GetEdgeDeviceImagesArgs args) {
            return base.Channel.GetEdgeDeviceImages(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetEdgeDeviceFirstImagesResult GetEdgeDeviceFirstImages(string loginKey, GalleVio.ServiceArgses.GetEdgeDeviceFirstImagesArgs args) {
            return base.Channel.GetEdgeDeviceFirstImages(loginKey, args);
        }
        
        public void SetEdgeDeviceImage(string loginKey, GalleVio.ServiceArgses.SetEdgeDeviceImageArgs args) {
            base.Channel.SetEdgeDeviceImage(loginKey, args);
        }
        
        public void SetEdgeDeviceLocation(string loginKey, GalleVio.ServiceArgses.SetEdgeDeviceLocationArgs args) {
            base.Channel.SetEdgeDeviceLocation(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetSensorImagesResult GetSensorImages(string loginKey, GalleVio.ServiceArgses.GetSensorImagesArgs args) {
            return base.Channel.GetSensorImages(loginKey, args);
        }
        
        public void SetSensorImage(string loginKey, GalleVio.ServiceArgses.SetSensorImageArgs args) {
            base.Channel.SetSensorImage(loginKey, args);
        }
        
        public void SetSensorLocation(string loginKey, GalleVio.ServiceArgses.SetSensorLocationArgs args) {
            base.Channel.SetSensorLocation(loginKey, args);
        }
        
        public void DeletePartsNoFormat(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> deleteData) {
            base.Channel.DeletePartsNoFormat(loginKey, deleteData);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> GetMyPartsNoFormat(string loginKey) {
            return base.Channel.GetMyPartsNoFormat(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> GetRelationPartsNoFormatList(string loginKey) {
            return base.Channel.GetRelationPartsNoFormatList(loginKey);
        }
        
        public string DeleteSoftUpdateFolder(string loginKey, Ralvero.VALVARIO.KMLib.SoftType type, bool isPre) {
            return base.Channel.DeleteSoftUpdateFolder(loginKey, type, isPre);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.LoggerTool> SearchLoggerTools(string loginKey, GalleVio.ServiceArgses.ToolShareSearchArgs args) {
            return base.Channel.SearchLoggerTools(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.AdminInfo> GetAccessibleUsers(string loginKey) {
            return base.Channel.GetAccessibleUsers(loginKey);
        }
        
        public void RequestKomMicsOption(string loginKey, GalleVio.ServiceArgses.RequestKomMicsOptionArgs args) {
            base.Channel.RequestKomMicsOption(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ChatThread> GetChatThreads(string loginKey) {
            return base.Channel.GetChatThreads(loginKey);
        }
        
        public void DeleteChatThreads(string loginKey, System.Collections.Generic.List<string> threadIds) {
            base.Channel.DeleteChatThreads(loginKey, threadIds);
        }
        
        public GalleVio.ServiceArgses.GetChatMessagesResult GetChatMessages(string loginKey, string threadId) {
            return base.Channel.GetChatMessages(loginKey, threadId);
        }
        
        public void AddChatMessage(string loginKey, GalleVio.ServiceArgses.AddChatMessageArgs args) {
            base.Channel.AddChatMessage(loginKey, args);
        }
        
        public byte[] GetChatAttachment(string loginKey, GalleVio.ServiceArgses.GetChatAttachmentArgs args) {
            return base.Channel.GetChatAttachment(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadMcAdditionalFiles(string loginKey, GalleVio.ServiceArgses.ReadMcAdditionalFilesArgs args) {
            return base.Channel.ReadMcAdditionalFiles(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.McDocumentInfo> GetMcDocumentInfos(string loginKey, string mcId) {
            return base.Channel.GetMcDocumentInfos(loginKey, mcId);
        }
        
        public System.Collections.Generic.List<byte> GetMcDocument(string loginKey, string documentId) {
            return base.Channel.GetMcDocument(loginKey, documentId);
        }
        
        public void AddMcDocument(string loginKey, GalleVio.ServiceArgses.AddMcDocumentArgs args) {
            base.Channel.AddMcDocument(loginKey, args);
        }
        
        public void RemoveMcDocument(string loginKey, string documentId) {
            base.Channel.RemoveMcDocument(loginKey, documentId);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ToolingList> SearchDwhToolingList(string loginKey, GalleVio.AzureDb.SearchConditions.ToolingListSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhToolingList(loginKey, condition, limit, offset);
        }
        
        public GalleVio.KomMicsOption GetKomMicsOption(string loginKey, string mcId) {
            return base.Channel.GetKomMicsOption(loginKey, mcId);
        }
        
        public GalleVio.ServiceArgses.GetKomMicsOptionStateResult GetKomMicsOptionState(string mcId) {
            return base.Channel.GetKomMicsOptionState(mcId);
        }
        
        public void RecoverLoginLife(GalleVio.LoginKey loginKey) {
            base.Channel.RecoverLoginLife(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.VenderCodeInfo> GetVenderCodeInfos(string loginKey) {
            return base.Channel.GetVenderCodeInfos(loginKey);
        }
        
        public void UpdateVenderCodeInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.VenderCodeInfo> newItemsList) {
            base.Channel.UpdateVenderCodeInfos(loginKey, newItemsList);
        }
        
        public GalleVio.ServiceArgses.DataDisclosureInfosToMaker GetDataDisclosuresToMachineMaker(string loginKey) {
            return base.Channel.GetDataDisclosuresToMachineMaker(loginKey);
        }
        
        public GalleVio.ServiceArgses.DataDisclosureInfosToMaker GetDataDisclosuresToToolMaker(string loginKey) {
            return base.Channel.GetDataDisclosuresToToolMaker(loginKey);
        }
        
        public void SetDataDisclosuresToMachineMaker(string loginKey, GalleVio.ServiceArgses.DataDisclosureInfosToMaker infos) {
            base.Channel.SetDataDisclosuresToMachineMaker(loginKey, infos);
        }
        
        public void SetDataDisclosuresToToolMaker(string loginKey, GalleVio.ServiceArgses.DataDisclosureInfosToMaker infos) {
            base.Channel.SetDataDisclosuresToToolMaker(loginKey, infos);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadBackupFiles(string loginKey, string mcId, System.Collections.Generic.List<string> paths) {
            return base.Channel.ReadBackupFiles(loginKey, mcId, paths);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.CycleTimeAnalysisInfo> SearchCycleTimeAnalysisInfos(string loginKey, GalleVio.AzureDb.SearchConditions.CycleTimeAnalysisSearchCondition condition) {
            return base.Channel.SearchCycleTimeAnalysisInfos(loginKey, condition);
        }
        
        public void UpdateCycleTimeAnalysisInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.CycleTimeAnalysisInfo> infos) {
            base.Channel.UpdateCycleTimeAnalysisInfos(loginKey, infos);
        }
        
        public string CreateEdgeDeviceId() {
            return base.Channel.CreateEdgeDeviceId();
        }
        
        public GalleVio.ServiceArgses.GetProcessEndCountResult GetProcessEndCount(string loginKey, GalleVio.ServiceArgses.GetProcessEndCountArgs args) {
            return base.Channel.GetProcessEndCount(loginKey, args);
        }
        
        public GalleVio.RemoteTaskId AddProductionScheduleCsv(string loginKey, GalleVio.ServiceArgses.ProductionScheduleCsvArgs args) {
            return base.Channel.AddProductionScheduleCsv(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ProductionScheduleCsvInfo> GetProductionScheduleCsvInfos(string loginKey) {
            return base.Channel.GetProductionScheduleCsvInfos(loginKey);
        }
        
        public void UpdateProductionScheduleCsvInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ProductionScheduleCsvInfo> editedItemsList) {
            base.Channel.UpdateProductionScheduleCsvInfos(loginKey, editedItemsList);
        }
        
        public void DeleteProductionScheduleCsvInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ProductionScheduleCsvInfo> deleteItemsList) {
            base.Channel.DeleteProductionScheduleCsvInfos(loginKey, deleteItemsList);
        }
        
        public GalleVio.RemoteTaskState<object> GetTaskStateForAddProductionScheduleCsv(string loginKey, GalleVio.RemoteTaskId id) {
            return base.Channel.GetTaskStateForAddProductionScheduleCsv(loginKey, id);
        }
        
        public void CancelRemoteTask(string loginKey, GalleVio.RemoteTaskId id) {
            base.Channel.CancelRemoteTask(loginKey, id);
        }
        
        public GalleVio.AutomaticProductionLoads.ScheduleDataList GetProducedQuantity(string loginKey, GalleVio.AutomaticProductionLoads.GetProducedQuantityArgs args) {
            return base.Channel.GetProducedQuantity(loginKey, args);
        }
        
        public GalleVio.RemoteTaskId SearchScheduleData(string loginKey, GalleVio.ServiceArgses.GetAutomaticProductionDataArgs args) {
            return base.Channel.SearchScheduleData(loginKey, args);
        }
        
        public GalleVio.RemoteTaskState<GalleVio.AutomaticProductionLoads.ScheduleDataList> GetTaskStateForSearchScheduleData(string loginKey, GalleVio.RemoteTaskId id) {
            return base.Channel.GetTaskStateForSearchScheduleData(loginKey, id);
        }
        
        public void UpdateWebApiHistory(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.WebApiHistoryItem> items) {
            base.Channel.UpdateWebApiHistory(loginKey, items);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.WebApiHistoryItem> SearchWebApiHistory(string loginKey, GalleVio.ServiceArgses.WebApiHistorySearchCondition condition) {
            return base.Channel.SearchWebApiHistory(loginKey, condition);
        }
        
        public void UpdateViewerUsageHistory(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ViewerUsageHistoryItem> items) {
            base.Channel.UpdateViewerUsageHistory(loginKey, items);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ViewerUsageHistoryItem> SearchViewerUsageHistory(string loginKey, GalleVio.ServiceArgses.ViewerUsageHistorySearchCondition condition) {
            return base.Channel.SearchViewerUsageHistory(loginKey, condition);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.LoginError> SearchLoginErrors(string loginKey, GalleVio.ServiceArgses.LoginErrorSearchCondition condition) {
            return base.Channel.SearchLoginErrors(loginKey, condition);
        }
        
        public GalleVio.AutomaticProductionLoads.ScheduleDataList GetMonthlyProcessTime(string loginKey, GalleVio.AutomaticProductionLoads.GetProducedQuantityArgs args) {
            return base.Channel.GetMonthlyProcessTime(loginKey, args);
        }
        
        public void CopyToolFile(string loginKey, string srcMcId, string destMcId) {
            base.Channel.CopyToolFile(loginKey, srcMcId, destMcId);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.ProcessToolInfo>> GetProcessToolList(string loginKey, GalleVio.ServiceArgses.GetProcessToolInfoArgs args) {
            return base.Channel.GetProcessToolList(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.LogoUseCountry> GetLogoUseCountries(string loginKey) {
            return base.Channel.GetLogoUseCountries(loginKey);
        }
        
        public void UpdateLogoUseCountries(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LogoUseCountry> newItems) {
            base.Channel.UpdateLogoUseCountries(loginKey, newItems);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.AppMenu> GetEditAppMenus(string loginKey) {
            return base.Channel.GetEditAppMenus(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.AppMenu> GetEditAppMenus2(string loginKey, GalleVio.ServiceArgses.GetEditAppMenusArgs args) {
            return base.Channel.GetEditAppMenus2(loginKey, args);
        }
        
        public void SetEditAppMenus(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.AppMenu> menus) {
            base.Channel.SetEditAppMenus(loginKey, menus);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.AppManual> GetAppManuals(string loginKey) {
            return base.Channel.GetAppManuals(loginKey);
        }
        
        public void SetAppManuals(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.AppManual> manuals) {
            base.Channel.SetAppManuals(loginKey, manuals);
        }
        
        public System.Collections.Generic.List<string> GetDisableAppMenuIds(string loginKey) {
            return base.Channel.GetDisableAppMenuIds(loginKey);
        }
        
        public System.Collections.Generic.List<string> GetDisableAppMenuIds2(string loginKey, System.Collections.Generic.List<string> menuIds) {
            return base.Channel.GetDisableAppMenuIds2(loginKey, menuIds);
        }
        
        public void NotifyAppRestart(string loginKey, GalleVio.ServiceArgses.NotifyAppRestartArgs args) {
            base.Channel.NotifyAppRestart(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ShareAttributeInfo> GetAllUserDataShareList(string loginKey) {
            return base.Channel.GetAllUserDataShareList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.AllDataShareInfo> GetAllUserAllDataShareList(string loginKey) {
            return base.Channel.GetAllUserAllDataShareList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.CycleTimeAnalysisHistoryData> SearchCycleTimeHistory(string loginKey, GalleVio.ServiceArgses.SearchCycleTimeHistoryArgs args) {
            return base.Channel.SearchCycleTimeHistory(loginKey, args);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.AppRestart> SearchAppRestartHistory(string loginKey, GalleVio.ServiceArgses.AppRestartSearchCondition condition) {
            return base.Channel.SearchAppRestartHistory(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerOption> GetEditLoggerOptions(string loginKey) {
            return base.Channel.GetEditLoggerOptions(loginKey);
        }
        
        public void SetEditLoggerOptions(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerOption> items) {
            base.Channel.SetEditLoggerOptions(loginKey, items);
        }
        
        public System.Collections.Generic.Dictionary<GalleVio.SqlServerModel.LoggerOptionType, bool> GetLoggerOptionEnabledList(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerOptionType> types, string mcId) {
            return base.Channel.GetLoggerOptionEnabledList(loginKey, types, mcId);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.Alarm> SearchKindsOfAlarms(string loginKey, GalleVio.AzureDb.SearchConditions.AlarmSearchCondition condition) {
            return base.Channel.SearchKindsOfAlarms(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceMngInfo> GetEdgeDeviceMngInfoList(string loginKey) {
            return base.Channel.GetEdgeDeviceMngInfoList(loginKey);
        }
        
        public GalleVio.BeginEditingEdgeDeviceMngResult BeginEditEdgeDeviceMngInfo(string loginKey, GalleVio.ServiceArgses.EdgeDeviceMngBeginEditArgs args) {
            return base.Channel.BeginEditEdgeDeviceMngInfo(loginKey, args);
        }
        
        public void UpdateEdgeDeviceMngInfo(string loginKey, GalleVio.RemoteSessionId id, System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceMngInfo> mngInfo) {
            base.Channel.UpdateEdgeDeviceMngInfo(loginKey, id, mngInfo);
        }
        
        public void DeleteEdgeDeviceMngInfo(string loginKey, GalleVio.RemoteSessionId id, System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceMngInfo> mngInfo) {
            base.Channel.DeleteEdgeDeviceMngInfo(loginKey, id, mngInfo);
        }
        
        public GalleVio.WeldingCoefficient GetWeldingCoefficient(string loginKey, GalleVio.MachineInfoKey mcInfo) {
            return base.Channel.GetWeldingCoefficient(loginKey, mcInfo);
        }
        
        public GalleVio.WeldingCoefficient GetWeldingCoefficientByKey(string loginKey, GalleVio.WeldingCoefficientKey key) {
            return base.Channel.GetWeldingCoefficientByKey(loginKey, key);
        }
        
        public System.Collections.Generic.List<string> GetEdgeDeviceNameList(string loginKey) {
            return base.Channel.GetEdgeDeviceNameList(loginKey);
        }
        
        public void UpdateEnOceanSensor(string loginKey, GalleVio.ServiceArgses.UpdateEnOceanSensorArgs args) {
            base.Channel.UpdateEnOceanSensor(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.EnOceanSensorInfo> GetEnOceanSensorInfos(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetEnOceanSensorInfos(loginKey, mcIds);
        }
        
        public void SetMacroValue(string loginKey, GalleVio.ServiceArgses.SetMacroValueArgs args) {
            base.Channel.SetMacroValue(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.NotificationHistory> GetNotificationHistories(string loginKey, string idfv) {
            return base.Channel.GetNotificationHistories(loginKey, idfv);
        }
        
        public System.Collections.Generic.Dictionary<string, System.TimeSpan> GetRemainingTimeToStop(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetRemainingTimeToStop(loginKey, mcIds);
        }
        
        public void UpdateWorkMaterialCategory(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterialCategory> editedValue) {
            base.Channel.UpdateWorkMaterialCategory(loginKey, editedValue);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterialCategory> GetAllWorkCategory(string loginKey) {
            return base.Channel.GetAllWorkCategory(loginKey);
        }
        
        public void UpdateWorkMaterial(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterial> editedValue) {
            base.Channel.UpdateWorkMaterial(loginKey, editedValue);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterial> GetDbWorkMaterials(string loginKey) {
            return base.Channel.GetDbWorkMaterials(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.UserUsageMaterial> GetMaterialUsageList(string loginKey) {
            return base.Channel.GetMaterialUsageList(loginKey);
        }
        
        public void UpdateMaterialUsageList(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.UserUsageMaterial> usageList) {
            base.Channel.UpdateMaterialUsageList(loginKey, usageList);
        }
        
        public System.Collections.Generic.List<Ralvero.VALVARIO.KMLib.ToolRelated.ToolBase> GetToolSpecList(string loginKey, Ralvero.Valvario.KMS.ToolUniteds.GetToolSpecListArgs args) {
            return base.Channel.GetToolSpecList(loginKey, args);
        }
        
        public void SendBulkNotificationMail(string loginKey, GalleVio.BulkNotificationMails.BulkNotificationMailCondition condition) {
            base.Channel.SendBulkNotificationMail(loginKey, condition);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.UnusualPcOff> SearchUnusualPcOffHistory(string loginKey, GalleVio.ServiceArgses.UnusualPcOffSearchCondition condition) {
            return base.Channel.SearchUnusualPcOffHistory(loginKey, condition);
        }
        
        public void ReplicationDbConnectionTest(string loginKey, GalleVio.ServiceArgses.ReplicationDbConnectionTestArgs args) {
            base.Channel.ReplicationDbConnectionTest(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> GetUserMcForMaintenance(string loginKey, GalleVio.ServiceArgses.GetMcForMaintenanceArgs args) {
            return base.Channel.GetUserMcForMaintenance(loginKey, args);
        }
        
        public GalleVio.RemoteTaskId ReplicationMngAction(string loginKey, GalleVio.ServiceArgses.ReplicationDbMngFuncArgs args) {
            return base.Channel.ReplicationMngAction(loginKey, args);
        }
        
        public GalleVio.RemoteTaskState<object> GetTaskStateForReplicationMngAction(string loginKey, GalleVio.RemoteTaskId id) {
            return base.Channel.GetTaskStateForReplicationMngAction(loginKey, id);
        }
        
        public void ToolsUnitedApiTest(string loginKey, GalleVio.ServiceArgses.ToolsUnitedApiTestArgs args) {
            base.Channel.ToolsUnitedApiTest(loginKey, args);
        }
        
        public bool GetToolMakerDisclosureAllOff(string loginKey) {
            return base.Channel.GetToolMakerDisclosureAllOff(loginKey);
        }
        
        public void SetToolMakerDisclosureAllOff(string loginKey, bool value) {
            base.Channel.SetToolMakerDisclosureAllOff(loginKey, value);
        }
        
        public void AddCustomWorkMaterial(string loginKey, GalleVio.SqlServerModel.WorkMaterial material) {
            base.Channel.AddCustomWorkMaterial(loginKey, material);
        }
        
        public System.Collections.Generic.Dictionary<string, GalleVio.KaizenApps.KaizenAlarmInfo> SearchKaizenAlarmInfos(string loginKey, GalleVio.ServiceArgses.SearchKaizenAlarmInfoArgs args) {
            return base.Channel.SearchKaizenAlarmInfos(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineryShareInfo> GetAllMachineryShareInfo(string loginKey) {
            return base.Channel.GetAllMachineryShareInfo(loginKey);
        }
        
        public GalleVio.ServerConfigForEditing GetServerConfig(string loginKey) {
            return base.Channel.GetServerConfig(loginKey);
        }
        
        public void SetServerConfig(string loginKey, GalleVio.ServerConfigForEditing config) {
            base.Channel.SetServerConfig(loginKey, config);
        }
        
        public void UpdateWelderAbnormalDetData(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.WelderAbnormalDetData> data) {
            base.Channel.UpdateWelderAbnormalDetData(loginKey, data);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalPreDetConfig> GetWelderAbnormalPreDetConfigs(string loginKey, GalleVio.ServiceArgses.GetWelderAbnormalPreDetConfigsArgs args) {
            return base.Channel.GetWelderAbnormalPreDetConfigs(loginKey, args);
        }
        
        public void UpdateWelderAbnormalPreDetConfigs(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalPreDetConfig> configs) {
            base.Channel.UpdateWelderAbnormalPreDetConfigs(loginKey, configs);
        }
        
        public void UpdateWelderAbnormalAndonConfigs(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalPreDetConfig> configs) {
            base.Channel.UpdateWelderAbnormalAndonConfigs(loginKey, configs);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalDetExpInfo> GetWelderAbnormalDetExpInfoList(string loginKey) {
            return base.Channel.GetWelderAbnormalDetExpInfoList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo> GetWelderFeedLoadExpInfoList(string loginKey) {
            return base.Channel.GetWelderFeedLoadExpInfoList(loginKey);
        }
        
        public void InsertWelderAbnormalDetExpInfo(string loginKey, GalleVio.SqlServerModel.WelderAbnormalDetExpInfo expInfo) {
            base.Channel.InsertWelderAbnormalDetExpInfo(loginKey, expInfo);
        }
        
        public void InsertWelderFeedLoadPreExpInfo(string loginKey, GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo expInfo) {
            base.Channel.InsertWelderFeedLoadPreExpInfo(loginKey, expInfo);
        }
        
        public void DeleteWelderAbnormalDetExpInfo(string loginKey, GalleVio.SqlServerModel.WelderAbnormalDetExpInfo expInfo) {
            base.Channel.DeleteWelderAbnormalDetExpInfo(loginKey, expInfo);
        }
        
        public void DeleteWelderFeedLoadPreExpInfo(string loginKey, GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo expInfo) {
            base.Channel.DeleteWelderFeedLoadPreExpInfo(loginKey, expInfo);
        }
        
        public void UpdateWelderAbnormalDetExpInfo(string loginKey, GalleVio.SqlServerModel.WelderAbnormalDetExpInfo expInfo) {
            base.Channel.UpdateWelderAbnormalDetExpInfo(loginKey, expInfo);
        }
        
        public void UpdateWelderFeedLoadPreExpInfo(string loginKey, GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo expInfo) {
            base.Channel.UpdateWelderFeedLoadPreExpInfo(loginKey, expInfo);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.WelderAbnormalDetData> SearchWelderAbnormalDetData(string loginKey, GalleVio.ServiceArgses.SearchWelderAbnormalDetDataArgs args) {
            return base.Channel.SearchWelderAbnormalDetData(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetAiStatesResult GetAiStates(string loginKey, GalleVio.ServiceArgses.GetAiStatesArgs args) {
            return base.Channel.GetAiStates(loginKey, args);
        }
        
        public void RequestDetailDataForMainte(string loginKey, GalleVio.SqlServerModel.DetailDataForMaintenanceRequestData data) {
            base.Channel.RequestDetailDataForMainte(loginKey, data);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.DetailDataForMaintenanceRequestData> AcceptAndGetDetailDataForMainte(string loginKey, GalleVio.ServiceArgses.DetailDataAcceptArgs data) {
            return base.Channel.AcceptAndGetDetailDataForMainte(loginKey, data);
        }
        
        public void SendDetailDataFromLogger(string loginKey, GalleVio.ServiceArgses.SendDetailDataFromLoggerArgs args) {
            base.Channel.SendDetailDataFromLogger(loginKey, args);
        }
        
        public void SendMail(string loginKey, GalleVio.ServiceArgses.SendMailArgs args) {
            base.Channel.SendMail(loginKey, args);
        }
        
        public void UpdateResultCollectionInfo(string loginKey, GalleVio.ResultCollections.ResultCollectionInfo info) {
            base.Channel.UpdateResultCollectionInfo(loginKey, info);
        }
        
        public GalleVio.ResultCollections.ResultCollectionInfo GetResultCollectionInfo(string loginKey, string mcId) {
            return base.Channel.GetResultCollectionInfo(loginKey, mcId);
        }
        
        public string GetAiComputeName(string loginKey, GalleVio.ServiceArgses.GetAiComputeNameArgs args) {
            return base.Channel.GetAiComputeName(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.InHouseAppInfo> GetInHouseAppInfos(string loginKey) {
            return base.Channel.GetInHouseAppInfos(loginKey);
        }
        
        public void UpdateInHouseAppInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.InHouseAppInfo> newItemsList) {
            base.Channel.UpdateInHouseAppInfos(loginKey, newItemsList);
        }
        
        public void UpdatePartsNumInfo(string loginKey, System.Collections.Generic.List<GalleVio.ServiceArgses.UpdatePartsNumInfoArgs> args) {
            base.Channel.UpdatePartsNumInfo(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNumInfoForLogger> GetPartsNumInfoForLogger(string loginKey) {
            return base.Channel.GetPartsNumInfoForLogger(loginKey);
        }
        
        public GalleVio.ServerFileInfo GetOpcServerInstallerInfo(string loginKey) {
            return base.Channel.GetOpcServerInstallerInfo(loginKey);
        }
        
        public void WriteOpcServerInstaller(string loginKey, byte[] bytes, string fileName) {
            base.Channel.WriteOpcServerInstaller(loginKey, bytes, fileName);
        }
        
        public byte[] ReadOpcServerInstaller(string loginKey) {
            return base.Channel.ReadOpcServerInstaller(loginKey);
        }
        
        public void RequestDataShare2(string loginKey, GalleVio.SqlServerModel.ShareAttributeInfo attInfo, GalleVio.ServiceArgses.DataShareReqInfoArgs args) {
            base.Channel.RequestDataShare2(loginKey, attInfo, args);
        }
        
        public System.Collections.Generic.Dictionary<GalleVio.AzureDb.OperationRateValueType, GalleVio.OperationRates.OperationRateThreshold> GetOperationRateThresholds(string loginKey) {
            return base.Channel.GetOperationRateThresholds(loginKey);
        }
        
        public void UpdateOperationRateThresholds(string loginKey, System.Collections.Generic.Dictionary<GalleVio.AzureDb.OperationRateValueType, GalleVio.OperationRates.OperationRateThreshold> thresholds) {
            base.Channel.UpdateOperationRateThresholds(loginKey, thresholds);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineryShareInfo> GetMyMachineryShareInfo(string loginKey) {
            return base.Channel.GetMyMachineryShareInfo(loginKey);
        }
        
        public void RequestMachineryShare(string loginKey, string address, System.Collections.Generic.List<string> mcIds) {
            base.Channel.RequestMachineryShare(loginKey, address, mcIds);
        }
        
        public void DeleteMachineryShare(string loginKey, GalleVio.MachineryShareInfo info) {
            base.Channel.DeleteMachineryShare(loginKey, info);
        }
        
        public GalleVio.SqlServerModel.MachineryShareRequest GetMachineryRequestInfo(string loginKey, int id) {
            return base.Channel.GetMachineryRequestInfo(loginKey, id);
        }
        
        public void AcceptMachineryShare(string loginKey, int id, int userNo) {
            base.Channel.AcceptMachineryShare(loginKey, id, userNo);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.Dictionary<string, double>> GetAlarmDuration(string loginKey, System.Collections.Generic.List<string> mcIds, System.DateTime start, System.DateTime end) {
            return base.Channel.GetAlarmDuration(loginKey, mcIds, start, end);
        }
        
        public System.Collections.Generic.Dictionary<string, double> GetAlarmDurationFor2A(string loginKey, System.Collections.Generic.List<string> mcIds, System.DateTime start, System.DateTime end) {
            return base.Channel.GetAlarmDurationFor2A(loginKey, mcIds, start, end);
        }
        
        public System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.ToolingProcessTimes>> GetToolProcessTimes(string loginKey, GalleVio.KaizenApps.GetToolProcessTimesArgs args) {
            return base.Channel.GetToolProcessTimes(loginKey, args);
        }
        
        public GalleVio.EventHubInfo GetAtcEventHubInfo(string loginKey) {
            return base.Channel.GetAtcEventHubInfo(loginKey);
        }
        
        public System.Collections.Generic.List<System.Collections.Generic.List<GalleVio.ProcessTrend>> GetProcessTrends(string loginKey, GalleVio.GetProcessTrendsArgs args) {
            return base.Channel.GetProcessTrends(loginKey, args);
        }
        
        public System.Collections.Generic.List<System.Collections.Generic.Dictionary<Ralvero.VALVARIO.KMLib.Work.CutResultTrendInfo, System.Collections.Generic.List<GalleVio.ProcessTrend>>> GetProcessTrends3(string loginKey, GalleVio.GetProcessTrendsArgs args) {
            return base.Channel.GetProcessTrends3(loginKey, args);
        }
        
        public System.Collections.Generic.List<System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.ProcessTrend>>> GetHighSamplingTrends(string loginKey, GalleVio.ServiceArgses.GetHighSamplingTrendsArgs args) {
            return base.Channel.GetHighSamplingTrends(loginKey, args);
        }
        
        public GalleVio.RemoteTaskId StartAiLearning(string loginKey, GalleVio.Ai.StartAiLearningArgs args) {
            return base.Channel.StartAiLearning(loginKey, args);
        }
        
        public GalleVio.RemoteTaskState<GalleVio.Ai.LearningResultKey> GetTaskStateForStartAiLearning(string loginKey, GalleVio.RemoteTaskId id) {
            return base.Channel.GetTaskStateForStartAiLearning(loginKey, id);
        }
        
        public void CancelAiLearning(string loginKey, GalleVio.Ai.LearningResultKey key) {
            base.Channel.CancelAiLearning(loginKey, key);
        }
        
        public System.Collections.Generic.List<string> GetAiProgramNames(string loginKey) {
            return base.Channel.GetAiProgramNames(loginKey);
        }
        
        public System.Collections.Generic.List<string> GetAiComputeNames(string loginKey) {
            return base.Channel.GetAiComputeNames(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.Ai.LearningResultInfo> GetAiLearningResultInfos(string loginKey) {
            return base.Channel.GetAiLearningResultInfos(loginKey);
        }
        
        public GalleVio.Ai.LearningResult GetAiLearningResult(string loginKey, GalleVio.Ai.LearningResultKey key) {
            return base.Channel.GetAiLearningResult(loginKey, key);
        }
        
        public GalleVio.Ai.LearningModelInfo GetAiLearningModelInfo(string loginKey, GalleVio.Ai.LearningResultKey key) {
            return base.Channel.GetAiLearningModelInfo(loginKey, key);
        }
        
        public void ArchiveAiLearningResults(string loginKey, System.Collections.Generic.List<string> names) {
            base.Channel.ArchiveAiLearningResults(loginKey, names);
        }
        
        public void UnarchiveAiLearningResults(string loginKey, System.Collections.Generic.List<string> names, System.Collections.Generic.List<string> newNames) {
            base.Channel.UnarchiveAiLearningResults(loginKey, names, newNames);
        }
        
        public System.Collections.Generic.List<string> GetArchivedAiLearningResultNames(string loginKey) {
            return base.Channel.GetArchivedAiLearningResultNames(loginKey);
        }
        
        public void DeleteAiLearningResults(string loginKey, System.Collections.Generic.List<GalleVio.Ai.LearningResultKey> keys) {
            base.Channel.DeleteAiLearningResults(loginKey, keys);
        }
        
        public void UpdateAiAbnormalThreshold(string loginKey, GalleVio.Ai.LearningResultKey key, double abnormalThreshold) {
            base.Channel.UpdateAiAbnormalThreshold(loginKey, key, abnormalThreshold);
        }
        
        public void UpdateAiLearningResult(string loginKey, GalleVio.Ai.LearningResult result) {
            base.Channel.UpdateAiLearningResult(loginKey, result);
        }
        
        public void DeletePartsNum(string loginKey, string partsNum) {
            base.Channel.DeletePartsNum(loginKey, partsNum);
        }
        
        public void DeletePartsNumItem(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> partsNumsList) {
            base.Channel.DeletePartsNumItem(loginKey, partsNumsList);
        }
        
        public void DeletePartsNumByUserNames(string loginKey, System.Collections.Generic.List<string> userNames) {
            base.Channel.DeletePartsNumByUserNames(loginKey, userNames);
        }
        
        public GalleVio.RemoteTaskId DeleteDuplicateDbData(string loginKey, GalleVio.DuplicateDeleteCondition cond) {
            return base.Channel.DeleteDuplicateDbData(loginKey, cond);
        }
        
        public void UpdatePathWork3dInfo(string loginKey, GalleVio.SqlServerModel.PathWork3DInfo info) {
            base.Channel.UpdatePathWork3dInfo(loginKey, info);
        }
        
        public GalleVio.SqlServerModel.PathWork3DInfo SearchPathWork3dInfo(string loginKey, string mcId, string partsNum) {
            return base.Channel.SearchPathWork3dInfo(loginKey, mcId, partsNum);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PathWork3DInfo> SearchPathWork3dInfoList(string loginKey, GalleVio.ServiceArgses.SearchPathWork3dInfoArgs args) {
            return base.Channel.SearchPathWork3dInfoList(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.AllDataShareInfo> GetAllDataShareList(string loginKey) {
            return base.Channel.GetAllDataShareList(loginKey);
        }
        
        public void AcceptAllDataShare(string loginKey, int id, int userNo) {
            base.Channel.AcceptAllDataShare(loginKey, id, userNo);
        }
        
        public void AcceptAdminAllDataShare(string loginKey, int id, string adminKey) {
            base.Channel.AcceptAdminAllDataShare(loginKey, id, adminKey);
        }
        
        public void AddAllDataShareInfo(string loginKey, string address2) {
            base.Channel.AddAllDataShareInfo(loginKey, address2);
        }
        
        public void AddAllDataShareInfo2(string loginKey, string address2, GalleVio.ServiceArgses.DataShareReqInfoArgs addArgs) {
            base.Channel.AddAllDataShareInfo2(loginKey, address2, addArgs);
        }
        
        public void DeleteAllDataShareInfo(string loginKey, GalleVio.SqlServerModel.AllDataShareInfo deleteInfo) {
            base.Channel.DeleteAllDataShareInfo(loginKey, deleteInfo);
        }
        
        public GalleVio.SqlServerModel.AllDataShareInfo GetAllDataShareInfo(string loginKey, int id) {
            return base.Channel.GetAllDataShareInfo(loginKey, id);
        }
        
        public GalleVio.RemoteTaskState<object> GetTaskStateForDuplicationDelete(string loginKey, GalleVio.RemoteTaskId id) {
            return base.Channel.GetTaskStateForDuplicationDelete(loginKey, id);
        }
        
        public void UpdateProductionPlans(string loginKey, GalleVio.RemoteSessionId sessionId, GalleVio.ProductionPlans.ProductionPlanList plans) {
            base.Channel.UpdateProductionPlans(loginKey, sessionId, plans);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolCategory> GetToolCategory(string loginKey) {
            return base.Channel.GetToolCategory(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubcategory> GetToolSubcategory(string loginKey) {
            return base.Channel.GetToolSubcategory(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubstrate> GetToolSubstrate(string loginKey) {
            return base.Channel.GetToolSubstrate(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolManufacture> GetToolManufacture(string loginKey) {
            return base.Channel.GetToolManufacture(loginKey);
        }
        
        public GalleVio.BeginEditingProductionPlanResult BeginProductionPlanEditing(string loginKey, GalleVio.ProductionPlans.ProductionPlanSearchConfig config) {
            return base.Channel.BeginProductionPlanEditing(loginKey, config);
        }
        
        public GalleVio.ProductionPlans.ProductionPlanList SearchProductionPlan(string loginKey, GalleVio.ProductionPlans.ProductionPlanSearchConfig config) {
            return base.Channel.SearchProductionPlan(loginKey, config);
        }
        
        public void RecoverSessionLife(string loginKey, GalleVio.RemoteSessionId id) {
            base.Channel.RecoverSessionLife(loginKey, id);
        }
        
        public void EndSession(string loginKey, GalleVio.RemoteSessionId id) {
            base.Channel.EndSession(loginKey, id);
        }
        
        public string CreateProductionPlanId(string loginKey, GalleVio.RemoteSessionId sessionId, System.DateTime date) {
            return base.Channel.CreateProductionPlanId(loginKey, sessionId, date);
        }
        
        public void UpdateTools(string loginKey, string mcId, System.Collections.Generic.List<GalleVio.AzureDb.LoggerTool> tools) {
            base.Channel.UpdateTools(loginKey, mcId, tools);
        }
        
        public void UpdateToolCategory(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolCategory> list) {
            base.Channel.UpdateToolCategory(loginKey, list);
        }
        
        public void UpdateToolSubCategory(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubcategory> list) {
            base.Channel.UpdateToolSubCategory(loginKey, list);
        }
        
        public void UpdateToolManufacture(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolManufacture> list) {
            base.Channel.UpdateToolManufacture(loginKey, list);
        }
        
        public void UpdateToolSubstrate(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubstrate> list) {
            base.Channel.UpdateToolSubstrate(loginKey, list);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.CuttingCondition2> SearchDwhCuttingCondition22(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhCuttingCondition22(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.LatestCuttingCondition2> SearchDwhLatestCuttingCondition22(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhLatestCuttingCondition22(loginKey, condition, limit, offset);
        }
        
        public GalleVio.DbResult UpdateDwhCuttingConditions22(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.CuttingCondition2> conditions) {
            return base.Channel.UpdateDwhCuttingConditions22(loginKey, conditions);
        }
        
        public void UpdateDwhProcessStart(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessStart> conditions) {
            base.Channel.UpdateDwhProcessStart(loginKey, conditions);
        }
        
        public GalleVio.DbResult UpdateDwhCuttingConditions3(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.CuttingCondition2> conditions) {
            return base.Channel.UpdateDwhCuttingConditions3(loginKey, conditions);
        }
        
        public System.Collections.Generic.List<byte[]> GetCallbackNotifications(string loginKey, string mcId) {
            return base.Channel.GetCallbackNotifications(loginKey, mcId);
        }
        
        public System.Collections.Generic.List<byte[]> GetCallbackNotifications2(string loginKey, GalleVio.GetCallbackNotificationsArgs args) {
            return base.Channel.GetCallbackNotifications2(loginKey, args);
        }
        
        public void ToolLifeUpdate(string loginKey, string mcId, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLife> lifeList) {
            base.Channel.ToolLifeUpdate(loginKey, mcId, lifeList);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLife> GetToolLifeList(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetToolLifeList(loginKey, mcIds);
        }
        
        public void ToolLifeResetRequest(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLifeResetInfo> infos) {
            base.Channel.ToolLifeResetRequest(loginKey, infos);
        }
        
        public void ToolLifeResetComplete(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLifeResetInfo> infos) {
            base.Channel.ToolLifeResetComplete(loginKey, infos);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLifeResetInfo> GetToolLifeResetList(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetToolLifeResetList(loginKey, mcIds);
        }
        
        public string GetUpdateHistoryUrl(string loginKey, string softName) {
            return base.Channel.GetUpdateHistoryUrl(loginKey, softName);
        }
        
        public string GetUpdateHistoryUrl2(string loginKey, string softName, string language) {
            return base.Channel.GetUpdateHistoryUrl2(loginKey, softName, language);
        }
        
        public GalleVio.RemoteTaskId DeleteNotExistMcData(string loginKey, GalleVio.AzureDb.MessageType type) {
            return base.Channel.DeleteNotExistMcData(loginKey, type);
        }
        
        public System.Collections.Generic.List<GalleVio.BbsPost> GetBbsPostHistories(string loginKey, System.DateTimeOffset date) {
            return base.Channel.GetBbsPostHistories(loginKey, date);
        }
        
        public void SendToOtherMachineryMail(string loginKey, string mcId, System.DateTimeOffset date, string pcName) {
            base.Channel.SendToOtherMachineryMail(loginKey, mcId, date, pcName);
        }
        
        public void SendToOtherMachineryMail2(string loginKey, GalleVio.ServiceArgses.SendToOtherMachineryMailArgs args) {
            base.Channel.SendToOtherMachineryMail2(loginKey, args);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.CuttingCondition2> SearchDwhCuttingCondition3(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhCuttingCondition3(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.LatestCuttingCondition2> SearchDwhLatestCuttingCondition3(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhLatestCuttingCondition3(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.LatestCuttingCondition2> SearchDwhAnonymousCuttingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.AnonymousCuttingConditionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhAnonymousCuttingCondition(loginKey, condition, limit, offset);
        }
        
        public void AddLoggerEdgeDevice(GalleVio.EdgeDevices.AddLoggerEdgeDeviceArgs info) {
            base.Channel.AddLoggerEdgeDevice(info);
        }
        
        public GalleVio.SqlServerModel.LoggerDeviceManagementInfo GetLoggerEdgeDevice(string deviceId) {
            return base.Channel.GetLoggerEdgeDevice(deviceId);
        }
        
        public byte[] GetLoggerConfig(string pcKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args) {
            return base.Channel.GetLoggerConfig(pcKey, args);
        }
        
        public GalleVio.EdgeDevices.GetLoggerConfigResult GetLoggerConfig2(string pcKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args) {
            return base.Channel.GetLoggerConfig2(pcKey, args);
        }
        
        public byte[] GetLoggerConfigWithLogin(string loginKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args) {
            return base.Channel.GetLoggerConfigWithLogin(loginKey, args);
        }
        
        public GalleVio.SqlServerModel.LoggerConfigInfo SearchLoggerConfigInfo(string loginKey, GalleVio.EdgeDevices.SearchConfigInfoArgs args) {
            return base.Channel.SearchLoggerConfigInfo(loginKey, args);
        }
        
        public GalleVio.SqlServerModel.LoggerDeviceManagementInfo GetLoggerEdgeDeviceWithLogin(string loginKey, string deviceId) {
            return base.Channel.GetLoggerEdgeDeviceWithLogin(loginKey, deviceId);
        }
        
        public System.Collections.Generic.List<string> GetLoggerConfigUrlBase(string loginKey) {
            return base.Channel.GetLoggerConfigUrlBase(loginKey);
        }
        
        public string GetWebAppUrlBase(string loginKey) {
            return base.Channel.GetWebAppUrlBase(loginKey);
        }
        
        public void SetLoggerConfig(string loginKey, GalleVio.EdgeDevices.SetLoggerConfigArgs args) {
            base.Channel.SetLoggerConfig(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerDeviceManagementInfo> GetAllLoggerEdgeDeviceInfo(string loginKey) {
            return base.Channel.GetAllLoggerEdgeDeviceInfo(loginKey);
        }
        
        public void DeleteEdgeDeviceInfo(string loginKey, GalleVio.EdgeDeviceDeleteArgs args) {
            base.Channel.DeleteEdgeDeviceInfo(loginKey, args);
        }
        
        public GalleVio.StandardCuttingConditions.StandardCuttingConditionList SearchStandardCuttingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.StandardCuttingConditionSearchArgs config) {
            return base.Channel.SearchStandardCuttingCondition(loginKey, config);
        }
        
        public void UpdateStandardCuttingCondition(string loginKey, GalleVio.RemoteSessionId id, GalleVio.StandardCuttingConditions.StandardCuttingConditionList conditionList) {
            base.Channel.UpdateStandardCuttingCondition(loginKey, id, conditionList);
        }
        
        public GalleVio.StandardCuttingConditions.BeginEditingStandardCCResult BeginEditingStandardCuttingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.StandardCuttingConditionSearchArgs config) {
            return base.Channel.BeginEditingStandardCuttingCondition(loginKey, config);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterial> GetAllWorkMaterial(string loginKey) {
            return base.Channel.GetAllWorkMaterial(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.StandardCCApplyInfo> GetStandardCCApplyInfoList(string loginKey) {
            return base.Channel.GetStandardCCApplyInfoList(loginKey);
        }
        
        public void UpdateStandardCCApplyInfoList(string loginKey, GalleVio.SqlServerModel.StandardCCApplyInfo info) {
            base.Channel.UpdateStandardCCApplyInfoList(loginKey, info);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.StandardCCUpdateInfo> GetStandardCCUpdateInfo(string loginKey, System.Collections.Generic.List<GalleVio.ServiceArgses.GetStandardCCUpdateInfoArgs> targetUsers) {
            return base.Channel.GetStandardCCUpdateInfo(loginKey, targetUsers);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.StandardCuttingCondition> SearchStandardCuttingConditionForLogger(string loginKey, System.Collections.Generic.List<GalleVio.ServiceArgses.SearchLoggerStandardCCArgs> args) {
            return base.Channel.SearchStandardCuttingConditionForLogger(loginKey, args);
        }
        
        public System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.ToolingProcessTimes>> GetToolPotentialTimes(string loginKey, GalleVio.KaizenApps.GetToolPotentialTimeArgs args) {
            return base.Channel.GetToolPotentialTimes(loginKey, args);
        }
        
        public System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.PauseReasonTimes>> GetPauseReasonTimes(string loginKey, GalleVio.KaizenApps.GetReasonTimeArgs args) {
            return base.Channel.GetPauseReasonTimes(loginKey, args);
        }
        
        public void SendRemoteSupportConfirmation(string loginKey, GalleVio.RemoteSupportFunc.SendConfirmationArgs args) {
            base.Channel.SendRemoteSupportConfirmation(loginKey, args);
        }
        
        public void SendRemoteSupportIdPass(string loginKey, GalleVio.RemoteSupportFunc.SendIdPassArgs args) {
            base.Channel.SendRemoteSupportIdPass(loginKey, args);
        }
        
        public void RemoteSupportStopRequest(string loginKey, GalleVio.RemoteSupportFunc.RemoteSupportStopArgs args) {
            base.Channel.RemoteSupportStopRequest(loginKey, args);
        }
        
        public void RemoteSupportApproval(string loginKey, GalleVio.RemoteSupportFunc.RemoteSupportApprovalArgs args) {
            base.Channel.RemoteSupportApproval(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.RemoteSupportInfo> GetValidRemoteSupportInfo(string loginKey, GalleVio.RemoteSupportFunc.GetValidRemoteSupportInfoArgs args) {
            return base.Channel.GetValidRemoteSupportInfo(loginKey, args);
        }
        
        public System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.PauseToolTimes>> GetPauseToolTimes(string loginKey, GalleVio.KaizenApps.GetReasonTimeArgs args) {
            return base.Channel.GetPauseToolTimes(loginKey, args);
        }
        
        public GalleVio.RemoteTaskId ReCalcDayAggregate(string loginKey, GalleVio.ServiceArgses.ReCalcDayAggregateArgs args) {
            return base.Channel.ReCalcDayAggregate(loginKey, args);
        }
        
        public void ReCalcWeekMonthAggregate(string loginKey, GalleVio.ServiceArgses.ReCalcWeekMonthAggregateArgs args) {
            base.Channel.ReCalcWeekMonthAggregate(loginKey, args);
        }
        
        public GalleVio.DbResult UpdateDwhAggregateRange(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.Aggregate> aggregateList) {
            return base.Channel.UpdateDwhAggregateRange(loginKey, aggregateList);
        }
        
        public GalleVio.RemoteBatchState GetBatchState(string loginKey, GalleVio.RemoteBatchId id) {
            return base.Channel.GetBatchState(loginKey, id);
        }
        
        public void CancelBatch(string loginKey, GalleVio.RemoteBatchId id) {
            base.Channel.CancelBatch(loginKey, id);
        }
        
        public GalleVio.ServiceArgses.GetInferenceInfoResult GetInferenceInfo(string loginKey, GalleVio.ServiceArgses.GetInferenceInfoArgs args) {
            return base.Channel.GetInferenceInfo(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.McStateDetail> GetMcStateDetailList(string loginKey, System.Collections.Generic.List<string> mcIdList) {
            return base.Channel.GetMcStateDetailList(loginKey, mcIdList);
        }
        
        public System.Collections.Generic.Dictionary<string, int> GetCurrentElapsedTimes(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetCurrentElapsedTimes(loginKey, mcIds);
        }
        
        public void AgreeTerms(string loginKey, GalleVio.TermsAgreementInfo agreementInfo) {
            base.Channel.AgreeTerms(loginKey, agreementInfo);
        }
        
        public void AgreeHumanDetectTerms(string loginKey, GalleVio.HumanDetectTermsAgreementInfo agreementInfo) {
            base.Channel.AgreeHumanDetectTerms(loginKey, agreementInfo);
        }
        
        public System.Collections.Generic.List<GalleVio.RingSensorInfo> GetRingSensorInfos(string loginKey) {
            return base.Channel.GetRingSensorInfos(loginKey);
        }
        
        public void SetRingSensorInfos(string loginKey, System.Collections.Generic.List<GalleVio.RingSensorInfo> infos) {
            base.Channel.SetRingSensorInfos(loginKey, infos);
        }
        
        public System.Collections.Generic.List<GalleVio.PowerMeterInfo> GetPowerMeterInfos(string loginKey) {
            return base.Channel.GetPowerMeterInfos(loginKey);
        }
        
        public void SetPowerMeterInfos(string loginKey, System.Collections.Generic.List<GalleVio.PowerMeterInfo> infos) {
            base.Channel.SetPowerMeterInfos(loginKey, infos);
        }
        
        public GalleVio.SqlServerModel.MachineMaker GetMachineMaker(string loginKey, string makerCode) {
            return base.Channel.GetMachineMaker(loginKey, makerCode);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMaker> GetMachineMakerList(string loginKey) {
            return base.Channel.GetMachineMakerList(loginKey);
        }
        
        public void UpdateMachineMakers(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMaker> list) {
            base.Channel.UpdateMachineMakers(loginKey, list);
        }
        
        public GalleVio.ServiceArgses.GetSoftUpdateNeedResult GetSoftUpdateNeed(string loginKey, GalleVio.ServiceArgses.GetSoftUpdateNeedArgs args) {
            return base.Channel.GetSoftUpdateNeed(loginKey, args);
        }
        
        public GalleVio.ServiceArgses.GetSoftUpdateInfoResult GetSoftUpdateInfos(string loginKey, GalleVio.ServiceArgses.GetSoftUpdateInfoArgs args) {
            return base.Channel.GetSoftUpdateInfos(loginKey, args);
        }
        
        public void UpdatePartsNoFormat(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> data) {
            base.Channel.UpdatePartsNoFormat(loginKey, data);
        }
        
        public bool ContainsWindowsUpdateValidList(string loginKey, string mcId) {
            return base.Channel.ContainsWindowsUpdateValidList(loginKey, mcId);
        }
        
        public bool ContainsWindowsUpdateValidListRedirect(string loginKey, string mcId, bool isInternal) {
            return base.Channel.ContainsWindowsUpdateValidListRedirect(loginKey, mcId, isInternal);
        }
        
        public System.Collections.Generic.Dictionary<bool, string> GetWindowsUpdateValidList(string loginKey) {
            return base.Channel.GetWindowsUpdateValidList(loginKey);
        }
        
        public void SetWindowsUpdateRestartStopList(string loginKey, System.Collections.Generic.Dictionary<int, GalleVio.SoftEnabledInfo> values) {
            base.Channel.SetWindowsUpdateRestartStopList(loginKey, values);
        }
        
        public System.Collections.Generic.Dictionary<int, GalleVio.SoftEnabledInfo> GetWindowsUpdateRestartStopList(string loginKey) {
            return base.Channel.GetWindowsUpdateRestartStopList(loginKey);
        }
        
        public System.Collections.Generic.List<string> GetWindowsUpdateUserAndPassword(string loginKey) {
            return base.Channel.GetWindowsUpdateUserAndPassword(loginKey);
        }
        
        public void SetWindowsUpdateUserAndPassword(string loginKey, string userId, string userPassWd) {
            base.Channel.SetWindowsUpdateUserAndPassword(loginKey, userId, userPassWd);
        }
        
        public GalleVio.WindowsUpdateLoginInfo GetWindowsUpdateLoginInfo(string loginKey) {
            return base.Channel.GetWindowsUpdateLoginInfo(loginKey);
        }
        
        public void SetWindowsUpdateLoginInfo(string loginKey, GalleVio.WindowsUpdateLoginInfo info) {
            base.Channel.SetWindowsUpdateLoginInfo(loginKey, info);
        }
        
        public void RemoveMcList(string loginKey, System.Collections.Generic.List<string> mcIds) {
            base.Channel.RemoveMcList(loginKey, mcIds);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcInfoList(string loginKey) {
            return base.Channel.GetMcInfoList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMyCompanyMcInfoList(string loginKey) {
            return base.Channel.GetMyCompanyMcInfoList(loginKey);
        }
        
        public void UpdateMcList(string loginKey, System.Collections.Generic.List<GalleVio.MachineInfoKey> mcInfos) {
            base.Channel.UpdateMcList(loginKey, mcInfos);
        }
        
        public void UpdateWelderInfos(string loginKey, System.Collections.Generic.List<GalleVio.MachineInfoKey> mcInfos) {
            base.Channel.UpdateWelderInfos(loginKey, mcInfos);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.AggDailyOperationRate> GetAggregatedDailyOperationRate(string loginKey, GalleVio.AzureDb.SearchConditions.AggregateSearchCondition condition) {
            return base.Channel.GetAggregatedDailyOperationRate(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.McTypeInfo> GetMcTypeInfoList(string loginKey) {
            return base.Channel.GetMcTypeInfoList(loginKey);
        }
        
        public GalleVio.PersonalInfo GetPersonalInfo(string loginKey) {
            return base.Channel.GetPersonalInfo(loginKey);
        }
        
        public void DeleteMcPosition(string loginInfo, string mcId) {
            base.Channel.DeleteMcPosition(loginInfo, mcId);
        }
        
        public bool UpdatePinLocation(string loginKey, string mcId, double longitude, double latitude) {
            return base.Channel.UpdatePinLocation(loginKey, mcId, longitude, latitude);
        }
        
        public GalleVio.Mobile.McStateDetail GetMcStateDetails(string loginKey, string mcId) {
            return base.Channel.GetMcStateDetails(loginKey, mcId);
        }
        
        public void SetMcStateDetails(string loginKey, GalleVio.Mobile.McStateDetail det) {
            base.Channel.SetMcStateDetails(loginKey, det);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.BudgetInformation> GetBudgetInformation(string loginKey, string mcId) {
            return base.Channel.GetBudgetInformation(loginKey, mcId);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.Mobile.BudgetInformation>> GetBudgetInformations(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetBudgetInformations(loginKey, mcIds);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.PinState> GetPinLocation(string loginKey, string country, string company, string factory, string building, string lineName) {
            return base.Channel.GetPinLocation(loginKey, country, company, factory, building, lineName);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.PinState> GetPinLocationByMcId(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetPinLocationByMcId(loginKey, mcIds);
        }
        
        public System.Collections.Generic.Dictionary<string, Ralvero.Common.UI.LatLng> GetEdgeDeviceLocations(string loginKey, System.Collections.Generic.List<string> ids) {
            return base.Channel.GetEdgeDeviceLocations(loginKey, ids);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> GetManyDirectories(string loginKey, System.Collections.Generic.List<string> paths, string searchPtn, bool isRedirect) {
            return base.Channel.GetManyDirectories(loginKey, paths, searchPtn, isRedirect);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileCompareAndReadData> CompareAndReadFiles(string loginKey, System.Collections.Generic.List<GalleVio.ClientFileInfo> fileInfos, bool isRedirect) {
            return base.Channel.CompareAndReadFiles(loginKey, fileInfos, isRedirect);
        }
        
        public void SendEventHubs(string loginKey, System.Collections.Generic.List<string> messages) {
            base.Channel.SendEventHubs(loginKey, messages);
        }
        
        public void SendEventHubsWithTime(string loginKey, System.Collections.Generic.List<string> messages, System.DateTimeOffset offsetDt) {
            base.Channel.SendEventHubsWithTime(loginKey, messages, offsetDt);
        }
        
        public GalleVio.BbsInfo GetBbsInfo(string loginKey) {
            return base.Channel.GetBbsInfo(loginKey);
        }
        
        public GalleVio.CuttingToolCatalogInfo GetCuttingToolCatalogInfo(string loginKey) {
            return base.Channel.GetCuttingToolCatalogInfo(loginKey);
        }
        
        public ShareLib.Model3DWebInfo GetModel3DWebInfo(string loginKey) {
            return base.Channel.GetModel3DWebInfo(loginKey);
        }
        
        public void SetModel3DWebInfo(string loginKey, ShareLib.Model3DWebInfo model3DWebInfo) {
            base.Channel.SetModel3DWebInfo(loginKey, model3DWebInfo);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.PriorNoticeSettingInfo> FindPriorNoticeSetting(string loginKey, string idfv, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.FindPriorNoticeSetting(loginKey, idfv, mcIds);
        }
        
        public void UpdatePriorNoticeSetting(string loginKey, System.Collections.Generic.List<GalleVio.Mobile.PriorNoticeSettingInfo> setting) {
            base.Channel.UpdatePriorNoticeSetting(loginKey, setting);
        }
        
        public void AddRunningTimeFromStop(string loginKey, System.Collections.Generic.List<GalleVio.RunningTimeFromStopInfo> runningTimes) {
            base.Channel.AddRunningTimeFromStop(loginKey, runningTimes);
        }
        
        public void NotifyPriorStop(string loginKey, GalleVio.RunningTimeFromStopInfo runningTime, bool stopFlag, bool notifyStop) {
            base.Channel.NotifyPriorStop(loginKey, runningTime, stopFlag, notifyStop);
        }
        
        public bool IsPushNotification(string loginKey) {
            return base.Channel.IsPushNotification(loginKey);
        }
        
        public System.Collections.Generic.Dictionary<string, bool> ExistsQualityDatas(string loginKey, System.Collections.Generic.List<string> paths) {
            return base.Channel.ExistsQualityDatas(loginKey, paths);
        }
        
        public void WriteBlobFiles(string loginKey, System.Collections.Generic.List<GalleVio.ServerFileWriteData> fileDataList) {
            base.Channel.WriteBlobFiles(loginKey, fileDataList);
        }
        
        public System.Collections.Generic.List<GalleVio.OperationTimes> GetOperationTimes(string loginKey, GalleVio.GetOperationTimesArgs args) {
            return base.Channel.GetOperationTimes(loginKey, args);
        }
        
        public void UpdateMcStrokes(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.McStrokes> strokes) {
            base.Channel.UpdateMcStrokes(loginKey, strokes);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.SqlServerModel.McStrokes>> GetMcStrokes(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetMcStrokes(loginKey, mcIds);
        }
        
        public System.Collections.Generic.List<GalleVio.VolumeWarnings.VolumeWarning> GetVolumeWarning(string loginKey, System.Collections.Generic.List<GalleVio.VolumeWarnings.VolumeWarning> warningCond) {
            return base.Channel.GetVolumeWarning(loginKey, warningCond);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.Aggregate> GetFactoryComparisonData(string loginKey, GalleVio.FactoryComparison.SearchCondition cond) {
            return base.Channel.GetFactoryComparisonData(loginKey, cond);
        }
        
        public GalleVio.SqlServerModel.BarcodeStates GetBarcodeState(string loginKey, string mcid) {
            return base.Channel.GetBarcodeState(loginKey, mcid);
        }
        
        public void SetBarcodeState(string loginKey, GalleVio.SqlServerModel.BarcodeStates states) {
            base.Channel.SetBarcodeState(loginKey, states);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.ServerFileInfo>> GetBackupDataList(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetBackupDataList(loginKey, mcIds);
        }
        
        public GalleVio.PcAuthenticationInfo GetPcAuthentication(string loginKey) {
            return base.Channel.GetPcAuthentication(loginKey);
        }
        
        public string AuthenticateLv1Pc(string loginKey, string pcKey) {
            return base.Channel.AuthenticateLv1Pc(loginKey, pcKey);
        }
        
        public string AuthenticateLv1PcByEdgeDeviceId(string loginKey, string edgeDeviceId) {
            return base.Channel.AuthenticateLv1PcByEdgeDeviceId(loginKey, edgeDeviceId);
        }
        
        public string Login(GalleVio.LoginArgs args) {
            return base.Channel.Login(args);
        }
        
        public string LoginWithPassword(GalleVio.LoginArgs args, string password) {
            return base.Channel.LoginWithPassword(args, password);
        }
        
        public void Logout(string loginKey) {
            base.Channel.Logout(loginKey);
        }
        
        public void ResetPcAuthenticationEditFlag(string loginKey) {
            base.Channel.ResetPcAuthenticationEditFlag(loginKey);
        }
        
        public void DeletePcAuthentication(string loginKey, System.Collections.Generic.List<string> pcAuthenticationKeys) {
            base.Channel.DeletePcAuthentication(loginKey, pcAuthenticationKeys);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> GetPartsNumList(string loginKey) {
            return base.Channel.GetPartsNumList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> GetPartsNumListOfDuplicatesAllowed(string loginKey) {
            return base.Channel.GetPartsNumListOfDuplicatesAllowed(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> Get3DPartsDataListByPartsNums(string loginKey, System.Collections.Generic.List<string> partsNums) {
            return base.Channel.Get3DPartsDataListByPartsNums(loginKey, partsNums);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> Get3DPartsDataListWithAttribute(string loginKey, System.Collections.Generic.List<string> partsNums, System.Collections.Generic.List<int> attIds) {
            return base.Channel.Get3DPartsDataListWithAttribute(loginKey, partsNums, attIds);
        }
        
        public void AddParts3DDatas(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> datas, GalleVio.ServerFileWriteData fileData) {
            base.Channel.AddParts3DDatas(loginKey, datas, fileData);
        }
        
        public void DeleteParts3DData(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> deleteData) {
            base.Channel.DeleteParts3DData(loginKey, deleteData);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileReadData2> Download3DDataFiles(string loginKey, string partsNum, System.Collections.Generic.List<string> fileList) {
            return base.Channel.Download3DDataFiles(loginKey, partsNum, fileList);
        }
        
        public void EditParts3DDatas(string loginKey, GalleVio.SqlServerModel.Parts3DData data, GalleVio.ServerFileWriteData fileData) {
            base.Channel.EditParts3DDatas(loginKey, data, fileData);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.Machine3DData> ReadMachine3DDatas(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.ReadMachine3DDatas(loginKey, mcIds);
        }
        
        public void WriteMachine3DDatas(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.Machine3DData> datas, GalleVio.ServerFileWriteData fileData) {
            base.Channel.WriteMachine3DDatas(loginKey, datas, fileData);
        }
        
        public GalleVio.ServerFileReadData2 DownloadMachine3DFile(string loginKey, GalleVio.SqlServerModel.Machine3DData data) {
            return base.Channel.DownloadMachine3DFile(loginKey, data);
        }
        
        public void AddNcPrgTransferData(string loginKey, GalleVio.SqlServerModel.NcPrgTransferInfo data, System.Collections.Generic.List<string> mainPrg, System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> subPrgs) {
            base.Channel.AddNcPrgTransferData(loginKey, data, mainPrg, subPrgs);
        }
        
        public void EditNcPrgTransferData(string loginKey, GalleVio.SqlServerModel.NcPrgTransferInfo data) {
            base.Channel.EditNcPrgTransferData(loginKey, data);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.NcPrgTransferInfo> GetNcPrgTransferDatas(string loginKey, string mcid) {
            return base.Channel.GetNcPrgTransferDatas(loginKey, mcid);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> GetTransferPrograms(string loginKey, GalleVio.SqlServerModel.NcPrgTransferInfo data) {
            return base.Channel.GetTransferPrograms(loginKey, data);
        }
        
        public System.Collections.Generic.Dictionary<GalleVio.Enums.PrgCodeInfoType, System.Collections.Generic.List<string>> GetPrgCodeInfos(string loginKey, System.Collections.Generic.List<string> mcids) {
            return base.Channel.GetPrgCodeInfos(loginKey, mcids);
        }
        
        public void AddMailNotificationData(string loginKey, GalleVio.SqlServerModel.MailNotificationData data) {
            base.Channel.AddMailNotificationData(loginKey, data);
        }
        
        public void DeleteMailNotificationData(string loginKey, GalleVio.SqlServerModel.MailNotificationData data) {
            base.Channel.DeleteMailNotificationData(loginKey, data);
        }
        
        public void EditMailNotificationData(string loginKey, GalleVio.SqlServerModel.MailNotificationData data) {
            base.Channel.EditMailNotificationData(loginKey, data);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.MailNotificationData> GetAllMailNotificationDatas(string loginKey) {
            return base.Channel.GetAllMailNotificationDatas(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.MailNotificationData> GetMailNotificationDatas(string loginKey) {
            return base.Channel.GetMailNotificationDatas(loginKey);
        }
        
        public void SendNotificationMail(string loginKey, GalleVio.MailNotificationSendData sendData) {
            base.Channel.SendNotificationMail(loginKey, sendData);
        }
        
        public void StopMailNotification(string loginKey, GalleVio.MailUnsubscribeConfig config) {
            base.Channel.StopMailNotification(loginKey, config);
        }
        
        public GalleVio.AdminInfo GetUserLocation(string loginKey) {
            return base.Channel.GetUserLocation(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.FloorPlanInfo> GetFloorPlanInfos(string loginKey, bool withAccessableUser, System.Collections.Generic.List<Ralvero.Common.UI.LatLng> latlngs) {
            return base.Channel.GetFloorPlanInfos(loginKey, withAccessableUser, latlngs);
        }
        
        public void UpdateFloorPlanInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.FloorPlanInfo> infos) {
            base.Channel.UpdateFloorPlanInfos(loginKey, infos);
        }
        
        public void DeleteFloorPlanInfos(string loginKey, System.Collections.Generic.List<string> ids) {
            base.Channel.DeleteFloorPlanInfos(loginKey, ids);
        }
        
        public void AddCuttingChipsChange(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.CuttingChipsChange> cuttingChipsChanges) {
            base.Channel.AddCuttingChipsChange(loginKey, cuttingChipsChanges);
        }
        
        public void AddProductionVolumeForStartBarcode(string loginKey, GalleVio.AzureDb.ProductionVolumeForStartBarcode productionVolume) {
            base.Channel.AddProductionVolumeForStartBarcode(loginKey, productionVolume);
        }
        
        public void AddProductionVolumeForExitBarcode(string loginKey, GalleVio.AzureDb.ProductionVolumeForExitBarcode productionVolume) {
            base.Channel.AddProductionVolumeForExitBarcode(loginKey, productionVolume);
        }
        
        public void AddProductionVolumesForProcessEnd(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProductionVolumeForProcessEnd> productionVolumes) {
            base.Channel.AddProductionVolumesForProcessEnd(loginKey, productionVolumes);
        }
        
        public System.IO.Stream GetDebugActionStream(string loginKey, string actionKey, System.Collections.Generic.List<object> args) {
            return base.Channel.GetDebugActionStream(loginKey, actionKey, args);
        }
        
        public void AddUsageInfoAddress(string loginKey, string address) {
            base.Channel.AddUsageInfoAddress(loginKey, address);
        }
        
        public void EditUsageInfoSendInfo(string loginKey, GalleVio.SqlServerModel.UsageMailSendInfo info) {
            base.Channel.EditUsageInfoSendInfo(loginKey, info);
        }
        
        public void RemoveUsageInfoSendInfo(string loginKey, GalleVio.SqlServerModel.UsageMailSendInfo info) {
            base.Channel.RemoveUsageInfoSendInfo(loginKey, info);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.UsageMailSendInfo> GetUsageInfoSendInfo(string loginKey) {
            return base.Channel.GetUsageInfoSendInfo(loginKey);
        }
        
        public void SetMcTargetOperationRate(string loginKey, string mcId, double targetOperationRate) {
            base.Channel.SetMcTargetOperationRate(loginKey, mcId, targetOperationRate);
        }
        
        public double GetMcTargetOperationRate(string loginKey, string mcId) {
            return base.Channel.GetMcTargetOperationRate(loginKey, mcId);
        }
        
        public System.Collections.Generic.Dictionary<string, double> GetMcTargetOperationRates(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetMcTargetOperationRates(loginKey, mcIds);
        }
        
        public System.Collections.Generic.List<GalleVio.UsageInfo> SearchUsageInfos(string loginKey, System.DateTime start, System.DateTime end) {
            return base.Channel.SearchUsageInfos(loginKey, start, end);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcDuplication(string loginKey, GalleVio.MachineInfoKey key) {
            return base.Channel.GetMcDuplication(loginKey, key);
        }
        
        public void SetMcDuplicationChecked(string loginKey, GalleVio.MachineInfoKey key, bool checkedP) {
            base.Channel.SetMcDuplicationChecked(loginKey, key, checkedP);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> GetPartsNumList2(string loginKey, System.DateTime beginDate) {
            return base.Channel.GetPartsNumList2(loginKey, beginDate);
        }
        
        public void WritePcOsInfo(string loginKey, GalleVio.SqlServerModel.PcOsInfos info) {
            base.Channel.WritePcOsInfo(loginKey, info);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.PcOsInfos> ReadPcOsInfo(string loginKey, System.DateTime startDate) {
            return base.Channel.ReadPcOsInfo(loginKey, startDate);
        }
        
        public System.Collections.Generic.List<string> GetAuthorizedDomainList(string loginKey) {
            return base.Channel.GetAuthorizedDomainList(loginKey);
        }
        
        public void DeleteMcProcess(string loginKey, GalleVio.DeleteProcessType type, string mcId) {
            base.Channel.DeleteMcProcess(loginKey, type, mcId);
        }
        
        public void DeleteMcProcessWithSpan(string loginKey, GalleVio.DeleteProcessType type, string mcId, System.DateTime start, System.DateTime end) {
            base.Channel.DeleteMcProcessWithSpan(loginKey, type, mcId, start, end);
        }
        
        public void SendDeleteRequest(string loginKey, string mcId) {
            base.Channel.SendDeleteRequest(loginKey, mcId);
        }
        
        public void DeleteMachine(string loginKey, string mcId) {
            base.Channel.DeleteMachine(loginKey, mcId);
        }
        
        public GalleVio.LoadViews.LoadViewData GetLoadViewData(string loginKey, GalleVio.LoadViews.LoadViewsArgs args) {
            return base.Channel.GetLoadViewData(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.UserOperation> GetMyOperations(string loginKey, System.DateTime begin, System.DateTime end) {
            return base.Channel.GetMyOperations(loginKey, begin, end);
        }
        
        public void DeleteUserInfo(string loginKey, System.Collections.Generic.List<string> authKey) {
            base.Channel.DeleteUserInfo(loginKey, authKey);
        }
        
        public void DeleteUserInfoViewer(string loginKey) {
            base.Channel.DeleteUserInfoViewer(loginKey);
        }
        
        public void DeleteWorkerId(string loginKey, System.DateTime begin, System.DateTime end, string workerId) {
            base.Channel.DeleteWorkerId(loginKey, begin, end, workerId);
        }
        
        public void DeleteWorkerIdByUserName(string loginKey, System.DateTime begin, System.DateTime end, string workerId, string userName) {
            base.Channel.DeleteWorkerIdByUserName(loginKey, begin, end, workerId, userName);
        }
        
        public void EditAccountAttribute(string loginKey, System.Collections.Generic.List<GalleVio.AdminInfo> infoList) {
            base.Channel.EditAccountAttribute(loginKey, infoList);
        }
        
        public void EditMachineryAttribute(string loginKey, System.Collections.Generic.List<GalleVio.MachineInfoKey> infoKeys) {
            base.Channel.EditMachineryAttribute(loginKey, infoKeys);
        }
        
        public GalleVio.Enums.MachineryAttributeType GetMachineAttribute(string loginKey, string mcId) {
            return base.Channel.GetMachineAttribute(loginKey, mcId);
        }
        
        public bool GetEventHubEnabled(string loginKey) {
            return base.Channel.GetEventHubEnabled(loginKey);
        }
        
        public bool CheckMcAddable(string loginKey) {
            return base.Channel.CheckMcAddable(loginKey);
        }
        
        public void AcceptDataAttribute(string loginKey, int id, int userNo) {
            base.Channel.AcceptDataAttribute(loginKey, id, userNo);
        }
        
        public void AcceptAdminDataAttribute(string loginKey, int id, string adminKey) {
            base.Channel.AcceptAdminDataAttribute(loginKey, id, adminKey);
        }
        
        public void AddDataAttribute(string loginKey, GalleVio.SqlServerModel.DataAttributeInfo info) {
            base.Channel.AddDataAttribute(loginKey, info);
        }
        
        public void DeleteDataAttribute(string loginKey, GalleVio.SqlServerModel.DataAttributeInfo info) {
            base.Channel.DeleteDataAttribute(loginKey, info);
        }
        
        public void DeleteDataShare(string loginKey, int deleteId) {
            base.Channel.DeleteDataShare(loginKey, deleteId);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.DataAttributeInfo> GetDataAttributeInfos(string loginKey) {
            return base.Channel.GetDataAttributeInfos(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.DataAttributeInfo> GetAllDataAttributeInfos(string loginKey) {
            return base.Channel.GetAllDataAttributeInfos(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.SqlServerModel.ShareAttributeInfo> GetDataShareList(string loginKey) {
            return base.Channel.GetDataShareList(loginKey);
        }
        
        public GalleVio.SqlServerModel.ShareAttributeInfo GetDataShareInfo(string loginKey, int id) {
            return base.Channel.GetDataShareInfo(loginKey, id);
        }
        
        public void RequestDataShare(string loginKey, GalleVio.SqlServerModel.ShareAttributeInfo attInfo) {
            base.Channel.RequestDataShare(loginKey, attInfo);
        }
        
        public void AddAlarm(string loginKey, System.Collections.Generic.List<string> alarmStr) {
            base.Channel.AddAlarm(loginKey, alarmStr);
        }
        
        public void AddPcOffAlarmByInfoList(string loginKey, System.Collections.Generic.List<GalleVio.Mobile.AlarmInfo> alarmInfo) {
            base.Channel.AddPcOffAlarmByInfoList(loginKey, alarmInfo);
        }
        
        public System.Collections.Generic.Dictionary<string, GalleVio.Mobile.AlarmInfo> GetAlarmInfoAll(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetAlarmInfoAll(loginKey, mcIds);
        }
        
        public void AddMc(string loginKey, System.Collections.Generic.List<string> mc) {
            base.Channel.AddMc(loginKey, mc);
        }
        
        public void AddMc2(string loginKey, GalleVio.MachineInfoKey mc) {
            base.Channel.AddMc2(loginKey, mc);
        }
        
        public void AddUpdateValidList(string loginKey, System.Collections.Generic.List<string> mcIds) {
            base.Channel.AddUpdateValidList(loginKey, mcIds);
        }
        
        public void DeleteToolManageFile(string loginKey, string mcId) {
            base.Channel.DeleteToolManageFile(loginKey, mcId);
        }
        
        public void EndToolManageLock(string loginKey, string mcId) {
            base.Channel.EndToolManageLock(loginKey, mcId);
        }
        
        public bool EndToolManageLock2(string loginKey, GalleVio.ToolManageLockInfo lockInfo) {
            return base.Channel.EndToolManageLock2(loginKey, lockInfo);
        }
        
        public string GetDbMasterId(string loginKey) {
            return base.Channel.GetDbMasterId(loginKey);
        }
        
        public string GetDbSuperUserId(string loginKey) {
            return base.Channel.GetDbSuperUserId(loginKey);
        }
        
        public System.Collections.Generic.List<string> GetDirectories(string loginKey, string path, string searchPtn, bool isRedirect) {
            return base.Channel.GetDirectories(loginKey, path, searchPtn, isRedirect);
        }
        
        public System.Collections.Generic.List<GalleVio.DriveInfo> GetDriveInfo(string loginKey) {
            return base.Channel.GetDriveInfo(loginKey);
        }
        
        public System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> GetEditMcList(string loginKey) {
            return base.Channel.GetEditMcList(loginKey);
        }
        
        public System.Collections.Generic.Dictionary<int, string> GetEditMcTypeList(string loginKey) {
            return base.Channel.GetEditMcTypeList(loginKey);
        }
        
        public System.Collections.Generic.Dictionary<int, string> GetEditToolTypeList(string loginKey) {
            return base.Channel.GetEditToolTypeList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileInfo> GetFileInfos(string loginKey, System.Collections.Generic.List<string> paths, bool isRedirect) {
            return base.Channel.GetFileInfos(loginKey, paths, isRedirect);
        }
        
        public System.Collections.Generic.List<System.Collections.Generic.List<string>> GetMcList(string loginKey, bool myCompanyOnly) {
            return base.Channel.GetMcList(loginKey, myCompanyOnly);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcKeyList(string loginKey, bool myCompanyOnly) {
            return base.Channel.GetMcKeyList(loginKey, myCompanyOnly);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcKeyListWithMcArgs(string loginKey, GalleVio.GetMcArgs args) {
            return base.Channel.GetMcKeyListWithMcArgs(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcKeyListForToolMaker(string loginKey, GalleVio.GetMcArgs args) {
            return base.Channel.GetMcKeyListForToolMaker(loginKey, args);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoLite> GetMcInfoLites(string loginKey, GalleVio.GetMcLiteArgs args) {
            return base.Channel.GetMcInfoLites(loginKey, args);
        }
        
        public System.Collections.Generic.List<string> GetMcTypeList(string loginKey) {
            return base.Channel.GetMcTypeList(loginKey);
        }
        
        public System.Collections.Generic.Dictionary<string, int> GetOperations(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetOperations(loginKey, mcIds);
        }
        
        public System.Collections.Generic.Dictionary<string, int> GetElapsedTimes(string loginKey, System.Collections.Generic.List<string> mcIds) {
            return base.Channel.GetElapsedTimes(loginKey, mcIds);
        }
        
        public System.Collections.Generic.List<string> GetToolTypeList(string loginKey) {
            return base.Channel.GetToolTypeList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadFiles(string loginKey, System.Collections.Generic.List<string> paths, bool isRedirect) {
            return base.Channel.ReadFiles(loginKey, paths, isRedirect);
        }
        
        public void UpdatePcAuthentication(string loginKey, GalleVio.PcAuthenticationInfo info) {
            base.Channel.UpdatePcAuthentication(loginKey, info);
        }
        
        public GalleVio.ServerFileReadData2 ReadToolManageFile(string loginKey, string mcId) {
            return base.Channel.ReadToolManageFile(loginKey, mcId);
        }
        
        public GalleVio.ServerFileReadData2 ReadLatestToolFile(string loginKey, string mcId) {
            return base.Channel.ReadLatestToolFile(loginKey, mcId);
        }
        
        public System.Collections.Generic.List<System.Version> ReadUpdateInfo(string loginKey, string softName) {
            return base.Channel.ReadUpdateInfo(loginKey, softName);
        }
        
        public System.Collections.Generic.List<System.Collections.Generic.List<string>> ReadUpdateValidList(string loginKey) {
            return base.Channel.ReadUpdateValidList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.MachineInfoKey> ReadUpdateValidKeyList(string loginKey) {
            return base.Channel.ReadUpdateValidKeyList(loginKey);
        }
        
        public void RemoveUpdateInfo(string loginKey, string softName, System.Version version) {
            base.Channel.RemoveUpdateInfo(loginKey, softName, version);
        }
        
        public void ClearUpdateInfo(string loginKey, string softName) {
            base.Channel.ClearUpdateInfo(loginKey, softName);
        }
        
        public void RemoveUpdateValidList(string loginKey, System.Collections.Generic.List<string> mcIds) {
            base.Channel.RemoveUpdateValidList(loginKey, mcIds);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileInfo> SearchFileInfos(string loginKey, string path, bool isRedirect, bool recursive) {
            return base.Channel.SearchFileInfos(loginKey, path, isRedirect, recursive);
        }
        
        public void SetEditMcList(string loginKey, System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> values) {
            base.Channel.SetEditMcList(loginKey, values);
        }
        
        public void SetEditMcTypeList(string loginKey, System.Collections.Generic.Dictionary<int, string> values) {
            base.Channel.SetEditMcTypeList(loginKey, values);
        }
        
        public void SetEditToolTypeList(string loginKey, System.Collections.Generic.Dictionary<int, string> values) {
            base.Channel.SetEditToolTypeList(loginKey, values);
        }
        
        public void StartToolManageLock(string loginKey, string mcId) {
            base.Channel.StartToolManageLock(loginKey, mcId);
        }
        
        public bool StartToolManageLock2(string loginKey, GalleVio.ToolManageLockInfo lockInfo) {
            return base.Channel.StartToolManageLock2(loginKey, lockInfo);
        }
        
        public bool ToolManageLocked(string loginKey, string mcId) {
            return base.Channel.ToolManageLocked(loginKey, mcId);
        }
        
        public void WriteDbOperation(string loginKey, string machineId, int operation) {
            base.Channel.WriteDbOperation(loginKey, machineId, operation);
        }
        
        public void WriteDbOperationWithPcName(string loginKey, string machineId, int operation, string pcName) {
            base.Channel.WriteDbOperationWithPcName(loginKey, machineId, operation, pcName);
        }
        
        public void SetMcRealtimeState(string loginKey, GalleVio.McReaitimeState state) {
            base.Channel.SetMcRealtimeState(loginKey, state);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileInfo> WriteFiles(string loginKey, System.Collections.Generic.List<GalleVio.ServerFileWriteData> fileDataList) {
            return base.Channel.WriteFiles(loginKey, fileDataList);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileInfo> WriteFilesRedirect(string loginKey, System.Collections.Generic.List<GalleVio.ServerFileWriteData> fileDataList, bool doRedirect) {
            return base.Channel.WriteFilesRedirect(loginKey, fileDataList, doRedirect);
        }
        
        public GalleVio.ServerFileInfo WriteFoaFile(string loginKey, GalleVio.ServerFileWriteData fileData) {
            return base.Channel.WriteFoaFile(loginKey, fileData);
        }
        
        public bool WriteToolManageFile(string loginKey, string mcId, GalleVio.ServerFileWriteData fileData) {
            return base.Channel.WriteToolManageFile(loginKey, mcId, fileData);
        }
        
        public void WriteUpdateInfo(string loginKey, string softName, string softVer) {
            base.Channel.WriteUpdateInfo(loginKey, softName, softVer);
        }
        
        public System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadDriverFolder(string loginKey, string targetFolder) {
            return base.Channel.ReadDriverFolder(loginKey, targetFolder);
        }
        
        public System.Collections.Generic.List<GalleVio.DriverInfo> ReadDriverListFile(string loginKey) {
            return base.Channel.ReadDriverListFile(loginKey);
        }
        
        public System.Collections.Generic.List<string> GetDriverFileList(string loginKey) {
            return base.Channel.GetDriverFileList(loginKey);
        }
        
        public void ClearWorkId(string loginKey, string mcId) {
            base.Channel.ClearWorkId(loginKey, mcId);
        }
        
        public void UpdateWorkId(string loginKey, string mcId, string workId) {
            base.Channel.UpdateWorkId(loginKey, mcId, workId);
        }
        
        public void WriteDriverListFile(string loginKey, System.Collections.Generic.List<GalleVio.DriverInfo> infos) {
            base.Channel.WriteDriverListFile(loginKey, infos);
        }
        
        public GalleVio.BaseWorkIdDb ReadWorkId(string loginKey, string mcId) {
            return base.Channel.ReadWorkId(loginKey, mcId);
        }
        
        public void UpdateDevice(string loginKey, string idfv, string token) {
            base.Channel.UpdateDevice(loginKey, idfv, token);
        }
        
        public GalleVio.Mobile.NotificationSetting GetAlarmNotificationSetting(string loginKey, string idfv, string mcid) {
            return base.Channel.GetAlarmNotificationSetting(loginKey, idfv, mcid);
        }
        
        public void UpdateAlarmNotificationSetting(string loginKey, GalleVio.Mobile.NotificationSetting setting) {
            base.Channel.UpdateAlarmNotificationSetting(loginKey, setting);
        }
        
        public System.Collections.Generic.List<GalleVio.Mobile.AlarmInfo> GetAlarmInfo(string loginKey, string idfv, System.Collections.Generic.List<string> mcids) {
            return base.Channel.GetAlarmInfo(loginKey, idfv, mcids);
        }
        
        public void BulkUpdateAlarmNotificationSetting(string loginKey, string idfv, System.Collections.Generic.List<string> mcIds) {
            base.Channel.BulkUpdateAlarmNotificationSetting(loginKey, idfv, mcIds);
        }
        
        public System.DateTime SnoozeNotification(string loginKey, string idfv, string mcid, System.TimeSpan span) {
            return base.Channel.SnoozeNotification(loginKey, idfv, mcid, span);
        }
        
        public void UpdateDwhCuttingConditions(string loginKey, System.Collections.Generic.List<object> conditions) {
            base.Channel.UpdateDwhCuttingConditions(loginKey, conditions);
        }
        
        public GalleVio.DbResult UpdateDwhCuttingConditions2(string loginKey, System.Collections.Generic.List<object> conditions) {
            return base.Channel.UpdateDwhCuttingConditions2(loginKey, conditions);
        }
        
        public GalleVio.DbResult UpdateDwhWeldingConditions(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.WeldingCondition> conditions) {
            return base.Channel.UpdateDwhWeldingConditions(loginKey, conditions);
        }
        
        public void UpdateDwhAlarms(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.Alarm> alarms) {
            base.Channel.UpdateDwhAlarms(loginKey, alarms);
        }
        
        public void UpdateDwhAggregate(string loginKey, GalleVio.AzureDb.Aggregate aggregate) {
            base.Channel.UpdateDwhAggregate(loginKey, aggregate);
        }
        
        public void UpdateDwhProcessEnd(string loginKey, GalleVio.AzureDb.ProcessEnd processEnd) {
            base.Channel.UpdateDwhProcessEnd(loginKey, processEnd);
        }
        
        public void UpdateDwhProcessEnds(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessEnd> processEnds) {
            base.Channel.UpdateDwhProcessEnds(loginKey, processEnds);
        }
        
        public void UpdateDwhProcessPause(string loginKey, GalleVio.AzureDb.ProcessPause processPause) {
            base.Channel.UpdateDwhProcessPause(loginKey, processPause);
        }
        
        public void UpdateDwhProcessPauses(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessPause> processPauses) {
            base.Channel.UpdateDwhProcessPauses(loginKey, processPauses);
        }
        
        public void UpdateDwhProcessStops(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessStop> processStops) {
            base.Channel.UpdateDwhProcessStops(loginKey, processStops);
        }
        
        public void UpdateDwhAiAlarms(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.AiAlarm> aiAlarms) {
            base.Channel.UpdateDwhAiAlarms(loginKey, aiAlarms);
        }
        
        public void UpdateDwhProcessRecords(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessRecord> items) {
            base.Channel.UpdateDwhProcessRecords(loginKey, items);
        }
        
        public void UpdateDwhMeasStartEnd(string loginKey, GalleVio.AzureDb.MeasStartEnd measStartEnd) {
            base.Channel.UpdateDwhMeasStartEnd(loginKey, measStartEnd);
        }
        
        public void UpdateDwhMeasStartEnds(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.MeasStartEnd> measStartEnds) {
            base.Channel.UpdateDwhMeasStartEnds(loginKey, measStartEnds);
        }
        
        public void UpdateDwhAggProcessData(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.AggProcessData> measStartEnd) {
            base.Channel.UpdateDwhAggProcessData(loginKey, measStartEnd);
        }
        
        public void UpdateDwhUserOperations(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.UserOperation> userOperations) {
            base.Channel.UpdateDwhUserOperations(loginKey, userOperations);
        }
        
        public void AggregateDailyData(string loginKey, GalleVio.AzureDb.AggregateType type, string mcId, System.DateTime start, System.DateTime end) {
            base.Channel.AggregateDailyData(loginKey, type, mcId, start, end);
        }
        
        public void RequestPcToken(string loginKey, GalleVio.PcAuthenticationRequestInfo info) {
            base.Channel.RequestPcToken(loginKey, info);
        }
        
        public string AuthenticatePc(string loginKey, string pcToken, string pcKey) {
            return base.Channel.AuthenticatePc(loginKey, pcToken, pcKey);
        }
        
        public void SetAccessLevel(string loginKey, GalleVio.AccessLevelSetInfo info) {
            base.Channel.SetAccessLevel(loginKey, info);
        }
        
        public void ApprovePcAuthentication(string loginKey, string encryptedToken) {
            base.Channel.ApprovePcAuthentication(loginKey, encryptedToken);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ProcessStart> SearchDwhProcessStart(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessStartSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhProcessStart(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.WeldingCondition> SearchDwhWeldingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.WeldingConditionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhWeldingCondition(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.LatestWeldingCondition> SearchDwhLatestWeldingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.WeldingConditionSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhLatestWeldingCondition(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.CuttingChipsChange> SearchDwhCuttingChipsChange(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingChipsChangeSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhCuttingChipsChange(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ProductionVolume> SearchDwhProductionVolume(string loginKey, GalleVio.AzureDb.SearchConditions.ProductionVolumeSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhProductionVolume(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.Alarm> SearchDwhAlarm2(string loginKey, GalleVio.AzureDb.SearchConditions.AlarmSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhAlarm2(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.Aggregate> SearchDwhAggregate2(string loginKey, GalleVio.AzureDb.SearchConditions.AggregateSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhAggregate2(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ProcessEnd> SearchDwhProcessEnd2(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhProcessEnd2(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ProcessPause> SearchDwhProcessPause2(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessPauseSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhProcessPause2(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ProcessStop> SearchDwhProcessStop(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessStopSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhProcessStop(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.AiAlarm> SearchDwhAiAlarm(string loginKey, GalleVio.AzureDb.SearchConditions.AiAlarmSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhAiAlarm(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.Photo> SearchDwhPhoto(string loginKey, GalleVio.AzureDb.SearchConditions.PhotoSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhPhoto(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ConsumableChange> SearchDwhConsumableChange(string loginKey, GalleVio.AzureDb.ConsumableChangeSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhConsumableChange(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.ProcessRecord> SearchDwhProcessRecord(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessRecordSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhProcessRecord(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.McIndicatorData> SearchDwhMcIndicatorData(string loginKey, GalleVio.AzureDb.SearchConditions.McIndicatorDataSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhMcIndicatorData(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.MeasStartEnd> SearchDwhMeasStartEnd2(string loginKey, GalleVio.AzureDb.SearchConditions.MeasStartEndSearchCondition condition, int limit, int offset) {
            return base.Channel.SearchDwhMeasStartEnd2(loginKey, condition, limit, offset);
        }
        
        public GalleVio.SearchResult<GalleVio.AzureDb.UserOperation> SearchDwhUserOperation(string loginKey, GalleVio.AzureDb.SearchConditions.UserOperationSearchCondition condition) {
            return base.Channel.SearchDwhUserOperation(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.AdminInfo> GetEditAdminList(string loginKey) {
            return base.Channel.GetEditAdminList(loginKey);
        }
        
        public void SetEditAdminList(string loginKey, System.Collections.Generic.List<GalleVio.AdminInfo> admins, System.Collections.Generic.List<string> removedOperationUsers) {
            base.Channel.SetEditAdminList(loginKey, admins, removedOperationUsers);
        }
        
        public System.Collections.Generic.List<GalleVio.PersonalInfo> GetPersonalInfos(string loginKey) {
            return base.Channel.GetPersonalInfos(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.PersonalInfo> GetAllPersonalInfos(string loginKey) {
            return base.Channel.GetAllPersonalInfos(loginKey);
        }
        
        public GalleVio.PublicLoginInfo GetLoginInfo(string loginKey) {
            return base.Channel.GetLoginInfo(loginKey);
        }
        
        public GalleVio.AdminInfo GetEditAdmin(string loginKey) {
            return base.Channel.GetEditAdmin(loginKey);
        }
        
        public void SetEditAdmin(string loginKey, GalleVio.AdminInfo adminInfo) {
            base.Channel.SetEditAdmin(loginKey, adminInfo);
        }
        
        public System.Collections.Generic.List<GalleVio.PcAuthenticationInfo> GetEditPcAuthenticationList(string loginKey) {
            return base.Channel.GetEditPcAuthenticationList(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.PcAuthenticationInfo> GetAllPcAuthenticationList(string loginKey) {
            return base.Channel.GetAllPcAuthenticationList(loginKey);
        }
        
        public void DeapprovePcAuthentication(string loginKey, System.Collections.Generic.List<string> pcAuthenticationKeys) {
            base.Channel.DeapprovePcAuthentication(loginKey, pcAuthenticationKeys);
        }
        
        public void CreateAndSendReport(string loginKey, System.Collections.Generic.Dictionary<GalleVio.ReportSendInfoKey, System.Collections.Generic.List<string>> factoryMcids, System.DateTime targetDate, System.Collections.Generic.List<string> addresses) {
            base.Channel.CreateAndSendReport(loginKey, factoryMcids, targetDate, addresses);
        }
        
        public void SetReportAddreses(string loginKey, System.Collections.Generic.List<GalleVio.ReportSendInfo> values) {
            base.Channel.SetReportAddreses(loginKey, values);
        }
        
        public System.Collections.Generic.List<GalleVio.ReportSendInfo> GetReportAddreses(string loginKey) {
            return base.Channel.GetReportAddreses(loginKey);
        }
        
        public GalleVio.SearchResult<GalleVio.ViewerLoginSummary> GetViewerLoginHistory(string loginKey, System.DateTime fromDate, System.DateTime toDate) {
            return base.Channel.GetViewerLoginHistory(loginKey, fromDate, toDate);
        }
        
        public GalleVio.SearchResult<GalleVio.ViewerLoginSummaryDaily> GetViewerLoginHistoryDaily(string loginKey, System.DateTime fromDate, System.DateTime toDate) {
            return base.Channel.GetViewerLoginHistoryDaily(loginKey, fromDate, toDate);
        }
        
        public GalleVio.SearchResult<GalleVio.ViewerLoginSummaryDaily> GetViewerLoginHistoryDailyUtc(string loginKey, System.DateTime fromDate, System.DateTime toDate, System.TimeZoneInfo timeZone) {
            return base.Channel.GetViewerLoginHistoryDailyUtc(loginKey, fromDate, toDate, timeZone);
        }
        
        public GalleVio.SearchResult<GalleVio.ViewerLoginSummaryDaily> GetViewerLoginHistoryDailyUtc2(string loginKey, System.DateTime fromDate, System.DateTime toDate, string timeZoneStr) {
            return base.Channel.GetViewerLoginHistoryDailyUtc2(loginKey, fromDate, toDate, timeZoneStr);
        }
        
        public GalleVio.ServerInfo GetServerInfo(string loginKey) {
            return base.Channel.GetServerInfo(loginKey);
        }
        
        public System.Collections.Generic.List<GalleVio.PipeProcessInfo> SearchDwhProcessList(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition) {
            return base.Channel.SearchDwhProcessList(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.ProcessEnd> SearchDwhProcessEndTimes(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition, GalleVio.PipeProcessInfo processInfo) {
            return base.Channel.SearchDwhProcessEndTimes(loginKey, condition, processInfo);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.ProcessEnd> SearchEndTimesNonProcessFilter(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition) {
            return base.Channel.SearchEndTimesNonProcessFilter(loginKey, condition);
        }
        
        public System.Collections.Generic.List<string> SearchDwhWorkPartsNoList(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition) {
            return base.Channel.SearchDwhWorkPartsNoList(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.PipeProcessInfo> SearchDwhProcessInfoList(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition) {
            return base.Channel.SearchDwhProcessInfoList(loginKey, condition);
        }
        
        public System.Collections.Generic.List<GalleVio.AzureDb.ProcessTimeInfo> GetProcessEstimatedTime(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessInfoKey> key) {
            return base.Channel.GetProcessEstimatedTime(loginKey, key);
        }
        
        public bool GetIsInternalConnection(string loginKey) {
            return base.Channel.GetIsInternalConnection(loginKey);
        }
        
        public void SetWindowsUpdateValidList(string loginKey, System.Collections.Generic.Dictionary<bool, string> values, bool isDelete) {
            base.Channel.SetWindowsUpdateValidList(loginKey, values, isDelete);
        }
    }
}
