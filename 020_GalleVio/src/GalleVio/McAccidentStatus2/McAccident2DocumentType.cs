namespace GalleVio.McAccidentStatus2
{
    using Ralvero.Common.Data;

    /// <summary>帳票種別</summary>
    public enum McAccident2DocumentType
    {
        /// <summary>取説写真</summary>
        [KeyValue("Name", 1)]
        Manual = 0,
        /// <summary>故障報告書</summary>
        [KeyValue("Name", 2)]
        Report,
        /// <summary>故障見積書</summary>
        [KeyValue("Name", 3)]
        Quotation,
        /// <summary>メール添付書類</summary>
        [KeyValue("Name", 4)]
        MailAttach,
    }
}
