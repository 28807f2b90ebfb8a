using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.ConfigInterface
{
  /// <summary>
	/// Describes the export options
	/// </summary>
  [DataContract]
  public class ExportDatabaseOptions
  {
    /// <summary>
    /// get/sets name of the database
    /// </summary>
    [DataMember(Order = 1)]
		public string DatabaseName { get; set; }

    /// <summary>
    /// gets/sets full export flag
    /// </summary>
    [DataMember(Order = 2)]
		public bool FullExport { get; set; }
  }
}
