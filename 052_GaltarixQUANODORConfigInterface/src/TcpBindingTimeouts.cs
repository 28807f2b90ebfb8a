namespace Galtarix.QUANODOR.Global
{
  /// <summary>
  /// Timeouts in seconds for the net.tcp bindings of the client (query), configuration and streaming interfaces.
  /// </summary>
  public class TcpBindingTimeouts
  {
    public int ClientInterfaceReceiveTimeoutInSecs { get; set; }
    public int ClientInterfaceOpenTimeoutInSecs { get; set; }
    public int ClientInterfaceSendTimeoutInSecs { get; set; }
    public int ClientInterfaceCloseTimeoutInSecs { get; set; }

    public int ConfigInterfaceReceiveTimeoutInSecs { get; set; }
    public int ConfigInterfaceOpenTimeoutInSecs { get; set; }
    public int ConfigInterfaceSendTimeoutInSecs { get; set; }
    public int ConfigInterfaceCloseTimeoutInSecs { get; set; }

    public int StreamingInterfaceReceiveTimeoutInSecs { get; set; }
    public int StreamingInterfaceOpenTimeoutInSecs { get; set; }
    public int StreamingInterfaceSendTimeoutInSecs { get; set; }
    public int StreamingInterfaceCloseTimeoutInSecs { get; set; }
  }
}
