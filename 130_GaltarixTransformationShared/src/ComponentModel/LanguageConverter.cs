/*
 * Lets users pick a language by display name while the property stores the matching registry value
 * name. A list of (display name, stored name) pairs is built on first use and cached in the
 * converter instance. It starts with a default entry whose stored name is empty, then adds one
 * entry per value under the product's Languages registry key. GetStandardValues offers the display
 * names, and ConvertTo and ConvertFrom map each way through the same list. Values with no match go
 * to the base TypeConverter.
 */
namespace Galtarix.Transformation.Shared.ComponentModel
{
   using System;
   using System.Collections;
   using System.Collections.Generic;
   using System.ComponentModel;
   using System.Globalization;
   using System.Linq;
   using Galtarix.Transformation.Shared.Configuration;
   using Microsoft.Win32;

   public class LanguageConverter : TypeConverter
   {
      /// <summary>
      /// Item1 is the display name and Item2 the stored name; it stays null until Values is first
      /// read.
      /// </summary>
      private List<Tuple<string, string>> _values;

      public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
      {
         return true;
      }

      public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
      {
         return new StandardValuesCollection((ICollection)Values.Select(tuple => tuple.Item1).ToList());
      }

      public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
      {
         foreach (var language in Values)
         {
            // An empty stored value matches the default entry, so it shows as the default language
            // name.
            if (language.Item2 == value.ToString())
            {
               return language.Item1;
            }
         }

         return base.ConvertTo(context, culture, value, destinationType);
      }

      public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
      {
         foreach (var language in Values)
         {
            // The first match wins, so if two entries share a display name, the earlier one is
            // returned.
            if (language.Item1 == value.ToString())
            {
               return language.Item2;
            }
         }

         return base.ConvertFrom(context, culture, value);
      }

      private IEnumerable<Tuple<string, string>> Values
      {
         get
         {
            // The registry is read once per converter instance; later calls reuse the cached list.
            return _values ?? (_values = GetInstalledLanguages());
         }
      }

      private static List<Tuple<string, string>> GetInstalledLanguages()
      {
         var languages = new List<Tuple<string, string>>
         {
            new Tuple<string, string>(Configuration_lng.DefaultLanguage, string.Empty)
         };

         // Any registry error is swallowed and leaves whatever entries were already added, so at
         // least the default entry is always returned.
         try
         {
            var key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Galtarix\\Transformation\\4.0\\" + "Languages");
            if (key != null)
            {
               foreach (var valueName in key.GetValueNames())
               {
                  var displayName = key.GetValue(valueName).ToString();
                  // If the value has empty data, its name is shown instead; for example, a value
                  // "de" with empty data is listed as "de".
                  if (string.IsNullOrEmpty(displayName))
                  {
                     displayName = valueName;
                  }

                  languages.Add(new Tuple<string, string>(displayName, valueName));
               }

               key.Close();
            }
         }
         catch (Exception)
         {
         }

         return languages;
      }
   }
}
