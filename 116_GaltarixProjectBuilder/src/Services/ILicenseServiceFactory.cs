/*
 * Declares a factory whose Create method returns an ILicenseService.
 */
using Galtarix.ProjectBuilder.Core.Services;

namespace Galtarix.ProjectBuilder.Services
{
    public interface ILicenseServiceFactory
    {
        ILicenseService Create();
    }
}
