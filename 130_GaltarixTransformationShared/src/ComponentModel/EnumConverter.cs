/*
 * Type converter that shows enum members by their DescriptionAttribute text and parses either that
 * text or the member name back. ConvertTo expects a defined member of the enum; a member without a
 * description is shown by its name.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;

namespace Galtarix.Transformation.Shared.ComponentModel
{
    public class EnumConverter : System.ComponentModel.EnumConverter
    {
        private readonly Type _enumType;

        public EnumConverter(Type type)
            : base(type)
        {
            _enumType = type;
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destType)
        {
            return destType == typeof(string);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destType)
        {
            var fieldInfo = _enumType.GetField(Enum.GetName(_enumType, value));
            var descriptionAttribute = (DescriptionAttribute)Attribute.GetCustomAttribute(fieldInfo, typeof(DescriptionAttribute));

            return descriptionAttribute == null ? value.ToString() : descriptionAttribute.Description;
        }

        public override bool CanConvertFrom(ITypeDescriptorContext context, Type srcType)
        {
            return srcType == typeof(string);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            foreach (var fieldInfo in _enumType.GetFields())
            {
                var descriptionAttribute = (DescriptionAttribute)Attribute.GetCustomAttribute(fieldInfo, typeof(DescriptionAttribute));

                // Description matching is exact and case-sensitive; when nothing matches,
                // Enum.Parse tries the member name and throws on unknown text. With Fast described
                // as "Quick mode", both "Quick mode" and "Fast" give Fast.
                if (descriptionAttribute != null && (string)value == descriptionAttribute.Description)
                {
                    return Enum.Parse(_enumType, fieldInfo.Name);
                }
            }

            return Enum.Parse(_enumType, (string)value);
        }
    }
}
