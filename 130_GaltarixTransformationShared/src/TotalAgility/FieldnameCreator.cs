/*
 * Turns a name into a unique field name. Non-word characters become "_", and underscores are added
 * in front until the name is not in fields and FieldnameChecker accepts it. For example, "No."
 * becomes "No_", then "_No_".
 */
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace Galtarix.Transformation.Shared.TotalAgility
{
  public static class FieldnameCreator
  {
    public static string GetUniqueFieldname(string name, IList<string> fields)
    {
      string uniqueName;
      var counter = 0;

      var result = Regex.Replace(name, @"\W", "_");
      do
      {
        uniqueName = string.Join("", Enumerable.Repeat('_', counter++)) + result;
      } while (fields.Any(field => field == uniqueName) || !FieldnameChecker.IsAcceptableName(uniqueName));

      return uniqueName;
    }
  }
}
