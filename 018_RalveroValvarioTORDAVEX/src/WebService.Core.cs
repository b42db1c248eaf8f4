using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using System.ServiceModel;
using System.Threading;
using GalleVio;
using GalleVio.Enums;
using GalleVio.WebServiceErrors;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Valvario.TORDAVEX.MainServiceReference;

namespace Ralvero.Valvario.TORDAVEX
{
    /// <summary>
    /// Client of the central server for a signed-in user: Login opens the main service at the given address and keeps
    /// the login key that every call sends; Execute logs each call and turns server faults into the client's messages.
    /// </summary>
    public partial class WebService
    {
        /// <summary>Name of the endpoint in the program's config (binding and contract).</summary>
        public const string EndPointName = "MainService_EndPoint";
        /// <summary>Path of the main service below the server address.</summary>
        public const string ServicePath = "/Ralvero.Valvario.KMS.MainService.svc";

        MainServiceClient MainService { get; set; }
        /// <summary>Server address the service was opened with (no trailing slash).</summary>
        public string RemoteAddress { get; private set; } = "";
        LoginArgs LoginArgs { get; set; }
        string Password { get; set; } = "";

        /// <summary>Key of the current login, sent with every call.</summary>
        public string LoginKey { get; private set; } = "";
        public bool IsConnected { get; private set; }
        /// <summary>Server information read at login.</summary>
        public ServerInfo ServerInfo { get; private set; } = new ServerInfo();
        /// <summary>Login information read at login.</summary>
        public PublicLoginInfo LoginInfo { get; private set; } = new PublicLoginInfo();
        /// <summary>Company, country and user of the login.</summary>
        public AdminInfo UserLocationInfo { get; private set; } = new AdminInfo();
        public string UserCompany => UserLocationInfo.CompanyName;
        /// <summary>Whether the login comes from inside the server's own network.</summary>
        public bool IsInternalConnection { get; private set; }
        /// <summary>Length unit of the account (null before login).</summary>
        public LengthUnitType? AccountLengthUnit => IsConnected ? LoginInfo.LengthUnit : (LengthUnitType?)null;

        /// <summary>
        /// Signs in at remoteAddress (e.g. http://127.0.0.1:8731/KMS) with the user in args and password. A refused
        /// sign-in or an unreachable server throws with the client's message.
        /// </summary>
        public void Login(string remoteAddress, LoginArgs args, string password)
        {
            Skin.Log(Current.Method, () =>
            {
                Close();
                RemoteAddress = remoteAddress.TrimEnd('/');
                LoginArgs = args;
                Password = password ?? "";
                Execute(new WebServiceExecuteArgs("||ログイン||", new { args.OperationUser }) { CanRetry = false, AddHistory = false },
                    () =>
                    {
                        MainService = CreateMainServiceClient(RemoteAddress + ServicePath);
                        MainService.Open();
                        LoginKey = MainService.LoginWithPassword(args, Password);
                        return true;
                    });
                IsConnected = true;
                RefreshLoginInfos();
            });
        }

        /// <summary>Reads the server, login and user information of the current login.</summary>
        public void RefreshLoginInfos()
        {
            ServerInfo = Execute(new WebServiceExecuteArgs("||サーバー情報の取得||", null), () => MainService.GetServerInfo(LoginKey));
            LoginInfo = Execute(new WebServiceExecuteArgs("||ログイン情報の取得||", null), () => MainService.GetLoginInfo(LoginKey));
            UserLocationInfo = Execute(new WebServiceExecuteArgs("||ユーザー所在地の取得||", null), () => MainService.GetUserLocation(LoginKey));
            IsInternalConnection = Execute(new WebServiceExecuteArgs("||社内接続か確認||", null), () => MainService.GetIsInternalConnection(LoginKey));
        }

        /// <summary>Signs out and closes the service.</summary>
        public void Logout()
        {
            Skin.Log(Current.Method, () =>
            {
                if (IsConnected)
                {
                    Skin.ExceptionIgnore(() => WithoutSynchronizationContext(() => { MainService.Logout(LoginKey); return true; })());
                }
                Close();
            });
        }

        void Close()
        {
            IsConnected = false;
            LoginKey = "";
            var client = MainService;
            MainService = null;
            if (client == null) return;
            Skin.ExceptionIgnore(() =>
            {
                if (client.State == CommunicationState.Faulted) client.Abort();
                else client.Close();
            });
        }

