/*
 * Locates files shipped beside the bootstrapper assembly and deserializes the bundle manifest from
 * there. LoadManifest reads BootstrapperApplicationData.xml from that directory. Any element or
 * attribute the Manifest classes do not map is reported to the log at debug level and through
 * DebugMode.ShowBox, and parsing carries on with the rest of the file.
 */
using System.IO;
using System.Reflection;
using System.Xml.Serialization;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public static class PayloadHelper
    {
        /// <summary>
        /// A missing file is only logged as an error; the combined path is still returned, so
        /// callers must cope with a path that does not exist.
        /// </summary>
        public static string GetBundlePayload(string payloadName)
        {
            string text = Path.Combine(GetBundleUxDirectory(), payloadName);

            if (!File.Exists(text))
            {
                Logger.LogStatic(LogLevel.Error, string.Format("Could not find the payload {0}", text));
            }

            return text;
        }

        public static Manifest LoadManifest()
        {
            Manifest result;
            using (TextReader textReader = new StreamReader(Path.Combine(GetBundleUxDirectory(),
                                                                         "BootstrapperApplicationData.xml")))
            {
                var xmlSerializer = new XmlSerializer(typeof(Manifest));
                xmlSerializer.UnknownElement += UnknownElementEncountered;
                xmlSerializer.UnknownAttribute += UnknownAttributeEncountered;
                // Unknown content does not stop parsing; it only raises the two handlers
                // registered above.
                result = xmlSerializer.Deserialize(textReader) as Manifest;
            }
            return result;
        }

        public static string GetBundleUxDirectory()
        {
            return Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
        }

        private static void UnknownElementEncountered(object sender, XmlElementEventArgs e)
        {
            var str = string.Format("Parsing the BootstrapperApplicationData.xml: Unexpected element '{0}'.", e.Element.LocalName);
            Logger.LogStatic(LogLevel.Debug, str);
            DebugMode.ShowBox(str);
        }

        private static void UnknownAttributeEncountered(object sender, XmlAttributeEventArgs e)
        {
            var str = string.Format("Parsing the BootstrapperApplicationData.xml: Unexpected attribute '{0}'.", e.Attr.LocalName);
            Logger.LogStatic(LogLevel.Debug, str);
            DebugMode.ShowBox(str);
        }
    }
}
