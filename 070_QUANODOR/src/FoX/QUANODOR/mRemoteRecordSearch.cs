using System;
using System.Collections.Generic;
using System.ServiceModel;
using ImRemoteRecordSearchFoX = Galtarix.ImRemoteRecordSearchFoX;
using ClientCache = Galtarix.ClientCache;

namespace FoX.QUANODOR
{
    /// <summary>
    /// Provides a means for searching a database with FuzzyMatch.
    /// </summary>
    public class mRemoteRecordSearch : ImRemoteRecordSearchFoX, IDisposable
    {
        /// <summary>
        /// Revision number of the database that the cached records belong to.
        /// </summary>
        private int m_nDatabaseRevisionNumber;

        /// <summary>
        /// The script execution mode deciding which hosts may be used.
        /// </summary>
        private eScriptExecutionMode m_eScriptExecutionMode;

        /// <summary>
        /// The hosts the client can connect to.
        /// </summary>
        private Hosts m_pHosts;

        /// <summary>
        /// The host that was used last.
        /// </summary>
        private Host m_pLastUsedHost;

        /// <summary>
        /// Local copy of the <see cref="Galtarix.QUANODOR.DatabaseProperties"/> of the cached database.
        /// </summary>
        private Galtarix.QUANODOR.DatabaseProperties m_pCachedDatabaseProperties;

        /// <summary>
        /// Cache of all the hotlist lines that are requested.
        /// </summary>
        private readonly ClientCache m_oCache;

        /// <summary>
        /// The number of records a server will send with each request.
        /// </summary>
        private int m_nPiggyBackRecords;

        /// <summary>
        /// Should the client log stats?
        /// </summary>
        private bool m_bLogStats;

        /// <summary>
        /// Is a hotlist update necessary to keep the cache fresh
        /// </summary>
        private bool m_bFallBeakCacheNeedsUpdate;

        /// <summary>
        /// Requested size of the cache.
        /// </summary>
        private int m_nCacheSize;

        /// <summary>
        /// A client without hosts yet, whose cache keeps up to nCacheSize record lines and whose
        /// searches ask the server for nPiggyBackRecords lines with the results.
        /// </summary>
        public mRemoteRecordSearch(int nCacheSize, int nPiggyBackRecords)
        {
            m_nDatabaseRevisionNumber = -1;
            m_nCacheSize = nCacheSize;
            m_nPiggyBackRecords = nPiggyBackRecords;
            m_pHosts = new Hosts();
            m_oCache = new ClientCache(this, nCacheSize);
        }

        /// <summary>
        /// Maps the script execution mode onto the host role used to pick hosts. Several script
        /// modes share one host role, so adding a mode needs a case here and in LogToServer, which
        /// repeats this switch; an unlisted mode throws instead of silently picking a role.
        /// </summary>
        private eDBExecutionMode GetDBExecutionMode()
        {
            switch (m_eScriptExecutionMode)
            {
                case eScriptExecutionMode.None:
                    return eDBExecutionMode.eNone;

                case eScriptExecutionMode.Primary:
                case eScriptExecutionMode.PrimaryNoFallback:
                    return eDBExecutionMode.ePrimary;

                case eScriptExecutionMode.Secondary:
                case eScriptExecutionMode.PrimaryChampion:
                case eScriptExecutionMode.PriChpPriNFB:
                case eScriptExecutionMode.ChampionOnly:
                case eScriptExecutionMode.ChpOnlyNFB:
                case eScriptExecutionMode.ChpECRoleRdOnly:
                    return eDBExecutionMode.eFallback;

                default:
                    throw new Exception("Unexpected Exception: Unknown ScriptExecutionMode in QUANODOR");
            }
        }

        /// <summary>
        /// This method gets the data associated with the record ID in sDatabaseName.
        /// </summary>
        /// <param name="sDatabaseName">The name of the database.</param>
        /// <param name="RecordID">The record ID.</param>
        /// <returns>The data associated with the record ID.</returns>
        private string InternalGetRecordData(string sDatabaseName, ulong RecordID)
        {
            Host pProxy = null;
            Exception pException = null;
            //We try to do this until we get successful response
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode());
                    // A CommunicationException gets one in-place retry on the same host after
                    // Reset; a FaultException is a reply from the server and skips that retry,
                    // going straight to the outer catch, which marks the host failed.
                    try
                    {
                        // The proxy comes from m_pHosts here, while the catch below resets pProxy,
                        // the host picked by GetHost; the retry asks m_pHosts for a proxy again.
                        return m_pHosts.GetProxy()
                            .GetLineToRecordID(sDatabaseName, RecordID, m_nDatabaseRevisionNumber);
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        var pNewProxy = m_pHosts.GetProxy();
                        //Success!
                        return pNewProxy.GetLineToRecordID(sDatabaseName, RecordID, m_nDatabaseRevisionNumber);
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            // Reached only after CanTry refuses another attempt, so pException holds the last
            // failure recorded by TryFailed or passed back through CanTry.
            throw pException;
        }

