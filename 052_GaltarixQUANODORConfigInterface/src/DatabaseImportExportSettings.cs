using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;

namespace Galtarix.QUANODOR.ConfigInterface
{
  /// <summary>
  /// Holds the settings for import or export a database
  /// FullExport flag is available for the uses, but it should be always false for import, actually.
  /// </summary>
	public class DatabaseImportExportSettings
	{
		/// <summary>
		/// Passed to the reader as a version, but not compared against the value in the file.
		/// </summary>
		public static int VersionNumber = 1;
		public static string ImportExportContentFilename = "Content.xml";

		public string DatabaseName { get; set; }
		public string Folder { get; set; }
		public bool FullExport { get; set; }

		public eDatabaseType DatabaseType { get; set; }

		//only needed for import
		public bool ActiveAfterImport { get; set; }

		//only needed for import
		public bool OverwriteExisting { get; set; }

		//only needed for import
		public int DatabaseRevisionNumber { get; set; }

		/// <summary>
		/// This method reads the Content.xml file in the temporary extracted folder.
		/// this file contains all the settings (databases name and their status to export or not).
		/// </summary>
		/// <param name="reader">reader of the Content.xml file</param>
    /// <param name="tempExtractedFolder">the temporary folder where contents of the imported file's Content.xml is present.</param>
    /// <param name="importSettings">import settings, like Active Flag, DatabaseRevision number and OverWrite flag. These flags are set by the user already..</param>
    /// <param name="VersionNumber">version number of the Content File</param>
    /// <returns>List of the DatabaseExportImportSettings</returns>
    private static List<DatabaseImportExportSettings> ReadContentFileAndSettings(XmlTextReader reader, string tempExtractedFolder, List<ImportDatabaseSettings> importSettings, int VersionNumber)
		{
			List<DatabaseImportExportSettings> settings = new List<DatabaseImportExportSettings>();

			int readVersionNumber = 0;

			// These locals reset for each Database element, except DatabaseType, which carries
			// over from the previous entry when one omits it.
			string DatabaseName = string.Empty;	
			string DatabaseFolder = string.Empty;
			eDatabaseType DatabaseType = eDatabaseType.TextFile;
			bool FullExport = false;
			DatabaseImportExportSettings elem = null;
	
			reader.Read();
			while (!reader.EOF)
			{
				switch (reader.Name)
				{
					case "Database":
						elem = new DatabaseImportExportSettings();

						DatabaseFolder = string.Empty;
						DatabaseName = string.Empty;
						FullExport = false;

						bool exit = false;
						reader.Read();
						while (exit == false && !reader.EOF)
						{
							switch (reader.Name)
							{
								case "DatabaseName":
									DatabaseName = reader.ReadElementContentAsString();
									break;

								case "DatabaseFolder":

									DatabaseFolder = reader.ReadElementContentAsString();
									// Rejects a folder entry that would resolve outside the
									// extracted folder.
									DatabaseFolder = CombineWithinFolder(tempExtractedFolder, DatabaseFolder);

									break;

								case "FullExport":
									FullExport = reader.ReadElementContentAsBoolean();
									break;

								case "DatabaseType":
									DatabaseType = (eDatabaseType)reader.ReadElementContentAsInt();
									break;

								case "Database":
                  exit = true;
									break;

								default:
									reader.Read();
									break;
							}
						}
						elem.DatabaseName = DatabaseName;
						elem.Folder = DatabaseFolder;
						elem.FullExport = FullExport;
						elem.DatabaseType = DatabaseType;

						settings.Add(elem);
						reader.Read();
						break;

						case "Version":
							readVersionNumber = reader.ReadElementContentAsInt();
							break;

						default:
							reader.Read();
							break;
					}
				}

      // now modify the settings with the import settings given by the user
			List<DatabaseImportExportSettings> removeSettings = new List<DatabaseImportExportSettings>();
			foreach (DatabaseImportExportSettings readSetting in settings)
			{
				// A null list of import settings returns every entry read, without applying any
				// user flags.
				if (importSettings == null)
					return settings;

				ImportDatabaseSettings importSetting = importSettings.Find(o => { return (o.DatabaseName == readSetting.DatabaseName); });

				// Every database in the content file must have a matching user setting, found by
				// exact name. Otherwise the whole import fails.
				if (importSetting == null)
					throw new Exception(string.Format(ConfigInterface_lng.ErrorDatabaseNotFoundInImportZipFile, readSetting.DatabaseName));

				readSetting.ActiveAfterImport = importSetting.DatabaseIsActiveAfterImport;
				readSetting.OverwriteExisting = importSetting.OverwriteExistingDatabase;
				readSetting.DatabaseRevisionNumber = importSetting.DatabaseRevisionNumber;
        removeSettings.Add(readSetting);
			}

      // Holds the same elements as settings, each now carrying the import flags from the user.
      return removeSettings;
		}

    /// <summary>
    /// Returns the combined path only if its full form equals baseFolder or lies beneath it. A
    /// rooted subFolder or one using ".." that escapes the base throws. An empty base resolves to
    /// the current directory.
    /// </summary>
    private static string CombineWithinFolder(string baseFolder, string subFolder)
    {
      string combined = Path.Combine(baseFolder, subFolder);
      // Trailing separators are trimmed so "C:\a\" and "C:\a" compare equal before the prefix
      // check.
      string fullBase = Path.GetFullPath(baseFolder.Length == 0 ? "." : baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar);
      string fullCombined = Path.GetFullPath(combined.Length == 0 ? "." : combined).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar);
      if (!string.Equals(fullCombined, fullBase, StringComparison.OrdinalIgnoreCase) &&
          !fullCombined.StartsWith(fullBase + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase))
        throw new Exception(ConfigInterface_lng.FailedLoadXmlContentFile);
      return combined;
    }

    public static List<DatabaseImportExportSettings> ReadContentFileAndSettings(string tempExtractedFolderName, List<ImportDatabaseSettings> importSettings, int VersionNumber)
    {
      string contentFileName = Path.Combine(tempExtractedFolderName, ImportExportContentFilename);
      if (!File.Exists(contentFileName))
      {
        string message = string.Format(ConfigInterface_lng.FailedLoadXmlContentFile);
        throw new Exception(message);
      }

      XmlTextReader reader = new XmlTextReader(contentFileName);
      // Keeps external entities and DTD references in the file from being resolved.
      reader.XmlResolver = null;
      try
      {
        return ReadContentFileAndSettings(reader, tempExtractedFolderName, importSettings, VersionNumber);
      }
      finally
      {
        reader.Close();
      }
    }

    public static List<DatabaseImportExportSettings> ReadContentFileAndSettings(Stream xmlStreamFile, string tempExtractedFolderName, List<ImportDatabaseSettings> importSettings, int VersionNumber)
    {
      List<DatabaseImportExportSettings> containedNames = new List<DatabaseImportExportSettings>();

      XmlTextReader reader = new XmlTextReader(xmlStreamFile);
      reader.XmlResolver = null;
      try
      {
        return ReadContentFileAndSettings(reader, tempExtractedFolderName, importSettings, VersionNumber);
      }
      finally
      {
        reader.Close();
      }
    }
  }
}
