// Stand-in for Galtarix.GALNEREL.DataLayer.DynamicJSObject of the web client backend's data layer: one result row of a database lookup, as a JSON object.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.DataLayer
{
    [DataContract]
    public class DynamicJSObject
    {
    }
}
