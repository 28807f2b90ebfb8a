/*
 * Queues report objects per target application id, then turns them into compressed, encrypted
 * batches for a SOAP reporting service. Sender.SendData either stores an object locally through
 * Reporting.AddToList, using a timestamp taken from the object, or appends it with
 * TargetQueue.AddMessage, which then calls BgProcessing.ActivateSenders. Queues are addressed by
 * index through IsQueue, CanSend, GetPacket and SetTargetStatus. Sender.SendBulk posts a list of
 * packed entries in one BulkSend2 call. GlobalMutex wraps a machine-wide named mutex, and
 * StartProcessMutex keeps one named after the process id locked on a dedicated thread until
 * StopProcessMutex.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlTypes;
using System.IO;
using System.Resources;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Configuration;
using System.Runtime.Remoting.Lifetime;
using System.Security.Principal;
using System.Threading;
using System.Linq;
using System.Security.AccessControl;
using log4net;
using log4net.Config;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using System.Security.Cryptography.X509Certificates;
using System.Net.Security;
using System.Net;


namespace Galtarix.Reporting.Integration
{
	/// <summary>
	/// One message after serialization, optional compression and encryption, as built by GetPacket;
	/// Data holds the encrypted bytes.
	/// </summary>
	[Serializable]
	class PackedData
	{
		public string FunctionName;
		public string AppId;
		public byte[] Data;

		public PackedData()
		{
			this.FunctionName = null;
			this.AppId = null;
			this.Data = null;
		}
	}

	/// <summary>
	/// One queued message as given to AddMessage; Obj stays the live report object until GetPacket
	/// serializes it.
	/// </summary>
	class PackedData2
	{
		public string FunctionName;
		public string AppId;
		public object Obj;

		public PackedData2()
		{
			this.FunctionName = null;
			this.AppId = null;
			this.Obj = null;
		}
	}

	/// <summary>
	/// Wraps a mutex in the Global\ namespace so other sessions and services can open it by the
	/// same name; _isMine records whether this instance's last WaitOne succeeded.
	/// </summary>
	class GlobalMutex
	{
		Mutex			_mu;
		bool			_isMine;			///< did I lock it ?
		bool			_canLog;	///< do I log my actions ?
		/// <summary>
		/// _muProcess is created, locked and released only by the thread _thProcess; _evStarted
		/// tells the starter that the lock is held, and _evStopped asks that thread to release it.
		/// </summary>
		static GlobalMutex _muProcess;     static Thread _thProcess;     static AutoResetEvent _evStopped;     static AutoResetEvent _evStarted;

		internal static void StartProcessMutex()
		{
			if(_thProcess==null)
			{
				// The caller blocks until MutexHandler holds the mutex, so the process mutex is
				// locked on return. While the thread field is set, further calls do nothing.
				_evStarted=new AutoResetEvent(false);				_evStopped=new AutoResetEvent(false);				_thProcess=new Thread(MutexHandler);				_thProcess.Start();				_evStarted.WaitOne();			}		}
		internal static void StopProcessMutex()
		{
			if(_thProcess!=null)
			{
				// Join is skipped for a thread that never started or has already ended. Clearing
				// the fields lets a later StartProcessMutex create a fresh thread.
				_evStopped.Set();				if((_thProcess.ThreadState&(ThreadState.Unstarted|ThreadState.Stopped))==0)				{
					_thProcess.Join();				}
				_thProcess=null;
				_evStopped=null;
				_evStarted=null;
			}		}
		internal static void MutexHandler(Object obj)
		{
			int id=System.Diagnostics.Process.GetCurrentProcess().Id;
			// For process id 4242 the mutex is Global\Rep4242. A mutex is owned by the thread that
			// locked it, so this thread stays alive, polling the stop event every 10 ms, and
			// releases it itself.
			_muProcess = new GlobalMutex("Rep"+id, true);			_muProcess.WaitOne();			_evStarted.Set();			while(!_evStopped.WaitOne(0))			{
				Thread.Sleep(10);			}			_muProcess.ReleaseMutex();
			// Closes the handle only after the release, so other processes can then acquire or see
			// the name vanish.
			if(_muProcess._mu != null) _muProcess._mu.Close();
			_muProcess = null;
		}
		string			_name="";			///< name of the mutex
		string			_shortName="";	///< without the "Global//" part

		/// constructor of GlobalMutex
		/// if a mutex with patname exists, it is opened, otherwise created.
		/// The _mu object contains the Mutex in both cases.
		internal GlobalMutex(string name, bool canLog)
		{
			bool	isNew=false;
			_name="Global\\";
			// For name "Rep42", _name becomes Global\Rep42 and _shortName stays "Rep42"; Exists
			// adds the prefix again.
			_name+=name;			_shortName=name;
			_canLog=canLog;

			try {
				// this gives everyone full control over the mutex.
				// required, since the mutex will be opened from other processes
				// or services, which run under different accounts.
				MutexAccessRule mar = new MutexAccessRule
					(new SecurityIdentifier(WellKnownSidType.WorldSid, null), 
					MutexRights.FullControl, 
					AccessControlType.Allow);
				MutexSecurity ms = new MutexSecurity();				
				ms.AddAccessRule(mar);				
				// initiallyOwned is false, so constructing never takes the lock; isNew tells
				// whether the name was created or opened. If this throws, _mu stays null and every
				// WaitOne returns false.
				_mu = new Mutex(false, _name, out isNew, ms);
			}
			catch(Exception exc){
				Logger.Instance.LogError(this.GetType(),exc.Message);
			}
			if(_canLog)			{
				string s=string.Format("Mutex {0} was {1}",_name,isNew?"created":"opened");
				Logger.Instance.LogInfo(this.GetType(), s);
			}
			
		}


		/// test whether a mutex with the name exists
		internal static bool Exists(string name)
		{
			// True only when OpenExisting succeeds; any exception, including a denied open, gives
			// false. The opened handle is disposed at once.
			bool	rc=false;
			string	pathName="Global\\";
			pathName+=name;
			try {
				using (Mutex m = Mutex.OpenExisting(pathName)) {
					rc=true;
				}
			}
			catch(Exception) {
				;
			}
			return rc;
		}


		/// try to lock the mutex, may fail
		internal bool WaitOne()
		{
			// Blocks with no timeout. A null _mu or any other exception leaves _isMine false, so a
			// later ReleaseMutex does nothing.
			bool	rc=false;
			DateTime t1=DateTime.Now;
			try
			{				if(_mu != null)
				{
					rc=_mu.WaitOne();
				}
			}
			catch(AbandonedMutexException)
			{
				// When this exception is thrown, the waiting thread has still acquired the mutex,
				// so counting it as locked is consistent with ReleaseMutex.
				rc=true;
				// the app died without releasing the mutex.
				// That's less serious, we can take over.
				Logger.Instance.LogError(this.GetType(), string.Format("{0}: Mutex was abandonned", _name));
			}
			catch(Exception)
			{
				rc=false;
			}
			_isMine=rc;
			DateTime t2=DateTime.Now;
			if(_canLog)			{				if(rc)				{
					// Logs the wait time, e.g. "Global\Rep42: 15 ms True" after blocking 15 ms.
					string s=string.Format("{0}: {1} ms {2}", _name,(t2-t1).TotalMilliseconds,Exists(_shortName));
					Logger.Instance.DebugEntry(this.GetType(), s);				}			}
			return rc;
		}

		/// unlock the mutex
		internal void ReleaseMutex()
		{
			// Releases only what this instance locked; resetting _isMine makes a second call a
			// no-op.
			if(_mu != null && _isMine)
			{
				if(_canLog)				{
					string s=string.Format("{0} {1}", _name,Exists(_shortName));
					Logger.Instance.DebugExit(this.GetType(), s);				}
				_mu.ReleaseMutex();
				_isMine=false;
			}
		}

	}

	/// wrapper class for a queue of messages holding the queue, target and a lock
	class TargetQueue
	{
		/// <summary>
		/// Shared list of all queues, guarded by _lockQueues. Nothing here removes entries, so a
		/// queue's index stays valid for CanSend, GetPacket and SetTargetStatus.
		/// </summary>
		private static List<TargetQueue> _lAppData = new List<TargetQueue>();
		private static String _lockQueues = "lockQueues";
		private DateTime _dtLastError;
		private String _appId;
		private List<PackedData2> _lPd2 = new List<PackedData2>();
		private bool _isReachable;
		internal TargetQueue(String id)
		{
			_appId=id;
			// Setting the last error a day back puts the queue outside CanSend's 30-second wait
			// from the start.
			_dtLastError=DateTime.Now.AddDays(-1);
			_isReachable=true;		}

		internal static void AddQueue(String id)
		{
			// Adds a queue only if no queue has this id; a stored null id compares as "". The
			// object built before the lock is dropped when a match exists.
			TargetQueue td = new TargetQueue(id);       bool found;         lock (_lockQueues)			{
				found=false;
				foreach (TargetQueue t  in _lAppData)
				{
					string tId=t._appId;
					if(tId==null) tId="";
					if(tId==id)
					{
						found=true;					}				}
				if(!found)
				{
					_lAppData.Add(td);
				}			}		}

		/// <summary>
		/// Polls every 1 ms until all queues are empty, re-reading the list each pass so queues
		/// added meanwhile are included.
		/// </summary>
		internal static void WaitTillQueuesEmpty()
		{
			bool	done=true;

			do
			{
				done=true;
				// need a loop over the queues
				// a new target could have been added.
				lock(_lockQueues)
				{
				foreach (TargetQueue t  in _lAppData)
				{
					if(t._lPd2.Count > 0)
					{
						done=false;
						break;					}				}
				}
				if(!done)
					Thread.Sleep(1);
			}
			while(!done);		}


		internal static void AddMessage(String fnName, string id, object data)
		{
			try
			{
				// messCount starts at 1 and adds each queue's size after insertion. With queues of
				// 3 and 0 and the message going to the first, it becomes 1+4+0=5; for an unknown
				// id it is 1 plus the existing totals.
				int messCount=1;
				TargetQueue td=null;
				PackedData2	pd=new PackedData2();

				// A null id is stored as "" so it meets the same queue as the "" id.
				if(id==null) id="";
				pd.AppId=id;				pd.FunctionName=fnName;				pd.Obj=data;				bool found=false;                lock(_lockQueues)				{
					foreach (TargetQueue t  in _lAppData)
					{
						string tId=t._appId;
						if(tId==null) tId="";
						if(tId==id)
						{
							found=true;
							lock(t._lPd2)
							{
								t._lPd2.Add(pd);							}
						}
						messCount+=t._lPd2.Count;					}
					// An unknown id gets a new queue here, so AddQueue need not be called first.
					if(!found)
					{
						td = new TargetQueue(id);
						lock(td._lPd2)						{
							td._lPd2.Add(pd);						}
						_lAppData.Add(td);					}
				}
				BgProcessing.ActivateSenders(messCount);
			}
			catch(Exception exc)			{
				Logger.Instance.LogError(typeof(TargetQueue),String.Format("exception in TargetQueue.AddMessage: {0}",exc.Message));			}		}

		/// <summary>
		/// Lets callers walk queues by index until it returns false.
		/// </summary>
		internal static bool IsQueue(int idx)        {
			return idx<_lAppData.Count;        }

		/// <summary>
		/// True only when the target has a URL and Ping returns without an exception.
		/// </summary>
		static bool PingOk(string appId)
		{
			bool	rc=false;
			try
			{
				Sender	send = new Sender(appId);
				if(send.IsEnabled)
				{
					send.Ping();
					rc=true;
				}
			}
			catch(Exception)
			{
				;
			}
			return rc;
		}

		/// <summary>
		/// Returns false for 30 seconds after a recorded failure; after a failure at t, a call at
		/// t+20 s returns false. A reachable queue returns true. An unreachable one, once the 30
		/// seconds have passed, is pinged, and the new timestamp delays the next ping by 30
		/// seconds. appId is set even when false is returned.
		/// </summary>
		internal static bool CanSend(int idx, out String appId)        {
			appId = "";
			bool rc=false;
			if(idx<_lAppData.Count)
			{
				lock(_lAppData[idx])				{
					appId=_lAppData[idx]._appId;
					if(_lAppData[idx]._dtLastError<DateTime.Now.AddSeconds(-30))
					{
						if(!_lAppData[idx]._isReachable)
						{
							rc = PingOk(appId);
							_lAppData[idx]._dtLastError=DateTime.Now;
						}
						else rc=true;					}				}			}			return rc;        }

		/// <summary>
		/// Logs only on changes between reachable and unreachable. Success moves the error time a
		/// day back so CanSend stops waiting; failure starts a new 30-second window.
		/// </summary>
		internal static void SetTargetStatus(int idx, bool sentOkay)
		{
			if(idx<_lAppData.Count )			{
				TargetQueue t=_lAppData[idx];
				lock(t)				{
					if(t._isReachable)
					{
						if(!sentOkay)
						{
							Logger.Instance.LogError(t.GetType(), string.Format("destination {0} is not accessible.", t._appId));
						}					}
					else
					{
						if(sentOkay)
						{
							Logger.Instance.LogError(t.GetType(), string.Format("destination {0} is accessible again.", t._appId));
						}					}
					t._isReachable=sentOkay;
					if(sentOkay) t._dtLastError=DateTime.Now.AddDays(-1);
					else t._dtLastError=DateTime.Now;
				}
			}		}

		/// <summary>
		/// Moves up to maxSize messages, oldest first, from queue idx into lPd. A message is
		/// removed before it is serialized, so an exception ends the batch after that removal; step
		/// names the stage in the log.
		/// </summary>
		internal static void GetPacket(int idx, List<PackedData> lPd, int maxSize)
		{
			string step="start";
			try
			{
				if(idx<_lAppData.Count)
				{

					int len=0;
					List<PackedData2>lPd2=_lAppData[idx]._lPd2;
					lock(lPd2)					{
						while(lPd2.Count>0 && len<maxSize)
						{
							PackedData		pd	 = new PackedData();					
							byte[]	data	 = null;
							byte[]	dataCompr= null;
							String	data2Str = "";
							
							step="lPd2 functionname";														
							pd.FunctionName=lPd2[0].FunctionName;
							step="lPd2 appid";
							pd.AppId=lPd2[0].AppId;
							Object obj = lPd2[0].Obj;
							step="remove from list";
							lPd2.RemoveAt(0);
							len++;

							step="serializestring";
							data2Str = Sender.SerializeString(obj, obj.GetType());

							step="GetBytes";
							data = System.Text.Encoding.UTF8.GetBytes (data2Str);
							// The threshold counts string characters, not bytes: a 5000-character
							// XML is deflated, a 4096-character one is sent uncompressed.
							if (data2Str.Length > 4096)
							{
							  step="compress";
							  dataCompr = Compression.Compress(data);
							}
							else
							{
							  dataCompr = data;						
							}
							step="encrypt";
							// Encryption comes after compression, so Data holds the encrypted form
							// of either the deflated or the raw UTF-8 bytes.
							pd.Data        = Encryption.Encrypt(dataCompr, Config.Instance.EncryptionKey);
							step="add to list";						
							lPd.Add(pd);
						}					}				}			}
			catch(Exception exc)
			{
				Logger.Instance.LogError(typeof(TargetQueue),string.Format("Exception in TargetQueue.GetPacket at step {1}: {0}",exc.Message, step));
			}		}

	}	/// handle (de)compression

	/// <summary>
	/// Uses DeflateStream, so the output is raw deflate data without a gzip header; Compress and
	/// Decompress must be used as a pair.
	/// </summary>
	class Compression
	{
		/// compress a byte array
		/// in: uncompressed data
		/// out: comressed data
		public static byte[] Compress(byte[] data)
		{
			byte[]	rc = null;
			using (var outStream = new MemoryStream())
			{
				using (var gzipStream = new System.IO.Compression.DeflateStream(outStream, System.IO.Compression.CompressionMode.Compress))
				{
					gzipStream.Write(data, 0, data.Length);
					// Closing the deflate stream writes its final block; ToArray still works on
					// the MemoryStream after that close.
					gzipStream.Flush();					gzipStream.Close();				}
				rc = outStream.ToArray();				outStream.Close();			}
			return rc;		}

		/// decompress a byte array
		/// in: compressed data
		/// out: uncompressed data
		public static byte[] Decompress(byte[] data)
		{
			// Reads in 256-byte chunks, keeps full chunks as they are and copies partial ones,
			// then joins them all. 600 bytes read as 256, 256 and 88 give fulllen 600. Returns
			// null after logging if anything fails.
			byte[]	rc=null;
			try
			{
				//short-term buffer, append it later
				byte[]	buffer = new byte[256];
				List<byte[]> lCompr = new List<byte[]>();
				int		len;
				int		fulllen=0;
				using (var inStream = new MemoryStream(data))
				{
					using (var gzipStream = new System.IO.Compression.DeflateStream(inStream, System.IO.Compression.CompressionMode.Decompress))
					{
						while ((len = gzipStream.Read(buffer, 0, 256)) > 0)
						{
							if(len==256)
							{
							  lCompr.Add(buffer);
							  buffer = new byte[256];
							}
							else
							{
								byte[] tmp = new byte[len];
								Array.Copy(buffer, 0, tmp, 0, len);
								lCompr.Add(tmp);
							}
							fulllen+=len;							
						}
					}
				}
				rc=new byte[fulllen];
				len=0;
				foreach(byte[] lb in lCompr)
				{
					Array.Copy(lb, 0, rc, len, lb.Length);
					len+=lb.Length;
				}
			}
			catch(Exception exc)
			{
				string s=string.Format("Exception in Decompress: {0}",exc.Message);
				Logger.Instance.LogError(typeof(Compression), s);
			}
			return rc;		}	}
	/// This object supports sending data to a URL
	class Sender
	{
		private string		appid;		///< ID of the system sending the data
		string				_targetUrl="";	///< URL where the data should go
		/// <summary>
		/// True when the constructor found a target URL; with none configured, StoreData and
		/// SendBulk do nothing.
		/// </summary>
		public bool IsEnabled
		{ get { return _targetUrl.Length>0 ; } }

		private static bool MyCallBack(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors policyErrors)
		{
			return true;
		}

		// ============================= constructor ======================================
		///
		/// constructor, get config for the connection
		/// 
		public Sender(String Id)
		{
			// Only the first configured URL is used.
			appid=Id;
			List<string>lUrls=Config.GetTargetUrls(Id);
			if(lUrls!=null && lUrls.Count>0)
			{
				_targetUrl=lUrls[0];
			}
			else
			{
				Logger.Instance.LogError(this.GetType(), string.Format("No target URL configured for '{0}'",Id));
			}
			if(!Reporting.CheckCertificates)
			{
				System.Net.ServicePointManager.ServerCertificateValidationCallback = new RemoteCertificateValidationCallback(MyCallBack);			}

		}

		///
		/// serialize a report object to XML
		/// 
		internal static string SerializeString(Object instance, Type type)
		{
			// Tries IKcBatchAction, then IBatchEdit, then IAdminAction, and the first match
			// serializes itself; any other object yields "".
			string rc = "";
			// interfaces can't be serialized by the XmlSerializer,
			// so let the implementing classes serialize themselves
			if(instance is IKcBatchAction)			{
				IKcBatchAction instbat = (IKcBatchAction)instance;				rc=instbat.ToXml();			}
			else if(instance is IBatchEdit)			{
				IBatchEdit instEdit = (IBatchEdit)instance;				rc=instEdit.ToXml();			}
			else if(instance is IAdminAction)			{
				IAdminAction instAct = (IAdminAction)instance;
				rc=instAct.ToXml();
			}
			return rc;		}

		///
		/// check availability of the service
		/// 
		internal void Ping()
		{
			// An empty URL leaves the service's default address. Only a response of type ok counts
			// as success, and the service object is disposed on every path.
			Galtarix.Reporting.Integration.co.WSAService rp = new Galtarix.Reporting.Integration.co.WSAService();
			try
			{
			if (_targetUrl.Length > 0) rp.Url = _targetUrl;
			Galtarix.Reporting.Integration.co.pingrequest req = new Galtarix.Reporting.Integration.co.pingrequest();

			Object o = rp.Ping(req);

			if(o.GetType()!=typeof(Galtarix.Reporting.Integration.co.ok))
			{
				throw new Exception("ping error");
			}
			}
			finally
			{
				rp.Dispose();
			}
		}

		///
		/// Handle a call to the reporting service
		/// 
		private int StoreData(object data, string name)
		{
			// Returns 0 without queuing when no URL is set; the message counter rises before the
			// message is queued.
			int rc=0;
			if(_targetUrl==null ||_targetUrl.Length==0)
				return rc;
			try
			{
				Reporting.IncMessages();
				TargetQueue.AddMessage(name, appid, data);
			}
			catch(Exception exc)
			{
				Logger.Instance.LogError(this.GetType(),string.Format("StoreData exception: {0}",exc.Message));
				rc=-1;
			}
			return rc;
		}

		///
		/// Handle a call to the reporting service with local storage, no connection
		/// 
		public static int StoreData(object obj)
		{
			int rc=0;

			// Picks the time stored with the object. For IKcBatchAction it is the session start on
			// Open, the session end on Close, else now. For IBatchEdit it is the first batch, else
			// document, else page change time, else now. For IAdminAction it is its action time.
			// The checks are separate ifs, so the last matching interface wins; the result is
			// always 0.
			DateTime t = DateTime.Now;
			if(obj is IKcBatchAction)
			{
				IKcBatchAction ila = (IKcBatchAction)obj;				switch((BatchEventTypes)ila.SessionEventType)
				{
					case				BatchEventTypes.Open:
						t = ila.SessionStartTime;
						break;
					case				BatchEventTypes.Close:						t = ila.SessionEndDatetime;						break;
					default:
						break;				}
			}
			if(obj is IBatchEdit)
			{
				IBatchEdit ile = (IBatchEdit)obj;
				bool found=false;                List<IChangeDetailsBatchAct> lCdb = ile.GetChangeDetailsBatchActList();				t = DateTime.Now;				if(lCdb.Count>0)
				{
					found=true;
					t=lCdb[0].ActionDatetime;
				}
				if(!found)
				{
					List<IChangeDetailsDocAct> lCdd = ile.GetChangeDetailsDocActList();
					if(lCdd.Count>0)
					{
						t=lCdd[0].ActionDatetime;
						found=true;
					}				}
				if(!found)
				{
					List<IChangeDetailsPageAct> lCdp = ile.GetChangeDetailsPageActList();					if(lCdp.Count>0)
					{
						t=lCdp[0].ActionDatetime;					}				}			}
			if(obj is IAdminAction)
			{
				IAdminAction iac = (IAdminAction)obj;
				t=iac.ActionDatetime;
			}
			Galtarix.Reporting.Integration.Reporting.AddToList(t, obj);
			
			return rc;
		}

		///
		/// Handle a call to the reporting service.
		/// Decide whether online or offline (local storage)
		/// online if LocalStorage not defined or False
		/// 
		public int SendData(string typeName, object obj)
		{
			// step is 0 on the local path and 1 on the queued path, so the error log shows which
			// one failed.
			int rc=0;
			int step=0;
			try
			{
				if(Galtarix.Reporting.Integration.Reporting.LocalStorage)
				{
					rc=StoreData(obj);
				}
				else
				{
					step=1;
					rc = StoreData(obj, typeName);
				}			}
			catch(Exception exc)
			{
				rc=-1;
				string s = string.Format("Sender:SendData problem at step {0}: {1}",step,exc.Message);
				Logger.Instance.LogError(this.GetType(), s);
			}
			return rc;
		}

		/// <summary>
		/// Builds one BulkSend2 request with one entry per packet, carrying the function name and
		/// encrypted bytes but not AppId. Nothing is sent without a URL.
		/// </summary>
		internal void SendBulk(List<PackedData> lData)
		{
			if (_targetUrl.Length > 0)
			{
				Galtarix.Reporting.Integration.co.WSAService rp = new Galtarix.Reporting.Integration.co.WSAService();
				rp.Url = _targetUrl;
				Galtarix.Reporting.Integration.co.BulkSend2 bs2 = new Galtarix.Reporting.Integration.co.BulkSend2();

				bs2.messages = lData.Count;
				bs2.entries = new Galtarix.Reporting.Integration.co.reportdata[lData.Count];
				int n = 0;
				foreach (PackedData pd in lData)
				{
					Galtarix.Reporting.Integration.co.reportdata rd = new Galtarix.Reporting.Integration.co.reportdata();
					rd.function = pd.FunctionName;
					rd.compressed = pd.Data;
					bs2.entries[n++] = rd;
				}
				try
				{
				Object o = rp.BulkSend2(bs2);
				if (o.GetType() != typeof(Galtarix.Reporting.Integration.co.BulkSend2Response))
				{
					throw new Exception("send did not return okay");
				}
				else
				{
					Galtarix.Reporting.Integration.co.BulkSend2Response resp = (Galtarix.Reporting.Integration.co.BulkSend2Response)o;
					// A response type other than BulkSend2Response, or ok other than 1, raises an
					// exception, so the caller sees the batch as not delivered.
					if (resp.ok != 1)
					{
						throw new Exception("wait");
					}
				}
				}
				finally
				{
					rp.Dispose();
				}
			}
		}

	}
}
