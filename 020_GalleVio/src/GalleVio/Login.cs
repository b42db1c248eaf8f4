/*
 * Data contracts of the login exchange: the user, viewer and app version sent at login, the key
 * and public information returned, the user's affiliation and personal details, and the server's
 * settings. Every string starts as "", and every list or nested object has an initializer, so a
 * newly constructed object has no null member. LengthUnit has no initializer and starts at Metric,
 * the enum's zero value.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using GalleVio.Enums;
using GalleVio.SqlServerModel;

namespace GalleVio
{
    /// <summary>ログインする利用者とアプリ</summary>
    [DataContract]
    public class LoginArgs
    {
        /// <summary>ユーザーID</summary>
        [DataMember]
        public string OperationUser { get; set; } = "";

        /// <summary>ビューアーID</summary>
        [DataMember]
        public string ViewerId { get; set; } = "";

        /// <summary>アプリのバージョン</summary>
        [DataMember]
        public string AppVersion { get; set; } = "";
    }

    /// <summary>ログインキー</summary>
    [DataContract]
    public class LoginKey
    {
        /// <summary>
        /// Key is LoginKey's only member and starts empty.
        /// </summary>
        [DataMember]
        public string Key { get; set; } = "";
    }

    /// <summary>ログインの情報</summary>
    [DataContract]
    public class PublicLoginInfo
    {
        [DataMember]
        public string OperationUser { get; set; } = "";

        /// <summary>アカウントの長さ単位</summary>
        [DataMember]
        public LengthUnitType LengthUnit { get; set; }
    }

    /// <summary>利用者の所属(会社・国)</summary>
    [DataContract]
    public class AdminInfo
    {
        /// <summary>
        /// Of AdminInfo's three strings, only CountryName is not also found in PersonalInfo.
        /// </summary>
        [DataMember]
        public string OperationUser { get; set; } = "";

        [DataMember]
        public string CompanyName { get; set; } = "";

        [DataMember]
        public string CountryName { get; set; } = "";
    }

    /// <summary>利用者の個人情報</summary>
    [DataContract]
    public class PersonalInfo
    {
        [DataMember]
        public string OperationUser { get; set; } = "";

        [DataMember]
        public string UserMailAddress { get; set; } = "";

        /// <summary>
        /// These are the same affiliation fields as in ViewerLoginSummary, with Company here
        /// matching CompanyName there. The two types are unrelated, and nothing here converts one
        /// into the other.
        /// </summary>
        [DataMember]
        public string Company { get; set; } = "";

        [DataMember]
        public string Place { get; set; } = "";

        [DataMember]
        public string Division { get; set; } = "";

        [DataMember]
        public string Department { get; set; } = "";

        [DataMember]
        public string Group { get; set; } = "";
    }

    /// <summary>サーバーの情報</summary>
    [DataContract]
    public class ServerInfo
    {
        /// <summary>サーバー状態のURL</summary>
        [DataMember]
        public string ServerStatusUrl { get; set; } = "";

        /// <summary>利用規約の日付</summary>
        [DataMember]
        public TermsDates TermsDates { get; set; } = new TermsDates();

        /// <summary>ロゴを表示する国</summary>
        [DataMember]
        public List<LogoUseCountry> LogoUseCountries { get; set; } = new List<LogoUseCountry>();

        [DataMember]
        public string SupportMailAddress { get; set; } = "";

        /// <summary>
        /// The maker flags that follow are independent booleans, each false by default, so any
        /// combination of them can be set.
        /// </summary>
        [DataMember]
        public string SupportPhone { get; set; } = "";

        /// <summary>メーカーのログインか</summary>
        [DataMember]
        public bool IsMaker { get; set; }

        /// <summary>工具メーカーのログインか</summary>
        [DataMember]
        public bool IsToolMaker { get; set; }

        /// <summary>設備メーカーのログインか</summary>
        [DataMember]
        public bool IsMachineMaker { get; set; }

        /// <summary>
        /// CompanyName and EnglishCompanyName are separate members, and nothing here derives one
        /// from the other.
        /// </summary>
        [DataMember]
        public string CompanyName { get; set; } = "";

        [DataMember]
        public string EnglishCompanyName { get; set; } = "";

        /// <summary>Bridavelを配布するか</summary>
        [DataMember]
        public bool BridavelDistributionEnabled { get; set; }

        /// <summary>Bridavel2を配布するか</summary>
        [DataMember]
        public bool Bridavel2DistributionEnabled { get; set; }

        /// <summary>アクセスできる設備があるか</summary>
        [DataMember]
        public bool AccessableMcExists { get; set; }
    }

    /// <summary>利用規約の日付</summary>
    [DataContract]
    public class TermsDates
    {
        /// <summary>現在の利用規約の日付</summary>
        [DataMember]
        public DateTime Current { get; set; }
    }

    /// <summary>コールバック通知の取得条件</summary>
    [DataContract]
    public class GetCallbackNotificationsArgs
    {
        /// <summary>
        /// The only condition is this McId string, which is empty by default.
        /// </summary>
        [DataMember]
        public string McId { get; set; } = "";
    }
}
