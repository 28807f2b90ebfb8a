// Stand-in for Galtarix.GALNEREL.Backend.BackendHighAvailabilityInfo of the web capture backend: the backend's high-availability settings.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class BackendHighAvailabilityInfo
    {
    }
}
