/*
 * Holds the static set of outbound message queues, one per combination of application id, tenant
 * code and environment name, which background senders drain by index. AddMessage appends a
 * PackedObjectData to the matching queue, creating the queue on first use, rethrows a stored send
 * failure to the caller, then asks the background processor to wake senders. Senders walk queues
 * with IsQueue and CanSend, pull batches through GetPacket, which turns messages into encrypted,
 * optionally compressed insert data or into delete data, and report outcomes through
 * SetTargetStatus, which drives a 30-second hold. WaitTillQueuesEmpty polls until every queue is
 * drained, then joins running sender threads.
 */
using System.Linq;
using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Reporting.Integration.Internal.AzureTransport;
using Galtarix.Reporting.Integration.Internal.Interfaces;
using System.Text;

namespace Galtarix.Reporting.Integration.Internal
{
    internal class TargetQueue
    {
        /// <summary>
        /// Every queue in creation order; senders address queues by their position in this list,
        /// and entries are only appended or cleared all at once.
        /// </summary>
        private static readonly List<TargetQueue> AppData = new List<TargetQueue>();
        /// <summary>
        /// Defaults to the shared background processor; the Processing setter replaces it.
        /// </summary>
        private static IBgProcessing _processing = BgProcessing.Instance;

        /// <summary>
        /// Lock object guarding AppData for the static methods that take it.
        /// </summary>
        private const string LockQueues = "lockQueues";

        private readonly List<PackedObjectData> _listObjectData = new List<PackedObjectData>();

        private readonly string _appId;
        private readonly string _tenantCode;
        private readonly string _environmentName;
        private DateTime _dateTimeLastError;
        private Exception _lastException;

        internal TargetQueue(string id, string tenantCode, string environmentName)
        {
            _appId = id;
            _tenantCode = tenantCode;
            _environmentName = environmentName;
            // Starts a day in the past so CanSend's 30-second check passes for a fresh queue.
            _dateTimeLastError = DateTime.Now.AddDays(-1);
            _lastException = null;
        }

        internal static IBgProcessing Processing
        {
            set
            {
                _processing = value;
            }
        }

        /// <summary>
        /// Adds an empty queue only when no queue with the same three keys exists and returns false
        /// for a duplicate; the instance is built before the lock and discarded when a match is
        /// found.
        /// </summary>
        internal static bool AddQueue(string id, string tenantCode, string environmentName)
        {
            var tq = new TargetQueue(id, tenantCode, environmentName);

        	bool result = false;
			lock (LockQueues)
			{
				bool bFound = false;
				foreach (TargetQueue queue in AppData)
				{
					if (queue._appId == id && queue._tenantCode == tenantCode && queue._environmentName == environmentName)
					{
						bFound = true;
					}
				}
				if (!bFound)
				{
					AppData.Add(tq);
					result = true;
				}

			}
        	return result;
        }

        internal static void Clear()
        {
            lock (LockQueues)
            {
                AppData.Clear();
            }
        }
        /// <summary>
        /// Returns the live list of the first matching queue, not a copy, or null when none
        /// matches; code touching it must lock the list itself, as AddMessage and GetPacket do.
        /// </summary>
        internal static List<PackedObjectData> GetListPacketData(string appId, string tenantCode, string environmentName)
        {
            lock (LockQueues)
            {
                return AppData.Where(queue => appId == queue._appId && tenantCode == queue._tenantCode && environmentName == queue._environmentName)
                     .Select(queue => queue._listObjectData).FirstOrDefault();
            }
        }

        internal static void WaitTillQueuesEmpty(int waitTimeout = 10000)
        {
            // When BgProcessing reports synchronous running, the method returns at once without
            // polling or joining.
            if (BgProcessing.RunSyncronously)
            {
                return;
            }

            bool ready;
            int iter = 0;
            do
            {
                ready = true;

                lock (LockQueues)
                {
                    foreach (TargetQueue queue in AppData)
                    {
                        if (queue._listObjectData.Count > 0)
                        {
                            ready = false;
                            break;
                        }
                    }
                }

                // Each failed check sleeps at least 1 ms, so waitTimeout counts iterations: with
                // the default 10000 the TimeoutException comes after 10001 failed checks, at least
                // about 10 seconds.
                if (!ready)
                {
                    Thread.Sleep(1);
                    iter++;
                    if (iter > waitTimeout)
                    {
                        throw new TimeoutException();
                    }
                }
            }
            while (!ready);

            if (_processing.Senders != null)
            {
                // Only threads in the Running state are joined, each for up to waitTimeout
                // milliseconds, and a failing Join is logged instead of ending the loop.
                foreach (var sender in _processing.Senders.Where(sender => sender != null && sender.ThreadState == ThreadState.Running))
                {
                    try
                    {
                        sender.Join(waitTimeout);
                    }
                    catch (Exception e)
                    {
                        Reporting.Logger.LogError(typeof(TargetQueue), "Thread.Join throws an exception", e);
                    }
                }
                Reporting.Logger.LogInfo(typeof(TargetQueue), "WaitTillQueuesEmpty: ends");
            }
        }

