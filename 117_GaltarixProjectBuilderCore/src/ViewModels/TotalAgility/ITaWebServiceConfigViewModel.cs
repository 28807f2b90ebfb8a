/*
 * Service contract that tests a given ConnectionInfo and reports the outcome as a bool.
 */
using Galtarix.Shared.WPF.Services;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility
{
    public interface ITaWebServiceConfigViewModel : IService
    {

        bool TestConnection(ConnectionInfo connectionToTest);
    }
}
