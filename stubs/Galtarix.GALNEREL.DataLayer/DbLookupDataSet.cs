// Stand-in for Galtarix.GALNEREL.DataLayer.DbLookupDataSet<T> of the web client backend's data layer: the rows that a database lookup found.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.DataLayer
{
    [DataContract]
    public class DbLookupDataSet<T>
    {
    }
}
