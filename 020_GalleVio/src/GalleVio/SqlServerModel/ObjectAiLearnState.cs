namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>物体検知AI学習状態</summary>
    public enum ObjectAiLearnState
    {
        /// <summary>なし</summary>
        [KeyValue("Name", 1)]
        None = 0,
        /// <summary>学習中</summary>
        [KeyValue("Name", 2)]
        Learning,
        /// <summary>学習済</summary>
        [KeyValue("Name", 3)]
        Learned,
        /// <summary>キャンセル</summary>
        [KeyValue("Name", 4)]
        Cancel,
        /// <summary>エラー</summary>
        [KeyValue("Name", 5)]
        Error,
        /// <summary>一定時間無反応</summary>
        [KeyValue("Name", 6)]
        StoppedTooLong,
    }
}
