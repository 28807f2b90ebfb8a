/*
 * Holds the address (hostname, port, instance), credentials, execution mode, ping time, dead flag
 * and last error message of one QUANODOR server, and creates a cached query proxy to it on demand.
 * GetProxy builds the proxy through InitProxy when none exists or the cached one is in the
 * Created, Closed or Faulted state. InitProxy rejects a server whose interface version does not
 * match. SetHostname and SetPortW with a new value, Reset and Demote all pass through CloseProxy.
 * The first three also clear the ping, dead flag and error message, while Demote marks the host
 * dead. CompareByPingTime orders hosts so the fastest reachable one sorts first.
 */
using System;
using Microsoft.VisualC;
using System.Net;
using System.Net.Sockets;
using Galtarix.QUANODOR.ClientInterface;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Diagnostics;

namespace FoX.QUANODOR
{

	public partial class Host :IDisposable
	{
        /// <summary>
        /// The host list compares these flags with a bitwise AND to decide whether this host serves
        /// a requested mode.
        /// </summary>
        private eDBExecutionMode m_eDBExecutionMode;
        private bool m_bIsDead;
        /// <summary>
        /// -1 means not measured or unreachable. Every constructor and each address change resets
        /// it to -1, which makes the host list measure the host again and sorts it behind measured
        /// hosts.
        /// </summary>
        private int m_nPing;   // in ms
        private String m_sHostname;
        private int m_nPort;
        private String m_sInstanceName;
        private System.Net.NetworkCredential mCredentials;
        private QUANODORQueryProxy m_pCachedProxy;
        private ValueType m_guid;
        private String _gcErrorMessage;

        private void InitProxy()
		{
			// The default constructor starts with an empty hostname, so such a host cannot connect
			// until SetHostname gives it one.
			if (m_sHostname == String.Empty)
			{
				throw new Exception("No hostname defined.");
			}

			if (m_sInstanceName == String.Empty)
			{
				throw new Exception("No instance defined.");
			}

			int nPort = m_nPort;
			if (nPort < 1)
			{
				throw new Exception("No port defined.");
			}
            // The previous proxy goes through CloseProxy before the field is overwritten by the
            // new connection.
            CloseProxy();
            m_pCachedProxy = ConnectionHelper.Connect(m_sHostname, m_sInstanceName, nPort, mCredentials);
            var CurrentDateTime = DateTime.Now;
            Debug.WriteLine(String.Format("{0} - {1} - Created proxy", CurrentDateTime, AppDomain.GetCurrentThreadId()));
            // Example: with client major version 1, a server at 1.4 passes the check below, while
            // 1.1 or 2.0 fails it.
            var ServerInterfaceVersion = ((IKSMSQuery)m_pCachedProxy).GetServerClientInterfaceVersion();
            // Requires the same major interface version as the client and at least server version
            // 1.2; otherwise the created proxy is closed and the caller gets an exception.
            if (ClientInterfaceVersion.Value.Major != ServerInterfaceVersion.Major || ServerInterfaceVersion < new Version(1, 2))
			{
                // CloseProxy runs before the throw so the incompatible proxy is not left cached
                // for the next GetProxy call.
                CloseProxy();
                throw new Exception(String.Format("The Galtarix Search and Matching Server '{0}' version is not compatible with the current version of the product.", GetAddress()));
			}
		}

		/// <summary>
		/// Hosts.AddHost uses this constructor. Like the other non-default constructors, it leaves
		/// the dead flag false, so the host can be selected at once.
		/// </summary>
		public Host(String sHostname, int nPort, eDBExecutionMode eMode, String sInstanceName, System.Net.NetworkCredential credentials)
		{
            this.m_nPing = -1;
			m_sHostname = sHostname;
			m_nPort = nPort;
			m_sInstanceName = sInstanceName;

			m_eDBExecutionMode = eMode;
			
            m_pCachedProxy = null;

            mCredentials = credentials;

            Guid guid = Guid.NewGuid();
            m_guid = guid;

            _gcErrorMessage = null;
        }

		public Host(String sHostname, int nPort, String sInstanceName)
		{
            this.m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            m_sInstanceName = sInstanceName;

            m_eDBExecutionMode = eDBExecutionMode.eBoth;

            m_pCachedProxy = null;

            mCredentials = null;

            Guid guid = Guid.NewGuid();
            m_guid = guid;

            _gcErrorMessage = null;
		}

		public Host(String sHostname, int nPort)
		{
            this.m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            // The instance "Default" is left out of the text that GetAddress builds.
            m_sInstanceName = "Default";
			m_eDBExecutionMode = eDBExecutionMode.eBoth;

            m_pCachedProxy = null;

            mCredentials = null;

            Guid guid = Guid.NewGuid();
            m_guid = guid;

            _gcErrorMessage = null;
		}

		public Host()
		{
            // default constructor
            this.m_nPing = -1;
            m_sHostname = String.Empty;
			m_nPort = 22000;
			m_sInstanceName = "Default";
			m_eDBExecutionMode = eDBExecutionMode.eBoth;
            // A host without a hostname starts out dead, so host selection skips it until
            // SetHostname, SetPortW or Reset clears the flag.
            m_bIsDead = true;
            m_pCachedProxy = null;

            mCredentials = null;


            Guid guid = Guid.NewGuid();
            m_guid = guid;


            _gcErrorMessage = null;
		}

		private void Cleanup()
		{
			CloseProxy();
		}

		private void DisposeManaged()
		{
			CloseProxy();
		}

