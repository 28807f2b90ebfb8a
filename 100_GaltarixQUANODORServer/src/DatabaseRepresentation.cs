/*
 * Holds the settings of one database together with the Care2 parsing objects built from them: a
 * field filter, a subfield filter and a text reader. Each setting is kept twice, as plain values
 * in RecordFilterSettings and TextReaderSettings and as state inside the Care2 objects, and the
 * constructors and CopySettingsFrom set both. CopySettingsFrom fills the object from a
 * DatabaseProperties instance, CopySettingsTo writes the plain values back, and Save and Load
 * carry them through XML. GetAbsoluteLocalFilename turns the stored names into a file path under a
 * given directory.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;

namespace Galtarix.QUANODOR.Server
{
	internal class DatabaseRepresentation
	{
		#region Members

		/// <summary>
		/// Builds the defaults. Fields honour quotes and keep empty fields, while subfields split
		/// on space, comma and hyphen, ignore quotes and drop empty fields. The plain settings are
		/// then read back from the filters, so both views start out equal.
		/// </summary>
		internal DatabaseRepresentation()
		{
			SourceFilename = String.Empty;
			SubDirectoryName = String.Empty;
			DBRevisionNumber = 0;
			RefCount = 0;

			RecordFilterSettings = new RecordFilterSettings();
			TextReaderSettings = new TextReaderSettings();

			FieldsRecordFilter = new Care2.RecordFilter();
			SubFieldsRecordFilter = new Care2.RecordFilter();
			SubFieldsRecordFilter.SetDelimiterChars(" ,-");

			FieldsRecordFilter.SetHandleQuotes(true);
			SubFieldsRecordFilter.SetHandleQuotes(false);

			FieldsRecordFilter.SetKeepEmptyFields(true);
			SubFieldsRecordFilter.SetKeepEmptyFields(false);
			TextReader = new Care2.TextReader();

			RecordSearch = null;
			HeaderDB = new List<string>();
			HeaderDBMask = new List<bool>();

			UseUploadedFile = false;

			RecordFilterSettings.FieldsDelimiterChars = FieldsRecordFilter.GetDelimiterChars();
			RecordFilterSettings.IgnoreChars = FieldsRecordFilter.GetRemoveChars();
			RecordFilterSettings.SubFieldsDelimiterChars = SubFieldsRecordFilter.GetDelimiterChars();

			TextReaderSettings.bConvertToLowerCase = RecordFilterSettings.bConvertToLowerCase;

			string search_item = String.Empty;
			string replace_item = String.Empty;

			// Copies the field filter's own substitution pairs into the settings list by index,
			// from 0 to count minus one. A count of 0 leaves the list as RecordFilterSettings
			// built it.
			UInt64 nPair;
			UInt64 nPairCount = FieldsRecordFilter.GetSubstitutionPairCount();
			for (nPair = 0; nPair < nPairCount; nPair++)
			{
				search_item = String.Empty;
				replace_item = String.Empty;
				FieldsRecordFilter.GetSubstitutionPair(nPair, ref search_item, ref replace_item);

				var pair = new SubstitutionPair(search_item, replace_item);
				RecordFilterSettings.SubstitutionStrings.Add(pair);
			}
		}

		/// <summary>
		/// Runs the default constructor first so the filters exist, then overwrites their values
		/// from source. RefCount stays 0 and RecordSearch stays null, so a copy carries no loaded
		/// search object.
		/// </summary>
		internal DatabaseRepresentation(DatabaseRepresentation source) : this()
		{
			SourceFilename = source.SourceFilename;
			SubDirectoryName = source.SubDirectoryName;
			DBRevisionNumber = source.DBRevisionNumber;
			bFirstLineIsCaption = source.bFirstLineIsCaption;
			UseUploadedFile = source.UseUploadedFile;

			// These are new lists, so later header changes on either object do not reach the
			// other.
			HeaderDB = new List<string>(source.HeaderDB);
			HeaderDBMask = new List<bool>(source.HeaderDBMask);

			RecordFilterSettings = new RecordFilterSettings(source.RecordFilterSettings);
			TextReaderSettings = new TextReaderSettings(source.TextReaderSettings);


			FieldsRecordFilter.SetDelimiterChars(source.FieldsRecordFilter.GetDelimiterChars());
			SubFieldsRecordFilter.SetDelimiterChars(source.SubFieldsRecordFilter.GetDelimiterChars());
			FieldsRecordFilter.SetRemoveChars(source.FieldsRecordFilter.GetRemoveChars());
			SubFieldsRecordFilter.SetRemoveChars(source.SubFieldsRecordFilter.GetRemoveChars());
			FieldsRecordFilter.SetConvertToLowerCase(source.FieldsRecordFilter.GetConvertToLowerCase());
			SubFieldsRecordFilter.SetConvertToLowerCase(source.SubFieldsRecordFilter.GetConvertToLowerCase());
			TextReader.SetConvertToLowerCase(source.TextReaderSettings.bConvertToLowerCase);

			// The substitution pairs come from the source's settings list, not from its filter
			// object, and are added to this object's field filter.
			for (int i = 0; i < source.RecordFilterSettings.SubstitutionStrings.Count; i++)				
			{
				FieldsRecordFilter.AddSubstitutionPair(source.RecordFilterSettings.SubstitutionStrings[i].SearchText, source.RecordFilterSettings.SubstitutionStrings[i].ReplaceText);
			}			

		}

		/// <summary>
		/// Sets the revision to 1, drops any RecordSearch and clears SubDirectoryName, so no search
		/// object from an earlier load remains.
		/// </summary>
		internal void CopySettingsFrom(DatabaseProperties source)
		{
			SourceFilename = source.DatabaseSource;
			DBRevisionNumber = 1;
			bFirstLineIsCaption = source.FirstLineContainsCaption;
			RecordFilterSettings.FieldsDelimiterChars = source.FieldDelimiter;

			// The field filter is rebuilt from scratch. The subfield filter object is reused and
			// keeps its earlier quote and empty-field options.
			FieldsRecordFilter = new Care2.RecordFilter();
			FieldsRecordFilter.SetHandleQuotes(true);
			FieldsRecordFilter.SetKeepEmptyFields(true);
			FieldsRecordFilter.SetDelimiterChars(source.FieldDelimiter);
			RecordFilterSettings.SubFieldsDelimiterChars = source.SubfieldDelimiter;
			SubFieldsRecordFilter.SetDelimiterChars(source.SubfieldDelimiter);
			RecordFilterSettings.IgnoreChars = source.IgnoreCharacters;
			FieldsRecordFilter.SetRemoveChars(source.IgnoreCharacters);
			SubFieldsRecordFilter.SetRemoveChars(source.IgnoreCharacters);
			// The IgnoreCase flag is stored in the settings but applied only to the subfield
			// filter. The field filter and the text reader are set to keep case.
			RecordFilterSettings.bConvertToLowerCase = source.IgnoreCase;
			FieldsRecordFilter.SetConvertToLowerCase(false);
			SubFieldsRecordFilter.SetConvertToLowerCase(source.IgnoreCase);
			TextReader.SetConvertToLowerCase(false);
			RecordFilterSettings.SubstitutionStrings.Clear();
			RecordFilterSettings.SubstitutionStrings.AddRange(source.SubstitutionPairs);
			// Pairs are added to a freshly built field filter, so earlier pairs do not remain.
			for (int i = 0; i < source.SubstitutionPairs.Count; i++)
				FieldsRecordFilter.AddSubstitutionPair(source.SubstitutionPairs[i].SearchText, source.SubstitutionPairs[i].ReplaceText);

			// Column titles and mask are replaced, not merged.
			HeaderDB.Clear();
			HeaderDB.AddRange(source.ColumnInformation.ColumnTitle);
			HeaderDBMask.Clear();
			HeaderDBMask.AddRange(source.ColumnInformation.ColumnMask);
			UseUploadedFile = source.UseUploadedFile;
			RecordSearch = null;
			SubDirectoryName = String.Empty;
		}

		/// <summary>
		/// Fills target from the plain settings rather than from the Care2 objects. Column lists
		/// are replaced, while substitution pairs are appended to whatever target already holds.
		/// </summary>
		internal void CopySettingsTo(ref DatabaseProperties target)
		{
			if (UseUploadedFile == true)
				target.DatabaseSource = SourceFilename;
			else
				target.DatabaseSource = SourceFilename;

			target.FirstLineContainsCaption = bFirstLineIsCaption;
			target.RevisionNumber = DBRevisionNumber;
			target.UseUploadedFile = UseUploadedFile;

			// The record count is written only when a search object exists; otherwise target keeps
			// its previous NumberOfRecords.
			if (RecordSearch != null)
				target.NumberOfRecords = (long)RecordSearch.GetRecCount(0);

			target.FieldDelimiter = this.RecordFilterSettings.FieldsDelimiterChars;
			target.SubfieldDelimiter = this.RecordFilterSettings.SubFieldsDelimiterChars;
			target.IgnoreCharacters = this.RecordFilterSettings.IgnoreChars;
			target.IgnoreCase = this.RecordFilterSettings.bConvertToLowerCase;

			target.ColumnInformation.ColumnTitle.Clear();
			target.ColumnInformation.ColumnTitle.AddRange(HeaderDB);
			target.ColumnInformation.ColumnMask.Clear();
			target.ColumnInformation.ColumnMask.AddRange(HeaderDBMask);
			target.SubstitutionPairs.AddRange(this.RecordFilterSettings.SubstitutionStrings);
		}		

		/// <summary>
		/// Keeps only the file-name part of SourceFilename. For example, directory "db",
		/// subdirectory "set1" and source "C:\in\data.txt" give "db\set1\data.txt". An empty
		/// subdirectory adds no level, giving "db\data.txt".
		/// </summary>
		internal string GetAbsoluteLocalFilename(string DatabaseDirectoryPath)
		{
			string SourceDatabase = Path.Combine(DatabaseDirectoryPath, SubDirectoryName);
			SourceDatabase = Path.Combine(SourceDatabase, Path.GetFileName(SourceFilename));
			return SourceDatabase;
		}

		/// <summary>
		/// Writes one DatabaseRepresentation element: scalar children first, then the two header
		/// lists, then the nested settings elements. Load matches elements by name, so reading does
		/// not depend on this order.
		/// </summary>
		internal void Save(XmlWriter writer)
		{
			writer.WriteStartElement("DatabaseRepresentation");
			writer.WriteStartElement("Version");
			writer.WriteValue(VersionNumber);
			writer.WriteEndElement();
			writer.WriteStartElement("SourceFilename");
			writer.WriteValue(SourceFilename);
			writer.WriteEndElement();
			writer.WriteStartElement("SubDirectoryName");
			writer.WriteValue(SubDirectoryName);
			writer.WriteEndElement();
			writer.WriteStartElement("DBRevisionNumber");
			writer.WriteValue(DBRevisionNumber);
			writer.WriteEndElement();
			writer.WriteStartElement("UseUploadedFile");
			writer.WriteValue(UseUploadedFile);
			writer.WriteEndElement();
			writer.WriteStartElement("FirstLineIsCaption");
			writer.WriteValue(bFirstLineIsCaption);
			writer.WriteEndElement();
			writer.WriteStartElement("HeaderDB");

			// An empty list produces an empty HeaderDB element, which Load skips, leaving its own
			// list untouched.
			foreach (var item in HeaderDB)
				writer.WriteElementString("HeaderDBItem", item);
			
			writer.WriteEndElement();
			writer.WriteStartElement("HeaderDBMask");

			foreach (var item in HeaderDBMask)
			{
				writer.WriteStartElement("HeaderDBMaskItem");
				writer.WriteValue(item);
				writer.WriteEndElement();
			}

			writer.WriteEndElement();
			RecordFilterSettings.Save(writer);
			TextReaderSettings.Save(writer);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Walks the nodes and dispatches on element name, so unknown elements are passed over. The
		/// loop stops at the next node named DatabaseRepresentation or at the end of input. Only
		/// the plain settings and properties are set here; the Care2 filter objects are not
		/// updated.
		/// </summary>
		internal void Load(XmlReader reader)
		{
			bool success = true;
			int version = 0;

			bool _stopLoop = false;
            while (reader.Read() && _stopLoop == false)
			{
                switch (reader.Name)
				{
					case "SourceFilename":
						SourceFilename = reader.ReadString();
						break;
					case "SubDirectoryName":
						SubDirectoryName = reader.ReadString();
						break;
					case "DBRevisionNumber":
						DBRevisionNumber = reader.ReadElementContentAsInt();
						break;						
					case "FirstLineIsCaption":
						bFirstLineIsCaption = reader.ReadElementContentAsBoolean();
						break;
					case "HeaderDB":
						if (!reader.IsEmptyElement)
						{
							HeaderDB.Clear();
							success = true;
							// Reads nodes until one with a name other than HeaderDBItem appears.
							// Nameless nodes such as whitespace are skipped, and the HeaderDB end
							// tag ends the loop.
							while (success)
							{
								reader.Read();
								switch (reader.Name)
								{
									case "":
										break;
									case "HeaderDBItem":
										HeaderDB.Add(reader.ReadElementContentAsString());
										break;
									default:
										success = false;
										break;
								}
							}
						}
						break;
					case "HeaderDBMask":
						if (!reader.IsEmptyElement)
						{
							HeaderDBMask.Clear();
							success = true;
							while (success)
							{
								reader.Read();
								switch (reader.Name)
								{
									case "":
										break;
									case "HeaderDBMaskItem":
										HeaderDBMask.Add(reader.ReadElementContentAsBoolean());
										break;
									default:
										success = false;
										break;
								}
							}
						}
						break;
					case "Version":
						version = reader.ReadElementContentAsInt();
						break;
					case "RecordFilterSettings":
						// The nested settings objects read their own subtrees from the current
						// reader position.
						RecordFilterSettings.Load(reader);
						break;
					case "TextReaderSettings":
						TextReaderSettings.Load(reader);
						break;
					case "UseUploadedFile":
						UseUploadedFile = reader.ReadElementContentAsBoolean();
						break;
					case "DatabaseRepresentation":
						_stopLoop = true;
						break;
				}
			}
		}

		#endregion
        #region Properties

        internal string SourceFilename { get; set; }
        internal string SubDirectoryName { get; set; }
		internal Int32 DBRevisionNumber { get; set; }
		internal bool bFirstLineIsCaption { get; set; }
		internal int RefCount;
        internal List<string> HeaderDB { get; set; }
        internal List<bool> HeaderDBMask { get; set; }
		internal RecordFilterSettings RecordFilterSettings { get; set; }
		internal TextReaderSettings TextReaderSettings { get; set; }

		internal bool UseUploadedFile { get; set; }
		internal Care2.RecordFilter FieldsRecordFilter { get; set; }
		internal Care2.RecordFilter SubFieldsRecordFilter { get; set; }
		internal Care2.TextReader TextReader { get; set; }
		internal Care2.RecordSearch RecordSearch { get; set; }

		/// <summary>
		/// Save writes this value as the Version element.
		/// </summary>
		private static int VersionNumber = 2;
		#endregion
	}    
}
