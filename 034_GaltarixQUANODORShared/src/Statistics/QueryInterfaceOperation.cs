/*
 * Numbers the query interface's operations with explicit values from 0 to 14, so each operation
 * keeps its integer even if members are reordered.
 */
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    public enum QueryInterfaceOperation
    {
        Search = 0,
        ValidationSearch = 1,
        GetRecordSplitLine = 2,
        GetRecordLine = 3,
        GetRecordLines = 4,
        Ping = 5,
        GetServerRole = 6,
        GetServerClientInterfaceVersion = 7,
        GetSearchServerStatus = 8,
        GetDatabaseHash = 9,
        GetAvailableDatabases = 10,
        GetFirstRecordLines = 11,
        GetDatabaseProperties = 12,
        GetServerType = 13,
        /// <summary>
        /// A new member needs the next free value, 15, so that it does not share a number with an
        /// existing operation.
        /// </summary>
        LogMessage = 14
    }
}