        private void DestroyHosts()
        {
            Hosts pHosts = m_pHosts;
            if (pHosts != null)
                ((IDisposable) pHosts).Dispose();
        }

        private void FinalizeHosts()
        {
            Hosts pHosts = m_pHosts;
            if (pHosts != null)
                ((IDisposable) pHosts).Dispose();
        }

        public override string Fetch(string sContext, ulong nKey)
        {
            //We get the database name
            var sDatabaseName = Host.GetDatabasenameFromContext(sContext);
            //We send it forward
            return InternalGetRecordData(sDatabaseName, nKey);
        }

        public override List<string> FetchBulk(string sContext, List<ulong> lnKeys)
        {
            //We get the database name
            var sDatabaseName = Host.GetDatabasenameFromContext(sContext);
            //We send it forward
            return GetRecordDataBulk(sDatabaseName, lnKeys);
        }

        /// <summary>
        /// Searches for a record using a SearchQuery object.
        /// </summary>
        /// <param name="sDatabaseName">Name of the hotlist searched in.</param>
        /// <param name="pKSMSQUery">The query to send.</param>
        /// <returns>The result of the search.</returns>
        public Galtarix.QUANODOR.ClientInterface.SearchResult SearchForRecord(string sDatabaseName,
                                                                        Galtarix.QUANODOR.SearchQuery pKSMSQUery)
        {
            Host pHost = null;
            Exception pException = null;
            //We try to do this until we get successful response
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    //We assign number of piggyback records
                    pKSMSQUery.NumberOfPiggybackRecords = m_nPiggyBackRecords;
                    // Prefetching stops before the query is sent, so the background prefetch is
                    // not still filling the cache with keys from the previous search while this
                    // search's results arrive.
                    m_oCache.StopPrefetch();

                    Galtarix.QUANODOR.ClientInterface.SearchResult pResult = null;
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pCurrentQUANODORQueryProxy = null;
                    //We send the query to the QUANODOR server
                    try
                    {
                        pCurrentQUANODORQueryProxy = pHost.GetProxy();
                        // The query already carries m_nPiggyBackRecords, so the server returns up
                        // to that many record lines with the search, and the rest are fetched
                        // later by the prefetch.
                        pResult = pCurrentQUANODORQueryProxy.Search(sDatabaseName, pKSMSQUery);
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        pCurrentQUANODORQueryProxy = pHost.GetProxy();
                        pResult = pCurrentQUANODORQueryProxy.Search(sDatabaseName, pKSMSQUery);
                    }

                    //We verify the database revision number
                    if (m_nDatabaseRevisionNumber != pResult.RevisionNumber)
                    {
                        // -1 is the value CacheDatabaseProperties treats as a forced update. The
                        // cached properties are dropped only when a real revision had been stored,
                        // so the next CacheDatabaseProperties call fetches them again.
                        if (m_nDatabaseRevisionNumber > -1)
                            m_pCachedDatabaseProperties = null;
                        m_nDatabaseRevisionNumber = pResult.RevisionNumber;
                        //We clear the cache because the database has changed since last time
                        m_oCache.Clear(pHost.GetContext(sDatabaseName));
                    }

                    //We insert the results in the cache
                    { //We insert backwards so that the first records in the tiff is the first records in the cache
                        // Piggyback lines line up with Results by index, so PiggybackRecords[i] is
                        // the line for Results[i].RecordID. Inserting from the last index down
                        // leaves result 0 as the most recent insert.
                        for (int i = pResult.PiggybackRecords.Count - 1; i >= 0; --i)
                        {
                            m_oCache.Insert(pHost.GetContext(sDatabaseName),
                                            pResult.Results[i].RecordId,
                                            pResult.PiggybackRecords[i]);
                        }
                        // Results beyond the piggyback count have no line yet. With 10 results and
                        // 4 piggyback lines, indexes 4 to 9 (six record IDs) are handed to the
                        // prefetch. The list is empty when every result came with its line.
                        List<ulong> vnPartSplitRecords = new List<ulong>();
                        //We need to fetch the remaning split record lines
                        if (pResult.Results.Count > pResult.PiggybackRecords.Count)
                        {
                            for (int i = pResult.PiggybackRecords.Count; i < pResult.Results.Count; ++i)
                            {
                                vnPartSplitRecords.Add(pResult.Results[i].RecordId);
                            }
                        }
                        // The prefetch has to be fully stopped before its keys are replaced, and
                        // the keys must be assigned before it starts again, or it would run on the
                        // old key list.
                        m_oCache.StopPrefetchAndWait();
                        m_oCache.AssignPrefetchKeys(pHost.GetContext(sDatabaseName), vnPartSplitRecords);
                        m_oCache.StartPrefetch();
                    }
                    // Returning inside the loop ends the retries; any exception above, including
                    // one from the cache calls, marks this host failed and moves on to another
                    // attempt.
                    return pResult;
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pHost, pEx);
                    pException = pEx;
                }
            }
            // Thrown only when CanTry allows no more attempts, and it carries the last failure
            // recorded.
            throw pException;
        }

        /// <summary>
        /// Sends a request to QUANODOR for the first line in the hotlist matching record id RecordID.
        /// </summary>
        /// <param name="sDatabaseName">Name of the hotlist searched in.</param>
        /// <param name="RecordID">ID of the record to fetch.</param>
        /// <returns>A list with each element from the tab separated line.</returns>
        public List<string> GetSplitRecordData(string sDatabaseName, ulong RecordID)
        {
            Host pProxy = null;
            Exception pException = null;
            //We try to do this until we get successful response
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode());
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pCurrentQUANODORQueryProxy = null;
                    try
                    {
                        //We call the function
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        return pCurrentQUANODORQueryProxy.GetSplitLineToRecordID(sDatabaseName, RecordID,
                                                                             m_nDatabaseRevisionNumber);
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        //Success!
                        return pCurrentQUANODORQueryProxy.GetSplitLineToRecordID(sDatabaseName, RecordID,
                                                                             m_nDatabaseRevisionNumber);
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            throw pException;
        }

        /// <summary>
        /// Gets the line in the hotlist matching record id RecordID from the cache.
        /// </summary>
        /// <param name="sDatabaseName">Name of the hotlist searched in.</param>
        /// <param name="RecordID">ID of the record to fetch.</param>
        /// <returns>The line matching the record id.</returns>
        public string GetRecordData(string sDatabaseName, ulong RecordID)
        {
            Host pProxy = null;
            Exception pException = null;
            //We try to do this until we get successful response
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode());
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pCurrentQUANODORQueryProxy = null;
                    try
                    {
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        // The proxy is created here but the line comes from the cache, so a
                        // failure inside the cache lookup is handled like a failed server call and
                        // triggers failover.
                        return m_oCache.Get(pProxy.GetContext(sDatabaseName), RecordID);
                    }
                    catch (FaultException)
                    {
                        //We need to clear the cache
                        m_oCache.Clear(pProxy.GetContext(sDatabaseName));
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We need to clear the cache
                        m_oCache.Clear(pProxy.GetContext(sDatabaseName));

                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        //Success!
                        return m_oCache.Get(pProxy.GetContext(sDatabaseName), RecordID);
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            throw pException;
        }
        
        /// <summary>
        /// Sends a request to QUANODOR for the lines in the hotlist matching the record ids.
        /// </summary>
        /// <param name="sDatabaseName">Name of the hotlist searched in.</param>
        /// <param name="vnRecordIDs">IDs of the records to fetch.</param>
        /// <returns>A list with the requested lines.</returns>
        public List<string> GetRecordDataBulk(string sDatabaseName, List<ulong> vnRecordIDs)
        {
            Host pProxy = null;
            Exception pException = null;

            //We try to do this until we get successful response
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode());
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pCurrentQUANODORQueryProxy = null;
                    try
                    {
                        //We call the function
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        // Sends the stored revision number along with the record IDs, which ties
                        // the lines to the revision last seen by SearchForRecord.
                        return pCurrentQUANODORQueryProxy.GetLinesToRecordIDs(sDatabaseName, vnRecordIDs, m_nDatabaseRevisionNumber);
                    }
                    catch (FaultException)
                    {
                        //We need to clear the cache
                        m_oCache.Clear(pProxy.GetContext(sDatabaseName));
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We need to clear the cache
                        m_oCache.Clear(pProxy.GetContext(sDatabaseName));

                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        //Success!
                        return pCurrentQUANODORQueryProxy.GetLinesToRecordIDs(sDatabaseName, vnRecordIDs, m_nDatabaseRevisionNumber);
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            throw pException;
        }

        /// <summary>
        /// Returns the number of fields in each line.
        /// </summary>
        /// <returns>The number of fields in each line.</returns>
        public uint GetFieldCount()
        {
            // Requires CacheDatabaseProperties to have succeeded first;
            // m_pCachedDatabaseProperties is null until then and again after a revision change in
            // SearchForRecord. The same holds for every property getter below.
            return (uint) m_pCachedDatabaseProperties.ColumnInformation.ColumnTitle.Count;
        }

        /// <summary>
        /// Return the names of each field in a line.
        /// </summary>
        /// <returns>The names of each field in a line.</returns>
        public List<string> GetFieldNames()
        {
            return m_pCachedDatabaseProperties.ColumnInformation.ColumnTitle;
        }

        /// <summary>
        /// Returns the datatype for each field in a line.
        /// </summary>
        /// <returns>The datatype of each field in a line.</returns>
        public List<bool> GetFieldTypes()
        {
            // ColumnMask holds one flag per column, in the same order as ColumnTitle.
            return m_pCachedDatabaseProperties.ColumnInformation.ColumnMask;
        }

        /// <summary>
        /// Returns the names of the database hosted by the #nHostIndex:th host.
        /// </summary>
        /// <param name="nHostIndex">The index of the host.</param>
        /// <returns>The hotlist names.</returns>
        public List<string> GetDatabaseNames(int nHostIndex)
        {
            Host pProxy = null;
            Exception pException = null;
            //We try to do this until we get successful response
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode(), nHostIndex);
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pCurrentQUANODORQueryProxy = null;
                    try
                    {
                        //We call the function
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        return pCurrentQUANODORQueryProxy.GetAvailableDatabases();
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        var pNewProxy = pProxy.GetProxy();
                        //Success!
                        return pNewProxy.GetAvailableDatabases();
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            throw pException;
        }

        /// <summary>
        /// Returns the names of the databases hosted by the <br/>
        /// current host in the primary hotlist group.
        /// </summary>
        /// <returns>The hotlist names.</returns>
        public List<string> GetDatabaseNames()
        {
            Host pProxy = null;
            Exception pException = null;
            //We try to do this until we get successful response
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode());
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pCurrentQUANODORQueryProxy = null;
                    try
                    {
                        //We call the function
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        return pCurrentQUANODORQueryProxy.GetAvailableDatabases();
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        var pNewProxy = pProxy.GetProxy();
                        //Success!
                        return pNewProxy.GetAvailableDatabases();
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            throw pException;
        }

        /// <summary>
        /// Asks the host at index #nHostIndex for the checksum of hotlist with name #sDatabaseName.
        /// </summary>
        /// <param name="nHostIndex">Index of the host in the host manager.</param>
        /// <param name="sDatabaseName">Name of hotlist.</param>
        /// <returns>Checksum calculated by server for requested hotlist.</returns>
        public string GetDatabaseChecksum(int nHostIndex, string sDatabaseName)
        {
            Host pProxy = null;
            Exception pException = null;
            // Same retry pattern as the other server calls: one in-place retry on a
            // CommunicationException, then the host is marked failed and another attempt is made
            // while CanTry allows it.
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                try
                {
                    //Get the connection to the host
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode(), nHostIndex);
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pProxyToUse = null;
                    try
                    {
                        pProxyToUse = pProxy.GetProxy();
                        return pProxyToUse.GetDatabaseHash(sDatabaseName);
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        var pNewProxy = pProxy.GetProxy();
                        //Success!
                        return pNewProxy.GetDatabaseHash(sDatabaseName);
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            throw pException;
        }

        /// <summary>
        /// Returns the character used for delimiting sub fields.
        /// </summary>
        /// <returns>A character used for delimiting sub fields.</returns>
        public string GetSubfieldDelimiter()
        {
            return m_pCachedDatabaseProperties.SubfieldDelimiter;
        }

        /// <summary>
        /// Returns the character(s) used for delimiting fields
        /// </summary>
        /// <returns>One or more characters used for delimiting fields.</returns>
        public string GetFieldDelimiter()
        {
            return m_pCachedDatabaseProperties.FieldDelimiter;
        }

        /// <summary>
        /// Return the characters that should be ignored from the search.
        /// </summary>
        /// <returns>The characters that should be ignored from the search.</returns>
        public string GetCharactersToIgnore()
        {
            return m_pCachedDatabaseProperties.IgnoreCharacters;
        }

        /// <summary>
        /// Returns the first ##nNumberOfLines of hotlist ##sDatabaseName, or all lines in the hotlist.
        /// </summary>
        /// <param name="sDatabaseName">Name of the hotlist from which lines should be fetched.</param>
        /// <param name="nNumberOfLines">Requested number of lines to fetch.</param>
        /// <returns>List with the requested number of lines.</returns>
        public List<List<string>> GetFirstLines(string sDatabaseName, int nNumberOfLines)
        {
            Host pProxy = null;
            Exception pException = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                try
                {
                    pProxy = m_pHosts.GetHost(GetDBExecutionMode());
                    Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pCurrentQUANODORQueryProxy = null;
                    try
                    {
                        pCurrentQUANODORQueryProxy = pProxy.GetProxy();
                        return pCurrentQUANODORQueryProxy.GetFirstLines(sDatabaseName, nNumberOfLines);
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        //We had communication issue
                        var pOldHost = pProxy;
                        //Current proxy is in faulted state and can not be reused -> so reset it.
                        pOldHost.Reset();
                        //We try creating a new proxy/channel again if the host is not faulted
                        var pNewProxy = pProxy.GetProxy();
                        //Success!
                        return pNewProxy.GetFirstLines(sDatabaseName, nNumberOfLines);
                    }
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pProxy, pEx);
                    pException = pEx;
                }
            }
            throw (pException);
        }

        /// <summary>
        /// Gets the substitution pair with #nSubstitutionPairIndex.
        /// </summary>
        /// <param name="nSubstitutionPairIndex">Index of the substitution pair to fetch.</param>
        /// <param name="sSearchText">Search text from the pair is stored here.</param>
        /// <param name="sReplaceText">Replace text from the pair is stored here.</param>
        public void GetSubstitutionPair(int nSubstitutionPairIndex, ref String sSearchText, ref string sReplaceText)
        {
            // The index is not checked here; it should be kept below GetSubstitutionPairCount.
            sSearchText = m_pCachedDatabaseProperties.SubstitutionPairs[nSubstitutionPairIndex].SearchText;
            sReplaceText = m_pCachedDatabaseProperties.SubstitutionPairs[nSubstitutionPairIndex].ReplaceText;
        }

        /// <summary>
        /// Returns the number off substitution pairs used by FuzzyMatch.
        /// </summary>
        /// <returns>The number off substitution pairs.</returns>
        public uint GetSubstitutionPairCount()
        {
            return (uint) m_pCachedDatabaseProperties.SubstitutionPairs.Count;
        }

        /// <summary>
        /// Returns whether search should ignore case.
        /// </summary>
        /// <returns><b>True</b> if search should ignore case, <b>false</b> otherwise.</returns>
        public bool GetIgnoreCase()
        {
            return m_pCachedDatabaseProperties.IgnoreCase;
        }

        /// <summary>
        /// Asks for the client cache stats.
        /// </summary>
        /// <returns>A <see langword="string"/> with information about the performance of the cache.</returns>
        public string GetCacheStats()
        {
            return m_oCache.GetCacheStats();
        }

        /// <summary>
        /// Asks the database object for updates when next in cache.
        /// </summary>
        /// <returns><b>True</b> if the database object should update the cache; <b>false</b> otherwise.</returns>
        public bool UpdateFallBackCache()
        {
            return m_bFallBeakCacheNeedsUpdate;
        }

        /// <summary>
        /// Tells the QUANODOR client to get the host port of the SearchServer from the host at index #nIndex.
        /// </summary>
        /// <param name="nIndex">The index of the host.</param>
        /// <returns>The port.</returns>
        public int GetDBPort(int nIndex)
        {
            return m_pHosts.GetHost(nIndex).GetPort();
        }

        /// <summary>
        /// Tells the QUANODOR client to get the host port of the SearchServer from the primary host.
        /// </summary>
        /// <returns>The port.</returns>
        public int GetDBPort()
        {
            // With no hosts configured this returns 0 as the port instead of failing on index 0.
            if (m_pHosts.GetHostCount() == 0)
                return 0;
            return m_pHosts.GetHost(0).GetPort();
        }

        /// <summary>
        /// Sets the SearchServer port.
        /// </summary>
        /// <param name="nIndex">Index of the location in the host list to set port for. Specify -1 to set the port for the first host.</param>
        /// <param name="nPort">The port number to set.</param>
        public void SetDBPort(int nIndex, int nPort)
        {
            // -1 means the first host. If the list is empty, a host is created with an empty name,
            // the given port and role eNone, so the name can be set later through SetHostname(-1,
            // ...).
            if (nIndex == -1)
            {
                if (m_pHosts.GetHostCount() == 0)
                {
                    m_pHosts.AddHost(string.Empty, nPort, eDBExecutionMode.eNone, string.Empty, null);
                }
                else
                {
                    m_pHosts.GetHost(0).SetPortW(nPort);
                }
            }
            else
            {
                m_pHosts.GetHost(nIndex).SetPortW(nPort);
            }
            // A port change points the hosts at another server, so all cached lines are dropped
            // and every proxy is rebuilt.
            m_oCache.Clear();
            m_pHosts.ResetAll();
        }

        /// <summary>
        /// Sets the SearchServer port of the first host.
        /// </summary>
        /// <param name="nPort">The port number to set.</param>
        public void SetDBPort(int nPort)
        {
            // Unlike SetDBPort(int, int), this overload neither clears the cache nor resets the
            // proxies, so a proxy that already exists keeps its old endpoint until something
            // resets it.
            if (m_pHosts.GetHostCount() == 0)
            {
                m_pHosts.AddHost(string.Empty, nPort, eDBExecutionMode.eNone, string.Empty, null);
            }
            else
            {
                m_pHosts.GetHost(0).SetPortW(nPort);
            }
        }
        
        /// <summary>
        /// Force a recreation of the proxies.
        /// </summary>
        public void ResetHosts()
        {
            m_pHosts.ResetAll();
        }

        /// <summary>
        /// Tells the QUANODOR client to get the hostname of host at index #nIndex.
        /// </summary>
        /// <param name="nIndex">The index of the host.</param>
        /// <returns>The hostname.</returns>
        public string GetHostname(int nIndex)
        {
            return m_pHosts.GetHost(nIndex).GetHostname();
        }

        /// <summary>
        /// Sets the SearchServer host address.
        /// </summary>
        /// <param name="nIndex">Index of the location in the host list to set address for. Specify -1 to set the address for the first host.</param>
        /// <param name="sHostname">The host name, IPv4 or IPv6 address.</param>
        public void SetHostname(int nIndex, string sHostname)
        {
            // Like SetDBPort, -1 means the first host and creates one with port 0 when the list is
            // empty. The cache and proxies are not reset here.
            if (nIndex == -1)
            {
                if (m_pHosts.GetHostCount() == 0)
                {
                    m_pHosts.AddHost(sHostname, 0, eDBExecutionMode.eNone, string.Empty, null);
                }
                else
                {
                    m_pHosts.GetHost(0).SetHostname(sHostname);
                }
            }
            else
            {
                m_pHosts.GetHost(nIndex).SetHostname(sHostname);
            }
        }

        /// <summary>
        /// Gets the number of existing hosts.
        /// </summary>
        /// <returns>The number of existing hosts</returns>
        public int GetHostCount()
        {
            return m_pHosts.GetHostCount();
        }

        /// <summary>
        /// Adds a host to the list.
        /// </summary>
        /// <param name="sHostname">Host name.</param>
        /// <param name="nPort">Host port.</param>
        /// <param name="eMode">DB Execution mode.</param>
        /// <param name="sInstance">Instance component.</param>
        /// <returns>The index of the added host.</returns>
        public int AddHost(string sHostname, int nPort, eDBExecutionMode eMode, string sInstance)
        {
            //Add
            m_pHosts.AddHost(sHostname, nPort, eMode, sInstance, null);
            // Cached lines are dropped when a host is added, and all proxies are reset so the host
            // list is used afresh on the next call.
            m_oCache.Clear();
            //Purge the Hosts so that the just added host will get a working proxy
            m_pHosts.ResetAll();
            //Return the position of the just added host
            return m_pHosts.GetHostCount() - 1;
        }

        /// <summary>
        /// Removes the host with the specified index.
        /// </summary>
        /// <param name="nIndex">Index of the host.</param>
        public void RemoveHost(int nIndex)
        {
            m_pHosts.RemoveHost(nIndex);
        }

        /// <summary>
        /// Moves the host from the specified index to a new index.
        /// </summary>
        /// <param name="nHostIndex">Index of the existing host.</param>
        /// <param name="nNewIndex">New index for the host.</param>
        public void MoveHost(int nHostIndex, int nNewIndex)
        {
            m_pHosts.MoveHost(nHostIndex, nNewIndex);
        }
        
        /// <summary>
        /// This method will poll the SearchServer for the existence of the specified database
        /// using the already configured hostname, port, InstanceComp and even DBExecutionMode
        /// </summary>
        /// <param name="sDBName">Database name to look for</param>
        /// <returns>The status of the Search.</returns>
        public eProbeResult ProbeForDatabase(string sDBName)
        {
            Exception pException = null;
            Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pQUANODORQueryProxy;
            Host pHost = null;

            // Every proxy is rebuilt before probing, so the result reflects the current host, port
            // and instance settings rather than an older connection.
            m_pHosts.ResetAll();

            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    
                    pQUANODORQueryProxy = null;
                    var bPingSucceeded = false;
                    try
                    {
                        pQUANODORQueryProxy = pHost.GetProxy();
                        // A probe needs Ping to succeed. When Ping returns false, or sDBName is
                        // null or empty, no value is returned inside the loop, so the loop goes on
                        // to another attempt until CanTry refuses.
                        bPingSucceeded = pQUANODORQueryProxy.Ping();
                    }
                    catch (FaultException)
                    {
                        throw;
                    }
                    catch (CommunicationException)
                    {
                        pHost.Reset();
                        pQUANODORQueryProxy = pHost.GetProxy();
                        bPingSucceeded = pQUANODORQueryProxy.Ping();
                    }

                    if (bPingSucceeded && !string.IsNullOrEmpty(sDBName))
                    {
                        List<string> vsNewList;
                        try
                        {
                            try
                            {
                                pQUANODORQueryProxy = pHost.GetProxy();
                                vsNewList = pQUANODORQueryProxy.GetAvailableDatabases();
                            }
                            catch (FaultException)
                            {
                                throw;
                            }
                            catch (CommunicationException)
                            {
                                pHost.Reset();
                                pQUANODORQueryProxy = pHost.GetProxy();
                                vsNewList = pQUANODORQueryProxy.GetAvailableDatabases();
                            }
                        }
                        catch (Exception)
                        {
                            // A failure while listing databases is not treated as a host failure;
                            // the list becomes empty and the probe reports that the database was
                            // not found.
                            vsNewList = new List<string>();
                        }
                        var bWasFound = false;
                        for (var vi = 0; vi < vsNewList.Count; vi++)
                        {
                            // The names must match exactly, including case.
                            if (vsNewList[vi] == sDBName)
                            {
                                bWasFound = true;
                                break;
                            }
                        }
                        //End of while loop
                        return (bWasFound) ? eProbeResult.ePROBE_FOUND_OK : eProbeResult.ePROBE_FOUND_NODB;
                    }
                }
                catch (Exception pEx)
                {
                    m_pHosts.TryFailed(pHost, pEx);
                    pException = pEx;
                }
            }
            if (pException != null)
            {
                // Only a plain Exception is examined for the QUANODOR_eExceptionType tag. The tag fatal
                // is no server connection; any other tag, or no tag at all, is rethrown.
                if (pException.GetType() == typeof (Exception))
                {
                    if (pException.Data.Contains("QUANODOR_eExceptionType"))
                    {
                        if ((int) pException.Data["QUANODOR_eExceptionType"] != (int) Galtarix.QUANODOR.Global.eExceptionType.fatal)
                            throw pException;
                        return eProbeResult.ePROBE_NO_SERVERCONNECTION;
                    }
                    throw pException;
                }
                // A socket error nested in the last exception decides between host not found and a
                // general probe failure.
                if (pException.InnerException != null &&
                    pException.InnerException.GetType() == typeof (System.Net.Sockets.SocketException))
                {
                    return ((System.Net.Sockets.SocketException) pException.InnerException).SocketErrorCode ==
                           System.Net.Sockets.SocketError.HostNotFound
                               ? eProbeResult.ePROBE_HOST_NOTFOUND
                               : eProbeResult.ePROBE_EXCEPTION;
                }
                // Any other final exception is reported as a general probe failure.
                return eProbeResult.ePROBE_EXCEPTION;
            }
            // Reached only when the loop ended without an exception having been recorded.
            throw pException;
        }
        
        /// <summary>
        /// Gets the hotliste properties of #sDatabaseName from a server if
        /// something has been changed on the server or some setting changed on
        /// the client.
        /// This method is called whenever something has changed
        /// </summary>
        /// <param name="sDatabaseName">Database name</param>
        public void CacheDatabaseProperties(string sDatabaseName)
        {
            Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pQUANODORQueryProxy = null;
            Host pHost = null;
            Exception pException = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pException))
            {
                //We try to do things
                try
                {
                    //We get the host to use
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pQUANODORQueryProxy = null;
                    // Properties are fetched when none are cached yet. A different database name
                    // replaces them and clears that context's cache. For the same database they
                    // are fetched again only when a refresh is forced by revision -1, or when a
                    // newer revision comes with a changed database hash.
                    if (m_pCachedDatabaseProperties == null)
                    {
                        try
                        {
                            pQUANODORQueryProxy = pHost.GetProxy();
                            m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                        }
                        catch (FaultException)
                        {
                            throw;
                        }
                        catch (CommunicationException)
                        {
                            pHost.Reset();
                            pQUANODORQueryProxy = pHost.GetProxy();
                            m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                        }
                    }
                    else if (sDatabaseName != m_pCachedDatabaseProperties.DatabaseName)
                    {
                        if (m_pCachedDatabaseProperties != null)
                        {
                            var pDisposable = m_pCachedDatabaseProperties as IDisposable;
                            if (pDisposable != null)
                                pDisposable.Dispose();

                            m_pCachedDatabaseProperties = null;
                        }
                        try
                        {
                            pQUANODORQueryProxy = pHost.GetProxy();
                            m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                        }
                        catch (FaultException)
                        {
                            throw;
                        }
                        catch (CommunicationException)
                        {
                            pHost.Reset();
                            pQUANODORQueryProxy = pHost.GetProxy();
                            m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                        }
                        // After switching to another database, that database's cached lines are
                        // dropped and all proxies are reset.
                        m_oCache.Clear(pHost.GetContext(sDatabaseName));
                        m_pHosts.ResetAll();
                    }
                    else //if SearchServer has changed
                    {
                        if (m_nDatabaseRevisionNumber == -1) // Client forcing revision update
                        {
                            if (m_pCachedDatabaseProperties != null)
                            {
                                var pDisposable = m_pCachedDatabaseProperties as IDisposable;
                                if (pDisposable != null)
                                    pDisposable.Dispose();

                                m_pCachedDatabaseProperties = null;
                            }
                            try
                            {
                                pQUANODORQueryProxy = pHost.GetProxy();
                                m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                            }
                            catch (FaultException)
                            {
                                throw;
                            }
                            catch (CommunicationException)
                            {
                                pHost.Reset();
                                pQUANODORQueryProxy = pHost.GetProxy();
                                m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                            }
                        }
                        else if (m_nDatabaseRevisionNumber > m_pCachedDatabaseProperties.RevisionNumber)
                        {
                            // This hash check runs outside the CommunicationException retry, so a
                            // connection failure here goes straight to the outer catch and the
                            // host is marked failed.
                            pQUANODORQueryProxy = pHost.GetProxy();
                            //We have records at a higher revision, so we need to check the database hash, is it changed?
                            if (pQUANODORQueryProxy.GetDatabaseHash(sDatabaseName) !=
                                m_pCachedDatabaseProperties.DatabaseHash)
                            {
                                if (m_pCachedDatabaseProperties != null)
                                {
                                    var pDisposable = m_pCachedDatabaseProperties as IDisposable;
                                    if (pDisposable != null)
                                        pDisposable.Dispose();

                                    m_pCachedDatabaseProperties = null;
                                }
                                //We overenthusiastically get the props even if they may be the same (due to case)
                                try
                                {
                                    pQUANODORQueryProxy = pHost.GetProxy();
                                    m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                                }
                                catch (FaultException)
                                {
                                    throw;
                                }
                                catch (CommunicationException)
                                {
                                    pHost.Reset();
                                    pQUANODORQueryProxy = pHost.GetProxy();
                                    m_pCachedDatabaseProperties = pQUANODORQueryProxy.GetDatabaseProperties(sDatabaseName);
                                }
                            }
                            // The cache is cleared whenever the stored revision is newer than the
                            // properties' revision, even when the hash matched and the properties
                            // were kept.
                            m_oCache.Clear(pHost.GetContext(sDatabaseName));
                        }
                    }
                    return;
                }
                catch (Exception pEx)
                {
                    //It did not work for some reason so we mark host as failed and then we try
                    m_pHosts.TryFailed(pHost, pEx);
                    pException = pEx;
                }
            }
            throw (pException);
        }

        /// <summary>
        /// Forwards a <see langword="string"/> to the QUANODOR server.
        /// </summary>
        /// <param name="sLogContent">String to log.</param>
        public void LogToServer(string sLogContent)
        {
            eDBExecutionMode eDBMode;

            Host pCurrentHost;
            switch (m_eScriptExecutionMode)
            {
                case eScriptExecutionMode.None:
                    eDBMode = eDBExecutionMode.eNone;
                    break;

                case eScriptExecutionMode.Primary:
                case eScriptExecutionMode.PrimaryNoFallback:
                    eDBMode = eDBExecutionMode.ePrimary;
                    break;

                case eScriptExecutionMode.Secondary:
                case eScriptExecutionMode.PrimaryChampion:
                case eScriptExecutionMode.PriChpPriNFB:
                case eScriptExecutionMode.ChampionOnly:
                case eScriptExecutionMode.ChpOnlyNFB:
                case eScriptExecutionMode.ChpECRoleRdOnly:
                    eDBMode = eDBExecutionMode.eFallback;
                    break;
                default:
                    throw new Exception("Unexpected Exception: Unknown ScriptExecutionMode in QUANODOR");
            }

            // A single attempt with no failover. The proxy is closed afterwards, and any exception
            // is passed straight to the caller.
            pCurrentHost = m_pHosts.GetHost(eDBMode);
            Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy pProxy = pCurrentHost.GetProxy();
            pProxy.LogMessage(sLogContent);
            pCurrentHost.CloseProxy();
        }

        /// <summary>
        /// Sets the <see cref="eScriptExecutionMode"/>.
        /// </summary>
        /// <param name="eMode">eMode to set.</param>
        public void SetScriptExecutionMode(eScriptExecutionMode eMode)
        {
            m_eScriptExecutionMode = eMode;
        }

        /// <summary>
        /// Returns the <see cref="eScriptExecutionMode"/> currently used.
        /// </summary>
        /// <returns><see cref="eScriptExecutionMode"/> currently used.</returns>
        public eScriptExecutionMode GetScriptExecutionMode()
        {
            return m_eScriptExecutionMode;
        }

        /// <summary>
        /// Gets the ePrimary/eFallback state of host at index #nIndex.
        /// </summary>
        /// <param name="nIndex">Index of the host.</param>
        /// <returns><b>ePrimary</b> if host is set to ePrimary, <b>eFallback</b> otherwise.</returns>
        public eDBExecutionMode GetDBMode(int nIndex)
        {
            return m_pHosts.GetHost(nIndex).GetDBExecutionMode();
        }

        /// <summary>
        /// Sets the ePrimary/eFallback state of host at index #nIndex.
        /// </summary>
        /// <param name="nIndex">Index of the host.</param>
        /// <param name="eMode">The eDBMode to set.</param>
        public void SetDBMode(int nIndex, eDBExecutionMode eMode)
        {
            m_pHosts.GetHost(nIndex).SetDBExecutionMode(eMode);
        }

        /// <summary>
        /// Gets the instance component of host at index #nIndex.
        /// </summary>
        /// <param name="nIndex">Index of the host.</param>
        /// <returns>Instance name.</returns>
        public string GetInstanceName(int nIndex)
        {
            return m_pHosts.GetHost(nIndex).GetInstanceName();
        }

        /// <summary>
        /// Sets the instance component of host at index #nIndex.
        /// </summary>
        /// <param name="nIndex">Index of the host.</param>
        /// <param name="sInstanceName">Instance name.</param>
        public void SetInstanceName(int nIndex, string sInstanceName)
        {
            m_pHosts.GetHost(nIndex).SetInstanceName(sInstanceName);
        }

        /// <summary>
        /// Disposes all resources.
        /// </summary>
        /// <param name="disposing">True if called by Dispose(), false if called by finalizer.</param>
        protected virtual void Dispose(bool disposing)
        {
            // Explicit disposal releases the hosts and then, through the finally block, the cache
            // even when releasing the hosts throws. The finalizer path releases only the hosts.
            if (disposing)
            {
                try
                {
                    DestroyHosts();
                }
                finally
                {
                    ((IDisposable) m_oCache).Dispose();
                }
            }
            else
            {
                FinalizeHosts();
            }
        }

        ~mRemoteRecordSearch()
        {
            Dispose(false);
        }

        public void Dispose()
        {
            Dispose(true);
            // Disposal has already run, so the finalizer is suppressed and the hosts are not
            // released a second time.
            GC.SuppressFinalize(this);
        }
    }
}
