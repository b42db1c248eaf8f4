/*
 * Data contracts for a PC's authentication state, a request to authenticate a PC, and a record of
 * a viewer agreeing to the terms. Both PC classes carry PcKey as their shared field.
 */
using System;
using System.Runtime.Serialization;

namespace GalleVio
{
    /// <summary>PCの認証情報</summary>
    [DataContract]
    public class PcAuthenticationInfo
    {
        [DataMember] public string PcKey { get; set; } = "";
        /// <summary>承認済みか</summary>
        [DataMember] public bool IsApproved { get; set; }
        [DataMember] public string EncryptedInfo { get; set; } = "";
    }

    /// <summary>PC認証の依頼</summary>
    [DataContract]
    public class PcAuthenticationRequestInfo
    {
        [DataMember] public string PcKey { get; set; } = "";
        [DataMember] public string OperationUser { get; set; } = "";
        [DataMember] public string UserMailAddress { get; set; } = "";
        [DataMember] public string Company { get; set; } = "";
    }

    /// <summary>利用規約への同意</summary>
    [DataContract]
    public class TermsAgreementInfo
    {
        /// <summary>
        /// DateTimeOffset keeps the offset of the agreement time.
        /// </summary>
        [DataMember] public DateTimeOffset AgreementDate { get; set; }
        [DataMember] public string ViewerId { get; set; } = "";
    }
}