        public void Dispose() => Logout();

        /// <summary>
        /// Keeps the login alive: when the key has expired or the channel broke, signs in again with the same user.
        /// </summary>
        public void ReloginIfDisconnected()
        {
            if (LoginArgs == null) return;
            var alive = false;
            Skin.ExceptionIgnore(() => alive = MainService != null
                && MainService.State == CommunicationState.Opened && MainService.TestLoginKey(LoginKey));
            if (alive)
            {
                Skin.ExceptionIgnore(() => MainService.RecoverLoginLife(new GalleVio.LoginKey() { Key = LoginKey }));
                return;
            }
            Login(RemoteAddress, LoginArgs, Password);
        }

        /// <summary>Whether the login is the server's master account.</summary>
        public bool IsMasterId()
            => LoginArgs != null && LoginArgs.OperationUser.Equals(GetMasterId(), StringComparison.OrdinalIgnoreCase);

        /// <summary>Gets the master account of the server.</summary>
        public string GetMasterId()
            => Execute(new WebServiceExecuteArgs("||マスターIDの取得||", null), () => MainService.GetDbMasterId(LoginKey));

        /// <summary>
        /// Runs one call: logs it, retries once after a broken channel (a relogin first), and turns an
        /// exception into the client's message through ThrowException.
        /// </summary>
        TResult Execute<TResult>(WebServiceExecuteArgs args, Ralvero.Common.Func<TResult> func,
            [System.Runtime.CompilerServices.CallerMemberName] string name = "")
        {
            if (args.MethodName.IsNullOrEmpty()) args.MethodName = name;
            func = WithoutSynchronizationContext(func);
            return Skin.Log<TResult>(Current.TypeName, $"{args.MethodName} {args.Log}", () =>
            {
                try
                {
                    try
                    {
                        var result = func();
                        args.IsSuccess = true;
                        return result;
                    }
                    catch (CommunicationException ex) when (args.CanRetry && !(ex is FaultException))
                    {
                        Log.Add($"{Current.TypeName}.{args.MethodName} Retry", false);
                        ReloginIfDisconnected();
                        var result = func();
                        args.IsSuccess = true;
                        return result;
                    }
                }
                catch (Exception ex)
                {
                    ThrowException(ex);
                    return default(TResult);
                }
                finally
                {
                    args.EndDate = DateTimeOffset.Now;
                }
            });
        }

        /// <summary>
        /// The main service client at the address, with the binding the program's config names for the endpoint
        /// <see cref="EndPointName"/> (its binding and binding configuration). The client is made from that binding and
        /// the address rather than from the endpoint's name: Mono's WCF finds a configured endpoint's contract by loading
        /// the types of every assembly in the program, which throws in a program whose assemblies reference WPF (the viewer).
        /// </summary>
        static MainServiceClient CreateMainServiceClient(string address)
        {
            var client = (System.ServiceModel.Configuration.ClientSection)System.Configuration.ConfigurationManager.GetSection("system.serviceModel/client");
            var endpoint = client?.Endpoints.Cast<System.ServiceModel.Configuration.ChannelEndpointElement>().FirstOrDefault(x => x.Name == EndPointName);
            if (endpoint == null) throw new InvalidOperationException($"The endpoint {EndPointName} is not in the program's config.");
            var bindings = (System.ServiceModel.Configuration.BindingsSection)System.Configuration.ConfigurationManager.GetSection("system.serviceModel/bindings");
            var collection = bindings[endpoint.Binding];
            var binding = (System.ServiceModel.Channels.Binding)Activator.CreateInstance(collection.BindingType);
            collection.ConfiguredBindings.FirstOrDefault(x => x.Name == endpoint.BindingConfiguration)?.ApplyConfiguration(binding);
            return new MainServiceClient(binding, new EndpointAddress(address));
        }

        /// <summary>
        /// Runs a call without the caller's synchronization context: Mono's WCF client hands its reply to that context,
        /// which on a window's thread (waiting for the reply) never runs it.
        /// </summary>
        static Ralvero.Common.Func<TResult> WithoutSynchronizationContext<TResult>(Ralvero.Common.Func<TResult> func) => () =>
        {
            var context = System.Threading.SynchronizationContext.Current;
            System.Threading.SynchronizationContext.SetSynchronizationContext(null);
            try
            {
                return func();
            }
            finally
            {
                System.Threading.SynchronizationContext.SetSynchronizationContext(context);
            }
        };

