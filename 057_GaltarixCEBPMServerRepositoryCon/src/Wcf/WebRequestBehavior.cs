/*
 * Client endpoint behavior that adds a WebRequestMessageInspector to each client runtime it is
 * applied to. The inspector is keyed by the endpoint address without its last path segment. The
 * service-side hooks do nothing.
 */
using System;
using System.ServiceModel.Configuration;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System.ServiceModel.Channels;
using System.Xml.XPath;

namespace Galtarix.CEBPM.Server.Repository.Connector.Wcf
{
    public class WebRequestBehavior : IEndpointBehavior
    {
        public void ApplyClientBehavior(ServiceEndpoint endpoint, ClientRuntime clientRuntime)
        {
            if (clientRuntime != null)
            {
                var address = endpoint.Address.Uri.AbsoluteUri;
                clientRuntime.MessageInspectors.Add(new WebRequestMessageInspector(address.Substring(0, address.LastIndexOf("/", StringComparison.InvariantCultureIgnoreCase))));
            }
        }
        /// <summary>
        /// This behavior does nothing on the service side, adds no binding parameters and performs
        /// no validation.
        /// </summary>
        public void ApplyDispatchBehavior(ServiceEndpoint endpoint, EndpointDispatcher endpointDispatcher) { }

        public void AddBindingParameters(ServiceEndpoint endpoint, BindingParameterCollection bindingParameters) { }

        public void Validate(ServiceEndpoint endpoint) { }
    }

}
