/*
 * Holds the delimiter, ignore-character, substitution and lower-case options of a record filter,
 * and writes them to and reads them from XML. Save emits a RecordFilterSettings element holding
 * Version, the scalar options and a SubstitutionPairs list with one SubstitutionPairItem per pair.
 * Load walks the reader node by node and dispatches on element name, so the order of the elements
 * in the file does not decide which property is set. It stops at the first node named
 * RecordFilterSettings, which means the caller has to position the reader at or inside that
 * element. The copy constructor gives each copy its own pair list.
 */
using System;
using System.Collections.Generic;
using System.Xml;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// This class holds the settings for the NormalizeField data filter.
    /// </summary>
    class RecordFilterSettings
    {
        /// <summary>
        /// Written as the Version element by Save. Load reads a version back but does not compare
        /// it with this value.
        /// </summary>
        private static int VersionNumber = 1;

        /// <summary>
        /// The defaults are ';' for FieldsDelimiterChars; space, '-' and ',' for
        /// SubFieldsDelimiterChars; and '.', '"', '!' and apostrophe for IgnoreChars. Lower-casing
        /// is off and the list starts empty.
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
        /// Copy constructor
        /// </summary>        
        internal RecordFilterSettings(RecordFilterSettings copyRecordFilterSettings)
        {
            FieldsDelimiterChars = copyRecordFilterSettings.FieldsDelimiterChars;
            SubFieldsDelimiterChars = copyRecordFilterSettings.SubFieldsDelimiterChars;
            IgnoreChars = copyRecordFilterSettings.IgnoreChars;
            // A new list is built, so adding or removing pairs in the copy leaves the source's
            // list unchanged. The pair entries themselves are added as they are.
            SubstitutionStrings = new List<SubstitutionPair>();
            for (int i = 0; i < copyRecordFilterSettings.SubstitutionStrings.Count;i++)
            {
                SubstitutionStrings.Add(copyRecordFilterSettings.SubstitutionStrings[i]);
            }
            bConvertToLowerCase = copyRecordFilterSettings.bConvertToLowerCase;
        }

        /// <summary>
        /// This function adds the member variables to the XML file
        /// </summary>
        /// <param name="writer">XmlWriter object to write the configuration options
        internal void Save(XmlWriter writer)
        {
            // The child elements are written in a fixed order, and Load reads each one back by its
            // name.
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

            // For an empty list, this writes a SubstitutionPairs element with no items.
            writer.WriteStartElement("SubstitutionPairs");
            foreach(SubstitutionPair subPair in SubstitutionStrings)
            {
                writer.WriteStartElement("SubstitutionPairItem");

                writer.WriteStartElement("SearchText");
                writer.WriteValue(subPair.SearchText);
                writer.WriteEndElement();

                writer.WriteStartElement("ReplaceText");
                writer.WriteValue(subPair.ReplaceText);
                writer.WriteEndElement();

                writer.WriteEndElement();
            }
            writer.WriteEndElement();
            
            writer.WriteEndElement(); //RecordFilterSettings
        }

        /// <summary>
        /// Loads settings from Xml stream
        /// </summary>
        /// <param name="reader"></param>
        internal void Load(XmlReader reader)
        {
            int recordFilterSettingsVersion = 0;
            bool bRead = true;
            bool bFinished = false;
            // Read() is evaluated before bFinished, so one more node is read after the loop
            // decides to finish.
            while (reader.Read() && (bFinished == false))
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
                        // A self-closing SubstitutionPairs element skips this block entirely.
                        // Pairs already in the list, from an earlier Load or added by code,
                        // therefore stay in place.
                        if (reader.IsEmptyElement == false)
                        {
                            // Stored pairs replace the current list instead of being appended to
                            // it.
                            SubstitutionStrings.Clear();
                            bRead = true;
                            do
                            {
                                reader.Read();
                                switch (reader.Name)
                                {
                                    // Nodes with an empty Name, such as text or whitespace, are
                                    // passed over without ending the loop.
                                    case "":
                                        break;
                                    // The inner loop fills one pair from SearchText and
                                    // ReplaceText and stops at the first node with any other name.
                                    // A missing child leaves that field as the new
                                    // SubstitutionPair had it.
                                    case "SubstitutionPairItem":
                                        SubstitutionPair subPair = new SubstitutionPair();
                                        bool bReadItem = true;
                                        do
                                        {
                                            reader.Read();
                                            switch (reader.Name)
                                            {
                                                case "":
                                                    break;
                                                case "SearchText":
                                                    subPair.SearchText = reader.ReadElementContentAsString();
                                                    break;
                                                case "ReplaceText":
                                                    subPair.ReplaceText = reader.ReadElementContentAsString();
                                                    break;
                                                default:
                                                    bReadItem = false;
                                                    break;
                                            }
                                        } while (bReadItem);
                                        SubstitutionStrings.Add(subPair);
                                        break;
                                    // Any other named node, such as the SubstitutionPairs end
                                    // element, ends the outer loop.
                                    default: bRead = false;
                                        break;
                                }
                            } while ( bRead );
                        }
                        break;
                    case "Version":
                        recordFilterSettingsVersion = reader.ReadElementContentAsInt();
                        break;
                    // A start element or an end element with this name finishes the load. If the
                    // reader sits before the start element, Load returns without reading any
                    // option.
                    case "RecordFilterSettings":
                        bFinished = true;
                        break;
                }
            }
        }

        internal string FieldsDelimiterChars { get; set; }

        internal string SubFieldsDelimiterChars { get; set; }

        internal string IgnoreChars { get; set; }

        internal List<SubstitutionPair> SubstitutionStrings { get; set; }

        internal bool bConvertToLowerCase { get; set; }
    }
}
