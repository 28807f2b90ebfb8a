using System.Diagnostics;
using System.Reflection;

namespace Galtarix.Version.TotalAgility
{
  /// <summary>
  ///     Static class to read the file version info and return Product version
  /// </summary>
  public static class VersionInfo
  {
    /// <summary>
    ///     Galtarix version
    /// </summary>
    private static string _galtarixVersion;

    /// <summary>
    ///     Galtarix 3Digit version
    /// </summary>
    private static string _galtarix3DigitVersion;

    /// <summary>
    ///     Galtarix 2Digit version major minor
    /// </summary>
    private static string _galtarixMajorMinor;

    /// <summary>
    ///     Legal copyright text
    /// </summary>
    private static string _legalCopyright;

    /// <summary>
    ///     Galtarix product version
    /// </summary>
    public static string GaltarixVersion
    {
      get
      {
        if (_galtarixVersion != null)
        {
          return _galtarixVersion;
        }

        // ProductVersion comes from this library's own file metadata, not from the calling
        // assembly. It can be null, and in that case the value is read again on the next call.
        _galtarixVersion = FileVersionInfo
          .GetVersionInfo(Assembly.GetAssembly(typeof(VersionInfo)).Location).ProductVersion;

        return _galtarixVersion;
      }
    }

    /// <summary>
    ///     Galtarix product version 3Digit (1.0.0)
    /// </summary>
    public static string Galtarix3DigitVersion
    {
      get
      {
        if (_galtarix3DigitVersion != null)
        {
          return _galtarix3DigitVersion;
        }

        string[] versionParts = GaltarixVersion.Split('.');
        _galtarix3DigitVersion = versionParts[0] + "." + versionParts[1] + "." + versionParts[2];

        return _galtarix3DigitVersion;
      }
    }

    /// <summary>
    ///     Galtarix product major and minor version 2Digit (1.0)
    /// </summary>
    public static string ProductMajorMinor
    {
      get
      {
        if (_galtarixMajorMinor != null)
        {
          return _galtarixMajorMinor;
        }

        string[] versionParts = GaltarixVersion.Split('.');
        _galtarixMajorMinor = versionParts[0] + "." + versionParts[1];

        return _galtarixMajorMinor;
      }
    }

    /// <summary>
    ///     Galtarix legal copyright text
    /// </summary>
    public static string LegalTextShort
    {
      get
      {
        if (!string.IsNullOrEmpty(_legalCopyright))
        {
          return _legalCopyright;
        }

        _legalCopyright = FileVersionInfo
          .GetVersionInfo(Assembly.GetAssembly(typeof(VersionInfo)).Location).LegalCopyright;

        return _legalCopyright;
      }
    }
  }
}
