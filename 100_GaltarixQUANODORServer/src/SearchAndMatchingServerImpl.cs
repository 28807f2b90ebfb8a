using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Threading;
using System.Diagnostics;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Xml;
using System.ServiceModel;
using System.Security.Authentication;
using System.Security.Principal;
using Microsoft.Win32;
using Timer = System.Timers.Timer;
using Galtarix.Utils.ZIP;

using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Server.RelationalDB;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Server.Helper;

namespace Galtarix.QUANODOR.Server
{
  [ServiceBehaviorAttribute(
     IncludeExceptionDetailInFaults = false,
     ConcurrencyMode = ConcurrencyMode.Multiple,
     InstanceContextMode = InstanceContextMode.Single,
     MaxItemsInObjectGraph = Int32.MaxValue)]
  public class SearchAndMatchingServerImpl : IKSMSQuery, IKSMSConfiguration, IDisposable, IKSMSStreaming
  {
    private static String m_ConfigurationFileName = @"QUANODOR.xml";

    private static String m_ServerLogFilename = @"QUANODOR.log";

    private DatabaseManager m_DatabaseManager;
    private RelationalManager m_RelationalManager;
    private ServerLogging m_Log;
    private eKSSStatus m_ServerStatus;

    private static uint m_ReplicationRetryCountLimit = 2;

    //In server the master property should only be changed by the master thread which use the following mutex
    private bool m_MasterDoesDatabasesReplication = false;
    internal bool MasterDoesDatabasesReplication
    {
      get
      {

        ServerLogging.LogGetMutex(
          @"Master Mutex", m_Log, @"MasterDoesDatabasesReplication-get");
        m_ClusterMasterMutex.WaitOne();

        bool result = m_MasterDoesDatabasesReplication;

        ServerLogging.LogReleaseMutex(
          @"Master Mutex", m_Log, @"MasterDoesDatabasesReplication-get");
        m_ClusterMasterMutex.ReleaseMutex();

        return result;
      }
      set
      {
        ServerLogging.LogGetMutex(
          @"Master Mutex", m_Log, @"MasterDoesDatabasesReplication-set");
        m_ClusterMasterMutex.WaitOne();

        m_MasterDoesDatabasesReplication = value;

        ServerLogging.LogReleaseMutex(
          @"Master Mutex", m_Log, @"MasterDoesDatabasesReplication-set");
        m_ClusterMasterMutex.ReleaseMutex();
      }
    }

    private static eServerType m_ServerType;
    private Int32 m_Version = 1;

    //used to set the timing (in minutes) of the autoupdate check
    private Int32 m_AutomaticUpdateThreadTiming = 60;

    private ServerLogging m_ExtendedFileLoggerForSeparatMessages = null;

    //this values must be stored in configuration file
    private ClusterNode m_ClusterNodeInformation = null;
    private List<ClusterNode> m_ClusterNodeListForMaster = null;

    private System.Threading.Mutex m_ClusterMasterMutex = null;

    // performance counter
    static Timer TimerPC = null;

    //for the average serve time
    static DateTime m_ServerStartTime;
    private int m_ElapsedTime = 1000;

    // measure the startup time
    private DateTime startTime = System.DateTime.Now;

    public SearchAndMatchingServerImpl()
    {
      try
      {
        m_ServerStatus = eKSSStatus.ksStatus_Wait;

        // is this an UPGRADE or a Full installation?
        bool bIsUpgrade = false; // no upgrade

        m_ExtendedFileLoggerForSeparatMessages = null;

        // init cluster variables
        m_ClusterNodeListForMaster = null;

        //init auto update value
        m_AutomaticUpdateThreadTiming = GetRegistryAutomaticUpdateThreadTiming();

        m_ClusterMasterMutex = new System.Threading.Mutex();

        // get the language
        SetServerLanguage();

        // init logging framework
        m_Log = new ServerLogging(
          m_ServerLogFilename,
          eServerType.Standalone,
          bIsUpgrade);

        // write startup time into the logfile
        Version serverVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version;

        // always show the Startup of the Service
        log4net.Core.Level oldLevel = m_Log.GetLogLevel();
        m_Log.SetLogLevel(log4net.Core.Level.All);

        String startupLogMessage =
          String.Format(
            ServerLog_lng.LogStartTime,
            serverVersion);
        ServerLogging.LogInfo(
         startupLogMessage,
          m_Log);

        m_Log.SetLogLevel(oldLevel);

        // init performance counter
        try
        {
          ServerLogging.LogDebug(@"InitPerfromanceCounter Start", m_Log);
          QUANODORPerformanceCounter.InitPerformanceCounter();
          ServerLogging.LogDebug(@"InitPerfromanceCounter End", m_Log);
        }
        catch (Exception exInit)
        {
          String performanceLogMessage =
            @"Creating Performance Counter failed. Performance counters might be disabled. " +
            exInit.Message;
          ServerLogging.LogWarn(
            performanceLogMessage,
            m_Log);
        }

        // init timer
        InitTimer();

        m_ServerType = eServerType.Standalone;

        m_RelationalManager = new RelationalManager();

        m_DatabaseManager = new DatabaseManager(m_Log, this, m_AutomaticUpdateThreadTiming);

        Load();

        m_DatabaseManager.OnServerStatusChanged += new ChangeServerStatusEventHandler(OnServerStatusChanged);
        m_DatabaseManager.InitializeDatabaseManager();
      }
      catch (Exception exInit)
      {
        EventLog.WriteEntry(
          ServerLogging.GetLoggingSource, exInit.Message, EventLogEntryType.Error,
          (int)eEventLogCategory.EvLog_Startup);
      }
    }

    private void SetCurrentThreadCulture()
    {
      if(!String.IsNullOrEmpty(GlobalSettings.Language))
      {
        Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(GlobalSettings.Language);
        Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(GlobalSettings.Language);
      }
    }

    private void OnServerStatusChanged(eKSSStatus newStatus)
    {
      m_ServerStatus = newStatus;

      // once search server is normalized, then set all databases to normalized
      // this avoids accessing a database which is already opened (by another thread)
      if (newStatus == eKSSStatus.ksStatus_Normalized)
      {
        try
        {
          List<string> listDBs = m_DatabaseManager.GetListDBs(true);
          foreach (string dbName in listDBs)
          {
            Database db = m_DatabaseManager.GetDB(dbName);
            db.OnDatabaseImportSucess += new Database.DatabaseImportSuccessfulEventHandler(Database_OnDatabaseImportSucess);
            db.OnDatabaseImportFailesAndNodesMustGoInErrorState += new Database.DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(db_OnDatabaseImportFailesAndNodesMustGoInErrorState);
          }
        }
        catch
        {
        }
      }
    }

    private Int32 GetRegistryAutomaticUpdateThreadTiming()
    {
      Int32 updateAutomaticValue;

      try
      {
        RegistryKeyReader registryKeyReader = new RegistryKeyReader(GlobalSettings.CurrentInstanceName);

        // get the timing from registry
        updateAutomaticValue = registryKeyReader.RegistryKeyAutoUpdateThreadTiming();

      }
      catch (Exception)
      {
        updateAutomaticValue = -1;
      }

      // define default timing
      updateAutomaticValue = (updateAutomaticValue == -1) ? 60 : updateAutomaticValue;

      return updateAutomaticValue;
    }

    private void SetServerLanguage()
    {
      RegistryKeyReader registryKeyReader = new RegistryKeyReader(GlobalSettings.CurrentInstanceName);

      GlobalSettings.Language = registryKeyReader.RegistryKeyServerLanguage();

      try
      {
        SetCurrentThreadCulture();
      }
      catch
      {
        // if the set Languag fails, use the current set language; required to be on the safe side, we do not want to crash the QUANODOR
        GlobalSettings.Language = System.Threading.Thread.CurrentThread.CurrentUICulture.Name;
      }
    }

    private void InitTimer()
    {

      // Create a timer with a 1 secounds Interval.
      TimerPC = new Timer(m_ElapsedTime);

      // Hook up the Elapsed event for the timer.
      m_ServerStartTime = System.DateTime.Now;
      TimerPC.Elapsed += new System.Timers.ElapsedEventHandler(OnTimedEvent);

      TimerPC.Enabled = true;
    }

