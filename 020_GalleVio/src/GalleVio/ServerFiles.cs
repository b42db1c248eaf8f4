/*
 * Data contracts for moving files between client and server: file info as reported by the server,
 * a read result pairing that info with content, and a write request. The client also sends its own
 * file info for comparison, and the server's reply to that comparison has its own contract.
 */
using System;
using System.Runtime.Serialization;

namespace GalleVio
{
    /// <summary>サーバー上のファイルの情報</summary>
    [DataContract]
    public class ServerFileInfo
    {
        /// <summary>サーバー上のパス(ルートからの相対パス)</summary>
        [DataMember]
        public string Path { get; set; } = "";

        [DataMember]
        public bool Exists { get; set; }

        [DataMember]
        public long Size { get; set; }

        [DataMember]
        public DateTime UpdateDate { get; set; }
    }

    /// <summary>サーバーから読み込んだファイル</summary>
    [DataContract]
    public class ServerFileReadData2
    {
        [DataMember]
        public ServerFileInfo Info { get; set; } = new ServerFileInfo();

        /// <summary>
        /// Byte arrays have no initializer, so they stay null unless set.
        /// </summary>
        [DataMember]
        public byte[] Data { get; set; }
    }

    /// <summary>サーバーに書き込むファイル</summary>
    [DataContract]
    public class ServerFileWriteData
    {
        [DataMember]
        public string Path { get; set; } = "";

        [DataMember]
        public byte[] Data { get; set; }
    }

    /// <summary>クライアントが持つファイルの情報(比較用)</summary>
    [DataContract]
    public class ClientFileInfo
    {
        [DataMember]
        public string Path { get; set; } = "";

        [DataMember]
        public long Size { get; set; }

        [DataMember]
        public DateTime UpdateDate { get; set; }
    }

    /// <summary>比較の結果、サーバーが返したファイル(クライアントと同じならData=null)</summary>
    [DataContract]
    public class ServerFileCompareAndReadData
    {
        [DataMember]
        public string Path { get; set; } = "";

        /// <summary>
        /// Null here means the client's copy matched, which is not the same as an empty file (a
        /// zero-length array).
        /// </summary>
        [DataMember]
        public byte[] Data { get; set; }
    }
}
