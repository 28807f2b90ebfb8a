using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Xml;
using System.Threading;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;


namespace Galtarix.QUANODOR.LoadBalancer
{
    /// <summary>
    /// Wraps one ClusterNode for the load balancer. It owns the query proxy, tracks per-database
    /// revisions and the running job count, and guards shared state with a single mutex.
    /// </summary>
    internal class ClusterNodeSettings
    {
        #region Attributes

        /// <summary>
        /// Current version of data format
        /// </summary>
        const int Version = 1;

        /// <summary>
        /// This counts calls now running on this node. It only changes through Interlocked, so
        /// GetWorkload can read it without taking the mutex.
        /// </summary>
        private int _jobCount;
        /// <summary>
        /// Maps a database name to the last revision seen on this node. Readers get 0 for a name
        /// that is not in the map.
        /// </summary>
        private readonly Dictionary<string, int> _databaseRevisionNumber;
        private readonly Mutex _lbClusterNodeResourceMutex;
        /// <summary>
        /// Once set by a CommunicationException in SetupProxies, every later SetupProxies call
        /// returns true without reconnecting. This lasts until ResetNodeCommunicationBrokenFlag
        /// clears it.
        /// </summary>
        private bool _nodeCommunicationBrokenFlag;
        private readonly ServerLogging _logger = null;

        #endregion

        #region Properties

        public QUANODORQueryProxy QueryProxy { get; private set; }

        public ClusterNode NodeSettings { get; private set; }

        public DateTime LastStateUpdate { get; private set; }

        #endregion

        #region Con- Destructor (public)

        /// <summary>
        /// A null node leaves NodeSettings null, and most members then throw on use. A non-null
        /// node is registered on the remote side and must not itself be a load balancer.
        /// </summary>
        public ClusterNodeSettings(ServerLogging logger, ClusterNode node)
        {
            LastStateUpdate = DateTime.MinValue;
            _logger = logger;
            _jobCount = 0;
            _databaseRevisionNumber = new Dictionary<string, int>();
            _lbClusterNodeResourceMutex = new Mutex(false);
            _nodeCommunicationBrokenFlag = false;

            if (node == null)
            {
                return;
            }
            else
            {
                NodeSettings = node;
                NodeSettings.ClusterNodeStatus = eClusterNodeStatus.Ready;
                // With single sign-on the stored credentials are not used to connect, so they are
                // blanked before the node is registered remotely.
                if ( NodeSettings.UseSingleSignOn )
                {
                    NodeSettings.Domain = string.Empty;
                    NodeSettings.UserName = string.Empty;
                    NodeSettings.Password = new byte[0];
                }

                // The config proxy created here is needed by the type check and by AddNewNode just
                // below.
                SetupProxies();
                NodeSettings.CorrespondingLoadBalancer = GlobalSettings.ServerAddress;
                try
                {
                    eInstanceType node_type = NodeSettings.ConfigProxy.GetSearchServerType();
                    if (node_type == eInstanceType.LoadBalancer)
                    {
                        throw new Exception(LoadBalancerMessages_lng.ErrorAddingLoadBalancer); // A load balancer may not add another load balancer in the cluster node list
                    }

                    NodeSettings.ConfigProxy.AddNewNode(NodeSettings);
                }
                catch (Exception ex)
                {
                    // The node is marked NotAvailable before the exception is rethrown, so the
                    // caller sees both the status and the error.
                    NodeSettings.ClusterNodeStatus = eClusterNodeStatus.Error;
                    if (NodeSettings.ConfigProxy != null) NodeSettings.ConfigProxy.Abort();
                    if (NodeSettings.StreamingProxy != null) NodeSettings.StreamingProxy.Abort();
                    if (QueryProxy != null) QueryProxy.Abort();
                    ServerLogging.LogWarn(String.Format(LoadBalancerMessages_lng.CannotCreateClusterNodeSetting, ex.Message), _logger);
                    throw;
                }
            }
        }

        /// <summary>
        /// The finalizer only closes the query proxy. The config and streaming proxies kept on
        /// NodeSettings are left to their owner.
        /// </summary>
        ~ClusterNodeSettings()
        {
            // close the query channel and proxy if exists
            if (QueryProxy != null)
            {
                ServerLogging.LogDebug( NodeSettings + " - Close query proxy.", _logger );
                QueryProxy.CloseProxy();
            }
        }

