/*
 * Data contracts for the tool-consulting service's requests and replies. They cover registering or
 * updating a consulting and getting it back as the server stored it, listing the makers that
 * answer consultings, and adding, removing or fetching an attached file. Each file request names
 * its consulting by InfoId and the file by FileId.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Ralvero.VALVARIO.KMLib.ToolConsultings;

namespace GalleVio.ServiceArgses
{
    /// <summary>工具相談の登録・更新 (Id の無い相談は新規)</summary>
    [DataContract]
    public class UpdateToolConsultingInfoArgs
    {
        /// <summary>
        /// This has no initializer, so it stays null unless the caller sets it.
        /// </summary>
        [DataMember] public ToolConsultingInfo Info { get; set; }
    }

    /// <summary>更新後の工具相談 (サーバーが付けた承認状態と更新日時)</summary>
    [DataContract]
    public class UpdateToolConsultingInfoResult
    {
        [DataMember] public ToolConsultingInfo Info { get; set; }
    }

    /// <summary>工具相談に応じる工具メーカー</summary>
    [DataContract]
    public class GetToolConsultingMakersResult
    {
        /// <summary>
        /// The list starts empty rather than null, so a reply with no makers can be iterated
        /// without a check.
        /// </summary>
        [DataMember] public List<ToolConsultingMakerInfo> Makers { get; set; } = new List<ToolConsultingMakerInfo>();
    }

    /// <summary>工具相談への添付ファイルの登録</summary>
    [DataContract]
    public class AddToolConsultingFileArgs
    {
        [DataMember] public string InfoId { get; set; } = "";
        /// <summary>
        /// The caller supplies the file's Guid here. The same Guid then picks the file in the
        /// remove and get requests.
        /// </summary>
        [DataMember] public Guid FileId { get; set; }
        [DataMember] public string FileName { get; set; } = "";
        /// <summary>
        /// This defaults to an empty array, so an unset request carries zero bytes instead of null.
        /// </summary>
        [DataMember] public byte[] Data { get; set; } = new byte[0];
    }

    /// <summary>工具相談の添付ファイルの削除</summary>
    [DataContract]
    public class RemoveToolConsultingFileArgs
    {
        [DataMember] public string InfoId { get; set; } = "";
        [DataMember] public Guid FileId { get; set; }
    }

    /// <summary>工具相談の添付ファイルの取得</summary>
    [DataContract]
    public class GetToolConsultingFileArgs
    {
        [DataMember] public string InfoId { get; set; } = "";
        [DataMember] public Guid FileId { get; set; }
    }
}
