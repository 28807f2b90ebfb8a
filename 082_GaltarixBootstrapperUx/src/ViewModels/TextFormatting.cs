/*
 * String extensions that tidy message text for the UI, keeping line breaks, or for the log,
 * collapsing whitespace runs into single spaces.
 */
using System.Text.RegularExpressions;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public static class TextFormatting
  {
    public static string FormatMessageForUi(this string inputMessage)
    {
      var result = string.Empty;
      var lines = inputMessage.Split('\n');
      foreach (var line in lines)
      {
        result += line.Trim(new[] { ' ', '\t' }) + "\n";
      }

      // Example: "  a \n\tb\n" becomes "a\nb\n\n" before this trim and "a\nb" after.
      result = result.Trim(new[] { '\r', '\n' }); //remove \n at the end of the string

      return result;
    }

    public static string FormatMessageForLog(this string inputMessage)
    {
      var result = Regex.Replace(inputMessage, "\\s+|\\n+|\\r+|\\t+", " ", RegexOptions.Multiline);
      return result.Trim(new[] { ' ' });
    }
  }
}
