/*
 * Converts a batch summary to indented XML and back with DataContractSerializer; Serialize lets
 * exceptions propagate, while Deserialize logs any failure and returns null.
 */
using System;
using System.IO;
using System.Runtime.Serialization;
using System.Text;
using System.Xml;

namespace Galtarix.Reporting.Integration.Internal
{
    internal class BatchSerializer
    {
        internal static string Serialize(IBatchSummary batchSummary)
        {
            // Both methods bind the serializer to the concrete BatchSummary type, so the XML
            // written here is the shape Deserialize reads.
            var serializer = new DataContractSerializer(typeof (Galtarix.Reporting.Integration.BatchSummary));
            var settings = new XmlWriterSettings {Indent = true};
            var sb = new StringBuilder();
            using (var writer = XmlWriter.Create(sb, settings))
            {
                serializer.WriteObject(writer, batchSummary);
                writer.Close();
            }

            return sb.ToString();
        }

        internal static IBatchSummary Deserialize(string batchSummaryString)
        {
            var serializer = new DataContractSerializer(typeof (Galtarix.Reporting.Integration.BatchSummary));
            IBatchSummary batchSummary = null;
            try
            {
                using (XmlReader reader = XmlReader.Create(new StringReader(batchSummaryString)))
                {
                    // The read object is cast to the interface; a parse or cast failure lands in
                    // the catch below.
                    batchSummary = (Galtarix.Reporting.Integration.IBatchSummary)serializer.ReadObject(reader);
                    reader.Close();
                }
            }
            catch (Exception ex)
            {
                var exceptionString = string.Format("Exception in Deserialize: {0}", ex.Message);
                Reporting.Logger.LogError(typeof(BatchSerializer), exceptionString);
            }

            // Null whenever the input could not be read, so callers must check before use.
            return batchSummary;
        }
    }
}
