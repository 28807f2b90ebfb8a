// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): the service
// under which the designer's locator view (116) registers itself.
using Galtarix.Shared.WPF.Services;

namespace Galtarix.Locator
{
    /// <summary>
    /// The designer's service that shows the dialog of the selected locator.
    /// </summary>
    public interface ILocatorDialogService : IService
    {
    }
}
