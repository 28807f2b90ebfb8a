/*
 * Holds the filter options applied to database records: field and subfield delimiter characters,
 * characters to ignore, search-and-replace substitution pairs and a lowercase flag. An instance
 * starts from defaults, from a copy of another instance or from XML. Save writes a
 * RecordFilterSettings element and Load reads one back, and DatabaseRepresentation calls both
 * during its own XML round trip.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// Represents the various possible filters that Record Search applies to the database's records.
    /// </summary>
    internal class RecordFilterSettings
    {
        private static int VersionNumber = 1;

        internal string FieldsDelimiterChars { get; set; }
        internal string SubFieldsDelimiterChars { get; set; }
        internal string IgnoreChars { get; set; }
        internal List<SubstitutionPair> SubstitutionStrings { get; set; }
        internal bool bConvertToLowerCase { get; set; }

        #region Constructors

        /// <summary>
        /// By default fields split on a semicolon and subfields on space, hyphen or comma. Period,
        /// double quote, exclamation mark and apostrophe are ignored. Lowercasing is off, and the
        /// substitution list starts empty rather than null.
        /// </summary>
        internal RecordFilterSettings()
        {
            FieldsDelimiterChars = ";";
            SubFieldsDelimiterChars = " -,";
            IgnoreChars = ".\"!'";
            SubstitutionStrings = new List<SubstitutionPair>();
            bConvertToLowerCase = false;
        }

        /// <summary>
        /// The substitution list is a new List, but it holds the source's SubstitutionPair entries
        /// as they are rather than rebuilding them with copied strings. The source's list must not
        /// be null.
        /// </summary>
        internal RecordFilterSettings(RecordFilterSettings copyRecordFilterSettings)
        {
            FieldsDelimiterChars = copyRecordFilterSettings.FieldsDelimiterChars;
            SubFieldsDelimiterChars = copyRecordFilterSettings.SubFieldsDelimiterChars;
            IgnoreChars = copyRecordFilterSettings.IgnoreChars;
            SubstitutionStrings = new List<SubstitutionPair>();
            for (int i = 0; i < copyRecordFilterSettings.SubstitutionStrings.Count; i++)
            {
                SubstitutionStrings.Add(copyRecordFilterSettings.SubstitutionStrings[i]);
            }
            bConvertToLowerCase = copyRecordFilterSettings.bConvertToLowerCase;
        }

        #endregion Constructors
        #region Methods
        /// <summary>
        /// Saves RecordFilterSettings instance to XML stream using XmlWriter
        /// </summary>
        /// <param name="writer"></param> 
        internal void Save(System.Xml.XmlWriter writer)
        {
            // Element names written here must match the case labels in Load for the values to
            // round-trip.
            writer.WriteStartElement("RecordFilterSettings");
            writer.WriteStartElement("Version");
            writer.WriteValue(VersionNumber);
            writer.WriteEndElement();
            writer.WriteStartElement("ConvertToLowerCase");
            writer.WriteValue(bConvertToLowerCase);
            writer.WriteEndElement();
            writer.WriteStartElement("FieldsDelimiterChars");
            writer.WriteValue(FieldsDelimiterChars);
            writer.WriteEndElement();
            writer.WriteStartElement("IgnoreChars");
            writer.WriteValue(IgnoreChars);
            writer.WriteEndElement();
            writer.WriteStartElement("SubFieldsDelimiterChars");
            writer.WriteValue(SubFieldsDelimiterChars);
            writer.WriteEndElement();
            writer.WriteStartElement("SubstitutionPairs");

            // Each pair becomes a SubstitutionPairItem with SearchText followed by ReplaceText. An
            // empty list writes an empty SubstitutionPairs element, which Load skips without
            // clearing its list.
            foreach (SubstitutionPair substitutionPair in SubstitutionStrings)
            {
                writer.WriteStartElement("SubstitutionPairItem");
                writer.WriteStartElement("SearchText");
                writer.WriteValue(substitutionPair.SearchText);
                writer.WriteEndElement();
                writer.WriteStartElement("ReplaceText");
                writer.WriteValue(substitutionPair.ReplaceText);
                writer.WriteEndElement();
                writer.WriteEndElement();
            }
            writer.WriteEndElement();
            writer.WriteEndElement();
        }
        /// <summary>
        /// Loads XML data from a stream and initializes this instance.
        /// </summary> 
        internal void Load(System.Xml.XmlReader reader)
        {
            int inputVersion = 0;          
            bool bDone = false;
            // Starts from whatever node the caller left the reader on and ends at the next node
            // named RecordFilterSettings, normally its closing tag. Because Read is evaluated
            // before bDone, one more node is consumed after that.
            while (reader.Read() && !bDone)
            {
                switch (reader.Name)
                {
                    case "ConvertToLowerCase":
                        bConvertToLowerCase = reader.ReadElementContentAsBoolean();
                        break;
                    case "FieldsDelimiterChars":
                        FieldsDelimiterChars = reader.ReadElementContentAsString();
                        break;
                    case "IgnoreChars":
                        IgnoreChars = reader.ReadElementContentAsString();
                        break;
                    case "SubFieldsDelimiterChars":
                        SubFieldsDelimiterChars = reader.ReadElementContentAsString();
                        break;
                    case "SubstitutionPairs":
                        // An empty SubstitutionPairs element leaves the current list untouched;
                        // otherwise the list is cleared and rebuilt from the items.
                        if (!reader.IsEmptyElement)
                        {
                            SubstitutionStrings.Clear();
                            bool bFound = true;
                            while (bFound)
                            {
                                reader.Read();
                                switch (reader.Name)
                                {
                                    case "SubstitutionPairItem":
                                        // A fresh pair is filled from its SearchText and
                                        // ReplaceText children in either order. A missing child
                                        // leaves that member as the parameterless constructor set
                                        // it.
                                        SubstitutionPair item = new SubstitutionPair();
                                        bool bFindSubPair = true;
                                        while (bFindSubPair)
                                        {
                                            reader.Read();
                                            switch (reader.Name)
                                            {
                                                case "SearchText":
                                                    item.SearchText = reader.ReadElementContentAsString();
                                                    break;
                                                case "ReplaceText":
                                                    item.ReplaceText = reader.ReadElementContentAsString();
                                                    break;
                                                case "":
                                                    break;
                                                default:
                                                    // The first node with another name, normally the
                                                    // closing SubstitutionPairItem tag, ends the pair.
                                                    // The pair is added even if a child was missing.
                                                    bFindSubPair = false;
                                                    break;
                                            }
                                        }
                                        SubstitutionStrings.Add(item);
                                        break;
                                    case "":
                                        break;
                                    default:
                                        // Any name other than SubstitutionPairItem, normally the
                                        // closing SubstitutionPairs tag, ends the list.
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
                        bDone = true;
                        break;
                    default:
                        break;
                }
            }
        }
        #endregion
    }
}
