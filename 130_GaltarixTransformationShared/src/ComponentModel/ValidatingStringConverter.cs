/*
 * Runs the edited object's own IValidatableObject validation on a proposed string before
 * StringConverter converts it. The candidate value and the target type String reach Validate
 * through the context items, and MemberName names the property being set. Any result with a
 * non-empty error message is raised as an ApplicationException. If there is no context, or the
 * instance is not validatable, conversion goes ahead without any check.
 */
namespace Galtarix.Transformation.Shared.ComponentModel
{
   using System;
   using System.Collections.Generic;
   using System.ComponentModel;
   using System.ComponentModel.DataAnnotations;
   using System.Globalization;
   using System.Linq;

   public class ValidatingStringConverter : StringConverter
   {
      public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
      {
         var validatableInstance = context != null ? context.Instance as IValidatableObject : null;
         if (validatableInstance != null)
         {
            var items = new Dictionary<object, object>();
            // The value is keyed by property name, so Validate can look up the pending value
            // before it is assigned.
            items[context.PropertyDescriptor.Name] = value;
            items[typeof(Type)] = typeof(String);

            var ctx = new ValidationContext(context.Instance, null, items)
            {
               MemberName = context.PropertyDescriptor.Name
            };

            var validationResults = validatableInstance.Validate(ctx);
            // This avoids enumerating a lazy result sequence twice, once for Any and once for the
            // loop.
            IList<ValidationResult> list = validationResults as IList<ValidationResult> ?? validationResults.ToList();
            if (list.Any())
            {
               foreach (var valRes in list)
               {
                  if (!String.IsNullOrEmpty(valRes.ErrorMessage))
                  {
                     // Only the first non-empty message is reported.
                     throw new ApplicationException(valRes.ErrorMessage);
                  }
               }
            }
         }
         return base.ConvertFrom(context, culture, value);
      }
   }
}
