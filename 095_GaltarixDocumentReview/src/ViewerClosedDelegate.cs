/*
 * Handler signature for viewer-closed events, passing cancellable CancelEventArgs to subscribers.
 */
using System.ComponentModel;

namespace Galtarix.DocumentReview
{
    public delegate void ViewerClosedDelegate(object sender, CancelEventArgs e);
}
