/*
 * Category attribute whose text is looked up in resources named after the owning component type
 * plus "_lng", with the plain category name as fallback. PropertyDescriptor must be set before the
 * category is first localized, because the resource manager is built from it;
 * GlobalizedPropertyDescriptor sets it when its Attributes are read.
 */
using System;
using System.ComponentModel;
using System.Resources;

namespace Galtarix.Transformation.Shared.ComponentModel
{
    [AttributeUsage(AttributeTargets.Property)]
    public class GlobalizedCategoryAttribute : CategoryAttribute
    {
        private ResourceManager _resourceManager;

        public GlobalizedCategoryAttribute()
        {
        }

        public GlobalizedCategoryAttribute(string category)
            : base(category)
        {
        }

        internal PropertyDescriptor PropertyDescriptor { get; set; }

        protected override string GetLocalizedString(string value)
        {
            return ResourceManager.GetString(value) ?? base.GetLocalizedString(value);
        }

        private ResourceManager ResourceManager
        {
            get
            {
                if (_resourceManager == null)
                {
                    // For a type Foo.Settings the base name is "Foo.Settings_lng", searched in
                    // that type's assembly.
                    var baseName = PropertyDescriptor.ComponentType.Namespace + "." + PropertyDescriptor.ComponentType.Name + "_lng";
                    _resourceManager = new ResourceManager(baseName, PropertyDescriptor.ComponentType.Assembly);
                }

                return _resourceManager;
            }
        }
    }
}
