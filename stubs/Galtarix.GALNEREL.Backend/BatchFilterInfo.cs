// Stand-in for Galtarix.GALNEREL.Backend.BatchFilterInfo of the web capture backend: what a module can filter batches by.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class BatchFilterInfo
    {
    }
}
