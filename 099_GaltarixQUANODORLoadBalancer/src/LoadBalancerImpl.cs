/*
 * Runs a WCF front end that spreads configuration, streaming and query calls over a set of cluster
 * nodes. Most configuration and streaming calls go to the single master node. Query calls go
 * either to the master or to the Ready node with the lowest workload, and on failure they mark the
 * node Error and retry on the next best node. A background thread started by the constructor
 * re-probes the nodes after each one-minute sleep. On each pass it removes standalone nodes,
 * recovers failed ones, adopts a master and refreshes revision numbers. The node list, the master
 * and the revision table are shared by concurrent calls and guarded by one Mutex, and the node
 * list is saved to an XML settings file that the constructor loads.
 */
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;
using log4net.Core;
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Xml;
using System.IO;
using System.Text;
using System.Threading;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Globalization;

namespace Galtarix.QUANODOR.LoadBalancer
{
    // System's Version, not the Galtarix.Version namespace of 034's version texts.
    using Version = System.Version;

   /// <summary>
   /// InstanceContextMode.Single makes one instance serve every client, and
   /// ConcurrencyMode.Multiple lets calls run at the same time. For that reason the node list, the
   /// master and the revision table are guarded by m_LbImplResourceMutex. Exception details are not
   /// sent to clients; each operation turns a failure into a FaultException that carries only the
   /// message.
   /// </summary>
   [ServiceBehavior(IncludeExceptionDetailInFaults = false, ConcurrencyMode = ConcurrencyMode.Multiple, InstanceContextMode = InstanceContextMode.Single, MaxItemsInObjectGraph = int.MaxValue)]
   public class LoadBalancerImpl : IKSMSConfiguration, IKSMSStreaming, IKSMSQuery, IDisposable
   {
      #region Data

      /// <summary>
      /// All known nodes, in any status. Load and AddNewNode fill the list, while DeleteGivenNode
      /// and the maintenance thread shrink it. FindAll and the List copy constructor produce copies
      /// that can be walked after the lock is released.
      /// </summary>
      private List<ClusterNodeSettings> m_ClusterNodes;
      /// <summary>
      /// Node that receives configuration, import and streaming calls, or null when none is known.
      /// It is set by Load, AddNewNode, SetMasterNode, GetClusterNodes and the maintenance thread.
      /// It is cleared when the master is deleted or removed, or when it fails a query in
      /// SetNodeToError.
      /// </summary>
      private ClusterNodeSettings m_MasterNode;
      /// <summary>
      /// A Mutex is owned by the thread that acquired it, and that thread may acquire it again. So
      /// helpers such as GetExistingClusterNode, CheckMasterNode, Save and DeleteGivenNode can take
      /// it while their caller already holds it. Every WaitOne must be matched by one ReleaseMutex
      /// on the same thread.
      /// </summary>
      private Mutex m_LbImplResourceMutex;
      /// <summary>
      /// Runs ThreadNodeMaintenance for the lifetime of the instance; Dispose interrupts it to cut
      /// its one-minute sleep short.
      /// </summary>
      private Thread m_ThreadGetRevisionNumberFromAllNodes;
      private ServerLogging _logger;
      /// <summary>
      /// Kept so that Dispose can open a fresh logger on the same file for the stop message.
      /// </summary>
      private string m_ServerLogfile;
      /// <summary>
      /// Checked by the maintenance loop before each pass; only Dispose sets it.
      /// </summary>
      private bool m_ShuttingDown;
      /// <summary>
      /// Stamped on every node added, so that all nodes carry the same load balancer id. It is read
      /// from the settings file, or generated in the constructor when the file supplies none, and
      /// is written by the next Save.
      /// </summary>
      private Guid m_LoadBalancerIdentifier;
      /// <summary>
      /// Name of the XML settings file inside the folder from GetLoadBalancerDefaultFolder; Save
      /// and Load both use it.
      /// </summary>
      private static string ConfigurationFileName = "LoadBalancerSettings.xml";
      /// <summary>
      /// Written as the Version element of the settings file by Save.
      /// </summary>
      private int m_Version = 2;
      /// <summary>
      /// Latest known revision per database name, as reported by the master. GetBestNode(string)
      /// uses it as the minimum revision a node must have. The maintenance thread, through
      /// SetCurrentRevisionNumberToDatabase, only overwrites names already present and never adds
      /// entries.
      /// </summary>
      private Dictionary<string, int> m_DatabaseRevisionNumber;
      #endregion

      #region Initialization & Destruction

      /// <summary>
      /// Order matters here. The culture is set before any localized message is formatted, and the
      /// logger exists before Load because Load logs nodes that fail to load. The maintenance
      /// thread starts only after Load, so its first pass sees the saved nodes.
      /// </summary>
      public LoadBalancerImpl()
      {
         bool useDebugMessages = false;
         m_ServerLogfile = "QUANODOR-Loadbalancer.log";

         SetLoadbalancerLanguage();
         m_ClusterNodes = new List<ClusterNodeSettings>();
         m_MasterNode = null;
         m_LbImplResourceMutex = new Mutex();
         _logger = new ServerLogging(m_ServerLogfile, eServerType.LoadBalancer, useDebugMessages);
         m_ShuttingDown = false;
         m_DatabaseRevisionNumber = new Dictionary<string, int>();
         // Load fills m_ClusterNodes, m_MasterNode and m_LoadBalancerIdentifier; when the settings
         // file is missing, all three stay as initialized above.
         Load();
         // A file without an Identifier element leaves the id unset, so a new one is generated
         // here. It reaches disk only when something later calls Save.
         if (m_LoadBalancerIdentifier == Guid.Empty)
         {
            m_LoadBalancerIdentifier = Guid.NewGuid();
         }

         // The thread receives this instance as its parameter because ThreadNodeMaintenance is
         // static and reads every field through that reference.
         m_ThreadGetRevisionNumberFromAllNodes = new Thread(new ParameterizedThreadStart(ThreadNodeMaintenance));
         m_ThreadGetRevisionNumberFromAllNodes.Name = "Update revision numbers";
         m_ThreadGetRevisionNumberFromAllNodes.Start(this);

         // The assembly version is put into the start message so that the log shows which build
         // started.
         Version VersionNumber = Assembly.GetExecutingAssembly().GetName().Version;

         // The level is raised to All only around the start message, so the message is written
         // whatever level is configured; the previous level is then restored.
         Level backupLevel = _logger.GetLogLevel();
         _logger.SetLogLevel(Level.All);
         ServerLogging.LogInfo(string.Format(LoadBalancerMessages_lng.LogStartTime, VersionNumber), _logger);
         _logger.SetLogLevel(backupLevel);
      }

      /// <summary>
      /// Culture is per thread, and with concurrent service calls a request may run on a thread
      /// other than the one that ran the constructor. So each operation calls this first, to format
      /// messages and values in the configured language. CreateSpecificCulture turns a neutral name
      /// such as de into a specific culture for formatting, while the UI culture keeps the name as
      /// given.
      /// </summary>
      private void SetCurrentThreadCulture()
      {
         // we need the specificCulture to determine the culture
         Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(GlobalSettings.Language);
         // we also need the UICulture because it could differ from culture
         Thread.CurrentThread.CurrentUICulture = new CultureInfo(GlobalSettings.Language);
      }

      /// <summary>
      /// Reads the language for the current instance name into GlobalSettings.Language. If that
      /// name cannot be turned into a culture, the language falls back to the name of the thread's
      /// existing UI culture, so later calls to SetCurrentThreadCulture get a usable value.
      /// </summary>
      private void SetLoadbalancerLanguage()
      {
         // Initialize language
         GlobalSettings.Language = QuanodorRegistryKeyReader.ServerLanguage(GlobalSettings.CurrentInstanceName);
         try
         {
            SetCurrentThreadCulture();
         }
         catch
         {
            // in case of an connection error we want to set the current culture to the culture from the user profile
            GlobalSettings.Language = Thread.CurrentThread.CurrentUICulture.Name;
         }
      }

      #endregion

      #region Private helper functions

