// Stand-in for Galtarix.GALNEREL.Backend.BackendReportingSessionInfo of the web capture backend: the reporting session of the logged-in module.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class BackendReportingSessionInfo
    {
    }
}
