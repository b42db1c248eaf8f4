namespace Ralvero.Valvario.TORDAVEX.MainServiceReference {
    // The service contract of the central server, one operation for each method of the generated MainServiceClient.
    // Generated from MainServiceClient.cs; operation names, actions and namespace are the WCF defaults (http://tempuri.org/).
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Name="IMainService", ConfigurationName="MainServiceReference.IMainService")]
    public interface IMainService {
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMcIndicatorData(string loginKey, GalleVio.ServiceArgses.UpdateMcIndicatorDataArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void StopMailNotificationSnooze(string loginKey, System.Guid id);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMajorTypeSupport> GetEditMachineMajorTypeSupports(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditMachineMajorTypeSupports(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMajorTypeSupport> items);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineMajorType> GetSupportMachineMajorTypes(string loginKey, System.Collections.Generic.List<GalleVio.MachineMajorType> types);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadServoViewerFiles(string loginKey, GalleVio.ServiceArgses.ReadServoViewerFilesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadKelgenSdmFiles(string loginKey, GalleVio.ServiceArgses.ReadKelgenSdmFilesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.VibrationAnalysisData> SearchVibrationAnalysisData(string loginKey, GalleVio.ServiceArgses.VibrationAnalysisDataSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateVibrationAnalysisData(string loginKey, GalleVio.ServiceArgses.UpdateVibrationAnalysisDataArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WakeUpRemoteSupportForMyMc(string loginKey, GalleVio.RemoteSupportFunc.WakeUpRemoteSupportForMyMcArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetConsumable(string loginKey, GalleVio.ServiceArgses.SetConsumableArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetConsumableResult GetConsumable(string loginKey, GalleVio.ServiceArgses.GetConsumableArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ResetConsumable(string loginKey, GalleVio.ServiceArgses.ResetConsumableArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void PreResetConsumable(string loginKey, GalleVio.ServiceArgses.PreResetConsumableArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetConsumableResetImageResult GetConsumableResetImage(string loginKey, GalleVio.ServiceArgses.GetConsumableResetImageArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMcToolWearRate(string loginKey, GalleVio.ServiceArgses.UpdateMcToolWearRateArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.McToolWearRate> SearchMcToolWearRate(string loginKey, GalleVio.ServiceArgses.SearchMcToolWearRateArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMachinerySchedule(string loginKey, GalleVio.ServiceArgses.UpdateMachineryScheduleArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.MachinerySchedule> SearchMachinerySchedule(string loginKey, GalleVio.ServiceArgses.SearchMachineryScheduleArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AggregateProcessStopDbs(string loginKey, GalleVio.ServiceArgses.AggProcessStopArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.AggregateProcessStop> SearchAggregateProcessStop(string loginKey, GalleVio.ServiceArgses.SearchAggProcessStopArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.TransferLinkInfo> SearchTransferLinkInfo(string loginKey, GalleVio.ServiceArgses.SearchTransferLinkInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateTransferLinkInfo(string loginKey, GalleVio.ServiceArgses.UpdateTransferLinkInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteTransferLinkInfo(string loginKey, GalleVio.ServiceArgses.DeleteTransferLinkInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateTransferState(string loginKey, GalleVio.ServiceArgses.UpdateTransferStateArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.TransferRobotArmStateInfo> SearchTransferState(string loginKey, GalleVio.ServiceArgses.SearchTransferStateArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendTransferRobotAction(string loginKey, GalleVio.ServiceArgses.SendTransferRobotActionArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.TransferRobots.TransferRobotScheduleInfos GetTransferRobotScheduleInfos(string loginKey, GalleVio.ServiceArgses.GetTransferRobotScheduleInfosArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetTransferRobotAlarmInfo(string loginKey, GalleVio.ServiceArgses.SetTransferRobotAlarmInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.SensingToolSetting> SearchSensingToolSettings(string loginKey, GalleVio.ServiceArgses.SearchSensingToolSettingArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateSensingToolSettings(string loginKey, GalleVio.ServiceArgses.UpdateSensingToolSettingArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteSensingToolSettings(string loginKey, GalleVio.ServiceArgses.DeleteSensingToolSettingArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddCraneInspection(string loginKey, GalleVio.AzureDb.CraneInspection item);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.AzureDb.CraneInspection GetLastCraneInspection(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateCraneInspection(string loginKey, GalleVio.AzureDb.CraneInspection item);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendCraneInspectionMail(string loginKey, System.Collections.Generic.List<string> inspectionIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.CraneInspection> SearchCraneInspection(string loginKey, GalleVio.AzureDb.CraneInspectionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerConfigs.AiAutoRecreateConfig GetAiAutoRecreateConfig(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetAiAutoRecreateConfig(string loginKey, GalleVio.ServerConfigs.AiAutoRecreateConfig config);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerConfigs.AiAbnormalityTrendConfig GetAiAbnormalityTrendConfig(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.AbnormalChipFragPrgInfo> SearchAbnormalChipFragPrgInfoDbs(string loginKey, GalleVio.ServiceArgses.SearchAbnormalChipFragArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateAbnormalChipFragPrgInfoDbs(string loginKey, GalleVio.ServiceArgses.UpdateAbnormalChipFragArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteAbnormalChipFragPrgInfoDbs(string loginKey, GalleVio.ServiceArgses.DeleteAbnormalChipFragArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.MailGroupInfo> GetMailGroupInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.MailGroupEditRequest GetMailGroupEditRequest(string loginKey, string token);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.CheckMailGroupEditRequestSrcStatusResult CheckMailGroupEditRequestSrcStatus(string loginKey, string requestId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ApproveMailGroupEditRequest(string loginKey, string requestId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMailGroupInfo(string loginKey, GalleVio.SqlServerModel.MailGroupInfo groupInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditOrDeleteMailGroupInfo(string loginKey, GalleVio.SqlServerModel.MailGroupEditRequest request);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolWearConfig> GetToolWearConfigs(string loginKey, GalleVio.ServiceArgses.GetToolWearConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateToolWearConfigs(string loginKey, GalleVio.ServiceArgses.UpdateToolWearConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteToolWearConfigs(string loginKey, GalleVio.ServiceArgses.DeleteToolWearConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ChipDetectionConfig> GetChipDetectionConfigs(string loginKey, GalleVio.ServiceArgses.GetChipDetectionConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateChipDetectionConfigs(string loginKey, GalleVio.ServiceArgses.UpdateChipDetectionConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteChipDetectionConfigs(string loginKey, GalleVio.ServiceArgses.DeleteChipDetectionConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ImageAiAlarmConfig> GetImageAiAlarmConfigs(string loginKey, GalleVio.ServiceArgses.GetImageAiAlarmConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateImageAiAlarmConfigs(string loginKey, GalleVio.ServiceArgses.UpdateImageAiAlarmConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteImageAiAlarmConfigs(string loginKey, GalleVio.ServiceArgses.DeleteImageAiAlarmConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void StartImageAiLearning(string loginKey, GalleVio.ServiceArgses.StartImageAiLearningArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void CancelImageAiLearning(string loginKey, string configId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ImageAiAlarmResult> GetImageAiAlarmResults(string loginKey, GalleVio.ServiceArgses.GetImageAiAlarmResultsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ImageAiAlarmResultItemData> GetImageAiAlarmResultItemData(string loginKey, GalleVio.ServiceArgses.GetImageAiAlarmResultItemDataArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.InferImageAiAlarmResult InferImageAiAlarm(string loginKey, GalleVio.ServiceArgses.InferImageAiAlarmArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDeviceInstallAppList(string loginKey, GalleVio.ServiceArgses.UpdateDeviceInstallAppListArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceInstalledApp> SearchDeviceInstallAppList(string loginKey, GalleVio.ServiceArgses.SearchDeviceInstallAppListArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId McInitialDateSetting(string loginKey, GalleVio.ServiceArgses.McInitialDateSettingArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskState<object> GetTaskStateForMcInitialDateSetting(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void NotifyTamperingDetected(string loginKey, GalleVio.ServiceArgses.NotifyTamperingDetectedArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendToolChangeConfig(string loginKey, GalleVio.ServiceArgses.SendToolChangeConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.LoggerToolConfigChangeInfo SearchToolConfigChangeInfo(string loginKey, GalleVio.ServiceArgses.SearchToolConfigChangeInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteToolConfigChangeInfo(string loginKey, GalleVio.ServiceArgses.DeleteToolConfigChangeInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<Ralvero.VALVARIO.KMLib.Work.CutResultTrendInfo> GetCutResultTrendInfos(string loginKey, GalleVio.ServiceArgses.GetCutResultTrendInfosArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetDeviceDisposal(string loginKey, GalleVio.ServiceArgses.SetDeviceDisposalArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.NotificationSetting> GetNotificationSettings(string loginKey, GalleVio.ServiceArgses.GetNotificationSettingsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetNotificationUse(string loginKey, GalleVio.ServiceArgses.SetNotificationUseArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.VerifyLoggerResult VerifyLogger(string loginKey, GalleVio.ServiceArgses.VerifyLoggerArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RegisterProcessSupplementFileAutoDelete(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void NotifySetOpcServerConfig(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteOpcServerEditedConfig(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.SubProcessTimes>> GetSubProcessTimes(string loginKey, GalleVio.KaizenApps.GetSubProcessTimesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.Ai.AutoLearningConfig GetAiAutoLearningConfig(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetAiAutoLearningConfig(string loginKey, GalleVio.Ai.AutoLearningConfig config);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.Ai.AutoLearningInfo GetAiAutoLearningInfo(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<Ralvero.Valvario.KMS.LinqToSql.AiMultiAutoLearning> GetAiMultiAutoLearnings(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetAiMultiAutoLearningConfig(string loginKey, GalleVio.Ai.MultiAutoLearningConfig config, System.Collections.Generic.List<string> reLearningMcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteAiMultiAutoLearning(string loginKey, string id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteCycleTimeData(string loginKey, GalleVio.ServiceArgses.DeleteCycleTimeAnalysisDataArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMcProgramChangeInfo(string loginKey, GalleVio.ServiceArgses.UpdatePrgChangeArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.SearchDwhMcPrgChangeResult SearchDwhMcPrgChangeHistory(string loginKey, GalleVio.ServiceArgses.SearchDwhMcPrgChangeArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMcCutPathConfig(string loginKey, GalleVio.ServiceArgses.UpdateMcCutPathConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.SearchShareOperationInfosResult SearchShareOperationInfos(string loginKey, GalleVio.ServiceArgses.SearchShareOperationInfosArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditDataShareInfo(string loginKey, GalleVio.SqlServerModel.ShareAttributeInfo editInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.AzureDb.SearchConditions.McMaintenanceItemSearchResult SearchDwhMcMaintenanceItem(string loginKey, GalleVio.AzureDb.SearchConditions.McMaintenanceItemSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcMaintenanceItem(string loginKey, GalleVio.SqlServerModel.McMaintenanceItem maintenanceItem);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcMaintenanceDocument(string loginKey, GalleVio.ServiceArgses.AddMcMaintenanceDocumentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcInspectionReport(string loginKey, GalleVio.ServiceArgses.AddMcInspectionReportArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMcMaintenanceDocument(string loginKey, string documentId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMcInspectionReport(string loginKey, string reportId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<byte> GetMcMaintenanceDocument(string loginKey, string documentId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<byte> GetMcInspectionReport(string loginKey, string reportId);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.TimeBasedMaintenance.McInspectionStartResult StartMcInspection(string loginKey, GalleVio.AzureDb.McInspection inspection);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.TimeBasedMaintenance.McInspectionCompleteResult CompleteMcInspection(string loginKey, GalleVio.AzureDb.McInspection inspection);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> Get3DPartsDataList(string loginKey, string partsNum);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddHumanDetectVideo(string loginKey, GalleVio.ServiceArgses.AddHumanDetectVideoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetHumanDetectVideoResult GetHumanDetectVideo(string loginKey, GalleVio.ServiceArgses.GetHumanDetectVideoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.WorkerWorkTimes> GetAllWorkTimes(string loginKey, GalleVio.KaizenApps.GetAllWorkTimesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.AzureDb.McAccident>> SearchDwhMcAccidents(string loginKey, GalleVio.AzureDb.SearchConditions.McAccidentSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.AzureDb.McAccidentDocumentInfo>> SearchDwhMcAccidentDocumentInfos(string loginKey, GalleVio.ServiceArgses.SearchMcAccidentDocumentInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcAccident(string loginKey, GalleVio.AzureDb.McAccident accident);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateMcAccidentResult UpdateMcAccident(string loginKey, GalleVio.ServiceArgses.UpdateMcAccidentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcAccidentDocument(string loginKey, GalleVio.ServiceArgses.AddMcAccidentDocumentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMcAccidentDocument(string loginKey, GalleVio.ServiceArgses.DeleteMcAccidentDocumentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<byte> GetMcAccidentDocument(string loginKey, GalleVio.ServiceArgses.GetMcAccidentDocumentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetMcAccidentDocumentResult GetMcAccidentDocument2(string loginKey, GalleVio.ServiceArgses.GetMcAccidentDocumentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId StartDeleteUserInfo(string loginKey, System.Collections.Generic.List<string> authKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskState<object> GetTaskStateForDeleteUserInfo(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.ExpendablePartsInfo> SearchDwhExpendablePartsInfos(string loginKey, GalleVio.AzureDb.SearchConditions.ExpendablePartsInfoSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.StoreOrRetrieveExpendablePartsResult StoreOrRetrieveExpendableParts(string loginKey, GalleVio.ServiceArgses.StoreOrRetrieveExpendablePartsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.DeleteExpendablePartsInfoResult DeleteExpendablePartsInfo(string loginKey, GalleVio.ServiceArgses.DeleteExpendablePartsInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.CheckExpendablePartsInfoEditedDateResult CheckExpendablePartsInfoEditedDate(string loginKey, GalleVio.ServiceArgses.CheckExpendablePartsInfoEditedDateArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateExpendablePartsInfoResult UpdateExpendablePartsInfo(string loginKey, GalleVio.ServiceArgses.UpdateExpendablePartsInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<byte> GetExpendablePartsSpecPdfFile(string loginKey, GalleVio.ServiceArgses.GetExpendablePartsSpecPdfFileArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhCycleTimeHistory(string loginKey, GalleVio.ServiceArgses.UpdateDwhCycleTimeHistoryArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<GalleVio.PipeProcessInfoKey, GalleVio.KaizenApps.PotentialData> SearchKaizenPotentialDataSet(string loginKey, GalleVio.KaizenApps.Search2BPotentialArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateToolConsultingInfoResult UpdateToolConsultingInfo(string loginKey, GalleVio.ServiceArgses.UpdateToolConsultingInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<Ralvero.VALVARIO.KMLib.ToolConsultings.ToolConsultingInfo> GetToolConsultingInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        Ralvero.VALVARIO.KMLib.ToolConsultings.ToolConsultingInfo GetToolConsultingInfo(string loginKey, string id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteToolConsultingInfo(string loginKey, string id);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolManufacture> GetToolManufactureForToolConsulting(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetToolConsultingMakersResult GetToolConsultingMakers(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ApproveToolConsultingInfo(string loginKey, string token);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddToolConsultingFile(string loginKey, GalleVio.ServiceArgses.AddToolConsultingFileArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoveToolConsultingFile(string loginKey, GalleVio.ServiceArgses.RemoveToolConsultingFileArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        byte[] GetToolConsultingFile(string loginKey, GalleVio.ServiceArgses.GetToolConsultingFileArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ProgramEvaluations.ProgramEvaluationFeatureConfig UpdateProgramEvaluationFeatureConfig(string loginKey, GalleVio.ServiceArgses.UpdateProgramEvaluationFeatureConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ProgramEvaluations.ProgramEvaluationFeatureConfig GetProgramEvaluationFeatureConfig(string loginKey, GalleVio.ServiceArgses.GetProgramEvaluationFeatureConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<GalleVio.PipeProcessInfo, GalleVio.ProgramEvaluations.ProgramEvaluationFeatureConfig> GetProgramEvaluationFeatureConfigs(string loginKey, GalleVio.ServiceArgses.GetProgramEvaluationFeatureConfigsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerFileReadData2 ReadMazakXmlFile(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.ChipFragAutoTuneProgressInfo GetChipFragAutoTuneProgressInfo(string loginKey, string id);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ChipFragAutoTuneProgressInfo> SearchChipFragAutoTuneProgressInfos(string loginKey, GalleVio.ServiceArgses.SearchChipFragAutoTuneProgressInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.StartChipFragAutoTuneResult StartChipFragAutoTune(string loginKey, GalleVio.ServiceArgses.StartChipFragAutoTuneArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.AbortChipFragAutoTuneResult AbortChipFragAutoTune(string loginKey, GalleVio.ServiceArgses.AbortChipFragAutoTuneArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.RetryChipFragAutoTuneResult RetryChipFragAutoTune(string loginKey, GalleVio.ServiceArgses.RetryChipFragAutoTuneArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteChipFragAutoTuneProgressInfo(string loginKey, GalleVio.ServiceArgses.WriteChipFragAutoTuneProgressInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.McProcessModelInfo> GetMcProcessModelInfos(string loginKey, GalleVio.ServiceArgses.SearchMcProcessModelInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMcProcessModel(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.McProcessModelInfo> newItems);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcProcessModelForLogger(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.McProcessModelInfo> list);
        
        [System.ServiceModel.OperationContractAttribute()]
        void TestCommunication();
        
        [System.ServiceModel.OperationContractAttribute()]
        bool TestLoginKey(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        string TalkAiChat(GalleVio.ServiceArgses.AiChatTalkArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.AiChatHistory> SearchAiChatHistory(string loginKey, GalleVio.ServiceArgses.AiChatHistorySearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteAiChatHistory(string loginKey, System.Collections.Generic.List<string> ids);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ChipDischargeExpressionInfo> GetAllChipDischargeExpressionInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateChipDischargeExpressionInfo(string loginKey, GalleVio.SqlServerModel.ChipDischargeExpressionInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.SpecificCutForceKcInfo> GetAllSpecificCutForceKcInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateSpecificCutForceKcInfosResult UpdateSpecificCutForceKcInfos(string loginKey, GalleVio.ServiceArgses.UpdateSpecificCutForceKcInfosArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RequestRemoteDesktop(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetRemoteDesktopInfo(string loginKey, GalleVio.SqlServerModel.RemoteDesktopInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.RemoteDesktopInfo GetRemoteDesktopInfo(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.SqlServerModel.RemoteDesktopHistory> SearchRemoteDesktopHistory(string loginKey, GalleVio.ServiceArgses.RemoteDesktopHistorySearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerConfigs.RemoteDesktopConfig GetRemoteDesktopConfig(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddKaizenConsiderResults(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.KaizenConsiderResult> results);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.KaizenConsiderResult> SearchDwhKaizenConsiderResults(string loginKey, GalleVio.AzureDb.SearchConditions.KaizenConsiderResultSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.KaizenConsiderResult> SearchKaizenConsiderResultsForLogger(string loginKey, GalleVio.AzureDb.SearchConditions.KaizenConsiderResultSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void PotentialDataAggregate(string loginKey, GalleVio.ServiceArgses.PotentialMonthAggArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.PotentialAggregate> SearchPotentialAggregates(string loginKey, GalleVio.ServiceArgses.PotentialAggregateSearchArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.OperationManualInfo> GetOperationManualInfos(string loginKey, GalleVio.ServiceArgses.GetOperationManualInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.OperationManualInfo> GetOperationManualInfosByMcId(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddOperationManual(string loginKey, GalleVio.OperationManual item);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.OperationManual GetOperationManual(string loginKey, string itemId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteOperationManuals(string loginKey, System.Collections.Generic.List<string> itemIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.AlarmInfo> GetAlarmInfoWithLang(string loginKey, string idfv, System.Collections.Generic.List<string> mcids, string langStr);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetPhotoFile(string loginKey, GalleVio.ServiceArgses.SetPhotoFileArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetPhotoFileResult GetPhotoFile(string loginKey, GalleVio.ServiceArgses.GetPhotoFileArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetImageJudgeFilesResult GetImageJudgeFiles(string loginKey, GalleVio.ServiceArgses.GetImageJudgeFilesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetRemoteConfig(string loginKey, GalleVio.SqlServerModel.RemoteConfig config);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.RemoteConfig GetRemoteConfig(string loginKey, string targetMcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void PressRemoteSwitch(string loginKey, string mcId, int switchIndex);
        
        [System.ServiceModel.OperationContractAttribute()]
        void NotifyRemoteCameraCapture(string loginKey, GalleVio.ServiceArgses.NotifyRemoteCameraCaptureArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetRemoteState(string loginKey, GalleVio.SqlServerModel.RemoteState state);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.RemoteState GetRemoteState(string loginKey, string remoteMcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.HobExpressionInfo> GetAllHobExpressionInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateHobExpressionInfosResult UpdateHobExpressionInfos(string loginKey, GalleVio.ServiceArgses.UpdateHobExpressionInfosArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.SqlServerModel.LatestHobCuttingCondition> SearchLatestHobCuttingConditions(string loginKey, GalleVio.AzureDb.SearchConditions.HobSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.RoughCutTargetInfo> GetAllRoughCutTargetInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateRoughCutTargetInfosResult UpdateRoughCutTargetInfos(string loginKey, GalleVio.ServiceArgses.UpdateRoughCutTargetInfosArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.TargetCutterTempInfo> GetAllTargetCutterTempInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateTargetCutterTempInfosResult UpdateTargetCutterTempInfos(string loginKey, GalleVio.ServiceArgses.UpdateTargetCutterTempInfosArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateLatestHobCuttingConditions(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LatestHobCuttingCondition> conditions);
        
        [System.ServiceModel.OperationContractAttribute()]
        void NotifyRemoteCameraComplete(string loginKey, GalleVio.ServiceArgses.NotifyRemoteCameraCompleteArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.HighSpeedSamplingSetting> SearchHighSpeedSamplingSettings(string loginKey, GalleVio.ServiceArgses.SearchHighSpeedSamplingSettingArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateHighSpeedSamplingSettings(string loginKey, GalleVio.ServiceArgses.UpdateHighSamplingSettingArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteHighSpeedSamplingSettings(string loginKey, GalleVio.ServiceArgses.DeleteHighSpeedSamplingSettingArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.McIndicatorInfo> SearchMcIndicatorInfos(string loginKey, GalleVio.ServiceArgses.McIndicatorInfoSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcIndicatorInfo(string loginKey, GalleVio.SqlServerModel.McIndicatorInfo indicatorInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.DeleteMcIndicatorInfoResult DeleteMcIndicatorInfo(string loginKey, GalleVio.ServiceArgses.DeleteMcIndicatorInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.UpdateMcIndicatorInfoResult UpdateMcIndicatorInfo(string loginKey, GalleVio.ServiceArgses.UpdateMcIndicatorInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void NotifyCompletedOperationFileSent(string loginKey, GalleVio.ServiceArgses.NotifyCompletedOperationFileSentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetEdgeDeviceImagesResult GetEdgeDeviceImages(string loginKey, GalleVio.ServiceArgses.GetEdgeDeviceImagesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetEdgeDeviceFirstImagesResult GetEdgeDeviceFirstImages(string loginKey, GalleVio.ServiceArgses.GetEdgeDeviceFirstImagesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEdgeDeviceImage(string loginKey, GalleVio.ServiceArgses.SetEdgeDeviceImageArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEdgeDeviceLocation(string loginKey, GalleVio.ServiceArgses.SetEdgeDeviceLocationArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetSensorImagesResult GetSensorImages(string loginKey, GalleVio.ServiceArgses.GetSensorImagesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetSensorImage(string loginKey, GalleVio.ServiceArgses.SetSensorImageArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetSensorLocation(string loginKey, GalleVio.ServiceArgses.SetSensorLocationArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeletePartsNoFormat(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> deleteData);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> GetMyPartsNoFormat(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> GetRelationPartsNoFormatList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        string DeleteSoftUpdateFolder(string loginKey, Ralvero.VALVARIO.KMLib.SoftType type, bool isPre);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.LoggerTool> SearchLoggerTools(string loginKey, GalleVio.ServiceArgses.ToolShareSearchArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AdminInfo> GetAccessibleUsers(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RequestKomMicsOption(string loginKey, GalleVio.ServiceArgses.RequestKomMicsOptionArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ChatThread> GetChatThreads(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteChatThreads(string loginKey, System.Collections.Generic.List<string> threadIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetChatMessagesResult GetChatMessages(string loginKey, string threadId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddChatMessage(string loginKey, GalleVio.ServiceArgses.AddChatMessageArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        byte[] GetChatAttachment(string loginKey, GalleVio.ServiceArgses.GetChatAttachmentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadMcAdditionalFiles(string loginKey, GalleVio.ServiceArgses.ReadMcAdditionalFilesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.McDocumentInfo> GetMcDocumentInfos(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<byte> GetMcDocument(string loginKey, string documentId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMcDocument(string loginKey, GalleVio.ServiceArgses.AddMcDocumentArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoveMcDocument(string loginKey, string documentId);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ToolingList> SearchDwhToolingList(string loginKey, GalleVio.AzureDb.SearchConditions.ToolingListSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.KomMicsOption GetKomMicsOption(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetKomMicsOptionStateResult GetKomMicsOptionState(string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RecoverLoginLife(GalleVio.LoginKey loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.VenderCodeInfo> GetVenderCodeInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateVenderCodeInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.VenderCodeInfo> newItemsList);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.DataDisclosureInfosToMaker GetDataDisclosuresToMachineMaker(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.DataDisclosureInfosToMaker GetDataDisclosuresToToolMaker(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetDataDisclosuresToMachineMaker(string loginKey, GalleVio.ServiceArgses.DataDisclosureInfosToMaker infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetDataDisclosuresToToolMaker(string loginKey, GalleVio.ServiceArgses.DataDisclosureInfosToMaker infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadBackupFiles(string loginKey, string mcId, System.Collections.Generic.List<string> paths);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.CycleTimeAnalysisInfo> SearchCycleTimeAnalysisInfos(string loginKey, GalleVio.AzureDb.SearchConditions.CycleTimeAnalysisSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateCycleTimeAnalysisInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.CycleTimeAnalysisInfo> infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        string CreateEdgeDeviceId();
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetProcessEndCountResult GetProcessEndCount(string loginKey, GalleVio.ServiceArgses.GetProcessEndCountArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId AddProductionScheduleCsv(string loginKey, GalleVio.ServiceArgses.ProductionScheduleCsvArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ProductionScheduleCsvInfo> GetProductionScheduleCsvInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateProductionScheduleCsvInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ProductionScheduleCsvInfo> editedItemsList);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteProductionScheduleCsvInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ProductionScheduleCsvInfo> deleteItemsList);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskState<object> GetTaskStateForAddProductionScheduleCsv(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void CancelRemoteTask(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.AutomaticProductionLoads.ScheduleDataList GetProducedQuantity(string loginKey, GalleVio.AutomaticProductionLoads.GetProducedQuantityArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId SearchScheduleData(string loginKey, GalleVio.ServiceArgses.GetAutomaticProductionDataArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskState<GalleVio.AutomaticProductionLoads.ScheduleDataList> GetTaskStateForSearchScheduleData(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWebApiHistory(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.WebApiHistoryItem> items);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.WebApiHistoryItem> SearchWebApiHistory(string loginKey, GalleVio.ServiceArgses.WebApiHistorySearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateViewerUsageHistory(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ViewerUsageHistoryItem> items);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ViewerUsageHistoryItem> SearchViewerUsageHistory(string loginKey, GalleVio.ServiceArgses.ViewerUsageHistorySearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.LoginError> SearchLoginErrors(string loginKey, GalleVio.ServiceArgses.LoginErrorSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.AutomaticProductionLoads.ScheduleDataList GetMonthlyProcessTime(string loginKey, GalleVio.AutomaticProductionLoads.GetProducedQuantityArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void CopyToolFile(string loginKey, string srcMcId, string destMcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.ProcessToolInfo>> GetProcessToolList(string loginKey, GalleVio.ServiceArgses.GetProcessToolInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.LogoUseCountry> GetLogoUseCountries(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateLogoUseCountries(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LogoUseCountry> newItems);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.AppMenu> GetEditAppMenus(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.AppMenu> GetEditAppMenus2(string loginKey, GalleVio.ServiceArgses.GetEditAppMenusArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditAppMenus(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.AppMenu> menus);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.AppManual> GetAppManuals(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetAppManuals(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.AppManual> manuals);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetDisableAppMenuIds(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetDisableAppMenuIds2(string loginKey, System.Collections.Generic.List<string> menuIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void NotifyAppRestart(string loginKey, GalleVio.ServiceArgses.NotifyAppRestartArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ShareAttributeInfo> GetAllUserDataShareList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.AllDataShareInfo> GetAllUserAllDataShareList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.CycleTimeAnalysisHistoryData> SearchCycleTimeHistory(string loginKey, GalleVio.ServiceArgses.SearchCycleTimeHistoryArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.AppRestart> SearchAppRestartHistory(string loginKey, GalleVio.ServiceArgses.AppRestartSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerOption> GetEditLoggerOptions(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditLoggerOptions(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerOption> items);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<GalleVio.SqlServerModel.LoggerOptionType, bool> GetLoggerOptionEnabledList(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerOptionType> types, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.Alarm> SearchKindsOfAlarms(string loginKey, GalleVio.AzureDb.SearchConditions.AlarmSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceMngInfo> GetEdgeDeviceMngInfoList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.BeginEditingEdgeDeviceMngResult BeginEditEdgeDeviceMngInfo(string loginKey, GalleVio.ServiceArgses.EdgeDeviceMngBeginEditArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateEdgeDeviceMngInfo(string loginKey, GalleVio.RemoteSessionId id, System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceMngInfo> mngInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteEdgeDeviceMngInfo(string loginKey, GalleVio.RemoteSessionId id, System.Collections.Generic.List<GalleVio.SqlServerModel.EdgeDeviceMngInfo> mngInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.WeldingCoefficient GetWeldingCoefficient(string loginKey, GalleVio.MachineInfoKey mcInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.WeldingCoefficient GetWeldingCoefficientByKey(string loginKey, GalleVio.WeldingCoefficientKey key);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetEdgeDeviceNameList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateEnOceanSensor(string loginKey, GalleVio.ServiceArgses.UpdateEnOceanSensorArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.EnOceanSensorInfo> GetEnOceanSensorInfos(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetMacroValue(string loginKey, GalleVio.ServiceArgses.SetMacroValueArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.NotificationHistory> GetNotificationHistories(string loginKey, string idfv);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.TimeSpan> GetRemainingTimeToStop(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWorkMaterialCategory(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterialCategory> editedValue);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterialCategory> GetAllWorkCategory(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWorkMaterial(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterial> editedValue);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterial> GetDbWorkMaterials(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.UserUsageMaterial> GetMaterialUsageList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMaterialUsageList(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.UserUsageMaterial> usageList);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<Ralvero.VALVARIO.KMLib.ToolRelated.ToolBase> GetToolSpecList(string loginKey, Ralvero.Valvario.KMS.ToolUniteds.GetToolSpecListArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendBulkNotificationMail(string loginKey, GalleVio.BulkNotificationMails.BulkNotificationMailCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.UnusualPcOff> SearchUnusualPcOffHistory(string loginKey, GalleVio.ServiceArgses.UnusualPcOffSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ReplicationDbConnectionTest(string loginKey, GalleVio.ServiceArgses.ReplicationDbConnectionTestArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> GetUserMcForMaintenance(string loginKey, GalleVio.ServiceArgses.GetMcForMaintenanceArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId ReplicationMngAction(string loginKey, GalleVio.ServiceArgses.ReplicationDbMngFuncArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskState<object> GetTaskStateForReplicationMngAction(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ToolsUnitedApiTest(string loginKey, GalleVio.ServiceArgses.ToolsUnitedApiTestArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool GetToolMakerDisclosureAllOff(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetToolMakerDisclosureAllOff(string loginKey, bool value);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddCustomWorkMaterial(string loginKey, GalleVio.SqlServerModel.WorkMaterial material);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, GalleVio.KaizenApps.KaizenAlarmInfo> SearchKaizenAlarmInfos(string loginKey, GalleVio.ServiceArgses.SearchKaizenAlarmInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineryShareInfo> GetAllMachineryShareInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerConfigForEditing GetServerConfig(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetServerConfig(string loginKey, GalleVio.ServerConfigForEditing config);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWelderAbnormalDetData(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.WelderAbnormalDetData> data);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalPreDetConfig> GetWelderAbnormalPreDetConfigs(string loginKey, GalleVio.ServiceArgses.GetWelderAbnormalPreDetConfigsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWelderAbnormalPreDetConfigs(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalPreDetConfig> configs);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWelderAbnormalAndonConfigs(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalPreDetConfig> configs);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.WelderAbnormalDetExpInfo> GetWelderAbnormalDetExpInfoList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo> GetWelderFeedLoadExpInfoList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void InsertWelderAbnormalDetExpInfo(string loginKey, GalleVio.SqlServerModel.WelderAbnormalDetExpInfo expInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void InsertWelderFeedLoadPreExpInfo(string loginKey, GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo expInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteWelderAbnormalDetExpInfo(string loginKey, GalleVio.SqlServerModel.WelderAbnormalDetExpInfo expInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteWelderFeedLoadPreExpInfo(string loginKey, GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo expInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWelderAbnormalDetExpInfo(string loginKey, GalleVio.SqlServerModel.WelderAbnormalDetExpInfo expInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWelderFeedLoadPreExpInfo(string loginKey, GalleVio.SqlServerModel.WelderFeedLoadPreExpInfo expInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.WelderAbnormalDetData> SearchWelderAbnormalDetData(string loginKey, GalleVio.ServiceArgses.SearchWelderAbnormalDetDataArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetAiStatesResult GetAiStates(string loginKey, GalleVio.ServiceArgses.GetAiStatesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RequestDetailDataForMainte(string loginKey, GalleVio.SqlServerModel.DetailDataForMaintenanceRequestData data);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.DetailDataForMaintenanceRequestData> AcceptAndGetDetailDataForMainte(string loginKey, GalleVio.ServiceArgses.DetailDataAcceptArgs data);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendDetailDataFromLogger(string loginKey, GalleVio.ServiceArgses.SendDetailDataFromLoggerArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendMail(string loginKey, GalleVio.ServiceArgses.SendMailArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateResultCollectionInfo(string loginKey, GalleVio.ResultCollections.ResultCollectionInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ResultCollections.ResultCollectionInfo GetResultCollectionInfo(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        string GetAiComputeName(string loginKey, GalleVio.ServiceArgses.GetAiComputeNameArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.InHouseAppInfo> GetInHouseAppInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateInHouseAppInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.InHouseAppInfo> newItemsList);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdatePartsNumInfo(string loginKey, System.Collections.Generic.List<GalleVio.ServiceArgses.UpdatePartsNumInfoArgs> args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNumInfoForLogger> GetPartsNumInfoForLogger(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerFileInfo GetOpcServerInstallerInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteOpcServerInstaller(string loginKey, byte[] bytes, string fileName);
        
        [System.ServiceModel.OperationContractAttribute()]
        byte[] ReadOpcServerInstaller(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RequestDataShare2(string loginKey, GalleVio.SqlServerModel.ShareAttributeInfo attInfo, GalleVio.ServiceArgses.DataShareReqInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<GalleVio.AzureDb.OperationRateValueType, GalleVio.OperationRates.OperationRateThreshold> GetOperationRateThresholds(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateOperationRateThresholds(string loginKey, System.Collections.Generic.Dictionary<GalleVio.AzureDb.OperationRateValueType, GalleVio.OperationRates.OperationRateThreshold> thresholds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineryShareInfo> GetMyMachineryShareInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RequestMachineryShare(string loginKey, string address, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMachineryShare(string loginKey, GalleVio.MachineryShareInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.MachineryShareRequest GetMachineryRequestInfo(string loginKey, int id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AcceptMachineryShare(string loginKey, int id, int userNo);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.Dictionary<string, double>> GetAlarmDuration(string loginKey, System.Collections.Generic.List<string> mcIds, System.DateTime start, System.DateTime end);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, double> GetAlarmDurationFor2A(string loginKey, System.Collections.Generic.List<string> mcIds, System.DateTime start, System.DateTime end);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.ToolingProcessTimes>> GetToolProcessTimes(string loginKey, GalleVio.KaizenApps.GetToolProcessTimesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.EventHubInfo GetAtcEventHubInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<System.Collections.Generic.List<GalleVio.ProcessTrend>> GetProcessTrends(string loginKey, GalleVio.GetProcessTrendsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<System.Collections.Generic.Dictionary<Ralvero.VALVARIO.KMLib.Work.CutResultTrendInfo, System.Collections.Generic.List<GalleVio.ProcessTrend>>> GetProcessTrends3(string loginKey, GalleVio.GetProcessTrendsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.ProcessTrend>>> GetHighSamplingTrends(string loginKey, GalleVio.ServiceArgses.GetHighSamplingTrendsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId StartAiLearning(string loginKey, GalleVio.Ai.StartAiLearningArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskState<GalleVio.Ai.LearningResultKey> GetTaskStateForStartAiLearning(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void CancelAiLearning(string loginKey, GalleVio.Ai.LearningResultKey key);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetAiProgramNames(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetAiComputeNames(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Ai.LearningResultInfo> GetAiLearningResultInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.Ai.LearningResult GetAiLearningResult(string loginKey, GalleVio.Ai.LearningResultKey key);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.Ai.LearningModelInfo GetAiLearningModelInfo(string loginKey, GalleVio.Ai.LearningResultKey key);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ArchiveAiLearningResults(string loginKey, System.Collections.Generic.List<string> names);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UnarchiveAiLearningResults(string loginKey, System.Collections.Generic.List<string> names, System.Collections.Generic.List<string> newNames);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetArchivedAiLearningResultNames(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteAiLearningResults(string loginKey, System.Collections.Generic.List<GalleVio.Ai.LearningResultKey> keys);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateAiAbnormalThreshold(string loginKey, GalleVio.Ai.LearningResultKey key, double abnormalThreshold);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateAiLearningResult(string loginKey, GalleVio.Ai.LearningResult result);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeletePartsNum(string loginKey, string partsNum);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeletePartsNumItem(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> partsNumsList);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeletePartsNumByUserNames(string loginKey, System.Collections.Generic.List<string> userNames);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId DeleteDuplicateDbData(string loginKey, GalleVio.DuplicateDeleteCondition cond);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdatePathWork3dInfo(string loginKey, GalleVio.SqlServerModel.PathWork3DInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.PathWork3DInfo SearchPathWork3dInfo(string loginKey, string mcId, string partsNum);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PathWork3DInfo> SearchPathWork3dInfoList(string loginKey, GalleVio.ServiceArgses.SearchPathWork3dInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.AllDataShareInfo> GetAllDataShareList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AcceptAllDataShare(string loginKey, int id, int userNo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AcceptAdminAllDataShare(string loginKey, int id, string adminKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddAllDataShareInfo(string loginKey, string address2);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddAllDataShareInfo2(string loginKey, string address2, GalleVio.ServiceArgses.DataShareReqInfoArgs addArgs);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteAllDataShareInfo(string loginKey, GalleVio.SqlServerModel.AllDataShareInfo deleteInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.AllDataShareInfo GetAllDataShareInfo(string loginKey, int id);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskState<object> GetTaskStateForDuplicationDelete(string loginKey, GalleVio.RemoteTaskId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateProductionPlans(string loginKey, GalleVio.RemoteSessionId sessionId, GalleVio.ProductionPlans.ProductionPlanList plans);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolCategory> GetToolCategory(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubcategory> GetToolSubcategory(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubstrate> GetToolSubstrate(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolManufacture> GetToolManufacture(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.BeginEditingProductionPlanResult BeginProductionPlanEditing(string loginKey, GalleVio.ProductionPlans.ProductionPlanSearchConfig config);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ProductionPlans.ProductionPlanList SearchProductionPlan(string loginKey, GalleVio.ProductionPlans.ProductionPlanSearchConfig config);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RecoverSessionLife(string loginKey, GalleVio.RemoteSessionId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EndSession(string loginKey, GalleVio.RemoteSessionId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        string CreateProductionPlanId(string loginKey, GalleVio.RemoteSessionId sessionId, System.DateTime date);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateTools(string loginKey, string mcId, System.Collections.Generic.List<GalleVio.AzureDb.LoggerTool> tools);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateToolCategory(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolCategory> list);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateToolSubCategory(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubcategory> list);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateToolManufacture(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolManufacture> list);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateToolSubstrate(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolSubstrate> list);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.CuttingCondition2> SearchDwhCuttingCondition22(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.LatestCuttingCondition2> SearchDwhLatestCuttingCondition22(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.DbResult UpdateDwhCuttingConditions22(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.CuttingCondition2> conditions);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhProcessStart(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessStart> conditions);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.DbResult UpdateDwhCuttingConditions3(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.CuttingCondition2> conditions);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<byte[]> GetCallbackNotifications(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<byte[]> GetCallbackNotifications2(string loginKey, GalleVio.GetCallbackNotificationsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ToolLifeUpdate(string loginKey, string mcId, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLife> lifeList);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLife> GetToolLifeList(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ToolLifeResetRequest(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLifeResetInfo> infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ToolLifeResetComplete(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLifeResetInfo> infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ToolLifeResetInfo> GetToolLifeResetList(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        string GetUpdateHistoryUrl(string loginKey, string softName);
        
        [System.ServiceModel.OperationContractAttribute()]
        string GetUpdateHistoryUrl2(string loginKey, string softName, string language);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId DeleteNotExistMcData(string loginKey, GalleVio.AzureDb.MessageType type);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.BbsPost> GetBbsPostHistories(string loginKey, System.DateTimeOffset date);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendToOtherMachineryMail(string loginKey, string mcId, System.DateTimeOffset date, string pcName);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendToOtherMachineryMail2(string loginKey, GalleVio.ServiceArgses.SendToOtherMachineryMailArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.CuttingCondition2> SearchDwhCuttingCondition3(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.LatestCuttingCondition2> SearchDwhLatestCuttingCondition3(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingConditionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.LatestCuttingCondition2> SearchDwhAnonymousCuttingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.AnonymousCuttingConditionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddLoggerEdgeDevice(GalleVio.EdgeDevices.AddLoggerEdgeDeviceArgs info);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.LoggerDeviceManagementInfo GetLoggerEdgeDevice(string deviceId);
        
        [System.ServiceModel.OperationContractAttribute()]
        byte[] GetLoggerConfig(string pcKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.EdgeDevices.GetLoggerConfigResult GetLoggerConfig2(string pcKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        byte[] GetLoggerConfigWithLogin(string loginKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.LoggerConfigInfo SearchLoggerConfigInfo(string loginKey, GalleVio.EdgeDevices.SearchConfigInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.LoggerDeviceManagementInfo GetLoggerEdgeDeviceWithLogin(string loginKey, string deviceId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetLoggerConfigUrlBase(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        string GetWebAppUrlBase(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetLoggerConfig(string loginKey, GalleVio.EdgeDevices.SetLoggerConfigArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.LoggerDeviceManagementInfo> GetAllLoggerEdgeDeviceInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteEdgeDeviceInfo(string loginKey, GalleVio.EdgeDeviceDeleteArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.StandardCuttingConditions.StandardCuttingConditionList SearchStandardCuttingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.StandardCuttingConditionSearchArgs config);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateStandardCuttingCondition(string loginKey, GalleVio.RemoteSessionId id, GalleVio.StandardCuttingConditions.StandardCuttingConditionList conditionList);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.StandardCuttingConditions.BeginEditingStandardCCResult BeginEditingStandardCuttingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.StandardCuttingConditionSearchArgs config);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.WorkMaterial> GetAllWorkMaterial(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.StandardCCApplyInfo> GetStandardCCApplyInfoList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateStandardCCApplyInfoList(string loginKey, GalleVio.SqlServerModel.StandardCCApplyInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.StandardCCUpdateInfo> GetStandardCCUpdateInfo(string loginKey, System.Collections.Generic.List<GalleVio.ServiceArgses.GetStandardCCUpdateInfoArgs> targetUsers);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.StandardCuttingCondition> SearchStandardCuttingConditionForLogger(string loginKey, System.Collections.Generic.List<GalleVio.ServiceArgses.SearchLoggerStandardCCArgs> args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.ToolingProcessTimes>> GetToolPotentialTimes(string loginKey, GalleVio.KaizenApps.GetToolPotentialTimeArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.PauseReasonTimes>> GetPauseReasonTimes(string loginKey, GalleVio.KaizenApps.GetReasonTimeArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendRemoteSupportConfirmation(string loginKey, GalleVio.RemoteSupportFunc.SendConfirmationArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendRemoteSupportIdPass(string loginKey, GalleVio.RemoteSupportFunc.SendIdPassArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoteSupportStopRequest(string loginKey, GalleVio.RemoteSupportFunc.RemoteSupportStopArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoteSupportApproval(string loginKey, GalleVio.RemoteSupportFunc.RemoteSupportApprovalArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.RemoteSupportInfo> GetValidRemoteSupportInfo(string loginKey, GalleVio.RemoteSupportFunc.GetValidRemoteSupportInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<GalleVio.KaizenApps.Graph2Bs.PauseToolTimes>> GetPauseToolTimes(string loginKey, GalleVio.KaizenApps.GetReasonTimeArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteTaskId ReCalcDayAggregate(string loginKey, GalleVio.ServiceArgses.ReCalcDayAggregateArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ReCalcWeekMonthAggregate(string loginKey, GalleVio.ServiceArgses.ReCalcWeekMonthAggregateArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.DbResult UpdateDwhAggregateRange(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.Aggregate> aggregateList);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.RemoteBatchState GetBatchState(string loginKey, GalleVio.RemoteBatchId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void CancelBatch(string loginKey, GalleVio.RemoteBatchId id);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetInferenceInfoResult GetInferenceInfo(string loginKey, GalleVio.ServiceArgses.GetInferenceInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.McStateDetail> GetMcStateDetailList(string loginKey, System.Collections.Generic.List<string> mcIdList);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, int> GetCurrentElapsedTimes(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AgreeTerms(string loginKey, GalleVio.TermsAgreementInfo agreementInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AgreeHumanDetectTerms(string loginKey, GalleVio.HumanDetectTermsAgreementInfo agreementInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.RingSensorInfo> GetRingSensorInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetRingSensorInfos(string loginKey, System.Collections.Generic.List<GalleVio.RingSensorInfo> infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.PowerMeterInfo> GetPowerMeterInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetPowerMeterInfos(string loginKey, System.Collections.Generic.List<GalleVio.PowerMeterInfo> infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.MachineMaker GetMachineMaker(string loginKey, string makerCode);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMaker> GetMachineMakerList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMachineMakers(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.MachineMaker> list);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetSoftUpdateNeedResult GetSoftUpdateNeed(string loginKey, GalleVio.ServiceArgses.GetSoftUpdateNeedArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServiceArgses.GetSoftUpdateInfoResult GetSoftUpdateInfos(string loginKey, GalleVio.ServiceArgses.GetSoftUpdateInfoArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdatePartsNoFormat(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNoFormat> data);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool ContainsWindowsUpdateValidList(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool ContainsWindowsUpdateValidListRedirect(string loginKey, string mcId, bool isInternal);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<bool, string> GetWindowsUpdateValidList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetWindowsUpdateRestartStopList(string loginKey, System.Collections.Generic.Dictionary<int, GalleVio.SoftEnabledInfo> values);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, GalleVio.SoftEnabledInfo> GetWindowsUpdateRestartStopList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetWindowsUpdateUserAndPassword(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetWindowsUpdateUserAndPassword(string loginKey, string userId, string userPassWd);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.WindowsUpdateLoginInfo GetWindowsUpdateLoginInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetWindowsUpdateLoginInfo(string loginKey, GalleVio.WindowsUpdateLoginInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoveMcList(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcInfoList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMyCompanyMcInfoList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMcList(string loginKey, System.Collections.Generic.List<GalleVio.MachineInfoKey> mcInfos);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWelderInfos(string loginKey, System.Collections.Generic.List<GalleVio.MachineInfoKey> mcInfos);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.AggDailyOperationRate> GetAggregatedDailyOperationRate(string loginKey, GalleVio.AzureDb.SearchConditions.AggregateSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.McTypeInfo> GetMcTypeInfoList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.PersonalInfo GetPersonalInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMcPosition(string loginInfo, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool UpdatePinLocation(string loginKey, string mcId, double longitude, double latitude);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.Mobile.McStateDetail GetMcStateDetails(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetMcStateDetails(string loginKey, GalleVio.Mobile.McStateDetail det);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.BudgetInformation> GetBudgetInformation(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.Mobile.BudgetInformation>> GetBudgetInformations(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.PinState> GetPinLocation(string loginKey, string country, string company, string factory, string building, string lineName);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.PinState> GetPinLocationByMcId(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, Ralvero.Common.UI.LatLng> GetEdgeDeviceLocations(string loginKey, System.Collections.Generic.List<string> ids);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> GetManyDirectories(string loginKey, System.Collections.Generic.List<string> paths, string searchPtn, bool isRedirect);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileCompareAndReadData> CompareAndReadFiles(string loginKey, System.Collections.Generic.List<GalleVio.ClientFileInfo> fileInfos, bool isRedirect);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendEventHubs(string loginKey, System.Collections.Generic.List<string> messages);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendEventHubsWithTime(string loginKey, System.Collections.Generic.List<string> messages, System.DateTimeOffset offsetDt);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.BbsInfo GetBbsInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.CuttingToolCatalogInfo GetCuttingToolCatalogInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        ShareLib.Model3DWebInfo GetModel3DWebInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetModel3DWebInfo(string loginKey, ShareLib.Model3DWebInfo model3DWebInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.PriorNoticeSettingInfo> FindPriorNoticeSetting(string loginKey, string idfv, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdatePriorNoticeSetting(string loginKey, System.Collections.Generic.List<GalleVio.Mobile.PriorNoticeSettingInfo> setting);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddRunningTimeFromStop(string loginKey, System.Collections.Generic.List<GalleVio.RunningTimeFromStopInfo> runningTimes);
        
        [System.ServiceModel.OperationContractAttribute()]
        void NotifyPriorStop(string loginKey, GalleVio.RunningTimeFromStopInfo runningTime, bool stopFlag, bool notifyStop);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool IsPushNotification(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, bool> ExistsQualityDatas(string loginKey, System.Collections.Generic.List<string> paths);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteBlobFiles(string loginKey, System.Collections.Generic.List<GalleVio.ServerFileWriteData> fileDataList);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.OperationTimes> GetOperationTimes(string loginKey, GalleVio.GetOperationTimesArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateMcStrokes(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.McStrokes> strokes);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.SqlServerModel.McStrokes>> GetMcStrokes(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.VolumeWarnings.VolumeWarning> GetVolumeWarning(string loginKey, System.Collections.Generic.List<GalleVio.VolumeWarnings.VolumeWarning> warningCond);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.Aggregate> GetFactoryComparisonData(string loginKey, GalleVio.FactoryComparison.SearchCondition cond);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.BarcodeStates GetBarcodeState(string loginKey, string mcid);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetBarcodeState(string loginKey, GalleVio.SqlServerModel.BarcodeStates states);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<GalleVio.ServerFileInfo>> GetBackupDataList(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.PcAuthenticationInfo GetPcAuthentication(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        string AuthenticateLv1Pc(string loginKey, string pcKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        string AuthenticateLv1PcByEdgeDeviceId(string loginKey, string edgeDeviceId);
        
        [System.ServiceModel.OperationContractAttribute()]
        string Login(GalleVio.LoginArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        string LoginWithPassword(GalleVio.LoginArgs args, string password);
        
        [System.ServiceModel.OperationContractAttribute()]
        void Logout(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ResetPcAuthenticationEditFlag(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeletePcAuthentication(string loginKey, System.Collections.Generic.List<string> pcAuthenticationKeys);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> GetPartsNumList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> GetPartsNumListOfDuplicatesAllowed(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> Get3DPartsDataListByPartsNums(string loginKey, System.Collections.Generic.List<string> partsNums);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> Get3DPartsDataListWithAttribute(string loginKey, System.Collections.Generic.List<string> partsNums, System.Collections.Generic.List<int> attIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddParts3DDatas(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> datas, GalleVio.ServerFileWriteData fileData);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteParts3DData(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.Parts3DData> deleteData);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileReadData2> Download3DDataFiles(string loginKey, string partsNum, System.Collections.Generic.List<string> fileList);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditParts3DDatas(string loginKey, GalleVio.SqlServerModel.Parts3DData data, GalleVio.ServerFileWriteData fileData);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.Machine3DData> ReadMachine3DDatas(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteMachine3DDatas(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.Machine3DData> datas, GalleVio.ServerFileWriteData fileData);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerFileReadData2 DownloadMachine3DFile(string loginKey, GalleVio.SqlServerModel.Machine3DData data);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddNcPrgTransferData(string loginKey, GalleVio.SqlServerModel.NcPrgTransferInfo data, System.Collections.Generic.List<string> mainPrg, System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> subPrgs);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditNcPrgTransferData(string loginKey, GalleVio.SqlServerModel.NcPrgTransferInfo data);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.NcPrgTransferInfo> GetNcPrgTransferDatas(string loginKey, string mcid);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> GetTransferPrograms(string loginKey, GalleVio.SqlServerModel.NcPrgTransferInfo data);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<GalleVio.Enums.PrgCodeInfoType, System.Collections.Generic.List<string>> GetPrgCodeInfos(string loginKey, System.Collections.Generic.List<string> mcids);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMailNotificationData(string loginKey, GalleVio.SqlServerModel.MailNotificationData data);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMailNotificationData(string loginKey, GalleVio.SqlServerModel.MailNotificationData data);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditMailNotificationData(string loginKey, GalleVio.SqlServerModel.MailNotificationData data);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.MailNotificationData> GetAllMailNotificationDatas(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.MailNotificationData> GetMailNotificationDatas(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendNotificationMail(string loginKey, GalleVio.MailNotificationSendData sendData);
        
        [System.ServiceModel.OperationContractAttribute()]
        void StopMailNotification(string loginKey, GalleVio.MailUnsubscribeConfig config);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.AdminInfo GetUserLocation(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.FloorPlanInfo> GetFloorPlanInfos(string loginKey, bool withAccessableUser, System.Collections.Generic.List<Ralvero.Common.UI.LatLng> latlngs);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateFloorPlanInfos(string loginKey, System.Collections.Generic.List<GalleVio.SqlServerModel.FloorPlanInfo> infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteFloorPlanInfos(string loginKey, System.Collections.Generic.List<string> ids);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddCuttingChipsChange(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.CuttingChipsChange> cuttingChipsChanges);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddProductionVolumeForStartBarcode(string loginKey, GalleVio.AzureDb.ProductionVolumeForStartBarcode productionVolume);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddProductionVolumeForExitBarcode(string loginKey, GalleVio.AzureDb.ProductionVolumeForExitBarcode productionVolume);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddProductionVolumesForProcessEnd(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProductionVolumeForProcessEnd> productionVolumes);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.IO.Stream GetDebugActionStream(string loginKey, string actionKey, System.Collections.Generic.List<object> args);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddUsageInfoAddress(string loginKey, string address);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditUsageInfoSendInfo(string loginKey, GalleVio.SqlServerModel.UsageMailSendInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoveUsageInfoSendInfo(string loginKey, GalleVio.SqlServerModel.UsageMailSendInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.UsageMailSendInfo> GetUsageInfoSendInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetMcTargetOperationRate(string loginKey, string mcId, double targetOperationRate);
        
        [System.ServiceModel.OperationContractAttribute()]
        double GetMcTargetOperationRate(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, double> GetMcTargetOperationRates(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.UsageInfo> SearchUsageInfos(string loginKey, System.DateTime start, System.DateTime end);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcDuplication(string loginKey, GalleVio.MachineInfoKey key);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetMcDuplicationChecked(string loginKey, GalleVio.MachineInfoKey key, bool checkedP);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PartsNums> GetPartsNumList2(string loginKey, System.DateTime beginDate);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WritePcOsInfo(string loginKey, GalleVio.SqlServerModel.PcOsInfos info);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.PcOsInfos> ReadPcOsInfo(string loginKey, System.DateTime startDate);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetAuthorizedDomainList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMcProcess(string loginKey, GalleVio.DeleteProcessType type, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMcProcessWithSpan(string loginKey, GalleVio.DeleteProcessType type, string mcId, System.DateTime start, System.DateTime end);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SendDeleteRequest(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteMachine(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.LoadViews.LoadViewData GetLoadViewData(string loginKey, GalleVio.LoadViews.LoadViewsArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.UserOperation> GetMyOperations(string loginKey, System.DateTime begin, System.DateTime end);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteUserInfo(string loginKey, System.Collections.Generic.List<string> authKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteUserInfoViewer(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteWorkerId(string loginKey, System.DateTime begin, System.DateTime end, string workerId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteWorkerIdByUserName(string loginKey, System.DateTime begin, System.DateTime end, string workerId, string userName);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditAccountAttribute(string loginKey, System.Collections.Generic.List<GalleVio.AdminInfo> infoList);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EditMachineryAttribute(string loginKey, System.Collections.Generic.List<GalleVio.MachineInfoKey> infoKeys);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.Enums.MachineryAttributeType GetMachineAttribute(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool GetEventHubEnabled(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool CheckMcAddable(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AcceptDataAttribute(string loginKey, int id, int userNo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AcceptAdminDataAttribute(string loginKey, int id, string adminKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddDataAttribute(string loginKey, GalleVio.SqlServerModel.DataAttributeInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteDataAttribute(string loginKey, GalleVio.SqlServerModel.DataAttributeInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteDataShare(string loginKey, int deleteId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.DataAttributeInfo> GetDataAttributeInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.DataAttributeInfo> GetAllDataAttributeInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.SqlServerModel.ShareAttributeInfo> GetDataShareList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SqlServerModel.ShareAttributeInfo GetDataShareInfo(string loginKey, int id);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RequestDataShare(string loginKey, GalleVio.SqlServerModel.ShareAttributeInfo attInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddAlarm(string loginKey, System.Collections.Generic.List<string> alarmStr);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddPcOffAlarmByInfoList(string loginKey, System.Collections.Generic.List<GalleVio.Mobile.AlarmInfo> alarmInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, GalleVio.Mobile.AlarmInfo> GetAlarmInfoAll(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMc(string loginKey, System.Collections.Generic.List<string> mc);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddMc2(string loginKey, GalleVio.MachineInfoKey mc);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AddUpdateValidList(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeleteToolManageFile(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void EndToolManageLock(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool EndToolManageLock2(string loginKey, GalleVio.ToolManageLockInfo lockInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        string GetDbMasterId(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        string GetDbSuperUserId(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetDirectories(string loginKey, string path, string searchPtn, bool isRedirect);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.DriveInfo> GetDriveInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> GetEditMcList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, string> GetEditMcTypeList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<int, string> GetEditToolTypeList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileInfo> GetFileInfos(string loginKey, System.Collections.Generic.List<string> paths, bool isRedirect);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<System.Collections.Generic.List<string>> GetMcList(string loginKey, bool myCompanyOnly);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcKeyList(string loginKey, bool myCompanyOnly);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcKeyListWithMcArgs(string loginKey, GalleVio.GetMcArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> GetMcKeyListForToolMaker(string loginKey, GalleVio.GetMcArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoLite> GetMcInfoLites(string loginKey, GalleVio.GetMcLiteArgs args);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetMcTypeList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, int> GetOperations(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.Dictionary<string, int> GetElapsedTimes(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetToolTypeList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadFiles(string loginKey, System.Collections.Generic.List<string> paths, bool isRedirect);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdatePcAuthentication(string loginKey, GalleVio.PcAuthenticationInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerFileReadData2 ReadToolManageFile(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerFileReadData2 ReadLatestToolFile(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<System.Version> ReadUpdateInfo(string loginKey, string softName);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<System.Collections.Generic.List<string>> ReadUpdateValidList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.MachineInfoKey> ReadUpdateValidKeyList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoveUpdateInfo(string loginKey, string softName, System.Version version);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ClearUpdateInfo(string loginKey, string softName);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RemoveUpdateValidList(string loginKey, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileInfo> SearchFileInfos(string loginKey, string path, bool isRedirect, bool recursive);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditMcList(string loginKey, System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> values);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditMcTypeList(string loginKey, System.Collections.Generic.Dictionary<int, string> values);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditToolTypeList(string loginKey, System.Collections.Generic.Dictionary<int, string> values);
        
        [System.ServiceModel.OperationContractAttribute()]
        void StartToolManageLock(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool StartToolManageLock2(string loginKey, GalleVio.ToolManageLockInfo lockInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool ToolManageLocked(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteDbOperation(string loginKey, string machineId, int operation);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteDbOperationWithPcName(string loginKey, string machineId, int operation, string pcName);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetMcRealtimeState(string loginKey, GalleVio.McReaitimeState state);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileInfo> WriteFiles(string loginKey, System.Collections.Generic.List<GalleVio.ServerFileWriteData> fileDataList);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileInfo> WriteFilesRedirect(string loginKey, System.Collections.Generic.List<GalleVio.ServerFileWriteData> fileDataList, bool doRedirect);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerFileInfo WriteFoaFile(string loginKey, GalleVio.ServerFileWriteData fileData);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool WriteToolManageFile(string loginKey, string mcId, GalleVio.ServerFileWriteData fileData);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteUpdateInfo(string loginKey, string softName, string softVer);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ServerFileReadData2> ReadDriverFolder(string loginKey, string targetFolder);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.DriverInfo> ReadDriverListFile(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> GetDriverFileList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ClearWorkId(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateWorkId(string loginKey, string mcId, string workId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void WriteDriverListFile(string loginKey, System.Collections.Generic.List<GalleVio.DriverInfo> infos);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.BaseWorkIdDb ReadWorkId(string loginKey, string mcId);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDevice(string loginKey, string idfv, string token);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.Mobile.NotificationSetting GetAlarmNotificationSetting(string loginKey, string idfv, string mcid);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateAlarmNotificationSetting(string loginKey, GalleVio.Mobile.NotificationSetting setting);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.Mobile.AlarmInfo> GetAlarmInfo(string loginKey, string idfv, System.Collections.Generic.List<string> mcids);
        
        [System.ServiceModel.OperationContractAttribute()]
        void BulkUpdateAlarmNotificationSetting(string loginKey, string idfv, System.Collections.Generic.List<string> mcIds);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.DateTime SnoozeNotification(string loginKey, string idfv, string mcid, System.TimeSpan span);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhCuttingConditions(string loginKey, System.Collections.Generic.List<object> conditions);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.DbResult UpdateDwhCuttingConditions2(string loginKey, System.Collections.Generic.List<object> conditions);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.DbResult UpdateDwhWeldingConditions(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.WeldingCondition> conditions);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhAlarms(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.Alarm> alarms);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhAggregate(string loginKey, GalleVio.AzureDb.Aggregate aggregate);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhProcessEnd(string loginKey, GalleVio.AzureDb.ProcessEnd processEnd);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhProcessEnds(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessEnd> processEnds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhProcessPause(string loginKey, GalleVio.AzureDb.ProcessPause processPause);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhProcessPauses(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessPause> processPauses);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhProcessStops(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessStop> processStops);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhAiAlarms(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.AiAlarm> aiAlarms);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhProcessRecords(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessRecord> items);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhMeasStartEnd(string loginKey, GalleVio.AzureDb.MeasStartEnd measStartEnd);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhMeasStartEnds(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.MeasStartEnd> measStartEnds);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhAggProcessData(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.AggProcessData> measStartEnd);
        
        [System.ServiceModel.OperationContractAttribute()]
        void UpdateDwhUserOperations(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.UserOperation> userOperations);
        
        [System.ServiceModel.OperationContractAttribute()]
        void AggregateDailyData(string loginKey, GalleVio.AzureDb.AggregateType type, string mcId, System.DateTime start, System.DateTime end);
        
        [System.ServiceModel.OperationContractAttribute()]
        void RequestPcToken(string loginKey, GalleVio.PcAuthenticationRequestInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        string AuthenticatePc(string loginKey, string pcToken, string pcKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetAccessLevel(string loginKey, GalleVio.AccessLevelSetInfo info);
        
        [System.ServiceModel.OperationContractAttribute()]
        void ApprovePcAuthentication(string loginKey, string encryptedToken);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ProcessStart> SearchDwhProcessStart(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessStartSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.WeldingCondition> SearchDwhWeldingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.WeldingConditionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.LatestWeldingCondition> SearchDwhLatestWeldingCondition(string loginKey, GalleVio.AzureDb.SearchConditions.WeldingConditionSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.CuttingChipsChange> SearchDwhCuttingChipsChange(string loginKey, GalleVio.AzureDb.SearchConditions.CuttingChipsChangeSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ProductionVolume> SearchDwhProductionVolume(string loginKey, GalleVio.AzureDb.SearchConditions.ProductionVolumeSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.Alarm> SearchDwhAlarm2(string loginKey, GalleVio.AzureDb.SearchConditions.AlarmSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.Aggregate> SearchDwhAggregate2(string loginKey, GalleVio.AzureDb.SearchConditions.AggregateSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ProcessEnd> SearchDwhProcessEnd2(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ProcessPause> SearchDwhProcessPause2(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessPauseSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ProcessStop> SearchDwhProcessStop(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessStopSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.AiAlarm> SearchDwhAiAlarm(string loginKey, GalleVio.AzureDb.SearchConditions.AiAlarmSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.Photo> SearchDwhPhoto(string loginKey, GalleVio.AzureDb.SearchConditions.PhotoSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ConsumableChange> SearchDwhConsumableChange(string loginKey, GalleVio.AzureDb.ConsumableChangeSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.ProcessRecord> SearchDwhProcessRecord(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessRecordSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.McIndicatorData> SearchDwhMcIndicatorData(string loginKey, GalleVio.AzureDb.SearchConditions.McIndicatorDataSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.MeasStartEnd> SearchDwhMeasStartEnd2(string loginKey, GalleVio.AzureDb.SearchConditions.MeasStartEndSearchCondition condition, int limit, int offset);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.AzureDb.UserOperation> SearchDwhUserOperation(string loginKey, GalleVio.AzureDb.SearchConditions.UserOperationSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AdminInfo> GetEditAdminList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditAdminList(string loginKey, System.Collections.Generic.List<GalleVio.AdminInfo> admins, System.Collections.Generic.List<string> removedOperationUsers);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.PersonalInfo> GetPersonalInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.PersonalInfo> GetAllPersonalInfos(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.PublicLoginInfo GetLoginInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.AdminInfo GetEditAdmin(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetEditAdmin(string loginKey, GalleVio.AdminInfo adminInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.PcAuthenticationInfo> GetEditPcAuthenticationList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.PcAuthenticationInfo> GetAllPcAuthenticationList(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void DeapprovePcAuthentication(string loginKey, System.Collections.Generic.List<string> pcAuthenticationKeys);
        
        [System.ServiceModel.OperationContractAttribute()]
        void CreateAndSendReport(string loginKey, System.Collections.Generic.Dictionary<GalleVio.ReportSendInfoKey, System.Collections.Generic.List<string>> factoryMcids, System.DateTime targetDate, System.Collections.Generic.List<string> addresses);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetReportAddreses(string loginKey, System.Collections.Generic.List<GalleVio.ReportSendInfo> values);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.ReportSendInfo> GetReportAddreses(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.ViewerLoginSummary> GetViewerLoginHistory(string loginKey, System.DateTime fromDate, System.DateTime toDate);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.ViewerLoginSummaryDaily> GetViewerLoginHistoryDaily(string loginKey, System.DateTime fromDate, System.DateTime toDate);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.ViewerLoginSummaryDaily> GetViewerLoginHistoryDailyUtc(string loginKey, System.DateTime fromDate, System.DateTime toDate, System.TimeZoneInfo timeZone);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.SearchResult<GalleVio.ViewerLoginSummaryDaily> GetViewerLoginHistoryDailyUtc2(string loginKey, System.DateTime fromDate, System.DateTime toDate, string timeZoneStr);
        
        [System.ServiceModel.OperationContractAttribute()]
        GalleVio.ServerInfo GetServerInfo(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.PipeProcessInfo> SearchDwhProcessList(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.ProcessEnd> SearchDwhProcessEndTimes(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition, GalleVio.PipeProcessInfo processInfo);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.ProcessEnd> SearchEndTimesNonProcessFilter(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<string> SearchDwhWorkPartsNoList(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.PipeProcessInfo> SearchDwhProcessInfoList(string loginKey, GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition condition);
        
        [System.ServiceModel.OperationContractAttribute()]
        System.Collections.Generic.List<GalleVio.AzureDb.ProcessTimeInfo> GetProcessEstimatedTime(string loginKey, System.Collections.Generic.List<GalleVio.AzureDb.ProcessInfoKey> key);
        
        [System.ServiceModel.OperationContractAttribute()]
        bool GetIsInternalConnection(string loginKey);
        
        [System.ServiceModel.OperationContractAttribute()]
        void SetWindowsUpdateValidList(string loginKey, System.Collections.Generic.Dictionary<bool, string> values, bool isDelete);
    }
}
