/*
 * Wraps a MainService client for calls made without a user login. Init must run first: it builds
 * the client from the endpoint name and the given address plus the service path, opens it and sets
 * IsConnected. Most calls go through Execute, which logs the call, retries once on failure when
 * asked and hands a final failure to WebService.ThrowException. A few call the client directly.
 * Dispose closes the client.
 */
using System;
using System.Collections.Generic;

using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Valvario.TORDAVEX.MainServiceReference;
using System.ServiceModel;
 using GalleVio.SqlServerModel;
using GalleVio.EdgeDevices;
using GalleVio.ServiceArgses;



namespace Ralvero.Valvario.TORDAVEX
{
    public class WebServiceWithoutLogin : IWebServiceCommon, System.IDisposable
    {
        MainServiceClient MainService { get; set; }
        public bool IsConnected { get; private set; }

        public void Init(string remoteAddress)
        {
            Skin.Log(Current.Method, () =>
            {
                MainService = new MainServiceClient("MainService_EndPoint", remoteAddress + "/Ralvero.Valvario.KMS.MainService.svc");
                MainService.Open();
                // Set only after Open returns, so a failed open leaves IsConnected false.
                IsConnected = true;
            });
        }                

        public void Dispose()
        {
            Skin.Log(Current.Method, () =>
            {
                Skin.ExceptionResult(() =>
                {
                    // The null check lets Dispose run even when Init was never called.
                    MainService?.Close();
                });
            });
        }
        TResult Execute<TResult>(bool canRetry, Ralvero.Common.Func<TResult> func, [System.Runtime.CompilerServices.CallerMemberName] string name = "", string log = "")
        {
            return Skin.Log<TResult>(Current.TypeName, $"{name} {log}", () =>
            {
                try
                {
                    try
                    {
                        return func();
                    }
                    catch (Exception)
                    {
                        // Without retry, the first exception goes straight to the outer handler.
                        // With retry, func runs exactly once more, and an exception from that
                        // second run also lands in the outer handler.
                        if (canRetry.Not())
                        {
                            throw;
                        }
                        
                        Log.Add($"{Current.TypeName}.{name} Retry", false);
                        
                        return func();
                    }
                }
                catch (Exception ex)
                {
                    ThrowException(ex);
                    // Gives this path a value for the compiler; the line runs only if
                    // ThrowException returns.
                    return default(TResult);
                }
            });
        }
        void Execute(bool canRetry, Ralvero.Common.Action func, [System.Runtime.CompilerServices.CallerMemberName] string name = "", string log = "")
        {
            // Adapts the action to the generic overload by returning a dummy true, so both share
            // the same retry and error path.
            Execute(canRetry, () =>
            {
                func();
                return true;
            }, name, log);
        }
        static void ThrowException(Exception ex)
        {
            WebService.ThrowException(ex);
        }

        public void AddLoggerEdgeDevice(AddLoggerEdgeDeviceArgs device) => Execute(true, () => MainService.AddLoggerEdgeDevice(device));
		public LoggerDeviceManagementInfo GetLoggerEdgeDevice(string deviceId) => Execute(true, () => MainService.GetLoggerEdgeDevice(deviceId));
		public GetLoggerConfigResult GetLoggerConfig2(GetLoggerConfigArgs configInfo) => Execute(true, () => MainService.GetLoggerConfig2(WebService.CreatePcKey(), configInfo));
		/// <summary>
		/// These two skip Execute, with no retry, log wrapper or WebService.ThrowException, so
		/// client exceptions reach the caller as thrown.
		/// </summary>
		public GetKomMicsOptionStateResult GetKomMicsOptionState(string mcId) => MainService.GetKomMicsOptionState(mcId);
		public string CreateEdgeDeviceId() => MainService.CreateEdgeDeviceId();
		public GetSoftUpdateNeedResult GetSoftUpdateNeed(GetSoftUpdateNeedArgs args) => Execute(true, () => MainService.GetSoftUpdateNeed("", args));

		public void ReloginIfDisconnected()
		{
		}

        public ICollection<GalleVio.ServerFileCompareAndReadData> CompareAndReadFiles(ICollection<GalleVio.ClientFileInfo> fileInfos, string rootFolder, bool isRedirect = false, bool writeFileOnly = false)
            => Execute(true, () => WebService.CompareAndReadFiles(MainService, "", 1, fileInfos, rootFolder, isRedirect, writeFileOnly));
        public List<GalleVio.ServerFileInfo> SearchFileInfos(string path, bool isRedirect = false, bool recursive = false)
            => Execute(true, () => MainService.SearchFileInfos("", path, isRedirect, recursive));

        public string TalkAiChat(GalleVio.ServiceArgses.AiChatTalkArgs args) => Execute(true, () => MainService.TalkAiChat(args));
    }
}
