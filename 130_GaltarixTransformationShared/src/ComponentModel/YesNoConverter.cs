/*
 * Shows boolean values, or integers 0 and 1, as localized "No" and "Yes" text and converts that
 * text back. The two strings are loaded on the first call that has a non-null context. They come
 * from a resource named after the class that declares the property, and are cached at index 0 for
 * No and index 1 for Yes. Without a context the cache stays null and BooleanConverter's behavior
 * is used instead.
 */
namespace Galtarix.Transformation.Shared.ComponentModel
{
   using System.Collections.Generic;
   using System.ComponentModel;
   using System.Globalization;
   using System.Resources;

   public class YesNoConverter : BooleanConverter
   {
      /// <summary>
      /// Once filled, the list is reused even if the same converter instance later serves a
      /// property on another class.
      /// </summary>
      private List<string> _values;

      public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, System.Type destinationType)
      {
         InitializeValues(context);

         if (_values == null)
         {
            return base.ConvertTo(context, culture, value, destinationType);
         }

         if (value is bool && destinationType == typeof(string))
         {
            // true maps to index 1 ("Yes") and false to index 0 ("No").
            return _values[(bool)value ? 1 : 0];
         }

         if (value is int && destinationType == typeof(string))
         {
            // The int is used directly as the index, so 0 gives "No" and 1 gives "Yes".
            return _values[(int)value];
         }

         return base.ConvertTo(context, culture, value, destinationType);
      }
      
      public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
      {
         InitializeValues(context);

         if (_values == null || context == null)
         {
            return base.ConvertFrom(context, culture, value);
         }
         
         var valueString = value as string;

         if (_values[0] == valueString)
         {
            // ChangeType fits the result to the property type, so a bool property gets false and
            // an int property gets 0.
            return System.Convert.ChangeType(false, context.PropertyDescriptor.PropertyType, System.Globalization.CultureInfo.InvariantCulture);
         }

         if (_values[1] == valueString)
         {
            return System.Convert.ChangeType(true, context.PropertyDescriptor.PropertyType, System.Globalization.CultureInfo.InvariantCulture);
         }

         // Text that matches neither localized string, such as "True", is handled by
         // BooleanConverter.
         return base.ConvertFrom(context, culture, value);
      }

      private void InitializeValues(ITypeDescriptorContext context)
      {
         if (_values != null || context == null)
         {
            return;
         }

         _values = new List<string>();

         // 'context.PropertyDescriptor.ComponentType' represents the class that this property is defined within.
         var resourceBaseName = context.PropertyDescriptor.ComponentType.Namespace + "." + context.PropertyDescriptor.ComponentType.Name + "_lng";
         // For example, a property declared on My.Ns.Settings reads its strings from the resource
         // "My.Ns.Settings_lng" in that class's assembly.
         var nm = new ResourceManager(resourceBaseName, context.PropertyDescriptor.ComponentType.Assembly);

         _values.Add(nm.GetString("No"));
         _values.Add(nm.GetString("Yes"));
      }
   }
}
