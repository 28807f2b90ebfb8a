/*
 * Each property fetches one string value from the local machine Logging key through the shared
 * RegistryAccessor and turns it into a path, a number or a level, so a change in the registry
 * shows on the next read. The singleton keeps no state of its own, and every value passes through
 * Read.
 */
using System;
using Galtarix.Transformation.Shared.Registry;

namespace Galtarix.Transformation.Shared.Configuration
{
  /// <summary>
  /// Logging settings of the Transformation modules, read from the values of
  /// HKEY_LOCAL_MACHINE\SOFTWARE\Galtarix\Transformation\4.0\Logging on every access. A missing or
  /// unreadable value gives the default: no log path, 30 purge days, level Info.
  /// </summary>
  public class Configuration
  {
    private const string LoggingKey = @"SOFTWARE\Galtarix\Transformation\4.0\Logging";

    private static readonly Configuration _instance = new Configuration();

    public static Configuration Instance
    {
      get { return _instance; }
    }

    public string AppLogFilePath
    {
      get { return Read("AppLogFilePath", string.Empty); }
    }

    public int PurgeDays
    {
      get
      {
        int purgeDays;
        // The empty default makes a missing value fail the parse and give 30, while a stored "0"
        // or "-5" parses and is returned unchanged.
        return int.TryParse(Read("PurgeDays", string.Empty), out purgeDays) ? purgeDays : 30;
      }
    }

    public LogLogLevel LogLevelServer
    {
      get { return ReadLogLevel("LogLevelServer"); }
    }

    public LogLogLevel LogLevelDocReview
    {
      get { return ReadLogLevel("LogLevelDocReview"); }
    }

    public LogLogLevel LogLevelValidation
    {
      get { return ReadLogLevel("LogLevelValidation"); }
    }

    public LogLogLevel LogLevelVerification
    {
      get { return ReadLogLevel("LogLevelVerification"); }
    }

    public LogLogLevel LogLevelCorrection
    {
      get { return ReadLogLevel("LogLevelCorrection"); }
    }

    public LogLogLevel LogLevelKBLS
    {
      get { return ReadLogLevel("LogLevelKBLS"); }
    }

    private static LogLogLevel ReadLogLevel(string valueName)
    {
      LogLogLevel logLevel;
      // The parse ignores case, so "debug" gives Debug; a missing value reaches TryParse as an
      // empty string and falls back to Info.
      return Enum.TryParse(Read(valueName, string.Empty), true, out logLevel) ? logLevel : LogLogLevel.Info;
    }

    private static string Read(string valueName, string defaultValue)
    {
      return RegistryAccessor.Instance.GetValue(eRegistryRoot.LocalMachine, LoggingKey, valueName, defaultValue);
    }
  }
}
