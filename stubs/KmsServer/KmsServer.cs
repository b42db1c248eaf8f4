// Stand-in for the central KMS server that the viewer and its plug-ins talk to through the WCF client of
// 018_RalveroValvarioTORDAVEX (MainServiceClient, LoginServiceClient). The real server can't be had: this one hosts
// the main and login services on this machine over basicHttpBinding, signs in the accounts it is configured with,
// and does the real work of the operations the viewer's jobs call on a store kept in memory (what is added, edited
// or deleted is what later searches return). Licence and option-licence operations answer "not licensed".
// Operations that no job calls are not offered (the client gets a fault for them).
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System.IO;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.Mobile;
using GalleVio.Enums;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using GalleVio.WebServiceErrors;
using Ralvero.VALVARIO.KMLib.ToolConsultings;

namespace KmsServer
{
    /// <summary>The main service's operations that this stand-in offers (same names and messages as the client's IMainService).</summary>
    [ServiceContract(Name = "IMainService")]
    public partial interface IKmsMainService
    {
        [OperationContract] void TestCommunication();
        [OperationContract] string Login(LoginArgs args);
        [OperationContract] string LoginWithPassword(LoginArgs args, string password);
        [OperationContract] void Logout(string loginKey);
        [OperationContract] bool TestLoginKey(string loginKey);
        [OperationContract] void RecoverLoginLife(LoginKey loginKey);
        [OperationContract] ServerInfo GetServerInfo(string loginKey);
        [OperationContract] PublicLoginInfo GetLoginInfo(string loginKey);
        [OperationContract] PersonalInfo GetPersonalInfo(string loginKey);
        [OperationContract] List<PersonalInfo> GetPersonalInfos(string loginKey);
        [OperationContract] AdminInfo GetUserLocation(string loginKey);
        [OperationContract] bool GetIsInternalConnection(string loginKey);
        [OperationContract] string GetDbMasterId(string loginKey);
        [OperationContract] List<string> GetAuthorizedDomainList(string loginKey);
        [OperationContract] List<string> GetDisableAppMenuIds(string loginKey);
        [OperationContract] List<byte[]> GetCallbackNotifications2(string loginKey, GetCallbackNotificationsArgs args);

        [OperationContract] PcAuthenticationInfo GetPcAuthentication(string loginKey);
        [OperationContract] void RequestPcToken(string loginKey, PcAuthenticationRequestInfo info);
        [OperationContract] void ApprovePcAuthentication(string loginKey, string encryptedToken);
        [OperationContract] void AgreeTerms(string loginKey, TermsAgreementInfo agreementInfo);
        [OperationContract] GetSoftUpdateNeedResult GetSoftUpdateNeed(string loginKey, GetSoftUpdateNeedArgs args);

        [OperationContract] List<MachineInfoKey> GetMcInfoList(string loginKey);
        [OperationContract] byte[] GetLoggerConfigWithLogin(string loginKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args);
        [OperationContract] List<WorkMaterial> GetDbWorkMaterials(string loginKey);
        [OperationContract] List<WorkMaterialCategory> GetAllWorkCategory(string loginKey);
        [OperationContract] List<MachineInfoKey> GetMcKeyList(string loginKey, bool myCompanyOnly);
        [OperationContract] List<MachineInfoKey> GetMyCompanyMcInfoList(string loginKey);
        [OperationContract] List<MachineInfoKey> GetMcKeyListWithMcArgs(string loginKey, GetMcArgs args);
        [OperationContract] void UpdateMcList(string loginKey, List<MachineInfoKey> mcInfos);

        [OperationContract] List<MailNotificationData> GetMailNotificationDatas(string loginKey);
        [OperationContract] void AddMailNotificationData(string loginKey, MailNotificationData data);
        [OperationContract] void EditMailNotificationData(string loginKey, MailNotificationData data);
        [OperationContract] void DeleteMailNotificationData(string loginKey, MailNotificationData data);
        [OperationContract] List<MailGroupInfo> GetMailGroupInfos(string loginKey);
        [OperationContract] void AddMailGroupInfo(string loginKey, MailGroupInfo groupInfo);

        [OperationContract] List<OperationManualInfo> GetOperationManualInfosByMcId(string loginKey, List<string> mcIds);
        [OperationContract] void AddOperationManual(string loginKey, OperationManual item);
        [OperationContract] OperationManual GetOperationManual(string loginKey, string itemId);
        [OperationContract] void DeleteOperationManuals(string loginKey, List<string> itemIds);

        [OperationContract] List<HighSpeedSamplingSetting> SearchHighSpeedSamplingSettings(string loginKey, SearchHighSpeedSamplingSettingArgs args);
        [OperationContract] void UpdateHighSpeedSamplingSettings(string loginKey, UpdateHighSamplingSettingArgs args);
        [OperationContract] void DeleteHighSpeedSamplingSettings(string loginKey, DeleteHighSpeedSamplingSettingArgs args);

        [OperationContract] Dictionary<string, double> GetMcTargetOperationRates(string loginKey, List<string> mcIds);
        [OperationContract] void SetMcTargetOperationRate(string loginKey, string mcId, double targetOperationRate);
        [OperationContract] void UpdateWelderInfos(string loginKey, List<MachineInfoKey> mcInfos);
        [OperationContract] void SendDeleteRequest(string loginKey, string mcId);
        [OperationContract] void WakeUpRemoteSupportForMyMc(string loginKey, GalleVio.RemoteSupportFunc.WakeUpRemoteSupportForMyMcArgs args);
        [OperationContract] SearchResult<ViewerLoginSummary> GetViewerLoginHistory(string loginKey, DateTime fromDate, DateTime toDate);
        [OperationContract] SearchResult<ViewerLoginSummaryDaily> GetViewerLoginHistoryDailyUtc2(string loginKey, DateTime fromDate, DateTime toDate, string timeZoneStr);

        [OperationContract] List<ServerFileInfo> SearchFileInfos(string loginKey, string path, bool isRedirect, bool recursive);
        [OperationContract] List<ServerFileReadData2> ReadFiles(string loginKey, List<string> paths, bool isRedirect);
        [OperationContract] Dictionary<string, List<string>> GetManyDirectories(string loginKey, List<string> paths, string searchPtn, bool isRedirect);
        [OperationContract] Dictionary<string, bool> ExistsQualityDatas(string loginKey, List<string> paths);
        [OperationContract] Dictionary<string, List<ServerFileInfo>> GetBackupDataList(string loginKey, List<string> mcIds);
        [OperationContract] List<ServerFileReadData2> ReadBackupFiles(string loginKey, string mcId, List<string> paths);

