// Stand-in for Galtarix.GALNEREL.Backend.BackendBatchList of the web capture backend: the batches that a module may open.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class BackendBatchList
    {
    }
}
