/*
 * Holds one server endpoint (hostname, port, instance name, execution mode) with its measured ping
 * and a dead flag, and lazily builds and caches a query proxy for it. GetProxy rebuilds the proxy
 * through InitProxy when the cached one is missing or unusable. Changing hostname or port, Reset
 * and Demote all close it, so the next GetProxy reconnects. A ping of -1 means unmeasured.
 * GetContext and GetDatabasenameFromContext write and read a semicolon-separated context string.
 */
using System;
using System.ServiceModel;
using Galtarix.QUANODOR.ClientInterface;

namespace FoX.QUANODOR
{
    public partial class Host : IDisposable
    {
        /// <summary>
        /// Bit flags; Hosts treats a host as matching a requested mode when a bitwise AND of the
        /// two is nonzero.
        /// </summary>
        eDBExecutionMode m_eDBExecutionMode;
        /// <summary>
        /// Set by Demote and by the parameterless constructor, and cleared by Reset and by a
        /// changed hostname or port; Hosts never picks a dead host.
        /// </summary>
        bool m_bIsDead;
        /// <summary>
        /// -1 means not yet measured; Hosts pings only hosts still at -1.
        /// </summary>
        int m_nPing;
        string m_sHostname;
        int m_nPort;
        string m_sInstanceName;
        Galtarix.QUANODOR.ClientInterface.QUANODORQueryProxy m_pCachedProxy;

        private void InitProxy()
        {
            // The checks run hostname, then instance, then port, so an empty hostname is reported
            // even when the others are also missing.
            if (m_sHostname == string.Empty)
            {
                throw new Exception("No hostname defined.");
            }
            if (m_sInstanceName == string.Empty)
            {
                throw new Exception("No instance defined.");
            }
            else
            {
                int nPort = m_nPort;
                if (nPort < 1)
                    throw new Exception("No port defined.");

                m_pCachedProxy = ConnectionHelper.Connect(m_sHostname, m_sInstanceName, nPort);
            }
        }

        public Host(string sHostname, int nPort, eDBExecutionMode eMode, string sInstanceName)
        {
            m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            m_sInstanceName = sInstanceName;
            m_eDBExecutionMode = eMode;
            m_pCachedProxy = null;
        }

        public Host(string sHostname, int nPort, string sInstanceName)
        {
            m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            m_sInstanceName = sInstanceName;
            m_eDBExecutionMode = eDBExecutionMode.COMPLETE;
            m_pCachedProxy = null;
        }

        public Host(string sHostname, int nPort)
        {
            m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            m_sInstanceName = "Default";
            m_eDBExecutionMode = eDBExecutionMode.COMPLETE;
            m_pCachedProxy = null;
        }

        /// <summary>
        /// Only this constructor starts the host dead and with an empty hostname, so Hosts skips it
        /// until SetHostname, SetPortW or Reset clears the flag.
        /// </summary>
        public Host()
        {
            m_nPing = -1;
            m_sHostname = string.Empty;
            m_nPort = 22000;
            m_sInstanceName = "Default";
            m_eDBExecutionMode = eDBExecutionMode.COMPLETE;
            m_bIsDead = true;
            this.m_pCachedProxy = null;
        }

        ~Host()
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
            // The proxy is already closed at this point, so the finalizer would have nothing left
            // to do.
            GC.SuppressFinalize(this);
        }

        private void Dispose_Cpp()
        {
            this.CloseProxy();
        }

        private void DisposeCpp()
        {
            this.CloseProxy();
        }

        public bool IsDead()
        {
            return m_bIsDead;
        }

        public void SetIsDead(bool bIsDead)
        {
            m_bIsDead = bIsDead;
        }

