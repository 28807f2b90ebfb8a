/*
 * Turns a search record (database name, search time in milliseconds, server and the full
 * SearchQuery) into an XML string with XmlSerializer and back again, so a query can be stored and
 * replayed later.
 */
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// Class which can be serialized to remember all the relevant information used in a search query
  /// </summary>
  public class QueryLogItem
  {
    public string DatabaseName;
    public int SearchTimeInMs;
    public string QuanodorServer;
    public SearchQuery Query;
    
    public static string SerializeToString(QueryLogItem queryLogItem)
    {
      XmlSerializer serializer = new XmlSerializer(typeof(QueryLogItem));
      
      using (StringWriter writer = new StringWriter())
      {
        XmlTextWriter xmlTextWriter = new XmlTextWriter(writer);
        
        serializer.Serialize(xmlTextWriter, queryLogItem);
        return writer.ToString();
      }
    }

    public static QueryLogItem DeserializeFromString(string queryLogItemAsString)
    {
      XmlSerializer serializer = new XmlSerializer(typeof(QueryLogItem));

      using (StringReader reader = new StringReader(queryLogItemAsString))
      {
        XmlTextReader xmlTextReader = new XmlTextReader(reader);
        // With no resolver and DTDs prohibited, input that carries a DOCTYPE makes deserialization
        // fail instead of being processed.
        xmlTextReader.XmlResolver = null;
        xmlTextReader.DtdProcessing = DtdProcessing.Prohibit;
        QueryLogItem queryLogItem = (QueryLogItem) serializer.Deserialize(xmlTextReader);
        return queryLogItem;
      }
    }
  }
}
