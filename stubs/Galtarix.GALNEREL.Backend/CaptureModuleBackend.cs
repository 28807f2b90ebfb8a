// Stand-in for Galtarix.GALNEREL.Backend.CaptureModuleBackend of the web capture backend: the base of a web module's
// backend, which logs the web session's user in to a capture module over the capture host's login (Login2 of the
// capture host's stand-in). Login logs in under the Windows identity of the server process.
using System.Security.Principal;
using Galtarix.Capture.DBLite;
using Galtarix.Capture.SDK.CustomModule;

namespace Galtarix.GALNEREL.Backend
{
    public class CaptureModuleBackend
    {
        public CaptureModuleBackend()
        {
        }

        public virtual BackendLoginToken Login(LoginModule loginModule, int moduleStep, string username, string password, int localeID, string sessionID)
        {
            return login(loginModule, moduleStep, WindowsIdentity.GetCurrent(), username, password, localeID, sessionID);
        }

        /// <summary>
        /// Logs the user in to the module with the capture host; a user name that is empty is the Windows identity's.
        /// </summary>
        protected BackendLoginToken login(LoginModule loginModule, int moduleStep, WindowsIdentity identity, string username, string password, int localeID, string sessionID)
        {
            string user = string.IsNullOrEmpty(username) ? identity.Name : username;
            ILogin2 hostLogin = new Login2();
            hostLogin.Login(user, password);
            hostLogin.ValidateUser(loginModule.ModuleId, false, user, password);
            return new BackendLoginToken
            {
                SessionId = sessionID,
                ModuleId = loginModule.ModuleId,
                ModuleStep = moduleStep,
                ProcessId = hostLogin.ProcessID,
                UserName = hostLogin.RuntimeSession.UserName,
                WindowsUserName = identity.Name,
                LocaleId = localeID
            };
        }
    }
}
