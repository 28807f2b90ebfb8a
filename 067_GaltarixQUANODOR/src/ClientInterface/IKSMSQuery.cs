using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;

namespace Galtarix.QUANODOR.ClientInterface
{
    /// <summary>
    /// Interface for communication between a SearchClient object and a QUANODOR server object.
    /// </summary>
    [ServiceContract]
    public interface IKSMSQuery
    {
        /// <summary>
        /// Ping the search server.
        /// </summary>
        /// <returns>true</returns>
        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        bool Ping();

        /// <summary>
        /// Gets the current server status.
        /// </summary>
        /// <returns></returns>
        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        eKSSStatus GetSearchServerStatus();

        /// <summary>
        /// Perform a QUANODOR search operation to get records from a database that are apporximately similiar to the query.
        /// </summary>
        /// <param name="DatabaseName">Name of database to execute search on</param>
        /// <param name="Query">Text to match</param>
        /// <returns></returns>
        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        SearchResult Search(String DatabaseName, SearchQuery Query);


        /// <summary>
        /// Returns the subpart of a target in a database at a certain record. This function is meant to help in cases
        /// where a target line may not fit into the transmit time-out in WCF.
        /// </summary>
        /// <param name="DatabaseName">Name of the database</param>
        /// <param name="RecordID">Record ID to get</param>
        /// <param name="RevisionNumber">Revision number for the line you are trying to get</param>
        /// <returns>A list of strings represnting the record</returns>
        [OperationContract]
        [FaultContract(typeof(ServerExceptions))]
        List<String> GetSplitLineToRecordID(String DatabaseName, UInt64 RecordID, Int32 RevisionNumber);

        /// <summary>
        /// Get the record associated with a particular record ID in a database.
        /// </summary>
        /// <param name="DatabaseName">Name of the database</param>
        /// <param name="RecordID">Record ID to get</param>
        /// <param name="RevisionNumber">Revision number for the line you are trying to get</param>
        /// <returns></returns>
        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        String GetLineToRecordID(String DatabaseName, UInt64 RecordID, Int32 RevisionNumber);

        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        List<String> GetLinesToRecordIDs(String DatabaseName, List<UInt64> RecordIDs, Int32 RevisionNumber);

        /// <summary>
        /// Returns the hash for the database.
        /// </summary>
        /// <param name="DatabaseName"></param>
        /// <returns></returns>
        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        String GetDatabaseHash(String DatabaseName);


        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        List<String> GetAvailableDatabases();

        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        List<List<String>> GetFirstLines(String DatabaseName, Int32 numberOfLines);

        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        DatabaseProperties GetDatabaseProperties(String DatabaseName);

        [FaultContract(typeof(ServerExceptions))]
        [OperationContract]
        void LogMessage(String Message);
    }
}
