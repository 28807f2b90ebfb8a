using System.IO;
using System.Xml.Serialization;

namespace Galtarix.Transformation.Shared.Generic
{
  /// <summary>
  /// Provides methods for serializing an object.
  /// </summary>
  public class ObjectSerializer
  {
    /// <summary>
    /// Serializes an object to a string.
    /// </summary>
    /// <typeparam name="T">The type of the object to serialize.</typeparam>
    /// <param name="objectToSerialize">The object to be serialized.</param>
    /// <param name="serializer">
    /// An optional, preconfigured XML Serializer to use for serialization. Supply a serializer 
    /// that conforms to the behavior expected by the code snippet below in the
    /// even cases where the serialization is performed asynchronously on a 
    /// separate thread:
    /// <code>
    ///   var serializer = new XmlSerializer(typeof(T));
    ///   serializer.UnknownElement += (sender, e) => { throw e.Exception; };
    ///   serializer.UnknownAttribute += (sender, e) => { throw e.Exception; };
    ///   serializer.UnreferencedObject += (sender, e) => { throw new UnreferencedObjectException(e.Object); };
    /// </code>
    /// </param>
    /// <returns>A string containing the object's serialized representation.</returns>
    public static string Serialize<T>(T objectToSerialize, XmlSerializer serializer = null)
    {
      // StringWriter is UTF-16, so the XML declaration in the result states utf-16 whatever
      // encoding is later used to store it.
      var textWriter = new StringWriter();
      SerializeToStream(objectToSerialize, textWriter, serializer);
      // SerializeToStream disposes the writer, but a StringWriter still returns its text after
      // disposal.
      return textWriter.ToString();
    }

    /// <summary>
    /// Serializes an object to the specified stream.
    /// </summary>
    /// <typeparam name="T">The type of the object to serialize.</typeparam>
    /// <param name="objectToSerialize">The object to be serialized.</param>
    /// <param name="textWriter">The stream to which to serialize the object.</param>
    /// <param name="serializer">
    /// An optional, preconfigured XML Serializer to use for serialization. Supply a serializer 
    /// that conforms to the behavior expected by the code snippet below in the
    /// even cases where the serialization is performed asynchronously on a 
    /// separate thread:
    /// <code>
    ///   var serializer = new XmlSerializer(typeof(T));
    ///   serializer.UnknownElement += (sender, e) => { throw e.Exception; };
    ///   serializer.UnknownAttribute += (sender, e) => { throw e.Exception; };
    ///   serializer.UnreferencedObject += (sender, e) => { throw new UnreferencedObjectException(e.Object); };
    /// </code>
    /// </param>
    public static void SerializeToStream<T>(T objectToSerialize, TextWriter textWriter, XmlSerializer serializer = null)
    {
      // The default serializer is built from the static type T, not the runtime type. A derived
      // instance passed as its base type T fails unless the base declares XmlInclude for it.
      serializer = serializer ?? new XmlSerializer(typeof (T));

      // The caller's writer is disposed here, even when serialization succeeds, so it cannot be
      // reused afterwards.
      using (textWriter)
      {        
        serializer.Serialize(textWriter, objectToSerialize);
      }
    }

    /// <summary>
    /// Deserializes an object from the specified string.
    /// </summary>
    /// <typeparam name="T">The type of the object to deserialize.</typeparam>
    /// <param name="serializedObject">The serialized representation of the object.</param>
    /// <returns>The deserialized object.</returns>
    public static T Deserialize<T>(string serializedObject)
    {
      // A null string throws. Malformed XML surfaces as an InvalidOperationException from
      // XmlSerializer.
      var textReader = new StringReader(serializedObject);
      return DeserializeFromStream<T>(textReader);
    }

    /// <summary>
    /// Deserializes an object from the specified stream.
    /// </summary>
    /// <typeparam name="T">The type of the object to deserialize.</typeparam>
    /// <param name="textReader">The stream from which to deserialize the object.</param>
    /// <returns>The deserialized object.</returns>
    public static T DeserializeFromStream<T>(TextReader textReader)
    {
      // This serializer has no event handlers attached, so unknown elements and attributes are
      // skipped silently.
      var serializer = new XmlSerializer(typeof (T));

      // The reader passed in is disposed after use, including when deserialization fails.
      using (textReader)
      {
        return (T)serializer.Deserialize(textReader);
      }
    }
  }
}
