/*
 * Keeps an ordered list of QUANODOR hosts and picks one for a requested execution mode. A host
 * qualifies when its mode shares a flag bit with the request and it is not marked dead. Before
 * choosing, GetHost pings every qualifying host whose ping is still -1 on parallel threads,
 * bounded by one overall timeout, then returns the qualifying host with the lowest ping. TryFailed
 * tags an exception with the failing hostname and demotes that host. CanTry reports whether any
 * live host remains for a mode and supplies a tagged exception when none does. Disposing the list
 * disposes each host.
 */
using System;
using Galtarix;
using Microsoft.VisualC;
using Galtarix.QUANODOR;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
namespace FoX.QUANODOR
{

    public class NoHostsAvailableException : Exception
    {
        public NoHostsAvailableException() : base()
        {
        }
    }

    public partial class Hosts : IDisposable
    {
        /// <summary>
        /// Order matters: CanTry and the error-message search in GetHost scan from index 0, and
        /// explicit indexes address hosts directly.
        /// </summary>
        private List<Host> m_plHosts = null;
        private int m_nTry = 0;
        /// <summary>
        /// Total number of milliseconds that MeasureHosts waits for all ping threads together. It
        /// is read once, in the constructor.
        /// </summary>
        private int m_PingTimeOut = 0;

        // This method is called by different threads.
        private void MeasureHosts(eDBExecutionMode eMode)
        {

            List<System.Threading.Thread> lThreads = new List<System.Threading.Thread>();

            for (int i = 0; i < m_plHosts.Count; i++)
            {
                Host h = m_plHosts[i];
				// Only hosts that serve the mode, are alive and are still unmeasured get a thread.
				// PingThread receives the Host as its argument.
				if ((((int)h.GetDBExecutionMode()) & ((int) eMode)) > 0 && !h.IsDead() && h.GetPing() == -1)
                {
                    System.Threading.Thread t = new System.Threading.Thread(new System.Threading.ParameterizedThreadStart(PingThread));
                    t.Name = "Ping: " + h.GetHostname() + ":" + Convert.ToString(h.GetPort());
                    lThreads.Add(t);
                    t.Start(h);
                }
            }

            // Instead of waiting one by one wait with a total time out.
            var CheckTime = new System.Diagnostics.Stopwatch();
            int Timeout = m_PingTimeOut;
            CheckTime.Start();
            for (int i = 0; i < lThreads.Count; i++)
            {
                // Example: with a 1000 ms timeout, if the first thread joins after 600 ms, the
                // next Join gets 400 ms. Once the budget is spent, Timeout is 0 and Join only
                // checks whether the thread has finished.
                if (!lThreads[i].Join(Timeout))
                {
                    // A thread still running when the shared budget runs out is aborted, so
                    // waiting does not grow by a full timeout for each host.
                    lThreads[i].Abort();
                }
                Timeout = Math.Max(m_PingTimeOut - (int)CheckTime.ElapsedMilliseconds, 0);
            }

        }//MeassureHosts

        public Hosts()
        {
            m_plHosts = new List<Host>();
            m_PingTimeOut = QuanodorRegistryKeyReader.PingTimeOut();
        }//constructor

        private void Cleanup()
        {
            if (m_plHosts != null)
            {
                for (int i = 0; i < m_plHosts.Count; i++)
                {
                    if (m_plHosts[i] != null) m_plHosts[i].Dispose();
                }
            }
        }//Cleanup

        private void DisposeManaged()
        {
            Cleanup();

        }//DisposeManaged

        public QUANODORQueryProxy GetProxy()
        {
            return GetHost(eDBExecutionMode.eBoth, -1).GetProxy();
        }

        public QUANODORQueryProxy GetProxy(eDBExecutionMode eMode)
        {

            return GetHost(eMode, -1).GetProxy();

        }

        public Host GetHost(int nIndex)
        {
            return m_plHosts[nIndex];
        }//GetHost

        public Host GetHost(eDBExecutionMode eMode)
        {
            return GetHost(eMode, -1);
        }//GetHost


        public Host GetHost(eDBExecutionMode eMode, int nHostIndex)
        {
            bool bNewPingMeasurement = false;
            Host p;

            // -1 selects a host by mode and ping. Any other value returns that list entry
            // directly, ignoring mode and dead flag, and an out-of-range index throws.
            if (nHostIndex == -1)
            {
                // If, for the selected mode, a host is not dead, but also never pinged,
                // repeat the ping proccess.
                for (int i = 0; i < m_plHosts.Count; i++)
                {
                    p = m_plHosts[i];
                    if ((p.GetDBExecutionMode() & eMode) > 0)
                    {
                        if (!p.IsDead() && p.GetPing() == -1)
                        {
                            bNewPingMeasurement = true;
                        }
                    }
                }
                // Measurement runs only when at least one qualifying live host lacks a ping, so
                // repeated calls reuse earlier results until Reset or an address change clears
                // them.
                if (bNewPingMeasurement == true)
                {
                    MeasureHosts(eMode);
                }

                // create a list of all hosts that are in the requested mode and are not dead
                List<Host> l;
                l = new List<Host>();
                for (int i = 0; i < m_plHosts.Count; i++)
                {
                    p = m_plHosts[i];

                    if (((int) p.GetDBExecutionMode() & (int) eMode) > 0 && !p.IsDead())
                    {
                        // CompareByPingTime later puts hosts with ping -1 last, so an unmeasured
                        // host is returned only when no measured host qualifies. List.Sort is not
                        // stable, so hosts with equal pings come back in no fixed order.
                        l.Add(p);
                    }
                }

                // in case we have no hosts in the requested mode
                if (l.Count == 0)
                {
                    //
                    // give back a specific message, if we have one.
                    //
                    String sMessage = null;
                    // Dead hosts count here: the first host in list order that serves the mode and
                    // has an error message supplies the thrown text.
                    for (int i = 0; i < m_plHosts.Count && sMessage == null; i++)
                    {
                        if (((int) m_plHosts[i].GetDBExecutionMode() & (int) eMode) > 0) sMessage = m_plHosts[i].GetErrorMessage();
                    }
                    if (sMessage != null) throw new Exception(sMessage);

                    //
                    // if there is no error message, throw a general one.
                    //
                    Exception pEx = new Exception("TODO: No QUANODOR available that is configured for that mode, or none exists or is unreachable");
                    if (!pEx.Data.Contains("QUANODOR_eExceptionType"))
                    {
                        // Callers can read this Data entry to tell this fatal failure apart from
                        // the expected one that CanTry assigns.
                        pEx.Data.Add("QUANODOR_eExceptionType", (object)eExceptionType.fatal);
                    }
                    throw pEx;
                }

                // sort the list
                l.Sort(Host.CompareByPingTime);

                // and return based on ping time
                return l[0];
            }
            return m_plHosts[nHostIndex];
        }//GetHost

