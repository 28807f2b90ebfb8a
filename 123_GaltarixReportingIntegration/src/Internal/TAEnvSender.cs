/*
 * Writes message packets for one tenant environment directly into its staging SQL database. Each
 * SendBulk opens a new connection through SendBulkInternal and runs either inserts into
 * wsa_messages or a delete by batch ids. It then reports success or failure to TenantInformation's
 * tenant state. A failure is also logged, raised as an Azure error event and rethrown to the
 * caller. Enqueue times come from a static clock shared by all instances that keeps them at least
 * 4 ms apart. A null tenant info leaves the sender disabled.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Web.Services.Protocols;
using Galtarix.Reporting.Common.Utils;
using Galtarix.Reporting.Integration.Internal.AzureTransport;
using Galtarix.Reporting.Integration.Internal.Interfaces;
using Microsoft.Data.SqlClient;

namespace Galtarix.Reporting.Integration.Internal
{
	internal class TAEnvSender : Galtarix.Reporting.Integration.Internal.Interfaces.ISender
	{
		private readonly AzureTransport.TenantInformation _tenantInfo;

		public TAEnvSender(string appId, AzureTransport.TenantInformation tenantInfo)
		{
			// With null tenant info every property stays null and IsEnabled is false.
			if (tenantInfo == null) return;
			AppId = appId;
			TenantCode = tenantInfo.TenantCode;
			EnvironmentName = tenantInfo.EnvironmentName;
			_tenantInfo = tenantInfo;
		}

		protected TAEnvSender() { }

		/// <summary>
		/// Static, so the 4 ms spacing holds across all instances in the process.
		/// </summary>
		private static DateTime _lastEnquedTime = DateTime.Now;

		public virtual bool IsEnabled => _tenantInfo != null;

		public string AppId { get; private set; }
		public string TenantCode { get; private set; }
		public string EnvironmentName { get; }

		private static object _lockObj = new object();
		/// <summary>
		/// Keeps returned times at least 4 ms apart: if the last time was T and now is T+2 ms, it
		/// returns T+4 ms, which becomes the new last time. A fast burst of calls can therefore run
		/// ahead of the clock.
		/// </summary>
		public static DateTime GetEnquedTime()
		{
			lock (_lockObj)
			{
				var date = DateTime.Now;
				if ((DateTime.Now - _lastEnquedTime).TotalMilliseconds < 4)
				{
					date = _lastEnquedTime.AddMilliseconds(4);
				}
				return _lastEnquedTime = date;
			}
		}

		public void SendBulk(List<InsertPackedData> insertList)
		{
			// An empty or null list returns before any connection is opened.
			if (insertList == null || insertList.Count == 0) return;

			SendBulkInternal(conn =>
			{
				InsertToWsa(conn, insertList);
			});
		}
		public void SendBulk(List<DeletePackedData> deleteList)
		{
			if (deleteList == null || deleteList.Count == 0) return;

			SendBulkInternal(conn =>
			{
				DeleteFromWsa(conn, deleteList);
			});
		}

		/// <summary>
		/// Reads the server's UTC time through an output parameter; connection failures propagate
		/// to the caller.
		/// </summary>
		public static DateTime GetDatabaseTime(AzureTransport.TenantInformation tenantInfo)
		{
			var connectionString = tenantInfo.StagingConnectionString;
			var outputParameter = new SqlParameter("time", SqlDbType.DateTime2) { Direction = ParameterDirection.Output };

			using (var conn = new SqlConnection(connectionString.PatchConnectionString()))
			{
				conn.Open();
				using (var command = new SqlCommand("SELECT @time = SYSUTCDATETIME()", conn))
				{
					command.Parameters.Add(outputParameter);
					command.ExecuteNonQuery();
				}
			}
			return (DateTime)outputParameter.Value;
		}

		private void SendBulkInternal(Action<SqlConnection> sqlCommandToExecute)
		{
			// A disabled sender logs and returns without throwing.
			if (!IsEnabled)
			{
				Reporting.Logger.LogError(typeof(TAEnvSender), "TAEnvSender is not configured.");
				return;
			}
			try
			{
				using (SqlConnection conn = new SqlConnection(_tenantInfo.StagingConnectionString.PatchConnectionString()))
				{
					conn.Open();
					sqlCommandToExecute(conn);
				}
				// The tenant is marked healthy only after the command has completed on an open
				// connection.
				AzureTransport.TenantInformation.UpdateTenantState(TenantCode, EnvironmentName, true);
			}
			catch (Exception exception)
			{
				Reporting.Logger.LogError(GetType(), exception.ToString());
				Reporting.OnAzureError(new AzureErrorEventArgs(exception.ToString()));
				AzureTransport.TenantInformation.UpdateTenantState(TenantCode, EnvironmentName, false);
				// Rethrowing passes the failure to BasicRetry and then to SendMessages.
				throw;
			}
		}

		private void DeleteFromWsa(SqlConnection connection, List<DeletePackedData> packedData)
		{
			if (packedData == null) return;
			// Uses a table-valued parameter of type StringList with column Id, holding one row per
			// batch id, so one statement deletes every batch.
			using (var cmd = new SqlCommand("delete from wsa_messages where batch_action_id in (SELECT Id from @BatchActionId)", connection))
			{
				var parameter = new SqlParameter();
				parameter.SqlDbType = SqlDbType.Structured;
				parameter.TypeName = "StringList";
				parameter.ParameterName = "@BatchActionId";
				parameter.Direction = ParameterDirection.Input;
				parameter.Value = packedData.Select(p => p.BatchActionId).AsSqlDataRecords("Id");

				cmd.Parameters.Add(parameter);

				var batchActionIdsString = string.Join(", ", packedData.Select(p => p.BatchActionId));
				Reporting.Logger.LogDebug(GetType(), $"Deleing messages of batch actions id of '{batchActionIdsString}'");

				var deletedRows = cmd.ExecuteNonQuery();
				// Sum skips null counts; for example, counts 3 and 5 expect 8 deleted rows. A
				// mismatch is only logged as a warning.
				var expectedDeletedRowsNumber = packedData.Sum(p => p.MessagesCount);
				if (deletedRows != expectedDeletedRowsNumber)
				{
					Reporting.Logger.LogWarning(GetType(), $"Number of deleted messages was different to expected number of stored messages for batch actions id of '{batchActionIdsString}'");
				}
			}
		}
		private void InsertToWsa(SqlConnection connection, List<InsertPackedData> packedData)
		{
			if (packedData == null) return;

			// Rejects the whole list before any insert if any body is entirely zero bytes; an
			// empty body also matches, because All is true for an empty array.
			if (packedData.Any(d => d.Data.All(b => b == 0))) { throw new ReportingException("Attempt to store broken data. Check the configuration."); }

			SqlTransaction transaction = null;
			try
			{
				// With more than one packet the inserts share a transaction, so they are all kept
				// or all rolled back; a single insert needs none.
				if (packedData.Count > 1)
				{
					transaction = connection.BeginTransaction(IsolationLevel.ReadCommitted);
				}

				foreach (var insertData in packedData)
				{
					using (var command = new SqlCommand("insert into wsa_messages (message_key, enqueued_time, function_name, message_body, is_compressed, batch_action_id, messages_count) values (NEXT VALUE FOR SequenceObject, @QueueTime, @FunctionName, @MessageBody, @IsCompressed, @BatchActionId, @MessagesCount)", connection, transaction))
					{
						// Rows inserted one after another get distinct, increasing enqueue times.
						var enqueueTime = GetEnquedTime();
						command.Parameters.Add("@QueueTime", SqlDbType.DateTime).Value = enqueueTime;
						command.Parameters.Add("@FunctionName", SqlDbType.NVarChar, -1).Value = insertData.FunctionName;
						command.Parameters.Add("@MessageBody", SqlDbType.VarBinary, -1).Value = insertData.Data;
						command.Parameters.Add("@IsCompressed", SqlDbType.Bit).Value = insertData.IsCompressed;
						// A missing batch id or count is stored as SQL NULL.
						command.Parameters.Add("@BatchActionId", SqlDbType.NVarChar, -1).Value = insertData.BatchActionId ?? (object)DBNull.Value;
						command.Parameters.Add("@MessagesCount", SqlDbType.NVarChar, -1).Value = insertData.MessagesCount ?? (object)DBNull.Value;

						Reporting.Logger.LogDebug(GetType(), $"Sending message with queue time = '{enqueueTime}', function name = '{insertData.FunctionName}', is_compressed = '{insertData.IsCompressed}'");

						command.ExecuteNonQuery();
					}
				}
				transaction?.Commit();
			}
			catch (Exception)
			{
				// Rolls back any partial inserts before rethrowing, so SendBulkInternal marks the
				// tenant as failed.
				transaction?.Rollback();
				throw;
			}
		}


		/// <summary>
		/// Checks only whether the sender is configured; it does not contact the database.
		/// </summary>
		public void Ping()
		{
			if (!IsEnabled) { throw new ReportingException("ping error"); }
		}
	}
}
