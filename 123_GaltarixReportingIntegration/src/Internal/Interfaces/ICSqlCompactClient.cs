/*
 * Local message storage: stores lists of packed messages per thread, takes a bulk by app id and
 * table id, and releases a record count with a flag for whether sending succeeded.
 */
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.Internal.Interfaces
{
  internal interface ICSqlCompactClient
  {
    void CreateTable(int idx);
    void EmptyTempTables(string destTable);
    void Close();
    bool IsConnected();
    void StoreBulkMessages(List<PackedData> listPacketData, int myThreadId);
    bool TakeBulk2(string appId, List<PackedData> listPacketData, string tabId);
    void ReleaseBulk(int numRecords, bool sentOk, string tabId);
  }
}
