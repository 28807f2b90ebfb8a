using System.Configuration;

namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// Client interface binding timeouts (in seconds) from the appSettings of the config file; a missing or
  /// invalid value gives the default.
  /// </summary>
  public static class TcpBindingConfigFileSettings
  {
    public static int GetClientInterfaceTcpBindingReceiveTimeoutInSecsOrSetDefault(int defaultValue)
    {
      return Read("ClientInterfaceTcpBindingReceiveTimeoutInSecs", defaultValue);
    }

    public static int GetClientInterfaceTcpBindingOpenTimeoutInSecsOrSetDefault(int defaultValue)
    {
      return Read("ClientInterfaceTcpBindingOpenTimeoutInSecs", defaultValue);
    }

    public static int GetClientInterfaceTcpBindingSendTimeoutInSecsOrSetDefault(int defaultValue)
    {
      return Read("ClientInterfaceTcpBindingSendTimeoutInSecs", defaultValue);
    }

    public static int GetClientInterfaceTcpBindingCloseTimeoutInSecsOrSetDefault(int defaultValue)
    {
      return Read("ClientInterfaceTcpBindingCloseTimeoutInSecs", defaultValue);
    }

    private static int Read(string key, int defaultValue)
    {
      int value;
      return int.TryParse(ConfigurationManager.AppSettings[key], out value) ? value : defaultValue;
    }
  }
}
