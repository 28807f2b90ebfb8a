namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// The server that the administration works on and how it logs on there: with single sign-on,
    /// or with a domain user and password.
    /// </summary>
    public class LoginCredentials
    {
        private string _password;

        public string ServerName { get; set; }
        public string InstanceName { get; set; }
        public int ServerPort { get; set; }
        public bool IsSingleSignOn { get; set; }
        public string Domain { get; set; }
        public string Username { get; set; }

        public LoginCredentials()
        {
            CleanSettings();
        }

        public LoginCredentials(LoginCredentials credentials)
            : this(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn, credentials.Domain, credentials.Username, credentials._password)
        {
        }

        public LoginCredentials(string serverName, string instanceName, int serverPort, bool isSingleSignOn, string domain, string username, string password)
        {
            ServerName = serverName;
            InstanceName = instanceName;
            ServerPort = serverPort;
            IsSingleSignOn = isSingleSignOn;
            Domain = domain;
            Username = username;
            _password = password;
        }

        public string GetPassword()
        {
            return _password;
        }

        /// <summary>
        /// Back to no server: the default port, single sign-on, no user.
        /// </summary>
        public void CleanSettings()
        {
            ServerName = string.Empty;
            InstanceName = string.Empty;
            ServerPort = 22000;
            IsSingleSignOn = true;
            Domain = string.Empty;
            Username = string.Empty;
            _password = string.Empty;
        }

        /// <summary>
        /// "server:port", or "server:/instance:port" with an instance.
        /// </summary>
        public override string ToString()
        {
            return ServerName + ":" + (string.IsNullOrEmpty(InstanceName) ? string.Empty : "/" + InstanceName + ":") + ServerPort;
        }
    }
}
