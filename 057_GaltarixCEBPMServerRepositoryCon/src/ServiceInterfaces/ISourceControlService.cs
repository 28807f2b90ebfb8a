/*
 * Declares session-scoped source-control calls: checkout, undo checkout and check-in of a
 * SourceControlItem, plus listing working folders as a StringCollection.
 */
using Agility.Sdk.Model.Server;
using Agility.Sdk.Model.SourceControl;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface ISourceControlService : IWrappingService
    {
        StringCollection GetWorkingFolders(string sessionId);

        void CheckoutItem(string sessionId, SourceControlItem item, bool checkoutAssociatedItems);

        void UndoCheckoutItem(string sessionId, SourceControlItem item, bool force);

        void CheckinItem(string sessionId, SourceControlItem item, CheckinOptions checkinOptions);

    }
}
