namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// XML namespace of the client interface contracts (IQuanodorQuery and its data contracts).
  /// </summary>
  public static class Interface
  {
    public const string Namespace = "http://www.galtarix.com/quanodor/2016/07/07";
  }
}
