/*
 * Gives server types without a working connector the same IRelationalDatabase method set as the
 * ODBC and Oracle handlers. Every call fails the moment it is made, before any connection is
 * tried.
 */
using System;
using System.Collections.Generic;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.Server.RelationalDB
{
    /// <summary>
    /// Handler for server types with no supported connector; every operation throws
    /// QUANODORInternalPurposeException wrapping NotSupportedException.
    /// </summary>
    internal class RelationalCommunicationOthers : IRelationalDatabase
    {
        #region "Supportive Methods"

        /// <summary>
        /// Only this method carries the localized NetworkSearchNotPossible text. The other methods
        /// pass on the default message of a bare NotSupportedException.
        /// </summary>
        public List<string> SearchServerInNetwork(eRelationalServerType Type)
        {
            Exception ex = new NotSupportedException(RelationalDatabaseMessages_lng.NetworkSearchNotPossible);
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        public List<string> GetDatabases(RelationalConnectionObject ConnectionObject)
        {
            Exception ex = new NotSupportedException();
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        public List<string> GetTablesAndViewsAndStoredProcedure(RelationalConnectionObject ConnectionObject)
        {
            Exception ex = new NotSupportedException();
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        public List<string> GetOnlyStoredProcedure(RelationalConnectionObject ConnectionObject)
        {
            Exception ex = new NotSupportedException();
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        public List<List<string>> GetPreview(RelationalConnectionObject ConnectionObject)
        {
            Exception ex = new NotSupportedException();
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        /// <summary>
        /// importCounter is never assigned, which C# allows because the method can only leave by
        /// throwing.
        /// </summary>
        public bool CreateFileDump(RelationalConnectionObject connectionObject, string targetPath, out long importCounter, ref bool cancelImport)
        {
            Exception ex = new NotSupportedException();
            throw new QUANODORInternalPurposeException(ex.Message, ex);

        }

        public bool DatabaseHasChanged(RelationalConnectionObject connectionObject, DateTime lastChanges)
        {
            Exception ex = new NotSupportedException();
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        /// <summary>
        /// Static like the other handlers' connection tests. It never reaches a return, so no
        /// connection is attempted.
        /// </summary>
        public static bool TestDatabaseConnection(RelationalConnectionObject connectionObject)
        {
            Exception ex = new NotSupportedException();
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }
        #endregion
    }
}
