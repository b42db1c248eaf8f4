namespace Ralvero.VALVARIO.KMLib.ToolConsultings
{
    using Ralvero.Common;
    using Ralvero.Common.Data;

    /// <summary>ツールコンサルティングパーツ種別</summary>
    public enum ToolConsultingToolElementType
    {
        /// <summary>指定無</summary>
        [KeyValue("Name", "")]
        None = 0,

        /// <summary>カッター</summary>
        [KeyValue("Name", 5)]
        Cutter,

        /// <summary>アダプター</summary>
        [KeyValue("Name", 6)]
        Adaptor,

        /// <summary>その他</summary>
        [KeyValue("Name", 7)]
        Other,
    }
}
