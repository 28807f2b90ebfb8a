/*
 * Describes an image rendition by name, pixel size and horizontal and vertical resolution, and
 * converts it to and from JSON with DataContractJsonSerializer. The binary data is not part of the
 * JSON; Deserialize attaches it separately.
 */
using System.IO;
using System.Runtime.Serialization;
using Galtarix.CEBPM.DataLayer.Api;
using System.Drawing;
using System.Runtime.Serialization.Json;
using System.Text;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  [DataContract]
  internal class Rendition : IRendition
  {
    public Rendition(string name, IBinaryData data, Size size, float horResolution, float verResolution)
    {
      Name = name;
      Data = data;
      Size = size;
      HorizontalResolution = horResolution;
      VerticalResolution = verResolution;
    }

    /// <summary>
    /// Has no DataMember, so it is never written to the JSON and comes back only as the data
    /// argument passed to Deserialize.
    /// </summary>
    public IBinaryData Data { get; private set; }

    [DataMember]
    public string Name { get; private set; }

    [DataMember]
    public Size Size { get; private set; }

    [DataMember]
    public float HorizontalResolution { get; private set; }

    [DataMember]
    public float VerticalResolution { get; private set; }

    public static string Serialize(Rendition rendition)
    {
      using (var stream = new MemoryStream())
      {
        var serializer = new DataContractJsonSerializer(typeof(Rendition));

        serializer.WriteObject(stream, rendition);

        // Rewound because WriteObject leaves the position at the end of the written JSON.
        stream.Position = 0;

        var streamReader = new StreamReader(stream, Encoding.UTF8);

        return streamReader.ReadToEnd();
      }
    }

    public static Rendition Deserialize(string info, IBinaryData data = null)
    {
      var serializer = new DataContractJsonSerializer(typeof(Rendition));

      var rendition = (Rendition)serializer.ReadObject(new MemoryStream(Encoding.UTF8.GetBytes(info)));
      // The data argument defaults to null, so a rendition read without it has no binary content.
      rendition.Data = data;
      return rendition;
    }
  }
}
