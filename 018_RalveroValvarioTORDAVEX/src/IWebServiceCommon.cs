using System.Collections.Generic;
using GalleVio;

namespace Ralvero.Valvario.TORDAVEX
{
    /// <summary>
    /// What the signed-in client (WebService) and the client without login (WebServiceWithoutLogin) both offer.
    /// </summary>
    public interface IWebServiceCommon
    {
        bool IsConnected { get; }
        /// <summary>Restores the connection (a new login where the client has one).</summary>
        void ReloginIfDisconnected();
        List<ServerFileInfo> SearchFileInfos(string path, bool isRedirect = false, bool recursive = false);
        ICollection<ServerFileCompareAndReadData> CompareAndReadFiles(ICollection<ClientFileInfo> fileInfos, string rootFolder, bool isRedirect = false, bool writeFileOnly = false);
    }
}
