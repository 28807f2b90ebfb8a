/*
 * An empty TypeConverter subclass that inherits all of its conversion behavior from TypeConverter.
 */
namespace Galtarix.Transformation.Shared.ComponentModel
{
   using System.ComponentModel;

   public class ReadOnlyConverter : TypeConverter
   {
   }
}
