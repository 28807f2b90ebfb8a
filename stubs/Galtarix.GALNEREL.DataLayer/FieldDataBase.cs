// Stand-in for Galtarix.GALNEREL.DataLayer.FieldDataBase of the web client backend's data layer: a field value that the web client changed.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.DataLayer
{
    [DataContract]
    public class FieldDataBase
    {
    }
}
