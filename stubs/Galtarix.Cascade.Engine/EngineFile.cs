// Stand-in for the native document engine: its files. A project, a document or a folder (with everything that it
// holds: classes, field and locator definitions, formatters, rules, databases, fields, pages, ...) is written to and
// read from a plain XML file of the stand-in's own, not the engine's format: each engine object as an <object> with
// the values set on it, its indexed values and its items; an object held twice is written once and referred to. A
// locator method (a locator stand-in's object), and a document node's representation of another library (the image
// classifier's TIFF one), are kept with their settings: the values of their fields (not the NonSerialized ones), and
// of the objects, lists and dictionaries that they hold.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;
using System.Xml;
using Galtarix.Cascade.Project;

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
                Write(writer, "object", null, value, new Dictionary<object, int>(new Identity()));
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

        /// <summary>A new object of the kind that a file written by Save holds, read from it.</summary>
        public static EngineObject LoadNew(string fileName)
        {
            var top = TopObject(File.ReadAllText(fileName));
            var kind = typeof(EngineFile).Assembly.GetType(typeof(EngineFile).Namespace + "." + top.GetAttribute("type"), false);
            if (kind == null || !typeof(EngineObject).IsAssignableFrom(kind)) throw new InvalidDataException("Not a file of the engine stand-in");
            var value = (EngineObject)Activator.CreateInstance(kind, true);
            ReadInto(value, top);
            return value;
        }

        public static void LoadFromString(EngineObject target, string xml) => ReadInto(target, TopObject(xml));

        /// <summary>The element of the object that a file written by Save holds.</summary>
        private static XmlElement TopObject(string xml)
        {
            var document = new XmlDocument();
            document.LoadXml(xml);
            var element = document.DocumentElement;
            if (element == null || element.Name != Root || !(element.FirstChild is XmlElement))
                throw new InvalidDataException("Not a file of the engine stand-in");
            return (XmlElement)element.FirstChild;
        }

        /// <summary>Reads the object's element into the given object (its kind must be the element's).</summary>
        private static void ReadInto(EngineObject target, XmlElement top)
        {
            if (top.GetAttribute("type") != target.GetType().Name)
                throw new InvalidDataException("The file holds a " + top.GetAttribute("type") + ", not a " + target.GetType().Name);
            target.Values.Clear();
            target.IndexedValues.Clear();
            (target as EngineCollection)?.Items.Clear();
            ReadMembers(target, top, new Dictionary<string, object> { { top.GetAttribute("id"), target } });
        }

        /// <summary>Objects are told apart by reference.</summary>
        private sealed class Identity : IEqualityComparer<object>
        {
            bool IEqualityComparer<object>.Equals(object x, object y) => ReferenceEquals(x, y);

            public int GetHashCode(object obj) => RuntimeHelpers.GetHashCode(obj);
        }

        /// <summary>Writes a value; inMethod: the value is held by a locator method (or a representation of another library),
        /// whose objects are kept by their fields.</summary>
        private static void Write(XmlWriter writer, string element, string name, object value, Dictionary<object, int> written, bool inMethod = false)
        {
            value = EngineObject.Unwrap(value);
            if (value == null) return;
            var engineObject = value as EngineObject;
            string type = engineObject != null ? engineObject.GetType().Name : TypeName(value);
            if (type == null && engineObject == null && (inMethod || value is ICscExtractionMethod || value is ICscRepresentation))
            {
                WriteFields(writer, element, name, value, written);
                return;
            }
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
                    {
                        if (item == null) writer.WriteElementString("item", string.Empty);
                        else Write(writer, "item", null, item, written, inMethod);
                    }
                else
                    writer.WriteString(Text(value));
            }
            writer.WriteEndElement();
        }

        /// <summary>An object that a locator method holds, by the values of its fields (a delegate, a COM object, a
        /// pointer and the framework's objects other than its collections are not kept); an array of such objects by
        /// its items (a null item, here as in every array, as an empty one).</summary>
        private static void WriteFields(XmlWriter writer, string element, string name, object value, Dictionary<object, int> written)
        {
            var type = value.GetType();
            if (!Kept(type) || System.Runtime.InteropServices.Marshal.IsComObject(value)) return;
            writer.WriteStartElement(element);
            if (name != null) writer.WriteAttributeString("name", name);
            int id;
            if (!type.IsValueType && written.TryGetValue(value, out id))
            {
                writer.WriteAttributeString("ref", id.ToString(CultureInfo.InvariantCulture));
                writer.WriteEndElement();
                return;
            }
            if (!type.IsValueType)
            {
                id = written.Count + 1;
                written[value] = id;
                writer.WriteAttributeString("id", id.ToString(CultureInfo.InvariantCulture));
            }
            if (value is Array array)
            {
                writer.WriteAttributeString("type", "array:" + type.GetElementType().AssemblyQualifiedName);
                foreach (var item in array)
                {
                    if (item == null) writer.WriteElementString("item", string.Empty);
                    else Write(writer, "item", null, item, written, true);
                }
            }
            else
            {
                writer.WriteAttributeString("type", "fields:" + type.AssemblyQualifiedName);
                foreach (var field in Fields(type))
                    Write(writer, "field", field.DeclaringType.Name + "." + field.Name, field.GetValue(value), written, true);
            }
            writer.WriteEndElement();
        }

        /// <summary>The kinds of objects of a locator method that are kept by their fields: its own, arrays of them, the
        /// framework's values, collections and tuples.</summary>
        private static bool Kept(Type type)
        {
            if (type.IsArray) return type.GetArrayRank() == 1 && Kept(type.GetElementType());
            if (typeof(Delegate).IsAssignableFrom(type) || typeof(MarshalByRefObject).IsAssignableFrom(type) || typeof(MemberInfo).IsAssignableFrom(type)
                || type.IsPointer || type == typeof(IntPtr) || type == typeof(UIntPtr)) return false;
            string assembly = type.Assembly.GetName().Name;
            bool framework = assembly == "mscorlib" || assembly.StartsWith("System", StringComparison.Ordinal) || assembly.StartsWith("Microsoft", StringComparison.Ordinal);
            return !framework || type.IsValueType || type == typeof(string) || type.Namespace == "System.Collections.Generic"
                || type.Namespace == "System.Collections.ObjectModel" || type.Name.StartsWith("Tuple`", StringComparison.Ordinal);
        }

        private static IEnumerable<FieldInfo> Fields(Type type)
        {
            for (var t = type; t != null && t != typeof(object) && t != typeof(ValueType); t = t.BaseType)
                foreach (var field in t.GetFields(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly))
                    if (!field.IsNotSerialized) yield return field;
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

        private static void ReadMembers(EngineObject target, XmlElement element, Dictionary<string, object> read)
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

        private static object Read(XmlElement element, EngineObject owner, Dictionary<string, object> read)
        {
            object known;
            if (element.HasAttribute("ref"))
                return read.TryGetValue(element.GetAttribute("ref"), out known) ? known : null;
            string type = element.GetAttribute("type");
            if (type.Length == 0) return null;
            if (type.StartsWith("fields:", StringComparison.Ordinal))
            {
                var kind = Type.GetType(type.Substring(7), true);
                object value = FormatterServices.GetUninitializedObject(kind);
                if (element.HasAttribute("id")) read[element.GetAttribute("id")] = value;
                var fields = Fields(kind).ToList();
                foreach (var child in element.ChildNodes.OfType<XmlElement>())
                    fields.FirstOrDefault(f => f.DeclaringType.Name + "." + f.Name == child.GetAttribute("name"))?.SetValue(value, Read(child, owner, read));
                return value;
            }
            if (element.HasAttribute("id") && !type.StartsWith("array:", StringComparison.Ordinal))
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
                if (element.HasAttribute("id")) read[element.GetAttribute("id")] = array;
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
