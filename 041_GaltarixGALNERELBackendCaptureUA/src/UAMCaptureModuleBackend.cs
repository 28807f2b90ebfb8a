/*
 * Logs in through the base backend, substituting a user name kept in the web session plus the
 * current Windows identity when no username was typed.
 */
using System;
using System.Collections.Generic;
using System.Security.Principal;

using Galtarix.GALNEREL.Backend;

using System.Web;
using System.Web.SessionState;

namespace Galtarix.GALNEREL.Backend.Capture.UAM
{
    public class UAMCaptureModuleBackend: CaptureModuleBackend
    {
        private const string UAMNAME_ATTRIBUTE = "UAMUserName";

        public UAMCaptureModuleBackend()
            : base()
        {

        }

        public override BackendLoginToken Login(LoginModule loginModule, int moduleStep, string username, string password, int localeID, string sessionID)
        {
            BackendLoginToken result = null;
            
            HttpSessionState session = HttpContext.Current.Session;
            String uamUsername = session[UAMNAME_ATTRIBUTE] as string;
            // A typed username always wins; the stored name is used only when the typed one is
            // empty.
            if (String.IsNullOrEmpty(username) && (!String.IsNullOrEmpty(uamUsername)))
            {
                result = base.login(loginModule, moduleStep, WindowsIdentity.GetCurrent(), uamUsername, String.Empty, localeID, sessionID);
            }
            else
            {
                result = base.Login(loginModule, moduleStep, username, password, localeID, sessionID);
            }
            
            // Cleared after every attempt on either path, so a stored name serves one login at
            // most.
            session.Remove(UAMNAME_ATTRIBUTE);
            return result;
        }
    }
}
