/*
 * Declares the void callback signature for handlers of Azure error events.
 */
using Galtarix.Reporting.Integration.DTO;

using Microsoft.Data.SqlClient;

namespace Galtarix.Reporting.Integration
{
    public delegate void AzureErrorEventHandler(AzureErrorEventArgs eventArgs);
}