    private void OnTimedEvent(object source, System.Timers.ElapsedEventArgs e)
    {
      // do not stop measuring the Time after 49 days with this fix from now on, we are able to measure the refreshing time of 25 days 
      // this bug exists only in the performance viewer not in the database itself:
      //http://blogs.technet.com/b/perftips/archive/2007/11/06/performance-counters-101-what-happens-when-a-32-bit-counter-rolls-over.aspx
      // issue can be solved by using 64 bit counters: http://www.codeproject.com/Articles/9517/Using-a-64-bit-counter-correctly-in-a-32-bit-proce

      TimerPC.Enabled = false;
      double avgCounterPerHour = 0;

      try
      {
        avgCounterPerHour =
          QUANODORPerformanceCounter.FloatAvgNumberOfSearchRequests.GetFloatingAverageCounterPerHour();
        QUANODORPerformanceCounter.AvgNumberOfSearchRequests.RawValue =
          Convert.ToInt32(Math.Round(avgCounterPerHour));

        avgCounterPerHour =
          QUANODORPerformanceCounter.FloatAvgRecordRetrievalTime.GetFloatingAverageCounter();
        QUANODORPerformanceCounter.AvgRecordRetrievalTime.RawValue =
          Convert.ToInt32(Math.Round(avgCounterPerHour));

        avgCounterPerHour =
          QUANODORPerformanceCounter.FloatAvgSearchDuration.GetFloatingAverageCounter();
        QUANODORPerformanceCounter.AvgSearchDuration.RawValue =
          Convert.ToInt32(Math.Round(avgCounterPerHour));

        QUANODORPerformanceCounter.ServerRuntime.RawValue = (int)(DateTime.Now - m_ServerStartTime).TotalHours;
      }
      catch
      {
        // if anything went wrong with measuring do not break service
        // maybe wrong db conifguration
      }
      TimerPC.Enabled = true;
    }

    private bool IsMaster(out List<ClusterNode> nodes)
    {
      nodes = null;

      ServerLogging.LogGetMutex(
        @"Master Mutex", m_Log, @"IsMaster()");

      // thread safe operation required: for this operation it is not required to use the synchronisierungslock=, because only one thread reads configuration
      //                                 write configuration only in saving the updated Configuration in HandleServerChanges
      m_ClusterMasterMutex.WaitOne();
      try
      {
        // shortcut, go out of mutex, if its no master
        if (!IsMaster())
        {
          return false;
        }

        // if there is no list, only the master is the only node in the cluster, because
        //                          in standalone mode there isnt no list, in Node-mode Master gets a list from SetMasterConfiguration
        ServerLogging.LogDebug(@"IsMaster() -> Master node get the list from the slave nodes", m_Log);
        nodes = m_ClusterNodeListForMaster != null ? new List<ClusterNode>(m_ClusterNodeListForMaster) : null;
      }
      finally
      {
        ServerLogging.LogReleaseMutex(
          @"Master Mutex", m_Log, @"IsMaster()");
        m_ClusterMasterMutex.ReleaseMutex();
      }

      // if  nodes == null: create a new empty node list which avoids ckecks of NULL
      if (nodes == null)
        nodes = new System.Collections.Generic.List<ClusterNode>();

      // check connection to the nodes
      nodes.ForEach(delegate(ClusterNode node) { CreateProxyIfNotExist(ref node, m_Log); });

      return true;
    }

    private void Save()
    {
      string filenameWithPath = string.Empty;
      string databaseConfigurationFilePath = m_DatabaseManager.GlobalDirectoryPath;

      if (!Directory.Exists(databaseConfigurationFilePath))
      {
        Directory.CreateDirectory(databaseConfigurationFilePath);
      }

      XmlWriter xmlWriter = null;

      try
      {
        filenameWithPath =
          Path.Combine(
            databaseConfigurationFilePath,
            m_ConfigurationFileName);

        var settings = new XmlWriterSettings();

        settings.Encoding = System.Text.Encoding.UTF8;
        settings.Indent = true;
        settings.IndentChars = "  ";
        settings.OmitXmlDeclaration = true;

        xmlWriter =
        XmlWriter.Create(filenameWithPath, settings);

        xmlWriter.WriteStartDocument();

        xmlWriter.WriteStartElement(@"GaltarixSearchAndMatchingServerSettings");


        // for backward compatibility, have to be the first
        xmlWriter.WriteStartElement(@"Version");
        xmlWriter.WriteValue(m_Version);
        xmlWriter.WriteEndElement();

        xmlWriter.WriteStartElement(@"ServerType");
        xmlWriter.WriteValue((int)m_ServerType);
        xmlWriter.WriteEndElement();

        if (m_ClusterNodeInformation != null)
        {
          m_ClusterNodeInformation.Save(ref xmlWriter);
        }

        // closing StartElement "GaltarixSearchAndMatchingServerSettings"
        xmlWriter.WriteEndElement();

        xmlWriter.WriteEndDocument();

      }
      finally
      {
        if (xmlWriter != null)
        {
          xmlWriter.Close();
        }
      }
    }

    private void Load()
    {
      // this function is called only on startup, no locks needed
      // m_DatabaseManager already initialized: using m_DatabaseManager.GlobalDirectoryPath to get the database installation path

      string filenameWithPath;
      int version = 0;
      string databaseConfigurationFilePath = m_DatabaseManager.GlobalDirectoryPath;

      filenameWithPath =
        Path.Combine(
          databaseConfigurationFilePath,
          m_ConfigurationFileName);

      XmlReader xmlReader = null;

      try
      {
        if (File.Exists(filenameWithPath))
        {
          xmlReader = new XmlTextReader(filenameWithPath) { DtdProcessing = DtdProcessing.Ignore };

          while (xmlReader.Read())
          {
            switch (xmlReader.Name)
            {
              case @"Version":
                {
                  version = xmlReader.ReadElementContentAsInt();
                }
                break;
              case @"ServerType":
                {
                  m_ServerType = (eServerType)xmlReader.ReadElementContentAsInt();
                }
                break;
              case @"ClusterNode":
                {
                  try
                  {
                    var node = new ClusterNode();
                    node.Load(ref xmlReader);

                    m_ClusterNodeInformation = node;
                  }
                  catch (Exception exception)
                  {
                    string exceptionMessage = exception.Message;
                    ServerLogging.LogWarn(exceptionMessage, m_Log);
                    xmlReader.Read(); //to leave the try and avaid a endless loop
                  }
                }
                break;
            }
          }
        }
      }
      finally
      {
        if (xmlReader != null)
        {
          xmlReader.Close();
        }
      }
    }
    #region IKSMSConfiguration

    public eServerType ServerType
    {
      get
      {
        return m_ServerType;
      }
    }

    public bool IsMaster()
    {
      return m_ServerType == eServerType.Cluster && m_ClusterNodeInformation.IsMaster();
    }

    public void Dispose()
    {
      try
      {
        Save();

        m_DatabaseManager.Dispose();

        // always show the stop of the Service
        ServerLogging stopLogging = new ServerLogging(
                m_ServerLogFilename,
                eServerType.Standalone,
                false);
        stopLogging.SetLogLevel(log4net.Core.Level.All);

        String stopLogMessage =
          String.Format(
            ServerLog_lng.LogStopTime);
        ServerLogging.LogInfo(
         stopLogMessage,
          stopLogging);

      }
      catch
      {
      }
    }

    List<List<String>> IKSMSConfiguration.GetFirstLines(String databaseName, Int32 numberOfLines, DatabaseProperties databaseProperties)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);

        string pathToSources = db.GetSourceFileForPreview(databaseProperties.DatabaseSource);

