using System;
using System.Xml;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// This class holds the settings for the default field data filter and the staging table.
    /// </summary>
    class TextReaderSettings
    {
        private static int VersionNumber = 1;

        /// <summary>
        /// Only one setting exists, and it is off unless loaded.
        /// </summary>
        internal TextReaderSettings()
        {
            bConvertToLowerCase = false;
        }

        /// <summary>
        /// Copy constructor
        /// </summary>        
        internal TextReaderSettings(TextReaderSettings copyTextReaderSettings)
        {
            bConvertToLowerCase = copyTextReaderSettings.bConvertToLowerCase;
        }

        /// <summary>
        /// This function adds the member variables to the XML file
        /// </summary>
        /// <param name="writer">XmlWriter object to write the configuration options
        internal void Save(XmlWriter writer)
        {
            writer.WriteStartElement("TextReaderSettings");
            writer.WriteStartElement("Version");
            writer.WriteValue(VersionNumber);
            writer.WriteEndElement();

            writer.WriteStartElement("ConvertToLowerCase");
            writer.WriteValue(bConvertToLowerCase);
            writer.WriteEndElement();

            writer.WriteEndElement(); //TextReaderSettings
        }

        /// <summary>
        /// Loads settings from Xml stream
        /// </summary>
        /// <param name="reader"></param>
        internal void Load(XmlReader reader)
        {
            int textReaderSettingsVersion = 0;
            bool bFinished = false;
            bool bAlreadyAdvanced = false;
            // The loop ends on the first node with a name it does not handle, or on the
            // TextReaderSettings node. Elements written after ConvertToLowerCase in a newer layout
            // would stop loading early.
            while ((bFinished == false) && (bAlreadyAdvanced || reader.Read()))
            {
                bAlreadyAdvanced = false;
                switch (reader.Name)
                {
                    // Whitespace and text nodes have an empty name.
                    case "":
                        break;
                    case "ConvertToLowerCase":
                        bConvertToLowerCase = reader.ReadElementContentAsBoolean();
                        bAlreadyAdvanced = true;
                        break;
                    case "Version":
                        // The version is read but not used to change the parsing.
                        textReaderSettingsVersion = reader.ReadElementContentAsInt();
                        bAlreadyAdvanced = true;
                        break;
                    case "TextReaderSettings":
                        bFinished = true;
                        break;
                    default:
                        bFinished = true;
                        break;
                }
            }
        }

        internal bool bConvertToLowerCase { get; set; }
    }
}
