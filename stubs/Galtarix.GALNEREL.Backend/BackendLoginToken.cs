// Stand-in for Galtarix.GALNEREL.Backend.BackendLoginToken of the web capture backend: who is logged in to which
// capture module in a web session.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class BackendLoginToken
    {
        [DataMember] public string SessionId { get; set; }
        [DataMember] public string ModuleId { get; set; }
        [DataMember] public int ModuleStep { get; set; }
        [DataMember] public int ProcessId { get; set; }
        [DataMember] public string UserName { get; set; }
        [DataMember] public string WindowsUserName { get; set; }
        [DataMember] public int LocaleId { get; set; }
    }
}
