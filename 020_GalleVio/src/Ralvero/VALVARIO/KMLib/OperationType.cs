using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib
{
    /// <summary>稼働状態(名前は文字列表の "OperationType" 節の番号)</summary>
    public enum OperationType
    {
        /// <summary>指定無</summary>
        [KeyValue("Name", 0)]
        None = 0,
        /// <summary>切削</summary>
        [KeyValue("Name", 1)]
        Cut,
        /// <summary>早送り</summary>
        [KeyValue("Name", 2)]
        FastFeed,
        /// <summary>その他</summary>
        [KeyValue("Name", 3)]
        Other,
        /// <summary>一時停止</summary>
        [KeyValue("Name", 4)]
        Pause,
        /// <summary>外部切削</summary>
        [KeyValue("Name", 5)]
        ExternalCut,
        /// <summary>溶接</summary>
        [KeyValue("Name", 6)]
        Weld,
        /// <summary>移動</summary>
        [KeyValue("Name", 7)]
        Move,
        /// <summary>待機</summary>
        [KeyValue("Name", 8)]
        Wait,
        /// <summary>クリーナー</summary>
        [KeyValue("Name", 9)]
        Cleaner,
        /// <summary>ワイヤーカット</summary>
        [KeyValue("Name", 10)]
        WireCut,
        /// <summary>チップ交換</summary>
        [KeyValue("Name", 11)]
        ChipChange,
        /// <summary>リトライ</summary>
        [KeyValue("Name", 12)]
        Retry,
        /// <summary>センシング</summary>
        [KeyValue("Name", 13)]
        Search,
        /// <summary>ティーチング</summary>
        [KeyValue("Name", 14)]
        Teaching,
        /// <summary>計画停止</summary>
        [KeyValue("Name", 15)]
        PlanStop,
        /// <summary>異常停止</summary>
        [KeyValue("Name", 16)]
        ErrorStop,
        /// <summary>暖機</summary>
        [KeyValue("Name", 17)]
        WarmUp,
        /// <summary>ガウジング</summary>
        [KeyValue("Name", 18)]
        Gouging,
        /// <summary>グラインダー</summary>
        [KeyValue("Name", 19)]
        Grinder,
        /// <summary>チゼル</summary>
        [KeyValue("Name", 20)]
        Chisel,
        /// <summary>エアー</summary>
        [KeyValue("Name", 21)]
        Air,
        /// <summary>ポジショニング</summary>
        [KeyValue("Name", 22)]
        Positioning,
        /// <summary>移動・待機</summary>
        [KeyValue("Name", 23)]
        MoveAndWait,
        /// <summary>リングセンサー</summary>
        [KeyValue("Name", 24)]
        RingSensor,
        /// <summary>パワー測定</summary>
        [KeyValue("Name", 25)]
        PowerMeas,
        /// <summary>正味作業</summary>
        [KeyValue("Name", 26)]
        NetWork,
        /// <summary>付帯作業</summary>
        [KeyValue("Name", 27)]
        AncillaryWork,
        /// <summary>作業中停滞</summary>
        [KeyValue("Name", 28)]
        StagnationInWork,
        /// <summary>アーム作業</summary>
        [KeyValue("Name", 29)]
        RobotArmWork,
        /// <summary>ステーション移動</summary>
        [KeyValue("Name", 30)]
        MoveToStation,
        /// <summary>充電</summary>
        [KeyValue("Name", 31)]
        RobotCharge,
        /// <summary>停止</summary>
        [KeyValue("Name", 32)]
        Stop,
        /// <summary>停滞</summary>
        [KeyValue("Name", 33)]
        Stagnation,
        /// <summary>設備電源OFF</summary>
        [KeyValue("Name", 34)]
        McPowerOff,
        /// <summary>PC電源OFF</summary>
        [KeyValue("Name", 35)]
        PcPowerOff,
        /// <summary>休憩</summary>
        [KeyValue("Name", 36)]
        BreakTime,
        /// <summary>NC以外</summary>
        [KeyValue("Name", 37)]
        NotNC,
        /// <summary>連続異常</summary>
        [KeyValue("Name", 38)]
        ContinuousError,
        /// <summary>保留</summary>
        [KeyValue("Name", 39)]
        HoldOperation,
    }
}
