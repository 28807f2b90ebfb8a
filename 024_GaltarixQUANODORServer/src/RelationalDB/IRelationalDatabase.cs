using System;
using System.Collections.Generic;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Server.RelationalDB
{
    /// <summary>
    /// A relational source that a database is imported from: its servers, databases, tables, views and stored
    /// procedures, a preview, a dump of its data to a text file, and whether it changed.
    /// </summary>
    internal interface IRelationalDatabase
    {
        List<string> SearchServerInNetwork(eRelationalServerType Type);

        List<string> GetDatabases(RelationalConnectionObject ConnectionObject);

        List<string> GetTablesAndViewsAndStoredProcedure(RelationalConnectionObject ConnectionObject);

        List<string> GetOnlyStoredProcedure(RelationalConnectionObject ConnectionObject);

        List<List<string>> GetPreview(RelationalConnectionObject ConnectionObject);

        bool CreateFileDump(RelationalConnectionObject connectionObject, string targetPath, out long importCounter, ref bool cancelImport);

        bool DatabaseHasChanged(RelationalConnectionObject connectionObject, DateTime lastChanges);
    }
}
