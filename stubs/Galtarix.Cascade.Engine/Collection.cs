// Stand-in for the native document engine (see EngineObject.cs): the engine's general collection, which holds any
// objects under unique names. Indices run from 1, as in the engine; Add gives the new item's index.
using System;
using System.Collections.Generic;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscCollectionClass
    {
        private readonly List<KeyValuePair<string, object>> entries = new List<KeyValuePair<string, object>>();

        public override int Count => entries.Count;

        public override int Add(object Field, string Name)
        {
            if (ItemNameExists(Name)) throw new ArgumentException("An item of this name is already in the collection: " + Name);
            entries.Add(new KeyValuePair<string, object>(Name, Field));
            return entries.Count;
        }

        public override object ItemByIndex(int Index) => entries[Index - 1].Value;

        public override object ItemName(int CurrentDisplayZone) => entries[CurrentDisplayZone - 1].Key;

        public override bool ItemNameExists(string FieldName) => IndexOf(FieldName) >= 0;

        public override void MoveItem(int FromIndex, int ToIndex)
        {
            var entry = entries[FromIndex - 1];
            entries.RemoveAt(FromIndex - 1);
            entries.Insert(ToIndex - 1, entry);
        }

        public override void Remove(string FieldName)
        {
            int index = IndexOf(FieldName);
            if (index < 0) throw new ArgumentException("No item of this name is in the collection: " + FieldName);
            entries.RemoveAt(index);
        }

        public override void Rename(string OldName, string NewName)
        {
            int index = IndexOf(OldName);
            if (index < 0) throw new ArgumentException("No item of this name is in the collection: " + OldName);
            entries[index] = new KeyValuePair<string, object>(NewName, entries[index].Value);
        }

        private int IndexOf(string name) => entries.FindIndex(e => string.Equals(e.Key, name, StringComparison.OrdinalIgnoreCase));
    }
}
