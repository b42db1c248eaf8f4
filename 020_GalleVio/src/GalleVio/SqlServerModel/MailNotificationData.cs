/*
 * A mail notification setting names target machines, direct addresses, mail group ids and the
 * events and processes to report. The group ids are resolved only against a MailGroupInfo list
 * passed in by the caller: GetGroupNameList returns the names of the matching groups, and
 * GetAllAddressList merges their addresses with the direct ones. CopyFrom turns one setting into a
 * copy of another. The event names come from a string table, with the enum name as fallback.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using GalleVio.EnOceans;

namespace GalleVio.SqlServerModel
{
    /// <summary>メール通知設定: 対象設備で起きたことを、宛先とメールグループに知らせる</summary>
    [DataContract]
    public class MailNotificationData
    {
        /// <summary>
        /// Each new instance gets its own fresh Guid, until CopyFrom or the caller replaces it.
        /// </summary>
        [DataMember] public Guid Id { get; set; } = Guid.NewGuid();
        /// <summary>対象設備ID</summary>
        [DataMember] public List<string> TargetMcIdList { get; set; } = new List<string>();
        /// <summary>宛先メールアドレス</summary>
        [DataMember] public List<string> MailAddressList { get; set; } = new List<string>();
        /// <summary>宛先メールグループID</summary>
        [DataMember] public List<string> MailGroupIdList { get; set; } = new List<string>();
        /// <summary>備考</summary>
        [DataMember] public string Remarks { get; set; } = "";
        /// <summary>開始工程</summary>
        [DataMember] public List<string> StartProcessesList { get; set; } = new List<string>();
        /// <summary>終了工程</summary>
        [DataMember] public List<string> EndProcessesList { get; set; } = new List<string>();
        /// <summary>プログラム変更工程</summary>
        [DataMember] public List<string> ProgramChangeProcessesList { get; set; } = new List<string>();
        /// <summary>アラーム番号</summary>
        [DataMember] public List<string> AlarmNoList { get; set; } = new List<string>();
        /// <summary>通知する事象</summary>
        [DataMember] public List<MailNotificationType> MailNotificationList { get; set; } = new List<MailNotificationType>();
        /// <summary>対象センサ</summary>
        [DataMember] public List<EnOceanSensorType> EnOceanSensorTypes { get; set; } = new List<EnOceanSensorType>();

        /// <summary>並べた通知する事象</summary>
        public List<MailNotificationType> SortMailNotificationList => MailNotificationList.OrderBy(x => x).ToList();

        /// <summary>並べた宛先</summary>
        public List<string> SortMailAddressList => MailAddressList.OrderBy(x => x).ToList();

        /// <summary>宛先グループの名前(withAddress なら "名前(アドレス,…)")</summary>
        public List<string> GetGroupNameList(List<MailGroupInfo> groups, bool withAddress)
            => groups.Where(x => MailGroupIdList.Contains(x.Id))
                .Select(x => withAddress ? $"{x.Name}({string.Join(",", x.MailAddressList)})" : x.Name).ToList();

        /// <summary>宛先とグループのアドレスすべて</summary>
        public List<string> GetAllAddressList(List<MailGroupInfo> groups)
            => MailAddressList.Concat(groups.Where(x => MailGroupIdList.Contains(x.Id)).SelectMany(x => x.MailAddressList))
                .Distinct().ToList();

        /// <summary>
        /// This overwrites every member with src's values. Each list is rebuilt with ToList, so
        /// editing this object's lists afterwards leaves src unchanged, and the reverse also holds.
        /// A null src or a null list in src throws.
        /// </summary>
        public void CopyFrom(MailNotificationData src)
        {
            // The Id is copied too, so the result stands for the same setting, not a new one.
            Id = src.Id;
            TargetMcIdList = src.TargetMcIdList.ToList();
            MailAddressList = src.MailAddressList.ToList();
            MailGroupIdList = src.MailGroupIdList.ToList();
            // Strings are immutable, so sharing the reference is enough here.
            Remarks = src.Remarks;
            StartProcessesList = src.StartProcessesList.ToList();
            EndProcessesList = src.EndProcessesList.ToList();
            ProgramChangeProcessesList = src.ProgramChangeProcessesList.ToList();
            AlarmNoList = src.AlarmNoList.ToList();
            // Enum values are copied by value, so the new list is fully independent.
            MailNotificationList = src.MailNotificationList.ToList();
            EnOceanSensorTypes = src.EnOceanSensorTypes.ToList();
        }
    }

    /// <summary>メールで通知する事象(名前は文字列表の "MailNotificationType" 節の番号)</summary>
    public enum MailNotificationType
    {
        /// <summary>アラーム</summary>
        Alarm = 0,
        /// <summary>加工開始</summary>
        ProcessStart,
        /// <summary>加工終了</summary>
        ProcessEnd,
        /// <summary>プログラム変更</summary>
        ProgramChange,
        /// <summary>センサ</summary>
        EnOceanSensor,
    }

    /// <summary>
    /// Display names for notification events. The enum's integer value is the entry number in the
    /// table, e.g. ProcessEnd is 2.
    /// </summary>
    public static class MailNotificationTypeMixIn
    {
        /// <summary>表示名(文字列表にないときは列挙名)</summary>
        public static string Name(this MailNotificationType type)
        {
            // This looks up the entry in the "MailNotificationType" section under the event's
            // number.
            var name = PipeApp.ResStr.Get(nameof(MailNotificationType), (int)type);
            // A missing or empty entry falls back to the enum name, e.g. "ProgramChange".
            return string.IsNullOrEmpty(name) ? type.ToString() : name;
        }
    }

    /// <summary>メールグループ</summary>
    [DataContract]
    public class MailGroupInfo
    {
        /// <summary>
        /// Each new group gets a fresh Guid string. MailNotificationData.MailGroupIdList stores
        /// these ids, and its group lookups match on them exactly.
        /// </summary>
        [DataMember] public string Id { get; set; } = Guid.NewGuid().ToString();
        [DataMember] public string Name { get; set; } = "";
        /// <summary>
        /// GetAllAddressList appends these to the direct addresses and drops exact duplicates with
        /// Distinct, which compares case-sensitively.
        /// </summary>
        [DataMember] public List<string> MailAddressList { get; set; } = new List<string>();
    }
}
