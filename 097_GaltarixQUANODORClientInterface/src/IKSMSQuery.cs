/*
 * Defines the WCF service contract for the search server: liveness and status checks, searches,
 * record-line lookups, database listings and properties, and logging. Every operation declares
 * ServerExceptions as a fault contract, so server-side failures can reach the client as typed
 * faults. QUANODORQueryProxy implements this interface by forwarding each call over its channel.
 */
using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
	[ServiceContract]
	public interface IKSMSQuery
	{
		[FaultContract(typeof (ServerExceptions))]
		[OperationContract]
		bool Ping();
		/// <summary>
		/// The proxy uses this reported version to decide whether newer operations, such as
		/// GetServerType, can be called.
		/// </summary>
		[OperationContract]
		[FaultContract(typeof(ServerExceptions))]
		System.Version GetServerClientInterfaceVersion();
		[FaultContract(typeof (ServerExceptions))]
		[OperationContract]
		eKSSStatus GetSearchServerStatus();
		/// <summary>
		/// Takes a SearchQuery whose paired word lists and options are serialized according to its
		/// data contract.
		/// </summary>
		[OperationContract]
		[FaultContract(typeof (ServerExceptions))]
		SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query);
		[OperationContract]
		[FaultContract(typeof (ServerExceptions))]
		List<string> GetSplitLineToRecordID(string DatabaseName, ulong RecordID,
		                                    int RevisionNumber);
		[FaultContract(typeof (ServerExceptions))]
		[OperationContract]
		string GetLineToRecordID(string DatabaseName, ulong RecordID,
		                         int RevisionNumber);
		[OperationContract]
		[FaultContract(typeof (ServerExceptions))]
		List<string> GetLinesToRecordIDs(string DatabaseName, List<ulong> RecordIDs,
		                                 int RevisionNumber);
		[FaultContract(typeof (ServerExceptions))]
		[OperationContract]
		string GetDatabaseHash(string DatabaseName);
		[FaultContract(typeof (ServerExceptions))]
		[OperationContract]
		List<string> GetAvailableDatabases();
		[OperationContract]
		[FaultContract(typeof (ServerExceptions))]
		List<List<string>> GetFirstLines(string DatabaseName, int numberOfLines);
		[OperationContract]
		[FaultContract(typeof (ServerExceptions))]
		DatabaseProperties GetDatabaseProperties(string DatabaseName);
		[OperationContract]
		[FaultContract(typeof (ServerExceptions))]
		void LogMessage(string Message);
		/// <summary>
		/// The proxy only forwards this call when the server reports interface version 1.2 or
		/// later.
		/// </summary>
		[FaultContract(typeof (ServerExceptions))]
		[OperationContract]
		eServerType GetServerType();
	}
}
