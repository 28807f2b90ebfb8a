/*
 * Switches the current AppDomain to Windows principals, then demands that the current principal
 * belongs to a given group. A failed demand becomes an Exception naming the group. Call
 * SetAppDomainPrincipalPolicy first so the demand checks Windows group membership.
 */
using System;
using System.Security.Permissions;
using System.Security.Principal;

namespace Galtarix.QUANODOR.Global
{
    public static class WindowsRole
    {
        public static void SetAppDomainPrincipalPolicy()
        {
            AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal);
        }

        public static void CheckPrincipalPermission(String groupName)
        {
            try
            {
                // A null name matches any user, so only membership in groupName is checked.
                PrincipalPermission permission = new PrincipalPermission(null, groupName);
                permission.Demand();
            }
            catch
                (Exception exception)
            {
                String m = String.Format(Global_lng.FailToCheckGroupPermission, groupName, exception.Message);
                throw new Exception(m);
            }
        }
    }
}
