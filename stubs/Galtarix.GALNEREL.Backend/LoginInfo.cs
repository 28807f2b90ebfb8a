// Stand-in for Galtarix.GALNEREL.Backend.LoginInfo of the web capture backend: the credentials with which a capture module logs in.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class LoginInfo
    {
    }
}
