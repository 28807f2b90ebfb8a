// Stand-in for Galtarix.GALNEREL.Backend.CaptureModuleException of the web capture backend: the fault detail that the service returns when an operation fails.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class CaptureModuleException
    {
    }
}
