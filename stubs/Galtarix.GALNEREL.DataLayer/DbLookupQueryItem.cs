// Stand-in for Galtarix.GALNEREL.DataLayer.DbLookupQueryItem of the web client backend's data layer: a value that fills a placeholder of a database lookup's query.
using System.Runtime.Serialization;

namespace Galtarix.GALNEREL.DataLayer
{
    [DataContract]
    public class DbLookupQueryItem
    {
    }
}