        [HandleProcessCorruptedStateExceptions] 
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing) 
        {
            // Both branches end in CloseProxy, so disposing only releases the cached proxy.
            if (disposing)
            {
                this.DisposeManaged();
            }
            else
            {
                this.Cleanup();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

		public bool IsDead()
		{
			return m_bIsDead;
		} //IsDead

		public void SetIsDead( bool bIsDead)
		{
			m_bIsDead = bIsDead;
		}

		//
		// Static method
		//
		public static int CompareByPingTime(Host pLeftHost, Host pRightHost)
		{
			//
			// When two hosts are equal
			if(pLeftHost.GetPing() == pRightHost.GetPing())
				return 0;

			//
			// If one of the hosts is not reachable
			// give the reachable one a higher priority - no matter what	
			if(pLeftHost.GetPing() == -1)
				return + 1;

			// Equal pings returned 0 above, so two unmeasured hosts compare as 0 and never reach
			// these checks.
			if(pRightHost.GetPing() == -1)
				return -1;

			int nLeft = -1;

			// Because equal values already returned, >= acts as >. Left 30 ms against right 50 ms
			// gives -1, so left sorts first; 50 against 30 gives +1.
			if(pLeftHost.GetPing() >= pRightHost.GetPing())
				nLeft = -nLeft;

			return nLeft;

	
		}//CompareByPingTime

		public String GetContext(String sDatabaseName)
		{
            // Example: host srv, port 22000, instance Default and database Prints give
            // "srv;22000;Default;Prints". GetDatabasenameFromContext reads the fourth field back.
            return String.Format("{0};{1};{2};{3}", m_sHostname, m_nPort, m_sInstanceName, sDatabaseName);

		}//GetContext

		public static String GetDatabasenameFromContext(String sContext)
		{
			char[] Temp = new char [1];
                Temp[0] = ';';

			// Index 3 is the fourth semicolon-separated field. A context with fewer than four
			// fields throws IndexOutOfRangeException.
			return sContext.Split(Temp)[3];
		}

		public void SetHostname(String sHostname)
		{
			// Setting the same hostname returns early and keeps the cached proxy, ping and state.
			if (sHostname == m_sHostname) return;

			m_sHostname = sHostname;

			CloseProxy();

			m_nPing = -1;

            m_bIsDead = false;

            _gcErrorMessage = null;
		}//SetHostname

		public String GetHostname()
		{
			 return m_sHostname;
		}//GetHostname

		public String GetAddress()
		{
			// The instance is left out when it is empty or any case of "default". Host srv, port
			// 22000 and instance Lab give srv:22000:Lab, while Default gives srv:22000.
			if(!String.IsNullOrEmpty(m_sInstanceName) && m_sInstanceName.ToLower() != "default")
			{
                return String.Format("{0}:{1}:{2}", m_sHostname, m_nPort.ToString(), m_sInstanceName);
			}
			else
			{
                return String.Format("{0}:{1}", m_sHostname, m_nPort.ToString());
			}
		}//GetAddress

		public void SetInstanceName(String sInstanceName)
		{
			m_sInstanceName = sInstanceName;		

		} //sSetInstanceName

		public String GetInstanceName()
		{
			return m_sInstanceName;		

		} //GeetInstanceName

		public void SetErrorMessage(String gcErrorMessage)
		{
			_gcErrorMessage = gcErrorMessage ;
		}

		public String GetErrorMessage()
		{
			return _gcErrorMessage ;
		}

		//
		// Set
		//
		public void SetPortW(int  nPort)
		{

		   // Same rules as SetHostname: an unchanged port keeps everything, and a new one forces a
		   // reconnect and a new measurement.
		   if (nPort == m_nPort) return;

		   m_nPort = nPort;

		   CloseProxy();

		   m_nPing = -1;

		   m_bIsDead = false ;

		   _gcErrorMessage = null ;
		}//SetPort

		//
		// Get of the port
		//
        public int GetPort()
		{
			return m_nPort;

		}//GetPort

		public void SetPing(int nPing)
		{
			m_nPing = nPing;

		} //SetPing


        public int GetPing()
		{
			return m_nPing;
		} //GetPing
		
		public void SetDBExecutionMode(eDBExecutionMode eMode)
		{
			m_eDBExecutionMode = eMode;

		} //SetQueryMode

		public eDBExecutionMode GetDBExecutionMode()
		{
			 return m_eDBExecutionMode;

		} //GetQueryMode


		/// <summary>
		/// Makes the host selectable and measured again without changing its address.
		/// </summary>
		public void Reset()
		{
			CloseProxy();
			m_nPing = -1;
			m_bIsDead = false ;
			_gcErrorMessage = null;
		} //Reset

		public QUANODORQueryProxy GetProxy()
		{

			// The Opening, Opened and Closing states reuse the cached proxy. A null proxy or one
			// in Created, Closed or Faulted state is rebuilt, and the rebuild can throw from
			// InitProxy.
			if (m_pCachedProxy == null || m_pCachedProxy.State == System.ServiceModel.CommunicationState.Created || m_pCachedProxy.State == System.ServiceModel.CommunicationState.Closed || m_pCachedProxy.State == System.ServiceModel.CommunicationState.Faulted )
			{
				InitProxy();
			}

			return m_pCachedProxy;
		}

		public void SetCredentials(System.Net.NetworkCredential credentials)
		{ 
			mCredentials = credentials; 
		}

		public System.Net.NetworkCredential GetCredentials()
		{
			return mCredentials;
		}

		/// <summary>
		/// Hosts.TryFailed calls this. The dead flag keeps the host out of selection until Reset,
		/// or SetHostname or SetPortW with a different value, clears it.
		/// </summary>
		public void Demote() {
			
			CloseProxy();
			m_bIsDead = true ;
		} // Demote

	}
}
