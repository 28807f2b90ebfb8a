// Stand-in for the native document engine (the COM servers behind the wrapper libraries Galtarix.Cascade.Project,
// Galtarix.Cascade.XDoc, Galtarix.Cascade.Forms, Galtarix.Memphis.Forms, Galtarix.Memphis.FR, Galtarix.Cascade.AFC):
// the common part of every stand-in object. An engine object keeps the values that are set on it, makes its
// sub-objects and collections on first use, keeps the handlers of its events, and does not compute what the engine
// computes (OCR, classification, locating, training): such a call gives no result.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Engine
{
    internal abstract class EngineObject
    {
        /// <summary>Values set on the object (and its sub-objects), by property name.</summary>
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Values of indexed properties (get_X(a) / set_X(a, v)), by name and index.</summary>
        internal readonly Dictionary<string, object> IndexedValues = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        private readonly Dictionary<string, Delegate> handlers = new Dictionary<string, Delegate>(StringComparer.Ordinal);

        /// <summary>The object that holds this one (the collection, the document, the class), where there is one.</summary>
        public EngineObject Owner { get; internal set; }

        /// <summary>The object behind a wrapper: an engine object that was created with `new` reaches managed code as
        /// a COM wrapper around the stand-in, one that the engine hands back as a COM object (ComFront) as a wrapper
        /// around libole32's COM object in front of the stand-in; this gives the stand-in itself.</summary>
        public static object Unwrap(object value)
        {
            if (value == null || !Marshal.IsComObject(value)) return value;
            IntPtr unknown = Marshal.GetIUnknownForObject(value);
            try
            {
                return Marshal.GetObjectForIUnknown(ComFront.GaltarixComTarget(unknown));
            }
            finally
            {
                Marshal.Release(unknown);
            }
        }

        /// <summary>The stand-in behind a value, as the given engine object type, or null.</summary>
        public static T As<T>(object value) where T : class => Unwrap(value) as T;

        protected virtual object GetValue(string name)
        {
            object value;
            if (Values.TryGetValue(name, out value)) return value;
            // XCount of a list of values X that AddX keeps
            if (name.EndsWith("Count", StringComparison.Ordinal) && Values.TryGetValue(name.Substring(0, name.Length - 5) + "List", out value))
                return ((object[])value).Length;
            // an item's position in the collection that holds it
            if (name == "Index" && Owner is EngineCollection collection) return collection.IndexOf(this);
            // every engine object has its own GUID, given when it is first asked for and kept (and saved) after
            if (name == "GUID") return Values[name] = Guid.NewGuid().ToString("B").ToUpperInvariant();
            // a formatter's or validation method's type, by its class: the name that callers know it by and its words
            if (name == "TypeName" || name == "TypeDisplayName") return TypeNames(name == "TypeName");
            // a validation method checks one field, unless it is a multi-field script or the invoice validation
            if (name == "IsSingleFieldMethod") return !(this is CscMultiFieldScriptValidationClass || this is CscInvoiceValidationClass);
            // a copy, where the wrapper reads Clone as a property
            if (name == "Clone") return Call(name, new object[0]);
            return null;
        }

        protected T Get<T>(string name) => Convert<T>(GetValue(name));

        private static readonly Dictionary<string, string> KnownTypeNames = new Dictionary<string, string>
        {
            { "StandardValidation", "StandardValidationMethod" }, { "SingleFieldScriptValidation", "ScriptValidation1" },
            { "MultiFieldScriptValidation", "ScriptValidation2" },
        };

        /// <summary>CscDateFormatterClass is a "DateFormatter", shown as "Date Formatter".</summary>
        private string TypeNames(bool typeName)
        {
            string type = GetType().Name;
            type = type.Substring(type.StartsWith("Csc", StringComparison.Ordinal) ? 3 : 0, type.Length - (type.StartsWith("Csc", StringComparison.Ordinal) ? 3 : 0) - (type.EndsWith("Class", StringComparison.Ordinal) ? 5 : 0));
            if (!typeName) return System.Text.RegularExpressions.Regex.Replace(type, "(?<=[a-z])(?=[A-Z])", " ");
            return KnownTypeNames.TryGetValue(type, out var known) ? known : type;
        }

        protected virtual void Set(string name, object value)
        {
            value = Unwrap(value);
            Values[name] = value;
            Adopt(value);
        }

        /// <summary>A sub-object or collection, made on first use.</summary>
        protected T Child<T>(string name, Func<object> create)
        {
            object value;
            if (!Values.TryGetValue(name, out value) || value == null)
            {
                value = create();
                Values[name] = value;
                Adopt(value);
            }
            return (T)value;
        }

        internal void Adopt(object value)
        {
            var child = value as EngineObject;
            if (child != null && child.Owner == null && child != this) child.Owner = this;
        }

        private static string Key(string name, object[] index) =>
            name + "(" + string.Join(",", index.Select(i => System.Convert.ToString(Unwrap(i), System.Globalization.CultureInfo.InvariantCulture))) + ")";

        protected virtual object GetIndexedValue(string name, object[] index)
        {
            object value;
            return IndexedValues.TryGetValue(Key(name, index), out value) ? value : null;
        }

        protected virtual void SetIndexedValue(string name, object[] index, object value)
        {
            IndexedValues[Key(name, index)] = Unwrap(value);
        }

        protected T GetIndexed<T>(string name, object[] index) => Convert<T>(GetIndexedValue(name, index));

        protected void SetIndexed(string name, object[] index, object value) => SetIndexedValue(name, index, value);

        /// <summary>A method of the engine. Clone() (GetClone() of localizations) copies the object, Copy(other) copies another one into it; SetXLocalizations(l) sets
        /// the localizations that XLocalizations gives; get_X/set_X keep indexed values; AddX, InsertX, SetXByIndex, RemoveX,
        /// DeleteX, MoveX, ClearX(s), GetXByIndex, GetX(index), X(index), GetXCount, XUsed and XExists keep a list of
        /// values X (AddCurrency, Currency(i), CurrencyCount); any other call is the engine's own work, which the
        /// stand-in does not do: it gives no result.</summary>
        protected virtual object Call(string name, object[] args)
        {
            object result;
            // Clone() gives a copy of the object and of all that it holds; Copy(other) takes another one's content.
            if ((name == "Clone" || name == "GetClone") && args.Length == 0)
            {
                var copy = (EngineObject)Activator.CreateInstance(GetType(), true);
                EngineFile.LoadFromString(copy, EngineFile.SaveToString(this));
                return copy;
            }
            if (name == "Copy" && args.Length == 1 && Unwrap(args[0]) is EngineObject other && other.GetType() == GetType())
            {
                EngineFile.LoadFromString(this, EngineFile.SaveToString(other));
                return null;
            }
            if (name.StartsWith("Set", StringComparison.Ordinal) && name.EndsWith("Localizations", StringComparison.Ordinal) && args.Length == 1)
            {
                Set(name.Substring(3), args[0]);
                return null;
            }
            if (name.StartsWith("get_", StringComparison.Ordinal))
            {
                result = GetIndexedValue(name.Substring(4), args);
                return result == null && ListCall(name.Substring(4), args, out result) ? result : GetIndexedValue(name.Substring(4), args);
            }
            if (name.StartsWith("set_", StringComparison.Ordinal) && args.Length > 0)
            {
                SetIndexedValue(name.Substring(4), args.Take(args.Length - 1).ToArray(), args[args.Length - 1]);
                return null;
            }
            return ListCall(name, args, out result) ? result : null;
        }

        private static readonly string[] ListVerbs = { "Add", "Insert", "Set", "Remove", "Delete", "Move", "Clear", "Get", "" };

        private bool ListCall(string name, object[] args, out object result)
        {
            result = null;
            foreach (string verb in ListVerbs)
            {
                if (!name.StartsWith(verb, StringComparison.Ordinal) || name.Length == verb.Length) continue;
                string list = name.Substring(verb.Length);
                bool byIndex = list.EndsWith("ByIndex", StringComparison.Ordinal);
                if (byIndex) list = list.Substring(0, list.Length - "ByIndex".Length);
                string tail = new[] { "Count", "Used", "Exists" }.FirstOrDefault(t => list.EndsWith(t, StringComparison.Ordinal) && list.Length > t.Length);
                if (tail != null && (verb == "Get" || verb == "") && !byIndex) list = list.Substring(0, list.Length - tail.Length);
                else tail = null;
                if (verb == "Clear" && !Values.ContainsKey(list + "List") && list.EndsWith("s", StringComparison.Ordinal)) list = list.EndsWith("ies", StringComparison.Ordinal) ? list.Substring(0, list.Length - 3) + "y" : list.Substring(0, list.Length - 1);
                bool known = Values.ContainsKey(list + "List");
                var items = known ? ((object[])Values[list + "List"]).ToList() : new List<object>();
                Func<int, int> at = i => { if (i < 0 || i >= items.Count) throw new ArgumentOutOfRangeException("Index", i, list + " has " + items.Count + " items"); return i; };
                object value = args.Length == 1 ? Unwrap(args[0]) : args.Length > 1 ? args.Select(Unwrap).ToArray() : null;
                switch (verb)
                {
                    case "Add":
                        if (args.Length == 0) return false;
                        items.Add(value);
                        break;
                    case "Insert":
                        if (args.Length != 2 || !(args[1] is int)) return false;
                        items.Insert(Math.Min((int)args[1], items.Count), Unwrap(args[0]));
                        break;
                    case "Set":
                        if (!byIndex || args.Length != 2) return false;
                        items[at(System.Convert.ToInt32(args[0]))] = Unwrap(args[1]);
                        break;
                    case "Remove":
                    case "Delete":
                        if (!known || args.Length != 1) return false;
                        if (value is int) items.RemoveAt(at((int)value)); else items.Remove(value);
                        break;
                    case "Move":
                        if (!known || args.Length != 2) return false;
                        var moved = items[at(System.Convert.ToInt32(args[0]))];
                        items.Remove(moved);
                        items.Insert(Math.Min(System.Convert.ToInt32(args[1]), items.Count), moved);
                        break;
                    case "Clear":
                        if (args.Length != 0) return false;
                        items.Clear();
                        break;
                    default:
                        if (tail == "Count" && args.Length == 0) result = items.Count;
                        else if (tail != null && args.Length == 1) result = items.Contains(value);
                        else if (tail == null && args.Length == 1 && value is int && known) result = items[at((int)value)];
                        else return false;
                        return true;
                }
                Values[list + "List"] = items.ToArray();
                return true;
            }
            return false;
        }

        protected T Call<T>(string name, object[] args) => Convert<T>(Call(name, args));

        protected static T Out<T>(object value) => Convert<T>(value);

        /// <summary>A value as the type that the member gives: nothing set gives the type's empty value.</summary>
        protected static T Convert<T>(object value)
        {
            if (value is T) return (T)value;
            Type type = typeof(T);
            if (value == null || value is DBNull)
                return type == typeof(string) ? (T)(object)string.Empty : default(T);
            try
            {
                if (type.IsEnum) return (T)Enum.ToObject(type, value);
                if (type == typeof(object)) return (T)value;
                if (value is IConvertible && typeof(IConvertible).IsAssignableFrom(type))
                    return (T)System.Convert.ChangeType(value, type, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
            }
            return default(T);
        }

        protected void AddHandler(string name, Delegate handler)
        {
            Delegate old;
            handlers.TryGetValue(name, out old);
            handlers[name] = Delegate.Combine(old, handler);
        }

        protected void RemoveHandler(string name, Delegate handler)
        {
            Delegate old;
            if (handlers.TryGetValue(name, out old)) handlers[name] = Delegate.Remove(old, handler);
        }

        /// <summary>The handlers of an event, to raise it; null where none is added.</summary>
        protected T Handler<T>(string name) where T : class
        {
            Delegate handler;
            return handlers.TryGetValue(name, out handler) ? handler as T : null;
        }

        /// <summary>Whether a value is written with the object to its file (EngineFile); a document held by a folder,
        /// for example, is written to its own file instead.</summary>
        internal virtual bool Persists(string name) => true;

        /// <summary>The name of an engine object, where it has one.</summary>
        internal string NameOf() => System.Convert.ToString(GetValue("Name"));

        /// <summary>The nearest owner of the given type.</summary>
        internal T Find<T>() where T : class
        {
            for (EngineObject o = Owner; o != null; o = o.Owner)
                if (o is T) return o as T;
            return null;
        }
    }
}
