/*
 * XElement helpers for reading trimmed child text along a path, parsing a field's FieldType, and
 * building a slash-separated element path for error messages.
 */
using Agility.Server.Common.ErrorHandling;
using Galtarix.TransConf.Repository.Interface;
using System;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Xml.Linq;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal static class Extensions
    {
        /// <summary>
        /// Follows path one child at a time and returns null at the first missing step, otherwise
        /// the trimmed text of the last element; an empty path gives the text of xml itself.
        /// </summary>
        public static string GetOptionalElement(this XElement xml, params string[] path)
        {
            var current = xml;
            foreach(var elementName in path)
            {
                current = current.Element(elementName);
                if(current == null)
                {
                    return null;
                }
            }

            return current.Value.Trim();
        }

        /// <summary>
        /// Same walk, but a missing step throws, and the message shows the full requested path from
        /// the root rather than only the step that failed.
        /// </summary>
        public static string GetRequiredElement(this XElement xml, params string[] path)
        {
            var current = xml;
            foreach(var elementName in path)
            {
                current = current.Element(elementName);
                if(current == null)
                {
                    throw new Agility.Server.Common.ErrorHandling.ApplicationException(string.Format(CultureInfo.InvariantCulture, Resources.XmlElementWasNotFound, xml.XPathToString(path)));
                }
            }

            return current.Value.Trim();
        }

        public static FieldType ParseFieldType(this XElement xfield)
        {
            var fieldTypeStr = xfield.GetRequiredElement("FieldType");
            // TryParse here is case-sensitive, so an unrecognised or differently cased name
            // becomes Text instead of an error.
            if(!Enum.TryParse(fieldTypeStr, out FieldType fieldType))
            {
                return FieldType.Text;
            }

            return fieldType;
        }

        public static string XPathToString(this XElement element, params string[] path)
        {
            var sequences = path.ToList();
            // Prepends each ancestor name up to the root. For element Fields under root FieldGroup
            // with path "Name", the list grows to FieldGroup, Fields, Name and joins to
            // "FieldGroup/Fields/Name".
            for(var node = element; node != null; node = node.Parent)
            {
                sequences.Insert(0, node.Name.ToString());
            }

            var result = new StringBuilder();
            result.Append(sequences.Aggregate((p1, p2) => p1 + "/" + p2));

            return result.ToString();
        }
    }
}
