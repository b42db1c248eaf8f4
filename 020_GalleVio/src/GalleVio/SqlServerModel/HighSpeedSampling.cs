using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Mc;

namespace GalleVio.SqlServerModel
{
    /// <summary>
    /// 高速サンプリング設定: the server's record of a setting (what the lists show) with its whole
    /// edit item (<see cref="Detail"/>), which goes over the wire as its ini text.
    /// </summary>
    [DataContract]
    public class HighSpeedSamplingSetting : ConfigBase
    {
        [DataMember] public string Id { get; set; } = "";
        [DataMember] public string McId { get; set; } = "";
        /// <summary>設備名</summary>
        [DataMember] public string EquipmentName { get; set; } = "";
        [DataMember] public string SettingName { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainProgramName { get; set; } = "";
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
        [DataMember] public string WorkPartsNo { get; set; } = "";
        [DataMember] public DateTime UpdateTime { get; set; }
        /// <summary>測定が有効か</summary>
        [DataMember] public bool IsEnabled { get; set; }
        /// <summary>閾値判定が有効か</summary>
        [DataMember] public bool IsEnabledThreshold { get; set; }

        /// <summary>The whole setting as it is edited.</summary>
        public HighSpeedSamplingDetail Detail { get; set; } = new HighSpeedSamplingDetail();

        /// <summary><see cref="Detail"/> as ini text (the form the server keeps).</summary>
        [DataMember]
        public string DetailText
        {
            get => Detail?.ToConfigString() ?? "";
            set => Detail = ConfigFromString<HighSpeedSamplingDetail>(value);
        }

        /// <summary>"品番 工程名 プログラム"</summary>
        public string ProcessDisplayStr() => string.Join(" ", new[] { PartsNum, ProcessName, MainProgramName });

        /// <summary>The setting names its process by the main program (else by part number and process name).</summary>
        public bool UseMainProgram() => string.IsNullOrEmpty(MainProgramName) == false;

        /// <summary>The record of an edited setting of the machine (updated now).</summary>
        public static HighSpeedSamplingSetting FromDetail(HighSpeedSamplingDetail detail, MachineInfoKey mc)
        {
            var d = detail.CloneAndCast();
            if (mc != null) d.McId = mc.McId;
            return new HighSpeedSamplingSetting
            {
                Id = d.Id,
                McId = d.McId,
                EquipmentName = mc?.Name ?? "",
                SettingName = d.Name,
                ProcessName = d.ProcessName,
                MainProgramName = d.MainPrgNo,
                PartsNum = d.WorkPartsNo,
                MainPrgNo = d.MainPrgNo,
                WorkPartsNo = d.WorkPartsNo,
                UpdateTime = DateTime.Now,
                IsEnabled = d.IsEnabled,
                IsEnabledThreshold = d.IsEnabledThreshold,
                Detail = d,
            };
        }

        internal static T ConfigFromString<T>(string text) where T : ConfigBase, new()
        {
            var config = new T();
            config.ReadConfigString(text);
            return config;
        }

        IniFlow<HighSpeedSamplingSetting> Flow
        {
            get
            {
                var flow = new IniFlow<HighSpeedSamplingSetting>(this);
                flow.Add(x => x.Id, "");
                flow.Add(x => x.McId, "");
                flow.Add(x => x.EquipmentName, "");
                flow.Add(x => x.SettingName, "");
                flow.Add(x => x.ProcessName, "");
                flow.Add(x => x.MainProgramName, "");
                flow.Add(x => x.PartsNum, "");
                flow.Add(x => x.MainPrgNo, "");
                flow.Add(x => x.WorkPartsNo, "");
                flow.Add(x => x.UpdateTime, default(DateTime));
                flow.Add(x => x.IsEnabled, false);
                flow.Add(x => x.IsEnabledThreshold, false);
                flow.AddRead(() => Detail ??= new HighSpeedSamplingDetail());
                flow.AddChildConfig(Detail ?? (Detail = new HighSpeedSamplingDetail()), "Detail");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>
    /// 高速サンプリング設定の内容: which run it was made from, the program spans to measure (one
    /// <see cref="ProgramDetail"/> per group), the device and its 8 channels / axes
    /// (<see cref="AxisDetails"/>), noise filter and thresholds.
    /// </summary>
    public class HighSpeedSamplingDetail : ConfigBase
    {
        /// <summary>最大チャンネル数</summary>
        public const int MaxChCount = 8;

        /// <summary>閾値の範囲</summary>
        public static Range<double> ThresholdRange { get; } = Range.New(-999999d, 999999d);

        public HighSpeedSamplingDetail()
        {
            Clear();
            Id = Guid.NewGuid().ToString();
        }

        public string Id { get; set; } = "";
        public string McId { get; set; } = "";
        /// <summary>設定名称</summary>
        public string Name { get; set; } = "";
        /// <summary>設定の元にした加工の開始日時</summary>
        public DateTime ProcessStartTime { get; set; }
        public string WorkPartsNo { get; set; } = "";
        public string ProcessName { get; set; } = "";
        public string MainPrgNo { get; set; } = "";
        /// <summary>測定データの保存間隔 (1 or 10 ms)</summary>
        public int DataSaveSpanMsec { get; set; } = 10;
        public HighSamplingMeasDevice MeasDevice { get; set; } = HighSamplingMeasDevice.AdUnit;
        /// <summary>測定が有効か</summary>
        public bool IsEnabled { get; set; }
        /// <summary>閾値判定が有効か (いずれかの軸で有効)</summary>
        public bool IsEnabledThreshold { get; set; }
        /// <summary>測定開始/終了をマクロ変数でフィードバックする</summary>
        public bool IsEnabledMacroValueFeedback { get; set; }
        /// <summary>プログラムの変化に追従する</summary>
        public bool PrgChangeAdapting { get; set; }
        public NoiseFilterType NoiseFilterType { get; set; } = NoiseFilterType.MovingAverage;
        /// <summary>フィルタに使用するデータ数(奇数)</summary>
        public int NoiseFilterDataLength { get; set; } = 5;
        public List<ProgramDetail> ProgramDetails { get; set; } = new List<ProgramDetail>();
        public List<AxisDetail> AxisDetails { get; set; } = new List<AxisDetail>();
        /// <summary>The programs of the run (name → lines), kept so that the logger can find the blocks.</summary>
        public Dictionary<string, List<string>> PrgCodes { get; set; } = new Dictionary<string, List<string>>();

        /// <summary>One detail per channel (1…8); the window size fits the filter; the save span is 1 or 10 ms.</summary>
        public override void Validate()
        {
            if (AxisDetails.Count > MaxChCount) AxisDetails.RemoveRange(MaxChCount, AxisDetails.Count - MaxChCount);
            while (AxisDetails.Count < MaxChCount) AxisDetails.Add(new AxisDetail());
            for (var i = 0; i < AxisDetails.Count; i++) AxisDetails[i].ChNo = i + 1;

            var range = NoiseFilterType.GetWindowSizeRange();
            var length = Math.Min(Math.Max(NoiseFilterDataLength, range.Min), range.Max);
            if (length % 2 == 0) length = length + 1 <= range.Max ? length + 1 : length - 1;
            NoiseFilterDataLength = length;

            if (DataSaveSpanMsec != 1) DataSaveSpanMsec = 10;
        }

        IniFlow<HighSpeedSamplingDetail> Flow
        {
            get
            {
                var flow = new IniFlow<HighSpeedSamplingDetail>(this);
                flow.Add(x => x.Id, "");
                flow.Add(x => x.McId, "");
                flow.Add(x => x.Name, "");
                flow.Add(x => x.ProcessStartTime, default(DateTime));
                flow.Add(x => x.WorkPartsNo, "");
                flow.Add(x => x.ProcessName, "");
                flow.Add(x => x.MainPrgNo, "");
                flow.Add(x => x.DataSaveSpanMsec, 10);
                flow.Add(x => x.MeasDevice, HighSamplingMeasDevice.AdUnit);
                flow.Add(x => x.IsEnabled, false);
                flow.Add(x => x.IsEnabledThreshold, false);
                flow.Add(x => x.IsEnabledMacroValueFeedback, false);
                flow.Add(x => x.PrgChangeAdapting, false);
                flow.Add(x => x.NoiseFilterType, NoiseFilterType.MovingAverage);
                flow.Add(x => x.NoiseFilterDataLength, 5);
                flow.AddConfigList(ProgramDetails, "ProgramDetails");
                flow.AddConfigList(AxisDetails, "AxisDetails");
                flow.AddRead(() => PrgCodes.Clear());
                flow.AddDictionary(PrgCodes, "PrgCodes");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>
    /// 測定するチャンネル: on the AD unit a channel (enabled, data name); on the machine an axis and
    /// its data type. Each may filter noise and be judged against a threshold.
    /// </summary>
    public class AxisDetail : ConfigBase
    {
        public int ChNo { get; set; }
        /// <summary>ADユニットのチャンネルを測定する</summary>
        public bool EnableCh { get; set; }
        /// <summary>ADユニットのチャンネルのデータ名称</summary>
        public string AdChDataName { get; set; } = "";
        /// <summary>加工機の測定軸</summary>
        public AxisType Axis { get; set; } = AxisType.NotSet;
        /// <summary>主軸番号 (1～)</summary>
        public int MainAxisNo { get; set; }
        /// <summary>測定データの種類 (<see cref="MainAxisSamplingDataType"/> / <see cref="ServoAxisSamplingDataType"/>)</summary>
        public int DataType { get; set; }
        public bool NoiseFilterEnabled { get; set; }
        public bool IsEnabledThreshold { get; set; }
        public double Threshold { get; set; }

        /// <summary>"主軸1", "X軸" …</summary>
        public string DisplayAxisName => Axis == AxisType.MainAxis ? Axis.Name() + MainAxisNo : Axis.Name();

        /// <summary>The data type's "no: name" ("" when the axis measures none).</summary>
        public string DisplayDataTypeName
            => Axis.IsMain() ? ((MainAxisSamplingDataType)DataType).NameWithNo()
             : Axis.IsServo() ? ((ServoAxisSamplingDataType)DataType).NameWithNo()
             : "";

        /// <summary>Whether the channel measures something on the device.</summary>
        public bool CheckValid(HighSamplingMeasDevice device)
            => device == HighSamplingMeasDevice.McUnit
                ? (Axis.IsMain() || Axis.IsServo()) && DataType > 0
                : EnableCh;

        /// <summary>The channel's name on the device (axis on the machine, else "Ch n").</summary>
        public string DisplayName(HighSamplingMeasDevice device)
            => device == HighSamplingMeasDevice.McUnit ? DisplayAxisName : "Ch" + ChNo;

        /// <summary>The measured data's name on the device.</summary>
        public string DisplayDataName(HighSamplingMeasDevice device)
            => device == HighSamplingMeasDevice.McUnit ? DisplayDataTypeName : AdChDataName;

        IniFlow<AxisDetail> Flow
        {
            get
            {
                var flow = new IniFlow<AxisDetail>(this);
                flow.Add(x => x.ChNo, 0);
                flow.Add(x => x.EnableCh, false);
                flow.Add(x => x.AdChDataName, "");
                flow.Add(x => x.Axis, AxisType.NotSet);
                flow.Add(x => x.MainAxisNo, 0);
                flow.Add(x => x.DataType, 0);
                flow.Add(x => x.NoiseFilterEnabled, false);
                flow.Add(x => x.IsEnabledThreshold, false);
                flow.Add(x => x.Threshold, 0d);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>
    /// 測定するプログラム区間の一組: the spans the user selected and the verified spans (the
    /// selection with the two seconds before it), with the main program of the run.
    /// </summary>
    public class ProgramDetail : ConfigBase
    {
        public ProgramDetail()
        {
        }

        public ProgramDetail(List<PrgSpan> selectedSpans, List<PrgSpan> verifiedSpans, string mainPrgName)
        {
            SelectedSpans.AddRange(selectedSpans.Select(x => x.CloneAndCast()));
            VerifiedSpans.AddRange(verifiedSpans.Select(x => x.CloneAndCast()));
            MainPrgName = mainPrgName ?? "";
        }

        public List<PrgSpan> SelectedSpans { get; } = new List<PrgSpan>();
        public List<PrgSpan> VerifiedSpans { get; } = new List<PrgSpan>();
        public string MainPrgName { get; set; } = "";

        /// <summary>The spans of the program the selection starts in.</summary>
        public static List<PrgSpan> GetValidSpans(List<PrgSpan> spans)
        {
            var first = spans.OrderBy(x => x.BeginDate).FirstOrDefault();
            return first == null ? new List<PrgSpan>() : spans.Where(x => x.PrgName == first.PrgName).ToList();
        }

        /// <summary>Whether the spans belong to more than one program.</summary>
        public static bool ContainsMultiplePrg(List<PrgSpan> spans) => spans.Select(x => x.PrgName).Distinct().Count() > 1;

        IniFlow<ProgramDetail> Flow
        {
            get
            {
                var flow = new IniFlow<ProgramDetail>(this);
                flow.Add(x => x.MainPrgName, "");
                flow.AddConfigList(SelectedSpans, "SelectedSpans");
                flow.AddConfigList(VerifiedSpans, "VerifiedSpans");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>高速サンプリングの測定デバイス</summary>
    public enum HighSamplingMeasDevice
    {
        /// <summary>加工機 (CNC のサーボ/主軸データ)</summary>
        McUnit,
        /// <summary>ADユニット</summary>
        AdUnit,
        /// <summary>DI点</summary>
        DiPoint,
        /// <summary>タグサーバー</summary>
        TagServer,
    }

    /// <summary>加工機の測定軸 (names: string table "AxisType")</summary>
    public enum AxisType
    {
        NotSet,
        None,
        Dummy,
        MainAxis,
        SubAxisX,
        SubAxisY,
        SubAxisZ,
        SubAxisA,
        SubAxisB,
        SubAxisC,
    }

    public static class AxisTypeMixIn
    {
        public static string Name(this AxisType type) => HighSpeedSamplingStrings.Get(nameof(AxisType), (int)type, type.ToString());

        /// <summary>主軸か</summary>
        public static bool IsMain(this AxisType type) => type == AxisType.MainAxis;

        /// <summary>サーボ軸 (送り軸) か</summary>
        public static bool IsServo(this AxisType type) => type >= AxisType.SubAxisX && type <= AxisType.SubAxisC;
    }

    /// <summary>主軸の測定データ (the number is the logger's data number)</summary>
    public enum MainAxisSamplingDataType
    {
        Load = 1,
        Speed,
        Current,
        Disturbance,
    }

    public static class MainAxisSamplingDataTypeMixin
    {
        public static List<MainAxisSamplingDataType> GetAll() => Enum.GetValues(typeof(MainAxisSamplingDataType)).Cast<MainAxisSamplingDataType>().ToList();

        public static string Name(this MainAxisSamplingDataType type) => HighSpeedSamplingStrings.Get(nameof(MainAxisSamplingDataType), (int)type, type.ToString());

        public static string NameWithNo(this MainAxisSamplingDataType type) => (int)type + ": " + type.Name();

        /// <summary>Load is recommended; the disturbance value only with the abnormal-load detection option.</summary>
        public static bool IsRecommended(this MainAxisSamplingDataType type, bool isAbnormalLoadDetOption)
            => type == MainAxisSamplingDataType.Load || (isAbnormalLoadDetOption && type == MainAxisSamplingDataType.Disturbance);
    }

    /// <summary>サーボ軸の測定データ (the number is the logger's data number)</summary>
    public enum ServoAxisSamplingDataType
    {
        Load = 1,
        Speed,
        Current,
        PositionError,
        Disturbance,
    }

    public static class ServoAxisSamplingDataTypeMixin
    {
        public static List<ServoAxisSamplingDataType> GetAll() => Enum.GetValues(typeof(ServoAxisSamplingDataType)).Cast<ServoAxisSamplingDataType>().ToList();

        public static string Name(this ServoAxisSamplingDataType type) => HighSpeedSamplingStrings.Get(nameof(ServoAxisSamplingDataType), (int)type, type.ToString());

        public static string NameWithNo(this ServoAxisSamplingDataType type) => (int)type + ": " + type.Name();

        /// <summary>Load is recommended; the disturbance value only with the abnormal-load detection option.</summary>
        public static bool IsRecommended(this ServoAxisSamplingDataType type, bool isAbnormalLoadDetOption)
            => type == ServoAxisSamplingDataType.Load || (isAbnormalLoadDetOption && type == ServoAxisSamplingDataType.Disturbance);
    }

    /// <summary>ノイズ除去方法</summary>
    public enum NoiseFilterType
    {
        MovingAverage,
        Median,
        SavitzkyGolay,
    }

    public static class NoiseFilterTypeMixin
    {
        public static List<NoiseFilterType> GetAll() => Enum.GetValues(typeof(NoiseFilterType)).Cast<NoiseFilterType>().ToList();

        public static string Name(this NoiseFilterType type) => HighSpeedSamplingStrings.Get(nameof(NoiseFilterType), (int)type, type.ToString());

        /// <summary>The data counts the filter takes (odd): Savitzky-Golay 5–31, the others 3–99.</summary>
        public static Range<int> GetWindowSizeRange(this NoiseFilterType type)
            => type == NoiseFilterType.SavitzkyGolay ? Range.New(5, 31) : Range.New(3, 99);

        /// <summary>
        /// The values filtered with a centred window of windowSize values (the window shrinks at the
        /// ends; Savitzky-Golay fits a quadratic).
        /// </summary>
        public static List<double> Filter(this NoiseFilterType type, IList<double> values, int windowSize)
        {
            var half = Math.Max(windowSize, 1) / 2;
            var ret = new List<double>(values.Count);
            for (var i = 0; i < values.Count; i++)
            {
                var h = Math.Min(half, Math.Min(i, values.Count - 1 - i));
                var window = Enumerable.Range(i - h, 2 * h + 1).Select(j => values[j]).ToList();
                switch (type)
                {
                    case NoiseFilterType.Median:
                        ret.Add(window.OrderBy(x => x).ElementAt(h));
                        break;
                    case NoiseFilterType.SavitzkyGolay:
                        ret.Add(SavitzkyGolay(window, h));
                        break;
                    default:
                        ret.Add(window.Average());
                        break;
                }
            }
            return ret;
        }

        /// <summary>The centre value of a quadratic least-squares fit over x = -h…h.</summary>
        static double SavitzkyGolay(List<double> window, int h)
        {
            if (h < 2) return window.Average();
            // c0 of y = c0 + c1 x + c2 x²: weights (3(3m²+3m-1) - 15x²) / ((2m+3)(2m+1)(2m-1)) with m = h.
            double m = h;
            var norm = (2 * m + 3) * (2 * m + 1) * (2 * m - 1) / 3d;
            double sum = 0;
            for (var x = -h; x <= h; x++)
            {
                sum += (3 * m * m + 3 * m - 1 - 5d * x * x) * window[x + h];
            }
            return sum / norm;
        }
    }
}

namespace GalleVio.SqlServerModel
{
    static class HighSpeedSamplingStrings
    {
        /// <summary>表示名(文字列表にないときは列挙名)</summary>
        public static string Get(string section, int no, string fallback)
        {
            var name = PipeApp.ResStr.Get(section, no);
            return string.IsNullOrEmpty(name) ? fallback : name;
        }
    }
}
