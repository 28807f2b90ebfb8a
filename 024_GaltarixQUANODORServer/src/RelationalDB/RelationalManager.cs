/*
 * Routes each relational operation to a connector chosen by server type and creates a new
 * connector on every call, so no connector state carries over between calls. Every method except
 * SearchServerInNetwork takes the type from the connection object. Return values and out and ref
 * arguments pass through unchanged. AreDriversInstalled checks only whether the Oracle provider
 * can be loaded.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using Galtarix.QUANODOR.Global;
using Oracle.DataAccess.Client;

namespace Galtarix.QUANODOR.Server.RelationalDB
{
    /// <summary>
    /// Hands each relational call to the connector of the connection's server type: SQL Server, Oracle, ODBC, or
    /// the connector that supports none.
    /// </summary>
    internal class RelationalManager
    {
        /// <summary>
        /// Any type not matched here, including a value outside the enum, goes to
        /// RelationalCommunicationOthers.
        /// </summary>
        private static IRelationalDatabase GetConnector(eRelationalServerType type)
        {
            switch (type)
            {
                case eRelationalServerType.MSSql:
                    return new RelationalCommunicationMsSql();
                case eRelationalServerType.Oracle:
                    return new RelationalCommunicationOracle();
                case eRelationalServerType.ODBC:
                    return new RelationalCommunicationOdbc();
                default:
                    return new RelationalCommunicationOthers();
            }
        }

        internal List<string> SearchServerInNetwork(eRelationalServerType type)
        {
            // The same type value both selects the connector and is passed on to its method.
            return GetConnector(type).SearchServerInNetwork(type);
        }

        internal List<string> GetDatabases(RelationalConnectionObject connectionObject)
        {
            return GetConnector(connectionObject.Type).GetDatabases(connectionObject);
        }

        internal List<string> GetTablesAndViewsAndStoredProcedure(RelationalConnectionObject connectionObject)
        {
            return GetConnector(connectionObject.Type).GetTablesAndViewsAndStoredProcedure(connectionObject);
        }

        internal List<string> GetStoredProcedure(RelationalConnectionObject connectionObject)
        {
            return GetConnector(connectionObject.Type).GetOnlyStoredProcedure(connectionObject);
        }

        internal List<List<string>> GetPreview(RelationalConnectionObject connectionObject)
        {
            return GetConnector(connectionObject.Type).GetPreview(connectionObject);
        }

        internal bool CreateDatabaseDumpFile(RelationalConnectionObject connectionObject, string targetPath, out long importCounter, ref bool cancelImport)
        {
            // The out and ref arguments pass the caller's own variables straight through to the
            // connector, so cancelImport and importCounter are the caller's storage.
            return GetConnector(connectionObject.Type).CreateFileDump(connectionObject, targetPath, out importCounter, ref cancelImport);
        }

        internal bool CheckIfDatabaseHasChanged(RelationalConnectionObject connectionObject, DateTime lastChanges)
        {
            return GetConnector(connectionObject.Type).DatabaseHasChanged(connectionObject, lastChanges);
        }

        /// <summary>
        /// SQL Server and ODBC come with the framework; Oracle needs its data provider, which is missing when its
        /// assembly cannot be loaded.
        /// </summary>
        internal bool AreDriversInstalled(RelationalConnectionObject connectionObject)
        {
            // Every type other than Oracle counts as installed without any check.
            if (connectionObject.Type != eRelationalServerType.Oracle)
            {
                return true;
            }
            try
            {
                LoadOracleProvider();
                return true;
            }
            catch (Exception)
            {
                // Any exception raised while loading the provider counts as a missing driver.
                return false;
            }
        }

        /// <summary>
        /// NoInlining keeps the Oracle type reference in its own method. The JIT then resolves the
        /// Oracle assembly only when this method is compiled, inside the try, so a missing assembly
        /// surfaces as an exception that AreDriversInstalled catches.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void LoadOracleProvider()
        {
            // A connection is only created and disposed to force the type to load; it is never
            // opened.
            new OracleConnection().Dispose();
        }
    }
}
