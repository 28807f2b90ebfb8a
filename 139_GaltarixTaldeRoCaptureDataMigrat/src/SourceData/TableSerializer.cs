/*
 * Reads and writes table objects through the singleton's TableModel; Deserialize fills the given
 * object, or creates one when null.
 */
using System.IO;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  internal class TableSerializer
  {
    internal void Serialize<T>(T obj, Stream stream)
    {
      SerializationModels.Instance.TableModel.Serialize(stream, obj);
    }

    internal T Deserialize<T>(T obj, Stream stream)
    {
      return (T) SerializationModels.Instance.TableModel.Deserialize(stream, obj, typeof (T));
    }
  }
}
