/*
 * Forwards source control calls to the TotalAgility SDK source control service: listing working
 * folders, and checking out, undoing checkout or checking in an item. Each runs inside a
 * TotalAgilitySdkEndpointReplacer.Use scope with the location stored by SetServiceLocation, which
 * is null until that method is called.
 */
using System.ServiceModel.Channels;
using Agility.Sdk.Model.Server;
using Agility.Sdk.Model.SourceControl;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    public class SourceControlService : TotalAgility.Sdk.SourceControlService, ServiceInterfaces.ISourceControlService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public SourceControlService(Binding binding) : base(binding) { }

        public SourceControlService() { }

        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }

        public StringCollection GetWorkingFolders(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetWorkingFolders(sessionId);
            }
        }

        /// <summary>
        /// checkoutAssociatedItems is forwarded as given; the wrapper does not enumerate associated
        /// items itself.
        /// </summary>
        public void CheckoutItem(string sessionId, SourceControlItem item, bool checkoutAssociatedItems)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.CheckoutItem(sessionId, item, checkoutAssociatedItems);
            }
        }

        /// <summary>
        /// force goes straight to the base undo call.
        /// </summary>
        public void UndoCheckoutItem(string sessionId, SourceControlItem item, bool force)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.UndoCheckoutItem(sessionId, item, force);
            }
        }

        /// <summary>
        /// The checkin options object reaches the base unchanged; no checkout state is verified
        /// here.
        /// </summary>
        public void CheckinItem(string sessionId, SourceControlItem item, CheckinOptions checkinOptions)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.CheckinItem(sessionId, item, checkinOptions);
            }
        }
    }
}
