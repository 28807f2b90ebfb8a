/*
 * Keeps an ordered list of Host endpoints and picks one for a requested execution mode, preferring
 * the live host with the lowest measured ping. GetHost first pings every matching live host that
 * is still unmeasured, each on its own thread, within one shared timeout, and then sorts the
 * matching live hosts by ping. A caller that fails on a host reports it through TryFailed, which
 * tags the exception with the hostname and demotes the host. CanTry then says whether any matching
 * live host remains and, if none does, tags or supplies an exception with a type code.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Net.NetworkInformation;
using Galtarix.QUANODOR.ClientInterface;
using System.Threading;
using System.Diagnostics;
using Microsoft.Win32;

namespace FoX.QUANODOR
{
    public partial class Hosts : IDisposable
    {
        /// <summary>
        /// Stored under the "QUANODOR_eExceptionType" data key when no live host matches the requested
        /// mode.
        /// </summary>
        const int EXCEPTIONTYPE_SERVERMISSING = 3;
        /// <summary>
        /// Stored under the same data key by CanTry when the exception passed in is a
        /// FaultException.
        /// </summary>
        const int EXCEPTIONTYPE_SERVERFAULT = 5;

        List<Host> m_plHosts;
        int m_nTry;
        /// <summary>
        /// Total milliseconds MeasureHosts waits for all ping threads together; it is read once, at
        /// construction.
        /// </summary>
        int m_PingTimeOut;

        /// <summary>
        /// Joins all ping threads against one shared budget, not one timeout per thread. Example:
        /// with 10000 ms and a first join taking 4000 ms, the next join gets at most 6000 ms. Once
        /// the budget is spent, later joins get 0, and any thread still running is aborted.
        /// </summary>
        private void MeasureHosts(eDBExecutionMode eMode)
        {
            Host pi;
            int i;

            List<Thread> pingThreads = new List<Thread>();

            for (i = 0; i < m_plHosts.Count; i++)
            {
                pi = m_plHosts[i];

                // GetHost and CanTry use the same filter: the host's mode shares a bit with eMode
                // and the host is not dead.
                if (((pi.GetDBExecutionMode() & eMode) > 0) && !pi.IsDead())
                {
                    if (pi.GetPing() == -1)
                    {
                        Thread pingThread = new Thread(this.PingThread);

                        pingThread.Name = "Ping: " + pi.GetHostname() + ":" + pi.GetPort();

                        pingThreads.Add(pingThread);

                        pingThread.Start(pi);
                    }
                }

            }
            int remainingTimeout = m_PingTimeOut;
            Stopwatch timer = new Stopwatch();
            timer.Start();

            for (i = 0; i < pingThreads.Count; i++)
            {

                if (!pingThreads[i].Join(remainingTimeout))
                {
                    pingThreads[i].Abort();

                }
                // Clamped at 0 because Join(-1) would wait without limit.
                remainingTimeout = Math.Max((int)((int)m_PingTimeOut - timer.ElapsedMilliseconds), 0);
            }
        }

        public Hosts()
        {
            m_plHosts = new List<Host>();

            // 10000 is the default passed along with the key path and value name.
            m_PingTimeOut = GetRegistryValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Galtarix\Transformation\4.0\RemoteFuzzyDatabaseServer", "PingTimeOut", 10000);
        }

        ~Hosts()
        {
            Dispose(false);
        }


        protected virtual void Dispose(bool isDisposing)
        {
            if (isDisposing)
                Dispose_Cpp();
            else
                DisposeCpp();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private void Dispose_Cpp()
        {
            this.DisposeCpp();
        }

        /// <summary>
        /// Disposes each host, which closes its proxy; the list keeps its entries.
        /// </summary>
        private void DisposeCpp()
        {
            if (this.m_plHosts != null)
            {
                for (int i = 0; i < this.m_plHosts.Count; ++i)
                {
                    IDisposable host = this.m_plHosts[i];
                    if (host != null)
                        host.Dispose();
                }
            }
        }

        public QUANODORQueryProxy GetProxy()
        {
            Host pHost;

            pHost = GetHost(eDBExecutionMode.COMPLETE, -1);

            return pHost.GetProxy();
        }

        public QUANODORQueryProxy GetProxy(eDBExecutionMode eMode)
        {
            Host pHost;

            pHost = GetHost(eMode);

            return pHost.GetProxy();
        }

        public Host GetHost(int nIndex)
        {
            return m_plHosts[nIndex];
        }

        public Host GetHost(eDBExecutionMode eMode)
        {
            return GetHost(eMode, -1);
        }

        /// <summary>
        /// An index of -1 picks the best matching live host. Any other value returns that list
        /// entry directly, without checking mode, dead flag or ping.
        /// </summary>
        public Host GetHost(eDBExecutionMode eMode, int nHostIndex)
        {
            Host pHost;
            List<Host> plHosts;
            int i;
            bool bPingNeeded = false;

            if (nHostIndex == -1)
            {
                for (i = 0; i < m_plHosts.Count; ++i)
                {
                    pHost = m_plHosts[i];

                    if (((pHost.GetDBExecutionMode() & eMode) > 0) && !pHost.IsDead())
                    {
                        if (pHost.GetPing() == -1)
                        {
                            bPingNeeded = true;
                        }
                    }
                }
                // Measuring is skipped when every matching live host already has a ping, so later
                // calls reuse those values until a Reset.
                if (bPingNeeded)
                {
                    MeasureHosts(eMode);
                }

                plHosts = new List<Host>();

                for (i = 0; i < m_plHosts.Count; ++i)
                {
                    pHost = m_plHosts[i];

                    if (((pHost.GetDBExecutionMode() & eMode) > 0) && !pHost.IsDead())
                    {
                        plHosts.Add(pHost);
                    }
                }

                // Thrown both when no host has the mode and when every such host is dead.
                if (plHosts.Count == 0)
                {
                    Exception hostsEx = new Exception("TODO: No QUANODOR available that is configured for that mode, or none exists or is unreachable");

                    hostsEx.Data.Add("QUANODOR_eExceptionType", EXCEPTIONTYPE_SERVERMISSING);
                    throw hostsEx;

                }

                // Smallest ping first and unmeasured (-1) last. List.Sort is unstable, so hosts
                // with equal pings may come back in any order.
                plHosts.Sort(Host.CompareByPingTime);

                return plHosts[0];
            }
            else
            {
                return m_plHosts[nHostIndex];
            }
        }

        public void ResetAll()
        {
            int i;

            for (i = 0; i < m_plHosts.Count; ++i)
                m_plHosts[i].Reset();
        }

        public void Reset(int nHostIndex)
        {
            m_plHosts[nHostIndex].Reset();
        }

        public int GetHostCount()
        {
            return m_plHosts.Count;
        }

        public void AddHost(string sHostname, int nPort, eDBExecutionMode eMode, string sInstance)
        {
            Host pHost;

            pHost = new Host(sHostname, nPort, eMode, sInstance);

            m_plHosts.Add(pHost);
        }

        public void RemoveHost(int nIndex)
        {
            m_plHosts.RemoveAt(nIndex);
        }

        /// <summary>
        /// nTo indexes the list after the removal. With [A,B,C], MoveHost(0,2) removes A to leave
        /// [B,C], then inserts it at 2, giving [B,C,A].
        /// </summary>
        public void MoveHost(int nFrom, int nTo)
        {
            Host pHost;

            pHost = m_plHosts[nFrom];
            m_plHosts.RemoveAt(nFrom);
            m_plHosts.Insert(nTo, pHost);
        }

        /// <summary>
        /// Returns false for an empty list, or when every host is dead or shares no bit with eMode.
        /// </summary>
        public bool CanTry(eDBExecutionMode eMode)
        {
            Host pHost;
            int i;
            if (m_plHosts.Count == 0)
            {
                return false;
            }
            for (i = 0; i < m_plHosts.Count; ++i)
            {
                pHost = m_plHosts[i];

                if (((pHost.GetDBExecutionMode() & eMode) > 0) && !pHost.IsDead())
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// rfEx brings the last failure in and carries the reason out. While a matching live host
        /// exists, this returns true and leaves rfEx untouched. An empty list replaces rfEx with a
        /// plain exception that has no type code.
        /// </summary>
        public bool CanTry(eDBExecutionMode eMode, ref Exception rfEx)
        {
            Host pHost;
            Exception pHostsEx;
            int i;

            if (m_plHosts.Count == 0)
            {
                rfEx = new Exception("No hosts defined");

                return false;
            }

            for (i = 0; i < m_plHosts.Count; ++i)
            {
                pHost = m_plHosts[i];

                if (((pHost.GetDBExecutionMode() & eMode) > 0) && !pHost.IsDead())
                {
                    return true;
                }
            }

            // A FaultException is kept as the reported error and tagged 5 instead of being
            // replaced.
            if ((rfEx != null) && (rfEx is System.ServiceModel.FaultException))
            {
                rfEx.Data.Add("QUANODOR_eExceptionType", EXCEPTIONTYPE_SERVERFAULT);

                return false;
            }

            // Any other exception, or none, is replaced by a new exception tagged 3.
            pHostsEx = new Exception("Internal: No hosts available in the current application mode");

            rfEx = pHostsEx;

            pHostsEx.Data.Add("QUANODOR_eExceptionType", EXCEPTIONTYPE_SERVERMISSING);

            return false;
        }

        /// <summary>
        /// Does nothing for a null host; with a null exception it only demotes the host.
        /// </summary>
        public void TryFailed(Host pHost, Exception pEx)
        {
            if (pHost != null)
            {
                if (pEx != null)
                {
                    // Removed first because Data.Add throws on an existing key, so an exception
                    // retried on several hosts ends up naming the latest one.
                    if (pEx.Data.Contains("QUANODOR_hostname"))
                        pEx.Data.Remove("QUANODOR_hostname");

                    // An empty hostname leaves the key absent.
                    if (!string.IsNullOrEmpty(pHost.GetHostname()))
                    {
                        pEx.Data.Add("QUANODOR_hostname", pHost.GetHostname());
                    }
                }
                pHost.Demote();
            }
        }
    }
}