        #endregion


        #region Public Methods

        /// <summary>
        /// The status is Probing while the ping runs. A successful ping leaves it at Probing, and
        /// that is the value returned. A null proxy or any exception gives NotAvailable.
        /// </summary>
        public eClusterNodeStatus ProbeClusterNode()
        {
            // temporarily set the status to probing to indicate this actual node probing attempt status
            ChangeClusterNodeStatus(eClusterNodeStatus.Ready);

            try
            {
                if (QueryProxy != null)
                {
                    //Set the cluster node status from the ping-result
                    QueryProxy.Ping();
                }
                else
                {   //This part is hooked only when the load balancer node has no connection on the initialization.
                    ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                }
            }
            catch
            {
                ChangeClusterNodeStatus(eClusterNodeStatus.Error);
            }

            return NodeSettings.ClusterNodeStatus;
        }

        /// <summary>
        /// Clearing the flag lets the next SetupProxies call try to connect again.
        /// </summary>
        public void ResetNodeCommunicationBrokenFlag()
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "ResetNodeCommunicationBrokenFlag()");

            _lbClusterNodeResourceMutex.WaitOne();

            try
            {
                _nodeCommunicationBrokenFlag = false;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "ResetNodeCommunicationBrokenFlag()");

                _lbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        #endregion Public Methods

        #region Internal Methods