        public void ResetAll()
        {
            // Clears every host's ping, dead flag and error message, so the next GetHost measures
            // them all again.
            for (int i = 0; i < m_plHosts.Count; i++)
                m_plHosts[i].Reset();
        }//reset

        public void Reset(int nHostIndex)
        {
            m_plHosts[nHostIndex].Reset();
        }//reset


        public int GetHostCount()
        {
            return m_plHosts.Count;
        }//GetHostCount

        public void AddHost(String sHostname, int nPort, eDBExecutionMode eMode, String sInstance, System.Net.NetworkCredential credentials)
        {
            Host pHost = new Host(sHostname, nPort, eMode, sInstance, credentials);
            m_plHosts.Add(pHost);

        }//AddHost
        
        public void RemoveHost(int nIndex)
        {
            m_plHosts.RemoveAt(nIndex);

        }//RemoveHost

        public void MoveHost(int nFrom, int nTo)
        {
            // nTo is an index in the list after removal. For [A,B,C], MoveHost(0,2) first gives
            // [B,C] and then [B,C,A].
            Host pHost = m_plHosts[nFrom];
            m_plHosts.RemoveAt(nFrom);
            m_plHosts.Insert(nTo, pHost);

        }//MoveHost

        public bool CanTry(eDBExecutionMode eMode)
        {
            Exception pEx = null;
            // Passing null rules out the FaultException branch, so when hosts exist but none is
            // live, the result is always the fatal default exception.
            return CanTry(eMode, ref pEx);

        }//CanTry

        public bool CanTry(eDBExecutionMode eMode, ref Exception rfEx)
        {
            // With no hosts at all the returned exception carries no QUANODOR_eExceptionType entry.
            if (m_plHosts.Count == 0)
            {
                rfEx = new Exception("No hosts defined");
                return false;
            }

            for (int i = 0; i < m_plHosts.Count; i++)
            {
                Host h = m_plHosts[i];
                // Returns true as soon as one host serves the mode and is not dead; its ping is
                // not considered.
                if (((int)h.GetDBExecutionMode() & (int) eMode) > 0 && !h.IsDead())
                {
                    return true;
                }

            }

            // There is no host configured in the requested mode.
            // There is no host available

            // if an exception message exists, give this back
            //
            if (rfEx != null && rfEx is System.ServiceModel.FaultException)
            {
                // A FaultException passed in by the caller stays the result. It is tagged expected
                // unless it already carries a type.
                if (rfEx.Data.Contains("QUANODOR_eExceptionType") == false)
                {
                    rfEx.Data.Add("QUANODOR_eExceptionType", eExceptionType.expected);
                }
                return false;
            }


            // else use the default one
            Exception pEx = new Exception("Internal: No hosts available in the current application mode");
            // Any other incoming exception, including null, is replaced by this fatal one.
            rfEx = pEx;
            if (!pEx.Data.Contains("QUANODOR_eExceptionType"))
            {
                rfEx.Data.Add("QUANODOR_eExceptionType", eExceptionType.fatal);
            }

            return false;
        }

        public void TryFailed(Host pHost, Exception pEx)
        {
            // A null host does nothing, while a null exception still lets the host be demoted.
            if (pHost != null)
            {
                if (pEx != null)
                {
                    // Does the Exception come from toggle error message?
                    // then don't overwrite the exsting data with the more general message
                    //
                    if (pEx.Data.Contains("QUANODOR_hostname"))
                    {
                        // Any earlier hostname entry is removed first because Data.Add throws on a
                        // duplicate key.
                        pEx.Data.Remove("QUANODOR_hostname");
                    }

                    if (!String.IsNullOrEmpty(pHost.GetHostname()))
                    {
                        pEx.Data.Add("QUANODOR_hostname", pHost.GetHostname());
                    }
                }
                // After demotion the host stays out of GetHost and CanTry until it is reset, so
                // the next automatic selection moves on to another host.
                pHost.Demote();
            }
        }

#region "IDispose Region"
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                this.DisposeManaged();
            }
            else
            {
                this.Cleanup();
            }
        }//Dispose
        
        ///<summary>
		///IDisposable.Dispose
		///</summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }//Dispose

#endregion

    }//Hosts
}//FoX.QUANODOR
