namespace Ralvero.VALVARIO.KMV.Properties {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Ralvero.VALVARIO.KMV.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   現在のスレッドの CurrentUICulture プロパティをすべてのリソース参照に対してオーバーライドします。
        ///   この強く型指定されたリソース クラスを使用して、すべてのリソース参照の
        ///   現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        internal static System.Drawing.Bitmap AbnormalDetectionAiLearning {
            get {
                object obj = ResourceManager.GetObject("AbnormalDetectionAiLearning", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AccountRestriction {
            get {
                object obj = ResourceManager.GetObject("AccountRestriction", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Add20 {
            get {
                object obj = ResourceManager.GetObject("Add20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AdminAccount {
            get {
                object obj = ResourceManager.GetObject("AdminAccount", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Administrator {
            get {
                object obj = ResourceManager.GetObject("Administrator", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AiAlarm {
            get {
                object obj = ResourceManager.GetObject("AiAlarm", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon AiAlarmIcon {
            get {
                object obj = ResourceManager.GetObject("AiAlarmIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AiChat24 {
            get {
                object obj = ResourceManager.GetObject("AiChat24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AiChatOn24 {
            get {
                object obj = ResourceManager.GetObject("AiChatOn24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Alerm {
            get {
                object obj = ResourceManager.GetObject("Alerm", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon AlermIcon {
            get {
                object obj = ResourceManager.GetObject("AlermIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AlternativeMachinerySearchMenu {
            get {
                object obj = ResourceManager.GetObject("AlternativeMachinerySearchMenu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon AnonymousCuttingConditionIcon {
            get {
                object obj = ResourceManager.GetObject("AnonymousCuttingConditionIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AnonymousCuttingConditionMenu {
            get {
                object obj = ResourceManager.GetObject("AnonymousCuttingConditionMenu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AppListMenuIcon {
            get {
                object obj = ResourceManager.GetObject("AppListMenuIcon", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ArrowBottom14B {
            get {
                object obj = ResourceManager.GetObject("ArrowBottom14B", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ArrowBottom14W {
            get {
                object obj = ResourceManager.GetObject("ArrowBottom14W", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ArrowBottom24Blue {
            get {
                object obj = ResourceManager.GetObject("ArrowBottom24Blue", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ArrowLeft14B {
            get {
                object obj = ResourceManager.GetObject("ArrowLeft14B", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AtcEvent {
            get {
                object obj = ResourceManager.GetObject("AtcEvent", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AutoExport {
            get {
                object obj = ResourceManager.GetObject("AutoExport", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap BarGraphFile {
            get {
                object obj = ResourceManager.GetObject("BarGraphFile", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap BottleneckSearch {
            get {
                object obj = ResourceManager.GetObject("BottleneckSearch", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap BottleneckSearch1 {
            get {
                object obj = ResourceManager.GetObject("BottleneckSearch1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Calc24 {
            get {
                object obj = ResourceManager.GetObject("Calc24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap CalcCutConditionOnHob_Menu {
            get {
                object obj = ResourceManager.GetObject("CalcCutConditionOnHob_Menu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Cancel15 {
            get {
                object obj = ResourceManager.GetObject("Cancel15", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Cancel20 {
            get {
                object obj = ResourceManager.GetObject("Cancel20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ChatterSuppressionPrg {
            get {
                object obj = ResourceManager.GetObject("ChatterSuppressionPrg", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon chipChangeForn {
            get {
                object obj = ResourceManager.GetObject("chipChangeForn", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ChipChangeMenu {
            get {
                object obj = ResourceManager.GetObject("ChipChangeMenu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ChipFlagmentForm {
            get {
                object obj = ResourceManager.GetObject("ChipFlagmentForm", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap close {
            get {
                object obj = ResourceManager.GetObject("close", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ConsumableChangeMenu {
            get {
                object obj = ResourceManager.GetObject("ConsumableChangeMenu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ConsumableChangeMenuIcon {
            get {
                object obj = ResourceManager.GetObject("ConsumableChangeMenuIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap CraneInspection {
            get {
                object obj = ResourceManager.GetObject("CraneInspection", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap CraneInspectionHistory {
            get {
                object obj = ResourceManager.GetObject("CraneInspectionHistory", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon CraneInspectionHistoryMenuIcon {
            get {
                object obj = ResourceManager.GetObject("CraneInspectionHistoryMenuIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap CuttingCondition {
            get {
                object obj = ResourceManager.GetObject("CuttingCondition", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap CuttingConditionDb {
            get {
                object obj = ResourceManager.GetObject("CuttingConditionDb", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon CuttingConditionDbIcon {
            get {
                object obj = ResourceManager.GetObject("CuttingConditionDbIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Icon CuttingConditionIcon {
            get {
                object obj = ResourceManager.GetObject("CuttingConditionIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }


        internal static System.Drawing.Bitmap CuttingForceStabilized {
            get {
                object obj = ResourceManager.GetObject("CuttingForceStabilized", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon CycleTimeAnalysisIcon {
            get {
                object obj = ResourceManager.GetObject("CycleTimeAnalysisIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap DataAttribution {
            get {
                object obj = ResourceManager.GetObject("DataAttribution", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap DbReplication {
            get {
                object obj = ResourceManager.GetObject("DbReplication", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Delete {
            get {
                object obj = ResourceManager.GetObject("Delete", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Delete20 {
            get {
                object obj = ResourceManager.GetObject("Delete20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Disabled {
            get {
                object obj = ResourceManager.GetObject("Disabled", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Download {
            get {
                object obj = ResourceManager.GetObject("Download", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Download24 {
            get {
                object obj = ResourceManager.GetObject("Download24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap DriveRecorder {
            get {
                object obj = ResourceManager.GetObject("DriveRecorder", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap DriveRecorderWin {
            get {
                object obj = ResourceManager.GetObject("DriveRecorderWin", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap edit {
            get {
                object obj = ResourceManager.GetObject("edit", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Edit16 {
            get {
                object obj = ResourceManager.GetObject("Edit16", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Edit2 {
            get {
                object obj = ResourceManager.GetObject("Edit2", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Edit20 {
            get {
                object obj = ResourceManager.GetObject("Edit20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap EnOceanSensorData {
            get {
                object obj = ResourceManager.GetObject("EnOceanSensorData", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Excel {
            get {
                object obj = ResourceManager.GetObject("Excel", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Excel20 {
            get {
                object obj = ResourceManager.GetObject("Excel20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Experimental {
            get {
                object obj = ResourceManager.GetObject("Experimental", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ExperimentalIcon {
            get {
                object obj = ResourceManager.GetObject("ExperimentalIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap eye {
            get {
                object obj = ResourceManager.GetObject("eye", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Folder {
            get {
                object obj = ResourceManager.GetObject("Folder", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap GearHobbingConditionDb {
            get {
                object obj = ResourceManager.GetObject("GearHobbingConditionDb", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon GearHobbingConditionDbIcon {
            get {
                object obj = ResourceManager.GetObject("GearHobbingConditionDbIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Graph24 {
            get {
                object obj = ResourceManager.GetObject("Graph24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap GraphFile {
            get {
                object obj = ResourceManager.GetObject("GraphFile", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }


        internal static System.Drawing.Bitmap Help20 {
            get {
                object obj = ResourceManager.GetObject("Help20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Help24 {
            get {
                object obj = ResourceManager.GetObject("Help24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap HighSamplingMenuIcon {
            get {
                object obj = ResourceManager.GetObject("HighSamplingMenuIcon", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ImageJudge {
            get {
                object obj = ResourceManager.GetObject("ImageJudge", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon IndicatorHistoryForm {
            get {
                object obj = ResourceManager.GetObject("IndicatorHistoryForm", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap IndicatorHistoryMenu {
            get {
                object obj = ResourceManager.GetObject("IndicatorHistoryMenu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ListView {
            get {
                object obj = ResourceManager.GetObject("ListView", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap LoggerConfig_Menu {
            get {
                object obj = ResourceManager.GetObject("LoggerConfig_Menu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Machine3d {
            get {
                object obj = ResourceManager.GetObject("Machine3d", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap MachineDataSharing {
            get {
                object obj = ResourceManager.GetObject("MachineDataSharing", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap MachineDelete {
            get {
                object obj = ResourceManager.GetObject("MachineDelete", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap MachineDisposal {
            get {
                object obj = ResourceManager.GetObject("MachineDisposal", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap MachineryInfo {
            get {
                object obj = ResourceManager.GetObject("MachineryInfo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ManageCuttingTools {
            get {
                object obj = ResourceManager.GetObject("ManageCuttingTools", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Manual24 {
            get {
                object obj = ResourceManager.GetObject("Manual24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Menu20 {
            get {
                object obj = ResourceManager.GetObject("Menu20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap MesLinkMenu {
            get {
                object obj = ResourceManager.GetObject("MesLinkMenu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Offline {
            get {
                object obj = ResourceManager.GetObject("Offline", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Ok15 {
            get {
                object obj = ResourceManager.GetObject("Ok15", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Ok20 {
            get {
                object obj = ResourceManager.GetObject("Ok20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Online {
            get {
                object obj = ResourceManager.GetObject("Online", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap OnOff {
            get {
                object obj = ResourceManager.GetObject("OnOff", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon OnOffIcon {
            get {
                object obj = ResourceManager.GetObject("OnOffIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap OperatingStatus {
            get {
                object obj = ResourceManager.GetObject("OperatingStatus", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap OperatingStatusDetail {
            get {
                object obj = ResourceManager.GetObject("OperatingStatusDetail", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon OperatingStatusIcon {
            get {
                object obj = ResourceManager.GetObject("OperatingStatusIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap OperatingStatusMonitor {
            get {
                object obj = ResourceManager.GetObject("OperatingStatusMonitor", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Parts3d {
            get {
                object obj = ResourceManager.GetObject("Parts3d", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Pause {
            get {
                object obj = ResourceManager.GetObject("Pause", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap PcAuthentication {
            get {
                object obj = ResourceManager.GetObject("PcAuthentication", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap PdfFile {
            get {
                object obj = ResourceManager.GetObject("PdfFile", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Photo {
            get {
                object obj = ResourceManager.GetObject("Photo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon PhotoIcon {
            get {
                object obj = ResourceManager.GetObject("PhotoIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap PhotoWin {
            get {
                object obj = ResourceManager.GetObject("PhotoWin", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Pin {
            get {
                object obj = ResourceManager.GetObject("Pin", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Play {
            get {
                object obj = ResourceManager.GetObject("Play", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProcessData {
            get {
                object obj = ResourceManager.GetObject("ProcessData", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProcessEnd {
            get {
                object obj = ResourceManager.GetObject("ProcessEnd", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ProcessEndIcon {
            get {
                object obj = ResourceManager.GetObject("ProcessEndIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProcessRecord {
            get {
                object obj = ResourceManager.GetObject("ProcessRecord", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ProcessRecordIcon {
            get {
                object obj = ResourceManager.GetObject("ProcessRecordIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProcessStart {
            get {
                object obj = ResourceManager.GetObject("ProcessStart", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ProcessStartIcon {
            get {
                object obj = ResourceManager.GetObject("ProcessStartIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProcessStop {
            get {
                object obj = ResourceManager.GetObject("ProcessStop", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ProcessStopIcon {
            get {
                object obj = ResourceManager.GetObject("ProcessStopIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProcessSupplement {
            get {
                object obj = ResourceManager.GetObject("ProcessSupplement", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProductionVolume {
            get {
                object obj = ResourceManager.GetObject("ProductionVolume", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProductionVolumeHistory {
            get {
                object obj = ResourceManager.GetObject("ProductionVolumeHistory", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ProductionVolumeHistoryIcon {
            get {
                object obj = ResourceManager.GetObject("ProductionVolumeHistoryIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ProgramEvaluation {
            get {
                object obj = ResourceManager.GetObject("ProgramEvaluation", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap QrCode {
            get {
                object obj = ResourceManager.GetObject("QrCode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap RealtimeOperatingStatus {
            get {
                object obj = ResourceManager.GetObject("RealtimeOperatingStatus", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Refresh15 {
            get {
                object obj = ResourceManager.GetObject("Refresh15", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Refresh24 {
            get {
                object obj = ResourceManager.GetObject("Refresh24", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Remote {
            get {
                object obj = ResourceManager.GetObject("Remote", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap RemoteDesktopt {
            get {
                object obj = ResourceManager.GetObject("RemoteDesktopt", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon RemoteIcon {
            get {
                object obj = ResourceManager.GetObject("RemoteIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap RemoteSupport {
            get {
                object obj = ResourceManager.GetObject("RemoteSupport", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Report {
            get {
                object obj = ResourceManager.GetObject("Report", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ReportComparison {
            get {
                object obj = ResourceManager.GetObject("ReportComparison", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Save20 {
            get {
                object obj = ResourceManager.GetObject("Save20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Scheduler {
            get {
                object obj = ResourceManager.GetObject("Scheduler", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap SearchToolingList {
            get {
                object obj = ResourceManager.GetObject("SearchToolingList", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon SearchToolingList1 {
            get {
                object obj = ResourceManager.GetObject("SearchToolingList1", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Select20 {
            get {
                object obj = ResourceManager.GetObject("Select20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Select26 {
            get {
                object obj = ResourceManager.GetObject("Select26", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Setting {
            get {
                object obj = ResourceManager.GetObject("Setting", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap shortcutFile {
            get {
                object obj = ResourceManager.GetObject("shortcutFile", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap SpliVview20 {
            get {
                object obj = ResourceManager.GetObject("SpliVview20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap StopInPrg {
            get {
                object obj = ResourceManager.GetObject("StopInPrg", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon StopInPrgIcon {
            get {
                object obj = ResourceManager.GetObject("StopInPrgIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap SuperimposeData {
            get {
                object obj = ResourceManager.GetObject("SuperimposeData", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Bridavel {
            get {
                object obj = ResourceManager.GetObject("Bridavel", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon BridavelIcon {
            get {
                object obj = ResourceManager.GetObject("BridavelIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap TileView {
            get {
                object obj = ResourceManager.GetObject("TileView", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap TimeChart {
            get {
                object obj = ResourceManager.GetObject("TimeChart", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap TimeChartFile {
            get {
                object obj = ResourceManager.GetObject("TimeChartFile", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ToolCatalogSetting {
            get {
                object obj = ResourceManager.GetObject("ToolCatalogSetting", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ToolLifeMonitor {
            get {
                object obj = ResourceManager.GetObject("ToolLifeMonitor", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ToOtherMachine {
            get {
                object obj = ResourceManager.GetObject("ToOtherMachine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap UpdateHistory {
            get {
                object obj = ResourceManager.GetObject("UpdateHistory", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap UserStatistics {
            get {
                object obj = ResourceManager.GetObject("UserStatistics", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap WattMeter {
            get {
                object obj = ResourceManager.GetObject("WattMeter", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap WelderProductivity {
            get {
                object obj = ResourceManager.GetObject("WelderProductivity", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap WeldingAmountCalc {
            get {
                object obj = ResourceManager.GetObject("WeldingAmountCalc", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap WeldingCondition {
            get {
                object obj = ResourceManager.GetObject("WeldingCondition", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap WeldingConditionDb {
            get {
                object obj = ResourceManager.GetObject("WeldingConditionDb", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon WeldingConditionDbIcon {
            get {
                object obj = ResourceManager.GetObject("WeldingConditionDbIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Icon WeldingConditionIcon {
            get {
                object obj = ResourceManager.GetObject("WeldingConditionIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Window {
            get {
                object obj = ResourceManager.GetObject("Window", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap WindowClose {
            get {
                object obj = ResourceManager.GetObject("WindowClose", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap WorkerLinkage {
            get {
                object obj = ResourceManager.GetObject("WorkerLinkage", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ZoomDown20 {
            get {
                object obj = ResourceManager.GetObject("ZoomDown20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ZoomUp20 {
            get {
                object obj = ResourceManager.GetObject("ZoomUp20", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
    }
}
