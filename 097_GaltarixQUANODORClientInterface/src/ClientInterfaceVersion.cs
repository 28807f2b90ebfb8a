namespace Galtarix.QUANODOR.ClientInterface
{
  // See more here: https://learn.microsoft.com/en-us/dotnet/api/system.version?view=net-9.0
  public class ClientInterfaceVersion
  {
    public ClientInterfaceVersion()
    {
    }

    // The version contains major and minor numbers, in this format: "Major.Minor". Minimal version is "0.0", maximum version is "2,147,483,647.2,147,483,647".
    private const int Major = 1;
    private const int Minor = 2;
    
    public static System.Version Value = new System.Version(Major, Minor);
  }
}
