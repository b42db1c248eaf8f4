using System.Runtime.Serialization;

namespace GalleVio
{
    /// <summary>
    /// State of a task the server runs in the background (see RemoteTaskId); Result is set once it is completed.
    /// </summary>
    [DataContract]
    public class RemoteTaskState<T>
    {
        [DataMember]
        public bool IsCompleted { get; set; }

        /// <summary>失敗したときのメッセージ(成功なら空)</summary>
        [DataMember]
        public string ErrorMessage { get; set; } = "";

        [DataMember]
        public T Result { get; set; }
    }

    /// <summary>サーバーで実行中のタスクのID</summary>
    [DataContract]
    public class RemoteTaskId
    {
        [DataMember]
        public string Id { get; set; } = "";
    }
}
