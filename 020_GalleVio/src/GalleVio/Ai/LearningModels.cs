/*
 * Defines the serialisable settings and results passed around for AI learning: where learning data
 * comes from, how it is normalised and divided, which items are OK or NG, and the per-item
 * abnormality with the threshold that judges it. The three learning settings derive from
 * CommonLearningConfig. Each subclass's Flow adds CommonFlow first, so the shared ini keys are
 * read and written together with the subclass's own keys. LearningResult ties the items to its
 * config through the OK and NG keys. Its threshold helpers set AbnormalThreshold and then clamp it
 * with Validate, and Refresh passes OkValues, NgValues and the threshold to Evaluate to rebuild
 * Info.EvaluationValues. Display names come from AiStrings, which falls back to a given name when
 * the string table has no entry.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using GalleVio.AzureDb;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;

namespace GalleVio.Ai
{
    /// <summary>学習データの取得元</summary>
    public enum SrcDataType
    {
        /// <summary>設備の加工結果 (トレンド)</summary>
        KomMics,
        /// <summary>CSVファイル</summary>
        AiComponent,
        /// <summary>高速サンプリングの測定データ</summary>
        HighSampling,
    }

    /// <summary>
    /// Groups the sources for LearningConfig's Support properties. KomMics counts as both a cut
    /// result and a process, HighSampling as a cut result only, and AiComponent only as CSV.
    /// </summary>
    public static class SrcDataTypeMixIn
    {
        /// <summary>設備の加工のデータ (加工結果・高速サンプリング) か</summary>
        public static bool IsCutResult(this SrcDataType type) => type == SrcDataType.KomMics || type == SrcDataType.HighSampling;

        /// <summary>加工結果のトレンドか</summary>
        public static bool IsProcess(this SrcDataType type) => type == SrcDataType.KomMics;

        /// <summary>
        /// ThinnedCountSupport pairs this with IsHighSampling, so both non-process sources allow
        /// thinning.
        /// </summary>
        public static bool IsCsv(this SrcDataType type) => type == SrcDataType.AiComponent;

        public static bool IsHighSampling(this SrcDataType type) => type == SrcDataType.HighSampling;
    }

    /// <summary>正規化に使うデータの性質 (names: string table "LearningDataPattern")</summary>
    public enum LearningDataPattern
    {
        /// <summary>連続値</summary>
        Continuous,
        /// <summary>離散値</summary>
        Discrete,
        /// <summary>ON/OFF</summary>
        Binary,
    }

    public static class LearningDataPatternMixIn
    {
        /// <summary>
        /// Lists every pattern in declaration order: Continuous, Discrete, Binary.
        /// </summary>
        public static List<LearningDataPattern> GetAll() => Enum.GetValues(typeof(LearningDataPattern)).Cast<LearningDataPattern>().ToList();

        /// <summary>
        /// Looks up the name by the enum's integer value in the LearningDataPattern section. For
        /// example, Binary (2) falls back to "Binary" when the table has no entry.
        /// </summary>
        public static string Name(this LearningDataPattern type) => AiStrings.Get(nameof(LearningDataPattern), (int)type, type.ToString());
    }

    /// <summary>学習の評価値 (names: string table "AiEvaluationValueType")</summary>
    public enum AiEvaluationValueType
    {
        /// <summary>正解率</summary>
        Accuracy,
        /// <summary>適合率</summary>
        Precision,
        /// <summary>再現率</summary>
        Recall,
        /// <summary>F値</summary>
        FMeasure,
        /// <summary>正常と異常の分離度 (異常の最小 ÷ 正常の最大)</summary>
        Separation,
    }

    public static class AiEvaluationValueTypeMixIn
    {
        /// <summary>
        /// Lists every type in declaration order, Accuracy to Separation, which are the same keys
        /// Evaluate fills.
        /// </summary>
        public static List<AiEvaluationValueType> GetAll() => Enum.GetValues(typeof(AiEvaluationValueType)).Cast<AiEvaluationValueType>().ToList();

        /// <summary>
        /// Unlike LearningDataPatternMixIn.Name, this is not an extension method, so call it as
        /// AiEvaluationValueTypeMixIn.Name(type).
        /// </summary>
        public static string Name(AiEvaluationValueType type) => AiStrings.Get(nameof(AiEvaluationValueType), (int)type, type.ToString());

        /// <summary>
        /// The evaluation of a judgement: OK items are normal, NG items abnormal; an item is judged
        /// abnormal when its value is above the threshold.
        /// </summary>
        public static Dictionary<AiEvaluationValueType, double> Evaluate(List<double> okValues, List<double> ngValues, double threshold)
        {
            // NG items are the positives: tp counts NG values strictly above the threshold and fn
            // counts the rest, so a value equal to the threshold is judged normal. The counts are
            // held as double so the ratios below divide in floating point.
            double tp = ngValues.Count(x => x > threshold), fn = ngValues.Count - tp;
            double fp = okValues.Count(x => x > threshold), tn = okValues.Count - fp;
            var ret = new Dictionary<AiEvaluationValueType, double>();
            // Example: ok {0.2, 0.5, 1.2}, ng {0.9, 1.5} and threshold 1.0 give tp 1, fn 1, fp 1,
            // tn 2 and total 5. That yields accuracy 0.6, precision 0.5 and recall 0.5.
            var total = tp + fn + fp + tn;
            // Each ratio becomes NaN instead of dividing by zero when its denominator is 0. For
            // example, with no NG items, Recall is NaN, and Precision is NaN too unless some OK
            // value is above the threshold.
            ret[AiEvaluationValueType.Accuracy] = total == 0 ? double.NaN : (tp + tn) / total;
            ret[AiEvaluationValueType.Precision] = tp + fp == 0 ? double.NaN : tp / (tp + fp);
            ret[AiEvaluationValueType.Recall] = tp + fn == 0 ? double.NaN : tp / (tp + fn);
            var p = ret[AiEvaluationValueType.Precision];
            var r = ret[AiEvaluationValueType.Recall];
            // The harmonic mean of precision and recall, 0.5 in the example above. It stays NaN
            // when either input is NaN or both are 0.
            ret[AiEvaluationValueType.FMeasure] = double.IsNaN(p) || double.IsNaN(r) || p + r == 0 ? double.NaN : 2 * p * r / (p + r);
            // In the example above this is 0.9 ÷ 1.2 = 0.75. With a positive OK maximum, a value
            // above 1 means every NG value is larger than every OK value. It is NaN when either
            // list is empty or the OK maximum is exactly 0.
            ret[AiEvaluationValueType.Separation] = okValues.Count == 0 || ngValues.Count == 0 || okValues.Max() == 0 ? double.NaN : ngValues.Min() / okValues.Max();
            return ret;
        }
    }

    /// <summary>正規化パラメータ (列の最小・最大)</summary>
    [DataContract]
    public class NormalizationParam : ConfigBase
    {
        /// <summary>
        /// Starts the range at 0 to 1, the same as the defaults in Flow, so Validate leaves a new
        /// instance unchanged.
        /// </summary>
        public NormalizationParam()
        {
            Max = 1;
        }

        /// <summary>
        /// Stores the bounds as given; Validate orders and widens them afterwards.
        /// </summary>
        public NormalizationParam(double min, double max)
        {
            Min = min;
            Max = max;
        }

        [DataMember] public double Min { get; set; }
        [DataMember] public double Max { get; set; }

        /// <summary>Min below Max (swapped when reversed; a range of 0 grows by 1).</summary>
        public override void Validate()
        {
            // Example: Min 5 and Max 2 become 2 to 5. An equal pair such as 3 and 3 then becomes 3
            // to 4, so the range is never zero wide after Validate.
            if (Min > Max)
            {
                var t = Min;
                Min = Max;
                Max = t;
            }
            if (Min == Max) Max = Min + 1;
        }

        /// <summary>
        /// A new flow is built on each access. Both ReadInner and WriteInner go through it, so each
        /// persisted property and its default are listed only once.
        /// </summary>
        IniFlow<NormalizationParam> Flow
        {
            get
            {
                var flow = new IniFlow<NormalizationParam>(this);
                flow.Add(x => x.Min, 0d);
                flow.Add(x => x.Max, 1d);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>
    /// 波形マッチング: the part of a wave (trigger) that marks where the AI range starts in each
    /// item of a CSV column; an item matches where the wave is close enough (MatchThreshold).
    /// </summary>
    [DataContract]
    public class WaveMatchingConfig : ConfigBase
    {
        [DataMember] public bool Enabled { get; set; }
        /// <summary>
        /// ColIndex chooses the CSV column the trigger wave is compared in.
        /// </summary>
        [DataMember] public int ColIndex { get; set; }
        /// <summary>
        /// The trigger and AI ranges are index pairs that Validate puts in ascending order. Nothing
        /// here checks them against each other or against a column's length.
        /// </summary>
        [DataMember] public int TriggerStartIndex { get; set; }
        [DataMember] public int TriggerEndIndex { get; set; }
        [DataMember] public int AiStartIndex { get; set; }
        [DataMember] public int AiEndIndex { get; set; }
        /// <summary>一致とみなす類似度 (0～1)</summary>
        [DataMember] public double MatchThreshold { get; set; } = 0.9;
        /// <summary>
        /// The trigger's sample values, persisted as a list through Flow like the indexes.
        /// </summary>
        [DataMember] public List<float> TriggerWave { get; set; } = new List<float>();

        /// <summary>
        /// The same 0 and 1 bounds that Validate clamps MatchThreshold to.
        /// </summary>
        public Range<double> MatchThresholdRange => Range.New(0d, 1d);

        public override void Validate()
        {
            // Example: 1.3 becomes 1 and −0.2 becomes 0. An index pair such as 50, 10 is swapped
            // to 10, 50.
            MatchThreshold = Math.Min(Math.Max(MatchThreshold, 0), 1);
            if (TriggerStartIndex > TriggerEndIndex) (TriggerStartIndex, TriggerEndIndex) = (TriggerEndIndex, TriggerStartIndex);
            if (AiStartIndex > AiEndIndex) (AiStartIndex, AiEndIndex) = (AiEndIndex, AiStartIndex);
        }

        /// <summary>
        /// The defaults here repeat the property initialisers, for example MatchThreshold 0.9 and
        /// an empty TriggerWave.
        /// </summary>
        IniFlow<WaveMatchingConfig> Flow
        {
            get
            {
                var flow = new IniFlow<WaveMatchingConfig>(this);
                flow.Add(x => x.Enabled, false);
                flow.Add(x => x.ColIndex, 0);
                flow.Add(x => x.TriggerStartIndex, 0);
                flow.Add(x => x.TriggerEndIndex, 0);
                flow.Add(x => x.AiStartIndex, 0);
                flow.Add(x => x.AiEndIndex, 0);
                flow.Add(x => x.MatchThreshold, 0.9);
                flow.Add(x => x.TriggerWave, new List<float>());
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>
    /// What every learning setting has: normalisation, the learning ratio, the AI program, how the
    /// data is divided and which operation states it takes.
    /// </summary>
    [DataContract]
    [KnownType(typeof(LearningConfig))]
    [KnownType(typeof(AutoLearningConfig))]
    [KnownType(typeof(MultiAutoLearningConfig))]
    public abstract class CommonLearningConfig : ConfigBase
    {
        /// <summary>The AI programs there are (the stand-in server has its statistical one).</summary>
        public static List<string> ProgramNames { get; } = new List<string> { "Statistics" };

        /// <summary>正規化パラメータを手入力する</summary>
        [DataMember] public bool NormalizationManualMode { get; set; }
        /// <summary>データの性質を自動で判別する</summary>
        [DataMember] public bool DataPatternAuto { get; set; } = true;
        /// <summary>
        /// DataPatterns and NormalizationParams hold one entry per column. Nothing in this class
        /// keeps their counts equal to ColCount.
        /// </summary>
        [DataMember] public List<LearningDataPattern> DataPatterns { get; set; } = new List<LearningDataPattern>();
        /// <summary>
        /// Holds config objects; CopyCommon builds new NormalizationParam instances, so the copy
        /// shares none of them with its source.
        /// </summary>
        [DataMember] public List<NormalizationParam> NormalizationParams { get; set; } = new List<NormalizationParam>();
        /// <summary>正規化パラメータを読んだファイル (null: 画面で入力)</summary>
        [DataMember] public string NormalizationParamFile { get; set; }
        /// <summary>学習に使う割合(%) (残りで評価する)</summary>
        [DataMember] public int LearningRatio { get; set; } = 80;
        /// <summary>
        /// Validate resets any name missing from ProgramNames to the list's first entry.
        /// </summary>
        [DataMember] public string ProgramName { get; set; } = "Statistics";
        /// <summary>
        /// With DivisionAuto off, SetRealDivision also copies the width chosen on the graph into
        /// Division.
        /// </summary>
        [DataMember] public bool DivisionAuto { get; set; } = true;
        /// <summary>分割幅 (データ数)</summary>
        [DataMember] public int Division { get; set; } = 100;
        /// <summary>
        /// Validate forces IncludeFastFeed on whenever IncludeAllOperationType is on.
        /// </summary>
        [DataMember] public bool IncludeFastFeed { get; set; }
        [DataMember] public bool IncludeAllOperationType { get; set; }

        /// <summary>
        /// Validate clamps LearningRatio into this range. For example, 5 becomes 10 and 120 becomes
        /// 100; at 100, no share is left for evaluation.
        /// </summary>
        public Range<int> LearningRatioRange => Range.New(10, 100);

        /// <summary>The number of columns (trends) learnt.</summary>
        public abstract int ColCount { get; }

        /// <summary>Whether the operation states taken can be chosen.</summary>
        public virtual bool OperationTypeSelectSupport => true;

        /// <summary>Takes the settings every kind of learning has from another one.</summary>
        public void CopyCommon(CommonLearningConfig src)
        {
            // The lists are copied into new lists, so later edits to either config leave the other
            // untouched. The remaining values are strings, numbers and bools, which need no
            // copying.
            NormalizationManualMode = src.NormalizationManualMode;
            DataPatternAuto = src.DataPatternAuto;
            DataPatterns = src.DataPatterns.ToList();
            NormalizationParams = src.NormalizationParams.Select(x => new NormalizationParam(x.Min, x.Max)).ToList();
            NormalizationParamFile = src.NormalizationParamFile;
            LearningRatio = src.LearningRatio;
            ProgramName = src.ProgramName;
            DivisionAuto = src.DivisionAuto;
            Division = src.Division;
            IncludeFastFeed = src.IncludeFastFeed;
            IncludeAllOperationType = src.IncludeAllOperationType;
        }

        public override void Validate()
        {
            LearningRatio = Math.Min(Math.Max(LearningRatio, LearningRatioRange.Min), LearningRatioRange.Max);
            // A division below 1, such as 0 or −3, becomes 1.
            if (Division < 1) Division = 1;
            // ProgramNames starts with only "Statistics", so any other name is reset to it unless
            // the list has been extended.
            if (ProgramNames.Contains(ProgramName).Not()) ProgramName = ProgramNames.First();
            // Each parameter is ordered and widened in place by its own Validate.
            foreach (var p in NormalizationParams) p.Validate();
            // Taking all operation states includes fast feed, so the flag is forced on. Turning
            // IncludeAllOperationType off later does not turn IncludeFastFeed back off.
            if (IncludeAllOperationType) IncludeFastFeed = true;
        }

        /// <summary>
        /// Each subclass adds this flow before its own keys, so the shared settings live in the
        /// same ini as the subclass's settings. NormalizationParams is handed to AddConfigList as
        /// the list object under the key "NormalizationParams".
        /// </summary>
        protected IniFlow<CommonLearningConfig> CommonFlow
        {
            get
            {
                var flow = new IniFlow<CommonLearningConfig>(this);
                flow.Add(x => x.NormalizationManualMode, false);
                flow.Add(x => x.DataPatternAuto, true);
                flow.Add(x => x.DataPatterns, new List<LearningDataPattern>());
                flow.AddConfigList(NormalizationParams, "NormalizationParams");
                flow.Add(x => x.NormalizationParamFile, "");
                flow.Add(x => x.LearningRatio, 80);
                flow.Add(x => x.ProgramName, "Statistics");
                flow.Add(x => x.DivisionAuto, true);
                flow.Add(x => x.Division, 100);
                flow.Add(x => x.IncludeFastFeed, false);
                flow.Add(x => x.IncludeAllOperationType, false);
                return flow;
            }
        }

        /// <summary>Trend infos kept in the ini as their types and names.</summary>
        protected static void AddTrendInfos<T>(IniFlow<T> flow, List<CutResultTrendInfo> list, string key)
        {
            flow.AddRead(() =>
            {
                // The infos are stored as two parallel string lists; for example, the key
                // "TrendInfos" gives "TrendInfos.Types" and "TrendInfos.Names".
                var types = flow.Ini.GetValue(key + ".Types", new List<string>());
                var names = flow.Ini.GetValue(key + ".Names", new List<string>());
                list.Clear();
                // The count comes from the Types list. A name that ValueOrDefault returns as null
                // becomes "", and a type text that Enum.TryParse rejects leaves TrendType
                // unassigned.
                for (var i = 0; i < types.Count; i++)
                {
                    var info = new CutResultTrendInfo { NameWithUnit = names.ValueOrDefault(i) ?? "" };
                    if (Enum.TryParse<CutResultTrendType>(types[i], out var t)) info.TrendType = t;
                    list.Add(info);
                }
            });
            flow.AddWrite(() =>
            {
                // A null TrendType is written as "", which the read step turns back into no type
                // because TryParse fails on empty text.
                flow.Ini.SetValue(key + ".Types", list.Select(x => x.TrendType?.ToString() ?? "").ToList());
                flow.Ini.SetValue(key + ".Names", list.Select(x => x.NameWithUnit ?? "").ToList());
            });
        }
    }

    /// <summary>学習の設定 (一回の学習・推論)</summary>
    [DataContract]
    public class LearningConfig : CommonLearningConfig
    {
        public LearningConfig()
        {
            Clear();
        }

        /// <summary>学習結果の名前</summary>
        [DataMember] public string DisplayName { get; set; } = "";
        /// <summary>推論のみ (学習済みのモデルで判定する)</summary>
        [DataMember] public bool IsTestOnly { get; set; }
        /// <summary>機械診断</summary>
        [DataMember] public bool IsMachineDiagnosis { get; set; }
        /// <summary>
        /// Drives the Support properties below. Tool, log, delay, program-span and operation-state
        /// choices are allowed only for KomMics, and thinning only for CSV and HighSampling data.
        /// </summary>
        [DataMember] public SrcDataType SrcDataType { get; set; }
        /// <summary>
        /// Only meaningful with SrcDataType HighSampling. Flow stores the interval with
        /// TimeSpan.Zero as its default.
        /// </summary>
        [DataMember] public string HighSamplingSettingId { get; set; } = "";
        [DataMember] public string HighSamplingSettingName { get; set; } = "";
        [DataMember] public TimeSpan HighSamplingInterval { get; set; }
        /// <summary>工具番号 (-1: 指定なし)</summary>
        [DataMember] public int ToolNo { get; set; } = -1;
        /// <summary>データ遅れを除外する (null: 未選択)</summary>
        [DataMember] public bool? ExcludeDelay { get; set; }
        /// <summary>ログ番号 (-1: 指定なし)</summary>
        [DataMember] public int LogNo { get; set; } = -1;
        /// <summary>正常の項目のキー</summary>
        [DataMember] public List<string> OkItemKeys { get; set; } = new List<string>();
        /// <summary>異常の項目のキー</summary>
        [DataMember] public List<string> NgItemKeys { get; set; } = new List<string>();
        /// <summary>
        /// A child config that LearningConfig.Validate validates and Flow stores under the key
        /// "WaveMatching".
        /// </summary>
        [DataMember] public WaveMatchingConfig WaveMatching { get; set; } = new WaveMatchingConfig();
        /// <summary>プログラムの区間で絞り込む</summary>
        [DataMember] public bool PrgSpansUse { get; set; }
        [DataMember] public List<PrgSpan> PrgSpans { get; set; } = new List<PrgSpan>();
        [DataMember] public Dictionary<string, List<string>> PrgCodes { get; set; } = new Dictionary<string, List<string>>();
        /// <summary>間引き数 (n 個に 1 個)</summary>
        [DataMember] public int ThinnedCount { get; set; } = 1;
        /// <summary>実際の分割幅 (グラフで選んだ幅)</summary>
        [DataMember] public int RealDivision { get; set; } = 100;
        /// <summary>サーバーでの計算の名前</summary>
        [DataMember] public string CalculationName { get; set; } = "";
        /// <summary>
        /// ColCount counts TrendInfos for KomMics and CsvColIndexes for the other two sources,
        /// HighSampling included.
        /// </summary>
        [DataMember] public List<CutResultTrendInfo> TrendInfos { get; set; } = new List<CutResultTrendInfo>();
        [DataMember] public List<int> CsvColIndexes { get; set; } = new List<int>();
        /// <summary>正常の項目から作る模擬異常 (None: 作らない)</summary>
        [DataMember] public AiSimulatedNgType SimulatedNgType { get; set; }

        /// <summary>"学習・推論" / "推論のみ" / "機械診断"</summary>
        public string ModeName => AiStrings.Get("LearningMode", IsMachineDiagnosis ? 2 : IsTestOnly ? 1 : 0, IsTestOnly ? "Test" : "Learning");

        /// <summary>
        /// A tool number is offered only for KomMics data outside machine diagnosis. ToolNoValid
        /// further needs 0 or more, since −1 means no tool is given.
        /// </summary>
        public bool ToolNoSupport => SrcDataType.IsProcess() && IsMachineDiagnosis.Not();
        public bool ToolNoValid => ToolNoSupport && ToolNo >= 0;
        /// <summary>
        /// Narrows the base class's true to process trends only.
        /// </summary>
        public override bool OperationTypeSelectSupport => SrcDataType.IsProcess();
        public bool ExcludeDelaySupport => SrcDataType.IsProcess();

        /// <summary>
        /// Exposes the nullable ExcludeDelay as a plain bool: null reads as false, and setting it
        /// always records a choice.
        /// </summary>
        public bool ExcludeDelayValue
        {
            get => ExcludeDelay ?? false;
            set => ExcludeDelay = value;
        }

        public bool LogNoSupport => SrcDataType.IsProcess();
        public bool LogNoValid => LogNoSupport && LogNo >= 0;
        /// <summary>
        /// Example: LogNo 3 on KomMics shows "3"; −1, or any LogNo with a CSV source, shows "-".
        /// </summary>
        public string LogNoStr => LogNoValid ? LogNo.ToString() : "-";
        public bool PrgSpanSupport => SrcDataType.IsProcess();
        public bool ThinnedCountSupport => SrcDataType.IsCsv() || SrcDataType.IsHighSampling();
        public Range<int> ThinnedCountRange => Range.New(1, 100);

        public override int ColCount => SrcDataType.IsProcess() ? TrendInfos.Count : CsvColIndexes.Count;

        /// <summary>
        /// Linear lookups in the key lists. A key found in neither list is neither OK nor NG, so
        /// its item is left out of OkValues, NgValues and every confusion-matrix cell.
        /// </summary>
        public bool IsOkKey(string key) => OkItemKeys.Contains(key);
        public bool IsNgKey(string key) => NgItemKeys.Contains(key);

        /// <summary>The width the user chose on the graph (also the division when it is not automatic).</summary>
        public void SetRealDivision(int division)
        {
            // Example: 0 or −5 is stored as 1. With DivisionAuto on, Division keeps its own value
            // and only RealDivision changes.
            RealDivision = Math.Max(division, 1);
            if (DivisionAuto.Not()) Division = RealDivision;
        }

        public override void Validate()
        {
            // The common clamps run first, then the settings specific to this class.
            base.Validate();
            ThinnedCount = Math.Min(Math.Max(ThinnedCount, ThinnedCountRange.Min), ThinnedCountRange.Max);
            WaveMatching.Validate();
            // A key listed as both OK and NG stays only in the OK list, so no item is counted on
            // both sides of Evaluate or the confusion matrix.
            NgItemKeys.RemoveAll(OkItemKeys.Contains);
        }

        IniFlow<LearningConfig> Flow
        {
            get
            {
                var flow = new IniFlow<LearningConfig>(this);
                flow.AddFlow(CommonFlow);
                flow.Add(x => x.DisplayName, "");
                flow.Add(x => x.IsTestOnly, false);
                flow.Add(x => x.IsMachineDiagnosis, false);
                flow.Add(x => x.SrcDataType, SrcDataType.KomMics);
                flow.Add(x => x.HighSamplingSettingId, "");
                flow.Add(x => x.HighSamplingSettingName, "");
                flow.Add(x => x.HighSamplingInterval, TimeSpan.Zero);
                flow.Add(x => x.ToolNo, -1);
                // ExcludeDelay is stored as text so that null survives a round trip. Empty text
                // reads as null; otherwise bool.Parse restores "True" or "False", and any other
                // text makes bool.Parse throw a FormatException.
                flow.AddRead(() => ExcludeDelay = flow.Ini.GetValue("ExcludeDelay", "") is var s && s.Length > 0 ? bool.Parse(s) : (bool?)null);
                // Writes bool.ToString's "True" or "False", or "" for null, in the form the read
                // step above expects.
                flow.AddWrite(() => flow.Ini.SetValue("ExcludeDelay", ExcludeDelay?.ToString() ?? ""));
                flow.Add(x => x.LogNo, -1);
                flow.Add(x => x.OkItemKeys, new List<string>());
                flow.Add(x => x.NgItemKeys, new List<string>());
                flow.AddChildConfig(WaveMatching, "WaveMatching");
                flow.Add(x => x.PrgSpansUse, false);
                flow.AddConfigList(PrgSpans, "PrgSpans");
                // Clears PrgCodes before AddDictionary reads it, so codes held before the read do
                // not remain mixed with the ones read.
                flow.AddRead(() => PrgCodes.Clear());
                flow.AddDictionary(PrgCodes, "PrgCodes");
                flow.Add(x => x.ThinnedCount, 1);
                flow.Add(x => x.RealDivision, 100);
                flow.Add(x => x.CalculationName, "");
                // Trend infos use the shared AddTrendInfos under the same key, "TrendInfos", in
                // all three learning configs.
                AddTrendInfos(flow, TrendInfos, "TrendInfos");
                flow.Add(x => x.CsvColIndexes, new List<int>());
                flow.Add(x => x.SimulatedNgType, AiSimulatedNgType.None);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>
    /// 自動学習の設定 (設備ごと): the server learns the machine's runs of the period again and
    /// again with it while it is enabled.
    /// </summary>
    [DataContract]
    public class AutoLearningConfig : CommonLearningConfig
    {
        public AutoLearningConfig()
        {
            Clear();
        }

        [DataMember] public string McId { get; set; } = "";
        /// <summary>自動学習を行う</summary>
        [DataMember] public bool Enabled { get; set; } = true;
        /// <summary>
        /// By default the period is the last seven days up to today, taken from the local clock
        /// when the object is made. Flow computes the same values as its ini defaults each time it
        /// is built.
        /// </summary>
        [DataMember] public DateTime DateMin { get; set; } = DateTime.Today.AddDays(-7);
        [DataMember] public DateTime DateMax { get; set; } = DateTime.Today;
        [DataMember] public List<CutResultTrendInfo> TrendInfos { get; set; } = new List<CutResultTrendInfo>();
        /// <summary>学習に使う工具</summary>
        [DataMember] public List<int> ToolNos { get; set; } = new List<int>();
        /// <summary>工具番号 → 工具名 (設定した時点)</summary>
        [DataMember] public Dictionary<int, string> ToolNames { get; set; } = new Dictionary<int, string>();
        /// <summary>刃先交換からの使用率で絞り込む</summary>
        [DataMember] public bool ChipChangeUse { get; set; }
        /// <summary>刃先交換からの使用率(%)の範囲</summary>
        [DataMember] public double ChipChangeMin { get; set; }
        [DataMember] public double ChipChangeMax { get; set; } = 100;

        public Range<double> ChipChangeMinRange => Range.New(0d, 100d);
        public Range<double> ChipChangeMaxRange => Range.New(0d, 100d);

        public override int ColCount => TrendInfos.Count;

        public override void Validate()
        {
            base.Validate();
            // A reversed period is swapped, so DateMin is never after DateMax.
            if (DateMin > DateMax) (DateMin, DateMax) = (DateMax, DateMin);
            // Keeps 0 ≤ ChipChangeMin ≤ ChipChangeMax ≤ 100. For example, −5 and 120 become 0 and
            // 100, while 60 and 40 become 60 and 60, because Max is raised to Min rather than
            // swapped with it.
            ChipChangeMin = Math.Min(Math.Max(ChipChangeMin, 0), 100);
            ChipChangeMax = Math.Min(Math.Max(ChipChangeMax, ChipChangeMin), 100);
        }

        IniFlow<AutoLearningConfig> Flow
        {
            get
            {
                var flow = new IniFlow<AutoLearningConfig>(this);
                flow.AddFlow(CommonFlow);
                flow.Add(x => x.McId, "");
                flow.Add(x => x.Enabled, true);
                flow.Add(x => x.DateMin, DateTime.Today.AddDays(-7));
                flow.Add(x => x.DateMax, DateTime.Today);
                AddTrendInfos(flow, TrendInfos, "TrendInfos");
                flow.Add(x => x.ToolNos, new List<int>());
                // ToolNames is cleared before the dictionary is read, so names from before the
                // read do not remain.
                flow.AddRead(() => ToolNames.Clear());
                flow.AddDictionary(ToolNames, "ToolNames");
                flow.Add(x => x.ChipChangeUse, false);
                flow.Add(x => x.ChipChangeMin, 0d);
                flow.Add(x => x.ChipChangeMax, 100d);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>自動学習の状況 (設備ごと)</summary>
    [DataContract]
    public class AutoLearningInfo
    {
        [DataMember] public string McId { get; set; } = "";
        /// <summary>最後に学習した日時 (まだなら既定値)</summary>
        [DataMember] public DateTime LastLearningDate { get; set; }
        /// <summary>最後の学習結果</summary>
        [DataMember] public LearningResultKey LastResultKey { get; set; }
    }

    /// <summary>複数設備の自動学習の設定</summary>
    [DataContract]
    public class MultiAutoLearningConfig : CommonLearningConfig
    {
        public MultiAutoLearningConfig()
        {
            Clear();
        }

        /// <summary>
        /// This class has no Validate of its own, so only the common rules apply. Its ExcludeDelay
        /// is a plain bool, unlike the nullable one in LearningConfig.
        /// </summary>
        [DataMember] public string Id { get; set; } = "";
        [DataMember] public string Name { get; set; } = "";
        /// <summary>
        /// McIds lists the machines learnt together; ColCount counts trend infos only, not
        /// machines.
        /// </summary>
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
        [DataMember] public List<CutResultTrendInfo> TrendInfos { get; set; } = new List<CutResultTrendInfo>();
        /// <summary>データ遅れを除外する</summary>
        [DataMember] public bool ExcludeDelay { get; set; }

        public override int ColCount => TrendInfos.Count;

        IniFlow<MultiAutoLearningConfig> Flow
        {
            get
            {
                var flow = new IniFlow<MultiAutoLearningConfig>(this);
                flow.AddFlow(CommonFlow);
                flow.Add(x => x.Id, "");
                flow.Add(x => x.Name, "");
                flow.Add(x => x.McIds, new List<string>());
                AddTrendInfos(flow, TrendInfos, "TrendInfos");
                flow.Add(x => x.ExcludeDelay, false);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>学習結果を作った設備</summary>
    [DataContract]
    public class ModelMcInfo
    {
        public ModelMcInfo()
        {
        }

        /// <summary>
        /// A null key leaves every field at its empty-string default instead of throwing.
        /// </summary>
        public ModelMcInfo(MachineInfoKey mc)
        {
            if (mc == null) return;
            McId = mc.McId;
            Name = mc.Name;
            Country = mc.Country;
            Company = mc.Company;
            Factory = mc.Factory;
            Building = mc.Building;
            LineName = mc.LineName;
        }

        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string Name { get; set; } = "";
        [DataMember] public string Country { get; set; } = "";
        [DataMember] public string Company { get; set; } = "";
        [DataMember] public string Factory { get; set; } = "";
        [DataMember] public string Building { get; set; } = "";
        [DataMember] public string LineName { get; set; } = "";
    }

    /// <summary>学習を依頼した人</summary>
    [DataContract]
    public class LearningUserInfo
    {
        [DataMember] public string UserCompanyName { get; set; } = "";
        [DataMember] public string Place { get; set; } = "";
        [DataMember] public string Department { get; set; } = "";
        [DataMember] public string Group { get; set; } = "";
        [DataMember] public string Division { get; set; } = "";
        [DataMember] public string PersonalName { get; set; } = "";
        [DataMember] public string UserMailAddress { get; set; } = "";
    }

    /// <summary>学習の状態</summary>
    public enum LearningState
    {
        Busy,
        Completed,
        Failed,
    }

    /// <summary>学習結果の情報 (一覧に出るもの)</summary>
    [DataContract]
    public class LearningResultInfo
    {
        [DataMember] public LearningResultKey Key { get; set; } = new LearningResultKey();
        [DataMember] public LearningState State { get; set; }
        /// <summary>失敗の理由</summary>
        [DataMember] public string ErrorMessage { get; set; } = "";
        [DataMember] public DateTime CreateDate { get; set; }
        /// <summary>計算にかかった時間</summary>
        [DataMember] public TimeSpan CalcTime { get; set; }
        [DataMember] public LearningUserInfo User { get; set; } = new LearningUserInfo();
        /// <summary>自動学習で作られた</summary>
        [DataMember] public bool IsAutoCreated { get; set; }
        /// <summary>自動で作り直された</summary>
        [DataMember] public bool IsAutoRecreated { get; set; }
        /// <summary>
        /// RecreateOriginalEvaluationValues is what CalcChangeRates compares EvaluationValues
        /// against.
        /// </summary>
        [DataMember] public string RecreateOriginalDisplayName { get; set; } = "";
        [DataMember] public Dictionary<AiEvaluationValueType, double> EvaluationValues { get; set; } = new Dictionary<AiEvaluationValueType, double>();
        [DataMember] public Dictionary<AiEvaluationValueType, double> RecreateOriginalEvaluationValues { get; set; } = new Dictionary<AiEvaluationValueType, double>();
        /// <summary>対象の工具 ("T1: φ10" など)</summary>
        [DataMember] public string ToolText { get; set; } = "";
        [DataMember] public ModelMcInfo Mc { get; set; } = new ModelMcInfo();
        /// <summary>Where the data was looked for (the viewer's search settings as ini text).</summary>
        [DataMember] public string SearchConfigText { get; set; } = "";

        public bool IsBusy => State == LearningState.Busy;
        public bool IsCompleted => State == LearningState.Completed;
        public bool IsFailed => State == LearningState.Failed;

        /// <summary>"name #no"</summary>
        public string GetDisplayName() => Key == null ? "" : Key.No > 0 ? Key.Name + " #" + Key.No : Key.Name;

        /// <summary>How much each evaluation value changed from the original result (%).</summary>
        public Dictionary<AiEvaluationValueType, double> CalcChangeRates()
            => EvaluationValues.Where(x => RecreateOriginalEvaluationValues.ContainsKey(x.Key))
                .ToDictionary(x => x.Key, x =>
                {
                    // Only types present in both dictionaries appear. Example: an original 0.8 and
                    // a current 0.9 give +12.5. Dividing by the absolute original keeps a positive
                    // rate meaning a rise even for negative originals, and an original of 0 or NaN
                    // gives NaN.
                    var org = RecreateOriginalEvaluationValues[x.Key];
                    return org == 0 || double.IsNaN(org) ? double.NaN : (x.Value - org) / Math.Abs(org) * 100;
                });
    }

    /// <summary>学習・評価した項目 (一回の加工、CSV の一ファイルなど) と、その異常度</summary>
    [DataContract]
    public class LearningItem
    {
        /// <summary>
        /// The key is matched against the config's OkItemKeys and NgItemKeys to decide whether the
        /// item is OK, NG or neither.
        /// </summary>
        [DataMember] public string Key { get; set; } = "";
        [DataMember] public string Name { get; set; } = "";
        /// <summary>学習に使った (残りは評価用)</summary>
        [DataMember] public bool IsLearning { get; set; }
        /// <summary>異常度の最大値</summary>
        [DataMember] public double MaxY { get; set; }
        /// <summary>時刻 (秒) ごとの異常度</summary>
        [DataMember] public List<float> Xs { get; set; } = new List<float>();
        /// <summary>
        /// Ys pairs with Xs by index. The threshold, the confusion matrix and Evaluate all use
        /// MaxY, not these lists.
        /// </summary>
        [DataMember] public List<float> Ys { get; set; } = new List<float>();
        /// <summary>加工 (設備の加工のデータのとき)</summary>
        [DataMember] public ProcessEnd ProcessEnd { get; set; } = new ProcessEnd();
    }

    /// <summary>学習・推論の結果: the items with their abnormality and the threshold that judges them.</summary>
    [DataContract]
    public class LearningResult
    {
        /// <summary>
        /// Info has no initialiser and may be null; Valid and Refresh check it before use.
        /// </summary>
        [DataMember] public LearningResultInfo Info { get; set; }
        [DataMember] public LearningConfig Config { get; set; } = new LearningConfig();
        [DataMember] public List<LearningItem> Items { get; set; } = new List<LearningItem>();
        /// <summary>異常判定値 (これを超えると異常)</summary>
        [DataMember] public double AbnormalThreshold { get; set; }
        /// <summary>ロガーで判定機能を利用する</summary>
        [DataMember] public bool InferenceEnabled { get; set; }
        /// <summary>学習したデータの列の名前</summary>
        [DataMember] public List<string> ColNames { get; set; } = new List<string>();

        /// <summary>
        /// Needs an Info with a key whose Id is not empty; an empty Id counts as no result.
        /// </summary>
        public bool Valid => Info != null && Info.Key != null && string.IsNullOrEmpty(Info.Key.Id) == false;

        /// <summary>The threshold can be set from 0 up to ten times the largest abnormality.</summary>
        public Range<double> AbnormalThresholdRange
            => Range.New(0d, Math.Max(1d, (Items?.Select(x => x.MaxY).DefaultIfEmpty(0).Max() ?? 0) * 10));

        /// <summary>
        /// Both lists are built anew on each access from the items' MaxY, selected by the config's
        /// OK and NG keys. They throw if Items or Config is null.
        /// </summary>
        public List<double> OkValues => Items.Where(x => Config.IsOkKey(x.Key)).Select(x => x.MaxY).ToList();
        public List<double> NgValues => Items.Where(x => Config.IsNgKey(x.Key)).Select(x => x.MaxY).ToList();

        /// <summary>Whether the item is judged abnormal (its abnormality above the threshold).</summary>
        public bool IsAbnormal(LearningItem item) => item.MaxY > AbnormalThreshold;

        /// <summary>
        /// The first item with the key, or null when none has it.
        /// </summary>
        public LearningItem GetItem(string key) => Items.FirstOrDefault(x => x.Key == key);

        /// <summary>
        /// Items that are OK (answerOk) or NG and judged OK (resultOk) or abnormal — a cell of the
        /// confusion matrix.
        /// </summary>
        public int GetItemCount(bool answerOk, bool resultOk)
            => Items.Count(x => (answerOk ? Config.IsOkKey(x.Key) : Config.IsNgKey(x.Key)) && IsAbnormal(x) != resultOk);

        /// <summary>The cell's share (%) of its answer's items.</summary>
        public double GetItemPer(bool answerOk, bool resultOk)
        {
            // The denominator is every item with that answer. Example: with 10 OK items, 2 of them
            // above the threshold, (true, true) gives 80 and (true, false) gives 20. With no items
            // of that answer, the result is 0 rather than NaN.
            var all = GetItemCount(answerOk, true) + GetItemCount(answerOk, false);
            return all == 0 ? 0 : GetItemCount(answerOk, resultOk) * 100d / all;
        }

        /// <summary>The threshold at the OK values' mean plus three standard deviations.</summary>
        public void CalcAbnormalThresholdBy3Sigma()
        {
            var ok = OkValues;
            // With no OK items, the threshold keeps its current value.
            if (ok.Count == 0) return;
            var mean = ok.Average();
            // The population standard deviation, dividing by n. Example: OK values 1, 2 and 3 give
            // mean 2, sigma √(2/3) ≈ 0.816 and a threshold ≈ 4.45, which Validate then clamps into
            // range.
            var sigma = Math.Sqrt(ok.Sum(x => (x - mean) * (x - mean)) / ok.Count);
            AbnormalThreshold = mean + 3 * sigma;
            Validate();
        }

        /// <summary>The threshold at the largest OK value (every OK item is judged OK).</summary>
        public void CalcAbnormalThresholdByOkMax()
        {
            var ok = OkValues;
            if (ok.Count == 0) return;
            AbnormalThreshold = ok.Max();
            Validate();
        }

        /// <summary>The threshold at the smallest NG value.</summary>
        public void CalcAbnormalThresholdByNgMin()
        {
            var ng = NgValues;
            if (ng.Count == 0) return;
            // An NG item exactly at the threshold is not above it, so this judges the smallest NG
            // item OK. Any OK item above that value is still judged abnormal.
            AbnormalThreshold = ng.Min();
            Validate();
        }

        /// <summary>Keeps the threshold in its range.</summary>
        public void Validate()
        {
            // Example: with a largest MaxY of 0.3 the range is 0 to max(1, 3) = 3, so 5 becomes 3
            // and −1 becomes 0. With no items, or Items null, the range is 0 to 1.
            var r = AbnormalThresholdRange;
            AbnormalThreshold = Math.Min(Math.Max(AbnormalThreshold, r.Min), r.Max);
        }

        /// <summary>Evaluates the judgement at the current threshold again.</summary>
        public void Refresh()
        {
            // The Calc methods and Validate do not call this, so call it after changing the
            // threshold or the OK and NG keys to bring EvaluationValues up to date.
            if (Info == null) return;
            Info.EvaluationValues = AiEvaluationValueTypeMixIn.Evaluate(OkValues, NgValues, AbnormalThreshold);
        }
    }

    /// <summary>学習したモデルの情報</summary>
    [DataContract]
    public class LearningModelInfo
    {
        [DataMember] public LearningResultKey Key { get; set; } = new LearningResultKey();
        /// <summary>学習データを AI で使える形に変換できなかった</summary>
        [DataMember] public bool IsModelConvertError { get; set; }
        [DataMember] public List<string> ColNames { get; set; } = new List<string>();
        /// <summary>列ごとの正常の平均と標準偏差 (位置ごと)</summary>
        [DataMember] public List<List<double>> Means { get; set; } = new List<List<double>>();
        /// <summary>
        /// Has the same shape as Means: the outer index is the column, in ColNames order, and the
        /// inner index is the position.
        /// </summary>
        [DataMember] public List<List<double>> Sigmas { get; set; } = new List<List<double>>();
        /// <summary>列ごとの正規化の幅 (最大−最小): the least deviation counted is 1% of it</summary>
        [DataMember] public List<double> Ranges { get; set; } = new List<double>();
    }

    /// <summary>学習の一項目のデータ (クライアントが送るとき)</summary>
    [DataContract]
    public class LearningDataItem
    {
        [DataMember] public string Key { get; set; } = "";
        [DataMember] public string Name { get; set; } = "";
        [DataMember] public ProcessEnd ProcessEnd { get; set; } = new ProcessEnd();
        /// <summary>時刻 (秒)</summary>
        [DataMember] public List<float> Xs { get; set; } = new List<float>();
        /// <summary>列ごとの値</summary>
        [DataMember] public List<List<float>> Columns { get; set; } = new List<List<float>>();
    }

    /// <summary>学習・推論の依頼</summary>
    [DataContract]
    public class StartAiLearningArgs
    {
        [DataMember] public LearningConfig Config { get; set; } = new LearningConfig();
        /// <summary>Where the data was looked for (the viewer's search settings as ini text).</summary>
        [DataMember] public string SearchConfigText { get; set; } = "";
        /// <summary>推論のみのとき、使う学習結果</summary>
        [DataMember] public LearningResultKey ModelKey { get; set; }
        [DataMember] public List<string> ColNames { get; set; } = new List<string>();
        /// <summary>学習データ (空ならサーバーが設備の加工結果から読む)</summary>
        [DataMember] public List<LearningDataItem> Items { get; set; } = new List<LearningDataItem>();
        [DataMember] public ModelMcInfo Mc { get; set; } = new ModelMcInfo();
        [DataMember] public string ToolText { get; set; } = "";
    }

    static class AiStrings
    {
        /// <summary>表示名(文字列表にないときは既定の名前)</summary>
        public static string Get(string section, int no, string fallback)
        {
            // An entry that is null or empty falls back to the given name.
            var name = PipeApp.ResStr.Get(section, no);
            return string.IsNullOrEmpty(name) ? fallback : name;
        }
    }
}
