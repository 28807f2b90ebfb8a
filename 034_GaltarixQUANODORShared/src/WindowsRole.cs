/*
 * Checks Windows group membership for the current user: SetAppDomainPrincipalPolicy makes threads
 * carry the Windows principal, and CheckPrincipalPermission demands the named group, wrapping any
 * failure in a plain Exception.
 */
using System.DirectoryServices;
using System.DirectoryServices.AccountManagement;
using System.Security.Principal;
using System;
using System.Security.Permissions;



namespace Galtarix.QUANODOR.Shared
{
    public static class WindowsRole
    {
        public static void SetAppDomainPrincipalPolicy()
        {
            AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal);
        }

        public static void CheckPrincipalPermission(string groupName)
        {
            try
            {
                // A null name means any identity in the role passes; Demand checks the thread's
                // current principal.
                PrincipalPermission principalPermission = new PrincipalPermission(null, groupName);
                principalPermission.Demand();
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailToCheckGroupPermission, groupName, ex.Message));
            }
        }
    }
}
