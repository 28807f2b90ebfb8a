/*
 * Before converting input to an Int32, asks the edited object to validate it when that object
 * implements IValidatableObject. The pending value goes to Validate through the ValidationContext
 * items, keyed by the property name, with the target type stored under typeof(Type). A result with
 * a non-empty message stops the conversion with an ApplicationException. Otherwise Int32Converter
 * converts as usual.
 */
namespace Galtarix.Transformation.Shared.ComponentModel
{
   using System;
   using System.Collections.Generic;
   using System.ComponentModel;
   using System.ComponentModel.DataAnnotations;
   using System.Globalization;
   using System.Linq;

   public class ValidatingInt32Converter : Int32Converter
   {
      public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
      {
         var validatableInstance = context != null ? context.Instance as IValidatableObject : null;
         if (validatableInstance != null)
         {
            var items = new Dictionary<object, object>();
            // The value is still unconverted here, so Validate checks the raw input and not a
            // parsed number.
            items[context.PropertyDescriptor.Name] = value;
            items[typeof(Type)] = typeof(Int32);

            var ctx = new ValidationContext(context.Instance, null, items)
            {
               MemberName = context.PropertyDescriptor.Name
            };

            var validationResults = validatableInstance.Validate(ctx);
            // The results are materialized once so they are not enumerated again below.
            IList<ValidationResult> list = validationResults as IList<ValidationResult> ?? validationResults.ToList();
            if (list.Any())
            {
               foreach (var valRes in list)
               {
                  if (!String.IsNullOrEmpty(valRes.ErrorMessage))
                  {
                     // The first result with a message wins; results with empty messages never
                     // block the conversion.
                     throw new ApplicationException(valRes.ErrorMessage);
                  }
               }
            }
         }
         return base.ConvertFrom(context, culture, value);
      }
   }
}