        /// <summary>
        /// This is the only status setter that also stamps LastStateUpdate. SetClusterNodeStatus
        /// leaves the timestamp alone.
        /// </summary>
        internal void ChangeClusterNodeStatus(eClusterNodeStatus eClusterNodeStatus)
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "ChangeClusterNodeStatus()");

            _lbClusterNodeResourceMutex.WaitOne();

            try
            {
                NodeSettings.ClusterNodeStatus = eClusterNodeStatus;
                LastStateUpdate = DateTime.Now;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "ChangeClusterNodeStatus()");

                _lbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        internal eClusterNodeStatus GetClusterNodeStatus()
        {
            return NodeSettings.ClusterNodeStatus;
        }

        internal eInstanceType GetClusterNodeType()
        {
            eInstanceType retVal = default(eInstanceType);
            if (NodeSettings != null && NodeSettings.ConfigProxy != null)
            {
                retVal = NodeSettings.ConfigProxy.GetSearchServerType();
            }

            return retVal;
        }

        internal bool NodeIsMasterNode()
        {
            if (NodeSettings == null)
                return false;
            else
            return NodeSettings.NodeIdentifier == NodeSettings.MasterIdentifier;
        }

        internal int GetWorkload()
        {
            // receive the number of jobs currently running on the node
            return _jobCount;
        }

        /// <summary>
        /// A database this node has not reported yet gives revision 0.
        /// </summary>
        internal int GetRevisionToDatabase(string database)
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "GetRevisionToDatabase()");

            _lbClusterNodeResourceMutex.WaitOne();

            try
            {
                if (_databaseRevisionNumber.ContainsKey(database))
                {   // returns the actual exsisting revision
                    return _databaseRevisionNumber[database];
                }

                // returns the nullrevision if the database is not known
                return 0;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "GetRevisionToDatabase()");

                _lbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// The remote calls run outside the mutex. The mutex is taken once per database, only
        /// around the dictionary write, so a slow node does not block readers for the whole loop.
        /// </summary>
        internal void UpdateRevisionNumbers()
        {
            if (NodeSettings != null && NodeSettings.ConfigProxy != null)
            {
                // get the available databases
                List<string> dbs = NodeSettings.ConfigProxy.GetAvailableDatabases();
                // A null list is treated as a timeout and raised as an exception. An empty list
                // just updates nothing.
                if (dbs == null)
                {
                    // For example, server "srv", instance "inst" and port 8080 give
                    // "srv:/inst8080". With no instance the result is "srv:8080".
                    string node_path = NodeSettings.ServerName + ":" + (string.IsNullOrEmpty(NodeSettings.InstanceName) ? string.Empty : "/" + NodeSettings.InstanceName) + NodeSettings.Port;
                    String errorMessage = String.Format(LoadBalancerMessages_lng.FailGetAvailableDBsBecauseTimeout, node_path);
                    throw new Exception(errorMessage);
                }

                // get their revisions
                foreach (string db in dbs)
                {
                    int revision = NodeSettings.ConfigProxy.GetRevisionToDatabase(db);

                    // and update the dictionary
                    ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "UpdateRevisionNumbers()");

                    _lbClusterNodeResourceMutex.WaitOne();

                    try
                    {
                        if (_databaseRevisionNumber.ContainsKey(db))
                        {
                            _databaseRevisionNumber[db] = revision;
                        }
                        else
                        {
                            _databaseRevisionNumber.Add(db, revision);
                        }
                    }
                    finally
                    {
                        ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "UpdateRevisionNumbers()");

                        _lbClusterNodeResourceMutex.ReleaseMutex();
                    }
                }
            }
        }

        /// <summary>
        /// Only a FaultException marks the node NotAvailable, and this does not update
        /// LastStateUpdate. Other exceptions pass through with the status unchanged.
        /// </summary>
        public void ImportDatabase(DatabaseProperties properties)
        {
            try
            {
                NodeSettings.ConfigProxy.ImportDatabase(properties);
            }
            catch (FaultException)
            {
                SetClusterNodeStatus(eClusterNodeStatus.Error);
                throw;
            }
        }

        /// <summary>
        /// This makes at most two attempts. A CommunicationException on the first leads to
        /// SetupProxies. If that returns true, which means communication is broken, the original
        /// exception is rethrown. If SetupProxies itself throws, its exception replaces the
        /// original. Otherwise the search is retried once with the new proxies and no further
        /// catch.
        /// </summary>
        internal SearchResult Search(string databaseName, SearchQuery query)
        {
            Interlocked.Increment(ref _jobCount);
            SearchResult retVal;
            try
            {
                retVal = QueryProxy.Search(databaseName, query);
                // The revision is only recorded after a successful search. This keeps
                // GetRevisionToDatabase in step with what the node last answered.
                UpdateDatabaseRevisionNumber(databaseName, retVal.RevisionNumber);
                return retVal;
            }
            catch (CommunicationException communicationException)
            {
                ServerLogging.LogError( communicationException.Message, _logger );
                // there was a problem with the node => set up new proxies for this node and try again
                // if we have a slow node, SetupProxies will throw a CommunicationException and the search will fail
                // we also have to set the node-status.
                if (SetupProxies())
                    throw;
            }
            finally
            {
                // The job is uncounted before the retry and counted again for it, so the workload
                // never includes one call twice.
                Interlocked.Decrement(ref _jobCount);
            }

            // if we are here SetupProxies() has generated new proxys and we have to try the search again
            Interlocked.Increment(ref _jobCount);
            try
            {
                retVal = QueryProxy.Search(databaseName, query);
                UpdateDatabaseRevisionNumber(databaseName, retVal.RevisionNumber);
                return retVal;
            }
            finally
            {
                Interlocked.Decrement(ref _jobCount);
            }
        }

        /// <summary>
        /// The indexer adds the name if it is missing and overwrites it otherwise, so no
        /// ContainsKey check is needed here.
        /// </summary>
        private void UpdateDatabaseRevisionNumber(string databaseName, int revisionNumber)
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "UpdateDatabaseRevisionNumber()");

            _lbClusterNodeResourceMutex.WaitOne();

            try
            {
                _databaseRevisionNumber[databaseName] = revisionNumber;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "UpdateDatabaseRevisionNumber()");
                _lbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// This uses the same one-retry pattern as Search, but no revision is recorded.
        /// </summary>
        internal List<string> GetLinesToRecordIDs(string databaseName, List<ulong> recordIDs, int revisionNumber)
        {
            Interlocked.Increment(ref _jobCount);
            try
            {
                return QueryProxy.GetLinesToRecordIDs(databaseName, recordIDs, revisionNumber);
            }
            catch (CommunicationException communicationException)
            {
                ServerLogging.LogError(communicationException.Message, _logger);
                // there was a problem with the node => set up new proxies for this node and try again
                if (SetupProxies())
                    throw;
            }
            finally
            {
                Interlocked.Decrement(ref _jobCount);
            }

            // if we are here SetupProxies() has generated new proxys and we have to try the GetLinesToRecordIDs again
            Interlocked.Increment(ref _jobCount);
            try
            {
                return QueryProxy.GetLinesToRecordIDs(databaseName, recordIDs, revisionNumber);
            }
            finally
            {
                Interlocked.Decrement(ref _jobCount);
            }
        }

        /// <summary>
        /// This uses the same one-retry pattern as Search.
        /// </summary>
        internal List<string> GetSplitLineToRecordId(string databaseName, ulong recordId, int revisionNumber)
        {
            Interlocked.Increment(ref _jobCount);
            try
            {
                return QueryProxy.GetSplitLineToRecordID(databaseName, recordId, revisionNumber);
            }
            catch (CommunicationException communicationException)
            {
                ServerLogging.LogError(communicationException.Message, _logger);
                // there was a problem with the node => set up new proxies for this node and try again
                if (SetupProxies())
                    throw;
            }
            finally
            {
                Interlocked.Decrement(ref _jobCount);
            }

            // if we are here SetupProxies() has generated new proxys and we have to try the GetSplitLineToRecordId again
            Interlocked.Increment(ref _jobCount);
            try
            {
                return QueryProxy.GetSplitLineToRecordID(databaseName, recordId, revisionNumber);
            }
            finally
            {
                Interlocked.Decrement(ref _jobCount);
            }
        }

        /// <summary>
        /// This uses the same one-retry pattern as Search.
        /// </summary>
        internal string GetLineToRecordId(string databaseName, ulong recordId, int revisionNumber)
        {
            Interlocked.Increment(ref _jobCount);
            try
            {
                return QueryProxy.GetLineToRecordID(databaseName, recordId, revisionNumber);
            }
            catch (CommunicationException communicationException)
            {
                ServerLogging.LogError(communicationException.Message, _logger);
                // there was a problem with the node => set up new proxies for this node and try again
                if (SetupProxies())
                    throw;
            }
            finally
            {
                Interlocked.Decrement(ref _jobCount);
            }

            // if we are here SetupProxies() has generated new proxys and we have to try the GetLineToRecordId again
            Interlocked.Increment(ref _jobCount);
            try
            {
                return QueryProxy.GetLineToRecordID(databaseName, recordId, revisionNumber);
            }
            finally
            {
                Interlocked.Decrement(ref _jobCount);
            }
        }

        #endregion Internal Methods

        #region Private Methods

        /// <summary>
        /// This changes the status without touching LastStateUpdate.
        /// </summary>
        private void SetClusterNodeStatus(eClusterNodeStatus status)
        {
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "SetClusterNodeStatus()");

            _lbClusterNodeResourceMutex.WaitOne();

            try
            {
                NodeSettings.ClusterNodeStatus = status;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "SetClusterNodeStatus()");
                _lbClusterNodeResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// This method is used to create new proxies for a node. The Proxies are created in a seperate method
        /// because before Setting them they have to be opened and needn't be checked for working in this case.
        /// It returns a value which indicates if a communication error did occur
        /// </summary>
        public bool SetupProxies()
        {
            bool retVal;

            QUANODORConfigProxy configProxy = null;
            bool configProxyCreated = false;
            QUANODORQueryProxy queryProxy = null;
            QUANODORStreamingProxy streamingProxy = null;
            bool streamingProxyCreated = false;

            // check config interface proxy
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "SetupProxies() - 1");

            _lbClusterNodeResourceMutex.WaitOne();

            string serverName;
            string instanceName;
            int port;
            string encryptedPassword;
            string userName;

            try
            {
                // The node fields are copied under the mutex because the connect calls below run
                // outside it. With no node, or with the broken flag set, the method returns at
                // once with the flag value and connects nothing.
                if ((NodeSettings != null) && (!_nodeCommunicationBrokenFlag))
                {
                    // get the settings of the node, we cannot call the node settings later on, because it is not
                    // thread safe
                    serverName = NodeSettings.ServerName;
                    instanceName = NodeSettings.InstanceName;
                    port = NodeSettings.Port;

                    // check if the communication channels are open and working                    
                    if ((NodeSettings.ConfigProxy != null) && ((NodeSettings.ConfigProxy.State != CommunicationState.Opened) && (NodeSettings.ConfigProxy.State != CommunicationState.Opening) && (NodeSettings.ConfigProxy.State != CommunicationState.Created)))
                    {
                        NodeSettings.ConfigProxy.Abort();
                        NodeSettings.ConfigProxy = null;
                        ServerLogging.LogDebug( NodeSettings + " - Reset, the configuration proxy since it is in fault or closed state", _logger );
                    }
                    else
                    {
                        configProxy = NodeSettings.ConfigProxy;
                    }

                    if ((NodeSettings.StreamingProxy != null) && ((NodeSettings.StreamingProxy.State != CommunicationState.Opened) && (NodeSettings.StreamingProxy.State != CommunicationState.Opening) && (NodeSettings.StreamingProxy.State != CommunicationState.Created)))
                    {
                        NodeSettings.StreamingProxy.Abort();
                        NodeSettings.StreamingProxy = null;
                        ServerLogging.LogDebug( NodeSettings + " - Reset, the streaming proxy since it is in fault or closed state", _logger );
                    }
                    else
                    {
                        streamingProxy = NodeSettings.StreamingProxy;
                    }

                    if ((QueryProxy != null) && ((QueryProxy.State != CommunicationState.Opened) && (QueryProxy.State != CommunicationState.Opening) && (QueryProxy.State != CommunicationState.Created)))
                    {
                        QueryProxy.Abort();
                        QueryProxy = null;
                        ServerLogging.LogDebug( NodeSettings + " - Reset, the query proxy since it is in fault or closed state", _logger );
                    }
                    else
                    {
                        queryProxy = QueryProxy;
                    }
                }
                else
                {
                    return _nodeCommunicationBrokenFlag;
                }
            }
            finally
            {
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "SetupProxies() - 1");
                _lbClusterNodeResourceMutex.ReleaseMutex();
            }

            // we use a seperate try/catch block for the open calls because it is an expensive call and the try/catch
            // should not be in a critical section
            try
            {
                encryptedPassword = String.Empty;
                userName = String.Empty;

                if (NodeSettings.ConfigUserPassword != null)
                {
                    // encrypt the password bytes as a string
                    byte[] configUserPassword = NodeSettings.ConfigUserPassword;
                    encryptedPassword = Encrypter.GetStringFromByteArray(configUserPassword);
                }

                if (NodeSettings.ConfigUserName != null)
                {
                    userName = NodeSettings.ConfigUserName;
                }

                // Only the proxies that were reset or never created are built. Working proxies are
                // reused as they are.
                if ( configProxy == null )
                {
                    if ( NodeSettings.UseSingleSignOn )
                    {
                        configProxy = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.Connect( serverName, instanceName, port, true, string.Empty, string.Empty, string.Empty, true );
                    }
                    else
                    {
                        configProxy = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.Connect( serverName, instanceName, port, false, NodeSettings.Domain, userName, encryptedPassword, true );
                    }
                    configProxyCreated = true;
                    ServerLogging.LogDebug( NodeSettings + " - Create configuration proxy.", _logger );
                }

                if ( streamingProxy == null )
                {
                    if ( NodeSettings.UseSingleSignOn )
                    {
                        streamingProxy = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.ConnectToStream( serverName, instanceName, port, true, string.Empty, string.Empty, string.Empty );
                    }
                    else
                    {
                        streamingProxy = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.ConnectToStream( serverName, instanceName, port, false, NodeSettings.Domain, userName, encryptedPassword );
                    }
                    streamingProxyCreated = true;
                    ServerLogging.LogDebug( NodeSettings + " - Create streaming proxy.", _logger );
                }

                if ( queryProxy == null )
                {
                    if ( NodeSettings.UseSingleSignOn )
                    {
                        // With single sign-on the query proxy connects without explicit
                        // credentials. The config and streaming proxies are given empty
                        // credentials and true instead.
                        queryProxy = Galtarix.QUANODOR.ClientInterface.ConnectionHelper.Connect(serverName, instanceName, port);
                    }
                    else
                    {
                        // get the password byte array out of the node
                        byte[] encryptedPasswordByteArray = NodeSettings.Password;

                        // encrypt the password bytes as a string
                        string stringEncryptedPassword = Encrypter.GetStringFromByteArray(encryptedPasswordByteArray);

                        // get the credentials for the load balancer        
                        System.Net.NetworkCredential credentials = new System.Net.NetworkCredential( NodeSettings.UserName, stringEncryptedPassword, NodeSettings.Domain);

                        // finally generate the proxies for normal usage
                        queryProxy = Galtarix.QUANODOR.ClientInterface.ConnectionHelper.Connect(serverName, instanceName, port, credentials);
                    }
                    ServerLogging.LogDebug( NodeSettings + " - Create query proxy.", _logger );
                }
            }
            catch (CommunicationException exc)
            {
                // A CommunicationException marks the node broken before rethrowing, so further
                // SetupProxies calls skip connecting. Other exceptions leave the flag unchanged.
                _nodeCommunicationBrokenFlag = true;
                ServerLogging.LogDebug("Setup proxies CommunicationException: " + exc.Message, _logger);
                if (configProxyCreated && configProxy != null)
                    configProxy.Abort();
                if (streamingProxyCreated && streamingProxy != null)
                    streamingProxy.Abort();
                throw;
            }
            catch (Exception exc)
            {
                ServerLogging.LogDebug("Setup proxies exception: " + exc.Message, _logger);
                if (configProxyCreated && configProxy != null)
                    configProxy.Abort();
                if (streamingProxyCreated && streamingProxy != null)
                    streamingProxy.Abort();
                throw;
            }

            // write the proxies back into the object
            ServerLogging.LogGetMutex("LB Cluster Node Mutex", _logger, "SetupProxies() - 2");

            // All three proxies are published together under the mutex, so readers never see a
            // half-updated set.
            _lbClusterNodeResourceMutex.WaitOne();

            try
            {
                NodeSettings.ConfigProxy = configProxy;
                NodeSettings.StreamingProxy = streamingProxy;
                QueryProxy = queryProxy;
            }
            finally
            {
                // The flag is read under the mutex. After a successful pass it is false, which
                // tells the retrying callers to try again.
                retVal = _nodeCommunicationBrokenFlag;
                ServerLogging.LogReleaseMutex("LB Cluster Node Mutex", _logger, "SetupProxies() - 2");
                _lbClusterNodeResourceMutex.ReleaseMutex();
            }

            return retVal;
        }

        #endregion Private Methods

        #region Datapersistance (internal)

        /// <summary>
        /// This method saves the Clusternode settings to the given XML-writer
        /// </summary>
        /// <param name="writer"></param>
        internal void Save(ref XmlWriter writer)
        {
            // Load expects this layout: a Version element, then the ClusterNode element, all
            // wrapped in ClusterNodeSetting.
            writer.WriteStartElement("ClusterNodeSetting");

            writer.WriteStartElement("Version");
            writer.WriteValue(Version);
            writer.WriteEndElement();

            //Write the node settings
            NodeSettings.Save(ref writer);
            writer.WriteEndElement();
        }

        /// <summary>
        /// This method loads the Clusternode settings and creates new proxies with those settings
        /// </summary>
        /// <param name="reader"></param>
        internal void Load(ref XmlReader reader)
        {
            // The loaded version is read but not compared with Version.
            int loadedVersion = 0;
            bool endFound = false;
            // Read runs before endFound is tested, so one more node is consumed after the
            // ClusterNodeSetting name is met. The loop stops at the first node named
            // ClusterNodeSetting, start or end. Reading the version already moves to the next
            // node, so no Read follows it.
            bool advanced = false;
            while ((advanced || reader.Read()) && endFound == false)
            {
                advanced = false;
                string name = reader.Name;
                switch (name)
                {
                    case "Version":
                        loadedVersion = reader.ReadElementContentAsInt();
                        advanced = true;
                        break;
                    case "ClusterNode":
                        ClusterNode node = new ClusterNode();
                        node.Load(ref reader);
                        NodeSettings = node;
                        // set up the proxies for the node load balancer combination
                        try
                        {
                            // After a successful setup the status is Probing until the next probe.
                            // A failed setup is not rethrown and only marks the node NotAvailable.
                            SetupProxies();
                            ChangeClusterNodeStatus( eClusterNodeStatus.Ready );
                        }
                        catch
                        {
                            ChangeClusterNodeStatus( eClusterNodeStatus.Error );
                        }
                        break;
                    case "ClusterNodeSetting":
                        endFound = true;
                        break;
                }
            }
        }

        #endregion Datapersistance (internal)

        /// <summary>
        /// This throws when NodeSettings is null, and so does string concatenation with this object
        /// in the log lines.
        /// </summary>
        public override string ToString()
        {
            if (NodeSettings != null)
            {
                return NodeSettings.ToString();
            }
            else throw new NullReferenceException("NodeSettings");
        }
    }
}
