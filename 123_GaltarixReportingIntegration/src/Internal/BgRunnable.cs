/*
 * Holds the loop that each sender thread runs. BgSender sweeps every TargetQueue index and takes a
 * packet from each queue. It sends the packet through an ISender from the getter given to the
 * constructor and records the result on the queue. The loop ends when the stop event is set or
 * after three sweeps in a row find nothing, and it pauses up to 100 ms between sweeps.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
	internal class BgRunnable : IBgRunnable
	{
		private Func<string, string, string, ISender> _senderGetter;

		private const string LockInstance = "lockInstance";

		public BgRunnable(Func<string, string, string, ISender> senderGetter)
		{
			_senderGetter = senderGetter;
		}

		public virtual void BgSender(BgSenderParams bgParams)
		{
			Reporting.Logger.DebugEntry(GetType(), $"BgSender {System.Threading.Thread.CurrentThread.ManagedThreadId}");
			try
			{
				int idleRounds = 0;
				while (IsProcessingEnabled(bgParams))
				{
					int processedCount = 0;
					// IsQueue(i) bounds the sweep, so queues are visited in order starting at
					// index 0.
					for (int i = 0; TargetQueue.IsQueue(i); i++)
					{
						List<PackedData> list = new List<PackedData>();
						bool canSend = TargetQueue.CanSend(i, out var appId, out var tenantId, out var environmentName);
						// A target that can send gives up to 50 messages; one that cannot gives up
						// to 1000, which are counted as send errors and never reach a sender.
						TargetQueue.GetPacket(i, list, canSend ? 50 : 1000);
						int count = list.Count;
						if (count <= 0)
						{
							continue;
						}
						Exception exception = null;
						if (canSend)
						{
							exception = SendMessages(appId, tenantId, environmentName, list);
							TargetQueue.SetTargetStatus(i, exception);
						}
						else
						{
							Reporting.IncSendErrorsBy(count);
						}
						// Only a failed send reaches SaveMessageForResend; the base version just
						// counts errors, and subclasses may requeue.
						if (exception != null)
						{
							SaveMessageForResend(bgParams, list);
						}
						processedCount += count;
					}
					if (processedCount == 0)
					{
						idleRounds++;
					}
					else
					{
						idleRounds = 0;
					}
					// Three sweeps in a row with nothing, each followed by a pause of up to 100
					// ms, end the thread; ActivateSenders refills the finished slot later.
					if (idleRounds == 3)
					{
						break;
					}
					// The wait both paces the loop and wakes it at once when the stop event is
					// set.
					bgParams.ResetEvent.WaitOne(100);
				}
				OnSendFinish(bgParams);
			}
			catch (ThreadAbortException)
			{
				Reporting.Logger.LogWarning(GetType(), "System.Threading.ThreadAbortException has been caught in BgSender. Possibly Reporting.Close() was not called at the end of process lifetime.");
			}
			catch (Exception ex)
			{
				Reporting.Logger.LogError(GetType(), $"exception in BgSender: {ex}");
			}
			Reporting.Logger.DebugExit(GetType(), "BgSender");
		}

		/// <summary>
		/// Stays true until the stop event is set.
		/// </summary>
		protected virtual bool IsProcessingEnabled(BgSenderParams bgParams)
		{
			return !bgParams.ResetEvent.WaitOne(0);
		}

		protected virtual void SaveMessageForResend(BgSenderParams bgParams, List<PackedData> lPd)
		{
			Reporting.IncSendErrorsBy(lPd.Count);
		}

		protected virtual void OnSendFinish(BgSenderParams bgParams)
		{
		}

		private static bool IsQueueAvailable(BgSenderParams bgParams, int i)
		{
			if (!bgParams.ResetEvent.WaitOne(0))
			{
				return TargetQueue.IsQueue(i);
			}
			return false;
		}

		/// <summary>
		/// Returns the exception instead of throwing, so one failing target does not end the sweep
		/// over the other queues.
		/// </summary>
		private Exception SendMessages(string appId, string tenantId, string environmentName, List<PackedData> messages)
		{
			ISender sender = _senderGetter.Invoke(appId, tenantId, environmentName);
			Reporting.Logger.DebugEntry(typeof(BgProcessing), "SendBulkMessages");
			try
			{
				// A disabled sender sends nothing, returns null and adds nothing to the sent
				// counter.
				if (sender.IsEnabled)
				{
					List<InsertPackedData> insertMessages = messages.Where((PackedData m) => m is InsertPackedData).Select((PackedData m) => m as InsertPackedData).ToList();
					List<DeletePackedData> deleteMessages = messages.Where((PackedData m) => m is DeletePackedData).Select((PackedData m) => m as DeletePackedData).ToList();
					// Inserts and deletes are retried together, so a retry after a failed delete
					// sends the inserts again.
					BasicRetry.Execute(delegate
					{
						sender.SendBulk(insertMessages);
						sender.SendBulk(deleteMessages);
					});
					// Counts every message in the packet, including any that are neither inserts
					// nor deletes.
					Reporting.IncSentMessagesBy(messages.Count);
				}
			}
			catch (Exception ex)
			{
				Reporting.Logger.LogError(typeof(BgProcessing), ex.Message);
				return ex;
			}
			finally
			{
				Reporting.Logger.DebugExit(typeof(BgProcessing), "SendBulkMessages");
			}
			return null;
		}
	}
}
