/*
 * Delegate signature taking a sender plus DocumentRemovedFromFilteredCollectionArgs, for
 * subscribers to that removal event.
 */
using Galtarix.Transformation.EventArgs;

namespace Galtarix.Transformation.EventHandler
{
    public delegate void DocumentRemovedFromFilteredCollectionEventHandler(object sender, DocumentRemovedFromFilteredCollectionArgs eventArgs);
}
