namespace GalleVio.Enums
{
    using Ralvero.Common.Data;

    /// <summary>マクロ変数使用機能種別</summary>
    public enum UsingMacroFeatureType
    {
        /// <summary>指定無</summary>
        [KeyValue("Name", "")]
        None = 0,
        /// <summary>部品物流取込機能</summary>
        [KeyValue("Name", 1)]
        ReadingPartNumbers,
        /// <summary>ホブ条件</summary>
        [KeyValue("Name", 2)]
        HobCondition,
        /// <summary>マクロ変数通知機能</summary>
        [KeyValue("Name", 3)]
        MacroValueNotification,
        /// <summary>加工終了信号連携機能</summary>
        [KeyValue("Name", 4)]
        ProcessEndSendMacro,
        /// <summary>TCODE連携機能</summary>
        [KeyValue("Name", 5)]
        TcodeSource,
        /// <summary>工具交換</summary>
        [KeyValue("Name", 6)]
        ToolChange,
        /// <summary>加工終了抽出機能</summary>
        [KeyValue("Name", 7)]
        ProcessEndMacro,
        /// <summary>瞬間写真</summary>
        [KeyValue("Name", 8)]
        MachineryPhoto,
        /// <summary>切屑パラメーター自動作成</summary>
        [KeyValue("Name", 9)]
        ChipFragParamAutoTune,
        /// <summary>複数加工プログラム対応機能</summary>
        [KeyValue("Name", 10)]
        MultiWorkProcessSupport,
        /// <summary>AIアラーム機能</summary>
        [KeyValue("Name", 11)]
        AiAlarm,
        /// <summary>高サンプリングデータ収集機能</summary>
        [KeyValue("Name", 12)]
        HighSampling,
        /// <summary>画像判定機能</summary>
        [KeyValue("Name", 13)]
        ImageJudge,
        /// <summary>CSV連携機能</summary>
        [KeyValue("Name", 14)]
        CsvLinkage,
    }
}
