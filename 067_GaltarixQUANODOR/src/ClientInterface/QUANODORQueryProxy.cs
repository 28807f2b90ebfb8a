/*
 * Wraps a WCF client channel for the IKSMSQuery service so callers can invoke it like a local
 * object. The constructor passes the binding and endpoint address to ClientBase, which builds the
 * channel. Every member then forwards its arguments unchanged to that channel and returns the
 * service's reply. Calls block until the reply arrives, and nothing here retries or checks
 * arguments.
 */
using System;
using System.Net.Security;
using System.ServiceModel;
using System.ServiceModel.Description;
using System.Security.Cryptography.X509Certificates;
using System.Collections.Generic;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
    /// <summary>
    /// Implementing IKSMSQuery as well as deriving from ClientBase lets callers hold this proxy
    /// through the interface. The caller owns it and should close or abort it when done, as with
    /// any ClientBase.
    /// </summary>
    public class QUANODORQueryProxy : ClientBase<IKSMSQuery>, IKSMSQuery
    {
        public QUANODORQueryProxy(System.ServiceModel.Channels.Binding binding, EndpointAddress address)
            : base(binding, address)
        {
        }

        public Boolean Ping()
        {
            // If the service cannot be reached, the channel throws an exception rather than this
            // method returning false.
            return Channel.Ping();
        }
        
        public eKSSStatus GetSearchServerStatus()
        {
            return Channel.GetSearchServerStatus();
        }

        public SearchResult Search(String DatabaseName, SearchQuery Query)
        {
            return Channel.Search(DatabaseName, Query);
        }

        public List<String> GetSplitLineToRecordID(String DatabaseName, UInt64 RecordID, Int32 RevisionNumber)
        {
            return Channel.GetSplitLineToRecordID(DatabaseName, RecordID, RevisionNumber);
        }

        public String GetLineToRecordID(String DatabaseName, UInt64 RecordID, Int32 RevisionNumber)
        {
            return Channel.GetLineToRecordID(DatabaseName, RecordID, RevisionNumber);
        }

        public List<String> GetLinesToRecordIDs(String DatabaseName, List<UInt64> RecordIDs, Int32 RevisionNumber)
        {
            return Channel.GetLinesToRecordIDs(DatabaseName, RecordIDs, RevisionNumber);
        }

        public String GetDatabaseHash(String DatabaseName)
        {
            return Channel.GetDatabaseHash(DatabaseName);
        }

        public List<String> GetAvailableDatabases()
        {
            return Channel.GetAvailableDatabases();
        }

        public List<List<String>> GetFirstLines(String DatabaseName, Int32 numberOfLines)
        {
            return Channel.GetFirstLines(DatabaseName, numberOfLines);
        }

        public DatabaseProperties GetDatabaseProperties(String DatabaseName)
        {
            return Channel.GetDatabaseProperties(DatabaseName);
        }

        public void LogMessage(String Message)
        {
            Channel.LogMessage(Message);
        }
    }
}
