/*
 * Carries the endpoint type and service location used to build a document service.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector
{
    internal class TotalAgilityEndpointConfiguration
    {
        public TotalAgilityEndpointType EndpointType { get; set; }
        public string ServiceLocation { get; set; }
    }
}