        /// <summary>
        /// Comparison for List.Sort, where -1 puts the left host first. Unmeasured hosts (-1) sort
        /// after measured ones, and otherwise the lower ping wins. Example: left 30 and right 50
        /// gives -1; left -1 and right 50 gives 1; 40 and 40 give 0.
        /// </summary>
        public static int CompareByPingTime(Host pLeftHost, Host pRightHost)
        {
            int nCompResult;

            if (pLeftHost.GetPing() == pRightHost.GetPing())
            {
                return 0;

            }
            else if (pLeftHost.GetPing() == -1)
            {
                return 1;
            }
            else if (pRightHost.GetPing() == -1)
            {
                return -1;
            }

            nCompResult = -1;

            // Only two different measured pings reach this line, so >= acts as >: left 50 and
            // right 30 flips the result to 1, putting the right host first.
            if (pLeftHost.GetPing() >= pRightHost.GetPing())
                nCompResult = -nCompResult;

            return nCompResult;
        }

        /// <summary>
        /// Builds hostname;port;instance;database. For example, host srv, port 22000, instance
        /// Default and database Main give srv;22000;Default;Main.
        /// </summary>
        public string GetContext(string sDatabaseName)
        {
            int nPortNumber;
            string sDelimiter;
            string sHostname;
            string sInstancename;
            string sResult;

            nPortNumber = m_nPort;

            sHostname = m_sHostname + ";";
            sDelimiter = ";";

            sInstancename = m_sInstanceName;
            sResult = nPortNumber.ToString() + sDelimiter + sInstancename + sDelimiter + sDatabaseName;

            sResult = sHostname + sResult;

            return sResult;
        }

        public static string GetDatabasenameFromContext(string sContext)
        {
            // Index 3 is the fourth field, the database name in the layout GetContext writes.
            return sContext.Split(';')[3];
        }

        public void SetHostname(string sHostname)
        {
            // Only a real change drops the proxy and resets ping and dead flag, so setting the
            // same hostname keeps the live connection.
            if (sHostname != m_sHostname)
            {
                m_sHostname = sHostname;

                this.CloseProxy();
                m_nPing = -1;
                m_bIsDead = false;
            }
        }

        public string GetHostname()
        {
            return m_sHostname;
        }

        public void SetInstanceName(string sInstanceName)
        {
            // Unlike SetHostname and SetPortW, this leaves the cached proxy, ping and dead flag as
            // they are.
            m_sInstanceName = sInstanceName;
        }

        public string GetInstanceName()
        {
            return m_sInstanceName;
        }

        public void SetPortW(int nPort)
        {
            if (nPort != m_nPort)
            {
                m_nPort = nPort;
                this.CloseProxy();
                m_nPing = -1;
                m_bIsDead = false;
            }
        }

        public int GetPort()
        {
            return m_nPort;
        }

        public void SetPing(int nPing)
        {
            m_nPing = nPing;
        }

        public int GetPing()
        {
            return m_nPing;
        }

        public void SetDBExecutionMode(eDBExecutionMode eMode)
        {
            m_eDBExecutionMode = eMode;
        }

        public eDBExecutionMode GetDBExecutionMode()
        {
            return m_eDBExecutionMode;
        }

        /// <summary>
        /// Puts the host back in rotation: the next GetHost pings it again and GetProxy reconnects.
        /// </summary>
        public void Reset()
        {
            this.CloseProxy();
            m_nPing = -1;
            m_bIsDead = false;
        }

        /// <summary>
        /// Reconnects when the cached proxy is missing or is in the Created, Closed or Faulted
        /// state. In any other state, such as Opened, the same instance is returned. Exceptions
        /// from InitProxy reach the caller.
        /// </summary>
        public QUANODORQueryProxy GetProxy()
        {
            if (m_pCachedProxy != null)
            {
                switch (m_pCachedProxy.State)
                {
                    case CommunicationState.Created:
                    case CommunicationState.Closed:
                    case CommunicationState.Faulted:
                        {
                            InitProxy();
                            break;
                        }
                }
            }
            else
            {
                InitProxy();
            }
            return m_pCachedProxy;
        }

        /// <summary>
        /// Marks the host dead so Hosts stops choosing it until Reset or a changed hostname or
        /// port.
        /// </summary>
        public void Demote()
        {
            this.CloseProxy();
            this.m_bIsDead = true;
        }
    }
}
