using System.Text.RegularExpressions;

namespace Galtarix.Transformation.Shared.TotalAgility
{
  public static class FieldnameChecker
  {
    /// <summary>
    /// A name is acceptable when it holds only letters, digits and underscores and does not start
    /// with a digit, so "_1st" passes while "1st", "Invoice No." and "" do not.
    /// </summary>
    public static bool IsAcceptableName(string name)
    {
      return Regex.IsMatch(name, @"^(?!\d)\w+\z");
    }
  }
}
