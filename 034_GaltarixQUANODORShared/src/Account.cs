/*
 * Looks up Windows security identities: the built-in Administrators group, as a SID or as an
 * account name, and the name and SID of the identity the current process runs under.
 */
namespace Galtarix.QUANODOR.Shared
{
    using System.Security.Principal;

    public static class Account
    {
        /// <summary>
        /// Retrieves the (localized) name of the built in Administrators group.
        /// </summary>
        public static string GetAdministratorsGroupName()
        {
            // Translate resolves the SID through the system's account database, so the returned
            // name follows the system language.
            return GetAdministratorsGroupSecurityIdentifier().Translate(typeof(NTAccount)).Value;
        }

        public static SecurityIdentifier GetAdministratorsGroupSecurityIdentifier()
        {
            return new SecurityIdentifier(WellKnownSidType.BuiltinAdministratorsSid, null);
        }

        public static string GetCurrentFullUsername()
        {
            return WindowsIdentity.GetCurrent().Name;
        }

        public static SecurityIdentifier GetCurrentUserSid()
        {
            return WindowsIdentity.GetCurrent().User;
        }
    }
}
