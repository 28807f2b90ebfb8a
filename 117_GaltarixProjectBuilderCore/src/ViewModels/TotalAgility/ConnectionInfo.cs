namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility
{
    /// <summary>
    /// A repository web service connection to test (ITaWebServiceConfigViewModel.TestConnection).
    /// </summary>
    public class ConnectionInfo
    {
    }
}
