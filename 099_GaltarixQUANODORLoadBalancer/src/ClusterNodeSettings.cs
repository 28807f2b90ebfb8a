/*
 * Holds the load balancer's view of one cluster node: its config, streaming and query proxies, its
 * status, the last known revision number per database, and a count of query calls in flight. The
 * constructor registers a new node through the config proxy and refuses nodes that report
 * themselves as load balancers. Query calls increment the job count around each attempt. On a
 * CommunicationException they rebuild dropped proxies with SetupProxies and retry once, unless the
 * node is flagged as broken. A single Mutex guards status, revisions, proxy references and the
 * broken flag. Save and Load persist the node under a versioned ClusterNodeSetting XML element.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Xml;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.ClientInterface;
using System.ServiceModel;

namespace Galtarix.QUANODOR.LoadBalancer
{
    internal class ClusterNodeSettings
    {
        #region member variables
        /// <summary>
        /// Number of query proxy calls currently running, changed only through Interlocked; a call
        /// that is retried counts once per attempt.
        /// </summary>
        int m_JobCount;
        /// <summary>
        /// Last known revision per database name, written by UpdateRevisionNumbers and by every
        /// successful Search; a name missing here reads as revision 0.
        /// </summary>
        Dictionary<string, int> m_DatabaseRevisionNumber;
        Mutex m_LbClusterNodeResourceMutex; // controls access to variables DatabaseRevisionNumber, NodeSettings and CommunicationBroken
        /// <summary>
        /// While this is true, SetupProxies returns at once without reconnecting, until
        /// ResetNodeCommunicationBrokenFlag clears it.
        /// </summary>
        private bool m_NodeCommunicationBrokenFlag;  // is set to true when current proxys to nodes communication becomes broken
        private ServerLogging m_Logger;
        private DateTime m_LastStateUpdate;
        private Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy m_QueryProxy;
        private ClusterNode m_NodeSettings;
        #endregion

        #region Public Properties
        //Make it possibkle to access the proxies
        public QUANODORQueryProxy QueryProxy { get => m_QueryProxy; private set => m_QueryProxy = value; }
        public ClusterNode NodeSettings { get => m_NodeSettings; private set => m_NodeSettings = value; }
        /// <summary>
        /// Only ChangeClusterNodeStatus moves this forward; DateTime.MinValue means the status has
        /// not been changed through it yet.
        /// </summary>
        public DateTime LastStateUpdate { get => m_LastStateUpdate; private set => m_LastStateUpdate = value; }
        #endregion
        /// <summary>
        /// Written into the Version element by Save.
        /// </summary>
        int m_Version = 1;

        #region Constructor
        /// <summary>
        /// With a null node, only the fields are initialized; NodeSettings and the proxies stay
        /// null until Load assigns them.
        /// </summary>
        public ClusterNodeSettings(ServerLogging logger, ClusterNode node)
        {
            LastStateUpdate = DateTime.MinValue;
            m_Logger = logger;
            m_JobCount = 0;
            m_DatabaseRevisionNumber = new Dictionary<string, int>();
            // A Mutex has thread affinity, so every WaitOne below is paired with a ReleaseMutex in
            // a finally block on the same thread.
            m_LbClusterNodeResourceMutex = new Mutex();
            m_NodeCommunicationBrokenFlag = false;
            if (node != null)
            {
                // Create a cluster node settings instance
                NodeSettings = node;
                // These assignments overwrite whatever status and credentials the caller put into
                // node: single sign-on with empty domain, user name and password.
                NodeSettings.ClusterNodeStatus = eClusterNodeStatus.Initial;
                NodeSettings.UseSingleSignOn = true;
                NodeSettings.Domain = string.Empty;
                NodeSettings.UserName = string.Empty;
                NodeSettings.Password = new byte[0];

                // Create the corresponding proxies to the Cluster Server
                SetupProxies();

                // Prepare to mainly add the rest, also set the fact that this LB is currently being the one used
                // for updates and deletes
                NodeSettings.CorrespondingLoadBalancer = GlobalSettings.ServerAddress;

                // Try to add the new ClusterNode node to the list of registered cluster nodes
                try
                {
                    // A remote call; it relies on SetupProxies above having stored a config proxy.
                    eInstanceType Type = NodeSettings.ConfigProxy.GetSearchServerType();
                    if (Type == eInstanceType.LB)
                    {
                        // Refusing a load balancer goes through the catch below, so the node is
                        // marked Error, its proxies are aborted and the caller receives the
                        // exception instead of an instance.
                        throw new Exception(LoadBalancerMessages_lng.ErrorAddingLoadBalancer);
                    }
                    NodeSettings.ConfigProxy.AddNewNode(NodeSettings);
                }
                catch (Exception e)
                {
                    // Written without the mutex, since no other thread can reach this instance
                    // while it is still being constructed.
                    NodeSettings.ClusterNodeStatus = eClusterNodeStatus.Error;
                    if (NodeSettings.ConfigProxy != null) NodeSettings.ConfigProxy.Abort();
                    if (NodeSettings.StreamingProxy != null) NodeSettings.StreamingProxy.Abort();
                    if (QueryProxy != null) QueryProxy.Abort();
                    ServerLogging.LogWarn(string.Format(LoadBalancerMessages_lng.CannotCreateClusterNodeSetting, e.Message), m_Logger);
                    throw;
                }
            }
        }
        #endregion

        #region public Methods
        /// <summary>
        /// Sets Retrieving, which also stamps LastStateUpdate, then pings the query proxy; a
        /// successful ping leaves the status at Retrieving, while a missing proxy or any exception
        /// sets Error. The returned status is read without the mutex.
        /// </summary>
        public eClusterNodeStatus ProbeClusterNode()
        {
            ChangeClusterNodeStatus(eClusterNodeStatus.Retrieving);

            try
            {
                if(QueryProxy != null)
                    QueryProxy.Ping();
                else
                    ChangeClusterNodeStatus(eClusterNodeStatus.Error);
            }
            catch
            {
                ChangeClusterNodeStatus(eClusterNodeStatus.Error);
            }

            return NodeSettings.ClusterNodeStatus;
        }

        /// <summary>
        /// Clearing the flag lets the next SetupProxies call build connections again.
        /// </summary>
        public void ResetNodeCommunicationBrokenFlag()
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "ResetNodeCommunicationBrokenFlag()");
            m_LbClusterNodeResourceMutex.WaitOne();
            try
            {
                m_NodeCommunicationBrokenFlag = false;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "ResetNodeCommunicationBrokenFlag()");
                m_LbClusterNodeResourceMutex.ReleaseMutex();
            }
        }


        /// <summary>
        /// Change the state of this cluster node
        /// </summary>
        /// <param name="eClusterNodeStatus"></param>
        internal void ChangeClusterNodeStatus(eClusterNodeStatus eClusterNodeStatus)
        {
            // Unlike SetClusterNodeStatus, this also stamps LastStateUpdate with the local time.
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "ChangeClusterNodeStatus()");
            m_LbClusterNodeResourceMutex.WaitOne();
            try
            {
                NodeSettings.ClusterNodeStatus = eClusterNodeStatus;
                LastStateUpdate = DateTime.Now;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "ChangeClusterNodeStatus()");
                m_LbClusterNodeResourceMutex.ReleaseMutex();
            }
        }


        /// <summary>
        /// Get the status of this cluster node
        /// </summary>
        /// <returns></returns>
        internal eClusterNodeStatus GetClusterNodeStatus()
        {
            // Read without taking the mutex, so it can race a concurrent status change.
            return NodeSettings.ClusterNodeStatus;
        }

        /// <summary>
        /// Get the type of this cluster node
        /// </summary>
        /// <returns></returns>
        internal eInstanceType GetClusterNodeType()
        {
            // Unknown is returned when there is no node or config proxy; otherwise each call asks
            // the remote node, and exceptions from that call propagate.
            eInstanceType NodeType = eInstanceType.Unknown;

            if ((NodeSettings != null) && (NodeSettings.ConfigProxy != null))
                NodeType = NodeSettings.ConfigProxy.GetSearchServerType();

            return NodeType;
        }

        /// <summary>
        /// Check whether this cluster node is the master node
        /// </summary>
        /// <returns></returns>
        internal bool NodeIsMasterNode()
        {
            bool Result = false;
            if (NodeSettings != null)
            {
                // A node is master when its own identifier equals the master identifier it holds;
                // with no NodeSettings the result is false.
                Result = (NodeSettings.NodeIdentifier == NodeSettings.MasterIdentifier);
            }

            return Result;
        }

        /// <summary>
        /// Get the number of active workers for this cluster node
        /// </summary>
        /// <returns></returns>
        public int GetWorkload()
        {
            // An unsynchronized snapshot of the in-flight count; it may change as soon as it is
            // returned.
            return m_JobCount;
        }

        internal int GetRevisionToDatabase(string database)
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "GetRevisionToDatabase()");
            m_LbClusterNodeResourceMutex.WaitOne();
            try
            {
                // Returning from inside try still runs the finally block, so the mutex is released
                // on both paths.
                if (m_DatabaseRevisionNumber.ContainsKey(database))
                {
                    return m_DatabaseRevisionNumber[database];
                }
                else
                    return 0; // if database does not exist in list then revision number should be zero
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "GetRevisionToDatabase()");
                m_LbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// The remote calls run outside the mutex, which is taken only around each dictionary
        /// write, so readers are not blocked during network traffic. Databases no longer reported
        /// keep their old entries.
        /// </summary>
        internal void UpdateRevisionNumbers()
        {
            if ((NodeSettings != null) && (NodeSettings.ConfigProxy != null))
            {
                int revNum = 0;
                List<string> databases = null;
                databases = NodeSettings.ConfigProxy.GetAvailableDatabases();
                // A null list is treated as a timeout. For server "srv", port 8080 and no instance
                // name, the text is "srv:8080".
                if (databases == null)
                {
                    string serverInstance = NodeSettings.ServerName +":"+ (String.IsNullOrEmpty(NodeSettings.InstanceName) ? String.Empty : "/" + NodeSettings.InstanceName) + NodeSettings.Port;
                    string err = String.Format(LoadBalancerMessages_lng.FailGetAvailableDBsBecauseTimeout, serverInstance);
                    throw new Exception(err);
                }
                    
                foreach (string db in databases)
                {
                    // Any exception from this call leaves the databases already processed updated
                    // and the rest unchanged.
                    revNum = NodeSettings.ConfigProxy.GetRevisionToDatabase(db);
                    ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "UpdateRevisionNumbers()");
                    m_LbClusterNodeResourceMutex.WaitOne();
                    try
                    {
                        if (m_DatabaseRevisionNumber.ContainsKey(db))
                        {
                            m_DatabaseRevisionNumber[db] = revNum;
                        }
                        else
                            m_DatabaseRevisionNumber.Add(db, revNum);
                    }
                    finally
                    {
                        ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "UpdateRevisionNumbers()");
                        m_LbClusterNodeResourceMutex.ReleaseMutex();
                    }
                }
            }
        }

        /// <summary>
        /// Only a FaultException marks the node Error, and it does so through SetClusterNodeStatus,
        /// so LastStateUpdate is not touched. Other exceptions pass through without any status
        /// change.
        /// </summary>
        public void ImportDatabase(DatabaseProperties properties)
        {
            try
            {
                NodeSettings.ConfigProxy.ImportDatabase(properties);
            }
            catch (FaultException)
            {
                // Declare the node as error node
                SetClusterNodeStatus(eClusterNodeStatus.Error);

                throw;
            }
        }

        /// <summary>
        /// Perform a search on a database on this cluster node
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="query"></param>
        /// <returns></returns>
        internal SearchResult Search(string databaseName, SearchQuery query)
        {
            // First attempt. On a CommunicationException the proxies are rebuilt. If SetupProxies
            // reports the node as broken, the error is rethrown; otherwise control falls through
            // to one retry. The finally block decrements the count before the retry increments it
            // again.
            Interlocked.Increment(ref m_JobCount);
            try
            {                
                SearchResult searchResult = null;
                searchResult = QueryProxy.Search(databaseName, query);
                // Keeps GetRevisionToDatabase in step with the revision the node reported for this
                // search.
                UpdateDatabaseRevisionNumber(databaseName, searchResult.RevisionNumber);
                return searchResult;
            }
            catch (CommunicationException e)
            {
                ServerLogging.LogError(e.Message, m_Logger);
                // A true result comes only from a broken flag that was already set, since a failed
                // reconnect throws out of SetupProxies instead. Example: a faulted query channel
                // is aborted and replaced, false is returned, and the retry uses the new proxy.
                if (SetupProxies())
                    throw e;
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }

            // The retry has no catch, so a second failure of any kind reaches the caller.
            Interlocked.Increment(ref m_JobCount);
            try
            {
                SearchResult searchResult = null;
                searchResult = QueryProxy.Search(databaseName, query);
                UpdateDatabaseRevisionNumber(databaseName, searchResult.RevisionNumber);
                return searchResult;
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }
        }

        private void UpdateDatabaseRevisionNumber(string DatabaseName, int RevisionNumber)
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "UpdateDatabaseRevisionNumber()");
            m_LbClusterNodeResourceMutex.WaitOne();
            try
            {
                // The indexer adds the name or replaces its revision, so no ContainsKey check is
                // needed.
                m_DatabaseRevisionNumber[DatabaseName] = RevisionNumber;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "UpdateDatabaseRevisionNumber()");
                m_LbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Gets the result lines to the given record Ids
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="recordIDs"></param>
        /// <returns></returns>
        internal List<string> GetLinesToRecordIDs(string databaseName, List<ulong> recordIDs, int revisionNumber)
        {            Interlocked.Increment(ref m_JobCount);
            // Same single-retry pattern as Search, but no revision number is recorded.
            try
            {                
                return QueryProxy.GetLinesToRecordIDs(databaseName, recordIDs, revisionNumber);
            }
            catch (CommunicationException e)
            {
                ServerLogging.LogError(e.Message, m_Logger);
                if (SetupProxies())
                    throw e;
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }

            Interlocked.Increment(ref m_JobCount);
            try
            {
                return QueryProxy.GetLinesToRecordIDs(databaseName, recordIDs, revisionNumber);
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }
        }

        internal List<string> GetSplitLineToRecordID(string databaseName, ulong recordID, int revisionNumber)
        {
            // Same single-retry pattern as Search, for a single record ID.
            Interlocked.Increment(ref m_JobCount);
            try
            {
                return QueryProxy.GetSplitLineToRecordID(databaseName, recordID, revisionNumber);
            }
            catch (CommunicationException e)
            {
                ServerLogging.LogError(e.Message, m_Logger);
                if (SetupProxies())
                    throw e;
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }

            Interlocked.Increment(ref m_JobCount);
            try
            {
                return QueryProxy.GetSplitLineToRecordID(databaseName, recordID, revisionNumber);
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }
        }
        
        internal string GetLineToRecordID(string databaseName, ulong recordID, int revisionNumber)
        {
            // Same single-retry pattern as Search, returning one line for the record ID.
            Interlocked.Increment(ref m_JobCount);
            try
            {
                return QueryProxy.GetLineToRecordID(databaseName, recordID, revisionNumber);
            }
            catch (CommunicationException e)
            {
                ServerLogging.LogError(e.Message, m_Logger);
                if (SetupProxies())
                    throw e;
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }

            Interlocked.Increment(ref m_JobCount);
            try
            {
                return QueryProxy.GetLineToRecordID(databaseName, recordID, revisionNumber);
            }
            finally
            {
                Interlocked.Decrement(ref m_JobCount);
            }
        }

        /// <summary>
        /// Changes only the status and leaves LastStateUpdate as it was.
        /// </summary>
        private void SetClusterNodeStatus(eClusterNodeStatus status)
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "SetClusterNodeStatus()");
            m_LbClusterNodeResourceMutex.WaitOne();
            try
            {
                NodeSettings.ClusterNodeStatus = status;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "SetClusterNodeStatus()");
                m_LbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Works in three phases. Under the mutex, it drops proxies that are not Created, Opening
        /// or Opened and keeps the rest. Without the mutex, it connects whichever proxies are
        /// missing, so slow connects do not block other users of the lock. Under the mutex again,
        /// it stores the result. It returns the broken flag.
        /// </summary>
        public bool SetupProxies()
        {
            bool commBroken = false;

            // locals for fill
            QUANODORConfigProxy localConfigProxy = null;
            QUANODORQueryProxy localQueryProxy = null;
            QUANODORStreamingProxy localStreamingProxy = null;
            QUANODORConfigProxy newConfigProxy = null;
            QUANODORStreamingProxy newStreamingProxy = null;
            
            string serverName = String.Empty;
            string instanceName = String.Empty;
            int port = 0;

            ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "SetupProxies() - 1");
            m_LbClusterNodeResourceMutex.WaitOne();
            try
            {
                // only if current cluster setting exists and communication to this node is not broken
                if (NodeSettings != null && m_NodeCommunicationBrokenFlag == false)
                {
                    // drop proxies that exist but are faulted or closed
                    if (NodeSettings.ConfigProxy != null &&
                        NodeSettings.ConfigProxy.State != CommunicationState.Opened &&
                        NodeSettings.ConfigProxy.State != CommunicationState.Opening &&
                        NodeSettings.ConfigProxy.State != CommunicationState.Created)
                    {
                        // Abort tears the channel down at once; Close could throw on a faulted
                        // channel.
                        NodeSettings.ConfigProxy.Abort();
                        NodeSettings.ConfigProxy = null;
                        ServerLogging.LogDebug(ToString() + " - Reset, the configuration proxy since it is in fault or closed state", m_Logger);
                    }
                    else
                    {
                        localConfigProxy = NodeSettings.ConfigProxy;
                    }

                    if (NodeSettings.StreamingProxy != null &&
                       NodeSettings.StreamingProxy.State != CommunicationState.Opened &&
                       NodeSettings.StreamingProxy.State != CommunicationState.Opening &&
                       NodeSettings.StreamingProxy.State != CommunicationState.Created)
                    {
                        NodeSettings.StreamingProxy.Abort();
                        NodeSettings.StreamingProxy = null;
                        ServerLogging.LogDebug(ToString() + " - Reset, the streaming proxy since it is in fault or closed state", m_Logger);
                    }
                    else
                    {
                        localStreamingProxy = NodeSettings.StreamingProxy;
                    }

                    if (QueryProxy != null &&
                        QueryProxy.State != CommunicationState.Opened &&
                        QueryProxy.State != CommunicationState.Opening &&
                        QueryProxy.State != CommunicationState.Created)
                    {
                        QueryProxy.Abort();
                        QueryProxy = null;
                        ServerLogging.LogDebug(ToString() + " - Reset, the query proxy since it is in fault or closed state", m_Logger);
                    }
                    else
                    {
                        localQueryProxy = QueryProxy;
                    }
                    
                    // Connection parameters are copied while locked, so phase two works only with
                    // locals.
                    serverName = NodeSettings.ServerName;
                    instanceName = NodeSettings.InstanceName;
                    port = NodeSettings.Port;
                }
                else
                {
                    return m_NodeCommunicationBrokenFlag;
                }
            }
            finally
            {
                // The finally block also runs on the early return above, whose value is already
                // fixed.
                commBroken = m_NodeCommunicationBrokenFlag;
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "SetupProxies() - 1");
                m_LbClusterNodeResourceMutex.ReleaseMutex();
            }            

            // Setup the connections using also the local variables
            try
            {
                // The new... variables hold only proxies created in this call, so the catch blocks
                // abort those and leave reused proxies alone.
                if (localConfigProxy == null)
                    localConfigProxy = newConfigProxy = ConfigInterface.ConnectionHelper.Connect(serverName, instanceName, port, true, 
                        string.Empty, string.Empty, string.Empty, true);

                if (localStreamingProxy == null)
                    localStreamingProxy = newStreamingProxy = ConfigInterface.ConnectionHelper.ConnectToStream(serverName, instanceName, port, true, 
                        string.Empty, string.Empty, string.Empty);

                // The query proxy uses the client helper, with server, instance and port only.
                if (localQueryProxy == null)
                    localQueryProxy = ClientInterface.ConnectionHelper.Connect(serverName, instanceName, port);
            }
            catch (CommunicationException e)
            {
                ServerLogging.LogDebug("Setup proxies CommunicationException: " + e.Message, m_Logger);
                if (newConfigProxy != null) newConfigProxy.Abort();
                if (newStreamingProxy != null) newStreamingProxy.Abort();
                // Set without holding the mutex; it makes later SetupProxies calls return early
                // until the flag is reset.
                m_NodeCommunicationBrokenFlag = true;
                throw;
            }
            catch (Exception e)
            {
                // Failures other than communication errors leave the broken flag unchanged, so a
                // later call will try to connect again.
                ServerLogging.LogDebug("Setup proxies exception: " + e.Message, m_Logger);
                if (newConfigProxy != null) newConfigProxy.Abort();
                if (newStreamingProxy != null) newStreamingProxy.Abort();
                throw;
            }
            finally
            {
                commBroken = m_NodeCommunicationBrokenFlag;
            }

            ServerLogging.LogGetMutex("LB Cluster Node Mutex", m_Logger, "SetupProxies() - 2");
            m_LbClusterNodeResourceMutex.WaitOne();
            try
            {
                // In all cases fill in the new, remove the old
                NodeSettings.ConfigProxy = localConfigProxy;
                NodeSettings.StreamingProxy = localStreamingProxy;
                QueryProxy = localQueryProxy;
            }
            finally
            {
                commBroken = m_NodeCommunicationBrokenFlag;
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", m_Logger, "SetupProxies() - 2");
                m_LbClusterNodeResourceMutex.ReleaseMutex();
            }

            // Reports the flag as read under the mutex in phase three.
            if (commBroken == true)
                return true;
            else
                return false;
        }

        #endregion

        #region Settings

        internal void Save(ref XmlWriter writer)
        {
            // Produces ClusterNodeSetting, containing Version with m_Version, followed by the
            // node's own XML.
            writer.WriteStartElement("ClusterNodeSetting");  // containing all ClusterNodeSettings
            writer.WriteStartElement("Version");
            writer.WriteValue(m_Version);
            writer.WriteEndElement(); //Version
            NodeSettings.Save(ref writer);
            writer.WriteEndElement(); //ClusterNodeSettings
        }

        internal void Load(ref XmlReader reader)
        {
            int version = 0;
            bool endfound = false;
            bool advanced = false;
            // ReadElementContentAsInt already moves the reader past the Version element, so
            // advanced skips the next Read to avoid losing a node. A Read that returns false at
            // the end of input also stops the loop.
            while ((advanced || reader.Read()) && !endfound)
            {
                advanced = false;
                string Name = reader.Name;
                switch (Name)
                {
                    case "Version":
                        version = reader.ReadElementContentAsInt();
                        advanced = true;
                        break;

                    case "ClusterNode":
                        {                            
                            // Replaces any current node with the loaded one, then builds its
                            // proxies. Success sets Retrieving, and any failure sets Error; the
                            // exception is swallowed so loading can go on.
                            ClusterNode C = new ClusterNode();
                            C.Load(ref reader);
                            NodeSettings = C;
                            try
                            {
                                SetupProxies();
                                ChangeClusterNodeStatus(eClusterNodeStatus.Retrieving);
                            }
                            catch
                            {
                                ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                            }
                        }
                        break;
                    // Any node with this name, start or end tag, stops the loop, so the caller
                    // must already be past the opening tag Save writes. One more Read runs before
                    // the loop condition ends it.
                    case "ClusterNodeSetting":
                        endfound = true;
                        break;
                }
            }
        }

        /// <summary>
        /// Used as the prefix of the proxy reset messages in SetupProxies; fixed text is returned
        /// when no node is set.
        /// </summary>
        public override string ToString()
        {
            if(NodeSettings != null)
                return NodeSettings.ToString();
            else
                return "he's dead Jim";
        }
        #endregion
    }
}
