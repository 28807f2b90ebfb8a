/*
 * Wraps a property descriptor so that display names and descriptions come from the component
 * type's "_lng" resources, with the wrapped values as fallback. Descriptions may contain
 * {PropertyName} placeholders, filled from the last component passed to GetValue; a description
 * read before any GetValue keeps its placeholders. Reading Attributes hands the wrapped descriptor
 * to any GlobalizedCategoryAttribute so it can find the same resources. Other members pass
 * straight through.
 */
using System;
using System.Linq;
using System.Resources;
using System.Reflection;
using System.Text.RegularExpressions;
using System.ComponentModel;

namespace Galtarix.Transformation.Shared.ComponentModel
{
    public class GlobalizedPropertyDescriptor : PropertyDescriptor
    {
        private readonly PropertyDescriptor _basePropertyDescriptor;
        /// <summary>
        /// Last component seen by GetValue; it supplies the placeholder values in Description.
        /// </summary>
        private object _component;
        private ResourceManager _resourceManager;

        public GlobalizedPropertyDescriptor(PropertyDescriptor basePropertyDescriptor)
            : base(basePropertyDescriptor)
        {
            _basePropertyDescriptor = basePropertyDescriptor;
        }

        public override AttributeCollection Attributes
        {
            get
            {
                // These are the wrapped descriptor's own attributes, returned after every category
                // attribute among them has been given the descriptor.
                var collection = _basePropertyDescriptor.Attributes;
                foreach (var attribute in collection)
                {
                    var locCatAttrib = attribute as GlobalizedCategoryAttribute;
                    if (locCatAttrib != null)
                    {
                        locCatAttrib.PropertyDescriptor = _basePropertyDescriptor;
                    }
                }
                return collection;
            }
        }

        public override bool CanResetValue(object component)
        {
            return _basePropertyDescriptor.CanResetValue(component);
        }

        public override Type ComponentType
        {
            get { return _basePropertyDescriptor.ComponentType; }
        }

        public override string DisplayName
        {
            get
            {
                var stringId = _basePropertyDescriptor.DisplayName;
                // The resource key is the unlocalized display name, e.g. key "Timeout" for
                // property Timeout; a missing entry keeps that name.
                return ResourceManager.GetString(stringId) ?? _basePropertyDescriptor.DisplayName;
            }
        }

        public override string Description
        {
            get
            {
                // The key is the wrapped display name plus "Description", e.g.
                // "TimeoutDescription", built from the unlocalized name.
                var stringId = _basePropertyDescriptor.DisplayName + "Description";
                var description = ResourceManager.GetString(stringId);
                if (description != null)
                {
                    // Matches brace groups that hold no inner closing brace. For "Wait {Delay}
                    // {Unit}" with Delay 5 and Unit "s", the text becomes "Wait 5 s"; Distinct
                    // handles each placeholder once, since Replace already swaps every occurrence.
                    var regex = new Regex("({[^}]*})", RegexOptions.IgnoreCase);
                    var matches = regex.Matches(description);
                    foreach (string match in matches.Cast<Match>().Select(m => m.Value).Distinct().ToList())
                    {
                        var propertyName = match.Substring(1, match.Length - 2);
                        if (_component != null)
                        {
                            // Walks up the type chain so that private properties declared on base
                            // classes are found. The first type declaring the name wins, and
                            // Convert.ToString turns a null value into empty text.
                            for (var type = _component.GetType(); type != null; type = type.BaseType)
                            {
                                var propertyInfo = type.GetProperty(propertyName,
                                    BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance |
                                    BindingFlags.Static);
                                if (propertyInfo != null)
                                {
                                    description = description.Replace(match, Convert.ToString(propertyInfo.GetValue(_component, null)));
                                    break;
                                }
                            }
                        }
                    }
                    return description;
                }
                return _basePropertyDescriptor.Description;
            }
        }

        public override Object GetValue(Object component)
        {
            // Records the component for Description, so whichever component was read last supplies
            // the placeholder values.
            _component = component;
            return _basePropertyDescriptor.GetValue(component);
        }

        public override Boolean IsReadOnly
        {
            get { return _basePropertyDescriptor.IsReadOnly; }
        }

        public override string Name
        {
            get { return _basePropertyDescriptor.Name; }
        }

        public override Type PropertyType
        {
            get { return _basePropertyDescriptor.PropertyType; }
        }

        public override void ResetValue(Object component)
        {
            _basePropertyDescriptor.ResetValue(component);
        }

        public override Boolean ShouldSerializeValue(Object component)
        {
            return _basePropertyDescriptor.ShouldSerializeValue(component);
        }

        public override void SetValue(Object component, Object value)
        {
            _basePropertyDescriptor.SetValue(component, value);
        }

        private ResourceManager ResourceManager
        {
            get
            {
                if (_resourceManager == null)
                {
                    // Built lazily once per descriptor from the component type's namespace and
                    // name plus "_lng".
                    var baseName = _basePropertyDescriptor.ComponentType.Namespace + "." + _basePropertyDescriptor.ComponentType.Name + "_lng";
                    _resourceManager = new ResourceManager(baseName, _basePropertyDescriptor.ComponentType.Assembly);
                }

                return _resourceManager;
            }
        }
    }
}
