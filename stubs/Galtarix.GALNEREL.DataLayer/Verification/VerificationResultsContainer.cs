// Stand-in for Galtarix.GALNEREL.DataLayer.Verification.VerificationResultsContainer of the web client backend's data layer: what verifying a document's fields gave.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.DataLayer.Verification
{
    [DataContract]
    public class VerificationResultsContainer
    {
    }
}
