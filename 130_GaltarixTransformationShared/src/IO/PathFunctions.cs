using System;
using System.IO;

namespace Galtarix.Transformation.Shared.IO
{
  /// <summary>
  /// Provides methods for path related methods.
  /// </summary>
  public class PathFunctions
  {
    /// <summary>
    /// Determines if a path is relative.
    /// </summary>
    /// <param name="path">The path to investigate.</param>
    /// <returns>True if the path is relative/False otherwise.</returns>
    public static bool IsRelativePath(string path)
    {
      return !IsAbsolutePath(path);
    }

    /// <summary>
    /// Determines if a path is absolute.
    /// </summary>
    /// <param name="path">The path to investigate.</param>
    /// <returns>True if the path is absolute/False otherwies.</returns>
    public static bool IsAbsolutePath(string path)
    {
      // Path.IsPathRooted also accepts drive-relative forms such as C:file and root-relative forms
      // such as \dir, so both count as absolute here and never as relative.
      return Path.IsPathRooted(path);
    }

    /// <summary>
    /// Determines if a path refers to a network drive.
    /// </summary>
    /// <param name="path">The path to investigate.</param>
    /// <returns>True if the path refers to a network drive/False otherwise.</returns>
    public static bool IsNetworkDrive(string path)
    {
      // UNC paths are not drives
      var directorySeparatorChar = Path.DirectorySeparatorChar;
      // This test must run before DriveInfo, because DriveInfo throws for a path that starts with
      // two separators, such as \\server\share.
      var directorySeparator = System.Convert.ToString(directorySeparatorChar);
      if (path.StartsWith(directorySeparator + directorySeparator))
        return false;

      var isNetworkDrive = false;
      // Any path that DriveInfo cannot parse returns false instead of throwing to the caller.
      try 
      {
        var driveInfo = new DriveInfo(path);
        // DriveInfo looks only at the root, so Z:\docs\a.tif is judged by the type of drive Z.
        isNetworkDrive = driveInfo.DriveType == DriveType.Network;
      }
      catch (Exception)
      {
      }
      return isNetworkDrive;
    }
  }
}