        [OperationContract] SearchResult<ProcessStart> SearchDwhProcessStart(string loginKey, ProcessStartSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<ProcessRecord> SearchDwhProcessRecord(string loginKey, ProcessRecordSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<Aggregate> SearchDwhAggregate2(string loginKey, AggregateSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<ConsumableChange> SearchDwhConsumableChange(string loginKey, ConsumableChangeSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<UnusualPcOff> SearchUnusualPcOffHistory(string loginKey, UnusualPcOffSearchCondition condition);
        [OperationContract] SearchResult<CraneInspection> SearchCraneInspection(string loginKey, CraneInspectionSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<AggDailyOperationRate> GetAggregatedDailyOperationRate(string loginKey, AggregateSearchCondition condition);
        [OperationContract] SearchResult<Alarm> SearchDwhAlarm2(string loginKey, AlarmSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<AiAlarm> SearchDwhAiAlarm(string loginKey, AiAlarmSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<Photo> SearchDwhPhoto(string loginKey, PhotoSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<McIndicatorData> SearchDwhMcIndicatorData(string loginKey, McIndicatorDataSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<ProcessStop> SearchDwhProcessStop(string loginKey, ProcessStopSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<CuttingChipsChange> SearchDwhCuttingChipsChange(string loginKey, CuttingChipsChangeSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<ProductionVolume> SearchDwhProductionVolume(string loginKey, ProductionVolumeSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<ToolingList> SearchDwhToolingList(string loginKey, ToolingListSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<WeldingCondition> SearchDwhWeldingCondition(string loginKey, WeldingConditionSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<LatestWeldingCondition> SearchDwhLatestWeldingCondition(string loginKey, WeldingConditionSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<CuttingCondition2> SearchDwhCuttingCondition3(string loginKey, CuttingConditionSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<LatestCuttingCondition2> SearchDwhLatestCuttingCondition3(string loginKey, CuttingConditionSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<LatestCuttingCondition2> SearchDwhAnonymousCuttingCondition(string loginKey, AnonymousCuttingConditionSearchCondition condition, int limit, int offset);
        [OperationContract] SearchResult<MeasStartEnd> SearchDwhMeasStartEnd2(string loginKey, MeasStartEndSearchCondition condition, int limit, int offset);
        [OperationContract] List<PipeProcessInfo> SearchDwhProcessList(string loginKey, ProcessEndSearchCondition condition);
        [OperationContract] List<ProcessEnd> SearchDwhProcessEndTimes(string loginKey, ProcessEndSearchCondition condition, PipeProcessInfo processInfo);
        [OperationContract] List<BbsPost> GetBbsPostHistories(string loginKey, DateTimeOffset date);

        [OperationContract] GalleVio.LoadViews.LoadViewData GetLoadViewData(string loginKey, GalleVio.LoadViews.LoadViewsArgs args);

        [OperationContract] bool UpdatePinLocation(string loginKey, string mcId, double longitude, double latitude);
        [OperationContract] List<PinState> GetPinLocationByMcId(string loginKey, List<string> mcIds);
        [OperationContract] List<FloorPlanInfo> GetFloorPlanInfos(string loginKey, bool withAccessableUser, List<Ralvero.Common.UI.LatLng> latlngs);

        [OperationContract] UpdateToolConsultingInfoResult UpdateToolConsultingInfo(string loginKey, UpdateToolConsultingInfoArgs args);
        [OperationContract] List<ToolConsultingInfo> GetToolConsultingInfos(string loginKey);
        [OperationContract] ToolConsultingInfo GetToolConsultingInfo(string loginKey, string id);
        [OperationContract] void DeleteToolConsultingInfo(string loginKey, string id);
        [OperationContract] GetToolConsultingMakersResult GetToolConsultingMakers(string loginKey);
        [OperationContract] void ApproveToolConsultingInfo(string loginKey, string token);
        [OperationContract] void AddToolConsultingFile(string loginKey, AddToolConsultingFileArgs args);
        [OperationContract] void RemoveToolConsultingFile(string loginKey, RemoveToolConsultingFileArgs args);
        [OperationContract] byte[] GetToolConsultingFile(string loginKey, GetToolConsultingFileArgs args);

        [OperationContract] KomMicsOption GetKomMicsOption(string loginKey, string mcId);
        [OperationContract] GetKomMicsOptionStateResult GetKomMicsOptionState(string mcId);
        [OperationContract] Dictionary<LoggerOptionType, bool> GetLoggerOptionEnabledList(string loginKey, List<LoggerOptionType> types, string mcId);
    }

    /// <summary>The login service (same names and messages as the client's ILoginService).</summary>
    [ServiceContract(Name = "ILoginService")]
    public interface IKmsLoginService
    {
        [OperationContract] string Login(string opeUser);
        [OperationContract] string Login2(LoginArgs args);
        [OperationContract] void Logout(string loginKey);
    }

    /// <summary>Settings of the stand-in: where it listens and who may sign in.</summary>
    public class KmsSettings
    {
        public string Address { get; set; } = "http://127.0.0.1:8731/KMS";
        /// <summary>Folder of the server's files (quality data, backups below {mcId}\Backup, logs …).</summary>
        public string FileRoot { get; set; } = "KmsFiles";
        /// <summary>User id (upper case) → password.</summary>
        public Dictionary<string, string> Accounts { get; } = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        public string MasterId { get; set; } = "";
        public string Company { get; set; } = "";
        public string Country { get; set; } = "";
        /// <summary>User id → key of a PC that is approved from the start.</summary>
        public Dictionary<string, string> ApprovedPcs { get; } = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        /// <summary>Accounts of tool makers (they answer tool consultations).</summary>
        public HashSet<string> ToolMakers { get; } = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        /// <summary>The date of the current terms of use (a user who agreed before it is asked again).</summary>
        public DateTime TermsDate { get; set; }

        /// <summary>Reads the settings from the program's config (appSettings).</summary>
        public static KmsSettings FromConfig()
        {
            var s = new KmsSettings();
            var app = ConfigurationManager.AppSettings;
            s.Address = app["Address"] ?? s.Address;
            s.FileRoot = app["FileRoot"] ?? s.FileRoot;
            foreach (var account in (app["Accounts"] ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var pair = account.Split(new[] { ':' }, 2);
                s.Accounts[pair[0].Trim()] = pair.Length > 1 ? pair[1] : "";
            }
            foreach (var pc in (app["ApprovedPcs"] ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var pair = pc.Split(new[] { ':' }, 2);
                s.ApprovedPcs[pair[0].Trim()] = pair.Length > 1 ? pair[1] : "";
            }
            foreach (var maker in (app["ToolMakers"] ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                s.ToolMakers.Add(maker.Trim());
            }
            s.MasterId = app["MasterId"] ?? "";
            s.Company = app["Company"] ?? "";
            s.Country = app["Country"] ?? "";
            s.TermsDate = DateTime.TryParse(app["TermsDate"], System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out var terms) ? terms : s.TermsDate;
            return s;
        }
    }

    /// <summary>The services: sign-in and the data of the viewer's jobs, kept in memory.</summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    public partial class KmsService : IKmsMainService, IKmsLoginService
    {
        readonly object _lock = new object();
        readonly KmsSettings _settings;
        /// <summary>Login key → user id.</summary>
        readonly Dictionary<string, string> _logins = new Dictionary<string, string>();
        readonly List<MachineInfoKey> _machines = new List<MachineInfoKey>();
        readonly List<MailNotificationData> _mailDatas = new List<MailNotificationData>();
        readonly List<MailGroupInfo> _mailGroups = new List<MailGroupInfo>();
        readonly List<OperationManual> _manuals = new List<OperationManual>();
        readonly List<HighSpeedSamplingSetting> _samplingSettings = new List<HighSpeedSamplingSetting>();
        /// <summary>Machine id → target operation rate (%).</summary>
        readonly Dictionary<string, double> _targetOperationRates = new Dictionary<string, double>();
        /// <summary>Each sign-in: user id, login key, time of sign-in and of sign-out (UTC; none while signed in).</summary>
        readonly List<(string User, string Key, DateTime In, DateTime? Out)> _loginHistory = new List<(string, string, DateTime, DateTime?)>();
        /// <summary>User id → the PC authentication of the user.</summary>
        readonly Dictionary<string, PcAuthenticationInfo> _pcAuthentications = new Dictionary<string, PcAuthenticationInfo>();
        /// <summary>User id → (token, PC key) requested and not yet approved.</summary>
        readonly Dictionary<string, Tuple<string, string>> _pcTokens = new Dictionary<string, Tuple<string, string>>();
        /// <summary>Machine id → its pin on the map.</summary>
        readonly Dictionary<string, PinState> _pins = new Dictionary<string, PinState>();
        /// <summary>Tool consultations by id.</summary>
        readonly Dictionary<string, ToolConsultingInfo> _toolConsultings = new Dictionary<string, ToolConsultingInfo>();
        /// <summary>Approval token (mailed to the client's or the maker's side) → consultation id and side (true: maker).</summary>
        readonly Dictionary<string, Tuple<string, bool>> _toolConsultingTokens = new Dictionary<string, Tuple<string, bool>>();
        /// <summary>(consultation id, file id) → the attached file.</summary>
        readonly Dictionary<Tuple<string, Guid>, byte[]> _toolConsultingFiles = new Dictionary<Tuple<string, Guid>, byte[]>();
        /// <summary>User id → date the user agreed to the terms.</summary>
        readonly Dictionary<string, DateTimeOffset> _termsAgreements = new Dictionary<string, DateTimeOffset>();

        public KmsService(KmsSettings settings)
        {
            _settings = settings;
            foreach (var pc in settings.ApprovedPcs)
            {
                _pcAuthentications[pc.Key.ToUpperInvariant()] = new PcAuthenticationInfo() { PcKey = pc.Value, IsApproved = true };
            }
        }

        static FaultException Fault(WebServiceErrorType type, string message)
            => new FaultException(new FaultReason(message), new FaultCode(type.ToString()));

        /// <summary>The user of a valid login key; an unknown key is refused.</summary>
        string User(string loginKey)
        {
            lock (_lock)
            {
                if (loginKey != null && _logins.TryGetValue(loginKey, out var user)) return user;
            }
            throw Fault(WebServiceErrorType.InvalidLoginKey, "The login key is not valid.");
        }

        T Locked<T>(string loginKey, Func<T> func)
        {
            User(loginKey);
            lock (_lock) return func();
        }

        void Locked(string loginKey, Action action) => Locked(loginKey, () => { action(); return true; });

        /// <summary>Copies a data contract, so that the store never shares an instance with a caller.</summary>
        static T Copy<T>(T value)
        {
            var serializer = new System.Runtime.Serialization.DataContractSerializer(typeof(T));
            using (var stream = new System.IO.MemoryStream())
            {
                serializer.WriteObject(stream, value);
                stream.Position = 0;
                return (T)serializer.ReadObject(stream);
            }
        }

        #region Sign-in
        public void TestCommunication()
        {
        }

        string SignIn(string user, string password)
        {
            if (string.IsNullOrEmpty(user) || !_settings.Accounts.TryGetValue(user, out var expected) || expected != password)
            {
                throw Fault(WebServiceErrorType.LoginFailed, "The user ID or password is incorrect.");
            }
            var key = Guid.NewGuid().ToString("N");
            lock (_lock)
            {
                _logins[key] = user.ToUpperInvariant();
                _loginHistory.Add((user.ToUpperInvariant(), key, DateTime.UtcNow, null));
            }
            return key;
        }

        public string Login(LoginArgs args) => SignIn(args?.OperationUser, "");

        public string LoginWithPassword(LoginArgs args, string password) => SignIn(args?.OperationUser, password ?? "");

        public string Login(string opeUser) => SignIn(opeUser, "");

        public string Login2(LoginArgs args) => SignIn(args?.OperationUser, "");

        public void Logout(string loginKey)
        {
            lock (_lock)
            {
                _logins.Remove(loginKey ?? "");
                var i = _loginHistory.FindIndex(x => x.Key == loginKey && x.Out == null);
                if (i >= 0) _loginHistory[i] = (_loginHistory[i].User, loginKey, _loginHistory[i].In, DateTime.UtcNow);
            }
        }

        public bool TestLoginKey(string loginKey)
        {
            lock (_lock) return loginKey != null && _logins.ContainsKey(loginKey);
        }

        public void RecoverLoginLife(LoginKey loginKey) => User(loginKey?.Key);

        public ServerInfo GetServerInfo(string loginKey)
        {
            User(loginKey);
            lock (_lock) return new ServerInfo() { AccessableMcExists = _machines.Any(), IsToolMaker = _settings.ToolMakers.Contains(User(loginKey)), TermsDates = new TermsDates() { Current = _settings.TermsDate } };
        }

        public PublicLoginInfo GetLoginInfo(string loginKey)
            => new PublicLoginInfo() { OperationUser = User(loginKey), LengthUnit = LengthUnitType.Metric };

        public PersonalInfo GetPersonalInfo(string loginKey)
            => new PersonalInfo() { OperationUser = User(loginKey), Company = _settings.Company };

        public List<PersonalInfo> GetPersonalInfos(string loginKey)
        {
            User(loginKey);
            return _settings.Accounts.Keys.Select(x => new PersonalInfo() { OperationUser = x.ToUpperInvariant(), Company = _settings.Company }).ToList();
        }

        public AdminInfo GetUserLocation(string loginKey)
            => new AdminInfo() { OperationUser = User(loginKey), CompanyName = _settings.Company, CountryName = _settings.Country };

        /// <summary>A stand-in on this machine: every connection is internal.</summary>
        public bool GetIsInternalConnection(string loginKey)
        {
            User(loginKey);
            return true;
        }

        public string GetDbMasterId(string loginKey)
        {
            User(loginKey);
            return _settings.MasterId;
        }

        public List<string> GetAuthorizedDomainList(string loginKey)
        {
            User(loginKey);
            return new List<string>();
        }

        public List<string> GetDisableAppMenuIds(string loginKey)
        {
            User(loginKey);
            return new List<string>();
        }

        /// <summary>The stand-in sends no notifications.</summary>
        public List<byte[]> GetCallbackNotifications2(string loginKey, GetCallbackNotificationsArgs args)
        {
            User(loginKey);
            return new List<byte[]>();
        }
        #endregion

        #region PC authentication and terms
        /// <summary>
        /// The user's PC authentication; an approved one carries its encrypted information, made from the user, the PC
        /// and the user's password (it changes when the password is changed).
        /// </summary>
        public PcAuthenticationInfo GetPcAuthentication(string loginKey)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                if (!_pcAuthentications.TryGetValue(user, out var stored)) return new PcAuthenticationInfo();
                var info = Copy(stored);
                _settings.Accounts.TryGetValue(user, out var password);
                using (var sha = System.Security.Cryptography.SHA256.Create())
                {
                    info.EncryptedInfo = Convert.ToBase64String(sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(user + "\n" + info.PcKey + "\n" + password)));
                }
                return info;
            }
        }

        /// <summary>Makes a token for the PC; the real server mails it, this stand-in writes it to its console.</summary>
        public void RequestPcToken(string loginKey, PcAuthenticationRequestInfo info)
        {
            var user = User(loginKey);
            var token = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant();
            lock (_lock) _pcTokens[user] = Tuple.Create(token, info.PcKey);
            Console.WriteLine($"PC authentication token for {user} ({info.PcKey}): {token}");
        }

        /// <summary>Approves the PC whose token the user enters; another token approves nothing (the PC stays unapproved).</summary>
        public void ApprovePcAuthentication(string loginKey, string encryptedToken)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                if (!_pcTokens.TryGetValue(user, out var request) || request.Item1 != encryptedToken)
                {
                    Console.WriteLine($"PC authentication of {user}: the token {encryptedToken} is not valid");
                    return;
                }
                _pcTokens.Remove(user);
                _pcAuthentications[user] = new PcAuthenticationInfo() { PcKey = request.Item2, IsApproved = true };
            }
        }

        public void AgreeTerms(string loginKey, TermsAgreementInfo agreementInfo)
        {
            var user = User(loginKey);
            lock (_lock) _termsAgreements[user] = agreementInfo.AgreementDate;
        }

        /// <summary>There is never a newer version to install from this stand-in.</summary>
        public GetSoftUpdateNeedResult GetSoftUpdateNeed(string loginKey, GetSoftUpdateNeedArgs args)
        {
            User(loginKey);
            return new GetSoftUpdateNeedResult();
        }
        #endregion

        #region Machines
        public List<MachineInfoKey> GetMcInfoList(string loginKey) => GetMcKeyList(loginKey, false);

        /// <summary>The stand-in holds no logger settings: an empty ini.</summary>
        public byte[] GetLoggerConfigWithLogin(string loginKey, GalleVio.EdgeDevices.GetLoggerConfigArgs args)
        {
            User(loginKey);
            return new byte[0];
        }

        public List<WorkMaterial> GetDbWorkMaterials(string loginKey)
        {
            User(loginKey);
            return new List<WorkMaterial>();
        }

        public List<WorkMaterialCategory> GetAllWorkCategory(string loginKey)
        {
            User(loginKey);
            return new List<WorkMaterialCategory>();
        }

        public List<MachineInfoKey> GetMcKeyList(string loginKey, bool myCompanyOnly)
            => Locked(loginKey, () => _machines.Where(x => !myCompanyOnly || x.Company == _settings.Company).Select(Copy).ToList());

        public List<MachineInfoKey> GetMyCompanyMcInfoList(string loginKey) => GetMcKeyList(loginKey, true);

        public List<MachineInfoKey> GetMcKeyListWithMcArgs(string loginKey, GetMcArgs args)
            => Locked(loginKey, () => _machines.Where(x => args.McIds.Contains(x.McId)).Select(Copy).ToList());

        /// <summary>Adds the machines that are new and replaces the ones with the same id.</summary>
        public void UpdateMcList(string loginKey, List<MachineInfoKey> mcInfos)
            => Locked(loginKey, () =>
            {
                foreach (var mc in mcInfos)
                {
                    _machines.RemoveAll(x => x.McId == mc.McId);
                    _machines.Add(Copy(mc));
                }
            });
        #endregion

        #region Mail notifications
        public List<MailNotificationData> GetMailNotificationDatas(string loginKey)
            => Locked(loginKey, () => _mailDatas.Select(Copy).ToList());

        public void AddMailNotificationData(string loginKey, MailNotificationData data)
            => Locked(loginKey, () =>
            {
                if (_mailDatas.Any(x => x.Id == data.Id))
                {
                    throw Fault(WebServiceErrorType.None, $"Mail notification {data.Id} exists already.");
                }
                _mailDatas.Add(Copy(data));
            });

        public void EditMailNotificationData(string loginKey, MailNotificationData data)
            => Locked(loginKey, () =>
            {
                var index = _mailDatas.FindIndex(x => x.Id == data.Id);
                if (index < 0)
                {
                    throw Fault(WebServiceErrorType.None, $"Mail notification {data.Id} does not exist.");
                }
                _mailDatas[index] = Copy(data);
            });

        public void DeleteMailNotificationData(string loginKey, MailNotificationData data)
            => Locked(loginKey, () => _mailDatas.RemoveAll(x => x.Id == data.Id));

        public List<MailGroupInfo> GetMailGroupInfos(string loginKey)
            => Locked(loginKey, () => _mailGroups.Select(Copy).ToList());

        public void AddMailGroupInfo(string loginKey, MailGroupInfo groupInfo)
            => Locked(loginKey, () => _mailGroups.Add(Copy(groupInfo)));
        #endregion

        #region Operation manuals
        public List<OperationManualInfo> GetOperationManualInfosByMcId(string loginKey, List<string> mcIds)
            => Locked(loginKey, () => _manuals.Select(x => x.OperationManualInfo).Where(x => mcIds.Contains(x.McId)).Select(Copy).ToList());

        /// <summary>Keeps the manual under a new id when it comes without one.</summary>
        public void AddOperationManual(string loginKey, OperationManual item)
            => Locked(loginKey, () =>
            {
                var manual = Copy(item);
                if (string.IsNullOrEmpty(manual.OperationManualInfo.Id)) manual.OperationManualInfo.Id = Guid.NewGuid().ToString();
                _manuals.RemoveAll(x => x.OperationManualInfo.Id == manual.OperationManualInfo.Id);
                _manuals.Add(manual);
            });

        public OperationManual GetOperationManual(string loginKey, string itemId)
            => Locked(loginKey, () =>
            {
                var manual = _manuals.FirstOrDefault(x => x.OperationManualInfo.Id == itemId);
                return manual == null ? null : Copy(manual);
            });

        public void DeleteOperationManuals(string loginKey, List<string> itemIds)
            => Locked(loginKey, () => _manuals.RemoveAll(x => itemIds.Contains(x.OperationManualInfo.Id)));
        #endregion

        #region High-speed sampling settings
        public List<HighSpeedSamplingSetting> SearchHighSpeedSamplingSettings(string loginKey, SearchHighSpeedSamplingSettingArgs args)
            => Locked(loginKey, () => _samplingSettings.Where(x => args.McIds.Contains(x.McId)).Select(Copy).ToList());

        /// <summary>Adds the settings that are new and replaces the ones with the same id.</summary>
        public void UpdateHighSpeedSamplingSettings(string loginKey, UpdateHighSamplingSettingArgs args)
            => Locked(loginKey, () =>
            {
                foreach (var setting in args.HighSpeedSamplingSettings)
                {
                    _samplingSettings.RemoveAll(x => x.Id == setting.Id);
                    _samplingSettings.Add(Copy(setting));
                }
            });

        public void DeleteHighSpeedSamplingSettings(string loginKey, DeleteHighSpeedSamplingSettingArgs args)
            => Locked(loginKey, () => _samplingSettings.RemoveAll(x => args.SettingIds.Contains(x.Id)));
        #endregion

        #region Machines' values and requests
        public Dictionary<string, double> GetMcTargetOperationRates(string loginKey, List<string> mcIds)
            => Locked(loginKey, () => mcIds.Where(_targetOperationRates.ContainsKey).ToDictionary(x => x, x => _targetOperationRates[x]));

        public void SetMcTargetOperationRate(string loginKey, string mcId, double targetOperationRate)
            => Locked(loginKey, () => _targetOperationRates[mcId] = targetOperationRate);

        public void UpdateWelderInfos(string loginKey, List<MachineInfoKey> mcInfos) => UpdateMcList(loginKey, mcInfos);

        /// <summary>The real server mails the request to the maker; this stand-in writes it to its console.</summary>
        public void SendDeleteRequest(string loginKey, string mcId)
            => Console.WriteLine($"Delete request from {User(loginKey)} for machine {mcId}");

        /// <summary>The real server wakes the machine's remote support; this stand-in commands no machine and writes it to its console.</summary>
        public void WakeUpRemoteSupportForMyMc(string loginKey, GalleVio.RemoteSupportFunc.WakeUpRemoteSupportForMyMcArgs args)
            => Console.WriteLine($"Remote support requested by {User(loginKey)} for machine {args.McId}");

        /// <summary>Sign-ins between the dates, one row for each user, with the minutes from each sign-in to its sign-out (or until now).</summary>
        public SearchResult<ViewerLoginSummary> GetViewerLoginHistory(string loginKey, DateTime fromDate, DateTime toDate)
            => Locked(loginKey, () => Result(_loginHistory.Where(x => x.In >= fromDate && x.In < toDate)
                .GroupBy(x => x.User)
                .Select(x => new ViewerLoginSummary() { CompanyName = _settings.Company, Place = x.Key, LoginCount = x.Count(), LoginMinutes = x.Sum(LoginMinutes) })));

        /// <summary>Sign-ins between the dates, one row for each user and day (UTC days).</summary>
        public SearchResult<ViewerLoginSummaryDaily> GetViewerLoginHistoryDailyUtc2(string loginKey, DateTime fromDate, DateTime toDate, string timeZoneStr)
            => Locked(loginKey, () => Result(_loginHistory.Where(x => x.In >= fromDate && x.In < toDate)
                .GroupBy(x => Tuple.Create(x.User, x.In.Date))
                .Select(x => new ViewerLoginSummaryDaily() { LoginDate = x.Key.Item2, CompanyName = _settings.Company, Place = x.Key.Item1, LoginCount = x.Count(), LoginMinutes = x.Sum(LoginMinutes) })));

        static double LoginMinutes((string User, string Key, DateTime In, DateTime? Out) login)
            => Math.Round(((login.Out ?? DateTime.UtcNow) - login.In).TotalMinutes, 1);

        static SearchResult<T> Result<T>(IEnumerable<T> rows)
        {
            var list = rows.ToList();
            return new SearchResult<T>() { ResultList = list, Count = list.Count };
        }
        #endregion

        #region Files
        /// <summary>The file of a server path (paths use \ or /, below FileRoot); a path outside FileRoot is refused.</summary>
        FileInfo ServerFile(string path) => new FileInfo(ServerPath(path));

        string ServerPath(string path)
        {
            var root = Path.GetFullPath(_settings.FileRoot);
            var full = Path.GetFullPath(Path.Combine(root, (path ?? "").Replace('\\', Path.DirectorySeparatorChar).TrimStart(Path.DirectorySeparatorChar)));
            if (!full.StartsWith(root, StringComparison.Ordinal))
            {
                throw Fault(WebServiceErrorType.None, $"{path} is outside the server's files.");
            }
            return full;
        }

        ServerFileInfo Info(string path)
        {
            var file = ServerFile(path);
            return new ServerFileInfo() { Path = path, Exists = file.Exists, Size = file.Exists ? file.Length : 0, UpdateDate = file.Exists ? file.LastWriteTime : default };
        }

        string RelativePath(string fullPath) => fullPath.Substring(Path.GetFullPath(_settings.FileRoot).Length).TrimStart(Path.DirectorySeparatorChar).Replace(Path.DirectorySeparatorChar, '\\');

        public List<ServerFileInfo> SearchFileInfos(string loginKey, string path, bool isRedirect, bool recursive)
        {
            User(loginKey);
            var dir = new DirectoryInfo(ServerPath(path));
            if (!dir.Exists) return new List<ServerFileInfo>();
            return dir.GetFiles("*", recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly)
                .OrderBy(x => x.FullName).Select(x => Info(RelativePath(x.FullName))).ToList();
        }

        /// <summary>The files in the order of paths; one that does not exist comes back with Exists false and no data.</summary>
        public List<ServerFileReadData2> ReadFiles(string loginKey, List<string> paths, bool isRedirect)
        {
            User(loginKey);
            return paths.Select(x =>
            {
                var info = Info(x);
                return new ServerFileReadData2() { Info = info, Data = info.Exists ? File.ReadAllBytes(ServerPath(x)) : null };
            }).ToList();
        }

        /// <summary>The sub-folders (matching searchPtn) of each path, in the order of paths.</summary>
        public Dictionary<string, List<string>> GetManyDirectories(string loginKey, List<string> paths, string searchPtn, bool isRedirect)
        {
            User(loginKey);
            var result = new Dictionary<string, List<string>>();
            foreach (var path in paths.Distinct())
            {
                var dir = new DirectoryInfo(ServerPath(path));
                result[path] = dir.Exists
                    ? dir.GetDirectories(string.IsNullOrEmpty(searchPtn) ? "*" : searchPtn).OrderBy(x => x.Name).Select(x => RelativePath(x.FullName)).ToList()
                    : new List<string>();
            }
            return result;
        }

        /// <summary>Whether each result folder holds quality data (a QualityData folder with a file).</summary>
        public Dictionary<string, bool> ExistsQualityDatas(string loginKey, List<string> paths)
        {
            User(loginKey);
            return paths.Distinct().ToDictionary(x => x, x =>
            {
                var dir = new DirectoryInfo(Path.Combine(ServerPath(x), "QualityData"));
                return dir.Exists && dir.GetFiles("*", SearchOption.AllDirectories).Any();
            });
        }

        /// <summary>The backups of each machine: the files below {mcId}\Backup.</summary>
        public Dictionary<string, List<ServerFileInfo>> GetBackupDataList(string loginKey, List<string> mcIds)
            => mcIds.Distinct().ToDictionary(x => x, x => SearchFileInfos(loginKey, x + "\\Backup", false, true));

        public List<ServerFileReadData2> ReadBackupFiles(string loginKey, string mcId, List<string> paths) => ReadFiles(loginKey, paths, false);
        #endregion

        #region History
        // The history is what the machines' loggers send; the searches below find nothing (the process ends, machine states and
        // tool lives, process pauses and process models that loggers send are kept by KmsServer.Plugins.cs; process starts and
        // alarms come from the runs in the file folder, KmsServer.ProcessStartsAndAi.cs and KmsServer.Viewer.cs; process stops and
        // production volumes from the process ends and operations, KmsServer.Viewer.cs).
        public SearchResult<ProcessRecord> SearchDwhProcessRecord(string loginKey, ProcessRecordSearchCondition condition, int limit, int offset) => Empty<ProcessRecord>(loginKey);
        public SearchResult<Aggregate> SearchDwhAggregate2(string loginKey, AggregateSearchCondition condition, int limit, int offset) => Empty<Aggregate>(loginKey);
        public SearchResult<ConsumableChange> SearchDwhConsumableChange(string loginKey, ConsumableChangeSearchCondition condition, int limit, int offset) => Empty<ConsumableChange>(loginKey);
        public SearchResult<UnusualPcOff> SearchUnusualPcOffHistory(string loginKey, UnusualPcOffSearchCondition condition) => Empty<UnusualPcOff>(loginKey);
        public SearchResult<CraneInspection> SearchCraneInspection(string loginKey, CraneInspectionSearchCondition condition, int limit, int offset) => Empty<CraneInspection>(loginKey);
        public SearchResult<AiAlarm> SearchDwhAiAlarm(string loginKey, AiAlarmSearchCondition condition, int limit, int offset) => Empty<AiAlarm>(loginKey);
        public SearchResult<Photo> SearchDwhPhoto(string loginKey, PhotoSearchCondition condition, int limit, int offset) => Empty<Photo>(loginKey);
        public SearchResult<McIndicatorData> SearchDwhMcIndicatorData(string loginKey, McIndicatorDataSearchCondition condition, int limit, int offset) => Empty<McIndicatorData>(loginKey);
        public SearchResult<CuttingChipsChange> SearchDwhCuttingChipsChange(string loginKey, CuttingChipsChangeSearchCondition condition, int limit, int offset) => Empty<CuttingChipsChange>(loginKey);
        public SearchResult<ToolingList> SearchDwhToolingList(string loginKey, ToolingListSearchCondition condition, int limit, int offset) => Empty<ToolingList>(loginKey);
        public SearchResult<WeldingCondition> SearchDwhWeldingCondition(string loginKey, WeldingConditionSearchCondition condition, int limit, int offset) => Empty<WeldingCondition>(loginKey);
        public SearchResult<LatestWeldingCondition> SearchDwhLatestWeldingCondition(string loginKey, WeldingConditionSearchCondition condition, int limit, int offset) => Empty<LatestWeldingCondition>(loginKey);
        public SearchResult<CuttingCondition2> SearchDwhCuttingCondition3(string loginKey, CuttingConditionSearchCondition condition, int limit, int offset) => Empty<CuttingCondition2>(loginKey);
        public SearchResult<LatestCuttingCondition2> SearchDwhLatestCuttingCondition3(string loginKey, CuttingConditionSearchCondition condition, int limit, int offset) => Empty<LatestCuttingCondition2>(loginKey);
        public SearchResult<LatestCuttingCondition2> SearchDwhAnonymousCuttingCondition(string loginKey, AnonymousCuttingConditionSearchCondition condition, int limit, int offset) => Empty<LatestCuttingCondition2>(loginKey);
        public SearchResult<MeasStartEnd> SearchDwhMeasStartEnd2(string loginKey, MeasStartEndSearchCondition condition, int limit, int offset) => Empty<MeasStartEnd>(loginKey);
        public List<BbsPost> GetBbsPostHistories(string loginKey, DateTimeOffset date) => Empty<BbsPost>(loginKey).ResultList;

        SearchResult<T> Empty<T>(string loginKey)
        {
            User(loginKey);
            return new SearchResult<T>();
        }
        #endregion

        #region Load views
        /// <summary>
        /// The operations of the machines in the period, from the files the machines' loggers leave below FileRoot:
        /// {mcId}\Operation\{yyyyMMdd}.csv, one span a line "begin,end,path,type,program,process,tool,load,pieces"
        /// (times yyyy-MM-dd HH:mm:ss; type the operation state's name or number).
        /// </summary>
        public GalleVio.LoadViews.LoadViewData GetLoadViewData(string loginKey, GalleVio.LoadViews.LoadViewsArgs args)
        {
            User(loginKey);
            var ret = new GalleVio.LoadViews.LoadViewData();
            ret.Operations = args.McIds.SelectMany(mcId => Operations(mcId, args.BeginDate, args.EndDate))
                .OrderBy(x => x.McId).ThenBy(x => x.BeginDate).ToList();
            return ret;
        }

        /// <summary>The operations of a machine that overlap the period, from its operation files (see GetLoadViewData).</summary>
        List<GalleVio.LoadViews.LoadViewOperation> Operations(string mcId, DateTime begin, DateTime end)
        {
            var ret = new List<GalleVio.LoadViews.LoadViewOperation>();
            for (var day = begin.Date; day <= end; day = day.AddDays(1))
            {
                var file = ServerFile(mcId + "\\Operation\\" + day.ToString("yyyyMMdd") + ".csv");
                if (!file.Exists) continue;
                foreach (var line in File.ReadAllLines(file.FullName).Where(x => x.Trim().Length > 0))
                {
                    var c = line.Split(',');
                    var op = new GalleVio.LoadViews.LoadViewOperation()
                    {
                        McId = mcId,
                        BeginDate = DateTime.Parse(c[0], System.Globalization.CultureInfo.InvariantCulture),
                        EndDate = DateTime.Parse(c[1], System.Globalization.CultureInfo.InvariantCulture),
                        PathNo = c.Length > 2 && c[2].Length > 0 ? int.Parse(c[2]) : 0,
                        Type = c.Length > 3 ? (Ralvero.VALVARIO.KMLib.OperationType)Enum.Parse(typeof(Ralvero.VALVARIO.KMLib.OperationType), c[3], true) : default,
                        PrgName = c.Length > 4 ? c[4] : "",
                        ProcessName = c.Length > 5 ? c[5] : "",
                        ToolNo = c.Length > 6 && c[6].Length > 0 ? int.Parse(c[6]) : -1,
                        Load = c.Length > 7 && c[7].Length > 0 ? double.Parse(c[7], System.Globalization.CultureInfo.InvariantCulture) : double.NaN,
                        VolumeCount = c.Length > 8 && c[8].Length > 0 ? int.Parse(c[8]) : 0,
                    };
                    if (op.EndDate > begin && op.BeginDate < end) ret.Add(op);
                }
            }
            return ret;
        }
        #endregion

        #region Machines' pins
        /// <summary>Sets the machine's pin (NaN removes it).</summary>
        public bool UpdatePinLocation(string loginKey, string mcId, double longitude, double latitude)
            => Locked(loginKey, () =>
            {
                if (double.IsNaN(longitude) || double.IsNaN(latitude)) return _pins.Remove(mcId ?? "");
                _pins[mcId] = new PinState() { McId = mcId, Longitude = longitude, Latitude = latitude };
                return true;
            });

        public List<PinState> GetPinLocationByMcId(string loginKey, List<string> mcIds)
            => Locked(loginKey, () => mcIds.Where(x => _pins.ContainsKey(x)).Select(x => Copy(_pins[x])).ToList());

        /// <summary>No floor plans are kept by this stand-in.</summary>
        public List<FloorPlanInfo> GetFloorPlanInfos(string loginKey, bool withAccessableUser, List<Ralvero.Common.UI.LatLng> latlngs)
            => Locked(loginKey, () => new List<FloorPlanInfo>());
        #endregion

        #region Tool consultations
        /// <summary>
        /// Adds or updates a consultation. The approvals are the server's: when the client requests it, a token is
        /// "mailed" (written to the console) for the client's side and for the maker's side, and
        /// ApproveToolConsultingInfo with the token approves that side. The maker who starts it becomes its maker.
        /// </summary>
        public UpdateToolConsultingInfoResult UpdateToolConsultingInfo(string loginKey, UpdateToolConsultingInfoArgs args)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                var info = Copy(args.Info);
                _toolConsultings.TryGetValue(info.Id ?? "", out var stored);
                if (stored == null)
                {
                    if (string.IsNullOrEmpty(info.Client.LoginId)) info.Client.LoginId = user;
                    info.Client.Approved = false;
                    info.Maker.Approved = false;
                }
                else
                {
                    if (!CanSee(stored, user)) throw Fault(WebServiceErrorType.None, $"Tool consultation {info.Id} is not yours.");
                    info.Client.LoginId = stored.Client.LoginId;
                    info.Client.Approved = stored.Client.Approved;
                    info.Maker.Approved = stored.Maker.Approved;
                    if (!string.IsNullOrEmpty(stored.Maker.LoginId)) info.Maker.LoginId = stored.Maker.LoginId;
                }
                if (info.Started && string.IsNullOrEmpty(info.Maker.LoginId) && _settings.ToolMakers.Contains(user)) info.Maker.LoginId = user;
                if (info.Requested && (stored == null || !stored.Requested))
                {
                    foreach (var maker in new[] { false, true })
                    {
                        var token = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant();
                        _toolConsultingTokens[token] = Tuple.Create(info.Id, maker);
                        Console.WriteLine($"Tool consultation {info.Id}: approval token for the {(maker ? "maker" : "client")}'s side: {token}");
                    }
                }
                info.UpdateDate = DateTime.Now;
                _toolConsultings[info.Id] = info;
                return new UpdateToolConsultingInfoResult() { Info = Copy(info) };
            }
        }

        bool CanSee(ToolConsultingInfo info, string user)
            => string.Equals(info.Client.LoginId, user, StringComparison.OrdinalIgnoreCase)
               || string.Equals(info.Maker.LoginId, user, StringComparison.OrdinalIgnoreCase)
               || (string.IsNullOrEmpty(info.Maker.LoginId) && info.Requested && _settings.ToolMakers.Contains(user));

        /// <summary>The tokens mailed for a consultation that are not used yet (what the console shows).</summary>
        public List<string> PendingToolConsultingTokens(string id)
        {
            lock (_lock) return _toolConsultingTokens.Where(x => x.Value.Item1 == id).Select(x => x.Key).ToList();
        }

        public List<ToolConsultingInfo> GetToolConsultingInfos(string loginKey)
        {
            var user = User(loginKey);
            lock (_lock) return _toolConsultings.Values.Where(x => CanSee(x, user)).OrderByDescending(x => x.UpdateDate).Select(Copy).ToList();
        }

        public ToolConsultingInfo GetToolConsultingInfo(string loginKey, string id)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                if (!_toolConsultings.TryGetValue(id ?? "", out var info) || !CanSee(info, user))
                {
                    throw Fault(WebServiceErrorType.None, $"Tool consultation {id} does not exist.");
                }
                return Copy(info);
            }
        }

        public void DeleteToolConsultingInfo(string loginKey, string id)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                if (_toolConsultings.TryGetValue(id ?? "", out var info) && string.Equals(info.Client.LoginId, user, StringComparison.OrdinalIgnoreCase))
                {
                    _toolConsultings.Remove(id);
                    foreach (var key in _toolConsultingFiles.Keys.Where(x => x.Item1 == id).ToList()) _toolConsultingFiles.Remove(key);
                }
            }
        }

        public GetToolConsultingMakersResult GetToolConsultingMakers(string loginKey)
        {
            User(loginKey);
            return new GetToolConsultingMakersResult()
            {
                Makers = _settings.ToolMakers.Select(x => new ToolConsultingMakerInfo() { LoginId = x.ToUpperInvariant() }).ToList(),
            };
        }

        public void ApproveToolConsultingInfo(string loginKey, string token)
        {
            User(loginKey);
            lock (_lock)
            {
                if (!_toolConsultingTokens.TryGetValue((token ?? "").Trim().ToUpperInvariant(), out var side) || !_toolConsultings.TryGetValue(side.Item1, out var info))
                {
                    throw Fault(WebServiceErrorType.None, "The approval token is not valid.");
                }
                if (side.Item2) info.Maker.Approved = true;
                else info.Client.Approved = true;
                _toolConsultingTokens.Remove(token.Trim().ToUpperInvariant());
            }
        }

        public void AddToolConsultingFile(string loginKey, AddToolConsultingFileArgs args)
            => Locked(loginKey, () => _toolConsultingFiles[Tuple.Create(args.InfoId, args.FileId)] = args.Data ?? new byte[0]);

        public void RemoveToolConsultingFile(string loginKey, RemoveToolConsultingFileArgs args)
            => Locked(loginKey, () => _toolConsultingFiles.Remove(Tuple.Create(args.InfoId, args.FileId)));

        public byte[] GetToolConsultingFile(string loginKey, GetToolConsultingFileArgs args)
            => Locked(loginKey, () =>
            {
                if (!_toolConsultingFiles.TryGetValue(Tuple.Create(args.InfoId, args.FileId), out var data))
                {
                    throw Fault(WebServiceErrorType.None, "The file does not exist.");
                }
                return data;
            });
        #endregion

        #region Licences
        public KomMicsOption GetKomMicsOption(string loginKey, string mcId)
        {
            User(loginKey);
            throw Fault(WebServiceErrorType.NotLicensed, "Not licensed.");
        }

        public GetKomMicsOptionStateResult GetKomMicsOptionState(string mcId)
            => throw Fault(WebServiceErrorType.NotLicensed, "Not licensed.");

        /// <summary>No logger option is licensed.</summary>
        public Dictionary<LoggerOptionType, bool> GetLoggerOptionEnabledList(string loginKey, List<LoggerOptionType> types, string mcId)
        {
            User(loginKey);
            return new Dictionary<LoggerOptionType, bool>();
        }
        #endregion
    }

    /// <summary>
    /// Sends a FaultException to the client as it is (its code and message); Mono's dispatcher would otherwise turn
    /// every untyped fault into an internal error.
    /// </summary>
    class FaultAsIsBehavior : IServiceBehavior, IErrorHandler
    {
        public bool HandleError(Exception error) => error is FaultException;

        public void ProvideFault(Exception error, MessageVersion version, ref Message fault)
        {
            if (error is FaultException fe)
            {
                fault = Message.CreateMessage(version, fe.CreateMessageFault(), fe.Action);
            }
        }

        public void AddBindingParameters(ServiceDescription description, ServiceHostBase host, System.Collections.ObjectModel.Collection<ServiceEndpoint> endpoints, BindingParameterCollection parameters)
        {
        }

        public void ApplyDispatchBehavior(ServiceDescription description, ServiceHostBase host)
        {
            foreach (ChannelDispatcher dispatcher in host.ChannelDispatchers)
            {
                dispatcher.ErrorHandlers.Add(this);
            }
        }

        public void Validate(ServiceDescription description, ServiceHostBase host)
        {
        }
    }

    /// <summary>Opens and closes the two services at the settings' address.</summary>
    public sealed class KmsHost : IDisposable
    {
        public const string MainServicePath = "/Ralvero.Valvario.KMS.MainService.svc";
        public const string LoginServicePath = "/Ralvero.Valvario.KMS.LoginService.svc";

        readonly ServiceHost _host;

        public KmsService Service { get; }

        public KmsHost(KmsSettings settings)
        {
            Service = new KmsService(settings);
            _host = new ServiceHost(Service);
            var address = settings.Address.TrimEnd('/');
            _host.AddServiceEndpoint(typeof(IKmsMainService), CreateBinding(), address + MainServicePath);
            _host.AddServiceEndpoint(typeof(IKmsLoginService), CreateBinding(), address + LoginServicePath);
            _host.Description.Behaviors.Add(new FaultAsIsBehavior());
            _host.Open();
        }

        /// <summary>The client's binding (MainService_EndPoint): basicHttpBinding with large messages.</summary>
        public static Binding CreateBinding()
            => new BasicHttpBinding()
            {
                MaxReceivedMessageSize = int.MaxValue,
                MaxBufferSize = int.MaxValue,
                ReaderQuotas = System.Xml.XmlDictionaryReaderQuotas.Max,
                SendTimeout = TimeSpan.FromMinutes(10),
                ReceiveTimeout = TimeSpan.FromMinutes(10),
            };

        public void Dispose()
        {
            try
            {
                _host.Close();
            }
            catch (CommunicationException)
            {
                _host.Abort();
            }
        }
    }

    static class Program
    {
        /// <summary>KmsServer.exe [address]: serves until Enter is pressed (or until killed when there is no console input).</summary>
        static int Main(string[] args)
        {
            var settings = KmsSettings.FromConfig();
            if (args.Length > 0) settings.Address = args[0];
            using (new KmsHost(settings))
            {
                Console.WriteLine($"KMS stand-in server listening at {settings.Address} (accounts: {string.Join(", ", settings.Accounts.Keys)})");
                if (Console.In.ReadLine() == null)
                {
                    System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);
                }
            }
            return 0;
        }
    }
}
