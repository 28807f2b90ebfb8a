using System.IO;
using System.Text;
using System.Xml;

namespace Galtarix.Reporting.Integration.Internal
{
    /// <summary>
    /// The XML text of a source stream with the character that an XmlException points at (line
    /// and position, both from 1) replaced by a space, such as the zero bytes that decryption pads
    /// a message with.
    /// </summary>
    internal class XmlPatchStream : MemoryStream
    {
        internal XmlPatchStream(Stream source, XmlException error)
        {
            var text = new StringBuilder(new StreamReader(source, Encoding.UTF8).ReadToEnd());
            int line = 1;
            int index = 0;
            while (index < text.Length && line < error.LineNumber)
            {
                if (text[index++] == '\n')
                {
                    line++;
                }
            }
            index += error.LinePosition - 1;
            if (index >= 0 && index < text.Length)
            {
                text[index] = ' ';
            }
            byte[] bytes = Encoding.UTF8.GetBytes(text.ToString());
            Write(bytes, 0, bytes.Length);
            Position = 0;
        }
    }
}
