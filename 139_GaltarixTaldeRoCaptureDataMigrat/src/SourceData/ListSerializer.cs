/*
 * Converts lists to and from XML, either as text or as a stream, using XmlSerializer. All four
 * public methods get their serializer from one shared cache that holds a single instance per list
 * type. Serializing uses the list's actual runtime type, while deserializing always targets
 * List<T>.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData 
{
  public static class ListSerializer
  {
    /// <summary>
    /// One serializer per concrete list type, created on first use and reused by every later call
    /// on any thread.
    /// </summary>
    private static readonly ConcurrentDictionary<Type, XmlSerializer> _serializers 
      = new ConcurrentDictionary<Type, XmlSerializer>();

    public static string Serialize<T>(IList<T> list)
    {
      // Keyed on the list's runtime type, so a class derived from List<T> gets its own serializer,
      // separate from the one for List<T>.
      var serializer = CreateSerializer(list);

      using (var writer = new StringWriter(CultureInfo.InvariantCulture))
      {
        serializer.Serialize(writer,list);
        return writer.ToString();
      }
    }

    public static Stream SerializeToStream<T>(IList<T> list)
    {
      var serializer = CreateSerializer(list);

      var stream = new MemoryStream();

      serializer.Serialize(stream,list);

      // Rewound so the caller reads the XML from the start. The caller owns the returned
      // MemoryStream and must dispose it.
      stream.Seek(0, SeekOrigin.Begin);

      return stream;
    }

    public static IList<T> Deserialize<T>(string xmlDefinition)
    {
      // Null or empty text yields a new empty list instead of an XML parse error.
      if (string.IsNullOrEmpty(xmlDefinition))
        return new List<T>();

      // With no resolver, external references are not fetched. With character checking off,
      // characters that are invalid in XML are not rejected while reading.
      var settings = new XmlReaderSettings {XmlResolver = null, CheckCharacters = false};

      using (var reader = XmlReader.Create(new StringReader(xmlDefinition), settings))
      {
        var serializer = CreateSerializer<T>(null);
        return serializer.Deserialize(reader) as List<T>;
      }
    }

    public static IList<T> Deserialize<T>(Stream stream) 
    {
      var settings = new XmlReaderSettings {XmlResolver = null, CheckCharacters = false};

      using (var reader = XmlReader.Create(new StreamReader(stream), settings))
      {
        var serializer = CreateSerializer<T>(null);
        return serializer.Deserialize(reader) as List<T>;
      }
    }

    private static XmlSerializer CreateSerializer<T>(IList<T> value) 
    {
      // A null list signals deserialization. For example, Deserialize<int> looks up or builds the
      // serializer for List<int>.
      var type = value == null ? typeof (List<T>) : value.GetType();

      return _serializers.GetOrAdd(type, t => new XmlSerializer(t));
    }
  }
}
