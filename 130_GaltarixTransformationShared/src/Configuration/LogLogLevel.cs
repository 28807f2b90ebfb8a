namespace Galtarix.Transformation.Shared.Configuration
{
  /// <summary>
  /// Log level of a module as the configuration stores it; the names match the loggers' levels.
  /// </summary>
  public enum LogLogLevel
  {
    Error,
    Warning,
    Info,
    Debug
  }
}
