// Stand-in for Galtarix.GALNEREL.Backend.BatchFilter of the web capture backend: the criteria by which a module lists or opens batches.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class BatchFilter
    {
    }
}
