namespace Ralvero.Valvario.TORDAVEX.ServiceReference
{
    using System.Diagnostics;
    using System.ServiceModel;


    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class LoginServiceClient : System.ServiceModel.ClientBase<ILoginService>, ILoginService
    {

        public LoginServiceClient()
        {
        }

        public LoginServiceClient(string endpointConfigurationName) :
                base(endpointConfigurationName)
        {
        }

        public LoginServiceClient(string endpointConfigurationName, string remoteAddress) :
                base(endpointConfigurationName, remoteAddress)
        {
        }

        public LoginServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) :
                base(endpointConfigurationName, remoteAddress)
        {
        }

        public LoginServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) :
                base(binding, remoteAddress)
        {
        }

        public string Login(string opeUser)
        {
            return base.Channel.Login(opeUser);
        }

        public string Login2(GalleVio.LoginArgs args)
        {
            return base.Channel.Login2(args);
        }

        public void Logout(string loginKey)
        {
            base.Channel.Logout(loginKey);
        }
    }
}
