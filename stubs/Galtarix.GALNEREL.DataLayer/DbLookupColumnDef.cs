// Stand-in for Galtarix.GALNEREL.DataLayer.DbLookupColumnDef of the web client backend's data layer: a result column of a database lookup.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.DataLayer
{
    [DataContract]
    public class DbLookupColumnDef
    {
    }
}
