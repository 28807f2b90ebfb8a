// Stand-in for the native document engine: the common part of its collections (fields, pages, classes, locator
// definitions, ...). Items are added, created, inserted, removed, moved, renamed, found by index, name or ID, and
// enumerated, as the wrapper's member names say (Add, Append, Create, Insert, Remove, Delete, Clear, Move, Rename,
// Replace, Item, ItemByName, ItemByIndex, ItemExists, ItemExistsByName (ByID, ...), ItemIndex, GetEnumerator, Count); a
// rename to an empty name or to the name of another item is refused with an error, as the engine refuses it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Cascade.Engine
{
    internal abstract class EngineCollection : EngineObject, IEnumerable
    {
        internal readonly List<object> Items = new List<object>();

        /// <summary>The index of the first item: 0, or 1 for the collections that the engine counts from 1.</summary>
        protected virtual int IndexBase => 0;

        /// <summary>A new item of the collection's kind.</summary>
        protected virtual object NewItem()
        {
            throw new NotSupportedException(GetType().Name + ": items are added, not created");
        }

        public IEnumerator GetEnumerator() => Items.ToList().GetEnumerator();

        protected override object GetValue(string name)
        {
            if (string.Equals(name, "Count", StringComparison.OrdinalIgnoreCase)) return Items.Count;
            return base.GetValue(name);
        }

        protected override object GetIndexedValue(string name, object[] index)
        {
            if (index.Length == 1 && Verb(name) == "Item") return Item(name, index[0]);
            return base.GetIndexedValue(name, index);
        }

        /// <summary>What a member of a collection does, from its name: Item (find an item), Exists (also ItemExistsByName,
        /// ...ByID: is there an item of that value), Index (of an item), Name (of the item at an index), Clear, Remove, Move,
        /// Rename, Replace, Add, or null for another member.</summary>
        private static string Verb(string name)
        {
            Func<string, bool> starts = p => name.StartsWith(p, StringComparison.OrdinalIgnoreCase);
            if (name.Equals("Rename", StringComparison.OrdinalIgnoreCase)) return "Rename";
            if (name.Equals("Replace", StringComparison.OrdinalIgnoreCase)) return "Replace";
            if (name.EndsWith("Exists", StringComparison.OrdinalIgnoreCase) || starts("Contains") || starts("ItemExistsBy")) return "Exists";
            if (name.Equals("ItemIndex", StringComparison.OrdinalIgnoreCase) || starts("IndexOf") || starts("IndexBy")) return "Index";
            if (name.Equals("ItemName", StringComparison.OrdinalIgnoreCase)) return "Name";
            if (starts("Item")) return "Item";
            if (starts("Clear") || name == "RemoveAll" || name == "DeleteAll") return "Clear";
            if (starts("Remove") || starts("Delete")) return "Remove";
            if (starts("Move")) return "Move";
            if (starts("Add") || starts("Append") || starts("Create") || starts("Insert") || starts("New")) return "Add";
            return null;
        }

        /// <summary>The item at an index (counted from IndexBase), or with a name (ItemByName, Item("name")), or with
        /// another property's value (ItemByID, ItemByGuid, ...); null where no item has it.</summary>
        internal object Item(string how, object key)
        {
            key = Unwrap(key);
            string property = how.StartsWith("ItemBy", StringComparison.OrdinalIgnoreCase) ? how.Substring(6) : "Name";
            bool byIndex = property.Equals("Index", StringComparison.OrdinalIgnoreCase) || property == "Name" && !(key is string);
            if (!byIndex)
            {
                string text = System.Convert.ToString(key, System.Globalization.CultureInfo.InvariantCulture);
                return Items.FirstOrDefault(i => string.Equals(NameOf(i, property), text, StringComparison.OrdinalIgnoreCase));
            }
            int index = System.Convert.ToInt32(key) - IndexBase;
            if (index < 0 || index >= Items.Count)
                throw new ArgumentOutOfRangeException("Index", key, GetType().Name + " has " + Items.Count + " items");
            return Items[index];
        }

        private static string NameOf(object item, string property)
        {
            var o = item as EngineObject;
            return o == null ? null : System.Convert.ToString(o.Values.TryGetValue(property, out var v) ? v : null);
        }

        /// <summary>Index (counted from IndexBase) of an item, given as itself or by name; -1 if it is not there.</summary>
        internal int IndexOf(object key)
        {
            key = Unwrap(key);
            int i = key is string ? Items.FindIndex(x => string.Equals(NameOf(x, "Name"), (string)key, StringComparison.OrdinalIgnoreCase)) : Items.IndexOf(key);
            return i < 0 ? -1 : i + IndexBase;
        }

        /// <summary>Adds an item at the end (or at a position) and makes it the collection's own.</summary>
        internal object AddItem(object item, int position)
        {
            item = Unwrap(item);
            if (position < 0 || position > Items.Count) Items.Add(item); else Items.Insert(position, item);
            var child = item as EngineObject;
            if (child != null) child.Owner = this;
            return item;
        }

        protected override object Call(string name, object[] args)
        {
            string member = name.StartsWith("get_", StringComparison.Ordinal) ? name.Substring(4) : name;
            object first = args.Length > 0 ? Unwrap(args[0]) : null;
            if (member == "GetEnumerator" || member == "_NewEnum") return GetEnumerator();
            if (member == "Count") return Items.Count;
            string verb = Verb(member);
            if (args.Length == 0 && verb != "Clear" && verb != "Add") verb = null;
            switch (verb)
            {
                case "Exists":
                    if (member.StartsWith("ItemExistsBy", StringComparison.OrdinalIgnoreCase)) return Item("ItemBy" + member.Substring(12), first) != null;
                    return IndexOf(first) >= IndexBase;
                case "Index":
                    return IndexOf(first);
                case "Name":
                    return (Item(member, first) as EngineObject)?.NameOf();
                case "Item":
                    return Item(member, first);
                case "Clear":
                    Items.Clear();
                    return null;
                case "Remove":
                {
                    int i = first is EngineObject || first is string ? IndexOf(first) - IndexBase : System.Convert.ToInt32(first) - IndexBase;
                    if (i < 0 || i >= Items.Count) throw new ArgumentOutOfRangeException("Index", first, GetType().Name + " has no such item");
                    Items.RemoveAt(i);
                    return null;
                }
                case "Move":
                {
                    int from = System.Convert.ToInt32(first) - IndexBase, to = System.Convert.ToInt32(args[1]) - IndexBase;
                    var item = Items[from];
                    Items.RemoveAt(from);
                    Items.Insert(Math.Min(to, Items.Count), item);
                    return null;
                }
                case "Replace":
                {
                    int i = System.Convert.ToInt32(first) - IndexBase;
                    if (i < 0 || i >= Items.Count) throw new ArgumentOutOfRangeException("Index", first, GetType().Name + " has " + Items.Count + " items");
                    Items.RemoveAt(i);
                    AddItem(args[1], i);
                    return null;
                }
                case "Rename":
                {
                    var item = Item("Item", first) as EngineObject ?? throw new ArgumentException(GetType().Name + " has no item " + first);
                    string newName = System.Convert.ToString(Unwrap(args[1]), System.Globalization.CultureInfo.InvariantCulture);
                    if (string.IsNullOrEmpty(newName)) throw new ArgumentException("A name cannot be empty.");
                    var other = Item("Item", newName);
                    if (other != null && other != item) throw new ArgumentException("The name " + newName + " is already in use.");
                    item.Values["Name"] = newName;
                    return null;
                }
                case "Add":
                {
                    var values = args.Select(Unwrap).ToList();
                    object item = values.FirstOrDefault(a => a is EngineObject);
                    int position = -1;
                    if (member.StartsWith("Insert", StringComparison.OrdinalIgnoreCase) && values.OfType<int>().Any())
                        position = values.OfType<int>().First() - IndexBase;
                    if (item == null)
                    {
                        item = NewItem();
                        var text = values.OfType<string>().FirstOrDefault();
                        if (text != null) ((EngineObject)item).Values["Name"] = text;
                    }
                    return AddItem(item, position);
                }
            }
            return base.Call(name, args);
        }
    }
}
