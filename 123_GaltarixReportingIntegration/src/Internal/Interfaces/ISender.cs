/*
 * A sender exposes an enabled flag and its app, tenant and environment. SendBulk is overloaded for
 * insert and delete packet lists, and Ping is separate.
 */
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.Internal.Interfaces
{
  internal interface ISender
  {
    bool IsEnabled { get; }
    string AppId { get; }
    string TenantCode { get; }
    string EnvironmentName { get; }
    void SendBulk(List<InsertPackedData> packedDatalist);
    void SendBulk(List<DeletePackedData> packedDatalist);
    void Ping();
  }
}
