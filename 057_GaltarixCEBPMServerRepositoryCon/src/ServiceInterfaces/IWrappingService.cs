/*
 * Shared base that sets the service location for each wrapping service interface.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IWrappingService
    {
        void SetServiceLocation(string serviceLocation);
    }
}
