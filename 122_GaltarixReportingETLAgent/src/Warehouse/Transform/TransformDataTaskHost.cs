namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
	using System;
	using System.Data;

	using Galtarix.Reporting.ETLAgent.DorvolinException;
	using Galtarix.Reporting.ETLAgent.Logging;
	using Galtarix.Reporting.ETLAgent.Services;
	using Galtarix.Reporting.ETLAgent.Warehouse.Load;

	/// <summary>
	/// The class is host for data transformation tasks
	/// Controling of simple data transformation is common, logging of transforming time and same error processing.
	/// </summary>
	internal class TransformDataTaskHost : ITransformDataTask2
	{
		/// <summary>
		/// Runs data transformation task.
		/// </summary>
		private ITransformDataTask2 _task;

		private RecordETLTask _taskLog;

		private ILogger _logger;

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="task">Data transformation task.</param>
		/// <param name="taskLog">Log and semaphore record for ETL task.</param>
		public TransformDataTaskHost(ITransformDataTask2 task, RecordETLTask taskLog)
		{
			this._logger = LogRegistry.GetLoggerInstance();

			this._task = task;
			this._taskLog = taskLog;
		}

		/// <summary>
		/// Sets data transformation task.
		/// </summary>
		public void SetTask(ITransformDataTask2 task, RecordETLTask taskLog)
		{
			this._task = task;
			this._taskLog = taskLog;
		}

		/// <summary>
		/// Starts task for data transformation.
		/// </summary>
		/// <param name="sourceData">Input data for transformation.</param>
		/// <param name="result">Output result data tables.</param>
		public void Transform(IDataReader sourceData, DataTable[] result)
		{
			this._logger.DebugEntry(this.GetType(), "Transform");

			try
			{
				// The task is recorded as started before the stop check, so a stop request leaves
				// that entry without a matching ETLTaskEnd.
				int taskIndex = this._taskLog.ETLTaskStart(this._task.GetType().Name);

				this._logger.LogInfo(this.GetType(), "Executing data transformation task {0} ", this._task.GetType().Name);

				// Synchronization service stopping with external task stopping.
				if (Semaphore.GetInstance().IsManualServiceStopRequested())
				{
					throw new ServiceStoppingException();
				}

				this._task.Transform(sourceData, result);

				this._logger.LogInfo(this.GetType(), "Transform OK ...");

				this._logger.DebugExit(this.GetType(), "Transform");

				this._taskLog.ETLTaskEnd(taskIndex);
			}
			catch (ServiceStoppingException)
			{
				// A stop request goes up unchanged, without the error log and row dump that other
				// failures get.
				throw;
			}
			catch (Exception e)
			{
				this._logger.LogError(this.GetType(), "Error data transformation task {0} ", this._task.GetType().Name, e);

				if (this._logger.IsDebugEnabled())
				{
					// The reader still points at the row that failed, so the dump shows the input
					// that caused the exception.
					this.TryDumpRow(sourceData);
				}

				// Rethrown after logging so the caller still sees the failure. ETLTaskEnd is
				// skipped in that case.
				throw;
			}
		}

		/// <summary>
		/// Any error while dumping the row is logged and ignored, so the original exception is the
		/// one that gets rethrown.
		/// </summary>
		private void TryDumpRow(IDataReader sourceData)
		{
			try
			{
				string row = "Current row:\n";

				for (int i = 0; i < sourceData.FieldCount; i++)
				{
					row += sourceData.GetName(i) + ": " + Convert.ToString(sourceData.GetValue(i)) + "\n";
				}

				this._logger.LogDebug(this.GetType(), row);
			}
			catch (Exception e)
			{
				this._logger.LogDebug(this.GetType(), "Could not dump current row: " + e.Message);
			}
		}
	}
}
