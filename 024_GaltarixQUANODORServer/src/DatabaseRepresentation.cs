/*
 * Holds the settings for one searchable database together with its live Care2 RecordSearch handle,
 * and moves those settings between three forms. CopySettingsFrom and CopySettingsTo exchange them
 * with a configuration DatabaseProperties object, and the copy constructor duplicates them. Save
 * writes them as an XML element, and Load reads that element back. Save writes a
 * DatabaseRepresentation element whose nested RecordFilterSettings and TextReaderSettings parts
 * are written by those classes. Load walks the XML by node name and hands the reader to the nested
 * classes' Load methods when it meets their elements. The RecordSearch handle is not written to
 * XML or copied, and CopySettingsFrom sets it to null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Galtarix.Care2;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.ConfigInterface;
using System.IO;

namespace Galtarix.QUANODOR.Server
{
    ///<summary>
    ///Represents a method that handles a change of the server status.
    ///</summary>
    public delegate void ChangeServerStatusEventHandler(eKSSStatus status);

    /// <summary>
    /// Encapsulates the necessary information pertaining to a Record Search database.
    /// </summary>
    internal class DatabaseRepresentation
    {
        /// <summary>
        /// Written as the Version element of every saved DatabaseRepresentation.
        /// </summary>
        private static int VersionNumber = 2;

        internal string SourceFilename { get; set; }
        internal string SubDirectoryName { get; set; }
        internal int DBRevisionNumber { get; set; }
        internal bool bFirstLineIsCaption { get; set; }
        internal List<string> HeaderDB { get; set; }
        internal List<bool> HeaderDBMask { get; set; }
        internal RecordFilterSettings RecordFilterSettings { get; set; }
        internal TextReaderSettings TextReaderSettings { get; set; }
        internal bool UseUploadedFile { get; set; }
        internal int RefCount;
        internal Galtarix.Care2.RecordSearch RecordSearch { get; set; }

        #region Constructors

        /// <summary>
        /// Unlike a bare RecordFilterSettings, the record filter here lowercases records, while the
        /// text reader keeps case. The subfield delimiters hold the same three characters in a
        /// different order.
        /// </summary>
        internal DatabaseRepresentation()
        {
            SourceFilename = String.Empty;
            SubDirectoryName = String.Empty;
            DBRevisionNumber = 0;
            RefCount = 0;

            TextReaderSettings = new TextReaderSettings();
            TextReaderSettings.bConvertToLowerCase = false;

            RecordFilterSettings = new RecordFilterSettings();
            RecordFilterSettings.FieldsDelimiterChars = ";";
            RecordFilterSettings.SubFieldsDelimiterChars = " ,-";
            RecordFilterSettings.bConvertToLowerCase = true;
            RecordFilterSettings.IgnoreChars = ".\"!'";

            RecordSearch = null;
            HeaderDB = new List<string>();
            HeaderDBMask = new List<bool>();
            UseUploadedFile = false;
        }

        /// <summary>
        /// Runs the default constructor first, then copies the settings. The two lists and both
        /// settings objects are new instances, so editing the copy's lists leaves the source
        /// unchanged. RecordSearch stays null and RefCount stays 0 instead of being taken from the
        /// source.
        /// </summary>
        internal DatabaseRepresentation(DatabaseRepresentation source)
            : this()
        {
            SourceFilename = source.SourceFilename;
            SubDirectoryName = source.SubDirectoryName;
            DBRevisionNumber = source.DBRevisionNumber;
            bFirstLineIsCaption = source.bFirstLineIsCaption;
            UseUploadedFile = source.UseUploadedFile;

            HeaderDB = new List<string>(source.HeaderDB);
            HeaderDBMask = new List<bool>(source.HeaderDBMask);
            RecordFilterSettings = new RecordFilterSettings(source.RecordFilterSettings);
            TextReaderSettings = new TextReaderSettings(source.TextReaderSettings);
        }

        
        #endregion Constructors

        /// <summary>
        /// Replaces the current settings with those of a configuration object and resets the
        /// revision number to 1. TextReaderSettings is not touched.
        /// </summary>
        internal void CopySettingsFrom(DatabaseProperties source)
        {
            SourceFilename = source.DatabaseSource;
            DBRevisionNumber = 1;
            bFirstLineIsCaption = source.FirstLineContainsCaption;
            RecordFilterSettings.bConvertToLowerCase = source.IgnoreCase;
            RecordFilterSettings.FieldsDelimiterChars = source.FieldDelimiter;
            RecordFilterSettings.IgnoreChars = source.IgnoreCharacters;
            RecordFilterSettings.SubFieldsDelimiterChars = source.SubfieldDelimiter;

            // Existing pairs are cleared first. If the source has no pairs, the list ends up
            // empty, or stays null if it was already null.
            if (RecordFilterSettings.SubstitutionStrings != null)
                RecordFilterSettings.SubstitutionStrings.Clear();
            if (source.SubstitutionPairs != null)
            {
                if (RecordFilterSettings.SubstitutionStrings == null)
                    RecordFilterSettings.SubstitutionStrings = new List<SubstitutionPair>();

                foreach (SubstitutionPair spr in source.SubstitutionPairs)
                {
                    // Each pair is rebuilt with String.Copy of both strings, so the stored pairs
                    // are new objects rather than the source's.
                    RecordFilterSettings.SubstitutionStrings.Add(new SubstitutionPair(String.Copy(spr.SearchText), String.Copy(spr.ReplaceText)));
                }
            }

            HeaderDB.Clear();
            // source.ColumnInformation and its two lists must be non-null here, or these calls
            // throw.
            HeaderDB.AddRange(source.ColumnInformation.ColumnTitle);

            HeaderDBMask.Clear();
            HeaderDBMask.AddRange(source.ColumnInformation.ColumnMask);

            UseUploadedFile = source.UseUploadedFile;

            // With SubDirectoryName empty, GetAbsoluteLocalFilename resolves directly into the
            // database directory until a subdirectory is set again.
            RecordSearch = null;
            SubDirectoryName = String.Empty;
        }

        /// <summary>
        /// Writes the settings into an existing DatabaseProperties. The target's ColumnInformation
        /// lists and its SubstitutionPairs list must already exist.
        /// </summary>
        internal void CopySettingsTo(ref DatabaseProperties target)
        {
            if (UseUploadedFile)
            {
                target.DatabaseSource = SourceFilename;
            }
            else
            {
                target.DatabaseSource = SourceFilename;
            }
            target.FirstLineContainsCaption = bFirstLineIsCaption;
            target.RevisionNumber = DBRevisionNumber;
            target.UseUploadedFile = UseUploadedFile;
            // NumberOfRecords is written only while a RecordSearch is attached; otherwise the
            // target keeps the count it already had.
            if (RecordSearch != null)
            {
                target.NumberOfRecords = RecordSearch.GetRecCount(0);
            }
            target.FieldDelimiter = RecordFilterSettings.FieldsDelimiterChars;
            target.SubfieldDelimiter = RecordFilterSettings.SubFieldsDelimiterChars;
            target.IgnoreCharacters = RecordFilterSettings.IgnoreChars;
            target.IgnoreCase = RecordFilterSettings.bConvertToLowerCase;
            target.ColumnInformation.ColumnTitle.Clear();
            target.ColumnInformation.ColumnTitle.AddRange(HeaderDB);
            target.ColumnInformation.ColumnMask.Clear();
            target.ColumnInformation.ColumnMask.AddRange(HeaderDBMask);
            // The column lists above are cleared before filling, but the pairs are appended, so
            // any pairs already on the target stay ahead of these.
            target.SubstitutionPairs.AddRange(RecordFilterSettings.SubstitutionStrings);
        }

        internal string GetAbsoluteLocalFilename(string databaseDirectoryPath)
        {
            string databaseFilename = Path.Combine(databaseDirectoryPath, SubDirectoryName);
            databaseFilename = Path.Combine(databaseFilename, Path.GetFileName(SourceFilename));
            return databaseFilename;
        }

        #region Methods
        /// <summary>
        /// Saves DatabaseRepresentation instance to XML stream using XmlWriter
        /// </summary>
        /// <param name="writer"></param> 
        internal void Save(System.Xml.XmlWriter writer)
        {
            // Load matches top-level elements by name, so their order here is not relied on. The
            // nested settings must stay inside this element because Load stops at the next node
            // named DatabaseRepresentation.
            writer.WriteStartElement("DatabaseRepresentation");
            //get version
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
            //get caption type
            writer.WriteStartElement("FirstLineIsCaption");
            writer.WriteValue(bFirstLineIsCaption);
            writer.WriteEndElement();
            //get headerDB
            writer.WriteStartElement("HeaderDB");
            foreach (string header in HeaderDB)
                writer.WriteElementString("HeaderDBItem", header);
            writer.WriteEndElement();

            //get headerDBMask
            writer.WriteStartElement("HeaderDBMask");
            // Each mask flag gets its own element, written in XML boolean form that
            // ReadElementContentAsBoolean accepts on Load.
            foreach (bool mask in HeaderDBMask)
            {
                writer.WriteStartElement("HeaderDBMaskItem");
                writer.WriteValue(mask);
                writer.WriteEndElement();
            }
            writer.WriteEndElement();



            // The nested objects write their own elements, each with its own Version child.
            this.RecordFilterSettings.Save(writer);
            this.TextReaderSettings.Save(writer);
            writer.WriteEndElement();
        }
        /// <summary>
        /// Loads XML data from a stream and initializes this instance.
        /// </summary> 
        internal void Load(System.Xml.XmlReader reader)
        {
            int inputVersion = 0;
            bool bDone = false;
            // Read is evaluated before bDone, so one more node is consumed after the node named
            // DatabaseRepresentation is met. Text and whitespace nodes have an empty Name and fall
            // through the empty case.
            while (reader.Read() && !bDone)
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
                        // An empty HeaderDB element leaves the current list as it is. Otherwise
                        // the list is cleared and items are collected until a node with another
                        // name, normally the closing HeaderDB tag, ends the inner loop.
                        if (!reader.IsEmptyElement)
                        {
                            HeaderDB.Clear();

                            bool bFound = true;
                            while (bFound)
                            {
                                reader.Read();
                                switch (reader.Name)
                                {
                                    case "HeaderDBItem":
                                        HeaderDB.Add(reader.ReadElementContentAsString());
                                        break;
                                    case "":
                                        break;
                                    default:
                                        bFound = false;
                                        break;
                                }
                            }
                        }
                        break;
                    case "HeaderDBMask":
                        // Follows the same collection rule as HeaderDB. The mask list is read on
                        // its own, so its length is not tied to the length of HeaderDB.
                        if (!reader.IsEmptyElement)
                        {
                            HeaderDBMask.Clear();
                            bool bFound = true;
                            while (bFound)
                            {
                                reader.Read();
                                switch (reader.Name)
                                {
                                    case "HeaderDBMaskItem":
                                        HeaderDBMask.Add(reader.ReadElementContentAsBoolean());
                                        break;
                                    case "":
                                        break;
                                    default:
                                        bFound = false;
                                        break;
                                }
                            }
                        }
                        break;
                    case "Version":
                        inputVersion = reader.ReadElementContentAsInt();
                        break;
                    case "RecordFilterSettings":
                        // The nested Load reads on until its own closing name, and this loop then
                        // continues from wherever that Load left the reader.
                        this.RecordFilterSettings.Load(reader);
                        break;
                    // DatabaseSpecification and unknown names are not read as content, so their
                    // child nodes pass through this loop like any other node.
                    case "DatabaseSpecification":
                        break;
                    case "TextReaderSettings":
                        this.TextReaderSettings.Load(reader);
                        break;
                    case "UseUploadedFile":
                        UseUploadedFile = reader.ReadElementContentAsBoolean();
                        break;
                    case "":
                        break;
                    case "DatabaseRepresentation":
                        bDone = true;
                        break;
                    default:
                        break;
                }
            }

        }

        #endregion Methods


    }
}
