/*
 * Serializes a list of substitution pairs as indented XML through one shared
 * DataContractSerializer and reads such a list back. The reader expects the root element that this
 * serializer writes for List<SubstitutionPair>.
 */
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization;
using System.Xml;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Writes substitution pairs to an XML file and reads them back.
    /// </summary>
    public static class SubstitutionPairsUtility
    {
        private static readonly DataContractSerializer Serializer = new DataContractSerializer(typeof(List<SubstitutionPair>));

        public static void StreamSubsitutionPairs(List<SubstitutionPair> substitutionPairs, TextWriter writer)
        {
            // Disposing the XmlWriter flushes the XML into the writer but leaves the TextWriter
            // open, since CloseOutput defaults to false.
            using (XmlWriter xmlWriter = XmlWriter.Create(writer, new XmlWriterSettings { Indent = true }))
            {
                Serializer.WriteObject(xmlWriter, substitutionPairs);
            }
        }

        public static List<SubstitutionPair> GetSubsitutionPairsFromStream(Stream stream)
        {
            // XML that does not match the contract makes ReadObject throw SerializationException.
            return (List<SubstitutionPair>)Serializer.ReadObject(stream);
        }
    }
}
