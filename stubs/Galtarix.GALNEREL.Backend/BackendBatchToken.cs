// Stand-in for Galtarix.GALNEREL.Backend.BackendBatchToken of the web capture backend: the batch that a module has opened.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.Backend
{
    [DataContract]
    public class BackendBatchToken
    {
    }
}
