/*
 * Base class that makes its subclasses describe themselves to TypeDescriptor with localized
 * property names, descriptions and categories. The ICustomTypeDescriptor members other than
 * GetProperties delegate to TypeDescriptor with noCustomTypeDesc set to true, which reads the real
 * type instead of calling back into this object. GetProperties instead wraps each property in a
 * GlobalizedPropertyDescriptor. Validate supplies an empty result for subclasses to override.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace Galtarix.Transformation.Shared.ComponentModel
{
    public class GlobalizedObject : ICustomTypeDescriptor, IValidatableObject
    {
        /// <summary>
        /// One cache serves both GetProperties overloads and is built on the first call of either.
        /// </summary>
        private PropertyDescriptorCollection _globalizedPropertyDescriptors;

        public string GetClassName()
        {
            return TypeDescriptor.GetClassName(this, true);
        }

        public AttributeCollection GetAttributes()
        {
            return TypeDescriptor.GetAttributes(this, true);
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
            return TypeDescriptor.GetDefaultProperty(this, true);
        }

        public object GetEditor(System.Type editorBaseType)
        {
            return TypeDescriptor.GetEditor(this, editorBaseType, true);
        }

        public EventDescriptorCollection GetEvents(System.Attribute[] attributes)
        {
            return TypeDescriptor.GetEvents(this, attributes, true);
        }

        public EventDescriptorCollection GetEvents()
        {
            return TypeDescriptor.GetEvents(this, true);
        }

        public PropertyDescriptorCollection GetProperties(System.Attribute[] attributes)
        {
            // Once built, the cache is returned whatever filter is passed later, so the attributes
            // given on the first call decide which properties every later caller sees.
            if (_globalizedPropertyDescriptors == null)
            {
                var baseProperties = TypeDescriptor.GetProperties(this, attributes, true);
                // Passing null gives an empty, writable collection to add the wrappers to.
                _globalizedPropertyDescriptors = new PropertyDescriptorCollection(null);
                foreach (PropertyDescriptor baseProperty in baseProperties)
                {
                    _globalizedPropertyDescriptors.Add(new GlobalizedPropertyDescriptor(baseProperty));
                }
            }

            return _globalizedPropertyDescriptors;
        }

        public PropertyDescriptorCollection GetProperties()
        {
            if (_globalizedPropertyDescriptors == null)
            {
                var baseProperties = TypeDescriptor.GetProperties(this, true);
                _globalizedPropertyDescriptors = new PropertyDescriptorCollection(null);
                foreach (PropertyDescriptor baseProperty in baseProperties)
                {
                    _globalizedPropertyDescriptors.Add(new GlobalizedPropertyDescriptor(baseProperty));
                }
            }

            return _globalizedPropertyDescriptors;
        }

        public object GetPropertyOwner(PropertyDescriptor propertyDescriptor)
        {
            // Every property belongs to this object itself, so property reads and writes target it
            // directly.
            return this;
        }

        /// <summary>
        /// Reports no errors; subclasses override it to add their own checks.
        /// </summary>
        public virtual IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            return new List<ValidationResult>();
        }
    }
}
