// Stand-in for the native document engine: its files. A project, a document or a folder (with everything that it
// holds: classes, field and locator definitions, formatters, rules, databases, fields, pages, ...) is written to and
// read from a plain XML file of the stand-in's own, not the engine's format: each engine object as an <object> with
// the values set on it, its indexed values and its items; an object held twice is written once and referred to.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml;

namespace Galtarix.Cascade.Engine
{
    internal static class EngineFile
    {
        private const string Root = "GaltarixEngineStandIn";

        public static void Save(EngineObject value, string fileName)
        {
            if (string.IsNullOrEmpty(fileName)) throw new ArgumentException("No file name to save to", "fileName");
            string folder = Path.GetDirectoryName(Path.GetFullPath(fileName));
            if (!Directory.Exists(folder)) throw new DirectoryNotFoundException("The folder of " + fileName + " does not exist");
            File.WriteAllText(fileName, SaveToString(value));
        }

        public static string SaveToString(EngineObject value)
        {
            var text = new StringWriter(CultureInfo.InvariantCulture);
            using (var writer = XmlWriter.Create(text, new XmlWriterSettings { Indent = true }))
            {
                writer.WriteStartElement(Root);
                Write(writer, "object", null, value, new Dictionary<EngineObject, int>());
                writer.WriteEndElement();
            }
            return text.ToString();
        }

        /// <summary>Reads a file written by Save into the given object (its kind must be the saved one's).</summary>
        public static void Load(EngineObject target, string fileName)
        {
            if (!File.Exists(fileName)) throw new FileNotFoundException("File not found: " + fileName, fileName);
            LoadFromString(target, File.ReadAllText(fileName));
        }

        public static void LoadFromString(EngineObject target, string xml)
        {
            var document = new XmlDocument();
            document.LoadXml(xml);
            var element = document.DocumentElement;
            if (element == null || element.Name != Root || !(element.FirstChild is XmlElement))
                throw new InvalidDataException("Not a file of the engine stand-in");
            var top = (XmlElement)element.FirstChild;
            if (top.GetAttribute("type") != target.GetType().Name)
                throw new InvalidDataException("The file holds a " + top.GetAttribute("type") + ", not a " + target.GetType().Name);
            target.Values.Clear();
            target.IndexedValues.Clear();
            (target as EngineCollection)?.Items.Clear();
            ReadMembers(target, top, new Dictionary<string, EngineObject> { { top.GetAttribute("id"), target } });
        }

        private static void Write(XmlWriter writer, string element, string name, object value, Dictionary<EngineObject, int> written)
        {
            value = EngineObject.Unwrap(value);
            if (value == null) return;
            var engineObject = value as EngineObject;
            string type = engineObject != null ? engineObject.GetType().Name : TypeName(value);
            if (type == null) return;
            writer.WriteStartElement(element);
            if (name != null) writer.WriteAttributeString("name", name);
            if (engineObject != null)
            {
                int id;
                if (written.TryGetValue(engineObject, out id))
                {
                    writer.WriteAttributeString("ref", id.ToString(CultureInfo.InvariantCulture));
                }
                else
                {
                    id = written.Count + 1;
                    written[engineObject] = id;
                    writer.WriteAttributeString("type", type);
                    writer.WriteAttributeString("id", id.ToString(CultureInfo.InvariantCulture));
                    foreach (var pair in engineObject.Values.Where(p => engineObject.Persists(p.Key)))
                        Write(writer, "value", pair.Key, pair.Value, written);
                    foreach (var pair in engineObject.IndexedValues)
                        Write(writer, "indexed", pair.Key, pair.Value, written);
                    var collection = engineObject as EngineCollection;
                    if (collection != null)
                        foreach (var item in collection.Items)
                            Write(writer, "item", null, item, written);
                }
            }
            else
            {
                writer.WriteAttributeString("type", type);
                var array = value as Array;
                if (array != null && !(value is byte[]))
                    foreach (var item in array)
                        Write(writer, "item", null, item, written);
                else
                    writer.WriteString(Text(value));
            }
            writer.WriteEndElement();
        }

        // The kinds of plain values that are kept: text, numbers, flags, dates, enums, bytes and arrays of them.
        private static string TypeName(object value)
        {
            var type = value.GetType();
            if (type.IsEnum) return type.FullName + ", " + type.Assembly.GetName().Name;
            if (value is byte[]) return "bytes";
            if (type.IsArray) return type.GetElementType().IsEnum || Type.GetTypeCode(type.GetElementType()) != TypeCode.Object || type.GetElementType() == typeof(object)
                ? "array:" + (type.GetElementType().IsEnum ? type.GetElementType().FullName + ", " + type.GetElementType().Assembly.GetName().Name : type.GetElementType().FullName) : null;
            var code = Type.GetTypeCode(type);
            return code == TypeCode.Object || code == TypeCode.DBNull || code == TypeCode.Empty ? null : code.ToString();
        }

        private static string Text(object value)
        {
            if (value is byte[]) return Convert.ToBase64String((byte[])value);
            if (value is DateTime) return ((DateTime)value).ToString("o", CultureInfo.InvariantCulture);
            if (value.GetType().IsEnum) return Convert.ToInt64(value).ToString(CultureInfo.InvariantCulture);
            if (value is double) return ((double)value).ToString("R", CultureInfo.InvariantCulture);
            if (value is float) return ((float)value).ToString("R", CultureInfo.InvariantCulture);
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        private static void ReadMembers(EngineObject target, XmlElement element, Dictionary<string, EngineObject> read)
        {
            foreach (var child in element.ChildNodes.OfType<XmlElement>())
            {
                object value = Read(child, target, read);
                switch (child.Name)
                {
                    case "value":
                        target.Values[child.GetAttribute("name")] = value;
                        break;
                    case "indexed":
                        target.IndexedValues[child.GetAttribute("name")] = value;
                        break;
                    case "item":
                        (target as EngineCollection)?.Items.Add(value);
                        break;
                }
            }
        }

        private static object Read(XmlElement element, EngineObject owner, Dictionary<string, EngineObject> read)
        {
            EngineObject known;
            if (element.HasAttribute("ref"))
                return read.TryGetValue(element.GetAttribute("ref"), out known) ? known : null;
            string type = element.GetAttribute("type");
            if (element.HasAttribute("id"))
            {
                var standIn = typeof(EngineFile).Assembly.GetType(typeof(EngineFile).Namespace + "." + type, true);
                var value = (EngineObject)Activator.CreateInstance(standIn, true);
                read[element.GetAttribute("id")] = value;
                value.Owner = owner;
                ReadMembers(value, element, read);
                return value;
            }
            if (type == "bytes") return Convert.FromBase64String(element.InnerText);
            if (type.StartsWith("array:", StringComparison.Ordinal))
            {
                var elementType = Type.GetType(type.Substring(6), true);
                var items = element.ChildNodes.OfType<XmlElement>().Select(e => Read(e, owner, read)).ToArray();
                var array = Array.CreateInstance(elementType, items.Length);
                for (int i = 0; i < items.Length; i++) array.SetValue(items[i], i);
                return array;
            }
            if (type.Contains(","))
            {
                var enumType = Type.GetType(type, false);
                return enumType == null ? null : Enum.ToObject(enumType, long.Parse(element.InnerText, CultureInfo.InvariantCulture));
            }
            var code = (TypeCode)Enum.Parse(typeof(TypeCode), type);
            if (code == TypeCode.DateTime) return DateTime.Parse(element.InnerText, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
            return Convert.ChangeType(element.InnerText, code, CultureInfo.InvariantCulture);
        }
    }
}
