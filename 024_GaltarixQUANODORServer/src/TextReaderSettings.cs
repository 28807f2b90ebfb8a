/*
 * Holds the single text-reading option, a lowercase flag, and writes and reads it as a
 * TextReaderSettings XML element during the DatabaseRepresentation round trip.
 */
using System;
using System.Linq;
using System.Xml;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// Represents the ways Record Search reads textual data.
    /// </summary>
    internal class TextReaderSettings
    {

        private static int VersionNumber = 1;

        #region Constructors

        internal TextReaderSettings()
        {
            bConvertToLowerCase = false;
        }

        internal TextReaderSettings(TextReaderSettings copyTextReaderSettings)
        {
            this.bConvertToLowerCase = copyTextReaderSettings.bConvertToLowerCase;
        }

        #endregion Constructors

        #region Methods
        /// <summary>
        /// Saves TextReaderSettings instance to XML stream using XmlWriter
        /// </summary>
        /// <param name="writer"></param> 
        internal void Save(System.Xml.XmlWriter writer)
        {
            writer.WriteStartElement("TextReaderSettings");
            writer.WriteStartElement("Version");
            writer.WriteValue(VersionNumber);
            writer.WriteEndElement();
            writer.WriteStartElement("ConvertToLowerCase");
            writer.WriteValue(bConvertToLowerCase);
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
            bool bSkipRead = false;
            // ReadElementContentAs already leaves the reader on the node after the element, so
            // bSkipRead makes the next pass examine that node instead of reading past it.
            while (!bDone && (bSkipRead || reader.Read()))
            {
                bSkipRead = false;
                switch (reader.Name)
                {
                    
                    case "Version":
                        inputVersion = reader.ReadElementContentAsInt();
                        bSkipRead = true;
                        break;
                    case "ConvertToLowerCase":
                        this.bConvertToLowerCase = reader.ReadElementContentAsBoolean();
                        bSkipRead = true;
                        break;
                    case "TextReaderSettings":
                        bDone = true;
                        break;
                    case "":
                        break;

                    // Unlike the other Load methods, any unknown name ends the loop here. Because
                    // bDone is tested before Read, no further node is consumed once the loop is
                    // done.
                    default:
                        bDone = true;
                        break;
                }
            }
        }

        #endregion Methods

        #region Properties

        internal bool bConvertToLowerCase { get; set; }

        #endregion
    }
}
