namespace Ralvero.Valvario.TORDAVEX.ServiceReference
{
    // The sign-in contract of the central server, as the generated LoginServiceClient calls it.
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Name = "ILoginService", ConfigurationName = "ServiceReference.ILoginService")]
    public interface ILoginService
    {
        [System.ServiceModel.OperationContractAttribute()]
        string Login(string opeUser);

        [System.ServiceModel.OperationContractAttribute()]
        string Login2(GalleVio.LoginArgs args);

        [System.ServiceModel.OperationContractAttribute()]
        void Logout(string loginKey);
    }
}