      /// <summary>
      /// Picks the least loaded node among the Ready nodes whose revision of databaseName is at
      /// least revisionNumber, and throws NoBestNode when none qualifies. The candidate list is
      /// built under the mutex, but workloads are read and sorted outside it. Example: nodes at
      /// revisions 12, 11 and 12 with workloads 5, 1 and 3, and revisionNumber 12, give the third
      /// node. With revisionNumber 13 none qualifies and the call throws.
      /// </summary>
      private ClusterNodeSettings GetBestNode(string databaseName, int revisionNumber)
      {
         // the list checked has to be copied because the modification of the status within a list during the thread run causes an SystemInvalidOperationException with message Collection modified
         List<ClusterNodeSettings> usableNodes = null;
         List<ClusterNodeSettings> activeNodes = null;

         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetBestNode() - 1");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            activeNodes = m_ClusterNodes.FindAll(node => node.GetClusterNodeStatus() == eClusterNodeStatus.Locked);
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetBestNode() - 1");
            m_LbImplResourceMutex.ReleaseMutex();
         }

         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetBestNode() - 2");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            usableNodes = m_ClusterNodes.FindAll(node =>
               {
                  return (node.GetRevisionToDatabase(databaseName) >= revisionNumber) &&
                    (node.GetClusterNodeStatus() == eClusterNodeStatus.Ready);
               });
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetBestNode() - 2");
            m_LbImplResourceMutex.ReleaseMutex();
         }

         ClusterNodeSettings nodeWithMinimumWorkload;
         if (usableNodes.Count > 0)
         {
            // Sorts ascending by workload, so index 0 is the least loaded node. List.Sort is not
            // stable, so among equal workloads any of them may come first. GetWorkload is called
            // again on every comparison.
            usableNodes.Sort((a, b) =>
               {
                  int aWorkload = a.GetWorkload();
                  int bWorkload = b.GetWorkload();
                  return aWorkload == bWorkload ? 0 : (aWorkload.CompareTo(bWorkload));
               });
            nodeWithMinimumWorkload = usableNodes[0];
         }
         else
         {
            // The exception reaches the calling query operation, whose outer catch turns it into a
            // FaultException and so also ends that operation's retry loop.
            throw new Exception(LoadBalancerMessages_lng.NoBestNode);
         }
         return nodeWithMinimumWorkload;
      }

      /// <summary>
      /// Uses the revision stored for databaseName as the minimum, or 0 when the name has no entry,
      /// and then applies the revision-aware selection.
      /// </summary>
      private ClusterNodeSettings GetBestNode(string databaseName)
      {
         int revisionNumber = 0;
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetBestNode() - 3");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            if (m_DatabaseRevisionNumber.ContainsKey(databaseName))
            {
               revisionNumber = m_DatabaseRevisionNumber[databaseName];
            }
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetBestNode() - 3");
            m_LbImplResourceMutex.ReleaseMutex();
         }
         return GetBestNode(databaseName, revisionNumber);
      }


      // Function that checks that the master has no exceptions, if there is any
      // function tries to connect to it. If it can not find the master an exception is thrown
      // In this function the query proxies are not used because the master is also used for query/write-task
      //       
      private void IsMasterAlive()
      {  
         // Only a master that exists, has settings and is not in Error passes. SetupProxies is
         // called on every check, and a failure there is reported as the same no-master error as a
         // missing master. When this returns normally, callers go on to use m_MasterNode directly.
         if((m_MasterNode                            != null)                                       &&
            (m_MasterNode.NodeSettings               != null)                                       &&
            (m_MasterNode.GetClusterNodeStatus()     != eClusterNodeStatus.Error))
         {
            try
            {
               m_MasterNode.SetupProxies();               
            }
            catch (Exception)
            {
               throw new Exception(LoadBalancerMessages_lng.ErrorNoMasterExists);
            }
         }
         else
         {
            throw new Exception(LoadBalancerMessages_lng.ErrorNoMasterExists);            
         }
      }

      /// <summary>
      /// Same selection as the revision-aware overload but with no database or revision filter: any
      /// Ready node, lowest workload first, and NoBestNode when no node is Ready. It is used by the
      /// query calls that fall back from the master.
      /// </summary>
      private ClusterNodeSettings GetBestNode()
      {
         ClusterNodeSettings nodeWithMinimumWorkload;
         
         // the list checked has to be copied because the modification of the status within a list
         // during the thread run causes an System.InvalidOperationException with message 'Collection was modified'
         List<ClusterNodeSettings> usableNodes = null;
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetBestNode() - 4");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            usableNodes = m_ClusterNodes.FindAll(node => node.GetClusterNodeStatus() == eClusterNodeStatus.Ready);
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetBestNode() - 4");
            m_LbImplResourceMutex.ReleaseMutex();
         }

         if (usableNodes != null && usableNodes.Count > 0)
         {
            usableNodes.Sort((a, b) =>
                             {
                                int aWorkload = a.GetWorkload();
                                int bWorkload = b.GetWorkload();
                                return aWorkload == bWorkload ? 0 : (aWorkload.CompareTo(bWorkload));
                             });
            nodeWithMinimumWorkload = usableNodes[0];
         }
         else
         {
            throw new Exception(LoadBalancerMessages_lng.NoBestNode);
         }

         return nodeWithMinimumWorkload;
      }

      /// <summary>
      /// Thread body for ParallelProbe, one thread per node. A node in Error has its proxies
      /// rebuilt before the probe and gets ForceReplication set; ShareAllClusterNodesWithMaster
      /// clears that flag after sending the node list to the master. Any failure, including one
      /// during the rebuild, leaves the node in Error instead of escaping the thread.
      /// </summary>
      private static void PingThread(object node)
      {
         ClusterNodeSettings currentNode = node as ClusterNodeSettings;

         try
         {
            if (currentNode.GetClusterNodeStatus() == eClusterNodeStatus.Error)
            {
               currentNode.SetupProxies();
               // ensure that the state of many clustered nodes is transfered to a no-master node even if it is empty
               currentNode.NodeSettings.ForceReplication = true;
            }
            currentNode.ProbeClusterNode();
         }
         catch
         {
            // set the node temporarly to error to avoid big timeouts
            currentNode.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
         }
      }

      /// <summary>
      /// Probes every node on its own thread, so one slow node does not hold up the others. It then
      /// joins the threads against a single 5000 ms budget shared by all the joins, and aborts any
      /// thread still running when its join times out. Example: if the first join returns after
      /// 3200 ms, the next may wait 1800 ms. Once 5000 ms have passed, every later join uses 0, so
      /// unfinished threads are aborted at once.
      /// </summary>
      private static void ParallelProbe(LoadBalancerImpl currentLoadBalancer)
      {
         List<Thread> pingThreads = new List<Thread>();

         foreach (ClusterNodeSettings clusterNode in currentLoadBalancer.m_ClusterNodes)
         {
            ParameterizedThreadStart pingThreadStart = new ParameterizedThreadStart(PingThread);
            Thread pingThread = new Thread(pingThreadStart);
            pingThread.Name = "Ping: " + clusterNode.ToString();
            pingThreads.Add(pingThread);
            pingThread.Start(clusterNode);
         }

         const int probeTimeout = 5000;
         int timeoutTransaction = probeTimeout;
         DateTime start = DateTime.Now;

         for (int index = 0; index < pingThreads.Count; index++)
         {
            if (!pingThreads[index].Join(timeoutTransaction))
            {
               pingThreads[index].Abort();
            }
            // The remaining budget is the fixed timeout minus the time elapsed since all probe
            // threads were started, and it is clamped to 0 below.
            timeoutTransaction = probeTimeout - (Math.Abs(  (int)(DateTime.Now.Subtract(start).TotalMilliseconds)  ));
            if (timeoutTransaction < 0)
            {
               timeoutTransaction = 0;
            }
         }
      }

      // thread needed for updating the database revision number
      private static void ThreadNodeMaintenance(object loadBalancer)
      {
         // Each pass probes a copy of all nodes and sorts out their status, then removes
         // standalone nodes and retries the nodes that were in Error. After that it shares the
         // node list with the master, refreshes revision numbers, flags outdated nodes and sleeps
         // one minute.
         LoadBalancerImpl currentLoadBalancer = loadBalancer as LoadBalancerImpl;
         if (currentLoadBalancer == null)
         {
            throw new ArgumentNullException("loadBalancer", "Function: ThreadNodeMaintenance()");
         }

         // One minute between passes; Dispose interrupts this sleep.
         TimeSpan sleepTime = new TimeSpan(0, 1, 0);
         // These lists are reused across passes and cleared after use. They are filled inside the
         // ForEach and acted on only afterwards, because the list being walked must not change
         // during the walk.
         List<ClusterNodeSettings> nodesToRemove = new List<ClusterNodeSettings>();
         List<ClusterNodeSettings> nodesToProbe = new List<ClusterNodeSettings>();
         List<ClusterNodeSettings> tempClusterNodes = null;
         while (!currentLoadBalancer.m_ShuttingDown)
         {
            try
            {
               // probe all nodes in parallel
               ServerLogging.LogGetMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 1");
               currentLoadBalancer.m_LbImplResourceMutex.WaitOne();
               try
               {
                  // The copy is taken under the mutex, so the slow remote calls below run without
                  // holding the lock and are not affected by nodes being added or deleted at the
                  // same time.
                  tempClusterNodes = new List<ClusterNodeSettings>(currentLoadBalancer.m_ClusterNodes);
               }
               finally
               {
                  ServerLogging.LogReleaseMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 1");
                  currentLoadBalancer.m_LbImplResourceMutex.ReleaseMutex();
               }
               
               tempClusterNodes.ForEach(delegate(ClusterNodeSettings node)
               {
                  // get the status from the node 
                  eClusterNodeStatus currentNodeStatus = node.GetClusterNodeStatus();
                  try
                  {
                     // Nodes already in Error are not queried in this step; they are only
                     // collected for the recovery step further down.
                     if (currentNodeStatus != eClusterNodeStatus.Error)
                     {
                        eInstanceType clusterType = eInstanceType.StandaloneServer;

                        // get the serverType, if this fails set up the channels for the node and try this again
                        try
                        {
                           // On a CommunicationException the proxies are rebuilt and the call is
                           // tried once more. A second failure falls through to the outer catch,
                           // which sets the node to Error.
                           clusterType = node.NodeSettings.ConfigProxy.GetSearchServerType();
                        }
                        catch (CommunicationException)
                        {
                           node.SetupProxies();
                           clusterType = node.NodeSettings.ConfigProxy.GetSearchServerType();
                        }

                        // remove all standalone nodes in state no master from cluster
                        if (clusterType == eInstanceType.StandaloneServer)
                        {
                           // Standalone nodes are only collected here and are removed after the
                           // ForEach, under the mutex.
                           nodesToRemove.Add(node);
                           ServerLogging.LogWarn(string.Format(LoadBalancerMessages_lng.RemovedTypeChangedNode, node.NodeSettings.ServerName), currentLoadBalancer._logger);
                        }
                        else if ((clusterType & (eInstanceType.MasterNode | eInstanceType.SlaveNode)) > 0)
                        {
                           // If any of the three proxies is Closing, Closed or Faulted, the node
                           // is put in Error, which sends it to the recovery step on the next
                           // pass.
                           if (!CheckClusteNodeProxiesState(node))
                           {
                              // when there is no connection to the node set the node state to communication
                              node.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                           }
                           else
                           {
                              // determine the serverState of the search server
                              eKSSStatus kssStatus = node.NodeSettings.ConfigProxy.GetSearchServerStatus();
                              // A remote status of OnLoad becomes local Error, and a remote
                              // OnError becomes Locked. Every GetBestNode overload selects only
                              // Ready nodes, so Locked nodes receive no queries. Any other status
                              // value leaves the node's status as it was.
                              switch (kssStatus)
                              {
                                 case eKSSStatus.OnLoad:
                                    // set the nodes to error, the search server on the node is not started (Startup State)
                                    // we set the status to communication that the node get probed again in the next ping pass
                                    node.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                                    break;
                                 case eKSSStatus.Ready:
                                    // set the node to active
                                    node.ChangeClusterNodeStatus(eClusterNodeStatus.Ready);
                                    // Ready nodes refresh their per-database revisions, which
                                    // GetBestNode(string, int) compares and the outdated-node
                                    // check further down reads.
                                    node.UpdateRevisionNumbers();

                                    // set master node to the first node identified as master
                                    ServerLogging.LogGetMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 2");
                                    currentLoadBalancer.m_LbImplResourceMutex.WaitOne();
                                    // Only the first master-type node seen while no master is set
                                    // is adopted; later ones do not replace it here.
                                    if (currentLoadBalancer.m_MasterNode == null && clusterType == eInstanceType.MasterNode)
                                    {
                                       currentLoadBalancer.m_MasterNode = node;
                                    }
                                    ServerLogging.LogReleaseMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 2");
                                    currentLoadBalancer.m_LbImplResourceMutex.ReleaseMutex();
                                    break;
                                 case eKSSStatus.OnError:
                                    // set the nodes to management because we do not want inforce other write commands to the nodes
                                    node.ChangeClusterNodeStatus(eClusterNodeStatus.Locked);
                                    break;
                              }
                           }
                        }
                     }
                  }
                  catch (Exception)
                  {
                     // set the node temporarly to error to avoid big timeouts
                     node.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                  }

                  // This uses the status captured before the pass. A node that fails during this
                  // pass is therefore retried only on the next pass, a minute later.
                  if (currentNodeStatus == eClusterNodeStatus.Error)
                  {
                     nodesToProbe.Add(node);
                  }
               });

               // remove these nodes in a synchronous way because the nodes to remove are a subset of all nodes and the list can not be modified during the delegate run
               if (nodesToRemove.Count > 0)
               {
                  ServerLogging.LogGetMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 3");
                  currentLoadBalancer.m_LbImplResourceMutex.WaitOne();
                  try
                  {
                     // When a removed node carried the master flag, m_MasterNode is cleared as
                     // well, so that another master can be adopted from the remaining nodes.
                     nodesToRemove.ForEach(delegate(ClusterNodeSettings node)
                     {
                        currentLoadBalancer.m_ClusterNodes.Remove(node);
                        if (node.NodeSettings.IsMaster())
                        {
                           node = null;
                           currentLoadBalancer.m_MasterNode = null;
                        }
                     });
                  }
                  finally
                  {
                     ServerLogging.LogReleaseMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 3");
                     currentLoadBalancer.m_LbImplResourceMutex.ReleaseMutex();
                  }
                  nodesToRemove.Clear();
               }

               if (nodesToProbe.Count > 0)
               {
                  // Recovery for nodes that were in Error: clear the broken-communication flag,
                  // rebuild the proxies and probe. A failure anywhere is swallowed, and the node
                  // stays in Error until the next pass.
                  nodesToProbe.ForEach(delegate(ClusterNodeSettings node)
                  {
                     try
                     {
                        node.ResetNodeCommunicationBrokenFlag();
                        node.SetupProxies();
                        node.ProbeClusterNode();
                        // ensure that the state of clustered nodes is transfered to a no-master node even if it is empty
                        node.NodeSettings.ForceReplication = true;
                        string message = string.Format(LoadBalancerMessages_lng.NodeReadyAgain, node.NodeSettings.ServerName);
                        ServerLogging.LogInfo(message, currentLoadBalancer._logger);

                        // A recovered master is adopted only if no master is set. A second master
                        // is logged and put in Error, so its master configuration is not spread.
                        if (node.NodeSettings.IsMaster())
                        {
                           ServerLogging.LogGetMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 4");
                           currentLoadBalancer.m_LbImplResourceMutex.WaitOne();
                           try
                           {
                              if (currentLoadBalancer.m_MasterNode == null)
                              {
                                 currentLoadBalancer.m_MasterNode = node;
                              }
                              else
                              {
                                 // if the master already exceeds ... this indicates that more than 1 node is master. Warn and ignore
                                 if (currentLoadBalancer.m_MasterNode != node)
                                 {
                                    ServerLogging.LogWarn(string.Format(LoadBalancerMessages_lng.RogueMasterRecovered, node.NodeSettings.ServerName), currentLoadBalancer._logger);
                                    // set the rogue node to error to avoid propagation of wrong master configuration
                                    node.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                                 }
                              }
                           }
                           finally
                           {
                              ServerLogging.LogReleaseMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 4");
                              currentLoadBalancer.m_LbImplResourceMutex.ReleaseMutex();
                           }
                        }
                     }
                     catch
                     {
                     }
                  });

                  // clear the lists and wait...                     
                  nodesToRemove.Clear();
                  nodesToProbe.Clear();
               }

               // update additionally if there has changed any setting on slave nodes
               // this can happen when the service of the master node is shutdown and
               // the clients uses the loadbalancer to serve this, so updates can be forced
               currentLoadBalancer.ShareAllClusterNodesWithMaster();

               ServerLogging.LogGetMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 5");
               // The revision refresh and the outdated-node check read the master and walk
               // m_ClusterNodes itself, so they run with the mutex held. The nested
               // CheckMasterNode and SetCurrentRevisionNumberToDatabase calls take the same Mutex
               // again.
               currentLoadBalancer.m_LbImplResourceMutex.WaitOne();
               try
               {
                  // update the revision number to database on the loadbalancer
                  if (currentLoadBalancer.CheckMasterNode())
                  {
                     foreach (KeyValuePair<string, int> item in currentLoadBalancer.m_DatabaseRevisionNumber)
                     {
                        // Each tracked database's stored revision is replaced with the master's
                        // value, so the table follows the master rather than any other node.
                        int revision = currentLoadBalancer.m_MasterNode.GetRevisionToDatabase(item.Key);
                        currentLoadBalancer.SetCurrentRevisionNumberToDatabase(item.Key, revision);
                     }

                     // check if any node is outdated
                     currentLoadBalancer.m_ClusterNodes.ForEach(node =>
                        {
                           if (node.GetClusterNodeStatus() == eClusterNodeStatus.Ready)
                           {
                              foreach (KeyValuePair<string, int> revisions in currentLoadBalancer.m_DatabaseRevisionNumber)
                              {
                                 int revisionDatabase = node.GetRevisionToDatabase(revisions.Key);
                                 // A Ready node is put in Error when its revision is above 3 but
                                 // at least two behind the stored one. Example: with 10 stored, a
                                 // node at 8 is flagged (8 <= 8) and a node at 9 is kept. A node
                                 // at 3 or below is never flagged by this rule.
                                 if ((revisionDatabase > 3) && (revisionDatabase <= (revisions.Value - 2)))
                                 {
                                    ServerLogging.LogError(LoadBalancerMessages_lng.OutdatedNode, currentLoadBalancer._logger);
                                    node.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                                 }
                              }
                           }
                        });
                  }
                  ServerLogging.LogDebug("Number of nodes: " + currentLoadBalancer.m_ClusterNodes.Count, currentLoadBalancer._logger);
                  // Per-node status lines are logged only when at least one node is not Ready, so
                  // a fully Ready cluster logs just the count.
                  if (currentLoadBalancer.m_ClusterNodes.FindAll(node => node.GetClusterNodeStatus() != eClusterNodeStatus.Ready).Count > 0)
                     foreach (ClusterNodeSettings node in currentLoadBalancer.m_ClusterNodes)
                     {
                        ServerLogging.LogDebug(node+" state = "+node.GetClusterNodeStatus(), currentLoadBalancer._logger);                        
                     }   
               }
               finally
               {
                  ServerLogging.LogReleaseMutex("LB impl Mutex", currentLoadBalancer._logger, "ThreadNodeMaintenance() - 5");
                  currentLoadBalancer.m_LbImplResourceMutex.ReleaseMutex();
               }
               // The sleep is inside the try, so an interrupt from Dispose lands in the
               // ThreadInterruptedException catch and the loop then checks m_ShuttingDown. Any
               // other failure is logged and skips the sleep, so the next pass starts at once.
               Thread.Sleep(sleepTime);
            }
            catch (ThreadInterruptedException)
            {
            }
            catch (Exception e)
            {
               ServerLogging.LogWarn(string.Format(LoadBalancerMessages_lng.WarningUpdateRevision, e.Message), currentLoadBalancer._logger);
            }
         }
      }

      /// <summary>
      /// Returns true only if the query, configuration and streaming proxies are each Created,
      /// Opening or Opened; any of them in another state, such as Faulted or Closed, gives false.
      /// </summary>
      private static bool CheckClusteNodeProxiesState(ClusterNodeSettings node)
      {
         if (node.QueryProxy.State != CommunicationState.Opened &&
              node.QueryProxy.State != CommunicationState.Opening &&
              node.QueryProxy.State != CommunicationState.Created)
         {
            return false;
         }
         if (node.NodeSettings.ConfigProxy.State != CommunicationState.Opened &&
             node.NodeSettings.ConfigProxy.State != CommunicationState.Opening &&
             node.NodeSettings.ConfigProxy.State != CommunicationState.Created)
         {
            return false;
         }
         if (node.NodeSettings.StreamingProxy.State != CommunicationState.Opened &&
             node.NodeSettings.StreamingProxy.State != CommunicationState.Opening &&
             node.NodeSettings.StreamingProxy.State != CommunicationState.Created)
         {
            return false;
         }
         return true;
      }


      #endregion
      // this section contains only functions for configuration
      #region IKSMSConfiguration

      List<ClusterNode> IKSMSConfiguration.GetClusterNodes()
      {
         // Refreshes every node's status with ParallelProbe, which can take about five seconds,
         // and returns the settings of all nodes whatever their status. Everything runs under the
         // mutex, so other calls wait for the probe. A master-flagged node becomes master only if
         // none is set and it probed Ready; any other master-flagged node is put in Error.
         try
         {
            SetCurrentThreadCulture();
            // Checks the caller against the configured group. A refusal throws and, like every
            // failure in this method, reaches the client as a FaultException.
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            List<ClusterNode> nodeList = new List<ClusterNode>();

            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetClusterNodes()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               // update the status                  
               ParallelProbe(this);
               m_ClusterNodes.ForEach(node =>
               {
                  nodeList.Add(node.NodeSettings);

                  if (node.NodeSettings.IsMaster())
                  {
                     if (m_MasterNode == null)
                     {
                        // check if node is really alive and working
                        if (node.GetClusterNodeStatus() == eClusterNodeStatus.Ready)
                        {
                           m_MasterNode = node;
                           // Called while the mutex is held; its own locking takes the same Mutex
                           // again on this thread.
                           ShareAllClusterNodesWithMaster();
                        }
                     }
                     else
                     {
                        // if the master already exceeds ... this indicates that more than 1 node is master. Warn and ignore
                        if (m_MasterNode != node)
                        {
                           ServerLogging.LogWarn(string.Format(LoadBalancerMessages_lng.RogueMasterRecovered, node.NodeSettings.ServerName), _logger);
                           // set the rogue node to error to avoid propagation of wrong master configuration
                           node.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
                        }
                     }
                  }
               });
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetClusterNodes()");
               m_LbImplResourceMutex.ReleaseMutex();
            }

            return nodeList;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      Guid IKSMSConfiguration.AddNewNode(ClusterNode node)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            // When nodes exist but no master is known, a new node cannot take its MasterIdentifier
            // from a master, so the call is refused. The first node of an empty cluster is
            // allowed.
            if (m_MasterNode == null && m_ClusterNodes.Count > 0)
            {
               throw new FaultException(LoadBalancerMessages_lng.CannotAddNodeUntilMasterSet);
            }

            Guid retVal = new Guid();
            // only add a node if it has an address inside
            if (node != null)
            {
               string newPassword = String.Empty;
               // Whatever credentials the caller sent are replaced: single sign-on, an empty
               // domain and user name, and a password built from an empty string.
               node.UseSingleSignOn = true;
               node.Domain = String.Empty;
               node.UserName = String.Empty;
               node.Password = Encrypter.GetByteArrayFromString(ref newPassword);
               // Matches by identifier first, then by server, instance and port. Adding a known
               // node again therefore returns its existing identifier instead of creating a
               // duplicate.
               ClusterNodeSettings existingNode = GetExistingClusterNode(node);
               if (existingNode == null)
               {
                  retVal = Guid.NewGuid();
                  node.NodeIdentifier = retVal;                  

                  // ensure that all nodes have the same loadbalancer id to avoid wrong configuration and false positive deletion
                  ServerLogging.LogGetMutex("LB impl Mutex", _logger, "AddNewNode() - 1");
                  m_LbImplResourceMutex.WaitOne();
                  try
                  {
                     // Every node carries this load balancer's id and the cluster's master id.
                     // Without a master, the new node's own identifier becomes the master id, so
                     // the first node of a new cluster defines it.
                     node.LoadBalancerIdentifier = m_LoadBalancerIdentifier;

                     if (m_MasterNode != null && m_MasterNode.NodeSettings != null)
                     {
                        node.MasterIdentifier = m_MasterNode.NodeSettings.MasterIdentifier;
                     }
                     else
                     {
                        node.MasterIdentifier = retVal;
                     }
                  }
                  finally
                  {
                     ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "AddNewNode() - 1");
                     m_LbImplResourceMutex.ReleaseMutex();
                  }
                  existingNode = new ClusterNodeSettings(_logger, node);
                  // The node is added only if its probe does not report Error. Otherwise
                  // Guid.Empty is returned and the node list is unchanged, although Save below
                  // still runs.
                  eClusterNodeStatus currentState = existingNode.ProbeClusterNode();
                  if (existingNode != null && currentState != eClusterNodeStatus.Error)
                  {
                     ServerLogging.LogGetMutex("LB impl Mutex", _logger, "AddNewNode() - 2");
                     m_LbImplResourceMutex.WaitOne(); //do not change!, lock before Add
                     try
                     {
                        m_ClusterNodes.Add(existingNode);
                        // A node whose settings mark it as master replaces the current master.
                        if (node.IsMaster())
                        {
                           m_MasterNode = existingNode;
                        }
                     }
                     finally
                     {
                        ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "AddNewNode() - 2");
                        m_LbImplResourceMutex.ReleaseMutex();
                     }

                     if (_logger != null)
                     {
                        string kindOfNode = eInstanceTypeToString.GetInstanceTypeDescription(existingNode.GetClusterNodeType());
                        ServerLogging.LogInfo(string.Format(LoadBalancerMessages_lng.AddNode, node.ServerName, kindOfNode), _logger);
                     }
                  }
                  else
                  {
                     retVal = Guid.Empty;
                  }
                  Save();
               }
               else
               {
                  retVal = existingNode.NodeSettings.NodeIdentifier;
               }
            }
            else
            {
               // A null node returns at once with the identifier still at its default value, and
               // the node list is not shared.
               return retVal;
            }
            // Runs for new and existing nodes alike, so a Ready master is sent the current list
            // after every successful add.
            ShareAllClusterNodesWithMaster();
            return retVal;
         }
         catch (EndpointNotFoundException e)
         {
            // Endpoint and access-denied errors reach the client as typed faults carrying a fatal
            // ServerExceptions; all other errors become plain faults with only the message.
            ServerExceptions se = new ServerExceptions(eExceptionType.fatal, eExceptionClass.EndpointNotFoundException);
            throw new FaultException<ServerExceptions>(se, e.Message);
         }
         catch (System.ServiceModel.Security.SecurityAccessDeniedException e)
         {
            ServerExceptions se = new ServerExceptions(eExceptionType.fatal, eExceptionClass.SecurityAccessDeniedException);
            throw new FaultException<ServerExceptions>(se, e.Message);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      // the function ensures that all nodes share the same cluster node informations
      private void ShareAllClusterNodesWithMaster()
      {
         // Does nothing unless the master is Ready and has all its proxies. The master is sent the
         // settings of the other Ready nodes; nodes in other states are left out, and if there is
         // no other Ready node nothing is sent.
         if (CheckMasterNode())
         {
            if (m_MasterNode != null)
            {
               List<ClusterNode> nodes = GenerateClusterNodes();
               // Takes the master's own entry out of the list, so the master receives only the
               // other nodes.
               nodes.Remove(m_MasterNode.NodeSettings);
               if (nodes.Count > 0)
               {
                  m_MasterNode.NodeSettings.ConfigProxy.ShareClusterNodes(nodes);

                  //after sharing them with the master, we reset the ForceReplication flag
                  nodes.ForEach(node => node.ForceReplication = false);
               }
            }
            else
            {
               ServerLogging.LogWarn(LoadBalancerMessages_lng.WarnCannotUpdateMasterWithNodesList, _logger);
            }
         }
      }

      /// <summary>
      /// Collects the settings of Ready nodes only, under the mutex. The returned list is new, so
      /// callers may change it, as ShareAllClusterNodesWithMaster does.
      /// </summary>
      private List<ClusterNode> GenerateClusterNodes()
      {
         List<ClusterNode> nodes = new List<ClusterNode>();

         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GenerateClusterNodes()");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            m_ClusterNodes.ForEach(node =>
            {
               if (node.GetClusterNodeStatus() == eClusterNodeStatus.Ready)
               {
                  nodes.Add(node.NodeSettings);
               }
            }
            );
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GenerateClusterNodes()");
            m_LbImplResourceMutex.ReleaseMutex();
         }

         return nodes;
      }

      /// <summary>
      /// Looks up a node by its identifier only, under the mutex, and returns null when no node
      /// matches.
      /// </summary>
      private ClusterNodeSettings GetExistingClusterNode(Guid identifier)
      {
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetExistingClusterNode() - 1");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            return m_ClusterNodes.Find(existingNode => existingNode.NodeSettings.NodeIdentifier == identifier);
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetExistingClusterNode() - 1");
            m_LbImplResourceMutex.ReleaseMutex();
         }
      }

      /// <summary>
      /// Falls back to server name, instance name and port when no identifier matches, so a node
      /// sent again without its identifier is still recognized.
      /// </summary>
      private ClusterNodeSettings GetExistingClusterNode(ClusterNode node)
      {
         ClusterNodeSettings foundNode;
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetExistingClusterNode() - 2");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            foundNode = m_ClusterNodes.Find(existingNode => existingNode.NodeSettings.NodeIdentifier == node.NodeIdentifier);
            if (foundNode == null)
            {
               foundNode = m_ClusterNodes.Find(existingNode => (existingNode.NodeSettings.ServerName == node.ServerName) &&
                  (existingNode.NodeSettings.InstanceName == node.InstanceName) && (existingNode.NodeSettings.Port == node.Port));
            }
            return foundNode;
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetExistingClusterNode() - 2");
            m_LbImplResourceMutex.ReleaseMutex();
         }
      }

      /// <summary>
      /// Overwrites the stored revision only for databases already tracked; an unknown name is
      /// ignored rather than added.
      /// </summary>
      private void SetCurrentRevisionNumberToDatabase(string database, int revisionNumber)
      {
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "SetCurrentRevisionNumberToDatabase()");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            if (m_DatabaseRevisionNumber.ContainsKey(database))
            {
               m_DatabaseRevisionNumber[database] = revisionNumber;
            }
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "SetCurrentRevisionNumberToDatabase()");
            m_LbImplResourceMutex.ReleaseMutex();
         }
      }

      /// <summary>
      /// The permission check runs before DeleteGivenNode. DeleteGivenNode already turns its own
      /// failures into a FaultException, which the catch here wraps again with the same message.
      /// </summary>
      void IKSMSConfiguration.DeleteNode(Guid identifier)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            identifier = DeleteGivenNode(identifier);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// First asks the node itself to delete the identifier; if the node cannot be reached, this
      /// is only logged and the node is still removed here. Deleting the master clears m_MasterNode
      /// and resets every remaining node's MasterIdentifier. The change is saved at once. An
      /// unknown identifier ends in a FaultException with CannotDeleteBecauseItDoesNotExist.
      /// </summary>
      private Guid DeleteGivenNode(Guid identifier)
      {
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "DeleteGivenNode()");
         // The mutex is held across the lookup, the remote call, the removal and Save.
         // GetExistingClusterNode and Save take it again on this thread, and SetMasterNode calls
         // this method while already holding it.
         m_LbImplResourceMutex.WaitOne();
         ClusterNodeSettings existingNode;
         try
         {
            existingNode = GetExistingClusterNode(identifier);
            if (existingNode != null)
            {
               try
               {
                  existingNode.NodeSettings.ConfigProxy.DeleteNode(identifier);
               }
               catch
               {
                  ServerLogging.LogWarn(string.Format(LoadBalancerMessages_lng.CannotReachNodeToDelete, identifier), _logger);
               }
               m_ClusterNodes.Remove(existingNode);
               if (existingNode.NodeSettings.IsMaster())
               {
                  m_MasterNode = null;
                  // We need to remove the Master GUID from all other nodes, because it no longer exists and every other node that will later become a master must have a new unique ID which is done automatically
                  m_ClusterNodes.ForEach(otherNode => otherNode.NodeSettings.MasterIdentifier = new Guid());
               }
               ServerLogging.LogInfo(string.Format(LoadBalancerMessages_lng.DeleteNode, identifier), _logger);
               Save();
            }
            else
            {
               throw new Exception(string.Format(LoadBalancerMessages_lng.CannotDeleteBecauseItDoesNotExist, identifier));
            }
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "DeleteGivenNode()");
            m_LbImplResourceMutex.ReleaseMutex();
         }
         return identifier;
      }

      int IKSMSConfiguration.GetRevisionToDatabase(string database)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            return GetRevisionNumberToDatabase(database);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// The master check and the master's revision query run together under the mutex. Without a
      /// usable master, the no-master error reaches the caller, who turns it into a fault.
      /// </summary>
      private int GetRevisionNumberToDatabase(string database)
      {
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetRevisionNumberToDatabase()");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            IsMasterAlive();
            return m_MasterNode.GetRevisionToDatabase(database);
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetRevisionNumberToDatabase()");
            m_LbImplResourceMutex.ReleaseMutex();
         }
      }

      void IKSMSConfiguration.PortClusterNodeToStandalone()
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            throw new NotImplementedException();            
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      void IKSMSConfiguration.ShareClusterNodes(List<ClusterNode> nodes)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            throw new NotImplementedException();
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Returns true only when the caller passes the permission check; otherwise the caller gets a
      /// FaultException. It therefore tests credentials, not the state of any node.
      /// </summary>
      bool IKSMSConfiguration.PingWithCredentials()
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            return true;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Databases are managed on the master only. IsMasterAlive turns a missing or failed master
      /// into the no-master error before the proxy is used.
      /// </summary>
      bool IKSMSConfiguration.AddDatabase(string databaseName, eDatabaseType databaseType)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();

            return m_MasterNode.NodeSettings.ConfigProxy.AddDatabase(databaseName, databaseType);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Automatic update settings for a database are passed to the master only.
      /// </summary>
      void IKSMSConfiguration.AutomaticUpdate(string databaseName, AutomaticUpdate automaticUpdate, string storedProcedureUsed)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.NodeSettings.ConfigProxy.AutomaticUpdate(databaseName, automaticUpdate, storedProcedureUsed);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      void IKSMSConfiguration.CancelImport(string databaseName)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.NodeSettings.ConfigProxy.CancelImport(databaseName);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// The active flag is set through the master; the load balancer keeps no database state of
      /// its own.
      /// </summary>
      void IKSMSConfiguration.DatabaseIsActive(string databaseName, bool isActive)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.NodeSettings.ConfigProxy.DatabaseIsActive(databaseName, isActive);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Unlike most configuration calls, a master that is missing or not Ready yields an empty
      /// list instead of a fault.
      /// </summary>
      List<string> IKSMSConfiguration.GetAvailableDatabases()
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            if (CheckMasterNode())
            {
               return m_MasterNode.NodeSettings.ConfigProxy.GetAvailableDatabases();
            }
            return new List<string>();
         }
         catch(Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Stricter than IsMasterAlive: the master must be Ready and have settings and all three
      /// proxies, and the result is a bool instead of an exception. The proxies are not rebuilt
      /// here.
      /// </summary>
      private bool CheckMasterNode()
      {
         bool retVal = false;
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "CheckMasterNode()");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            if (m_MasterNode != null && m_MasterNode.NodeSettings != null && m_MasterNode.NodeSettings.ConfigProxy != null && m_MasterNode.NodeSettings.StreamingProxy != null && m_MasterNode.QueryProxy != null && m_MasterNode.GetClusterNodeStatus() == eClusterNodeStatus.Ready)
            {
               retVal = true;
            }
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "CheckMasterNode()");
            m_LbImplResourceMutex.ReleaseMutex();
         }
         return retVal;
      }

      DatabaseProperties IKSMSConfiguration.GetDatabaseProperties(string databaseName)
      {
         DatabaseProperties retVal;
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            retVal = m_MasterNode.NodeSettings.ConfigProxy.GetDatabaseProperties(databaseName);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
         return retVal;
      }

      eDatabaseConfigurationStatus IKSMSConfiguration.GetDatabaseStatus(string databaseName)
      {
         try
         {
            SetCurrentThreadCulture();
            eDatabaseConfigurationStatus retVal = eDatabaseConfigurationStatus.Error;
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            retVal = m_MasterNode.NodeSettings.ConfigProxy.GetDatabaseStatus(databaseName);
            return retVal;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      eDatabaseType IKSMSConfiguration.GetDatabaseType(string databaseName)
      {
         try
         {
            SetCurrentThreadCulture();
            eDatabaseType retVal;
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            retVal = m_MasterNode.NodeSettings.ConfigProxy.GetDatabaseType(databaseName);
            return retVal;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Adds the load balancer's own counters to those of each node, under the mutex. A node that
      /// cannot be reached adds nothing and raises no error. Example: own counts of 1 warning and 0
      /// errors, nodes reporting 2/1 and 3/0, and a third node unreachable, give 6 warnings and 1
      /// error.
      /// </summary>
      void IKSMSConfiguration.GetErrorCounters(out int WarningCounter, out int ErrorCounter)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            int warningCounter = 0;
            int errorCounter = 0;
            int sumWarning = 0, sumError = 0;
            WarningCounter = 0;
            ErrorCounter = 0;

            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetErrorCounters()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               CounterReport counterReport = _logger.GetCounterReport();
               warningCounter = counterReport.WarningCounter;
               errorCounter = counterReport.ErrorCounter;
               sumWarning += warningCounter;
               sumError += errorCounter;
               m_ClusterNodes.ForEach(node =>
                  {
                     try
                     {
                        // warningCounter and errorCounter are reused as out targets for each node,
                        // after the load balancer's own counts were added to the sums.
                        node.NodeSettings.ConfigProxy.GetErrorCounters(out warningCounter, out errorCounter);
                        sumWarning += warningCounter;
                        sumError += errorCounter;
                     }
                     catch
                     {
                     }
                  });
               WarningCounter = sumWarning;
               ErrorCounter = sumError;
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetErrorCounters()");
               m_LbImplResourceMutex.ReleaseMutex();
            }
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Reading sample lines for import setup is done by the master's configuration proxy.
      /// </summary>
      List<List<string>> IKSMSConfiguration.GetFirstLines(string databaseName, int numberOfLines, DatabaseProperties databaseProperties)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.GetFirstLines(databaseName, numberOfLines, databaseProperties);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      List<List<string>> IKSMSConfiguration.GetOriginalFirstLines(string databaseName, int count, DatabaseProperties databaseProperties)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.GetOriginalFirstLines(databaseName, count, databaseProperties);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Driver and connection checks are run by the master through its configuration proxy, so the
      /// result describes the master, not the load balancer.
      /// </summary>
      bool IKSMSConfiguration.AreDriversInstalled(RelationalConnectionObject connectionObject)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.AreDriversInstalled(connectionObject);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      bool IKSMSConfiguration.TestDatabaseConnection(RelationalConnectionObject connectionObject)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.TestDatabaseConnection(connectionObject);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      List<string> IKSMSConfiguration.GetListOfDatabasesFromRelationalDatabaseServer(RelationalConnectionObject connectionObject)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.GetListOfDatabasesFromRelationalDatabaseServer(connectionObject);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      List<string> IKSMSConfiguration.GetOnlyStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.GetOnlyStoredProcedureFromRelationalDatabase(connectionObject);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      List<List<string>> IKSMSConfiguration.GetPreviewFromRelationalDatabase(RelationalConnectionObject connectionObject)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.GetPreviewFromRelationalDatabase(connectionObject);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Builds one list from the load balancer's log and from each reachable node's log. Each
      /// block is an empty line, then the messages, then a delimiter line naming the source, such
      /// as ******NodeA****** after that node's messages. Nodes that cannot be reached are left out
      /// without error.
      /// </summary>
      List<string> IKSMSConfiguration.GetRecentErrorLogMessages()
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

            string nodeDelimiter = "******{0}******";
            List<string> errorLogMessage;
            List<string> allMessages = new List<string>();
            List<ClusterNodeSettings> tempNodes = null;
            errorLogMessage = null;

            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetRecentErrorLogMessages()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               tempNodes = m_ClusterNodes;
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetRecentErrorLogMessages()");
               m_LbImplResourceMutex.ReleaseMutex();
            }

            allMessages.Add(string.Empty);
            allMessages.AddRange(_logger.GetRecentErrorLogMessages());
            allMessages.Add(string.Format(nodeDelimiter, LoadBalancerMessages_lng.LoadBalancerName));
            tempNodes.ForEach(node =>
            {
               try
               {
                  errorLogMessage = node.NodeSettings.ConfigProxy.GetRecentErrorLogMessages();
                  allMessages.Add(string.Empty);
                  allMessages.AddRange(errorLogMessage);
                  allMessages.Add(string.Format(nodeDelimiter, node.NodeSettings.ServerName));
               }
               catch
               {
               }
            });

            return allMessages;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Same layout as GetRecentErrorLogMessages, but with the general log messages of the load
      /// balancer and of each reachable node.
      /// </summary>
      List<string> IKSMSConfiguration.GetRecentLogMessages()
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            List<string> logMessage = null;
            List<string> allMessages = new List<string>();
            List<ClusterNodeSettings> tempNodes = null;
            string nodeDelimiter = "******{0}******";

            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetRecentLogMessages()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               tempNodes = m_ClusterNodes;
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetRecentLogMessages()");
               m_LbImplResourceMutex.ReleaseMutex();
            }

            allMessages.Add(string.Empty);
            allMessages.AddRange(_logger.GetRecentLogMessages());
            allMessages.Add(string.Format(nodeDelimiter, LoadBalancerMessages_lng.LoadBalancerName));
            tempNodes.ForEach(node =>
            {
               try
               {
                  logMessage = node.NodeSettings.ConfigProxy.GetRecentLogMessages();
                  allMessages.Add(string.Empty);
                  allMessages.AddRange(logMessage);
                  allMessages.Add(string.Format(nodeDelimiter, node.NodeSettings.ServerName));
               }
               catch
               {
               }
            });

            return allMessages;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      List<string> IKSMSConfiguration.GetRelationalDatabaseServersInNetwork(eRelationalServerType relationalDatabaseType)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.GetRelationalDatabaseServersInNetwork(relationalDatabaseType);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      eKSSStatus IKSMSConfiguration.GetSearchServerStatus()
      {
         SetCurrentThreadCulture();
         try
         {            
            throw new NotImplementedException();
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Reports the LoadBalancer instance type without a permission check or any node contact.
      /// </summary>
      eInstanceType IKSMSConfiguration.GetSearchServerType()
      {
         return eInstanceType.LoadBalancer;
      }

      /// <summary>
      /// Returned from ConfigurationInterfaceVersion.Value without contacting any node.
      /// </summary>
      Version IKSMSConfiguration.GetServerConfigurationInterfaceVersion()
      {
         return ConfigurationInterfaceVersion.Value;
      }

      List<string> IKSMSConfiguration.GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(connectionObject);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      void IKSMSConfiguration.GoInErrorStateWhenImportFails(string databaseName, bool goInErrorState)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.NodeSettings.ConfigProxy.GoInErrorStateWhenImportFails(databaseName, goInErrorState);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// The import is passed through the master's ClusterNodeSettings rather than straight to its
      /// configuration proxy.
      /// </summary>
      void IKSMSConfiguration.ImportDatabase(DatabaseProperties databaseProperties)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.ImportDatabase(databaseProperties);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Load-on-demand settings are passed to the master only.
      /// </summary>
      void IKSMSConfiguration.LoadOnDemand(string databaseName, bool load, TimeSpan time)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.NodeSettings.ConfigProxy.LoadOnDemand(databaseName, load, time);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      void IKSMSConfiguration.RecordsOnImport(string databaseName, out long currentlyImportedRecords, out long totalNumberRecords)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            {
               currentlyImportedRecords = 0;
               totalNumberRecords = 0;
               m_MasterNode.NodeSettings.ConfigProxy.RecordsOnImport(databaseName, out currentlyImportedRecords, out totalNumberRecords);
            }
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Removal is sent to the master only, and the master's answer is returned as it is.
      /// </summary>
      bool IKSMSConfiguration.RemoveAllDatabases()
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.RemoveAllDatabases();
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      bool IKSMSConfiguration.RemoveDatabase(string databaseName)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.RemoveDatabase(databaseName);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      bool IKSMSConfiguration.RenameDatabase(string oldName, string newName)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.ConfigProxy.RenameDatabase(oldName, newName);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Resets the load balancer's own counters and those of each node, under the mutex. Nodes
      /// that cannot be reached are skipped silently, so their counters may keep their old values.
      /// </summary>
      void IKSMSConfiguration.ResetErrorCounters()
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "ResetErrorCounters()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               _logger.ResetCounterReport();
               m_ClusterNodes.ForEach(node =>
                  {
                     try
                     {
                        node.NodeSettings.ConfigProxy.ResetErrorCounters();
                     }
                     catch
                     {
                     }
                  });
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "ResetErrorCounters()");
               m_LbImplResourceMutex.ReleaseMutex();
            }
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      void IKSMSConfiguration.UnloadDatabae(string databaseName)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.NodeSettings.ConfigProxy.UnloadDatabae(databaseName);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      void IKSMSConfiguration.ForceChangeDatabaseStatus(Guid masterGuid, string databaseName, eDatabaseConfigurationStatus type)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            throw new NotImplementedException();
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      void IKSMSConfiguration.ForceOverwriteSQLPasswortToGivenDatabase(Guid masterGuid, string databaseName, string cleartextPassword)
      {
         SetCurrentThreadCulture();
         try
         {
            throw new NotImplementedException();
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }
      /// <summary>
      /// Runs entirely under the mutex, including the permission check. An unknown identifier ends
      /// in a fault, and a node that is already master leaves everything unchanged. Otherwise nodes
      /// in Error are deleted, the chosen node's identifier becomes the master id on every node,
      /// and each node is told of the new master. Finally the node list is shared with the master
      /// and the settings are saved.
      /// </summary>
      void IKSMSConfiguration.SetMasterNode(Guid newMasterGuid)
      {
         SetCurrentThreadCulture();
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "SetMasterNode()");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            ClusterNodeSettings newMasterNode = GetExistingClusterNode(newMasterGuid);
            if (newMasterNode != null)
            {
               if (!newMasterNode.NodeIsMasterNode())
               {
                  // we have to clear all nodes in state cluster node that are not active from cluster 
                  // the nodes can be added automatically when they are tried to ping                  
                  List<ClusterNodeSettings> usedNodes = m_ClusterNodes.FindAll(usedNode => usedNode.GetClusterNodeStatus() == eClusterNodeStatus.Error);
                  // FindAll returned a copy, so DeleteGivenNode can remove nodes from
                  // m_ClusterNodes during this loop. Each deletion takes the mutex again on this
                  // thread and saves the settings.
                  usedNodes.ForEach(deleteNode => DeleteGivenNode(deleteNode.NodeSettings.NodeIdentifier));

                  // The new master's own node identifier is used as the master id.
                  newMasterNode.NodeSettings.MasterIdentifier = newMasterGuid;
                  m_MasterNode = newMasterNode;
                  m_ClusterNodes.ForEach(clusterNode =>
                     {
                        // A node that fails to answer throws out of the ForEach. The nodes after
                        // it are not told, the share and Save are skipped, and the caller gets a
                        // FaultException.
                        clusterNode.NodeSettings.ConfigProxy.SetMasterNode(newMasterGuid);
                        clusterNode.NodeSettings.MasterIdentifier = newMasterGuid;
                     });
                  ServerLogging.LogInfo(LoadBalancerMessages_lng.NewMasterDefined, _logger);
                  ShareAllClusterNodesWithMaster();
                  Save();
               }
            }
            else
            {
               throw new Exception(string.Format(LoadBalancerMessages_lng.CannotSetNodeToMasterBecauseItDoesNotExist, newMasterGuid));
            }
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "SetMasterNode()");
            m_LbImplResourceMutex.ReleaseMutex();
         }
      }


      #endregion

      #region IKSMSStreaming
      /// <summary>
      /// The master's export stream is returned to the client as it is.
      /// </summary>
      Stream IKSMSStreaming.ExportDatabases(List<ExportDatabaseOptions> settings, string password)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            return m_MasterNode.NodeSettings.StreamingProxy.ExportDatabases(settings, password);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Answers without a permission check or any node contact, so it shows only that this service
      /// is reachable.
      /// </summary>
      bool IKSMSStreaming.Ping()
      {
         return true;
      }

      /// <summary>
      /// Stamps the master's id on the message and sets ForceImport on every database setting
      /// before passing the message to the master's streaming proxy.
      /// </summary>
      void IKSMSStreaming.ImportDatabasesFromStream(FileImportDatabaseMessage message)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            message.MasterIdentifier = m_MasterNode.NodeSettings.MasterIdentifier;
            message.DatabaseSettings.ForEach(setting => setting.ForceImport = true);
            m_MasterNode.NodeSettings.StreamingProxy.ImportDatabasesFromStream(message);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Uploaded files go to the master's streaming proxy only.
      /// </summary>
      void IKSMSStreaming.UploadFileToServer(FileUploadMessage message)
      {
         try
         {
            SetCurrentThreadCulture();
            WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
            IsMasterAlive();
            m_MasterNode.NodeSettings.StreamingProxy.UploadFileToServer(message);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      #endregion

      #region IKSMSQuery

      /// <summary>
      /// Asks the master first, after IsMasterAlive and a ping under the mutex. If that fails, it
      /// falls back to the least loaded Ready node, trying at most as many times as there are
      /// nodes. Each failing node is put in Error, so the next GetBestNode picks another.
      /// </summary>
      string IKSMSQuery.GetDatabaseHash(string databaseName)
      {
         SetCurrentThreadCulture();
         try
         {
            ClusterNodeSettings bestNode = null;

            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetDatabaseHash()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               try
               {
                  IsMasterAlive();
                  bestNode = m_MasterNode;
                  // Any failure here, including having no master, only means that the fallback
                  // below is used.
                  bestNode.QueryProxy.Ping();
               }
               catch
               {
                  bestNode = null;
               }
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetDatabaseHash()");
               m_LbImplResourceMutex.ReleaseMutex();
            }

            if (bestNode != null)
            {
               return bestNode.QueryProxy.GetDatabaseHash(databaseName);
            }

            // The count is read without the mutex and only limits the number of attempts.
            int iAllNodesCount = m_ClusterNodes.Count;
            Exception lastException = null;
            List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();
            while (iAllNodesCount > 0)
            {
               iAllNodesCount--;
               bestNode = GetBestNode();

               // GetBestNode can return a node that was already tried if it became Ready again in
               // the meantime; that attempt is then used up without a call.
               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.QueryProxy.GetDatabaseHash(databaseName);
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "GetDatabaseHash");
               }
            }

            // Reached after the attempts run out; the last node error becomes the fault message.
            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Does not prefer the master. The least loaded Ready node holding at least the revision
      /// stored for the database answers, with the same retry pattern. When GetBestNode finds no
      /// node, its exception ends the loop as a fault.
      /// </summary>
      List<List<string>> IKSMSQuery.GetFirstLines(string databaseName, int numberOfLines)
      {
         SetCurrentThreadCulture();
         int allNodesCount = m_ClusterNodes.Count;
         Exception lastException = null;
         List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();

         try
         {
            while (allNodesCount > 0)
            {
               allNodesCount--;

               ClusterNodeSettings bestNode = GetBestNode(databaseName);
               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.QueryProxy.GetFirstLines(databaseName, numberOfLines);
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "GetFirstLines");
               }
            }

            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// The caller's revisionNumber is the minimum, so a node behind that revision is never
      /// chosen. Example: revisionNumber 12 with nodes at 11 and 12 sends the call to the node at
      /// 12, even if the node at 11 has less work.
      /// </summary>
      string IKSMSQuery.GetLineToRecordID(string databaseName, UInt64 recordID, int revisionNumber)
      {
         SetCurrentThreadCulture();
         int allNodesCount = m_ClusterNodes.Count;
         Exception lastException = null;
         List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();

         try
         {
            while (allNodesCount > 0)
            {
               allNodesCount--;
               ClusterNodeSettings bestNode = GetBestNode(databaseName, revisionNumber);

               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.GetLineToRecordId(databaseName, recordID, revisionNumber);
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "GetLineToRecordID");
               }
            }

            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Same selection and retry as GetLineToRecordID, for a list of record ids sent in one call
      /// to one node.
      /// </summary>
      List<string> IKSMSQuery.GetLinesToRecordIDs(string databaseName, List<ulong> recordIDs, int revisionNumber)
      {
         SetCurrentThreadCulture();
         int allNodesCount = m_ClusterNodes.Count;
         Exception lastException = null;
         List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();

         try
         {
            while (allNodesCount > 0)
            {
               allNodesCount--;
               ClusterNodeSettings bestNode = GetBestNode(databaseName, revisionNumber);

               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.GetLinesToRecordIDs(databaseName, recordIDs, revisionNumber);
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "GetLinesToRecordIDs");
               }
            }

            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Same selection and retry as GetLineToRecordID; only the node method called and the list
      /// result differ.
      /// </summary>
      List<string> IKSMSQuery.GetSplitLineToRecordID(string databaseName, ulong recordID, int revisionNumber)
      {
         SetCurrentThreadCulture();
         int allNodesCount = m_ClusterNodes.Count;
         Exception lastException = null;
         List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();

         try
         {
            while (allNodesCount > 0)
            {
               allNodesCount--;
               ClusterNodeSettings bestNode = GetBestNode(databaseName, revisionNumber);

               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.GetSplitLineToRecordId(databaseName, recordID, revisionNumber);
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "GetSplitLineToRecordID");
               }
            }

            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Log messages go only to the master's query proxy; without a usable master the client gets
      /// the no-master fault.
      /// </summary>
      void IKSMSQuery.LogMessage(string Message)
      {
         SetCurrentThreadCulture();
         try
         {
            IsMasterAlive();
            m_MasterNode.QueryProxy.LogMessage(Message);
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      bool IKSMSQuery.Ping()
      {
         return true;
      }

      Version IKSMSQuery.GetServerClientInterfaceVersion()
      {
         return ClientInterfaceVersion.Value;
      }

      eServerType IKSMSQuery.GetServerType()
      {
         return eServerType.LoadBalancer;
      }
      
      /// <summary>
      /// Searches run on the least loaded Ready node holding at least the stored revision of the
      /// database. A failing node is put in Error and the next best node is tried.
      /// </summary>
      SearchResult IKSMSQuery.Search(string databaseName, SearchQuery Query)
      {
         SetCurrentThreadCulture();
         int allNodesCount = m_ClusterNodes.Count;
         Exception lastException = null;
         List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();

         try
         {
            while (allNodesCount > 0)
            {
               allNodesCount--;
               ClusterNodeSettings bestNode = GetBestNode(databaseName);

               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.Search(databaseName, Query);
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "Search");
               }
            }

            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Same master-first order as GetDatabaseHash, falling back to the least loaded Ready node
      /// and using each node's query proxy.
      /// </summary>
      List<string> IKSMSQuery.GetAvailableDatabases()
      {
         SetCurrentThreadCulture();
         try
         {
            ClusterNodeSettings bestNode = null;

            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetAvailableDatabases()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               try
               {
                  IsMasterAlive();
                  bestNode = m_MasterNode;
                  bestNode.QueryProxy.Ping();
               }
               catch
               {
                  bestNode = null;
               }
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetAvailableDatabases()");
               m_LbImplResourceMutex.ReleaseMutex();
            }

            if (bestNode != null)
            {
               return bestNode.QueryProxy.GetAvailableDatabases();
            }

            int iAllNodesCount = m_ClusterNodes.Count;
            Exception lastException = null;
            List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();
            while (iAllNodesCount > 0)
            {
               iAllNodesCount--;
               bestNode = GetBestNode();

               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.QueryProxy.GetAvailableDatabases();
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "GetAvailableDatabases");
               }
            }

            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Same master-first order and fallback as GetDatabaseHash, asking the query proxy for the
      /// database properties.
      /// </summary>
      DatabaseProperties IKSMSQuery.GetDatabaseProperties(string databaseName)
      {
         SetCurrentThreadCulture();
         try
         {
            ClusterNodeSettings bestNode = null;
            ServerLogging.LogGetMutex("LB impl Mutex", _logger, "GetDatabaseProperties()");
            m_LbImplResourceMutex.WaitOne();
            try
            {
               try
               {
                  IsMasterAlive();
                  bestNode = m_MasterNode;
                  bestNode.QueryProxy.Ping();
               }
               catch
               {
                  bestNode = null;
               }
            }
            finally
            {
               ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "GetDatabaseProperties()");
               m_LbImplResourceMutex.ReleaseMutex();
            }

            if (bestNode != null)
            {
               return bestNode.QueryProxy.GetDatabaseProperties(databaseName);
            }

            int iAllNodesCount = m_ClusterNodes.Count;
            Exception lastException = null;
            List<ClusterNodeSettings> alreadyCheckedNodes = new List<ClusterNodeSettings>();
            while (iAllNodesCount > 0)
            {
               iAllNodesCount--;
               bestNode = GetBestNode();

               if (alreadyCheckedNodes.Contains(bestNode))
               {
                  // no other nodes without this node inside
                  continue;
               }
               alreadyCheckedNodes.Add(bestNode);

               try
               {
                  return bestNode.QueryProxy.GetDatabaseProperties(databaseName);
               }
               catch (Exception ex)
               {
                  lastException = ex;
                  SetNodeToError(bestNode, ex, "GetDatabaseProperties");
               }
            }

            throw lastException;
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      eKSSStatus IKSMSQuery.GetSearchServerStatus()
      {
         SetCurrentThreadCulture();
         try
         {           
            throw new NotImplementedException();
         }
         catch (Exception e)
         {
            throw new FaultException(e.Message);
         }
      }

      /// <summary>
      /// Puts the node in Error, so later GetBestNode calls skip it until the maintenance thread
      /// recovers it, and logs the error. At Debug level the message gets the operation name as a
      /// prefix, for example "Search - " followed by the exception message. A failing master also
      /// clears m_MasterNode.
      /// </summary>
      private void SetNodeToError(ClusterNodeSettings bestNode, Exception ex, string functionName)
      {
         bestNode.ChangeClusterNodeStatus(eClusterNodeStatus.Error);
         string message = string.Empty;
         if (_logger.GetLogLevel() == Level.Debug)
         {
            if (functionName != null)
            {
               message = functionName + " - ";
            }
         }
         message += ex.Message;
         string logMessage = string.Format(LoadBalancerMessages_lng.NodeSetToError, bestNode, message);
         ServerLogging.LogError(logMessage, _logger);
         if (bestNode.NodeSettings.IsMaster())
         {
            m_MasterNode = null;
         }
      }
      #endregion

      #region Dispose

      /// <summary>
      /// Sets the shutdown flag and interrupts the maintenance thread's sleep so that its loop
      /// ends. It then writes the stop message through a new logger at level All. Every exception
      /// is swallowed, so Dispose does not throw.
      /// </summary>
      public void Dispose()
      {
         try
         {
            m_ShuttingDown = true;
            if (m_ThreadGetRevisionNumberFromAllNodes != null)
            {
               m_ThreadGetRevisionNumberFromAllNodes.Interrupt();
            }
            // create a new instance of the logging class to ensure that we can write to the file           
            ServerLogging logger = new ServerLogging(m_ServerLogfile, eServerType.LoadBalancer,false);
            // there is no other possibility to identify if kss should be stop in debug mode
            logger.SetLogLevel(Level.All);
            string logMessageStop = string.Format(LoadBalancerMessages_lng.LogStopTime, Assembly.GetExecutingAssembly().GetName().Version);
            ServerLogging.LogInfo(logMessageStop, logger);
         }
         catch
         {

         }
      }

      #endregion

      #region LoadSaveSettings

      /// <summary>
      /// Writes the version, the load balancer id and each node's own settings under a
      /// LoadBalancerSettings root, replacing the file. The folder is created first if it is
      /// missing. The node list is written under the mutex, which DeleteGivenNode and SetMasterNode
      /// already hold when they call this.
      /// </summary>
      private void Save()
      {
         string sPath = string.Empty;
         string defaultFolder = GetLoadBalancerDefaultFolder();

         if (!Directory.Exists(defaultFolder))
         {
            Directory.CreateDirectory(defaultFolder);
         }

         XmlWriter writer = null;
         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "Save()");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            sPath = Path.Combine(defaultFolder, ConfigurationFileName);

            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Encoding = Encoding.UTF8;
            settings.Indent = true;
            settings.IndentChars = ("  ");
            // With OmitXmlDeclaration set, WriteStartDocument below writes no XML declaration.
            settings.OmitXmlDeclaration = true;

            writer = XmlWriter.Create(sPath, settings);
            writer.WriteStartDocument();
            writer.WriteStartElement("LoadBalancerSettings");

            writer.WriteStartElement("Version");
            writer.WriteValue(m_Version);
            writer.WriteEndElement();

            writer.WriteStartElement("Identifier");
            writer.WriteValue(m_LoadBalancerIdentifier.ToString());
            writer.WriteEndElement();

            // write loadbalancer settings
            m_ClusterNodes.ForEach(node => node.Save(ref writer));

            writer.WriteEndElement();
            writer.WriteEndDocument();
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "Save()");
            m_LbImplResourceMutex.ReleaseMutex();
            // The writer is closed after the mutex is released; Close flushes the buffered output
            // to the file.
            if (writer != null)
            {
               writer.Close();
            }
         }
      }

      /// <summary>
      /// Reads the file written by Save; a missing file leaves the load balancer with no nodes. It
      /// is a flat scan by element name: Version and Identifier are read in place, each
      /// ClusterNodeSetting element is read by a new node object, and all other elements are
      /// ignored.
      /// </summary>
      private void Load()
      {
         string sPath = string.Empty;
         string defaultFolder = GetLoadBalancerDefaultFolder();

         sPath = Path.Combine(defaultFolder, ConfigurationFileName);
         XmlReader reader = null;

         ServerLogging.LogGetMutex("LB impl Mutex", _logger, "Load()");
         m_LbImplResourceMutex.WaitOne();
         try
         {
            // we shutoff the case that the file does not exist,
            // because the loadbalancer is the single point of failure, we do not throw
            // an exception and we can start with an empty set
            if (!File.Exists(sPath))
            {
               return;
            }

            reader = new XmlTextReader(sPath);
            int version = 0;
            bool advanced = false;

            // ReadElementContentAs methods already move the reader to the node after the element.
            // advanced therefore skips the next Read, which would otherwise pass over that node
            // without examining it.
            while (advanced || reader.Read())
            {               
               advanced = false;
               switch (reader.Name)
               {
                  case "Version":
                     version = reader.ReadElementContentAsInt();
                     advanced = true;
                     break;
                  case "Identifier":
                     {
                        string identifierString = reader.ReadElementContentAsString();
                        // new Guid throws on text that is not in GUID format; Load does not catch
                        // this, so the exception reaches the constructor.
                        m_LoadBalancerIdentifier = new Guid(identifierString);
                        advanced = true;
                        break;
                     }
                  case "ClusterNodeSetting":
                     try
                     {
                        // Each node reads its own element through the shared reader and is added
                        // whatever status it loads with.
                        ClusterNodeSettings currentNode = new ClusterNodeSettings(_logger, null);
                        currentNode.Load(ref reader);
                        m_ClusterNodes.Add(currentNode);
                        // A non-Error master-flagged node becomes master, and any node loaded in
                        // Error clears the master chosen so far. Example: a master followed by a
                        // node in Error leaves no master, while a node in Error followed by a
                        // master keeps that master.
                        if (currentNode.GetClusterNodeStatus() != eClusterNodeStatus.Error)
                        {
                           if (currentNode.NodeSettings.IsMaster())
                           {
                              m_MasterNode = currentNode;
                           }
                        }
                        else
                        {
                           m_MasterNode = null;
                        }
                     }
                     catch (Exception e)
                     {
                        // A node that fails to load is logged and left out of m_ClusterNodes, and
                        // the reader steps one node forward so that the scan continues.
                        string logMessage = string.Format(LoadBalancerMessages_lng.LoadNodeFailed, e.Message);
                        ServerLogging.LogWarn(logMessage, _logger);
                        // omit data and go to the next node
                        reader.Read();
                     }
                     break;
                  default:
                     // ignore the rest of the settings
                     break;
               }
            }
         }
         finally
         {
            ServerLogging.LogReleaseMutex("LB impl Mutex", _logger, "Load()");
            m_LbImplResourceMutex.ReleaseMutex();
            if (reader != null)
            {
               reader.Close();
            }
         }
      }

      /// <summary>
      /// A folder given at start replaces the default; otherwise two fixed subfolders under the
      /// common application data folder are used. Any failure is rethrown as the project's internal
      /// exception type, with the original exception kept as inner exception.
      /// </summary>
      private string GetLoadBalancerDefaultFolder()
      {
         try
         {
            string programData;
            string galtarixFolder = string.Empty;
            string loadBalancerFolder = string.Empty;

            // the folder given at the start (/b) replaces the default one
            if (!string.IsNullOrEmpty(GlobalSettings.LoadBalancerFolder))
            {
               return GlobalSettings.LoadBalancerFolder;
            }

            programData = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
            galtarixFolder = Path.Combine(programData, "Galtarix");
            loadBalancerFolder = Path.Combine(galtarixFolder, "LoadBalancer");

            return loadBalancerFolder;
         }
         catch (Exception e)
         {
            throw new QUANODORInternalPurposeException(e.Message, e);
         }
      }

      #endregion
   }
}
