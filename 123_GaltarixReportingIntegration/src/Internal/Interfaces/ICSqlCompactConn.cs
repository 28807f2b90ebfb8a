/*
 * Connection-level table handling: reconnect and disconnect, create and drop tables, name temp
 * tables by int id, optionally from a base table, and check whether writing is allowed.
 */
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.Internal.Interfaces
{
  interface ICSqlCompactConn
  {
    string ProcessTable { get; }
    List<string> PolledTables { get; }
    List<string> OrphanedTables { get; }

    void Reconnect();
    void Disconnect();

    bool CreateTable(string tabName);
    void DropTable(string tabName);
    void DropTempTable(int id);
    string GetTempTableName(int id);
    string GetTempTableName(string baseTable, int id);
    bool DbWriteAllowed();
  }
}
