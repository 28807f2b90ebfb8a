/*
 * OnPremises and Local are aliases of OnPremise, value 0, and Azure is 1.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector
{
    internal enum TotalAgilityEndpointType
    {
        OnPremise = 0,
        Azure = 1,
        OnPremises = OnPremise,
        Local = OnPremise
    }
}
