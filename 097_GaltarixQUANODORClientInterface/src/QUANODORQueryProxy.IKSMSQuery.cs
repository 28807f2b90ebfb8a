/*
 * Builds a WCF client on ClientBase that forwards each IKSMSQuery call to the generated Channel
 * and adds version handling on top. GetServerClientInterfaceVersion reports 1.0 when the server
 * does not recognise that operation. GetServerType uses that result to decide whether to call the
 * server or throw. CloseProxy shuts the connection gracefully and falls back to Abort when closing
 * fails.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
	public class QUANODORQueryProxy : ClientBase<IKSMSQuery>, IKSMSQuery
	{
		/// <summary>
		/// Set once per instance to a random value from 0 to 999998.
		/// </summary>
		private readonly int _id;

		public QUANODORQueryProxy(System.ServiceModel.Channels.Binding binding, EndpointAddress address)
			: base(binding, address)
		{
			// Records the client-side interface version when the proxy is created, alongside the
			// server-side version available from GetServerClientInterfaceVersion.
			ProxyClientInterfaceVersion = ClientInterfaceVersion.Value;

			ChannelFactory.Closed += MyChannelFactory_Closed;
			ChannelFactory.Faulted += MyChannelFactoryFaulted;
			ChannelFactory.Opened += MyChannelFactory_Opened;

			_id = new Random().Next(999999);
		}

		/// <summary>
		/// Detaches the three ChannelFactory handlers that the constructor attached.
		/// </summary>
		~QUANODORQueryProxy()
		{
			ChannelFactory.Closed -= MyChannelFactory_Closed;
			ChannelFactory.Faulted -= MyChannelFactoryFaulted;
			ChannelFactory.Opened -= MyChannelFactory_Opened;
		}

		void MyChannelFactoryFaulted(object sender, EventArgs e)
		{
		}

		void MyChannelFactory_Closed(object sender, EventArgs e)
		{
		}

		void MyChannelFactory_Opened(object sender, EventArgs e)
		{
		}

		#region IKSMSQuery Members

		public Version ProxyClientInterfaceVersion { get; private set; }

		/// <summary>
		/// Close can throw, for example on a faulted channel; catching any exception and calling
		/// Abort tears the channel down without the graceful handshake, so callers do not get an
		/// exception from CloseProxy.
		/// </summary>
		public void CloseProxy()
		{
			try
			{
				Close();
			}
			catch (Exception)
			{
				Abort();
			}
		}

		/// <summary>
		/// This method and the plain forwarders below add no retry or translation, so faults and
		/// communication errors reach the caller directly.
		/// </summary>
		public bool Ping()
		{
			return Channel.Ping();
		}

		/// <summary>
		/// A server that lacks this operation raises ActionNotSupportedException and is treated as
		/// version 1.0; any other exception propagates.
		/// </summary>
		public Version GetServerClientInterfaceVersion()
		{
			try
			{
				return Channel.GetServerClientInterfaceVersion();
			}
			catch (ActionNotSupportedException)
			{
				return new Version(1, 0);
			}
		}

		public eKSSStatus GetSearchServerStatus()
		{
			return Channel.GetSearchServerStatus();
		}

		public SearchResult Search(string databaseName, Galtarix.QUANODOR.SearchQuery query)
		{
			return Channel.Search(databaseName, query);
		}

		public List<string> GetSplitLineToRecordID(string databaseName, ulong recordId, int revisionNumber)
		{
			return Channel.GetSplitLineToRecordID(databaseName, recordId, revisionNumber);
		}

		public string GetLineToRecordID(string databaseName, ulong recordId, int revisionNumber)
		{
			return Channel.GetLineToRecordID(databaseName, recordId, revisionNumber);
		}

		public List<string> GetLinesToRecordIDs(string databaseName, List<ulong> recordIds, int revisionNumber)
		{
			return Channel.GetLinesToRecordIDs(databaseName, recordIds, revisionNumber);
		}

		public string GetDatabaseHash(string databaseName)
		{
			return Channel.GetDatabaseHash(databaseName);
		}

		public List<string> GetAvailableDatabases()
		{
			return Channel.GetAvailableDatabases();
		}

		public List<List<string>> GetFirstLines(string databaseName, int numberOfLines)
		{
			return Channel.GetFirstLines(databaseName, numberOfLines);
		}

		public DatabaseProperties GetDatabaseProperties(string databaseName)
		{
			return Channel.GetDatabaseProperties(databaseName);
		}

		public void LogMessage(string message)
		{
			Channel.LogMessage(message);
		}
		
		public eServerType GetServerType()
		{
			// Costs an extra round trip on every call before the real request is sent.
			Version interfaceVersion = GetServerClientInterfaceVersion();

			// For example, a server reporting 1.1, or one treated as 1.0 by the fallback, fails
			// this test and gets the exception; a server reporting 1.2 or 1.3 is forwarded.
			if (interfaceVersion >= new Version(1, 2))
			{
				return Channel.GetServerType();
			}
			
			// Throws a plain Exception built on the client rather than a service fault, naming the
			// server's major and minor version.
			throw new Exception(string.Format("Server version '{0}.{1}' does not support the interface: 'GetServerType()'.", interfaceVersion.Major, interfaceVersion.Minor));
		}

		#endregion IKSMSQuery Members
	}
}
