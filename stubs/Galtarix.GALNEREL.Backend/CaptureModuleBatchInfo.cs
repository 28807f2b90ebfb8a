// Stand-in for Galtarix.GALNEREL.Backend.CaptureModuleBatchInfo of the web capture backend: the open batch's information.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class CaptureModuleBatchInfo
    {
    }
}
