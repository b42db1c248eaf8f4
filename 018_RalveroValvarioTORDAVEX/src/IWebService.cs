using GalleVio;

namespace Ralvero.Valvario.TORDAVEX
{
    /// <summary>
    /// The signed-in client of the central server.
    /// </summary>
    public interface IWebService : IWebServiceCommon
    {
        string LoginKey { get; }
        ServerInfo ServerInfo { get; }
        void Login(string remoteAddress, LoginArgs args, string password);
        void Logout();
    }
}