        void Execute(Ralvero.Common.Action func, string name)
            => Execute(new WebServiceExecuteArgs(name) { Log = name }, () =>
            {
                func();
                return true;
            });

        /// <summary>
        /// Waits until the server's remote task id is finished, asking its state every interval; a failed task throws
        /// its message.
        /// </summary>
        void WaitRemoteTask<T>(string name, RemoteTaskId id, TimeSpan interval,
            System.Func<string, RemoteTaskId, RemoteTaskState<T>> getState)
        {
            while (true)
            {
                var state = Execute(new WebServiceExecuteArgs(name) { AddHistory = false }, () => getState(LoginKey, id));
                if (state.IsCompleted)
                {
                    if (state.ErrorMessage.IsNullOrEmpty().Not())
                    {
                        ClientApp.ThrowException(state.ErrorMessage);
                    }
                    return;
                }
                Thread.Sleep(interval);
            }
        }

        /// <summary>Key of this PC for the calls that identify the PC without a login (first MAC address and host name).</summary>
        public static string CreatePcKey()
        {
            var mac = NetworkInterface.GetAllNetworkInterfaces()
                .Where(x => x.NetworkInterfaceType != NetworkInterfaceType.Loopback)
                .Select(x => x.GetPhysicalAddress().ToString())
                .FirstOrDefault(x => x.IsNullOrEmpty().Not()) ?? "";
            return $"{Environment.MachineName}_{mac}";
        }

        /// <summary>
        /// Throws ex as the client's error: a server fault with a known code gets the client's message for it, a
        /// broken or unreachable server the message that the server can't be reached.
        /// </summary>
        [System.Diagnostics.CodeAnalysis.DoesNotReturn]
        public static void ThrowException(Exception ex)
        {
            if (ex is FaultException fault)
            {
                if (Enum.TryParse(fault.Code?.Name, out WebServiceErrorType type) && type != WebServiceErrorType.None)
                {
                    ClientApp.ThrowException(ex, ClientApp.ResStr.Get("WebService", (int)type));
                }
                ClientApp.ThrowException(ex, fault.Message);
            }
            if (ex is CommunicationException || ex is TimeoutException)
            {
                ClientApp.ThrowException(ex, ClientApp.ResStr.Get("WebService", 0));
            }
            ClientApp.ThrowException(ex);
        }

        /// <summary>
        /// Sends the client's file list and writes below rootFolder each file that the server holds in another
        /// version; returns the server's answer (only the written files when writeFileOnly).
        /// </summary>
        public static ICollection<ServerFileCompareAndReadData> CompareAndReadFiles(MainServiceClient client, string loginKey,
            int splitCount, ICollection<ClientFileInfo> fileInfos, string rootFolder, bool isRedirect = false, bool writeFileOnly = false)
        {
            var result = new List<ServerFileCompareAndReadData>();
            var list = fileInfos.ToList();
            var size = Math.Max(1, (list.Count + Math.Max(1, splitCount) - 1) / Math.Max(1, splitCount));
            for (var i = 0; i < list.Count || (i == 0 && list.Count == 0); i += size)
            {
                result.AddRange(client.CompareAndReadFiles(loginKey, list.Skip(i).Take(size).ToList(), isRedirect));
            }
            foreach (var f in result.Where(x => x.Data != null))
            {
                var path = Path.Combine(rootFolder, f.Path);
                Directory.CreateDirectory(Path.GetDirectoryName(path));
                File.WriteAllBytes(path, f.Data);
            }
            return writeFileOnly ? result.Where(x => x.Data != null).ToList() : result;
        }

        public ICollection<ServerFileCompareAndReadData> CompareAndReadFiles(ICollection<ClientFileInfo> fileInfos, string rootFolder,
            bool isRedirect = false, bool writeFileOnly = false)
            => Execute(new WebServiceExecuteArgs("||ファイルの比較と読み込み||", new { rootFolder }),
                () => CompareAndReadFiles(MainService, LoginKey, 1, fileInfos, rootFolder, isRedirect, writeFileOnly));
    }
}
