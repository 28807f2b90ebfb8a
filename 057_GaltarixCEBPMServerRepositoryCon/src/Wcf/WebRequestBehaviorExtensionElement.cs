/*
 * Configuration element that lets WCF config files attach WebRequestBehavior to an endpoint.
 */
using System;
using System.ServiceModel.Configuration;

namespace Galtarix.CEBPM.Server.Repository.Connector.Wcf
{
    public class WebRequestBehaviorExtensionElement : BehaviorExtensionElement
    {
        public override Type BehaviorType
        {
            get { return typeof(WebRequestBehavior); }
        }
        protected override object CreateBehavior()
        {
            return new WebRequestBehavior();
        }
    }

}
