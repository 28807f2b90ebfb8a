using System.IO;
using System.Linq;

namespace Galtarix.Transformation.Shared.IO
{
  /// <summary>
  /// Provides utilities for validating file and path names.
  /// </summary>
  public class NameChecker
  {
    /// <summary>
    /// The characters that are reserved for use and that cannot be used in filenames.
    /// </summary>
    public static readonly char[] InvalidFilenameCharacters = { '\\', '/', ':', 
                                                                '*', '?', '"', '<', 
                                                                '>', '|' };

    /// <summary>
    /// The characters that are reserved for use and that cannot be used in paths.
    /// </summary>
    public static readonly char[] InvalidPathCharacters = { '/', 
                                                            '*', '?', '"', '<', 
                                                            '>', '|' };

    /// <summary>
    /// Determines if a filename only contains legal characters.
    /// </summary>
    /// <param name="filename">The filename to verify.</param>
    /// <returns>True if the filename contains legal characters/False otherwise.</returns>
    public static bool IsValidFilename(string filename)
    {
      // The platform's invalid file name set also includes control characters, so a tab or newline
      // inside the name fails the check as well.
      char[] invalidFilenameCharacters = Path.GetInvalidFileNameChars();
                  
      // An empty name passes because it contains nothing to reject. A null name throws here and
      // does not return false.
      return invalidFilenameCharacters.All(invalidFilenameCharacter => !filename.Contains(invalidFilenameCharacter));        
    }

    /// <summary>
    /// Determines if a path only contains legal characters.
    /// </summary>
    /// <param name="filename">The path to verify.</param>
    /// <returns>True if the path contains legal characters/False otherwise.</returns>
    public static bool IsValidPath(string filename)
    {
      // Separators and the drive colon are not in this set, so a full path such as C:\in\scan.tif
      // passes.
      char[] invalidPathCharacters = Path.GetInvalidPathChars();
      // An empty path passes. A null path throws here and does not return false.
      return invalidPathCharacters.All(invalidPathCharacter => !filename.Contains(invalidPathCharacter));        
    }
  }
}