        internal static void AddMessage(string functionName, object data, string id, string tenantCode, string environmentName)
        {
            try
            {
                int cnt = 1;
                var packedObjectData = new PackedObjectData();

	            // A null id is normalised to empty so it matches queues created with an empty id.
	            if (id == null)
	            {
					id = string.Empty;
	            }
					
					packedObjectData.AppId = id;
                packedObjectData.FunctionName = functionName;
                packedObjectData.Obj = data;
                bool isFound = false;

                lock (LockQueues)
                {
                    foreach(TargetQueue queue in AppData)
                    {
                        if (queue._appId == id && queue._tenantCode == tenantCode && queue._environmentName == environmentName)
                        {
							// A stored failure from the last send attempt is thrown to this caller
							// and cleared, so it surfaces once, and this message is then not
							// queued.
							lock (queue)
							{
								if (queue.LastException != null)
								{
									queue.ThrowLastException();
								}
							}
							isFound = true;
                            // The list has its own lock because GetPacket drains it under that
                            // lock without holding LockQueues.
                            lock(queue._listObjectData)
                            {
                                queue._listObjectData.Add(packedObjectData);
                            }
						}
                        cnt = queue._listObjectData.Count;
                    }
                    
					// No match means this is the first message for the key triple, so a queue is
					// created already holding it.
					if (!isFound)
                    {
                        var tq = new TargetQueue(id, tenantCode, environmentName);
                        lock(tq._listObjectData)
                        {
                            tq._listObjectData.Add(packedObjectData);
                        }
                        AppData.Add(tq);
                    }
                }
                // Senders are woken only after LockQueues is released, with cnt passed on.
                _processing.ActivateSenders(cnt);
            }
            catch (Exception ex)
            {
                // Logs and rethrows, so a stored send failure still reaches the caller.
                Reporting.Logger.LogError(typeof(TargetQueue), string.Format("exception in TargetQueue.AddMessage: {0}", ex.Message));
                throw;
            }
        }

        internal static bool IsQueue(int idx)
        {
            // True only for a position inside AppData.
            return (idx < AppData.Count) && (idx >= 0);
        }

