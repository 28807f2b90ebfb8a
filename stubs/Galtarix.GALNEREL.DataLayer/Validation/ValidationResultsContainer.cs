// Stand-in for Galtarix.GALNEREL.DataLayer.Validation.ValidationResultsContainer of the web client backend's data layer: what validating a document's fields gave.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.DataLayer.Validation
{
    [DataContract]
    public class ValidationResultsContainer
    {
    }
}
