using System;
using System.IO;
using System.Xml.Serialization;

namespace Galtarix.Reporting.ETLAgent.Logging
{
    /// <summary>
    /// Turns a message object into its XML text for the debug log.
    /// </summary>
    internal class Serializer
    {
        public string Serialize(object instance, Type instanceType)
        {
            using (StringWriter writer = new StringWriter())
            {
                new XmlSerializer(instanceType).Serialize(writer, instance);
                return writer.ToString();
            }
        }
    }
}