        /// <summary>
        /// Copies the queue's keys out for the sender and decides whether it may send; a queue
        /// whose last error falls within the past 30 seconds is held back.
        /// </summary>
        internal static bool CanSend(int idx, out string appId, out string tenantCode, out string environmentName)
        {
            var result = false;
            appId = string.Empty;
            tenantCode = string.Empty;
            environmentName = string.Empty;

            if (idx < AppData.Count)
            {
                lock (AppData[idx])
                {
                    appId = AppData[idx]._appId;
                    tenantCode = AppData[idx]._tenantCode;
                    environmentName = AppData[idx]._environmentName;
                    if (AppData[idx]._dateTimeLastError < DateTime.Now.AddSeconds(-30))
                    {
                        // With a stored error a ping is attempted and the error time is reset to
                        // now, so the ping repeats at most once per 30 seconds while the failure
                        // persists.
                        if (AppData[idx]._lastException != null)
                        {
                            result = PingOk(appId, tenantCode, environmentName);
                            AppData[idx]._dateTimeLastError = DateTime.Now;
                        }
                        result = true;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Logs only on transitions, from failing to accessible or the reverse, and records the new
        /// state.
        /// </summary>
        internal static void SetTargetStatus(int idx, Exception lastException)
        {
            if (idx < AppData.Count)
            {
                var targetQueue = AppData[idx];
                lock (targetQueue)
                {
                    // exception is beeing cleared
                    if (targetQueue._lastException != null)
                    {
                        if (lastException == null)
                        {
                            Reporting.Logger.LogError(targetQueue.GetType(), string.Format("destination {0} is accessible again.", targetQueue._appId));
                        }
                    }
                    else
					{
						if (lastException != null)
						{
                            Reporting.Logger.LogError(targetQueue.GetType(), string.Format("destination {0} is not accessible.", targetQueue._appId));
                        }
                    }

					targetQueue._lastException = lastException;
					// Clearing the error moves the timestamp a day back so CanSend allows sending
					// at once; a new error stamps now and holds the queue for 30 seconds.
					if (lastException == null)
					{
						targetQueue._dateTimeLastError = DateTime.Now.AddDays(-1);
					}
					else
					{
						targetQueue._dateTimeLastError = DateTime.Now;
                    }
				}
			}
		}

		/// <summary>
		/// Moves up to maxSize messages from the head of the queue into listPackedData, keeping
		/// their order, under the list's lock.
		/// </summary>
		internal static void GetPacket(int idx, List<PackedData> listPackedData, int maxSize)
        {
            try
            {
                if (IsQueue(idx))
                {
                    int iter = 0;
                    List<PackedObjectData> messageList = AppData[idx]._listObjectData;

                    lock (messageList)
                    {
                        while (messageList.Count > 0 && iter < maxSize) 
                        // if queue is empty stop
                        {
                            PackedData packedData;

                            // BatchAbandon items become delete data; all others are serialised as
                            // insert data.
                            var deleteInfo = messageList[0].Obj as DTO.BatchAbandon;
                            if (deleteInfo != null)
                            {
                                packedData = CreateDeleteBatchData(deleteInfo);
                            }
                            else
                            {
                                try
                                {
                                    packedData = CreateCompressedInsertObjectData(messageList[0]);
                                }
                                catch (Exception ex)
                                {
                                    Reporting.Logger.LogError(typeof(TargetQueue), string.Format("Exception in TargetQueue.GetPacket: {0}", ex.Message));
                                    // A message that cannot be packed is dropped and not counted
                                    // toward maxSize, so one bad item does not stall the queue.
                                    messageList.RemoveAt(0);
                                    continue;
                                }
                            }

                            listPackedData.Add(packedData);
                            messageList.RemoveAt(0);
                            iter++;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are logged and swallowed; packets already added stay in listPackedData.
                Reporting.Logger.LogError(typeof(TargetQueue), string.Format("Exception in TargetQueue.GetPacket: {0}", ex.Message));
            }
        }
        internal Exception LastException { get { return _lastException; } }

        /// <summary>
        /// Clears the stored exception before throwing so it is reported only once.
        /// </summary>
        internal void ThrowLastException()
        {
            Exception ex1 = _lastException;
            _lastException = null;
            throw ex1;
        }

        private static PackedData CreateDeleteBatchData(DTO.BatchAbandon deleteInfo)
        {
            return new DeletePackedData
            {
                BatchActionId = deleteInfo.BatchActionId,
                MessagesCount = deleteInfo.MessagesCount
            };
        }

        /// <summary>
        /// Serialises Obj through ToString, encodes it as UTF-8, compresses when the string is over
        /// 4096 characters, then encrypts with the key from Config.
        /// </summary>
        private static PackedData CreateCompressedInsertObjectData(PackedObjectData packedObjectData)
        {
            byte[] baData;

            var insertPackedData = new InsertPackedData();
            insertPackedData.FunctionName = packedObjectData.FunctionName;
            insertPackedData.AppId = packedObjectData.AppId;
            string obj = packedObjectData.Obj.ToString();

            // Batch messages also copy their action id and message count onto the packet.
            var batchActionData = packedObjectData.Obj as DTO.Interfaces.IBatchActionData;
            if (batchActionData != null)
            {
              insertPackedData.BatchActionId = batchActionData.BatchActionId;
              insertPackedData.MessagesCount = batchActionData.MessagesCount;
            }

            var byteObject = Encoding.UTF8.GetBytes(obj);
            // The threshold is on character count, not byte count: a 5000-character string is
            // compressed, a 4096-character one is not, even when its UTF-8 form is longer.
            if (obj.Length > 4096)
            {
                baData = Compression.Compress(byteObject);
                insertPackedData.IsCompressed = true;
                Reporting.Logger.LogDebug(typeof(TargetQueue), string.Format("Used compression for message of class {0}, initial size is {1} bytes", insertPackedData.FunctionName, obj.Length.ToString()));
            }
            else
            {
                baData = byteObject;
                insertPackedData.IsCompressed = false;
                Reporting.Logger.LogDebug(typeof(TargetQueue), string.Format("No compression for message of class {0} with size = {1} bytes", insertPackedData.FunctionName, obj.Length.ToString()));
            }
            insertPackedData.Data = Encryption.Encrypt(baData, Config.Instance.EncryptAndReturnEncryptionKey());

            return insertPackedData;
        }

        /// <summary>
        /// Builds a sender for the registered tenant and pings it; true only when the sender is
        /// enabled and Ping does not throw, with any exception logged.
        /// </summary>
        private static bool PingOk(string appId, string tenantId, string environmentName)
        {
            var result = false;
            try
            {
                var sender = new TAEnvSender(appId, TenantInformation.GetTenant(tenantId, environmentName));
                if (sender.IsEnabled)
                {
                    sender.Ping();
                    result = true;
                }
            }
            catch (Exception ex)
            {
                Reporting.Logger.LogError(typeof(TargetQueue), string.Format("Exception in TargetQueue.PingOk: {0}", ex.Message));
            }
            return result;
        }
    }
}
