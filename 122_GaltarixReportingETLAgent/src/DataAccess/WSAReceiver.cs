/*
 * Pulls batches of data from a receiver bound to one URL and acknowledges them by confirming,
 * delaying or rejecting their correlation ids. When an acknowledgement fails, the Setup*Retry
 * methods write the ids to the wsa_confirm_retry table in the staging database, keyed by action
 * and URL. ProcessRetryQueues later replays those rows, throttled by a static timestamp that all
 * instances share. It raises each row's retry_number before the attempt and deletes the rows after
 * success. Rows whose counter reaches the configured maximum are purged at the end of each pass.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using Galtarix.Reporting.Integration;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.DataAccess {
	internal class WSAReceiver : IDataReceiver {
		#region class variables
		private Receiver _receiver;
		/// <summary>
		/// Static, so the interval check in ProcessRetryQueues spans every instance in the process;
		/// MinValue lets the first call run at once.
		/// </summary>
		private static DateTime _lastConfirmRetry = DateTime.MinValue;

		private IConfiguration _config = null;
		private string _wsaUrl = string.Empty;
		private ILogger _logger = LogRegistry.GetLoggerInstanceEx();

		/// <summary>
		/// Formatted once in the constructor with the retry interval and the maximum retries, so
		/// every later use already holds both numbers; readonly still permits this assignment
		/// inside the constructor.
		/// </summary>
		private readonly string MSG_ERROR_CONFIRM_MESSAGES = "Could not confirm messages. Setting up retry in {0} minutes. The max number of retries for each message is {1} ...";
		#endregion


		#region class constructors
		public WSAReceiver(IConfiguration config, string wsaUrl) {
			_config = config;
			_wsaUrl = wsaUrl;

			// The receiver is built from the URL, the configuration path and the command timeout;
			// SetUrl repeats this exact call so the receiver and _wsaUrl stay in step.
			_receiver = Receiver.CreateWsaReceiver(_wsaUrl, _config.GetConfigurationPath(), _config.GetDatabaseCommandTimeoutSeconds());
			MSG_ERROR_CONFIRM_MESSAGES = string.Format(MSG_ERROR_CONFIRM_MESSAGES, _config.GetConfirmRetryIntervalMinutes(), _config.GetMaxConfirmRetries());
		}
		#endregion

		#region public methods
		/// <summary>
		/// Rebuilds the receiver instead of only storing the string, so later receives,
		/// acknowledgements and new retry-table rows all use the new URL.
		/// </summary>
		public void SetUrl(string url) {
			_wsaUrl = url;
			_receiver = Receiver.CreateWsaReceiver(_wsaUrl, _config.GetConfigurationPath(), _config.GetDatabaseCommandTimeoutSeconds());
		}

		/// <summary>
		/// Fetches up to the configured batch size and discards the third out value. On any
		/// exception both lists come back empty rather than null and the error is logged, so a
		/// failed receive reaches the caller as an empty batch.
		/// </summary>
		public void Receive(out List<object> outData, out List<string> correlData) {
			try {
				_receiver.ReceiveBulkData(_config.GetWSABatchSize(), out outData, out correlData, out _);
			} catch (Exception e) {
				correlData = new List<string>();
				outData = new List<object>();

				ILogger _logger = LogRegistry.GetLoggerInstanceEx();
				_logger.LogError(this.GetType(), "Error receiving data from WSA", e, 8);
			}
		}

		/// <summary>
		/// A false result is turned into an exception so that it and a thrown error share one path:
		/// both are logged and rethrown as WSAConfirmException wrapping the cause.
		/// ProcessRetryQueues needs this throw to reach its re-queue branch.
		/// </summary>
		public void Confirm(List<string> correlData) {
			try {
				if (!_receiver.ConfirmMessages(correlData, ConfirmActions.Confirm)) {
					throw new Exception("Could not confirm messages");
				}
			} catch (Exception er) {
				ILogger _logger = LogRegistry.GetLoggerInstanceEx();
				_logger.LogError(this.GetType(), MSG_ERROR_CONFIRM_MESSAGES, er, 6);
				throw new DorvolinException.WSAConfirmException(er);
			}
		}

		/// <summary>
		/// Same pattern as Confirm with the Delay0Min action; failures are logged with the same
		/// confirm message text.
		/// </summary>
		public void Delay(List<string> correlData) {
			try {
				if (!_receiver.ConfirmMessages(correlData, ConfirmActions.Delay0Min)) {
					throw new Exception("Could not delay messages");
				}
			} catch (Exception er) {
				ILogger _logger = LogRegistry.GetLoggerInstanceEx();
				_logger.LogError(this.GetType(), MSG_ERROR_CONFIRM_MESSAGES, er, 6);
				throw new DorvolinException.WSAConfirmException(er);
			}
		}

		/// <summary>
		/// Same pattern as Confirm with the Reject action.
		/// </summary>
		public void Reject(List<string> correlData) {
			try {
				if (!_receiver.ConfirmMessages(correlData, ConfirmActions.Reject)) {
					throw new Exception("Could not reject messages");
				}
			} catch (Exception er) {
				ILogger _logger = LogRegistry.GetLoggerInstanceEx();
				_logger.LogError(this.GetType(), MSG_ERROR_CONFIRM_MESSAGES, er, 6);
				throw new DorvolinException.WSAConfirmException(er);
			}
		}

		/// <summary>
		/// Opens its own staging connection per call and stores the ids as Confirm rows. Errors are
		/// logged and swallowed, so the caller never sees a failed insert, and the finally block
		/// closes the connection on every path.
		/// </summary>
		public void SetupConfirmRetry(List<string> correlData) {
			DBProviderFactory factory = new DBProviderFactory(_config);
			IDBMSProvider dataProvider = factory.GetStagingDatabaseProvider();
			try {
				dataProvider.GetConnection();

				CreateDBRetryList(correlData, dataProvider, (int)ConfirmActions.Confirm);
			} catch (Exception er) {
				_logger.LogError(this.GetType(), "Could not create confirm retry list.", er);
			} finally {
				dataProvider.CloseConnection();
			}
		}

		/// <summary>
		/// As SetupConfirmRetry, but the rows carry the Delay0Min action.
		/// </summary>
		public void SetupDelayRetry(List<string> correlData) {
			DBProviderFactory factory = new DBProviderFactory(_config);
			IDBMSProvider dataProvider = factory.GetStagingDatabaseProvider();
			try {
				dataProvider.GetConnection();

				CreateDBRetryList(correlData, dataProvider, (int)ConfirmActions.Delay0Min);
			} catch (Exception er) {
				_logger.LogError(this.GetType(), "Could not create delay retry list. ", er);
			} finally {
				dataProvider.CloseConnection();
			}
		}

		/// <summary>
		/// As SetupConfirmRetry, but the rows carry the Reject action.
		/// </summary>
		public void SetupRejectRetry(List<string> correlData) {
			DBProviderFactory factory = new DBProviderFactory(_config);
			IDBMSProvider dataProvider = factory.GetStagingDatabaseProvider();
			try {
				dataProvider.GetConnection();

				CreateDBRetryList(correlData, dataProvider, (int)ConfirmActions.Reject);
			} catch (Exception er) {
				_logger.LogError(this.GetType(), "Could not create reject retry list. ", er);
			} finally {
				dataProvider.CloseConnection();
			}
		}

		/// <summary>
		/// Runs at most once per configured interval: with 5 minutes, a call 3 minutes after the
		/// last pass does nothing, while one 5 or more minutes after it runs. The confirm, delay
		/// and reject queues are handled in that order on one connection, each in its own try so
		/// that one failure does not stop the others.
		/// </summary>
		public void ProcessRetryQueues() {
			if (_lastConfirmRetry.AddMinutes(_config.GetConfirmRetryIntervalMinutes()) <= DateTime.Now) {
				_logger.LogInfo(this.GetType(), "Checking if there are messages for which the confirmation failed and should be retried ...");
				// Set before any database work, so a pass that throws still waits a full interval
				// before the next one.
				_lastConfirmRetry = DateTime.Now;

				DBProviderFactory factory = new DBProviderFactory(_config);
				IDBMSProvider dataProvider = factory.GetStagingDatabaseProvider();
				try {
					dataProvider.GetConnection();

					// CONFIRM
					List<string> confirmRetyList = GetRetryQueue((int)ConfirmActions.Confirm, dataProvider);
					try {
						// The counter rises before the attempt, so a failure keeps the higher
						// count. With a maximum of 3, a new row at 0 is tried at 1, 2 and 3; after
						// the third failure it is no longer read and cleanup deletes it.
						if (confirmRetyList.Count > 0) {
							_logger.LogInfo(this.GetType(), "{0} messages found in confirm retry queue ...", confirmRetyList.Count.ToString());

							IncrementRetryQueue((int)ConfirmActions.Confirm, dataProvider);
							Confirm(confirmRetyList);
							// Removes this action's rows for this URL at or below the maximum,
							// which includes rows the increment just lifted to the maximum.
							DeleteRetryQueue((int)ConfirmActions.Confirm, dataProvider);

						} else {
							_logger.LogInfo(this.GetType(), "No messages found in confirm retry queue.");
						}
					} catch (Exception er) {
						_logger.LogError(this.GetType(), "Confirm retry failed. Setting up retry ....", er);
						// A failed retry goes through the queue-insert path again. Ids that
						// already have a row at or below the retry limit are skipped, so the incremented
						// counter is kept.
						SetupConfirmRetry(confirmRetyList);
					}

					// DELAY
					List<string> delayRetryList = GetRetryQueue((int)ConfirmActions.Delay0Min, dataProvider);
					try {
						if (delayRetryList.Count > 0) {
							_logger.LogInfo(this.GetType(), "{0} messages found in delay retry queue ...", delayRetryList.Count.ToString());

							IncrementRetryQueue((int)ConfirmActions.Delay0Min, dataProvider);
							Delay(delayRetryList);
							DeleteRetryQueue((int)ConfirmActions.Delay0Min, dataProvider);

						} else {
							_logger.LogInfo(this.GetType(), "No messages found in delay retry queue.");
						}
					} catch (Exception er) {
						_logger.LogError(this.GetType(), "Delay retry failed. Setting up retry ....", er);
						SetupDelayRetry(delayRetryList);
					}

					// REJECT
					List<string> rejectRetryList = GetRetryQueue((int)ConfirmActions.Reject, dataProvider);
					try {
						if (rejectRetryList.Count > 0) {
							_logger.LogInfo(this.GetType(), "{0} messages found in reject retry queue ...", rejectRetryList.Count.ToString());

							IncrementRetryQueue((int) ConfirmActions.Reject, dataProvider);
							Reject(rejectRetryList);
							DeleteRetryQueue((int) ConfirmActions.Reject, dataProvider);

						} else {
							_logger.LogInfo(this.GetType(), "No messages found in reject retry queue.");
						}
					} catch (Exception er) {
						_logger.LogError(this.GetType(), "Reject retry failed. Setting up retry ....", er);
						SetupRejectRetry(rejectRetryList);
					}

					// CLEANUP
					try {
						// Runs after all three queues, so rows that this pass's failed attempts
						// pushed to the limit are removed now rather than on the next pass.
						DeleteMessagesWithMaxRetries(dataProvider);
					} catch (Exception er) {
						_logger.LogError(this.GetType(), "Could not delete messages with max number of retries from retry queue ....", er);
					}

				} catch (Exception er) {
					_logger.LogError(this.GetType(), "Could not process retry queues ... ", er);
				} finally {
					// The one connection used by all three queues and the cleanup is closed even
					// if reading a queue threw.
					dataProvider.CloseConnection();
				}
			}
		}

		public string GetUrl() {
			return _wsaUrl;
		}
		#endregion

		#region class private methodsa
		/// <summary>
		/// Removes rows of every action and URL whose counter has reached the maximum.
		/// GetRetryQueue reads only counts below it, so these rows would otherwise sit unused; a
		/// warning is logged only when rows were deleted.
		/// </summary>
		private void DeleteMessagesWithMaxRetries(IDBMSProvider provider) {
			var sql = new StringBuilder();
			sql.Append("delete from wsa_confirm_retry where retry_number >= {0}");

			int count = provider.ExecuteNonQuery(string.Format(sql.ToString(), _config.GetMaxConfirmRetries()));
			if (count > 0) {
				ILogger logEx = LogRegistry.GetLoggerInstanceEx();
				logEx.LogWarning(this.GetType(), "Deleted {0} messages from confirm retry queue that have reached the max number of retries ...", count.ToString(), 1102);
			}
		}

		/// <summary>
		/// Uses &lt;= where GetRetryQueue uses &lt;, so it also catches rows at exactly the maximum
		/// after the preceding increment.
		/// </summary>
		private void DeleteRetryQueue(int action, IDBMSProvider provider) {
			var sql = new StringBuilder();
			sql.Append("delete from wsa_confirm_retry where retry_number <= {0} and confirm_action = {1} and url={2}");

			IDataParameter urlIp = provider.CreateParameter("url", _wsaUrl);
			provider.ExecuteNonQuery(string.Format(sql.ToString(), _config.GetMaxConfirmRetries(), action, provider.FormatParamPlaceHolder(urlIp.ParameterName)), urlIp);
		}

		/// <summary>
		/// Bumps only rows below the maximum, so a counter never passes it; the filter matches
		/// GetRetryQueue's, so the rows just read are the rows bumped.
		/// </summary>
		private void IncrementRetryQueue(int action, IDBMSProvider provider) {
			var sql = new StringBuilder();
			sql.Append("update wsa_confirm_retry set retry_number = retry_number + 1 where retry_number < {0} and confirm_action = {1} and url={2} ");

			IDataParameter urlIp = provider.CreateParameter("url", _wsaUrl);
			provider.ExecuteNonQuery(string.Format(sql.ToString(), _config.GetMaxConfirmRetries(), action, provider.FormatParamPlaceHolder(urlIp.ParameterName)), urlIp);
		}

		/// <summary>
		/// Returns the distinct correlation ids still under the limit for one action and this URL,
		/// in first-seen order; an id stored in several rows appears once, and an empty table gives
		/// an empty list.
		/// </summary>
		private List<string> GetRetryQueue(int action, IDBMSProvider provider) {
			// get confirm retry messages
			var sql = new StringBuilder();
			sql.Append("select correl_id from wsa_confirm_retry where confirm_action = {0} and retry_number < {1} and url='{2}'");

			IDataReader reader = provider.Select(string.Format(sql.ToString(), action, _config.GetMaxConfirmRetries(), _wsaUrl));
			List<string> correlData = new List<string>();
			while (reader.Read()) {
				string correlId = reader["correl_id"].ToString();

				if (!correlData.Contains(correlId)) {
					correlData.Add(correlId);
				}
			}
			// Closed before returning so the reader does not stay open on the connection that the
			// following statements use.
			reader.Close();

			return correlData;
		}

		/// <summary>
		/// Inserts each id with retry_number 0, but only if no row for that id at or below the limit
		/// exists, whatever its action or URL. Duplicates in the list are skipped once the first
		/// one has been inserted.
		/// </summary>
		private void CreateDBRetryList(List<string> correlData, IDBMSProvider provider, int action) {
			foreach (string correlId in correlData) {
				// check if message exists
				IDataParameter lookupIp = provider.CreateParameter("correl_id", correlId);
				// A null or empty result is taken to mean that no row for this id exists at or
				// below the limit.
				string rcid = provider.ExecuteScalarString(
					string.Format("select correl_id from wsa_confirm_retry where correl_id = {0} and retry_number <= {1}", provider.FormatParamPlaceHolder(lookupIp.ParameterName), _config.GetMaxConfirmRetries()), lookupIp);

				if (string.IsNullOrEmpty(rcid)) {
					var sql = new StringBuilder("insert into wsa_confirm_retry ");
					sql.Append(" (correl_id, confirm_action, retry_number, url) ");
					sql.Append(" values ({0}, {1}, {2}, {3})");

					IDataParameter correlIp = provider.CreateParameter("correl_id", correlId);
					IDataParameter confirmActIp = provider.CreateParameter("confirm_action", action);
					// New rows start at 0, so each gets as many retry passes as the configured
					// maximum before cleanup removes it.
					IDataParameter retryNumIp = provider.CreateParameter("retry_number", 0);
					IDataParameter urlIp = provider.CreateParameter("url", _wsaUrl);

					provider.ExecuteNonQuery(string.Format(sql.ToString(),
						provider.FormatParamPlaceHolder(correlIp.ParameterName),
						provider.FormatParamPlaceHolder(confirmActIp.ParameterName),
						provider.FormatParamPlaceHolder(retryNumIp.ParameterName),
						provider.FormatParamPlaceHolder(urlIp.ParameterName)),
						correlIp, confirmActIp, retryNumIp, urlIp);
				}
			}
		}
		#endregion
	}
}
