/*
 * Holds the FFT calculation settings and a dictionary of numbered frequency-range selections, each
 * loaded and saved through an IniFlow; the ranges are nested under "SelectRangeInfos". Validate
 * normalises values in a fixed order: HzMin first, because the allowed range for HzMax starts at
 * HzMin, and ChCount before the range entries, because each entry's Ch is capped by ChCount.
 * ValidateFftRange does not adjust values; it raises an error through Program.ThrowException when
 * a frequency or a used range is unusable. Two static mix-in classes supply every enum value and
 * its display name from resource strings kept under the FftConfig key.
 */
using Ralvero.Common.Data;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMLL.Configs
{
    /// <summary>
    /// FFT設定クラス
    /// </summary>
    public class FftConfig : ConfigBase
    {
        /// <summary>
        /// FFTを計算して、保存するを有効に設定します
        /// </summary>
        public bool Enabled { get; set; } = false;

        /// <summary>
        /// 入力モード
        /// </summary>
        public FftInputMode InputMode { get; set; } = FftInputMode.Csv;

        /// <summary>
        /// 取得ディレクトリ
        /// </summary>
        public string FftSaveDir { get; set; } = "";

        /// <summary>
        /// 演算周波数（最小）
        /// </summary>
        public int HzMin { get; set; } = 10;

        /// <summary>
        /// 演算周波数（最大）
        /// </summary>
        public int HzMax { get; set; } = 10000;

        /// <summary>
        /// チャンネル数
        /// </summary>
        public int ChCount { get; set; } = 1;

        /// <summary>
        /// デバッグを有効に設定します
        /// </summary>
        public bool IsDebug { get; set; } = false;

        /// <summary>
        /// 範囲指定を有効に設定します
        /// </summary>
        public bool SelectRangeEnabled { get; set; } = false;

        /// <summary>
        /// 設備故障検知のみ計算する（負荷軽減のため）
        /// </summary>
        public bool SelectRangeIsOnlyMachineDiagnosis { get; set; } = true;

        /// <summary>
        /// 指定範囲情報
        /// </summary>
        public Dictionary<int, FftSelectRangeInfoConfig> SelectRangeInfos { get; set; } = SelectRangeNos.ToDictionary(
            no => no,
            no => new FftSelectRangeInfoConfig() { No = no });

        #region "Read/Write"

        /// <summary>
        /// A new flow is built on each access, so it always reflects the current SelectRangeInfos
        /// instance. Each default passed to Add repeats the property initializer above it.
        /// </summary>
        IniFlow<FftConfig> Flow
        {
            get
            {
                IniFlow<FftConfig> flow = new IniFlow<FftConfig>(this);
                // ----------------------------------------------
                flow.Add(x => x.Enabled, false); // FFTを計算して、保存する
                flow.Add(x => x.InputMode, FftInputMode.Csv); // 入力モード
                flow.Add(x => x.FftSaveDir, ""); // 取得ディレクトリ
                flow.Add(x => x.HzMin, 10); // 演算周波数（最小）
                flow.Add(x => x.HzMax, 10000); // 演算周波数（最大）
                flow.Add(x => x.ChCount, 1); // チャンネル数
                flow.Add(x => x.IsDebug, false); // デバッグ中です
                flow.Add(x => x.SelectRangeEnabled, false); // 指定範囲を使用する
                flow.Add(x => x.SelectRangeIsOnlyMachineDiagnosis, true); // 設備故障検知のみ計算する
                // Each range entry is read and written as a child config keyed by its dictionary
                // number. The entry's No is not part of its own flow; Validate restores it from
                // the key.
                flow.AddConfigDictionary(SelectRangeInfos, "SelectRangeInfos"); // 指定範囲情報
                // ----------------------------------------------
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }

        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }

        #endregion
        /// <summary>
        /// The order matters: HzMax is checked against FftMaxRange, which is built from HzMin, so
        /// HzMin must be settled first.
        /// </summary>
        public override void Validate()
        {
            HzMin = FftMinRange.ValidateValue(HzMin);
            HzMax = FftMaxRange.ValidateValue(HzMax);
            ChCount = ChCountRange.ValidateValue(ChCount);

            // 実ファイルモードのときは、ChCount 1 固定です
            if (InputMode == FftInputMode.Csv)
            {
                // This overrides whatever ChCountRange allowed, so CSV input always ends up with
                // exactly one channel.
                ChCount = 1;
            }

            // Repairs the dictionary so that every number in SelectRangeNos has an entry, even
            // after reading an older or partial file.
            foreach (int no in SelectRangeNos)
            {
                if (SelectRangeInfos.ContainsKey(no).Not())
                {
                    // The new entry starts with No = 1; the next assignment gives it the real
                    // number.
                    SelectRangeInfos.Add(no, new FftSelectRangeInfoConfig());
                }
                // 古い形式のとき、値が０になっているため
                SelectRangeInfos[no].No = no;
                // CHデータの場合、準備されてないchが指定された場合
                SelectRangeInfos[no].Ch = SelectRangeInfos[no].Ch <= ChCount ? SelectRangeInfos[no].Ch : ChCount;
                // Runs after HzMin and HzMax are validated, so each entry is checked against the
                // final band.
                SelectRangeInfos[no].Validate(HzMin, HzMax);
            }
        }

        /// <summary>
        /// FFT 演算範囲
        /// </summary>
        public Range<int> FftRange { get { return new Range<int>(10, 1000 * 10, 1); } }

        /// <summary>
        /// FFT 最小
        /// </summary>
        public Range<int> FftMinRange { get { return FftRange; } }

        /// <summary>
        /// FFT 最大
        /// </summary>
        public Range<int> FftMaxRange { get { return new Range<int>(HzMin, FftRange.Max, FftRange.Step.Value); } }

        /// <summary>
        /// チャンネル数
        /// </summary>
        public Range<int> ChCountRange { get { return new Range<int>(1, ChMaxCount, 1); } }

        /// <summary>
        /// チャンネルの最大数
        /// </summary>
        public static int ChMaxCount { get { return 2; } }

        /// <summary>
        /// 範囲指定の数
        /// </summary>
        public static int SelectRangeMaxCount { get { return 10; } }

        /// <summary>
        /// 範囲指定番号
        /// </summary>
        public static List<int> SelectRangeNos { get { return new Range<int>(1, SelectRangeMaxCount, 1).GetValues(); } }

        /// <summary>
        /// FFT変数範囲をチェック
        /// </summary>
        public void ValidateFftRange()
        {
            // 基本範囲チェックは無条件で行う
            if (FftRange.Contains(HzMin).Not() || FftRange.Contains(HzMax).Not())
            {
                // Raised when HzMin or HzMax falls outside FftRange, which is 10 to 10000. The
                // message is resource string 1, with that minimum and maximum filled in.
                Program.ThrowException(string.Format(
                    ResStr(1),
                    FftRange.Min,
                    FftRange.Max));
            }
            // 指定範囲の取得範囲チェック
            if (this.Enabled && this.SelectRangeEnabled)
            {
                foreach (int no in SelectRangeNos)
                {
                    // ValueOrDefault returns a fresh, unused entry for a missing key, and
                    // ValidateFftRange returns at once when Used is false, so a missing number
                    // never raises an error.
                    SelectRangeInfos.ValueOrDefault(no, new FftSelectRangeInfoConfig()).ValidateFftRange(new Range<int>(HzMin, HzMax));
                }
            }
        }

        /// <summary>
        /// 周波数ステップ数
        /// </summary>
        public int HzCount
        {
            get
            {
                // With the defaults, this is 10000 - 10 + 1 = 9991 frequency steps, and the result
                // is passed through ToOver(1).
                return (HzMax - HzMin + 1).ToOver(1);
            }
        }

        /// <summary>
        /// 有効な範囲作設定を返します。
        /// </summary>
        public List<FftSelectRangeInfoConfig> ValidSelectRanges
        {
            // A range is returned only when FFT and range selection are both enabled and the
            // entry's Valid holds, meaning it is used and both endpoints are non-zero.
            get
            {
                // 範囲指定の無効は、選択なし
                if (this.Enabled.Not() || this.SelectRangeEnabled.Not()) { return new List<FftSelectRangeInfoConfig>(); }
                // 有効設定取得
                return SelectRangeInfos.Values.Where(x => x.Valid).ToList();
            }
        }

        /// <summary>
        /// リソース文字を返します。
        /// </summary>
        /// <param name="no"></param>
        /// <returns></returns>
        private static string ResStr(int no)
        {
            // Shares the FftConfig resource key with FftSelectRangeInfoConfig, so both classes
            // look up their numbered strings in the same table.
            return Program.ResStr.Get(nameof(FftConfig), no);
        }
    }

    /// <summary>
    /// 入力モードクラス
    /// </summary>
    public static class FftInputModeMixIn
    {
        /// <summary>
        /// すべての入力モードを取得する
        /// </summary>
        /// <returns></returns>
        public static List<FftInputMode> GetAll()
        {
            // Info is built once, when the type is first used, from Program.ResStr under the
            // FftConfig key.
            return Info.GetAll();
        }

        /// <summary>
        /// 表示用の名前を取得する
        /// </summary>
        /// <param name="mode"></param>
        /// <returns></returns>
        public static string Name(this FftInputMode mode)
        {
            return Info[mode].GetName();
        }

        /// <summary>
        /// 入力モードの表示情報を保持する
        /// </summary>
        static EnumInfo<FftInputMode> Info { get; } = new EnumInfo<FftInputMode>(Program.ResStr, nameof(FftConfig));
    }

    /// <summary>
    /// 指定範囲情報設定クラス
    /// </summary>
    public class FftSelectRangeInfoConfig : ConfigBase
    {
        /// <summary>
        /// 使用するを有効に設定します
        /// </summary>
        public bool Used { get; set; } = false;

        /// <summary>
        /// 範囲指定番号
        /// </summary>
        public int No { get; set; } = 1;

        /// <summary>
        /// 参照CH No
        /// </summary>
        public int Ch { get; set; } = 1;

        /// <summary>
        /// 開始周波数
        /// </summary>
        public int HzStart { get; set; } = HzEmpty;

        /// <summary>
        /// 終了周波数
        /// </summary>
        public int HzEnd { get; set; } = HzEmpty;

        /// <summary>
        /// 計測タイプ
        /// </summary>
        public FftSelectRangeMeasType MeasType { get; set; } = FftSelectRangeMeasType.Max;

        /// <summary>
        /// 有効に設定を返します。
        /// </summary>
        public bool Valid { get { return Used && HzStart != HzEmpty && HzEnd != HzEmpty; } }

        /// <summary>
        /// ラベル名
        /// </summary>
        public string Name
        {
            // The number is zero-padded to three digits, so No = 3 gives "FFT003". The error
            // raised by ValidateFftRange uses this label.
            get { return $"FFT{No:000}"; }
        }

        /// <summary>
        /// Read/Writeワーク
        /// </summary>
        IniFlow<FftSelectRangeInfoConfig> Flow
        {
            get
            {
                // No is left out of the flow on purpose, because the owning FftConfig sets it from
                // the dictionary key.
                IniFlow<FftSelectRangeInfoConfig> flow = new IniFlow<FftSelectRangeInfoConfig>(this);
                flow.Add(x => x.Used, false); // 使用する
                flow.Add(x => x.Ch, 1); // 参考CH
                flow.Add(x => x.HzStart, HzEmpty); // 開始周波数
                flow.Add(x => x.HzEnd, HzEmpty); // 終了周波数
                flow.Add(x => x.MeasType, FftSelectRangeMeasType.Max); // 計測タイプ
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }

        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }

        /// <summary>
        /// Empty because range checks need the parent's HzMin and HzMax. FftConfig.Validate calls
        /// the two-argument overload instead.
        /// </summary>
        public override void Validate()
        {
            // なし（無効）
        }

        /// <summary>
        /// 指定範囲情報設定バリデート
        /// </summary>
        /// <param name="validMin"></param>
        /// <param name="validMax"></param>
        public void Validate(int validMin, int validMax)
        {
            // An unused entry keeps its stored values untouched.
            if (Used.Not()) { return; }

            // 範囲指定が入ったときのときのみ、データチェックを行う
            // ※設定のときは、範囲指定を0のままにしておく
            if (HzStart != HzEmpty)
            {
                var range = new Range<int>(validMin, validMax, 1);
                HzStart = range.ValidateValue(HzStart);
            }
            if (HzStart != HzEmpty && HzEnd != HzEmpty)
            {
                // The end is validated against a range that begins at the already validated start,
                // which keeps HzEnd from being checked against anything below HzStart.
                var range = new Range<int>(HzStart, validMax, 1);
                HzEnd = range.ValidateValue(HzEnd);
            }
        }

        /// <summary>
        /// 範囲指定カット用
        /// </summary>
        public static int HzEmpty { get { return 0; } }

        /// <summary>
        /// FFT変数範囲をチェック
        /// </summary>
        public void ValidateFftRange(Range<int> validRange)
        {
            // 指定範囲が有効の場合しか確認しない
            if (Used.Not()) { return; }

            // 使用する場合、指定領域は必須
            if (HzStart == HzEmpty || HzEnd == HzEmpty)
            {
                // A used entry must have both a start and an end, and the error message names the
                // entry by its FFTnnn label.
                Program.ThrowException($"{ResStr(4).FormatStr(Name)}");
            }
        }

        /// <summary>
        /// リソース文字を返します。
        /// </summary>
        /// <param name="no"></param>
        /// <returns></returns>
        private static string ResStr(int no)
        {
            // The literal string matches nameof(FftConfig) in the owning class, so both classes
            // read from the same resource table.
            return Program.ResStr.Get("FftConfig", no);
        }
    }

    /// <summary>
    /// 計測タイプクラス
    /// </summary>
    public static class FftSelectRangeMeasTypeMixIn
    {
        /// <summary>
        /// すべての計測タイプを取得する
        /// </summary>
        /// <returns></returns>
        public static List<FftSelectRangeMeasType> GetAll()
        {
            return Info.GetAll();
        }

        /// <summary>
        /// 表示用の名前を取得する
        /// </summary>
        /// <param name="measType"></param>
        /// <returns></returns>
        public static string Name(this FftSelectRangeMeasType measType)
        {
            return Info[measType].GetName();
        }

        /// <summary>
        /// 計測タイプの表示情報を保持する
        /// </summary>
        static EnumInfo<FftSelectRangeMeasType> Info { get; } = new EnumInfo<FftSelectRangeMeasType>(Program.ResStr, nameof(FftConfig));
    }
}
