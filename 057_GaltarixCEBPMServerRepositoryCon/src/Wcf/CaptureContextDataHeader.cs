/*
 * Builds a SOAP message header from XML stored as an embedded resource. The XML is loaded once for
 * the whole type, and the header takes its name from the root element. Only the root's children
 * are written as the header content, and the header has an empty namespace.
 */
using System.IO;
using System.ServiceModel.Channels;
using System.Xml;
using System.Xml.XPath;

namespace Galtarix.CEBPM.Server.Repository.Connector.Wcf
{
    public class CaptureContextDataHeader : MessageHeader
    {
        /// <summary>
        /// Shared by all instances and loaded by the static constructor. If the resource is
        /// missing, the StreamReader constructor throws and the type cannot be initialized.
        /// </summary>
        private static XmlDocument _headerContent;
        static CaptureContextDataHeader()
        {
            _headerContent = new XmlDocument();
            _headerContent.LoadXml(ReadCaptureContextDataHeaderResourceString());
        }

        public override string Name
        {
            get { return _headerContent.FirstChild.Name; }
        }

        public override string Namespace
        {
            get { return string.Empty; }
        }

        /// <summary>
        /// The child nodes of the first node are copied into the header element, and the root
        /// element itself is not written again.
        /// </summary>
        protected override void OnWriteHeaderContents(XmlDictionaryWriter writer,MessageVersion messageVersion)
        {
            foreach (XmlNode sectionNode in _headerContent.ChildNodes[0].ChildNodes)
            {
                writer.WriteNode(sectionNode.CreateNavigator(), false);
            }
        }

        private static string ReadCaptureContextDataHeaderResourceString()
        {
            // The resource name is the type's namespace plus the file name, for example
            // Galtarix.CEBPM.Server.Repository.Connector.Wcf.CaptureContextDataHeader.txt.
            string resourceName = string.Format(typeof(CaptureContextDataHeader).Namespace + ".CaptureContextDataHeader.txt");
            using (Stream resourceStream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName))
            using (var streamReader = new StreamReader(resourceStream))
            {
                return streamReader.ReadToEnd();
            }
        }
    }
}
