/*
 * Internal contract that, given a session and a resource identity, returns that resource's working
 * category identity.
 */
using Agility.Sdk.Model.Categories;
using Agility.Sdk.Model.Resources;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    internal interface IResourceService : IWrappingService
    {
        CategoryIdentity GetWorkingCategory(string sessionId, ResourceIdentity resourceIdentity);

    }
}
