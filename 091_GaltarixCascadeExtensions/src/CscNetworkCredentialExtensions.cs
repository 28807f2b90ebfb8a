/*
 * Converts credentials in both directions between CscNetworkCredential and
 * System.Net.NetworkCredential by copying user name and password; a null input gives null.
 */
using Galtarix.Cascade.Project;
using System.Net;

namespace Galtarix.Cascade.Extensions
{
    public static class CscNetworkCredentialExtensions
    {
        public static NetworkCredential ToNetworkCredential(this CscNetworkCredential credential)
        {
            if (credential != null)
            {
                // The domain is always set to an empty string.
                return new NetworkCredential(credential.UserName, credential.Password, string.Empty);
            }
            return null;
        }


        public static CscNetworkCredential ToCscNetworkCredential(this NetworkCredential  credential)
        {
            if (credential != null)
            {
                CscNetworkCredential result = new CscNetworkCredentialClass();
                result.UserName = credential.UserName;
                result.Password = credential.Password;
                return result;
            }
            return null;
        }
    }
}
