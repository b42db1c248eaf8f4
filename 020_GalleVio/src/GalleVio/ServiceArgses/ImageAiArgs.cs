/*
 * Argument data contracts for the image anomaly AI: start a learning run by history id, fetch
 * results for several configs, fetch one result's item data, and run inference on one image under
 * a config.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.ServiceArgses
{
    /// <summary>画像異常検知AIの学習開始</summary>
    [DataContract]
    public class StartImageAiLearningArgs
    {
        /// <summary>画像異常検知AI学習履歴ID</summary>
        [DataMember] public string Id { get; set; } = "";
    }

    /// <summary>画像異常検知AI結果の取得</summary>
    [DataContract]
    public class GetImageAiAlarmResultsArgs
    {
        [DataMember] public List<string> ConfigIds { get; set; } = new List<string>();
    }

    /// <summary>画像異常検知AI結果の要素データの取得</summary>
    [DataContract]
    public class GetImageAiAlarmResultItemDataArgs
    {
        [DataMember] public string ConfigId { get; set; } = "";
    }

    /// <summary>画像異常検知AIの推論</summary>
    [DataContract]
    public class InferImageAiAlarmArgs
    {
        /// <summary>
        /// Raw image bytes; null unless set, since there is no initializer.
        /// </summary>
        [DataMember] public byte[] ImageBytes { get; set; }
        [DataMember] public string ConfigId { get; set; } = "";
    }
}
