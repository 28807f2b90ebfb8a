using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.ConfigInterface
{
	/// <summary>
	/// This class describes the settings for the import
	/// </summary>
	[DataContract]
	public class ImportDatabaseSettings
	{
		/// <summary>
		/// Defaults mean no overwrite, inactive after import, revision 0 and no forced import.
		/// </summary>
		public ImportDatabaseSettings()
		{
			DatabaseName = string.Empty;
			OverwriteExistingDatabase = false;
			DatabaseIsActiveAfterImport = false;
			DatabaseRevisionNumber = 0;
			ForceImport = false;
		}

    /// <summary>
    /// The name of the Database
    /// </summary>
    [DataMember(Order = 1)]
		public string DatabaseName { get; set; }

    /// <summary>
    /// flag indicating whether to overwrite the Database
    /// </summary>
    [DataMember(Order = 2)]
		public bool OverwriteExistingDatabase { get; set; }

    /// <summary>
    /// flag indicating whether to make the database active, after the import has finished.
    /// </summary>
    [DataMember(Order = 3)]
    public bool DatabaseIsActiveAfterImport { get; set; }

    /// <summary>
    /// the revision number, the database should get, after the import has finished.
    /// </summary>
    [DataMember(Order = 4)]
    public int DatabaseRevisionNumber { get; set; }

    /// <summary>
    /// flag indicating to force the import, even if version numbers are not the same
    /// </summary>
    [DataMember(Order = 5)]
		public bool ForceImport { get; set; }
	}
}