        return Database.GetFirstLinesOfDB(databaseProperties, numberOfLines, m_Log, pathToSources);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    DatabaseProperties IKSMSConfiguration.GetDatabaseProperties(String databaseName)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);

        DatabaseProperties dbpro = db.GetDatabaseProperties();

        var retVal = new DatabaseProperties(dbpro);

        return retVal;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    void IKSMSConfiguration.RecordsOnImport(String databaseName, out Int64 currentlyImportedRecords, out Int64 totalNumberRecords)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);
        currentlyImportedRecords = db.GetRecordsOnImport(out totalNumberRecords);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// Gets the status of the database
    /// </summary>
    /// <param name="databaseName"></param>
    /// <returns></returns>
    eDatabaseConfigurationStatus IKSMSConfiguration.GetDatabaseStatus(String databaseName)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);
        return db.GetStatus();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// Gets the database type.
    /// </summary>
    /// <param name="databaseName"></param>
    /// <returns>eDatabaseType: FILE, RESULTSET or DATABASE</returns>
    eDatabaseType IKSMSConfiguration.GetDatabaseType(String databaseName)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);
        return db.GetDBType();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// cancels the import
    /// </summary>
    /// <param name="databaseName"></param>
    void IKSMSConfiguration.CancelImport(String databaseName)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);
        db.CancelImport();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// sets the database to inactive, no requests are processed, but the source remains
    /// </summary>
    /// <param name="databaseName"></param>
    /// <param name="isActive"></param>
    void IKSMSConfiguration.DatabaseIsActive(String databaseName, bool isActive)
    {

      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
        Database db = m_DatabaseManager.GetDB(databaseName);

        if (db.GetStatus() == eDatabaseConfigurationStatus.CONFIGURED_UNLOADED)
        {
          throw new Exception("not allowed");
        }

        if (isActive)
        {
          db.ActivateDatabase();
        }
        else
        {
          db.DeactivateDatabase();
        }

        // Synchronize with other servers
        List<ClusterNode> nodes;
        if (IsMaster(out nodes))
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.DatabaseIsActive(databaseName, isActive);
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.DatabaseIsActive);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// unloads a database from the server including the source
    /// </summary>
    /// <param name="databaseName"></param>
    void IKSMSConfiguration.UnloadDatabae(String databaseName)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);
        db.UnloadDatabase();

        List<ClusterNode> nodes;
        if (IsMaster(out nodes))
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.UnloadDatabae(databaseName);
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.UnloadDatabase);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// sets the property, to go into error state, if import failes
    /// </summary>
    /// <param name="databaseName"></param>
    /// <param name="goInErrorState"></param>
    void IKSMSConfiguration.GoInErrorStateWhenImportFails(String databaseName, bool goInErrorState)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);
        db.GoInErrorStateIfImportFails(goInErrorState);

        List<ClusterNode> nodes;
        if (IsMaster(out nodes))
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.GoInErrorStateWhenImportFails(databaseName, goInErrorState);
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.GoInErrorState);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// adds a method which is used for automatic update, if an architecture inspired by the folder comparision is chosen
    /// </summary>
    /// <param name="databaseName"></param>
    void IKSMSConfiguration.AutomaticUpdate(String databaseName, AutomaticUpdate automaticUpdate, string storedProcedureUsed)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(databaseName);
        db.SetAutomaticUpdate(automaticUpdate, storedProcedureUsed);

        List<ClusterNode> nodes;
        if (IsMaster(out nodes))
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.AutomaticUpdate(databaseName, automaticUpdate, storedProcedureUsed);
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.AutomaticUpdate);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// sets the database to RAM or DISK, load means RAM; anload means DISK
    /// </summary>
    /// <param name="databaseName"></param>
    void IKSMSConfiguration.LoadOnDemand(String databaseName, bool bLoad, TimeSpan time)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
        Database db = m_DatabaseManager.GetDB(databaseName);
        db.LoadOnDemand(bLoad, time);

        // Synchronize with other servers
        List<ClusterNode> nodes;
        if (IsMaster(out nodes))
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.LoadOnDemand(databaseName, bLoad, time);
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.LoadOnDemand);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// imports a given database; only in admin mode
    /// </summary>
    /// <param name="databaseProperties"></param>
    void IKSMSConfiguration.ImportDatabase(DatabaseProperties databaseProperties)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        if (databaseProperties != null)
        {
          // check password for gving sql connection and encrypt it
          RelationalConnectionObject connectionObject = databaseProperties.RelationalDatabaseSettings;
          Utilities.EncryptSQLPasswordIfRequired(ref connectionObject);


          String databaseName = databaseProperties.DatabaseName;

          if (databaseProperties.DatabaseType == eDatabaseType.FILE && !databaseProperties.UseUploadedFile)
          {
            if (!File.Exists(databaseProperties.DatabaseSource))
            {
              String message = String.Format(ServerMessages_lng.AccessDBSourceFailed, databaseProperties.DatabaseSource);
              throw new Exception(message);
            }
            else
            {
              try
              {
                File.GetAttributes(databaseProperties.DatabaseSource);
              }
              catch (Exception)
              {
                String message = String.Format(ServerMessages_lng.AccessDBSourceFailed, databaseProperties.DatabaseSource);
                throw new Exception(message);
              }
            }
          }

          Database db = m_DatabaseManager.GetDB(databaseName);

          databaseProperties.ImportType = eImportType.importNormal;

          ParameterizedThreadStart start = new ParameterizedThreadStart(db.ImportThread);
          Thread thread = new Thread(start) { Name = @"ImportDatabaseThread" };
          thread.Start(databaseProperties);
        }
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// set the one between premaster and master
    /// </summary>
    /// <param name="databaseProperties"></param>
    void IKSMSConfiguration.ForceChangeDatabaseStatus(Guid masterGuid, String databaseName, eDatabaseConfigurationStatus type)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        bool operationIsLegal = false;

        ServerLogging.LogGetMutex(
          @"Master Mutex", m_Log, @"ForceChangeDatabaseStatus()");

        // thread safe operation required: for this operation it is not required to use the synchronisierungslock=, because only one thread reads configuration
        //                                 write configuration only in saving the updated Configuration in HandleServerChanges
        m_ClusterMasterMutex.WaitOne();
        try
        {
          // NULL checking here, because the value can be set from outside the system (a manipulated master or client)
          if (m_ClusterNodeInformation != null)
          {
            operationIsLegal = (m_ClusterNodeInformation.MasterIdentifier == masterGuid);
          }
        }
        finally
        {
          ServerLogging.LogReleaseMutex(
            @"Master Mutex", m_Log, @"ForceChangeDatabaseStatus()");
          m_ClusterMasterMutex.ReleaseMutex();
        }

        if (operationIsLegal)
        {
          Database db = m_DatabaseManager.GetDB(databaseName);
          db.ChangeDatabaseStatus(type, true);

          // inform admin accordingly
          string message = string.Format(ServerLog_lng.ErrorOccuredInMasterNode, databaseName);
          ServerLogging.LogInfo(message, m_Log);
        }
      }
      catch (Exception ex)
      {
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// gets status of search server
    /// </summary>
    /// <returns></returns>
    eKSSStatus IKSMSConfiguration.GetSearchServerStatus()
    {
      SetCurrentThreadCulture();

      try
      {
        return m_ServerStatus;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    eInstanceType IKSMSConfiguration.GetSearchServerType()
    {
      SetCurrentThreadCulture();

      try
      {
        switch (m_ServerType)
        {
          case eServerType.Standalone: return eInstanceType.Standalone;
          case eServerType.Cluster: return IsMaster() ? eInstanceType.Master : eInstanceType.Slave;
          case eServerType.LoadBalancer: return eInstanceType.LoadBalancer;
          default:
            throw new Exception("invalid server type (load balancer) set in QUANODOR server");
        }
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    bool IKSMSConfiguration.PingWithCredentials()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
        return true;
      }
      catch (Exception ex)
      {
        throw new FaultException(ex.Message);
      }
    }

    #region database functions

    /// <summary>
    /// gets a list of all dbs the user has at last access right FullControl
    /// </summary>
    /// <returns></returns>
    List<string> IKSMSConfiguration.GetAvailableDatabases()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        var identityName = ServiceSecurityContext.Current.WindowsIdentity.Name;

        return m_DatabaseManager.GetListDBs(true);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException<ServerExceptions>(new ServerExceptions(eExceptionType.eClientInformation), ex.Message);
      }
    }

    /// <summary>
    /// used to add a database
    /// </summary>
    /// <param name="databaseName"></param>
    /// <returns></returns>
    bool IKSMSConfiguration.AddDatabase(string databaseName, eDatabaseType databaseType)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
        Database database = m_DatabaseManager.CreateDB(databaseName, databaseType);
        database.OnDatabaseImportSucess += new Database.DatabaseImportSuccessfulEventHandler(Database_OnDatabaseImportSucess);
        database.OnDatabaseImportFailesAndNodesMustGoInErrorState += new Database.DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(db_OnDatabaseImportFailesAndNodesMustGoInErrorState);
        return true;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// used to remove a database
    /// </summary>
    /// <param name="databaseName"></param>
    /// <returns></returns>
    bool IKSMSConfiguration.RemoveDatabase(string databaseName)
    {
      try
      {
        SetCurrentThreadCulture();
        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        try
        {
          Database db = m_DatabaseManager.GetDB(databaseName);
          db.OnDatabaseImportSucess -= new Database.DatabaseImportSuccessfulEventHandler(Database_OnDatabaseImportSucess);
          db.OnDatabaseImportFailesAndNodesMustGoInErrorState -= new Database.DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(db_OnDatabaseImportFailesAndNodesMustGoInErrorState);
        }
        catch
        {
          //db doesnt exist, ignore this error
        }

        bool dbsDeleted = m_DatabaseManager.DeleteDB(databaseName, false);

        // Synchronize with other servers
        List<ClusterNode> nodes;
        if (IsMaster(out nodes) && dbsDeleted == false)
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.RemoveDatabase(databaseName);
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.RemoveDB);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }
        return true;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// used to remove all database
    /// </summary>
    /// <returns></returns>
    bool IKSMSConfiguration.RemoveAllDatabases()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        m_DatabaseManager.DeleteAllDBs();

        // Synchronize with other servers
        List<ClusterNode> nodes;
        if (IsMaster(out nodes))
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.RemoveAllDatabases();
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.RemoveAllDb);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }

        return true;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// used to rename the name of the database which is used by the search servers; if the source name has changed, use imports; the imports are allowed on Standalone and Master machines
    /// </summary>
    /// <param name="oldName"></param>
    /// <param name="newName"></param>
    /// <returns></returns>
    bool IKSMSConfiguration.RenameDatabase(string oldName, string newName)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        bool dbIsRenamed = m_DatabaseManager.RenameDB(oldName, newName);

        // ensure that the database is only renamed once on each mashine
        List<ClusterNode> nodes;
        if (IsMaster(out nodes) && dbIsRenamed == false)
        {
          nodes.ForEach(delegate(ClusterNode node)
          {
            try
            {
              node.ConfigProxy.RenameDatabase(oldName, newName);
            }
            catch (EndpointNotFoundException)
            {
              // the given cluster server is not available
              string message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.RenameDb);
              ServerLogging.LogWarn(message, m_Log);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
        }
        return true;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    #endregion database functions

    #region IKSMSStreaming

    void IKSMSStreaming.UploadFileToServer(FileUploadMessage message)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        FileStream file = null;
        var inStream = message.FileStream;

        string databaseName = message.DatabaseName;
        string filename = message.Filename;

        // changed: the database example.accdb is saved as example.accdb.udb because the uploaded file is not unique
        String udbFile = Database.GetUploadedFilePath(databaseName, filename, m_Log);

        // using: stream are closed even in the Exception Case
        using (file = new FileStream(
          udbFile,
          FileMode.Create,
          FileAccess.Write,
          FileShare.None))
        {
          // write the file
          int count = 0;
          byte[] binbuffer = new byte[4096];

          while ((count = inStream.Read(binbuffer, 0, 4096)) > 0)
          {
            file.Write(binbuffer, 0, count);
          }

          file.Close();

          inStream.Close();
        }

        // write successful import into log
        string logMessage =
          String.Format(
            ServerLog_lng.FileSuccessfullyUploaded,
            message.Filename);

        ServerLogging.LogInfo(
          logMessage,
          m_Log);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          string logMessage =
            String.Format(
              ServerLog_lng.FileUploadFailed,
              message.Filename, ex.Message);
          ServerLogging.LogWarn(logMessage, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }


    /// <summary>
    /// used to upload a database as zip stream from the server to the admin application
    /// </summary>
    /// <param name="message"></param>
    public Stream ExportDatabases(List<ExportDatabaseOptions> settings, string password)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        var result = m_DatabaseManager.ExportDatabases(settings, password);

        String logMessage = String.Format(
          ServerLog_lng.ExportSuccessfull);

        ServerLogging.LogInfo(
          logMessage,
          m_Log);

        return result;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          string logMessage =
            String.Format(
              ServerLog_lng.ExportFailed,
              ex.Message);
          ServerLogging.LogWarn(logMessage, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// used to download a database as zip stream from the admin application to the server
    /// </summary>
    /// <param name="message"></param>
    public void ImportDatabasesFromStream(FileImportDatabaseMessage message)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        ServerLogging.LogGetMutex(
          @"Master Mutex", m_Log, @"ImportDatabasesFromStream()");

        // check the master GUID for master change
        m_ClusterMasterMutex.WaitOne();
        try
        {
          if (m_ServerType == eServerType.Cluster && m_ClusterNodeInformation != null && m_ClusterNodeInformation.MasterIdentifier != message.MasterIdentifier)
          {
            throw new FaultException(string.Format(ServerMessages_lng.DifferentMaster, m_ClusterNodeInformation));
          }
        }
        finally
        {
          ServerLogging.LogReleaseMutex(
            @"Master Mutex", m_Log, @"ImportDatabasesFromStream()");
          m_ClusterMasterMutex.ReleaseMutex();
        }

        //use a Guid for the zip, since this ist the name of the temp directory
        string zipFilename = Guid.NewGuid().ToString() + ".zip";
        string databaseConfigurationFilePath = m_DatabaseManager.GlobalDirectoryPath;
        string zipFilePath = Path.Combine(databaseConfigurationFilePath, zipFilename);
        string targetDirectoryWithoutPassword = Path.GetFileNameWithoutExtension(zipFilename);
        targetDirectoryWithoutPassword = Path.Combine(databaseConfigurationFilePath, targetDirectoryWithoutPassword);
        string password = message.Password;

        // check all databases on the node, if at least one is different then do import
        //   don't import if there are already all databases with the given revision in the cluster.
        List<ImportDatabaseSettings> importDbsSettings = message.DatabaseSettings;
        {
          if (m_ServerType == eServerType.Cluster)
          {
            bool performImport = false;

            foreach (ImportDatabaseSettings importDbSettings in importDbsSettings)
            {
              Database curDb = null;
              try
              {
                curDb = m_DatabaseManager.GetDB(importDbSettings.DatabaseName);
              }
              catch
              {
                // database is not available on this server: import is required
                performImport = true;
                break;
              }

              if (curDb.GetCurrentRevisionNumber() < importDbSettings.DatabaseRevisionNumber)
              {
                performImport = true;
                break;
              }

              if (importDbSettings.ForceImport == true)
              {
                performImport = true;
                break;
              }
            }

            if (performImport == false)
              return;
          }
        }

        Stream readStream = null;
        FileStream writeStream = null;

        try
        {
          readStream = message.FileStream;
          using (writeStream = new FileStream(zipFilePath, FileMode.Create, FileAccess.Write, FileShare.None))
          {
            byte[] binbuffer = new byte[4096];
            int count = 0;

            while ((count = readStream.Read(binbuffer, 0, binbuffer.Length)) > 0)
            {
              writeStream.Write(binbuffer, 0, count);
            }
          }
        }
        finally
        {
          if (readStream != null)
          {
            readStream.Close();
          }

          if (writeStream != null)
          {
            writeStream.Close();
          }
        }

        ServerLogging.LogDebug("Replication zip file is now completely transfered to node:" + m_ClusterNodeInformation, m_Log);

        ZipFile z = null;
        try
        {
          using (z = new ZipFile(zipFilePath))
          {
            if (!String.IsNullOrEmpty(password))
            {
              z.Password = password;
            }

            z.ExtractAll(targetDirectoryWithoutPassword);
          }
        }
        catch (System.IO.InvalidDataException)
        {
          throw new Exception(string.Format(ServerMessages_lng.ZipfilePasswordRequired));
        }
        catch (IndexOutOfRangeException)
        {
          throw new Exception(string.Format(ServerMessages_lng.ZipfilePasswordRequired));
        }
        finally
        {
          if (z != null)
          {
            z.Dispose();
          }
        }

        ServerLogging.LogDebug("Zip file from the replication is now extracted on node:" + m_ClusterNodeInformation, m_Log);

        z = null;

        DeleteZipFileSettings ds = new DeleteZipFileSettings(zipFilePath, targetDirectoryWithoutPassword, m_Log, new List<Thread>());

        ServerLogging.LogDebug("Start to load exported databases on node:" + m_ClusterNodeInformation, m_Log);
        List<string> importedDatabases =
        m_DatabaseManager.ImportExportedDatabases(targetDirectoryWithoutPassword, importDbsSettings, ds);

        // replicated databases: register failure handler
        importedDatabases.ForEach(delegate(string databaseName)
        {
          try
          {
            Database imDb = m_DatabaseManager.GetDB(databaseName);
            imDb.OnDatabaseImportSucess += new Database.DatabaseImportSuccessfulEventHandler(Database_OnDatabaseImportSucess);
            imDb.OnDatabaseImportFailesAndNodesMustGoInErrorState += new Database.DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(db_OnDatabaseImportFailesAndNodesMustGoInErrorState);
          }
          catch
          {
            // do not worry about any problems, the message handler is just for convenience
          }
        });

        // write successful import into log
        string logMessage =
          String.Format(
            ServerLog_lng.ImportExportedSuccessfull);
        ServerLogging.LogInfo(
          logMessage,
          m_Log);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          string logMessage =
            String.Format(
              ServerLog_lng.ImportExportFailed,
              ex.Message);
          ServerLogging.LogWarn(logMessage, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }
    #endregion

    #region logging

    List<String> IKSMSConfiguration.GetRecentLogMessages()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        return m_Log.GetRecentLogMessages();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    List<String> IKSMSConfiguration.GetRecentErrorLogMessages()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        return m_Log.GetRecentErrorLogMessages();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    void IKSMSConfiguration.GetErrorCounters(out int WarningCounter, out int ErrorCounter)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        m_Log.GetErrorCounters(out WarningCounter, out ErrorCounter);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    void IKSMSConfiguration.ResetErrorCounters()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        m_Log.ResetErrorCounters();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }
    #endregion

    #region Cluster Configuration

    Guid IKSMSConfiguration.AddNewNode(ClusterNode node)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        if (node != null && m_ClusterNodeInformation != null && m_ClusterNodeInformation.LoadBalancerIdentifier != node.LoadBalancerIdentifier)
        {
          throw new Exception(ServerMessages_lng.NodeIsUsedByADifferentCluster);
        }

        // delete all databases to avoid changin databasenames while currentlyj running
        if (node.IsMaster() == false)
        {
          m_DatabaseManager.DeleteAllDBs();
        }

        m_ServerType = eServerType.Cluster;
        m_ClusterNodeInformation = node;

        Save();

        // get the logmessage of the server
        string instanceType;
        if (m_ServerType == eServerType.Standalone)
        {
          instanceType = eInstanceTypeToString.GetInstanceTypeDescription(eInstanceType.Standalone);
        }
        else
        {
          instanceType = eInstanceTypeToString.GetInstanceTypeDescription(IsMaster() ? eInstanceType.Master : eInstanceType.Slave);
        }

        // log Message on and into client
        string message = string.Format(ServerLog_lng.LogPortingNode, instanceType);
        ServerLogging.LogInfo(message, m_Log);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }

      return new Guid();
    }

    void IKSMSConfiguration.DeleteNode(Guid identifier)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
        PortToStandalone();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    Int32 IKSMSConfiguration.GetRevisionToDatabase(String database)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Database db = m_DatabaseManager.GetDB(database);
        return db.GetCurrentRevisionNumber();
      }
      catch (Exception ex)
      {
        throw new FaultException(ex.Message);
      }
    }

    List<ClusterNode> IKSMSConfiguration.GetClusterNodes()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        throw new Exception(ServerMessages_lng.NotALoadBalancer);
      }
      catch (Exception ex)
      {
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// clears all cluster configuration settings
    /// </summary>
    /// 
    void IKSMSConfiguration.PortClusterNodeToStandalone()
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
        PortToStandalone();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    private void PortToStandalone()
    {
      m_ServerType = eServerType.Standalone;
      m_ClusterNodeInformation = null;

      // only the master has a nodelist
      m_ClusterNodeListForMaster = new List<ClusterNode>();

      string instanceType = eInstanceTypeToString.GetInstanceTypeDescription(m_ServerType);

      // log Message on and into client
      string message = string.Format(ServerLog_lng.LogPortingNode, instanceType);
      ServerLogging.LogInfo(message, m_Log);

      // make it persistant
      Save();
    }

    /// <summary>
    /// Used to synchronize the a passord encrypted by the DataProtectionAPI (marked with DPAPI
    /// </summary>
    /// <param name="databaseName"></param>
    /// <param name="cleartextPassword"></param>
    void IKSMSConfiguration.ForceOverwriteSQLPasswortToGivenDatabase(Guid masterGuid, String databaseName, String cleartextPassword)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        // operation only allowed from master!
        if (m_ClusterNodeInformation != null && m_ClusterNodeInformation.MasterIdentifier != masterGuid)
        {
          throw new FaultException(ServerMessages_lng.NodeIsUsedByADifferentMaster);
        }

        byte[] passwordEncodedBinary = Encrypter.GetEncryptableByteArrayFromString(ref cleartextPassword);

        Encrypter.EncryptMemoryString(ref passwordEncodedBinary);

        Database db = m_DatabaseManager.GetDB(databaseName);

        db.OverwriteSQLPassword(passwordEncodedBinary);
        Save();
      }
      catch (Exception ex)
      {
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// to set if the node is master or notrmalslave
    /// </summary>
    /// <param name="masterGuid"></param>
    void IKSMSConfiguration.SetMasterNode(Guid newMasterGuid)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        // thread safe operation required
        try
        {
          ServerLogging.LogGetMutex(
            @"Master Mutex", m_Log, @"SetMasterNode()");

          m_ClusterMasterMutex.WaitOne();

          // NULL checking here, because the value can be set from outside the system (possible a manipulated master or client)
          if (m_ClusterNodeInformation != null)
          {
            m_ClusterNodeInformation.MasterIdentifier = newMasterGuid;
            Save();
          }
        }
        finally
        {
          ServerLogging.LogReleaseMutex(
            @"Master Mutex", m_Log, @"SetMasterNode()");
          m_ClusterMasterMutex.ReleaseMutex();
        }

      }
      catch (Exception ex)
      {
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// pass the nodelist to all servers in the cluster
    /// </summary>
    void IKSMSConfiguration.ShareClusterNodes(List<ClusterNode> refreshNodesList)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        List<ClusterNode> newNodesFromLB = null;
        List<ClusterNode> currentNodesList = null;
        List<ClusterNode> nodesToReplicate = null;

        // only the master is able to do this
        if (!IsMaster())
        {
          return;
        }

        // dont repeat the same request because this would lead to circular locks
        if (MasterDoesDatabasesReplication)
        {
          return;
        }

        //we have to make copies because we later compare the values
        ServerLogging.LogGetMutex(
          @"Master Mutex", m_Log, @"ShareClusterNodes() - 1");

        m_ClusterMasterMutex.WaitOne();
        try
        {
          if (m_ClusterNodeListForMaster != null)
          {
            currentNodesList = new List<ClusterNode>(m_ClusterNodeListForMaster);
          }
        }
        finally
        {
          ServerLogging.LogReleaseMutex(
            @"Master Mutex", m_Log, @"ShareClusterNodes() - 1");
          m_ClusterMasterMutex.ReleaseMutex();
        }

        if (refreshNodesList != null)
        {
          //new nodes can only be the nodes which are in the cluster, but not in the masters list

          //compare the current node list with the refreshed nodelist
          if (currentNodesList != null)
          {
            newNodesFromLB = new List<ClusterNode>();

            refreshNodesList.ForEach(delegate(ClusterNode nodeFromLB)
            {
              ClusterNode foundNode = currentNodesList.Find(delegate(ClusterNode node) { return nodeFromLB.NodeIdentifier == node.NodeIdentifier; });

              if (foundNode == null)
              {
                //New Node
                nodeFromLB.ForceReplication = true;
                newNodesFromLB.Add(nodeFromLB);
              }
              else
              {
                //already known node, copy proxies

                nodeFromLB.ConfigProxy = foundNode.ConfigProxy;
                nodeFromLB.StreamingProxy = foundNode.StreamingProxy;

                // remove here to mark the values which were removed in the next step
                currentNodesList.Remove(nodeFromLB);
              }
            });

            ServerLogging.LogGetMutex(
              @"Master Mutex", m_Log, @"ShareClusterNodes() - 2");
            m_ClusterMasterMutex.WaitOne();
            try
            {
              // Check if we should remove a node
              currentNodesList.ForEach(delegate(ClusterNode removeNode) { m_ClusterNodeListForMaster.Remove(removeNode); });

              //add new nodes to the current list
              m_ClusterNodeListForMaster.AddRange(newNodesFromLB);
            }
            finally
            {
              ServerLogging.LogReleaseMutex(
                @"Master Mutex", m_Log, @"ShareClusterNodes() - 2");
              m_ClusterMasterMutex.ReleaseMutex();
            }
          }
          else
          {
            newNodesFromLB = refreshNodesList;
          }
        }

        ServerLogging.LogGetMutex(
          @"Master Mutex", m_Log, @"ShareClusterNodes() - 3");
        m_ClusterMasterMutex.WaitOne();
        try
        {
          // Set current configuration
          if (refreshNodesList != null)
          {
            m_ClusterNodeListForMaster = refreshNodesList;
          }

          // create proxies and populate nodes to replicate
          try
          {
            m_ClusterNodeListForMaster.ForEach(delegate(ClusterNode node) { CreateProxyIfNotExist(ref node, m_Log); });


            nodesToReplicate = m_ClusterNodeListForMaster.FindAll(delegate(ClusterNode node) { return node.ForceReplication; });

            if (newNodesFromLB != null)
            {
              newNodesFromLB.ForEach(
                delegate(ClusterNode node)
                {
                  if (nodesToReplicate.Find(delegate(ClusterNode existingNode) { return existingNode == node; }) == null)
                  {
                    nodesToReplicate.Add(node);
                  }
                });
            }

            // we have to reset the flag, since at the next calls, we did't have to replicate to the nodes again
            m_ClusterNodeListForMaster.ForEach(delegate(ClusterNode node) { node.ForceReplication = false; });
          }
          catch (Exception ex)
          {
            string message = string.Format(ServerLog_lng.ErrorCreateProxy, ex.Message);
            ServerLogging.LogWarn(message, m_Log);
          }
        }
        finally
        {
          ServerLogging.LogReleaseMutex(
            @"Master Mutex", m_Log, @"ShareClusterNodes() - 3");
          m_ClusterMasterMutex.ReleaseMutex();
        }

        // prepare databases to replicate
        List<ImportDatabaseSettings> importDbsSettings = m_DatabaseManager.GetListImportDatabaseSettings();
        ReplicateDatabasesToNodes(importDbsSettings, nodesToReplicate);

      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// replicates the databses in the setting list to the nodes in the list
    /// </summary>
    /// <param name="databaseNames"></param>
    private void ReplicateDatabasesToNodes(List<ImportDatabaseSettings> importDbsSettings, List<ClusterNode> nodesToReplicate)
    {

      if (nodesToReplicate == null || nodesToReplicate.Count == 0 || importDbsSettings == null || importDbsSettings.Count == 0)
      {
        return;
      }

      try
      {
        // ensure single replication while running
        MasterDoesDatabasesReplication = true;

        List<string> dbnames = importDbsSettings.Select(dbSettings => { return dbSettings.DatabaseName; }).ToList();
        List<string> nodesNames = nodesToReplicate.Select(node => { return node.ToString(); }).ToList();

        ServerLogging.LogDebug(@"Replicate databases {" + String.Join(", ", dbnames.ToArray())
                                                + @"} to nodes: {" + String.Join(", ", nodesNames.ToArray()) + @"}",
                               m_Log);

        // we fetch the guid here to avoid waiting for it later (when creating the message)
        Guid masterGuid = new Guid();
        ServerLogging.LogGetMutex(
          @"Master Mutex", m_Log, @"ReplicateDatabasesToNodes() - 2");
        m_ClusterMasterMutex.WaitOne();
        try
        {
          if (m_ClusterNodeInformation != null)
          {
            masterGuid = m_ClusterNodeInformation.MasterIdentifier;
          }
          else
          {
            throw new Exception(ServerMessages_lng.FailMasterConfiguration);
          }
        }
        finally
        {
          ServerLogging.LogReleaseMutex(
            @"Master Mutex", m_Log, @"ReplicateDatabasesToNodes() - 2");
          m_ClusterMasterMutex.ReleaseMutex();
        }

        // Collect databases to export
        List<ExportDatabaseOptions> exportOptions = new List<ExportDatabaseOptions>();
        dbnames.ForEach(
          delegate(String databaseName)
          {
            exportOptions.Add(
              new ExportDatabaseOptions()
              {
                DatabaseName = databaseName,
                FullExport = true
              });
          });

        // Create a zip files with the all dbs to be replicated
        string exportFilePath = CreateExportFileWithFollowingDatabases(exportOptions);
        if (File.Exists(exportFilePath))
        {
          List<Thread> replicationsThread = new List<Thread>();

          // for each node: create settings, delete references, create + start replication thread
          nodesToReplicate.ForEach(
            delegate(ClusterNode node)
            {
              try
              {
                var message = new FileImportDatabaseMessage();

                // prepare that masters adds the database to the replication list
                message.DatabaseSettings = importDbsSettings;

                // identification of master for each node
                message.MasterIdentifier = masterGuid;

                // prepare settings
                ReplicationSettings s = new ReplicationSettings(node, message, m_Log, dbnames, m_DatabaseManager, exportFilePath);

                // start thread
                Thread replicationThread = new Thread(ThreadReplicateDatabasesToNode);
                replicationThread.Name = @"Thread Replicate Databases for node " + node.ToString();
                ServerLogging.LogDebug(@"Start replication thread for node: " + node.ToString(),
                     m_Log);
                replicationThread.Start(s);

                replicationsThread.Add(replicationThread);
              }
              catch (Exception ex)
              {
                string message = string.Format(ServerLog_lng.LogErrorDuringReplication, node, ex.Message);
                ServerLogging.LogWarn(message, m_Log);
              }
            });

          // create settings, start thread for cleanup zip
          DeleteZipFileSettings cleanupSettings = new DeleteZipFileSettings(exportFilePath, string.Empty, m_Log, replicationsThread);
          {
            ParameterizedThreadStart start = new ParameterizedThreadStart(Utilities.ThreadCleanupZip);
            Thread thread = new Thread(start) { Name = @"Thread Cleanup Zip for replication" };
            thread.Start(cleanupSettings);
          }

          // create settings, start thread controlling end of replication
          ThreadWaitEndOfReplicationParameter thSettings = new ThreadWaitEndOfReplicationParameter(m_Log, replicationsThread, this);
          {
            ParameterizedThreadStart start = new ParameterizedThreadStart(ThreadWaitEndOfReplication);
            Thread thread = new Thread(start) { Name = @"Thread managing the replication end" };
            thread.Start(thSettings);
          }
        }
      }
      catch
      {
        // leave replicationmode on error conditions
        MasterDoesDatabasesReplication = false;

        throw;
      }
    }

    /**
     * Used to replicate databases to a single host.
     * 
     * @param[in] threadParameter ReplicationSettings valid
     */
    private static void ThreadReplicateDatabasesToNode(object threadParameter)
    {

      ReplicationSettings replicationSettings = threadParameter as ReplicationSettings;
      if (replicationSettings == null)
        throw new ArgumentNullException(@"threadParameter", @"ThreadReplicateDatabasesToNode()");

      FileImportDatabaseMessage m = replicationSettings.Message;
      ServerLogging log = replicationSettings.Log;
      List<String> dbs = replicationSettings.Databases;
      DatabaseManager manager = replicationSettings.DBManager;
      ClusterNode node = replicationSettings.Node;
      string sourcePath = replicationSettings.SourcePath;

      //if the replication fails because of communication problems, retry a few times

      uint retry = 0;
      while (retry < m_ReplicationRetryCountLimit)
      {
        try
        {

          // recreate proxies if they are not available
          ServerLogging.LogDebug(@"CreateProxy for replication: Node = " + node.ToString(), log);
          CreateProxyIfNotExist(ref node, log);
          ServerLogging.LogDebug(@"CreateProxy for replication done: Node = " + node.ToString(), log);

          // reopen of file is required because the handle was not inherited correctly
          StreamReader fileStream = new StreamReader(sourcePath);
          m.FileStream = fileStream.BaseStream;

          // run replication thread
          ServerLogging.LogDebug(@"Start streaming the databases to node:" + node.ToString(), log);
          node.StreamingProxy.ImportDatabasesFromStream(m);
          ServerLogging.LogDebug(@"Finishing streaming the databases to node:" + node.ToString(), log);

          //if we are here all good!
          break;
        }
        catch (FaultException ex)
        {
          // if an error is returned through the callstack it was executed on the server, so don't repeat it
          string message = string.Format(ServerLog_lng.LogErrorDuringReplication, node, ex.Message);

          ServerLogging.LogWarn(message, log);
          return;
        }
        catch (CommunicationException ex)
        {
          //retry now to replicate, this saves time :-).
          //if we use timer, we have to wait for the the ServerMessages_lng.StatusCommunicationFailed time.

          ++retry;

          var retryCountString = string.Format(ServerLog_lng.Try, retry);

          string message = string.Format(ServerLog_lng.LogErrorDuringReplication + @" - " + retryCountString, node, ex.Message);

          ServerLogging.LogWarn(message, log);

          // give up once all retries are used
          if (retry >= m_ReplicationRetryCountLimit)
          {
            return;
          }
        }
        catch (Exception ex)
        {

          // exceptions from threads are not handled anywhere, so the log is useful
          string message = string.Format(ServerLog_lng.LogErrorDuringReplication, node, ex.Message);
          ServerLogging.LogWarn(message, log);
          return;
        }
        finally
        {
          // if an error is returned through the callstack the file handle was not closed, so close it
          if (m.FileStream != null)
          {
            m.FileStream.Close();
          }
        }
      }

      // if all goes well we have create a database with a sql
      // we also have to eqale the password on the nodes
      try
      {
        if (manager != null)
        {
          UpdateSqlDatabasesPassword(dbs, manager, node);
        }

        // adapt logging if more than one database is passed
        string message = (dbs.Count == 1) ?
          string.Format(ServerLog_lng.LogReplicationSingleDbSuccessful, dbs[0], node) :
          string.Format(ServerLog_lng.LogReplicationManyDbSuccessful, dbs.Count, node);
        ServerLogging.LogInfo(message, log);
      }
      catch (Exception ex)
      {
        ServerLogging.LogWarn(string.Format(ServerLog_lng.LogErrorDuringReplication + @"(2)", node, ex.Message), log);
      }
    }

    /**
     * Used to replicate the password information for sql accessed database between two different nodes.
     *
     * @param[in,out] manager from the current node
     * @param[in]     targetNode where the databse and the password shoud be replicated to.
     * @remarks used to fix the handling of SQL managed databases
     */
    private static void UpdateSqlDatabasesPassword(List<string> databases, DatabaseManager manager, ClusterNode targetNode)
    {
      if (databases == null || manager == null || targetNode == null)
      {
        throw new Exception(@"Bad parmeter -UpdateSqlDatabasesPassword()");
      }

      // check every database if it is a sql managed database and transfer security information to the target notde
      databases.ForEach(
        delegate(String dbname)
        {
          Database db = manager.GetDB(dbname);
          DatabaseProperties prop = db.GetDatabaseProperties();

          // if the database is a SQL database, update the password
          if (prop != null && prop.RelationalDatabaseSettings != null)
          {
            // extract password and decrypt it
            byte[] p = prop.RelationalDatabaseSettings.Password;
            Encrypter.DecryptMemoryString(ref p);

            string plaintxtPassword = Encrypter.GetStringFromByteArray(p);
            Encrypter.EncryptMemoryString(ref p);

            // copy password encrypted to other mashine;
            // (2) we could copy password decrypted and not have to ensure old and new mashines work on same DPAPIs
            targetNode.ConfigProxy.ForceOverwriteSQLPasswortToGivenDatabase(
              targetNode.MasterIdentifier, /* required for identification */
              dbname,                      /* name of database */
              plaintxtPassword);           /* (2) p -- required in case (2) */

            plaintxtPassword = string.Empty;
          }
        });
    }

    /// <summary>
    /// This is required to wait for the end of the replication threads and then reset the flag 'MasterDoesDatabasesReplication' to false.
    /// </summary>
    /// <param name="threadParameter">must be of type: ThreadWaitEndOfReplicationParameter</param>
    private static void ThreadWaitEndOfReplication(object threadParameter)
    {
      ThreadWaitEndOfReplicationParameter settings = threadParameter as ThreadWaitEndOfReplicationParameter;
      if (settings == null)
      {
        throw new ArgumentNullException(@"threadParameter");
      }

      ServerLogging log = settings.Log;

      // each thread has time to die. we copy threads to avoid modifications from the outside world
      List<Thread> threads = new List<Thread>(settings.ReplicationThreads);

      // wait max 10 hours per thread, to prevent deadlocks if a node is faulted
      TimeSpan timeout = new TimeSpan(0, 10, 0, 0);
      foreach (Thread thread in threads)
      {
        // time-out condition. final state is undefined
        if (!thread.Join(timeout))
        {
          ServerLogging.LogWarn(string.Format(ServerLog_lng.WarnReplicationFailsOnTimeOut, timeout), log);
        }
      }

      //enable processing of user requests again
      {
        SearchAndMatchingServerImpl instance = settings.QuanodorImpl;
        instance.MasterDoesDatabasesReplication = false;
      }
    }

    /// <summary>
    /// Used to replicate the database replicate the data when all went well, if this one is the master
    /// </summary>
    /// <param name="db"></param>
    void Database_OnDatabaseImportSucess(ImportDatabaseSettings dbSettings)
    {
      try
      {
        // check if this is the master
        if (IsMaster())
        {
          List<ImportDatabaseSettings> importDbsSettings = new List<ImportDatabaseSettings>() { dbSettings };

          ReplicateDatabasesToNodes(importDbsSettings, m_ClusterNodeListForMaster);
        }
      }
      catch (Exception ex)
      {
        string message = string.Format(ServerLog_lng.LogErrorDuringReplicationForAllNodes, ex.Message);
        ServerLogging.LogWarn(message, m_Log);
      }
    }

    void db_OnDatabaseImportFailesAndNodesMustGoInErrorState(string databaseName)
    {
      try
      {
        // check if this is the master
        if (IsMaster())
        {
          SetDatabaseStatusInAllNodesToErrorState(databaseName);
        }
      }
      catch (Exception ex)
      {
        string message = "setting error state failed: " + ex.Message;
        ServerLogging.LogWarn(message, m_Log);
      }
    }

    void SetDatabaseStatusInAllNodesToErrorState(string databaseName)
    {
      List<ClusterNode> nodes = null;
      Guid masterGuid = new Guid();

      ServerLogging.LogGetMutex(
        @"Master Mutex", m_Log, @"SetDatabaseStatusInAllNodesToErrorState()");
      m_ClusterMasterMutex.WaitOne();
      try
      {
        nodes = m_ClusterNodeListForMaster != null ? new List<ClusterNode>(m_ClusterNodeListForMaster) : null;

        if (m_ClusterNodeInformation != null && m_ClusterNodeInformation.IsMaster())
        {
          masterGuid = m_ClusterNodeInformation.MasterIdentifier;
        }
        else
        {
          throw new Exception(ServerMessages_lng.FailMasterConfiguration);
        }
      }
      finally
      {
        ServerLogging.LogReleaseMutex(
          @"Master Mutex", m_Log, @"SetDatabaseStatusInAllNodesToErrorState()");
        m_ClusterMasterMutex.ReleaseMutex();
      }

      if (nodes != null && nodes.Count > 0)
      {
        nodes.ForEach(
          delegate(ClusterNode node)
          {
            try
            {
              CreateProxyIfNotExist(ref node, m_Log);
              node.ConfigProxy.ForceChangeDatabaseStatus(
                masterGuid,
                databaseName,
                eDatabaseConfigurationStatus.CONFIGURED_IMPORT_ERROR);
            }
            catch (Exception ex)
            {
              ServerLogging.LogError(ex.Message, m_Log);
            }
          });
      }
    }

    /// <summary>
    /// resets faulted or closed proxies of the node and creates missing ones
    /// </summary>
    /// <param name="node"></param>
    /// <param name="log"></param>
    private static void CreateProxyIfNotExist(ref ClusterNode node, ServerLogging log)
    {
      if (node == null)
      {
        return;
      }

      if (node.ConfigProxy != null &&
          node.ConfigProxy.State != CommunicationState.Opened &&
          node.ConfigProxy.State != CommunicationState.Opening &&
          node.ConfigProxy.State != CommunicationState.Created)
      {
        node.ConfigProxy.Abort();
        node.ConfigProxy = null;
        ServerLogging.LogDebug(node + @" - Reset, the config proxy since it is in fault or closed state", log);
      }

      if (node.StreamingProxy != null &&
          node.StreamingProxy.State != CommunicationState.Opened &&
          node.StreamingProxy.State != CommunicationState.Opening &&
          node.StreamingProxy.State != CommunicationState.Created)
      {
        node.StreamingProxy.Abort();
        node.StreamingProxy = null;
        ServerLogging.LogDebug(node + @" - Reset, the streaming proxy since it is in fault or closed state", log);
      }

      if (node.ConfigProxy == null)
      {
        node.ConfigProxy = ConnectionHelper.Connect(node.ServerName, node.InstanceName, node.Port, true, string.Empty, string.Empty, string.Empty, true);
      }

      if (node.StreamingProxy == null)
      {
        node.StreamingProxy = ConnectionHelper.ConnectToStream(node.ServerName, node.InstanceName, node.Port, true, string.Empty, string.Empty, string.Empty);
      }
    }

    /// <summary>
    /// exports the given databases into a zip file in the temporary upload directory
    /// </summary>
    /// <param name="exportSettings"></param>
    /// <returns>path of the created zip file</returns>
    private string CreateExportFileWithFollowingDatabases(List<ExportDatabaseOptions> exportSettings)
    {
      string exportFilename = Guid.NewGuid().ToString();
      exportFilename = Path.ChangeExtension(exportFilename, "zip");
      string exportFilePath = Path.Combine(Utilities.GetTempUploadDirectory(m_Log), exportFilename);

      ServerLogging.LogDebug("Start creating the replication zip file on the node: " + m_ClusterNodeInformation, m_Log);

      FileStream writeStream = null;
      Stream readStream = null;

      try
      {
        using (readStream = m_DatabaseManager.ExportDatabases(exportSettings, string.Empty))
        {
          using (writeStream = new FileStream(exportFilePath, FileMode.Create, FileAccess.Write, FileShare.None))
          {
            int count = 0;
            byte[] binbuffer = new byte[4096];

            while ((count = readStream.Read(binbuffer, 0, 4096)) > 0)
            {
              writeStream.Write(binbuffer, 0, count);
            }

            writeStream.Flush();
          }
        }
      }
      finally
      {
        if (writeStream != null)
        {
          writeStream.Close();
        }

        if (readStream != null)
        {
          readStream.Close();
        }
      }

      ServerLogging.LogDebug("Replication zip file creation is finished on the node: " + m_ClusterNodeInformation, m_Log);

      return exportFilePath;
    }
    #endregion cluster configuration

    #region IKSMSQuery

    bool IKSMSQuery.Ping()
    {
      return true;
    }

    eKSSStatus IKSMSQuery.GetSearchServerStatus()
    {
      SetCurrentThreadCulture();

      try
      {
        return m_ServerStatus;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    List<List<String>> IKSMSQuery.GetFirstLines(String databaseName, Int32 numberOfLines)
    {
      SetCurrentThreadCulture();

      try
      {
        Database db = m_DatabaseManager.GetDB(databaseName);
        return db.GetFirstLinesOfDB(numberOfLines);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    string IKSMSQuery.GetLineToRecordID(String DatabaseName, UInt64 RecordID, Int32 RevisionNumber)
    {
      SetCurrentThreadCulture();

      try
      {
        Database db = m_DatabaseManager.GetDB(DatabaseName);
        try
        {
          QUANODORPerformanceCounter.NumberOfRetrievedRecords.Increment();
        }
        catch (Exception)
        {
        }

        return db.GetLineToRecordID(RecordID, RevisionNumber);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    public List<string> GetLinesToRecordIDs(String DatabaseName, List<UInt64> RecordIDs, Int32 RevisionNumber)
    {
      try
      {
        Database db = m_DatabaseManager.GetDB(DatabaseName);
        try
        {
          QUANODORPerformanceCounter.NumberOfRetrievedRecords.IncrementBy(RecordIDs.Count);
        }
        catch (Exception)
        {
        }
        return db.GetLinesToRecordIDs(RecordIDs, RevisionNumber);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    List<String> IKSMSQuery.GetSplitLineToRecordID(String DatabaseName, UInt64 RecordID, Int32 RevisionNumber)
    {
      SetCurrentThreadCulture();

      try
      {
        Database db = m_DatabaseManager.GetDB(DatabaseName);
        try
        {
          QUANODORPerformanceCounter.NumberOfRetrievedRecords.Increment();
        }
        catch (Exception)
        {
        }
        return db.GetSplitLineToRecordID(RecordID, RevisionNumber);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    DatabaseProperties IKSMSQuery.GetDatabaseProperties(String DatabaseName)
    {
      SetCurrentThreadCulture();

      try
      {
        Database db = m_DatabaseManager.GetDB(DatabaseName);
        DatabaseProperties dbpro = db.GetDatabaseProperties();
        return dbpro;
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    List<string> IKSMSQuery.GetAvailableDatabases()
    {
      SetCurrentThreadCulture();

      try
      {
        return m_DatabaseManager.GetListDBs(false);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    SearchResult IKSMSQuery.Search(String databaseName, SearchQuery query)
    {
      SetCurrentThreadCulture();

      bool performanceOptimized = false;

      try
      {
        if (query.HighPriorityRequest)
        {
          // set search request in a faster thread
          Thread.CurrentThread.Priority = ThreadPriority.AboveNormal;
          performanceOptimized = true;
        }

        try
        {
          QUANODORPerformanceCounter.NumberOfSearchRequests.Increment();
        }
        catch (Exception)
        {
        }

        Int32 revisionNumber = 0;
        Int32 numberOfSearchHits = 0;
        Int32 numberOfPiggybackRecords = 0;

        Database db = m_DatabaseManager.GetDB(databaseName);
        Galtarix.Care2.Query dataType = ConvertQuery.SearchQueryToCareQuery(query);


        //pure performance measurement, which happens for all requests

        DateTime startTimeSearch = System.DateTime.Now;
        // Issue the search 
        Galtarix.Care2.ResultsStore result = db.Search(dataType, out revisionNumber);
        DateTime stopTimeSearch = System.DateTime.Now;
        numberOfSearchHits = (int)result.GetResultsCount();
        SearchResult searchResultsSet;
        searchResultsSet = ConvertQuery.CareResultToSearchResult(result, query.MapType);
        searchResultsSet.RevisionNumber = revisionNumber;

        DateTime startTimeRequestRecord = System.DateTime.Now;
        if (query.NumberOfPiggybackRecords > 0)
        {
          int resultCounter = (int)Math.Min(query.NumberOfPiggybackRecords, searchResultsSet.Results.Count);
          searchResultsSet.PiggybackRecords = new List<string>(resultCounter);
          UInt64 recordID = 0;

          for (int i = 0; i < resultCounter; i++)
          {
            recordID = searchResultsSet.Results[i].RecordID;
            searchResultsSet.PiggybackRecords.Add(db.GetLineToRecordID(recordID, revisionNumber));
          }

          numberOfPiggybackRecords = resultCounter;
        }

        DateTime stopTimeRequestRecord = System.DateTime.Now;

        try
        {
          TimeSpan SearchDuration = stopTimeSearch - startTimeSearch;
          TimeSpan RetrieveRecordDuration = stopTimeRequestRecord - startTimeRequestRecord;

          QUANODORPerformanceCounter.FloatAvgNumberOfSearchRequests.Increment();
          QUANODORPerformanceCounter.FloatAvgSearchDuration.InsertItem((int)SearchDuration.TotalMilliseconds);
          QUANODORPerformanceCounter.FloatAvgRecordRetrievalTime.InsertItem((int)RetrieveRecordDuration.TotalMilliseconds);

          QUANODORPerformanceCounter.NumberOfSearchHits.IncrementBy(numberOfSearchHits);
          QUANODORPerformanceCounter.NumberOfRetrievedRecords.IncrementBy(numberOfPiggybackRecords);
        }
        catch (Exception)
        {
        }

        searchResultsSet.ProcessedBy = Environment.MachineName + ":" + GlobalSettings.Port;
        return searchResultsSet;

      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
      finally
      {
        // leave performance optimized as soon as possible
        if (performanceOptimized)
        {
          Thread.CurrentThread.Priority = ThreadPriority.Normal;
        }
      }
    }

    String IKSMSQuery.GetDatabaseHash(String DatabaseName)
    {
      SetCurrentThreadCulture();

      try
      {
        Database db = m_DatabaseManager.GetDB(DatabaseName);
        return db.GetDatabaseHash();
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    static object m_LockObject = new object();

    void IKSMSQuery.LogMessage(String Message)
    {
      SetCurrentThreadCulture();

      try
      {
        lock (m_LockObject)
        {
          if (m_ExtendedFileLoggerForSeparatMessages == null)
            m_ExtendedFileLoggerForSeparatMessages = new ServerLogging("Messages.log", eServerType.Standalone, false);
        }

        log4net.Core.Level actualLogLevel = m_ExtendedFileLoggerForSeparatMessages.GetLogLevel();
        m_ExtendedFileLoggerForSeparatMessages.SetLogLevel(log4net.Core.Level.All);
        ServerLogging.LogInfo(Message, m_ExtendedFileLoggerForSeparatMessages);
        m_ExtendedFileLoggerForSeparatMessages.SetLogLevel(actualLogLevel);
      }

      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }
    #endregion IKSMSQuery

    #region RelationalDatabase
    /// <summary>
    /// network call which searches in the network for sql servers
    /// </summary>
    /// <returns></returns>
    public List<string> GetRelationalDatabaseServersInNetwork(eRelationalServerType RelationalDatabaseType)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        return m_RelationalManager.SearchServerInNetwork(RelationalDatabaseType);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// gets a list of databases which are useable having the conditions that the requesting user gets a list of all dbs he has access to
    /// </summary>
    /// <param name="connectionObject">System.Data.SqlClient.SqlConnectionStringBuilder object which contains all settings which must be used to log in the sql server</param>
    /// <returns>a string list</returns>
    public List<string> GetListOfDatabasesFromRelationalDatabaseServer(RelationalConnectionObject connectionObject)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Utilities.EncryptSQLPasswordIfRequired(ref connectionObject);
        return m_RelationalManager.GetDatabases(connectionObject);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// gets a list which contains the tables and viwes and stored procedure
    /// </summary>
    /// <param name="connectionObject">System.Data.SqlClient.SqlConnectionStringBuilder object which contains all settings which must be used to log in the sql server</param>
    /// <returns>a string list</returns>
    public List<string> GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Utilities.EncryptSQLPasswordIfRequired(ref connectionObject);
        return m_RelationalManager.GetTablesAndViewsAndStoredProcedure(connectionObject);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// gets the stored procedures from the database
    /// </summary>
    /// <param name="connectionObject"></param>
    /// <returns></returns>
    public List<string> GetOnlyStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Utilities.EncryptSQLPasswordIfRequired(ref connectionObject);
        return m_RelationalManager.GetOnlyStoredProcedure(connectionObject);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }

    /// <summary>
    /// gets a preview of the db
    /// </summary>
    /// <param name="connectionObject"></param>
    /// <returns></returns>
    public List<List<string>> GetPreviewFromRelationalDatabase(RelationalConnectionObject connectionObject)
    {
      try
      {
        SetCurrentThreadCulture();

        WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

        Utilities.EncryptSQLPasswordIfRequired(ref connectionObject);
        return m_RelationalManager.GetPreview(connectionObject);
      }
      catch (Exception ex)
      {
        if (ex.GetType() != typeof(QUANODORInternalPurposeException))
        {
          ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(ex, m_Log);
        }
        throw new FaultException(ex.Message);
      }
    }
    #endregion RelationalDatabase

    internal static eServerType GetCurrentServerType()
    {
      return m_ServerType;
    }
    #endregion IKSMSConfiguration


  }
}
