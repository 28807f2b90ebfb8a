/*
 * The adapter acts as its own type descriptor: GetProperties makes one EntryDescriptor per
 * dictionary key, and each descriptor reads the live entry through its own reference to the
 * dictionary rather than through the component the grid passes in. Other members come from
 * TypeDescriptor for the adapter itself with the custom-descriptor lookup switched off (the true
 * argument), which keeps those calls from coming back into this class.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Linq;

namespace Galtarix.Memphis.Utils
{
    /// <summary>
    /// Shows the entries of a dictionary in a property grid: each key is a read-only property whose value is the
    /// entry's value.
    /// </summary>
    public class DictionaryPropertyGridAdapter : ICustomTypeDescriptor
    {
        private readonly IDictionary dictionary;

        public DictionaryPropertyGridAdapter(IDictionary dictionary)
        {
            this.dictionary = dictionary;
        }

        public PropertyDescriptorCollection GetProperties(Attribute[] attributes)
        {
            // Keys are read each time the grid asks, so entries that are added or removed
            // afterwards show only after the next call, while the values themselves are read live.
            return new PropertyDescriptorCollection(dictionary.Keys.Cast<object>()
                .Select(key => (PropertyDescriptor)new EntryDescriptor(dictionary, key)).ToArray());
        }

        public PropertyDescriptorCollection GetProperties()
        {
            return GetProperties(new Attribute[0]);
        }

        public object GetPropertyOwner(PropertyDescriptor pd)
        {
            // The grid hands the dictionary back as the component, and the descriptors ignore it
            // in favour of their own reference.
            return dictionary;
        }

        public AttributeCollection GetAttributes()
        {
            return TypeDescriptor.GetAttributes(this, true);
        }

        public string GetClassName()
        {
            return TypeDescriptor.GetClassName(this, true);
        }

        public string GetComponentName()
        {
            return TypeDescriptor.GetComponentName(this, true);
        }

        public TypeConverter GetConverter()
        {
            return TypeDescriptor.GetConverter(this, true);
        }

        public EventDescriptor GetDefaultEvent()
        {
            return TypeDescriptor.GetDefaultEvent(this, true);
        }

        public PropertyDescriptor GetDefaultProperty()
        {
            return null;
        }

        public object GetEditor(Type editorBaseType)
        {
            return TypeDescriptor.GetEditor(this, editorBaseType, true);
        }

        public EventDescriptorCollection GetEvents(Attribute[] attributes)
        {
            return TypeDescriptor.GetEvents(this, attributes, true);
        }

        public EventDescriptorCollection GetEvents()
        {
            return TypeDescriptor.GetEvents(this, true);
        }

        private class EntryDescriptor : PropertyDescriptor
        {
            private readonly IDictionary dictionary;
            private readonly object key;

            /// <summary>
            /// The property name is the key's text, so an integer key 5 shows as "5".
            /// </summary>
            public EntryDescriptor(IDictionary dictionary, object key) : base(key.ToString(), null)
            {
                this.dictionary = dictionary;
                this.key = key;
            }

            public override Type PropertyType
            {
                // The type follows the current value: an entry holding 3 reports Int32, and a null
                // entry reports object.
                get { return dictionary[key] == null ? typeof(object) : dictionary[key].GetType(); }
            }

            public override Type ComponentType
            {
                get { return dictionary.GetType(); }
            }

            public override bool IsReadOnly
            {
                get { return true; }
            }

            public override object GetValue(object component)
            {
                return dictionary[key];
            }

            public override void SetValue(object component, object value)
            {
                // Writes are refused, and IsReadOnly above keeps the grid from offering edits.
                throw new NotSupportedException();
            }

            public override bool CanResetValue(object component)
            {
                // With no reset and no serialization, the grid treats no value as changed from a
                // default.
                return false;
            }

            public override void ResetValue(object component)
            {
            }

            public override bool ShouldSerializeValue(object component)
            {
                return false;
            }
        }
    }
}
